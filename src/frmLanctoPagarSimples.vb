Public Class frmLanctoPagarSimples
    Inherits Form

End Class
