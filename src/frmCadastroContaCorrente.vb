Public Class frmCadastroContaCorrente
    Inherits Form

End Class
