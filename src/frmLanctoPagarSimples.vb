Imports ADODB
Imports Modulos

''' <summary>
''' Simplified payable: one value, one due date and at most one cost centre, kept in pagar (Simples =
''' 'S'), pagarvalor, Vencimentos and pagarcentrocusto with the checks of frmLanctoPagar.
''' frmLanctoReceberSimples inherits this form and names the receber tables instead.
''' </summary>
Public Class frmLanctoPagarSimples

    ''' <summary>
    ''' Every query and statement in this class builds its table names from these four fields,
    ''' quoted in backticks, so assigning other names redirects the whole form, lookups, saves and
    ''' deletes alike.
    ''' </summary>
    Protected strTabela As String = "pagar"
    Protected strTabelaValor As String = "pagarvalor"
    Protected strTabelaVencimento As String = "Vencimentos"
    Protected strTabelaCentroCusto As String = "pagarcentrocusto"
    ' The full forms write Tipo 1 for payables and 3 for receivables.
    Protected intTipo As Integer = 1

    ''' <summary>
    ''' The document types are loaded before anything else. A user whose menu profile equals the
    ''' consult-only id can still search and view entries, but the save and delete buttons are
    ''' disabled.
    ''' </summary>
    Private Sub frmLanctoPagarSimples_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        modLocal.CarregarTipoDocto(cbTipoDocumento)

        If classPrincipal.usuario.perfil_menus = classPrincipal.IdConsulta Then
            BttSalvar.Enabled = False
            BttExcluir.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The status label is cleared along with the fields because Salvar treats any text in it as a
    ''' finished entry, so a stale "Finalizado" would otherwise block the next new entry.
    ''' </summary>
    Private Sub LimparCampos()
        classPrincipal.LimparForm(Me)
        LblStatus.Text = ""
        cbTipoDocumento.Focus()
    End Sub

    ''' <summary>
    ''' Overridable so a derived form can open its own search. The search gets this form and the
    ''' name of the public wrapper below.
    ''' </summary>
    Protected Overridable Sub Pesquisar()
        modPesquisa.PesquisarLanctoPagarSimples(Me, "LocalizarLanctoPagarSimples", "")
    End Sub

    Public Sub LocalizarLanctoPagarSimples(ByVal id As Double)
        Localizar(id)
    End Sub

    ''' <summary>
    ''' Loads the header, then the first due date, then the cost centre, each into its own fields;
    ''' only entries with Simples = 'S' are found, so entries kept by the full forms never open
    ''' here.
    ''' </summary>
    Protected Sub Localizar(ByVal id As Double)
        Dim rs As New Recordset

        ' Clearing first means a failed query or an unknown id leaves an empty form rather than a
        ' mix of old and new values.
        LimparCampos()

        If Not classMySQL.Consultar("SELECT * FROM `" & strTabela & "` WHERE IdLancamento = @p0 AND Simples = 'S'", rs, True, id) Then Exit Sub
        If rs.RecordCount = 0 Then
            MsgBox("Código não encontrado!", MsgBoxStyle.Exclamation, "Atenção")
            txtCodigo.Focus()
            Exit Sub
        End If

        ' The id is shown zero-padded to five digits, e.g. 42 becomes "00042"; SalvarLancamento
        ' reads it back with Val, which gives 42.
        txtCodigoPrincipal.Text = Format(rs.Fields("IdLancamento").Value, "00000")
        txtCodigo.Text = txtCodigoPrincipal.Text
        ' Only the first three characters of the type ("001") are stored.
        If rs.Fields("TipoDocumento").Value.ToString <> "" Then cbTipoDocumento.SelectedIndex = cbTipoDocumento.FindString(rs.Fields("TipoDocumento").Value.ToString)
        txtNumeroDocumento.Text = rs.Fields("NumeroDocumento").Value.ToString
        dtpDataLancamento.Value = rs.Fields("DataLancamento").Value
        dtpDataEmissao.Value = rs.Fields("DataEmissao").Value
        ' An unknown or inactive supplier leaves the supplier code blank, so that entry cannot be
        ' saved again until a valid supplier is chosen.
        LocalizarFavorecido(rs.Fields("Fornecedor").Value)
        txtDescricaoHistorico.Text = rs.Fields("Descricao").Value.ToString
        txtValor.Text = Format(rs.Fields("ValorDocumento").Value, "standard")
        ' This status text is what stops Salvar from changing an entry that is already finished.
        If rs.Fields("Finalizado").Value.ToString = "S" Then LblStatus.Text = "Finalizado"
        rs.Close()

        ' The due-date table keys on IdLancamentos while the other child tables use IdLancamento.
        ' Only the first row is read, matching the single row that SalvarLancamento writes.
        If classMySQL.Consultar("SELECT DataVencimento FROM `" & strTabelaVencimento & "` WHERE IdLancamentos = @p0", rs, True, id) AndAlso rs.RecordCount > 0 Then
            dtpDataVencimento.Value = rs.Fields("DataVencimento").Value
        End If
        rs.Close()

        ' The cost centre is optional; with no row, its three fields stay as LimparCampos left
        ' them.
        If classMySQL.Consultar("SELECT IdCentroCusto, Codigo, Descricao FROM `" & strTabelaCentroCusto & "` WHERE IdLancamento = @p0", rs, True, id) AndAlso rs.RecordCount > 0 Then
            txtCodigoCentroCusto.Text = Format(rs.Fields("IdCentroCusto").Value, "00000")
            txtCodigoStringCentroCusto.Text = rs.Fields("Codigo").Value.ToString
            txtDescrCentroCusto.Text = rs.Fields("Descricao").Value.ToString
        End If
        rs.Close()
    End Sub

    ''' <summary>
    ''' The checks of the full forms, in their order; the first that fails shows its message and
    ''' nothing is written.
    ''' </summary>
    Private Sub Salvar()
        ' These seven controls are the required ones. The cost centre and the history code are
        ' left out, so an entry can be saved without either.
        Dim controles() As Control = {txtNumeroDocumento, dtpDataLancamento, dtpDataEmissao, txtCodigoFornecedor, txtDescricaoHistorico, txtValor, dtpDataVencimento}
        Dim strMsg As String = classPrincipal.TestarCampos(controles)
        Dim rs As New Recordset

        If strMsg.Length > 0 Then
            MsgBox(strMsg, MsgBoxStyle.Exclamation, "Informação requerida")
            Exit Sub
        End If

        ' Any non-empty status counts as finished, not only the exact text "Finalizado".
        If LblStatus.Text <> "" Then
            MsgBox("Lançamento já finalizado, verifique o pagamento!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' The entry date becomes a yyyyMM integer, so the comparison follows calendar order:
        ' months before the open one are rejected, while the open month and later ones pass.
        If classPrincipal.intAnoMesAberto > CInt(Format(dtpDataLancamento.Value, "yyyyMM")) Then
            MsgBox("O lote está fechado!", MsgBoxStyle.Exclamation)
            dtpDataLancamento.Focus()
            Exit Sub
        End If

        ' The document number must not exist yet, checked only for a new entry.
        If txtCodigoPrincipal.Text = "" Then
            ' A failed query is handled like a duplicate: the save stops with the same message.
            If Not classMySQL.Consultar("SELECT `numerodocumento` FROM `" & strTabela & "` WHERE `numerodocumento` = @p0", rs, False, Trim(txtNumeroDocumento.Text)) OrElse rs.RecordCount > 0 Then
                MsgBox("Numero do documento já existe, verifique!", MsgBoxStyle.Exclamation)
                txtNumeroDocumento.Focus()
                Exit Sub
            End If
        End If

        ' No bloquear row for the day means the period is closed; bloqueado = 'S' means blocked.
        If classMySQL.Consultar("SELECT bloqueado FROM bloquear WHERE Dia = @p0 AND Mes = @p1 AND Ano = @p2", rs, True,
                                dtpDataLancamento.Value.Day, dtpDataLancamento.Value.Month, dtpDataLancamento.Value.Year) Then
            ' The bloquear check looks up the exact day, month and year of the entry date.
            If rs.RecordCount = 0 Then
                MsgBox("Esse período está fechado.", MsgBoxStyle.Exclamation, "Atenção")
                Exit Sub
            ElseIf Trim(rs.Fields("bloqueado").Value.ToString) = "S" Then
                MsgBox("Esse período está bloqueado.", MsgBoxStyle.Exclamation, "Atenção")
                Exit Sub
            End If
        End If
        rs.Close()

        ' Nothing is shown here when the write fails; the form keeps its values so the user can
        ' try again.
        If SalvarLancamento() Then MsgBox("Dados salvos com sucesso.", MsgBoxStyle.Information, "Salvo.")
    End Sub

    ''' <summary>
    ''' Writes the header and replaces its value, due date and cost-centre rows in one transaction.
    ''' A new entry first gets a bare header row so that insert and change share the UPDATE.
    ''' </summary>
    Private Function SalvarLancamento() As Boolean
        ' Whether the entry is new is decided by the hidden main code, not by txtCodigo, which the
        ' user can type into.
        Dim blnNovo As Boolean = txtCodigoPrincipal.Text = ""
        ' The three-character prefix is what Localizar later matches with FindString, e.g. a list
        ' item starting "001" is selected again from a stored "001".
        Dim strTipoDoc As String = Mid(cbTipoDocumento.Text, 1, 3)
        ' The value text has already been formatted on lost focus, and CDbl reads it with the
        ' current culture's separators.
        Dim dblValor As Double = CDbl(txtValor.Text)
        Dim id As Integer
        ' Every later step is chained with AndAlso on ok, so after the first failure the remaining
        ' statements are skipped and the ROLLBACK below undoes everything already done.
        Dim ok As Boolean = classMySQL.Executar("START TRANSACTION", True, True)

        If blnNovo Then
            ok = ok AndAlso classMySQL.Executar("INSERT INTO `" & strTabela & "` (IdDesp, Tipo, Simples, IdUsuario, DataInclusao) VALUES (0, @p0, 'S', @p1, NOW())",
                                                True, True, 0, intTipo, classPrincipal.usuario.id)
            ' The new id must be on screen before the UPDATE, because the UPDATE and the child
            ' rows are all keyed by it.
            If ok Then txtCodigoPrincipal.Text = Format(classPrincipal.GetLastInsertID(strTabela), "00000")
        End If
        ' For a new entry this is the id just inserted; for a change it is the one loaded by
        ' Localizar.
        id = CInt(Val(txtCodigoPrincipal.Text))

        ok = ok AndAlso classMySQL.Executar("UPDATE `" & strTabela & "` SET NumeroDocumento = @p0, TipoDocumento = @p1, DataLancamento = @p2, Fornecedor = @p3, " &
                                            "Descricao = @p4, DataEmissao = @p5, ValorDocumento = @p6 WHERE IdLancamento = @p7 AND Simples = 'S'", True, True, 0,
                                            Trim(txtNumeroDocumento.Text), strTipoDoc, dtpDataLancamento.Value.Date, CInt(txtCodigoFornecedor.Text),
                                            txtDescricaoHistorico.Text, dtpDataEmissao.Value.Date, dblValor, id)
        ' Old child rows are deleted before the new ones are inserted, so saving again replaces
        ' the value, due date and cost centre instead of adding duplicates. For a new entry there
        ' is nothing to delete.
        ok = ok AndAlso ExcluirItens(id)
        ok = ok AndAlso classMySQL.Executar("INSERT INTO `" & strTabelaValor & "` (IdChave, Custo, Sinal, IdLancamento, Valor, IdUsuario, DataInclusao) " &
                                            "VALUES (1, 'VALOR DO DOCUMENTO', '+', @p0, @p1, @p2, NOW())", True, True, 0, id, dblValor, classPrincipal.usuario.id)
        ' With a single due date, ValorDocumento, ValorTotal and ValorPagar all receive the whole
        ' document value through the repeated @p3.
        ok = ok AndAlso classMySQL.Executar("INSERT INTO `" & strTabelaVencimento & "` (IdLancamentos, DataVencimento, Documento, ValorDocumento, Tipo, ValorTotal, " &
                                            "ValorPagar, IdUsuario, DataInclusao) VALUES (@p0, @p1, @p2, @p3, @p4, @p3, @p3, @p5, NOW())", True, True, 0,
                                            id, dtpDataVencimento.Value.Date, Trim(txtNumeroDocumento.Text), dblValor, strTipoDoc, classPrincipal.usuario.id)
        ' The cost centre gets the full document value, because this form allows at most one.
        If txtCodigoCentroCusto.Text <> "" Then
            ok = ok AndAlso classMySQL.Executar("INSERT INTO `" & strTabelaCentroCusto & "` (IdCentroCusto, Codigo, Descricao, IdLancamento, ValorCentroCusto, " &
                                                "IdUsuario, DataInclusao) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, NOW())", True, True, 0,
                                                CInt(txtCodigoCentroCusto.Text), txtCodigoStringCentroCusto.Text, txtDescrCentroCusto.Text, id, dblValor, classPrincipal.usuario.id)
        End If

        ' Both paths end the transaction, so no partial header or child rows are kept after a
        ' failure.
        classMySQL.Executar(If(ok, "COMMIT", "ROLLBACK"), True, True)
        ' After a failed insert the header row has been rolled back, so the code is cleared and
        ' the next save again takes the new-entry path.
        If blnNovo And Not ok Then txtCodigoPrincipal.Text = ""
        txtCodigo.Text = txtCodigoPrincipal.Text
        Return ok
    End Function

    ''' <summary>
    ''' Deletes the value, due-date and cost-centre rows in that order and stops at the first
    ''' failure. Both saving and deleting use it inside their transaction.
    ''' </summary>
    Private Function ExcluirItens(ByVal id As Integer) As Boolean
        Return classMySQL.Executar("DELETE FROM `" & strTabelaValor & "` WHERE IdLancamento = @p0", True, True, 0, id) AndAlso
               classMySQL.Executar("DELETE FROM `" & strTabelaVencimento & "` WHERE IdLancamentos = @p0", True, True, 0, id) AndAlso
               classMySQL.Executar("DELETE FROM `" & strTabelaCentroCusto & "` WHERE IdLancamento = @p0", True, True, 0, id)
    End Function

    Private Sub BttNovo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BttNovo.Click
        LimparCampos()
    End Sub

    Private Sub BttSalvar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BttSalvar.Click
        Salvar()
    End Sub

    ''' <summary>
    ''' Only the closed-month check from Salvar applies here; the finished status and the bloquear
    ''' table are not checked before deleting.
    ''' </summary>
    Private Sub BttExcluir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BttExcluir.Click
        Dim ok As Boolean

        If txtCodigoPrincipal.Text = "" Then Exit Sub

        If classPrincipal.intAnoMesAberto > CInt(Format(dtpDataLancamento.Value, "yyyyMM")) Then
            MsgBox("O lote está fechado!", MsgBoxStyle.Exclamation)
            dtpDataLancamento.Focus()
            Exit Sub
        End If

        If MsgBox("Tem certeza que deseja excluir o Lacto " & txtCodigoPrincipal.Text & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub

        ' The header and its child rows are removed in one transaction, so they are either all
        ' deleted or all kept.
        ok = classMySQL.Executar("START TRANSACTION", True, True) AndAlso
             classMySQL.Executar("DELETE FROM `" & strTabela & "` WHERE IdLancamento = @p0 AND Simples = 'S'", True, True, 0, CInt(txtCodigoPrincipal.Text)) AndAlso
             ExcluirItens(CInt(txtCodigoPrincipal.Text))
        classMySQL.Executar(If(ok, "COMMIT", "ROLLBACK"), True, True)

        ' On failure the form keeps the entry so the user can see what was not deleted.
        If ok Then
            MsgBox("Registros Excluidos com sucesso.", MsgBoxStyle.Information)
            LimparCampos()
        End If
    End Sub

    Private Sub BttLocalizar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BttLocalizar.Click
        Pesquisar()
    End Sub

    Private Sub BttFecha_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BttFecha.Click
        Close()
    End Sub

    ''' <summary>
    ''' Enter loads the typed code, and F3 opens the same search as the Localizar button.
    ''' </summary>
    Private Sub txtCodigo_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtCodigo.KeyDown
        If e.KeyCode = Keys.Enter And txtCodigo.Text.Length > 0 Then
            Localizar(CDbl(txtCodigo.Text))
        ElseIf e.KeyCode = Keys.F3 Then
            Pesquisar()
        End If
    End Sub

    ''' <summary>
    ''' One handler restricts all three code boxes to integer keys, so the CDbl and CInt calls on
    ''' them get digits.
    ''' </summary>
    Private Sub txtCodigo_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtCodigo.KeyPress, txtCodigoFornecedor.KeyPress, txtCodigoHistorico.KeyPress
        classPrincipal.SomenteInteger(e.KeyChar, sender)
    End Sub

    Private Sub txtValor_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtValor.KeyPress
        ' The key filter is given the value box itself.
        classPrincipal.SomenteDouble(e.KeyChar, txtValor)
    End Sub

    Private Sub txtValor_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtValor.LostFocus
        ' Formatting here gives the "standard" text that SalvarLancamento later parses with CDbl.
        If txtValor.Text <> "" Then txtValor.Text = Format(txtValor.Text, "standard")
    End Sub

#Region "Fornecedor, Histórico e Centro de Custo"

    ''' <summary>An active supplier by id; an unknown or inactive one leaves code and name blank.</summary>
    Public Sub LocalizarFavorecido(ByVal id As Double)
        ' The supplier table is in the database named by strBD_Fornecedor, prefixed to the table
        ' name.
        Dim rs As New Recordset

        txtCodigoFornecedor.Text = ""
        txtDescricaoFornecedor.Text = ""

        If classMySQL.Consultar("SELECT nome FROM " & classPrincipal.strBD_Fornecedor & ".fornecedor WHERE id = @p0 AND ativo = 1", rs, True, id) AndAlso rs.RecordCount > 0 Then
            ' The code shown is the requested id, zero-padded, e.g. 7 becomes "00007".
            txtCodigoFornecedor.Text = Format(id, "00000")
            txtDescricaoFornecedor.Text = rs.Fields("nome").Value.ToString
        End If
    End Sub

    Private Sub txtCodigoFornecedor_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtCodigoFornecedor.KeyDown
        If e.KeyCode = Keys.Enter And txtCodigoFornecedor.Text.Length > 0 Then
            LocalizarFavorecido(CDbl(txtCodigoFornecedor.Text))
        ElseIf e.KeyCode = Keys.F3 Then
            ' This filter limits the search to active records flagged as suppliers, matching the
            ' ativo check in LocalizarFavorecido.
            modPesquisa.PesquisarFornecedor(Me, "LocalizarFavorecido", "fornecedor=1 And ativo=1")
        End If
    End Sub

    Private Sub btLocalizarFornecedor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btLocalizarFornecedor.Click
        modPesquisa.PesquisarFornecedor(Me, "LocalizarFavorecido", "fornecedor=1 And ativo=1")
    End Sub

    ''' <summary>As in the full forms, the history text is built from the standard history, the document number and the supplier on screen.</summary>
    Public Sub LocalizarHistorico(ByVal id As Double)
        Dim rs As New Recordset

        txtCodigoHistorico.Text = ""
        txtDescricaoHistorico.Text = ""

        ' Standard histories are read from the database named by strBD_Contab, and only active
        ' ones are used.
        If classMySQL.Consultar("SELECT descricao FROM " & classPrincipal.strBD_Contab & ".historico_padrao WHERE id = @p0 AND ativo = 1", rs, True, id) AndAlso rs.RecordCount > 0 Then
            txtCodigoHistorico.Text = Format(id, "00000")
            ' The text is built from what is on screen when the history is chosen, so the document
            ' number and supplier should be filled in first. For example, "pagto" with document
            ' "123" and supplier "Alfa" gives "PAGTO 123 - ALFA".
            txtDescricaoHistorico.Text = UCase(rs.Fields("descricao").Value.ToString & " " & txtNumeroDocumento.Text & " - " & txtDescricaoFornecedor.Text)
        End If
    End Sub

    Private Sub txtCodigoHistorico_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtCodigoHistorico.KeyDown
        If e.KeyCode = Keys.Enter And txtCodigoHistorico.Text.Length > 0 Then
            LocalizarHistorico(CDbl(txtCodigoHistorico.Text))
        ElseIf e.KeyCode = Keys.F3 Then
            modPesquisa.PesquisarHistorico(Me, "LocalizarHistorico", "ativo=1")
        End If
    End Sub

    Private Sub btLocalizarHistorico_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btLocalizarHistorico.Click
        modPesquisa.PesquisarHistorico(Me, "LocalizarHistorico", "ativo=1")
    End Sub

    ''' <summary>
    ''' A public entry point taking an id, named in the cost-centre searches below.
    ''' </summary>
    Public Sub LocalizarCentroCusto(ByVal id As Double)
        CarregarCentroCusto("id", id)
    End Sub

    ''' <summary>An active analytic cost centre by id or by its code (id_string); otherwise the three fields stay blank.</summary>
    Private Sub CarregarCentroCusto(ByVal strCampo As String, ByVal valor As Object)
        Dim rs As New Recordset

        txtCodigoCentroCusto.Text = ""
        txtCodigoStringCentroCusto.Text = ""
        txtDescrCentroCusto.Text = ""

        ' strCampo is inserted into the SQL as a column name; the callers here only pass "id" or
        ' "id_string". Only active analytic centres match.
        If classMySQL.Consultar("SELECT id, id_string, descricao FROM centro_custo WHERE " & strCampo & " = @p0 AND ativo = 1 AND analitico = 1", rs, True, valor) AndAlso rs.RecordCount > 0 Then
            txtCodigoCentroCusto.Text = Format(rs.Fields("id").Value, "00000")
            txtCodigoStringCentroCusto.Text = rs.Fields("id_string").Value.ToString
            txtDescrCentroCusto.Text = rs.Fields("descricao").Value.ToString
        End If
    End Sub

    Private Sub txtCodigoStringCentroCusto_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtCodigoStringCentroCusto.KeyDown
        If e.KeyCode = Keys.Enter And txtCodigoStringCentroCusto.Text.Length > 0 Then
            ' The typed code is put through the mask read from the conta.Mascara setting before it
            ' is compared with id_string, so the user can type the code without its mask.
            CarregarCentroCusto("id_string", modLocal.FormatConta(txtCodigoStringCentroCusto.Text, classPrincipal.GetConfig("conta.Mascara")))
        ElseIf e.KeyCode = Keys.F3 Then
            modPesquisa.PesquisarCentroCusto(Me, "LocalizarCentroCusto", "ativo=1")
        End If
    End Sub

    Private Sub btPesqCentroCusto_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btPesqCentroCusto.Click
        ' This search uses the same filter as F3 in the code box and returns through
        ' LocalizarCentroCusto.
        modPesquisa.PesquisarCentroCusto(Me, "LocalizarCentroCusto", "ativo=1")
    End Sub

#End Region

End Class
