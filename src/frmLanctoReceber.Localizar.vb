Imports GemBox.Spreadsheet
Imports ADODB
Imports Modulos.classMySQL
Imports Modulos.classPrincipal
Imports Modulos.modPesquisa
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frmLanctoReceber
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads one receivable document by id and fills the whole form. The header comes from
    ''' `receber` and sets txtCodigoPrincipal. The same Recordset is then closed and reopened for
    ''' three child tables, each queried by that text. Those are the value lines, the due dates and
    ''' the cost centres, and each list is re-totalled after loading. The child queries depend on
    ''' the header step having set txtCodigoPrincipal first.
    ''' </summary>
    Public Sub LocalizarLanctoReceber(ByVal id As Double)
        Dim strSQL As String
        Dim rsLancto As New ADODB.Recordset 'Variável para armazenar o Lancto Pesquisado

        Dim lvItenLcto As New ListViewItem
        Dim lvItenVenc As New ListViewItem
        Dim lvItenCentroCusto As New ListViewItem

        ' The form is cleared before the lookup, so a failed search leaves no data from the
        ' previous document. Automatic posting is then re-checked as the default for a loaded
        ' document.
        LimparForm(Me)
        chkContabilAuto.Checked = True

        ' Only rows with Simples = 'N' are loaded. The delete in BttExcluir_Click uses the same
        ' filter on `receber`.
        strSQL = "SELECT * FROM `receber` Where IdLancamento = '" & Trim(id) & "' And Simples = 'N' "

        If Consultar(strSQL, rsLancto, True) Then
            If rsLancto.RecordCount > 0 Then

                ' Both code boxes get the id padded to five digits, so 42 shows as "00042".
                ' txtCodigoPrincipal is the key that the child queries below and the save routines
                ' use. Unquoted in SQL, "00042" still reads as the number 42.
                txtCodigoPrincipal.Text = Format(rsLancto.Fields("IdLancamento").Value, "00000")
                txtCodigo.Text = Format(rsLancto.Fields("IdLancamento").Value, "00000")
                If Not String.IsNullOrEmpty(rsLancto.Fields("NumeroDocumento").Value.ToString) Then
                    txtNumeroDocumento.Text = rsLancto.Fields("NumeroDocumento").Value.ToString
                End If
                If Not String.IsNullOrEmpty(rsLancto.Fields("DataLancamento").Value.ToString) Then
                    ' A string is assigned to a DateTimePicker value here. The conversion to a
                    ' date follows the current culture.
                    dtpDataLancamento.Value = rsLancto.Fields("DataLancamento").Value.ToString
                End If

                ' The supplier is looked up in the database named by strBD_Fornecedor. This fills
                ' its code, name and account. txtContaContabil is later the account SalvarContabil
                ' searches for its credit entry.
                If Not String.IsNullOrEmpty(rsLancto.Fields("Fornecedor").Value) Then
                    Dim sql As String = "select id, nome, conta_ctb from " & strBD_Fornecedor & ".fornecedor where id=" & rsLancto.Fields("Fornecedor").Value & ""
                    Dim rs As New ADODB.Recordset
                    If Consultar(sql, rs, True) Then
                        If rs.RecordCount > 0 Then
                            txtCodigoFornecedor.Text = Format(rs.Fields("id").Value, "00000")
                            txtDescricaoFornecedor.Text = rs.Fields("nome").Value.ToString
                            txtContaContabil.Text = rs.Fields("conta_ctb").Value.ToString
                        End If
                    End If
                    rs.Close()
                End If


                If Not String.IsNullOrEmpty(rsLancto.Fields("Descricao").Value.ToString) Then
                    txtDescricaoHistorico.Text = rsLancto.Fields("Descricao").Value.ToString
                End If
                If Not String.IsNullOrEmpty(rsLancto.Fields("DataEmissao").Value.ToString) Then
                    dtpDataEmissao.Value = rsLancto.Fields("DataEmissao").Value.ToString
                End If

                If Not String.IsNullOrEmpty(rsLancto.Fields("Contrato").Value.ToString) Then
                    txtNumeroContrato.Text = rsLancto.Fields("Contrato").Value.ToString
                End If

                If Not String.IsNullOrEmpty(rsLancto.Fields("Complemento").Value.ToString) Then
                    txtComplementoHistorico.Text = rsLancto.Fields("Complemento").Value.ToString
                End If

                ' Only the value "S" shows the finalised status; any other value clears the label.
                If rsLancto.Fields("Finalizado").Value = "S" Then
                    LblStatus.Text = "Finalizado"
                Else
                    LblStatus.Text = ""
                End If


                If Not String.IsNullOrEmpty(rsLancto.Fields("TipoDocumento").Value.ToString) Then
                    ' The stored type id is matched to a combo entry by rebuilding the entry's
                    ' text. That text is the id padded to three digits, " - ", then the
                    ' description, so id 7 gives "007 - " plus its description. Saving stores only
                    ' the first three characters of the combo text, which keeps the two directions
                    ' consistent.
                    Dim strSQL_td As String = "select * from tipo_documento where id = '" & Trim(rsLancto.Fields("TipoDocumento").Value) & "'"
                    Dim rs_Td As New ADODB.Recordset
                    If Consultar(strSQL_td, rs_Td, True) Then
                        If rs_Td.RecordCount > 0 Then
                            For i = 0 To cbTipoDocumento.Items.Count - 1
                                If cbTipoDocumento.Items(i).ToString.Trim = (Format(rs_Td.Fields("id").Value, "000") & " - " & rs_Td.Fields("descricao").Value.ToString) Then
                                    cbTipoDocumento.SelectedIndex = i
                                    Exit For
                                End If
                            Next i
                        End If
                    End If
                    rs_Td.Close()
                End If

                ' The header Recordset is closed here so the same object can be reopened for each
                ' child query.
                rsLancto.Close()

                'Carregar Valor
                strSQL = "SELECT * FROM `ReceberValor` Where IdLancamento = " & txtCodigoPrincipal.Text & "" & ""

                ' Each value row shows the padded IdChave, Custo, the amount in Standard format
                ' and Sinal, in that column order. TotalizarLanctos reads the amount from column 2
                ' and the sign from column 3, and SalvarCusto writes them back from the same
                ' positions.
                If Consultar(strSQL, rsLancto, True) Then
                    If rsLancto.RecordCount > 0 Then
                        Do While Not rsLancto.EOF
                            'Listar os lanctos únicos
                            lvItenLcto = lvItem.Items.Add(Format(rsLancto.Fields("IdChave").Value, "00000"))

                            lvItenLcto.SubItems.Add(rsLancto.Fields("Custo").Value.ToString)
                            lvItenLcto.SubItems.Add(Format(rsLancto.Fields("valor").Value, "Standard"))
                            lvItenLcto.SubItems.Add(rsLancto.Fields("Sinal").Value.ToString)

                            rsLancto.MoveNext()
                        Loop
                        ' The cost total is loaded before the due dates. The due-date total check
                        ' in TotalizarVenc compares against txtValorTotCusto.
                        TotalizarLanctos()
                    End If
                End If
                rsLancto.Close()

                'Carregar Vencimento 
                strSQL = "SELECT * FROM `Recebimentos` Where IdLancamentos = " & txtCodigoPrincipal.Text & "" & ""

                If Consultar(strSQL, rsLancto, True) Then
                    If rsLancto.RecordCount > 0 Then
                        Do While Not rsLancto.EOF
                            ' Due dates are shown as dd/MM/yyyy text. AdicionarVenc compares that
                            ' text with dtpDataVencimento.Text to reject duplicates, and
                            ' SalvarVencimento parses it back with CDate.
                            lvItenVenc = lvItemVenc.Items.Add(Format(rsLancto.Fields("DataVencimento").Value, "dd/MM/yyyy"))
                            lvItenVenc.SubItems.Add(rsLancto.Fields("Documento").Value.ToString)
                            lvItenVenc.SubItems.Add(Format(rsLancto.Fields("ValorPagar").Value, "Standard"))
                            ' A fourth column is added only for paid instalments, so unpaid rows
                            ' have three columns.
                            If rsLancto.Fields("Pago").Value = "S" Then
                                lvItenVenc.SubItems.Add("PAGO")
                            End If
                            rsLancto.MoveNext()
                        Loop
                        ' When the due total exceeds the cost total, this shows a warning during
                        ' loading.
                        TotalizarVenc()
                    End If
                End If

                rsLancto.Close()

                'Carregar Centro de Custo
                strSQL = "SELECT * FROM `ReceberCentroCusto` Where IdLancamento = " & txtCodigoPrincipal.Text & "" & ""

                If Consultar(strSQL, rsLancto, True) Then
                    If rsLancto.RecordCount > 0 Then
                        Do While Not rsLancto.EOF
                            'Listar os lanctos 
                            lvItenCentroCusto = lvItemCentroCusto.Items.Add(rsLancto.Fields("IdCentroCusto").Value)
                            lvItenCentroCusto.SubItems.Add(rsLancto.Fields("Codigo").Value.ToString)
                            lvItenCentroCusto.SubItems.Add(rsLancto.Fields("Descricao").Value.ToString)
                            lvItenCentroCusto.SubItems.Add(Format(rsLancto.Fields("ValorCentroCusto").Value, "Standard"))
                            rsLancto.MoveNext()
                        Loop
                        TotalizarCentroCusto()
                    End If
                End If
                rsLancto.Close()
            Else
                ' No matching row, or a row with Simples other than 'N', is reported as not found.
                ' Focus then returns to the code box.
                MsgBox("Código não encontrado!", MsgBoxStyle.Exclamation)
                LimparForm(Me)
                txtCodigo.Focus()
                rsLancto.Close()
            End If
        Else
            ' A failed Consultar is reported as a connection failure, and nothing more is loaded.
            MsgBox("Não foi possível conectar ao Servidor.", MsgBoxStyle.Critical, "Erro")
            Exit Sub
        End If
    End Sub

    Private Sub txtComplementoHistorico_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtComplementoHistorico.LostFocus
        txtComplementoHistorico.Text = UCase(txtComplementoHistorico.Text)
    End Sub
    Private Sub txtNumeroDocumento_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtNumeroDocumento.LostFocus
        txtNumeroDocumento.Text = UCase(txtNumeroDocumento.Text)
    End Sub

    ''' <summary>
    ''' BttNovo_Click also runs after a successful delete through PerformClick. This resets the form
    ''' and re-checks automatic posting.
    ''' </summary>
    Private Sub BttNovo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BttNovo.Click
        LimparCampos()
        chkContabilAuto.Checked = True
        LblStatus.Text = ""
    End Sub

    Private Sub BttExcluir_Click(sender As System.Object, e As System.EventArgs) Handles BttExcluir.Click
        ' The posting date is turned into text. Characters 7–10, the year, and 4–5, the month, are
        ' joined as yyyyMM, which assumes dd/MM/yyyy text. If the open period value is greater,
        ' the period is closed and nothing is deleted.
        If intAnoMesAberto > Mid(dtpDataLancamento.Value, 7, 4) & Mid(dtpDataLancamento.Value, 4, 2) Then
            MsgBox("O lote está fechado!", MsgBoxStyle.Exclamation)
            dtpDataLancamento.Focus()
            Exit Sub
        End If

        ' With no code loaded, there is nothing to delete.
        If txtCodigoPrincipal.Text.Length > 0 Then
            If MsgBox("Tem certeza que deseja excluir o Lacto " & Format(Convert.ToDouble(txtCodigoPrincipal.Text), "00000") & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                'inicializar as transações 
                Executar("START TRANSACTION", True, True)

                'Se na exclusão das  parcelas. 
                'exclui recebimentos e conta a receber.
                ' If any delete fails, the transaction is rolled back and nothing is deleted.
                If Executar("Delete from `Receber` where Idlancamento = " & txtCodigoPrincipal.Text & " AND simples = 'N'", True, True) _
                    AndAlso Executar("Delete from `Recebimentos` where Idlancamentos = " & txtCodigoPrincipal.Text & "", True, True) _
                    AndAlso Executar("Delete from `ReceberValor` where Idlancamento = " & txtCodigoPrincipal.Text & "", True, True) _
                    AndAlso Executar("Delete from `ReceberCentroCusto` where Idlancamento = " & txtCodigoPrincipal.Text & "", True, True) _
                    AndAlso Executar("Delete from `Contabilidade` where IdTabela = " & txtCodigoPrincipal.Text & " And tabela = 3", True, True) Then

                    ' The commit is followed by a form reset, so the deleted code is no longer on
                    ' screen.
                    Executar("COMMIT", True, True)
                    MsgBox("Registros Excluidos com sucesso.", MsgBoxStyle.Information)
                    Me.BttNovo.PerformClick()
                Else
                    Executar("ROLLBACK", True, True)
                End If
            End If
        Else
            Exit Sub
        End If
    End Sub

    Private Sub BttFecha_Click(sender As System.Object, e As System.EventArgs) Handles BttFecha.Click
        Me.Close()
    End Sub

    Private Sub BttSalvar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BttSalvar.Click
        Salvar()
    End Sub
    Private Sub btLocalizarTipoCusto_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btLocalizarTipoCusto.Click
        ' The search form receives the callback as the method name in a string, with an
        ' active-only filter.
        PesquisarTipoCusto(Me, "LocalizarCusto", "ativo=1")
    End Sub
    ''' <summary>
    ''' Looks up a cost type by id and fills its padded code, description and sign. The code and
    ''' description are cleared first, so an unknown id leaves them empty.
    ''' </summary>
    Public Sub LocalizarCusto(ByVal id As Double)
        Dim strSQL = "Select * from tipo_custo where id=" & id
        Dim _rs As New ADODB.Recordset

        txtCodCusto.Text = ""
        txtDescCusto.Text = ""

        If Consultar(strSQL, _rs, True) Then
            If _rs.RecordCount > 0 Then
                txtCodCusto.Text = Format(id, "00000")
                txtDescCusto.Text = _rs.Fields("descricao").Value.ToString
                txtSomar_Subtrair.Text = _rs.Fields("sinal").Value.ToString
            End If
        End If
        _rs.Close()
    End Sub

    Private Sub txtCodCusto_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtCodCusto.KeyDown
        If e.KeyCode = Keys.Return And txtCodCusto.Text.Length > 0 Then
            ' The text is passed to a Double parameter through implicit conversion. The KeyPress
            ' handler limits typing to integers.
            Call LocalizarCusto(txtCodCusto.Text)
        ElseIf e.KeyCode = Keys.F3 Then
            Call PesquisarTipoCusto(Me, "LocalizarCusto", "ativo=1")
        End If
    End Sub

    Private Sub txtCodCusto_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodCusto.KeyPress
        SomenteInteger(e.KeyChar, Me.txtCodCusto)
    End Sub
    Private Sub btLimparTipoCusto_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btLimparTipoCusto.Click
        txtCodCusto.Text = ""
        txtDescCusto.Text = ""
        txtCodCusto.Select()
        txtSomar_Subtrair.Text = ""
    End Sub

    Private Sub btnAdicionar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdicionar.Click
        AdicionarCusto()
    End Sub
    ''' <summary>
    ''' Validates the required fields, then rejects a zero amount and any duplicate code. It appends
    ''' code, description, amount and sign in the column order TotalizarLanctos expects, then resets
    ''' the inputs.
    ''' </summary>
    Private Sub AdicionarCusto()
        Dim lvIten As New ListViewItem
        Dim Msg As String

        Dim camposTeste() As Control = {txtCodCusto, txtValorCusto}
        Msg = TestarCampos(camposTeste)
        If Msg.Length > 0 Then
            MsgBox(Msg, MsgBoxStyle.Exclamation, "Informação requerida")
            Exit Sub
        End If

        ' Only the exact text "0,00" counts as zero. That is the comma-decimal form the Standard
        ' format produces here.
        If txtValorCusto.Text = "0,00" Then
            MsgBox("Digite o valor Do custo!", MsgBoxStyle.Exclamation)
            txtValorCusto.Focus()
            Exit Sub
        End If

        'Confirma se haverá duplicidade 
        For i = 0 To lvItem.Items.Count - 1
            ' The duplicate check compares codes as text. Loaded rows and codes filled by
            ' LocalizarCusto are both padded to five digits, so they match. A duplicate is dropped
            ' silently and the inputs are cleared.
            If lvItem.Items(i).SubItems.Item(0).Text = txtCodCusto.Text Then
                txtCodCusto.Text = ""
                txtDescCusto.Text = ""
                txtValorCusto.Text = "0,00"
                txtSomar_Subtrair.Text = ""
                txtCodCusto.Select()
                Exit Sub
            End If

        Next i

        ' The second argument is the item's image index.
        lvIten = lvItem.Items.Add(txtCodCusto.Text, 0)
        lvIten.SubItems.Add(txtDescCusto.Text)
        lvIten.SubItems.Add(txtValorCusto.Text)
        lvIten.SubItems.Add(txtSomar_Subtrair.Text)

        TotalizarLanctos()

        txtCodCusto.Text = ""
        txtDescCusto.Text = ""
        txtValorCusto.Text = "0,00"
        txtSomar_Subtrair.Text = ""
        txtCodCusto.Select()
    End Sub

    ''' <summary>
    ''' Rebuilds the signed cost total from every row. A sign starting with "+" adds and anything
    ''' else subtracts, so rows of 100,00 "+" and 30,00 "-" give 70,00. The running total is kept as
    ''' formatted text and parsed again at each step.
    ''' </summary>
    Private Sub TotalizarLanctos()
        Dim Valor As Double
        txtValorTotCusto.Text = "0,00"
        For i = 0 To lvItem.Items.Count - 1
            Valor = CDbl(lvItem.Items(i).SubItems.Item(2).Text)
            If Mid(lvItem.Items(i).SubItems.Item(3).Text, 1, 1) = "+" Then
                txtValorTotCusto.Text = Format(CDbl(txtValorTotCusto.Text) + Valor, "standard")
            Else
                txtValorTotCusto.Text = Format(CDbl(txtValorTotCusto.Text) - Valor, "standard")
            End If
        Next i
    End Sub

    Private Sub txtValorCusto_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtValorCusto.KeyPress
        Call SomenteDouble(e.KeyChar, Me.txtValorCusto)

        ' KeyPress fires before the typed character enters the box, so this test sees the earlier
        ' text. With no cost code and a zero value, it switches to the second tab.
        If Trim(txtCodCusto.Text) = "" And Trim(txtValorCusto.Text) = "0,00" And Trim(txtValorCusto.Text) <> "" Then
            TabControl1.SelectedIndex = 1
        End If
    End Sub
    Private Sub txtValorCusto_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtValorCusto.LostFocus
        If txtValorCusto.Text <> "" Then
            ' Reformats the typed amount in the Standard style that the totals and the zero checks
            ' expect.
            txtValorCusto.Text = Format(txtValorCusto.Text, "standard")
        End If
    End Sub
    Private Sub txtValorVenc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValorVenc.KeyPress
        Call SomenteDouble(e.KeyChar, Me.txtValorVenc)
    End Sub
    Private Sub txtValorVenc_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtValorVenc.LostFocus
        If txtValorVenc.Text <> "" Then
            txtValorVenc.Text = Format(txtValorVenc.Text, "standard")
        End If
    End Sub

    Private Sub btnAdicionarVenc_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdicionarVenc.Click
        AdicionarVenc()
    End Sub
    ''' <summary>
    ''' Adds a due date with the document number and amount, rejecting a zero amount and a repeated
    ''' date. It then re-totals and returns focus to the date picker.
    ''' </summary>
    Private Sub AdicionarVenc()
        Dim lvIten As New ListViewItem
        Dim Msg As String

        Dim camposTeste() As Control = {txtNumeroDocumento, txtValorVenc}
        Msg = TestarCampos(camposTeste)
        If Msg.Length > 0 Then
            MsgBox(Msg, MsgBoxStyle.Exclamation, "Informação requerida")
            Exit Sub
        End If

        If txtValorVenc.Text = "0,00" Then
            MsgBox("Digite o valor Do vencimento!", MsgBoxStyle.Exclamation)
            txtValorVenc.Focus()
            Exit Sub
        End If

        'Confirma se haverá duplicidade 
        For i = 0 To lvItemVenc.Items.Count - 1
            ' A repeated date only resets the amount; no message is shown.
            If lvItemVenc.Items(i).SubItems.Item(0).Text = dtpDataVencimento.Text Then
                txtValorVenc.Text = "0,00"
                dtpDataVencimento.Select()
                Exit Sub
            End If

        Next i

        lvIten = lvItemVenc.Items.Add(dtpDataVencimento.Text, 0)
        lvIten.SubItems.Add(txtNumeroDocumento.Text)
        lvIten.SubItems.Add(txtValorVenc.Text)

        TotalizarVenc()

        txtValorVenc.Text = "0,00"
        dtpDataVencimento.Select()
    End Sub
    ''' <summary>
    ''' Sums column 2 of the due-date list into txtValorTotVenc. It then compares that sum with the
    ''' cost total, but only when the cost total is positive. Cost 1000,00 against dues of 600,00 +
    ''' 500,00 = 1100,00 shows the warning. The row stays in the list either way.
    ''' </summary>
    Private Sub TotalizarVenc()
        Dim Valor, TotalCusto, TotalVenc As Double

        txtValorTotVenc.Text = "0,00"
        For i = 0 To lvItemVenc.Items.Count - 1
            Valor = CDbl(lvItemVenc.Items(i).SubItems.Item(2).Text)

            txtValorTotVenc.Text = Format(CDbl(txtValorTotVenc.Text) + Valor, "standard")
        Next i

        If CDbl(txtValorTotCusto.Text) > 0 Then

            TotalCusto = CDbl(txtValorTotCusto.Text)
            TotalVenc = CDbl(txtValorTotVenc.Text)

            If TotalCusto < TotalVenc Then
                MsgBox("Valor do vencimento maior que o valor do Custo, Verifique!", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' On Enter, the code is shaped with the configured mask and then looked up by its text form.
    ''' The F3 search passes an empty filter, unlike the search button, which passes "ativo=1".
    ''' </summary>
    Private Sub txtCodigoStringCentroCusto_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtCodigoStringCentroCusto.KeyDown
        If e.KeyCode = Keys.Return And txtCodigoStringCentroCusto.Text.Length > 0 Then
            Dim Mascara As String
            Mascara = GetConfig("conta.Mascara")
            txtCodigoStringCentroCusto.Text = FormatConta(txtCodigoStringCentroCusto.Text, Mascara)
            Call LocalizarCentroCustoString(txtCodigoStringCentroCusto.Text)
        ElseIf e.KeyCode = Keys.F3 Then
            Call PesquisarCentroCusto(Me, "LocalizarCentroCusto", "")
        End If
    End Sub
    ''' <summary>
    ''' Builds a masked account code from plain digits. Empty input, or input whose fifth character
    ''' is already a dot, is returned unchanged. Otherwise, wherever the mask has a dot at its
    ''' current position, a dot goes before the next digit and the mask pointer moves on by 2. Mask
    ''' "1.1.11" with input "1234" gives "1.2.34". Any non-digit makes the result empty.
    ''' </summary>
    Public Function FormatConta(ByVal Conta As Object, ByVal mascara_conta As Object) As String
        Dim ContaFormatada As String = "", pos_string As Integer
        If Trim(Conta) <> "" And Trim(Mid(Conta, 5, 1)) <> "." Then
            pos_string = 1
            For i = 1 To Len(Conta)
                If Trim(Mid(mascara_conta, pos_string, 1)) = "." Then
                    ContaFormatada = ContaFormatada & "." & Mid(Conta, i, 1)
                    pos_string += 2
                Else
                    If Asc(Mid(Conta, i, 1)) < 48 Or Asc(Mid(Conta, i, 1)) > 57 Then
                        Return ""
                    Else
                        ContaFormatada = ContaFormatada & Mid(Conta, i, 1)
                        pos_string += 1
                    End If
                End If
            Next i
            FormatConta = Trim(ContaFormatada)
        Else
            FormatConta = Conta
        End If
    End Function

    ''' <summary>
    ''' Finds a cost centre by numeric id among active analytic rows only. All three fields are
    ''' cleared first, so a miss leaves them empty.
    ''' </summary>
    Public Sub LocalizarCentroCusto(ByVal id As Double)
        Dim strSQL = "Select * from centro_custo where id=" & id & " And ativo=1 And analitico=1"
        Dim pqCentroCusto As New ADODB.Recordset

        txtCodigoCentroCusto.Text = ""
        txtCodigoStringCentroCusto.Text = ""
        txtDescrCentroCusto.Text = ""

        If Consultar(strSQL, pqCentroCusto, True) Then
            If pqCentroCusto.RecordCount > 0 Then
                txtCodigoCentroCusto.Text = Format(id, "00000")
                txtCodigoStringCentroCusto.Text = pqCentroCusto.Fields("id_string").Value.ToString
                txtDescrCentroCusto.Text = pqCentroCusto.Fields("descricao").Value.ToString
            End If
        End If
        pqCentroCusto.Close()
    End Sub
    Public Sub LocalizarCentroCustoString(ByVal id_string As String)
        ' Backslashes and quotes are doubled so the text fits inside the quoted literal, as
        ' SqlTexto does in the save code.
        Dim strSQL = "Select * from centro_custo where id_string='" & Replace(Replace(id_string, "\", "\\"), "'", "''") & "' and ativo=1 And analitico=1"
        Dim pqCentro_Custo As New ADODB.Recordset

        txtCodigoCentroCusto.Text = ""
        txtCodigoStringCentroCusto.Text = ""
        txtDescrCentroCusto.Text = ""

        If Consultar(strSQL, pqCentro_Custo, True) Then
            If pqCentro_Custo.RecordCount > 0 Then
                txtCodigoCentroCusto.Text = Format(pqCentro_Custo.Fields("id").Value, "00000")
                ' The box keeps the formatted text that was searched, not the stored id_string.
                txtCodigoStringCentroCusto.Text = id_string
                txtDescrCentroCusto.Text = pqCentro_Custo.Fields("descricao").Value.ToString
            End If
        End If
        pqCentro_Custo.Close()
    End Sub

    Private Sub btPesqCentroCusto_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btPesqCentroCusto.Click
        ' The centre search is limited to active entries, and LocalizarCentroCusto then also
        ' requires an analytic one.
        PesquisarCentroCusto(Me, "LocalizarCentroCusto", "ativo=1")
    End Sub
    Private Sub btLimparCentroCusto_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btLimparCentroCusto.Click
        txtCodigoStringCentroCusto.Text = ""
        txtCodigoCentroCusto.Text = ""
        txtDescrCentroCusto.Text = ""
        txtCodigoStringCentroCusto.Focus()
    End Sub
    Private Sub txtValorCentroCusto_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtValorCentroCusto.KeyPress
        ' Limits typing to characters allowed in a decimal amount.
        Call SomenteDouble(e.KeyChar, Me.txtValorCentroCusto)
    End Sub

End Class
