Public Class frmListFluxoCaixaOrcado
    Inherits Form

End Class
