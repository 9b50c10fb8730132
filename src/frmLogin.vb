Imports ADODB
Imports Modulos

Public Class frmLogin

    Private Sub btSair_Click(sender As Object, e As EventArgs) Handles btSair.Click
        Me.Close()
    End Sub

    Private Sub btEntrar_Click(sender As Object, e As EventArgs) Handles btEntrar.Click
        ' A non-empty result from TestarCampos is shown as the message and stops the login; only
        ' an empty one lets it go on.
        Dim strMsg As String = classPrincipal.TestarCampos(New Control() {Me.txtLogin, Me.txtSenha})
        Dim rs As New Recordset

        If strMsg.Length > 0 Then
            MsgBox(strMsg, MsgBoxStyle.Exclamation, "Informação requerida") : Exit Sub
        End If

        ' Only an active user (ativo = 1) is found, matched on the login with surrounding spaces
        ' trimmed; the password is checked afterwards in code.
        If Not classMySQL.Consultar("select id, nome, login, senha, perfil_menus from selteza.usuarios where login = @p0 and ativo = 1", rs, True, Trim(Me.txtLogin.Text)) Then Exit Sub
        If rs.RecordCount = 0 Then
            MsgBox("Usuário não encontrado!", MsgBoxStyle.Exclamation, "Atenção")
            Me.txtLogin.Focus()
        ElseIf rs.Fields("senha").Value.ToString <> Me.txtSenha.Text Then
            MsgBox("Senha incorreta!", MsgBoxStyle.Exclamation, "Atenção")
            Me.txtSenha.Text = ""
            Me.txtSenha.Focus()
        Else
            ' The user is kept in classPrincipal.usuario for the rest of the program and the main
            ' form is opened; nothing here closes or hides the login form.
            classPrincipal.usuario = New clsUsuario With {.id = rs.Fields("id").Value, .nome = rs.Fields("nome").Value.ToString,
                                                         .login = rs.Fields("login").Value.ToString, .senha = rs.Fields("senha").Value.ToString,
                                                         .perfil_menus = rs.Fields("perfil_menus").Value}
            Dim frmNew As New frmPrincipal
            frmNew.Show()
        End If
        rs.Close()
    End Sub

End Class
