Imports ADODB
Imports Modulos

Partial Public Class frmLanctoPagar
    Inherits System.Windows.Forms.Form

#Region "FUNÇÕES"

    ''' <summary>
    ''' Looks up an active supplier by id and shows its code, name and ledger account; if the query
    ''' fails or finds no active row, the code, name and account boxes stay blank.
    ''' </summary>
    Public Sub LocalizarFavorecido(ByVal id As Double)

        ' The supplier table is named through the database held in
        ' classPrincipal.strBD_Fornecedor, and rows with ativo other than 1 are excluded, so an
        ' inactive supplier reads as not found.
        Dim strSQL As String = "select nome, conta_ctb from " & classPrincipal.strBD_Fornecedor & _
                ".fornecedor where id=" & id & " and ativo = 1"
        Dim rs As New ADODB.Recordset

        ' Clearing first keeps a previous supplier's code, name and account from staying on screen
        ' after a failed or empty lookup.
        txtCodigoFornecedor.Text = ""
        txtDescricaoFornecedor.Text = ""
        txtContaContabil.Text = ""

        If classMySQL.Consultar(strSQL, rs, True) Then
            If rs.RecordCount > 0 Then
                ' The code is shown zero-padded to five digits, e.g. id 42 becomes "00042"; ids of
                ' six or more digits print in full.
                txtCodigoFornecedor.Text = Format(id, "00000")
                ' A database null becomes an empty string here rather than raising an error, since
                ' DBNull.ToString returns "".
                txtDescricaoFornecedor.Text = rs.Fields("nome").Value.ToString
                txtContaContabil.Text = rs.Fields("conta_ctb").Value.ToString

            End If
        End If
        rs.Close()

    End Sub

#End Region

End Class
