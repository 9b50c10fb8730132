Public Class frmCadastroPermissaoMenu
    Inherits Form

    Public Sub New(ByVal pMenu As MenuStrip)
    End Sub

End Class
