Imports ADODB
Imports Modulos

''' <summary>
''' Shows one entry's accounting rows (`contabilidade`). The caller fills the entry's code, value, date,
''' history and status and sets Tag to the source table (1 payables, 3 receivables) before Show.
''' </summary>
Public Class frmContabilizacao

    ' Activated as well, so the default instance shown again for another entry lists that one.
    Private Sub frmContabilizacao_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load, Me.Activated
        ListarContabilizacao()
    End Sub

    Private Sub ListarContabilizacao()
        Dim rs As New Recordset
        Dim objItem As ListViewItem

        lvContabil.Items.Clear()
        If Trim(txtCodigoPrincipal.Text) = "" Then Exit Sub

        If classMySQL.Consultar("select ContaContabil, Descricao, Flag, Valor, Complemento from contabilidade where Tabela = @p0 and IdTabela = @p1 order by id",
                                rs, True, CInt(Tag), CLng(txtCodigoPrincipal.Text)) Then
            Do While Not rs.EOF
                objItem = lvContabil.Items.Add(rs.Fields("ContaContabil").Value.ToString)
                objItem.SubItems.Add(rs.Fields("Descricao").Value.ToString)
                objItem.SubItems.Add(rs.Fields("Flag").Value.ToString)
                objItem.SubItems.Add(Format(rs.Fields("Valor").Value, "Standard"))
                objItem.SubItems.Add(rs.Fields("Complemento").Value.ToString)
                rs.MoveNext()
            Loop
            rs.Close()
        End If
    End Sub

End Class
