Public Class frmListCCRecebidas
    Inherits Form

End Class
