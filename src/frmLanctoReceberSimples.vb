Public Class frmLanctoReceberSimples
    Inherits Form

End Class
