Imports Modulos

Partial Public Class frmLanctoPagar

#Region "Lançamento"

    ''' <summary>
    ''' Loads a payable (Simples = 'N') with its costs, due dates and cost centres, its status and
    ''' "+ Info NF" fields, and lists its attachments. An unknown code says so and clears the form.
    ''' </summary>
    Public Sub LocalizarLanctoPagar(ByVal id As Double)
        Dim strSQL As String
        ' The one recordset is reused for every query below, so each use closes it before the next
        ' Consultar fills it again.
        Dim rsLancto As New ADODB.Recordset
        Dim lvItenLcto As ListViewItem
        Dim lvItenVenc As ListViewItem
        Dim lvItenCentroCusto As ListViewItem

        classPrincipal.LimparForm(Me)
        ' SalvarLancamento writes accounting rows only when this box is ticked, so a loaded entry
        ' defaults to writing them on its next save.
        chkContabilAuto.Checked = True

        ' BttExcluir_Click uses the same Simples = 'N' filter, so this form loads and deletes only
        ' these payables.
        strSQL = "SELECT * FROM `pagar` Where IdLancamento = @p0 And Simples = 'N'"

        ' On a failed query the form stays cleared from the step above.
        If Not classMySQL.Consultar(strSQL, rsLancto, True, id) Then
            MsgBox("Não foi possível conectar ao Servidor.", MsgBoxStyle.Critical, "Erro")
            Exit Sub
        End If

        ' LimparCampos also puts "0,00" back in the tax boxes and re-enables the buttons for the
        ' user's profile.
        If rsLancto.RecordCount = 0 Then
            MsgBox("Código não encontrado!", MsgBoxStyle.Exclamation)
            LimparCampos()
            txtCodigo.Focus()
            rsLancto.Close()
            Exit Sub
        End If

        ' Padding turns id 42 into "00042". Copying it to txtCodigo makes SalvarLancamento find
        ' the row and run an UPDATE instead of an INSERT.
        txtCodigoPrincipal.Text = Format(rsLancto.Fields("IdLancamento").Value, "00000")
        txtCodigo.Text = txtCodigoPrincipal.Text
        txtNumeroDocumento.Text = rsLancto.Fields("NumeroDocumento").Value.ToString
        ' A NULL date leaves that picker at the value it already had.
        If Not IsDBNull(rsLancto.Fields("DataLancamento").Value) Then dtpDataLancamento.Value = rsLancto.Fields("DataLancamento").Value
        If Not IsDBNull(rsLancto.Fields("DataEmissao").Value) Then dtpDataEmissao.Value = rsLancto.Fields("DataEmissao").Value
        txtDescricaoHistorico.Text = rsLancto.Fields("Descricao").Value.ToString
        txtNumeroContrato.Text = rsLancto.Fields("Contrato").Value.ToString
        txtComplementoHistorico.Text = rsLancto.Fields("Complemento").Value.ToString
        ' Salvar refuses to run while this label has any text, so a finalised entry can be viewed
        ' but not saved again.
        LblStatus.Text = If(rsLancto.Fields("Finalizado").Value.ToString = "S", "Finalizado", "")

        ' The combo holds "001 - DESCRIÇÃO" and the entry keeps the first three characters ("52" for a tax payable).
        If rsLancto.Fields("TipoDocumento").Value.ToString <> "" Then
            ' A stored "52" becomes "052", and FindString returns the first item starting with
            ' that text. With no match it returns -1, which leaves the combo with no selection.
            cbTipoDocumento.SelectedIndex = cbTipoDocumento.FindString(Format(Val(rsLancto.Fields("TipoDocumento").Value.ToString), "000"))
        End If

        ' The UPDATE reads the NF values with CDbl, so an entry without them shows "0,00".
        txtserie.Text = rsLancto.Fields("serie").Value.ToString
        txtchave.Text = rsLancto.Fields("chave").Value.ToString
        txtcfop.Text = rsLancto.Fields("cfop").Value.ToString
        txticms.Text = Format(If(IsDBNull(rsLancto.Fields("icms").Value), 0, rsLancto.Fields("icms").Value), "Standard")
        txtdescicms.Text = Format(If(IsDBNull(rsLancto.Fields("descicms").Value), 0, rsLancto.Fields("descicms").Value), "Standard")
        txtDifAliq.Text = Format(If(IsDBNull(rsLancto.Fields("difaliquota").Value), 0, rsLancto.Fields("difaliquota").Value), "Standard")
        txtValorDif.Text = Format(If(IsDBNull(rsLancto.Fields("valordif").Value), 0, rsLancto.Fields("valordif").Value), "Standard")

        ' The supplier table sits in the database named by strBD_Fornecedor, not in the payables
        ' database.
        strSQL = "select id, nome, conta_ctb from " & classPrincipal.strBD_Fornecedor & ".fornecedor where id = @p0"
        ' The supplier id is read before Close, because the recordset is reopened for the supplier
        ' query.
        Dim fornecedor As Object = rsLancto.Fields("Fornecedor").Value
        rsLancto.Close()
        ' If no supplier row matches, the supplier boxes stay as the clear left them.
        If classMySQL.Consultar(strSQL, rsLancto, True, fornecedor) Then
            If rsLancto.RecordCount > 0 Then
                txtCodigoFornecedor.Text = Format(rsLancto.Fields("id").Value, "00000")
                txtDescricaoFornecedor.Text = rsLancto.Fields("nome").Value.ToString
                txtContaContabil.Text = rsLancto.Fields("conta_ctb").Value.ToString
            End If
            rsLancto.Close()
        End If

        'Carregar Custos
        If classMySQL.Consultar("SELECT * FROM `pagarvalor` Where IdLancamento = @p0 order by id", rsLancto, True, id) Then
            Do While Not rsLancto.EOF
                ' Columns are code, description, value, sign, the same order AdicionarCusto
                ' builds. TotalizarLanctos reads index 2 and 3, and Salvar looks for the row whose
                ' code equals 1.
                lvItenLcto = lvItem.Items.Add(Format(rsLancto.Fields("IdChave").Value, "00000"))
                lvItenLcto.SubItems.Add(rsLancto.Fields("Custo").Value.ToString)
                lvItenLcto.SubItems.Add(Format(rsLancto.Fields("Valor").Value, "Standard"))
                lvItenLcto.SubItems.Add(rsLancto.Fields("Sinal").Value.ToString)
                rsLancto.MoveNext()
            Loop
            rsLancto.Close()
        End If
        ' The cost total must be rebuilt before TotalizarVenc, which compares the due-date total
        ' against it. In the other order the comparison would use a stale cost total.
        TotalizarLanctos()

        'Carregar Vencimentos: Status shows a paid instalment, Aprovado the approval that Salvar refuses to change
        If classMySQL.Consultar("SELECT * FROM `Vencimentos` Where IdLancamentos = @p0 order by DataVencimento", rsLancto, True, id) Then
            Do While Not rsLancto.EOF
                ' The dd/MM/yyyy text is what AdicionarVenc compares for duplicates and what
                ' SalvarVencimento turns back into a date with CDate.
                lvItenVenc = lvItemVenc.Items.Add(Format(rsLancto.Fields("DataVencimento").Value, "dd/MM/yyyy"))
                lvItenVenc.SubItems.Add(rsLancto.Fields("Documento").Value.ToString)
                lvItenVenc.SubItems.Add(Format(rsLancto.Fields("ValorPagar").Value, "Standard"))
                lvItenVenc.SubItems.Add(If(rsLancto.Fields("pago").Value.ToString = "S", "PAGO", ""))
                ' Salvar blocks the save of an existing entry as soon as any row has text in this
                ' fifth column.
                lvItenVenc.SubItems.Add(rsLancto.Fields("Status").Value.ToString)
                rsLancto.MoveNext()
            Loop
            rsLancto.Close()
        End If
        ' TotalizarVenc can show its warning during loading when the stored due dates add up to
        ' more than the costs.
        TotalizarVenc()

        'Carregar Centros de Custo (the padded id is the list key AdicionarCentroCusto compares)
        If classMySQL.Consultar("SELECT * FROM `pagarcentrocusto` Where IdLancamento = @p0 order by id", rsLancto, True, id) Then
            Do While Not rsLancto.EOF
                ' Columns are id, code, description, value. SalvarCentroCusto writes index 0 as
                ' IdCentroCusto and index 3 as the value, and Salvar sums index 3 against the
                ' document-value cost.
                lvItenCentroCusto = lvItemCentroCusto.Items.Add(Format(rsLancto.Fields("IdCentroCusto").Value, "00000"))
                lvItenCentroCusto.SubItems.Add(rsLancto.Fields("Codigo").Value.ToString)
                lvItenCentroCusto.SubItems.Add(rsLancto.Fields("Descricao").Value.ToString)
                lvItenCentroCusto.SubItems.Add(Format(rsLancto.Fields("ValorCentroCusto").Value, "Standard"))
                rsLancto.MoveNext()
            Loop
            rsLancto.Close()
        End If
        TotalizarCentroCusto()

        ProcuraArquivos()

    End Sub

    Private Sub txtComplementoHistorico_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtComplementoHistorico.LostFocus
        ' Uppercasing on leaving the box means the text is already uppercase when it is saved.
        txtComplementoHistorico.Text = UCase(txtComplementoHistorico.Text)
    End Sub

    Private Sub txtNumeroDocumento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumeroDocumento.LostFocus
        ' The uppercased number is also what ValidarDoc checks for duplicates and what
        ' AdicionarVenc copies into each due date.
        txtNumeroDocumento.Text = UCase(txtNumeroDocumento.Text)
    End Sub

#End Region

#Region "Barra"

    Private Sub BttNovo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BttNovo.Click
        LimparCampos()
        ' A new entry starts with automatic accounting ticked, as a loaded one does.
        chkContabilAuto.Checked = True
        ' Clearing the status lets Salvar accept the new entry.
        LblStatus.Text = ""
    End Sub

    Private Sub BttSalvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BttSalvar.Click
        Salvar()
    End Sub

    Private Sub BttFecha_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BttFecha.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Deletes the entry with its due dates, costs, cost centres and accounting rows (Tabela 1) in one
    ''' transaction. The tax payables it spawned are payables of their own and stay.
    ''' </summary>
    Private Sub BttExcluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BttExcluir.Click

        ' Characters 7-10 and 4-5 of the day/month/year text form a yyyyMM number. Any month
        ' before intAnoMesAberto is closed, and the check runs even before the code test below.
        If intAnoMesAberto > CDbl(Mid(dtpDataLancamento.Value, 7, 4) & Mid(dtpDataLancamento.Value, 4, 2)) Then
            MsgBox("O lote está fechado!", MsgBoxStyle.Exclamation)
            dtpDataLancamento.Focus()
            Exit Sub
        End If

        ' With no loaded entry there is nothing to delete.
        If txtCodigoPrincipal.Text.Length = 0 Then Exit Sub

        If MsgBox("Tem certeza que deseja excluir o Lacto " & Format(CDbl(txtCodigoPrincipal.Text), "00000") & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            ' CLng turns the padded "00042" back into 42 for the parameter.
            Dim id As Long = CLng(txtCodigoPrincipal.Text)

            ' The five deletes below run between this and the COMMIT or ROLLBACK.
            classMySQL.Executar("START TRANSACTION", True, True, 0)

            ' If any delete fails, the transaction is rolled back and nothing is deleted.
            If classMySQL.Executar("Delete from `pagar` where IdLancamento = @p0 AND Simples = 'N'", True, True, 0, id) _
                AndAlso classMySQL.Executar("Delete from `Vencimentos` where IdLancamentos = @p0", True, True, 0, id) _
                AndAlso classMySQL.Executar("Delete from `pagarvalor` where IdLancamento = @p0", True, True, 0, id) _
                AndAlso classMySQL.Executar("Delete from `pagarcentrocusto` where IdLancamento = @p0", True, True, 0, id) _
                AndAlso classMySQL.Executar("Delete from `contabilidade` where IdTabela = @p0 And Tabela = 1", True, True, 0, id) Then
                classMySQL.Executar("COMMIT", True, True, 0)
                MsgBox("Registros Excluidos com sucesso.", MsgBoxStyle.Information)
                ' Clicking Novo clears the form and the status after a successful delete.
                BttNovo.PerformClick()
            Else
                classMySQL.Executar("ROLLBACK", True, True, 0)
            End If

        End If

    End Sub

#End Region

#Region "Custos"

    Private Sub btLocalizarTipoCusto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btLocalizarTipoCusto.Click
        ' Only active cost types are offered. F3 in txtCodCusto opens the same search.
        PesquisarTipoCusto(Me, "LocalizarCusto", "ativo=1")
    End Sub

    Private Sub btLimparTipoCusto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btLimparTipoCusto.Click
        txtCodCusto.Text = ""
        txtDescCusto.Text = ""
        ' The sign is cleared too, so the next cost cannot inherit the previous type's sign.
        txtSomar_Subtrair.Text = ""
        txtCodCusto.Select()
    End Sub

    ''' <summary>Shows the cost type's code, description and sign (+ adds, - subtracts from the total).</summary>
    Public Sub LocalizarCusto(ByVal id As Double)
        Dim rs As New ADODB.Recordset

        ' Code and description are blanked first, so an unknown id leaves them empty and
        ' AdicionarCusto's required-field test stops the add.
        txtCodCusto.Text = ""
        txtDescCusto.Text = ""

        If classMySQL.Consultar("Select * from tipo_custo where id = @p0", rs, True, id) Then
            If rs.RecordCount > 0 Then
                ' The padded code, such as "00001", is the list key AdicionarCusto checks for
                ' duplicates. Salvar compares it with 1 numerically, so "00001" counts as the
                ' document-value row.
                txtCodCusto.Text = Format(id, "00000")
                txtDescCusto.Text = rs.Fields("descricao").Value.ToString
                txtSomar_Subtrair.Text = rs.Fields("sinal").Value.ToString
            End If
            rs.Close()
        End If
    End Sub

    Private Sub txtCodCusto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodCusto.KeyDown
        ' CDbl needs digits here, which SomenteInteger enforces as keys are typed.
        If e.KeyCode = Keys.Enter And txtCodCusto.Text.Length > 0 Then
            LocalizarCusto(CDbl(txtCodCusto.Text))
        ElseIf e.KeyCode = Keys.F3 Then
            PesquisarTipoCusto(Me, "LocalizarCusto", "ativo=1")
        End If
    End Sub

    Private Sub txtCodCusto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodCusto.KeyPress
        SomenteInteger(e.KeyChar, txtCodCusto, False)
    End Sub

    Private Sub txtValorCusto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValorCusto.KeyPress
        SomenteDouble(e.KeyChar, txtValorCusto, False)

        ' With no cost chosen and no value, typing on moves to the due dates.
        If Trim(txtCodCusto.Text) = "" And Trim(txtValorCusto.Text) = "0,00" Then
            TabControl1.SelectedIndex = 1
        End If
    End Sub

    Private Sub txtValorCusto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValorCusto.LostFocus
        If txtValorCusto.Text <> "" Then
            ' Reformatting gives the two-decimal text that AdicionarCusto compares with "0,00" and
            ' TotalizarLanctos parses with CDbl.
            txtValorCusto.Text = Format(txtValorCusto.Text, "standard")
        End If
    End Sub

    Private Sub btnAdicionar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdicionar.Click
        AdicionarCusto()
    End Sub

    ''' <summary>
    ''' Adds the cost as code, description, value, sign. A code already in the list is not added
    ''' again: the fields are cleared without a message.
    ''' </summary>
    Private Sub AdicionarCusto()
        Dim objItem As ListViewItem
        Dim objTexto() As Control = {txtCodCusto, txtValorCusto}

        ' An empty message means both the code and the value were filled.
        Dim Erro As String = classPrincipal.TestarCampos(objTexto)
        If Erro.Length > 0 Then
            MsgBox(Erro, MsgBoxStyle.Exclamation, "Informação requerida")
            Exit Sub
        End If

        ' This is a text comparison, so only the exact formatted zero is rejected.
        If txtValorCusto.Text = "0,00" Then
            MsgBox("Digite o valor Do custo!", MsgBoxStyle.Exclamation)
            txtValorCusto.Focus()
            Exit Sub
        End If

        ' The match is on the padded code text, so each cost type appears at most once in the
        ' list.
        For i As Integer = 0 To lvItem.Items.Count - 1
            If lvItem.Items(i).SubItems(0).Text = txtCodCusto.Text Then
                txtCodCusto.Text = ""
                txtDescCusto.Text = ""
                txtValorCusto.Text = "0,00"
                txtSomar_Subtrair.Text = ""
                txtCodCusto.Select()
                Exit Sub
            End If
        Next

        objItem = lvItem.Items.Add(txtCodCusto.Text, 0)
        objItem.SubItems.Add(txtDescCusto.Text)
        objItem.SubItems.Add(txtValorCusto.Text)
        objItem.SubItems.Add(txtSomar_Subtrair.Text)

        ' The total is rebuilt from every row rather than adjusted by the new value.
        TotalizarLanctos()

        txtCodCusto.Text = ""
        txtDescCusto.Text = ""
        txtValorCusto.Text = "0,00"
        txtSomar_Subtrair.Text = ""
        txtCodCusto.Select()
    End Sub

    ''' <summary>Rebuilds the cost total: rows signed "+" add, the others (taxes "-") subtract.</summary>
    Private Sub TotalizarLanctos()
        Dim Valor As Double

        ' The running total is kept as formatted text and parsed again on each row.
        txtValorTotCusto.Text = "0,00"
        For i As Integer = 0 To lvItem.Items.Count - 1
            Valor = CDbl(lvItem.Items(i).SubItems(2).Text)
            ' Only a leading "+" adds. For rows +100,00 and -10,00 the total is 90,00, and a row
            ' with an empty sign also subtracts.
            If Mid(lvItem.Items(i).SubItems(3).Text, 1, 1) = "+" Then
                txtValorTotCusto.Text = Format(CDbl(txtValorTotCusto.Text) + Valor, "standard")
            Else
                txtValorTotCusto.Text = Format(CDbl(txtValorTotCusto.Text) - Valor, "standard")
            End If
        Next
    End Sub

#End Region

#Region "Vencimentos"

    Private Sub txtValorVenc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValorVenc.KeyPress
        SomenteDouble(e.KeyChar, txtValorVenc, False)
    End Sub

    Private Sub txtValorVenc_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValorVenc.LostFocus
        If txtValorVenc.Text <> "" Then
            txtValorVenc.Text = Format(txtValorVenc.Text, "standard")
        End If
    End Sub

    Private Sub btnAdicionarVenc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdicionarVenc.Click
        AdicionarVenc()
    End Sub

    ''' <summary>
    ''' Adds the due date as date, document number, value and the empty Status and Aprovado columns.
    ''' A date already in the list is not added again.
    ''' </summary>
    Private Sub AdicionarVenc()
        Dim objItem As ListViewItem
        ' The document number is required because it is copied into each due date's second column.
        Dim objTexto() As Control = {txtNumeroDocumento, txtValorVenc}

        Dim Erro As String = classPrincipal.TestarCampos(objTexto)
        If Erro.Length > 0 Then
            MsgBox(Erro, MsgBoxStyle.Exclamation, "Informação requerida")
            Exit Sub
        End If

        If txtValorVenc.Text = "0,00" Then
            MsgBox("Digite o valor Do vencimento!", MsgBoxStyle.Exclamation)
            txtValorVenc.Focus()
            Exit Sub
        End If

        For i As Integer = 0 To lvItemVenc.Items.Count - 1
            ' Duplicates are found by the picker's displayed text. A match needs the picker to
            ' show the same dd/MM/yyyy form that LocalizarLanctoPagar writes.
            If lvItemVenc.Items(i).SubItems(0).Text = dtpDataVencimento.Text Then
                txtValorVenc.Text = "0,00"
                dtpDataVencimento.Select()
                Exit Sub
            End If
        Next

        ' Five columns are added so the row lines up with loaded rows. The empty fifth column
        ' keeps Salvar's approval check from blocking it.
        objItem = lvItemVenc.Items.Add(dtpDataVencimento.Text, 0)
        objItem.SubItems.Add(txtNumeroDocumento.Text)
        objItem.SubItems.Add(txtValorVenc.Text)
        objItem.SubItems.Add("")
        objItem.SubItems.Add("")

        TotalizarVenc()

        txtValorVenc.Text = "0,00"
        dtpDataVencimento.Select()
    End Sub

    ''' <summary>Rebuilds the due-date total and warns when it passes the cost total.</summary>
    Private Sub TotalizarVenc()

        ' The total is the sum of column 2 over every due date.
        txtValorTotVenc.Text = "0,00"
        For i As Integer = 0 To lvItemVenc.Items.Count - 1
            txtValorTotVenc.Text = Format(CDbl(txtValorTotVenc.Text) + CDbl(lvItemVenc.Items(i).SubItems(2).Text), "standard")
        Next

        If IsNumeric(txtValorTotCusto.Text) Then
            ' The warning fires only when there is a positive cost total, and the row is still
            ' kept. Salvar later requires the two totals to match as text.
            If CDbl(txtValorTotCusto.Text) > 0 And CDbl(txtValorTotCusto.Text) < CDbl(txtValorTotVenc.Text) Then
                MsgBox("Valor do vencimento maior que o valor do Custo, Verifique!", MsgBoxStyle.Exclamation)
            End If
        End If

    End Sub

#End Region

#Region "Centro de Custo"

    ''' <summary>
    ''' Only active, analytical centres are found. An unknown id leaves all three boxes empty.
    ''' </summary>
    Public Sub LocalizarCentroCusto(ByVal id As Double)
        Dim rsCentroCusto As New ADODB.Recordset

        txtCodigoCentroCusto.Text = ""
        txtCodigoStringCentroCusto.Text = ""
        txtDescrCentroCusto.Text = ""

        If classMySQL.Consultar("Select * from centro_custo where id = @p0 And ativo=1 And analitico=1", rsCentroCusto, True, id) Then
            If rsCentroCusto.RecordCount > 0 Then
                ' The five-digit padded id is the list key, matching the one LocalizarLanctoPagar
                ' writes for stored centres.
                txtCodigoCentroCusto.Text = Format(id, "00000")
                txtCodigoStringCentroCusto.Text = rsCentroCusto.Fields("id_string").Value.ToString
                txtDescrCentroCusto.Text = rsCentroCusto.Fields("descricao").Value.ToString
            End If
            rsCentroCusto.Close()
        End If
    End Sub

#End Region

End Class
