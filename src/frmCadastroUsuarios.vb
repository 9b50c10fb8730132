Imports ADODB
Imports Modulos

''' <summary>
''' Maintains users in selteza.usuarios. The list shows every user by login, and selecting one loads
''' its fields. Saving inserts when the code is zero and updates otherwise, after checking that no
''' other id already uses the login.
''' </summary>
Public Class frmCadastroUsuarios

    Private Sub frmCadastroUsuarios_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Profiles load before any user is selected, because selecting a user looks up its profile
        ' in this combo.
        Call frmCadastroPermissaoMenu.CarregarPerfis(Me.cbPerfil)
        Call CarregarUsuarios()
        Me.chkAtivo.Checked = True
        If classPrincipal.usuario.perfil_menus = IdConsulta Then Me.btSalvar.Enabled = False
    End Sub

    Private Sub CarregarUsuarios()
        Dim rs As New Recordset
        Me.lvUsuarios.Items.Clear()
        If classMySQL.Consultar("select id, login, nome from selteza.usuarios order by login", rs, True) Then
            Do While Not rs.EOF
                ' Column 0 holds the id padded to five digits, which the selection handler turns
                ' back into a number with CInt.
                Me.lvUsuarios.Items.Add(New ListViewItem({Format(rs.Fields("id").Value, "00000"), rs.Fields("login").Value.ToString, rs.Fields("nome").Value.ToString}))
                rs.MoveNext()
            Loop
        End If
        rs.Close()
    End Sub

    Private Sub lvUsuarios_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvUsuarios.SelectedIndexChanged
        If Me.lvUsuarios.SelectedItems.Count = 0 Then Exit Sub
        Dim rs As New Recordset
        If classMySQL.Consultar("select * from selteza.usuarios where id = @p0", rs, True, CInt(Me.lvUsuarios.SelectedItems(0).Text)) AndAlso rs.RecordCount > 0 Then
            Me.txtCodigo.Text = Format(rs.Fields("id").Value, "00000")
            Me.txtLogin.Text = rs.Fields("login").Value.ToString
            Me.txtNome.Text = rs.Fields("nome").Value.ToString
            Me.txtSenha.Text = rs.Fields("senha").Value.ToString
            ' The profile is selected by its "000 - " prefix; a profile missing from the combo
            ' gives -1 and clears the selection.
            Me.cbPerfil.SelectedIndex = Me.cbPerfil.FindString(Format(rs.Fields("perfil_menus").Value, "000") & " - ")
            Me.chkAtivo.Checked = rs.Fields("ativo").Value
        End If
        rs.Close()
    End Sub

    Private Sub btNovo_Click(sender As Object, e As EventArgs) Handles btNovo.Click
        ' Only the data group is cleared, so the list stays on screen.
        Call classPrincipal.LimparForm(Me.grpDados)
        Me.chkAtivo.Checked = True
        Me.txtLogin.Focus()
    End Sub

    Private Sub btSalvar_Click(sender As Object, e As EventArgs) Handles btSalvar.Click
        Dim strMsg As String = classPrincipal.TestarCampos(New Control() {Me.txtLogin, Me.txtNome, Me.txtSenha, Me.cbPerfil})
        Dim rs As New Recordset
        ' Val of an empty code is 0, which marks a new user.
        Dim id As Integer = Val(Me.txtCodigo.Text)

        If strMsg.Length > 0 Then
            MsgBox(strMsg, MsgBoxStyle.Exclamation, "Informação requerida") : Exit Sub
        End If

        ' "id <> @p1" skips the user's own row, so updating with an unchanged login passes.
        If Not classMySQL.Consultar("select id from selteza.usuarios where login = @p0 and id <> @p1", rs, True, Trim(Me.txtLogin.Text), id) Then Exit Sub
        If rs.RecordCount > 0 Then
            rs.Close()
            MsgBox("Já existe um usuário com este login!", MsgBoxStyle.Exclamation, "Atenção") : Exit Sub
        End If
        rs.Close()

        ' One array serves both statements: the insert uses @p0..@p4 and ignores the id, while the
        ' update uses it as @p5.
        Dim valores() As Object = {Trim(Me.txtLogin.Text), Trim(Me.txtNome.Text), Me.txtSenha.Text, CInt(Mid(Me.cbPerfil.Text, 1, 3)), Me.chkAtivo.Checked, id}
        If id = 0 Then
            If Not classMySQL.Executar("insert into selteza.usuarios (login, nome, senha, perfil_menus, ativo) values (@p0, @p1, @p2, @p3, @p4)", True, True, 0, valores) Then Exit Sub
            ' The new id is shown, so saving again updates instead of inserting.
            Me.txtCodigo.Text = Format(classPrincipal.GetLastInsertID("usuarios"), "00000")
        Else
            If Not classMySQL.Executar("update selteza.usuarios set login = @p0, nome = @p1, senha = @p2, perfil_menus = @p3, ativo = @p4 where id = @p5", True, True, 0, valores) Then Exit Sub
        End If
        ' The list is reloaded to show a new or renamed login.
        Call CarregarUsuarios()
        MsgBox("Registro salvo com sucesso.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Salvo.")
    End Sub

    Private Sub btFechar_Click(sender As Object, e As EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

End Class
