' Saves a receivable entry from this form to MySQL. The header row goes to receber, then its cost
' lines, due dates, cost-centre split and accounting postings are written. All of these statements
' run between a START TRANSACTION and a COMMIT sent through classMySQL. SalvarLancamento looks up
' the code in txtCodigo to choose insert or update, then calls the child saves. Each child save
' deletes the rows stored under txtCodigoPrincipal and reinserts one row per list-view item. The
' key handlers fill the supplier, history and entry fields by code, or through modPesquisa
' searches that receive the name of the method to call back.
Imports Modulos
Imports ADODB

Partial Public Class frmLanctoReceber
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prepares text for a single-quoted MySQL literal: each backslash is doubled, then each
    ''' apostrophe, so a value like D'Ávila\A becomes D''Ávila\\A.
    ''' </summary>
    Private Shared Function SqlTexto(ByVal valor As String) As String
        If valor Is Nothing Then Return ""
        Return valor.Replace("\", "\\").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Writes the header, then its child rows, inside one transaction opened here and committed at
    ''' the end. If the lookup query fails, neither branch runs and the COMMIT is still sent with
    ''' nothing written.
    ''' </summary>
    Private Sub SalvarLancamento()
        Dim ssql As String = ""
        Dim rs As New ADODB.Recordset

        classMySQL.Executar("START TRANSACTION", True, True)

        ' Only decides insert versus update: a RecordCount of zero means this code is not stored
        ' yet.
        ssql = "SELECT * FROM `receber` Where IdLancamento = '" & SqlTexto(Trim(txtCodigo.Text)) & "'"
        If classMySQL.Consultar(ssql, rs, True) Then
            If rs.RecordCount <= 0 Then
                ssql = "INSERT INTO receber (NumeroDocumento, TipoDocumento, DataLancamento, Fornecedor, Descricao, IdDesp, DataEmissao, "
                ssql &= " Tipo, Contrato, Complemento, ValorDocumento, IdUsuario, DataInclusao) VALUES "
                ' Mid keeps the first three characters of the combo text as the stored document
                ' type. Both dates are sent as yyyy-MM-dd HH:mm:ss text.
                ssql &= "('" & SqlTexto(Trim(txtNumeroDocumento.Text)) & "', '" & SqlTexto(Mid(cbTipoDocumento.Text, 1, 3)) & "', '" & Format(dtpDataLancamento.Value, "yyyy-MM-dd HH:mm:ss") & "', "
                ssql &= "'" & SqlTexto(Trim(txtCodigoFornecedor.Text)) & "', '" & SqlTexto(txtDescricaoHistorico.Text) & "', 0, '" & Format(dtpDataEmissao.Value, "yyyy-MM-dd HH:mm:ss") & "', "
                ' IdDesp is fixed at 0 and Tipo at 3, and the UPDATE branch writes the same
                ' constants.
                ssql &= "3, '" & SqlTexto(Trim(txtNumeroContrato.Text)) & "', "
                ' The document value is the cost-line total in txtValorTotCusto, the same total
                ' SalvarContabil posts as the credit.
                ssql &= "'" & SqlTexto(Trim(txtComplementoHistorico.Text)) & "', '" & classPrincipal.SetDoubleMySql(CDbl(txtValorTotCusto.Text)) & "',"
                ssql &= classPrincipal.usuario.id & ", NOW())"
                classMySQL.Executar(ssql, True, True)
                ' The child tables are keyed by txtCodigoPrincipal, so it must be filled before
                ' the child saves below run. A new id of 42 becomes "00042". txtCodigo shows it, so a
                ' second Salvar updates this entry.
                If txtCodigoPrincipal.Text.Length = 0 Then txtCodigoPrincipal.Text = Format(classPrincipal.GetLastInsertID("receber"), "00000")
                ' txtCodigo is set to the new code so the next save finds the row and takes the
                ' UPDATE branch.
                txtCodigo.Text = txtCodigoPrincipal.Text

                ' Each child save is called only when its list has rows. The delete sits inside
                ' the child method, so emptying a list leaves its previously stored rows in place.
                If lvItem.Items.Count > 0 Then SalvarCusto()
                If lvItemVenc.Items.Count > 0 Then SalvarVencimento()
                ' The colon keeps the second If inside the first single-line If, so SalvarContabil
                ' runs only when there are cost-centre rows and the box is checked.
                If lvItemCentroCusto.Items.Count > 0 Then SalvarCentroCusto() : If chkContabilAuto.Checked Then SalvarContabil()
            Else
                ssql = "UPDATE receber "
                ssql &= " SET NumeroDocumento = '" & SqlTexto(Trim(txtNumeroDocumento.Text)) & "', "
                ssql &= "     TipoDocumento = '" & SqlTexto(Mid(cbTipoDocumento.Text, 1, 3)) & "', "
                ssql &= "     DataLancamento = '" & Format(dtpDataLancamento.Value, "yyyy-MM-dd HH:mm:ss") & "', "
                ssql &= "     Fornecedor = '" & SqlTexto(Trim(txtCodigoFornecedor.Text)) & "', "
                ssql &= "     Descricao = '" & SqlTexto(txtDescricaoHistorico.Text) & "', "
                ssql &= "     IdDesp = 0, "
                ssql &= "     DataEmissao = '" & Format(dtpDataEmissao.Value, "yyyy-MM-dd HH:mm:ss") & "', "
                ssql &= "     Tipo = 3, "
                ssql &= "     Contrato = '" & SqlTexto(Trim(txtNumeroContrato.Text)) & "', "
                ssql &= "     ValorDocumento = '" & classPrincipal.SetDoubleMySql(CDbl(txtValorTotCusto.Text)) & "', "
                ssql &= "     IdUsuario = " & classPrincipal.usuario.id & ", DataAlteracao = NOW(), "
                ssql &= "     Complemento = '" & SqlTexto(Trim(txtComplementoHistorico.Text)) & "' "
                ' The header is matched by txtCodigo, while the child saves below key by
                ' txtCodigoPrincipal. Both boxes must hold the same code for the children to stay
                ' with this header.
                ssql &= " Where IdLancamento = '" & SqlTexto(Trim(txtCodigo.Text)) & "'"
                classMySQL.Executar(ssql, True, True)

                If lvItem.Items.Count > 0 Then SalvarCusto()
                If lvItemVenc.Items.Count > 0 Then SalvarVencimento()
                ' As on insert, accounting is reposted only when automatic posting is checked.
                If lvItemCentroCusto.Items.Count > 0 Then SalvarCentroCusto() : If chkContabilAuto.Checked Then SalvarContabil()
            End If
        End If
        ' One recordset serves both branches and is closed before the transaction is committed.
        rs.Close()
        classMySQL.Executar("COMMIT", True, True)
    End Sub

    ''' <summary>
    ''' Replaces the installments: every row stored under the entry code is removed and one row is
    ''' inserted per due-date item. SubItems 0, 1 and 2 hold the due date, document and amount to
    ''' pay.
    ''' </summary>
    Private Sub SalvarVencimento()
        Dim ssql As String = ""
        Dim i As Integer

        ssql = " DELETE FROM recebimentos "
        ssql &= " WHERE IdLancamentos = '" & SqlTexto(Trim(txtCodigoPrincipal.Text)) & "'"
        classMySQL.Executar(ssql, True, True)

        For i = 0 To lvItemVenc.Items.Count - 1
            ssql = "INSERT INTO Recebimentos (IdLancamentos, DataVencimento, Documento, ValorDocumento, Tipo, "
            ssql &= "ValorTotal, ValorPagar, IdUsuario, DataInclusao) VALUES "
            ' CDate parses the displayed date text with the current culture before it is
            ' reformatted for MySQL.
            ssql &= "('" & SqlTexto(Trim(txtCodigoPrincipal.Text)) & "', '" & Format(CDate(lvItemVenc.Items(i).SubItems(0).Text), "yyyy-MM-dd HH:mm:ss") & "', '" & SqlTexto(Trim(lvItemVenc.Items(i).SubItems(1).Text)) & "', "
            ' ValorDocumento and ValorTotal both take the whole installment total from
            ' txtValorTotVenc; only ValorPagar comes from the row itself.
            ssql &= "'" & classPrincipal.SetDoubleMySql(CDbl(txtValorTotVenc.Text)) & "', '" & SqlTexto(Mid(cbTipoDocumento.Text, 1, 3)) & "', '" & classPrincipal.SetDoubleMySql(CDbl(txtValorTotVenc.Text)) & "', '" & classPrincipal.SetDoubleMySql(CDbl(Trim(lvItemVenc.Items(i).SubItems(2).Text))) & "', " & classPrincipal.usuario.id & ", NOW())"
            classMySQL.Executar(ssql, True, True)
        Next
    End Sub

    ''' <summary>
    ''' Replaces the cost-centre split. It returns early without an entry code, so no rows can be
    ''' deleted or written under an empty key.
    ''' </summary>
    Private Sub SalvarCentroCusto()
        Dim ssql As String = ""
        Dim i As Integer

        If Trim(txtCodigoPrincipal.Text) = "" Then Exit Sub

        ssql = " DELETE FROM recebercentrocusto "
        ssql &= " WHERE IdLancamento = '" & SqlTexto(Trim(txtCodigoPrincipal.Text)) & "'"
        classMySQL.Executar(ssql, True, True)

        For i = 0 To lvItemCentroCusto.Items.Count - 1
            ssql = " INSERT INTO recebercentrocusto (IdCentroCusto, Codigo, Descricao, IdLancamento, ValorCentroCusto, IdUsuario, DataInclusao) VALUES  "
            ssql &= "('" & SqlTexto(lvItemCentroCusto.Items(i).SubItems(0).Text) & "', "
            ssql &= "'" & SqlTexto(lvItemCentroCusto.Items(i).SubItems(1).Text) & "',"
            ' SubItems 0 to 2 are the centre id, code and description, and SubItems 3 is its
            ' value, written as an unquoted number.
            ssql &= "'" & SqlTexto(lvItemCentroCusto.Items(i).SubItems(2).Text) & "','" & SqlTexto(txtCodigoPrincipal.Text) & "', " & classPrincipal.SetDoubleMySql(CDbl(lvItemCentroCusto.Items(i).SubItems(3).Text)) & ", "
            ssql &= classPrincipal.usuario.id & ", NOW()) "
            classMySQL.Executar(ssql, True, True)
        Next

    End Sub

    ''' <summary>
    ''' Rebuilds the postings for this entry: it deletes rows with this IdTabela and Tabela = 3,
    ''' posts one credit ('C') for the full total and one debit ('D') per cost centre. With a total
    ''' of 1000 split 600 and 400, it writes C 1000, D 600 and D 400. The sides match only when the
    ''' centre values add up to the total.
    ''' </summary>
    Private Sub SalvarContabil()
        Dim ssql As String = ""
        Dim rs As New ADODB.Recordset
        Dim cIdPlano As Integer = 0
        Dim cContaContabil As String = ""
        Dim cDescPlano As String = ""
        Dim i As Integer = 0

        If Trim(txtCodigoPrincipal.Text) = "" Then Exit Sub

        ssql = " Delete From contabilidade "
        ssql &= " WHERE IdTabela = '" & SqlTexto(Trim(txtCodigoPrincipal.Text)) & "'"
        ssql &= " AND Tabela = 3"
        classMySQL.Executar(ssql, True, True)

        ' The credit account is looked up by its printed code from txtContaContabil in the
        ' chart-of-accounts database named by strBD_PlanoContas. With no match, the credit is
        ' still posted with IdContabil 0 and empty account text.
        ssql = "Select id, conta_impressao, descricao from " & classPrincipal.strBD_PlanoContas & ".`plano_contas` where conta_impressao ='" & SqlTexto(txtContaContabil.Text) & "'"
        If classMySQL.Consultar(ssql, rs, True) Then
            If rs.RecordCount > 0 Then
                cIdPlano = CInt(rs.Fields("id").Value)
                cContaContabil = rs.Fields("conta_impressao").Value.ToString
                cDescPlano = rs.Fields("descricao").Value.ToString
            End If
        End If
        rs.Close()

        ssql = "insert into contabilidade Set "
        ssql += "Tabela= 3,"
        ssql &= "IdTabela='" & SqlTexto(txtCodigoPrincipal.Text) & "',"
        ssql &= "IdContabil=" & cIdPlano & ","
        ssql &= "ContaContabil='" & SqlTexto(cContaContabil) & "',"
        ssql &= "Descricao='" & SqlTexto(Trim(cDescPlano)) & "',"
        ssql += "IdChave= 1,"
        ssql &= "Data='" & Format(dtpDataLancamento.Value, "yyyy-MM-dd") & "',"
        ssql += "Flag='C',"
        ssql &= "Complemento='" & SqlTexto(txtDescricaoHistorico.Text) & "',"
        ssql &= "Valor=" & classPrincipal.SetDoubleMySql(CDbl(txtValorTotCusto.Text)) & ","
        ssql &= "IdUsuario=" & classPrincipal.usuario.id & ","
        ' The inclusion time comes from classPrincipal.GetDataHoraMySQL rather than NOW(), unlike
        ' the other tables saved in this class.
        ssql &= "Datainclusao='" & Format(classPrincipal.GetDataHoraMySQL, "yyyy-MM-dd HH:mm:ss") & "'"
        classMySQL.Executar(ssql, True, True)

        For i = 0 To lvItemCentroCusto.Items.Count - 1
            ' A centre that is not found posts with no account, not with the previous line's.
            cIdPlano = 0
            cContaContabil = ""
            cDescPlano = ""
            ' Each debit's account is read from the centro_custo row whose id is the centre id in
            ' SubItems(0).
            ssql = "Select * from centro_custo where id = '" & SqlTexto(lvItemCentroCusto.Items(i).SubItems(0).Text) & "'"
            If classMySQL.Consultar(ssql, rs, True) Then
                If rs.RecordCount > 0 Then
                    cIdPlano = CInt(rs.Fields("id_Conta").Value)
                    cContaContabil = rs.Fields("conta_impressao").Value.ToString
                    cDescPlano = rs.Fields("descricao_conta").Value.ToString
                End If
            End If
            rs.Close()

            ssql = "insert into contabilidade Set "
            ssql += "Tabela= 3,"
            ssql &= "IdTabela='" & SqlTexto(txtCodigoPrincipal.Text) & "',"
            ssql &= "IdContabil=" & cIdPlano & ","
            ssql &= "ContaContabil='" & SqlTexto(cContaContabil) & "',"
            ssql &= "Descricao='" & SqlTexto(Trim(cDescPlano)) & "',"
            ssql += "IdChave= 1,"
            ssql &= "Data='" & Format(dtpDataLancamento.Value, "yyyy-MM-dd") & "',"
            ssql += "Flag='D',"
            ssql &= "Complemento='" & SqlTexto(txtDescricaoHistorico.Text) & "',"
            ' The debit amount is this centre's own value, not the total.
            ssql &= "Valor=" & classPrincipal.SetDoubleMySql(CDbl(lvItemCentroCusto.Items(i).SubItems(3).Text)) & ","
            ssql &= "IdUsuario=" & classPrincipal.usuario.id & ","
            ssql &= "Datainclusao='" & Format(classPrincipal.GetDataHoraMySQL, "yyyy-MM-dd HH:mm:ss") & "'"
            classMySQL.Executar(ssql, True, True)
        Next
    End Sub

    ''' <summary>
    ''' Replaces the cost lines. SubItems 0, 1 and 3 go to IdChave, Custo and Sinal, and SubItems 2
    ''' is the value; note that the column order differs from the list order.
    ''' </summary>
    Private Sub SalvarCusto()
        Dim ssql As String = ""
        Dim i As Integer

        If Trim(txtCodigoPrincipal.Text) = "" Then Exit Sub

        ssql = " DELETE FROM recebervalor "
        ssql &= " WHERE IdLancamento = '" & SqlTexto(Trim(txtCodigoPrincipal.Text)) & "'"
        classMySQL.Executar(ssql, True, True)

        For i = 0 To lvItem.Items.Count - 1
            ssql = " INSERT INTO recebervalor (IdChave, Custo, Sinal, IdLancamento, Valor, IdUsuario, DataInclusao) VALUES  "
            ssql &= "('" & SqlTexto(lvItem.Items(i).SubItems(0).Text) & "', "
            ssql &= "'" & SqlTexto(lvItem.Items(i).SubItems(1).Text) & "', '" & SqlTexto(lvItem.Items(i).SubItems(3).Text) & "','" & SqlTexto(Trim(txtCodigoPrincipal.Text)) & "', "
            ssql &= "'" & classPrincipal.SetDoubleMySql(CDbl(lvItem.Items(i).SubItems(2).Text)) & "', " & classPrincipal.usuario.id & ", NOW()) "
            classMySQL.Executar(ssql, True, True)
        Next

    End Sub

    ''' <summary>
    ''' Enter with a code loads that supplier directly. F3 opens the search limited to active
    ''' suppliers, which reports the choice back through LocalizarFavorecido. And evaluates both
    ''' operands, so an empty box with Enter simply does nothing.
    ''' </summary>
    Private Sub txtCodigoFornecedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodigoFornecedor.KeyDown
        If e.KeyCode = Keys.Enter And txtCodigoFornecedor.Text.Length > 0 Then
            LocalizarFavorecido(CDbl(txtCodigoFornecedor.Text))
        ElseIf e.KeyCode = Keys.F3 Then
            modPesquisa.PesquisarFornecedor(Me, "LocalizarFavorecido", "fornecedor=1 And ativo=1")
        End If
    End Sub

    Private Sub txtCodigoFornecedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigoFornecedor.KeyPress
        classPrincipal.SomenteInteger(e.KeyChar, txtCodigoFornecedor)
    End Sub

    Private Sub btLocalizarFornecedor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLocalizarFornecedor.Click
        modPesquisa.PesquisarFornecedor(Me, "LocalizarFavorecido", "fornecedor=1 And ativo=1")
    End Sub

    Private Sub btLimparFornecedor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLimparFornecedor.Click
        ' The accounting account is cleared along with the supplier, so a later automatic posting
        ' finds no credit account for it.
        txtCodigoFornecedor.Text = ""
        txtDescricaoFornecedor.Text = ""
        txtContaContabil.Text = ""
    End Sub

    ''' <summary>
    ''' Localizar Historico Padrao
    ''' </summary>
    Public Sub LocalizarHistorico(ByVal id As Double)
        ' The id is joined into the SQL as a number, and the table is read from the database named
        ' by strBD_Contab.
        Dim strSQL As String = "Select descricao from " & classPrincipal.strBD_Contab & ".historico_padrao where id=" & id & " And ativo=1"
        Dim rs As New ADODB.Recordset

        ' Both boxes are cleared first, so an unknown or inactive id leaves them empty.
        txtCodigoHistorico.Text = ""
        txtDescricaoHistorico.Text = ""

        If classMySQL.Consultar(strSQL, rs, True) Then
            If rs.RecordCount > 0 Then
                ' An id of 7 shows as "00007". The description joins the stored history text, the
                ' document number and the supplier name, all upper-cased, so it depends on those
                ' boxes being filled before the history is chosen.
                txtCodigoHistorico.Text = Format(id, "00000")
                txtDescricaoHistorico.Text = UCase(rs.Fields("descricao").Value.ToString & " " & txtNumeroDocumento.Text & " - " & txtDescricaoFornecedor.Text)
            End If
        End If

    End Sub

    Private Sub txtDescricaoHistorico_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescricaoHistorico.GotFocus
        sender.SelectAll()
    End Sub

    Private Sub txtDescricaoHistorico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDescricaoHistorico.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Suppressing the key stops Enter from inserting a line break; focus goes to the
            ' complement box instead.
            e.SuppressKeyPress = True
            txtComplementoHistorico.Select()
        End If
    End Sub

    Private Sub txtDescricaoHistorico_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtDescricaoHistorico.LostFocus
        ' Line breaks are stripped and the text is upper-cased on leaving the box, so a pasted
        ' multi-line description is saved as one line.
        txtDescricaoHistorico.Text = UCase(txtDescricaoHistorico.Text.Replace(vbCr, "").Replace(vbLf, ""))
    End Sub

    Private Sub txtCodigoHistorico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodigoHistorico.KeyDown
        ' F3 opens the search over active history entries, which calls back LocalizarHistorico;
        ' Enter with a code loads it directly.
        If e.KeyCode = Keys.F3 Then
            modPesquisa.PesquisarHistorico(Me, "LocalizarHistorico", "ativo=1")
        ElseIf e.KeyCode = Keys.Enter And txtCodigoHistorico.Text.Length > 0 Then
            LocalizarHistorico(CDbl(txtCodigoHistorico.Text))
        End If
    End Sub

    Private Sub btLocalizarHistorico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLocalizarHistorico.Click
        modPesquisa.PesquisarHistorico(Me, "LocalizarHistorico", "ativo=1")
    End Sub

    Private Sub btLimparHistorico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLimparHistorico.Click
        txtCodigoHistorico.Text = ""
        txtDescricaoHistorico.Text = ""
    End Sub

    Private Sub txtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigo.KeyPress
        classPrincipal.SomenteInteger(e.KeyChar, txtCodigo)
    End Sub

    Private Sub txtCodigo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodigo.KeyDown
        ' Enter with a code loads that entry and then moves focus on. Enter on an empty box only
        ' moves focus. F3 opens the entry search, which calls back LocalizarLanctoReceber.
        If e.KeyCode = Keys.Enter And txtCodigo.Text.Length > 0 Then
            Localizar(CInt(txtCodigo.Text))
            SelectNextControl(ActiveControl, True, True, True, True)
        ElseIf e.KeyCode = Keys.F3 Then
            modPesquisa.PesquisarLanctoReceber(Me, "LocalizarLanctoReceber", "")
        ElseIf e.KeyCode = Keys.Enter Then
            SelectNextControl(ActiveControl, True, True, True, True)
        End If
    End Sub

    Public Sub Localizar(ByVal pIdLancamento As Integer)
        Dim ssql As String = ""
        Dim rsLancamento As New ADODB.Recordset
        Dim itLista As New ListViewItem

    End Sub


End Class
