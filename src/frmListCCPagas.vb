Public Class frmListCCPagas
    Inherits Form

End Class
