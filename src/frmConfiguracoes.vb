Imports ADODB
Imports Modulos

''' <summary>
''' Edits name/value rows of configuracoes. The list shows every row by name, clicking one copies it
''' into the fields, and saving inserts or updates by name.
''' </summary>
Public Class frmConfiguracoes

    Private Sub frmConfiguracoes_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call CarregarConfiguracoes()
        ' A consultation profile can look but not save.
        If classPrincipal.usuario.perfil_menus = IdConsulta Then Me.btSalvar.Enabled = False
    End Sub

    Private Sub CarregarConfiguracoes()
        Dim rs As New Recordset
        Me.lvConfiguracoes.Items.Clear()
        If classMySQL.Consultar("select nome, valor from configuracoes order by nome", rs, True) Then
            Do While Not rs.EOF
                Me.lvConfiguracoes.Items.Add(New ListViewItem({rs.Fields("nome").Value.ToString, rs.Fields("valor").Value.ToString}))
                rs.MoveNext()
            Loop
        End If
        rs.Close()
    End Sub

    Private Sub lvConfiguracoes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvConfiguracoes.SelectedIndexChanged
        If Me.lvConfiguracoes.SelectedItems.Count = 0 Then Exit Sub
        ' Copying the name means that saving after editing the value writes to the same row.
        Me.txtNome.Text = Me.lvConfiguracoes.SelectedItems(0).Text
        Me.txtValor.Text = Me.lvConfiguracoes.SelectedItems(0).SubItems(1).Text
    End Sub

    ''' <summary>Writes the value of the row named in txtNome; a new name adds a row.</summary>
    Private Sub btSalvar_Click(sender As Object, e As EventArgs) Handles btSalvar.Click
        Dim strMsg As String = classPrincipal.TestarCampos(New Control() {Me.txtNome})

        If strMsg.Length > 0 Then
            MsgBox(strMsg, MsgBoxStyle.Exclamation, "Informação requerida") : Exit Sub
        End If

        ' The name is trimmed but the value is kept as typed, blank included; on a duplicate key
        ' only valor changes.
        If Not classMySQL.Executar("insert into configuracoes (nome, valor) values (@p0, @p1) on duplicate key update valor = @p1",
                                   True, True, 0, Trim(Me.txtNome.Text), Me.txtValor.Text) Then Exit Sub
        ' The list is reloaded so a new or changed row shows at once.
        Call CarregarConfiguracoes()
        MsgBox("Registro salvo com sucesso.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Salvo.")
    End Sub

    Private Sub btFechar_Click(sender As Object, e As EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

End Class
