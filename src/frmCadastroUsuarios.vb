Public Class frmCadastroUsuarios
    Inherits Form

End Class
