Public Class frmListCCPagar
    Inherits Form

End Class
