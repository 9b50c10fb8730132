Public Class frmListCCReceber
    Inherits Form

End Class
