Imports ADODB
Imports Modulos

Public Class frmSelecionarRegional

    Private Sub frmSelecionarRegional_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim rs As New Recordset
        cbEmpresa.Items.Clear()
        If classMySQL.Consultar("select id, razao_social from empresa where ativo = 1 order by razao_social", rs, True) Then
            Do While Not rs.EOF
                ' btSelecionar_Click reads the first three characters back as the id, so this
                ' relies on company ids below 1000.
                cbEmpresa.Items.Add(Format(rs.Fields("id").Value, "000") & " - " & rs.Fields("razao_social").Value.ToString)
                ' The first row always gets selected while SelectedIndex is still -1, and a later
                ' row takes over only if it is the current company; with intIdEmpresa at 0, the
                ' first company stays chosen.
                If rs.Fields("id").Value = intIdEmpresa Or cbEmpresa.SelectedIndex < 0 Then cbEmpresa.SelectedIndex = cbEmpresa.Items.Count - 1
                rs.MoveNext()
            Loop
        End If
        rs.Close()
    End Sub

    Private Sub btSelecionar_Click(sender As Object, e As EventArgs) Handles btSelecionar.Click
        If cbEmpresa.SelectedIndex < 0 Then
            MsgBox("Selecione a empresa.", MsgBoxStyle.Exclamation, "Atenção") : Exit Sub
        End If
        ' For example, "007 - Loja" gives id 7, and the name starts at character 7 after the
        ' six-character prefix, giving "Loja".
        intIdEmpresa = CInt(Mid(cbEmpresa.Text, 1, 3))
        classPrincipal.strNomeEmpresa = Mid(cbEmpresa.Text, 7)
        ' The main form's label is updated only when that form owns this window.
        If TypeOf Me.Owner Is frmPrincipal Then CType(Me.Owner, frmPrincipal).labelNomeEmpresa.Text = classPrincipal.strNomeEmpresa
        Me.Close()
    End Sub

End Class
