Public Class frmListFluxoCaixaRealizado
    Inherits Form

End Class
