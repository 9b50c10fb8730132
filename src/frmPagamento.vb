Imports ADODB
Imports Modulos

''' <summary>
''' Pays open instalments of one entry into a bank account: one header row (Outros) and one baixa
''' row per instalment (VencimentosBaixa); the instalment becomes pago = 'S' and the entry is
''' Finalizado when none is left open. frmRecebimento inherits this form and only changes the
''' names below (receber, Recebimentos, Outras, RecebimentosBaixa) and its two searches.
''' </summary>
Public Class frmPagamento

    ''' <summary>
    ''' These names are concatenated into the SQL text rather than bound as parameters, so each must
    ''' be a plain table or column name.
    ''' </summary>
    Protected strNome As String = "Pagamento"
    Protected strLancto As String = "pagar"
    Protected strVenc As String = "Vencimentos"
    Protected strOutro As String = "Outros"
    Protected strIdOutro As String = "IdOutro"
    Protected strBaixa As String = "VencimentosBaixa"

    Private Sub btFechar_Click(sender As Object, e As EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' A public wrapper over the protected LocalizarLancamento, so that code outside the class can
    ''' load an entry for a new payment.
    ''' </summary>
    Public Sub LocalizarPagto_Lacto(ByVal id As Double)
        Call LocalizarLancamento(id)
    End Sub

    ''' <summary>Shows the entry and its open instalments (pago = 'N') for a new payment.</summary>
    Protected Sub LocalizarLancamento(ByVal id As Double)
        Dim rs As New Recordset

        ' Clearing first means an unknown id leaves a blank form, and Salvar is enabled again
        ' after Localizar may have disabled it.
        Call classPrincipal.LimparForm(Me)
        Me.btSalvar.Enabled = True

        If classMySQL.Consultar("SELECT Descricao FROM " & strLancto & " WHERE IdLancamento = @p0", rs, True, id) Then
            If rs.RecordCount > 0 Then
                ' The code is shown padded to five digits, so 42 appears as 00042.
                Me.txtCodigo.Text = Format(id, "00000")
                Me.txtDescricaoLancto.Text = rs.Fields("Descricao").Value.ToString
                ' Only unpaid instalments are listed, and they come unchecked, so the user picks
                ' which ones to pay.
                Call ListarVencimentos("IdLancamentos = @p0 AND pago = 'N'", id, False)
            Else
                MsgBox("Lançamento não encontrado!", MsgBoxStyle.Exclamation, "Atenção")
            End If
        End If
        rs.Close()
    End Sub

    ''' <summary>The key of each row is idVencimentos, its Tag the entry's IdLancamento.</summary>
    Private Sub ListarVencimentos(ByVal strCriterio As String, ByVal id As Double, ByVal blnMarcar As Boolean)
        Dim rs As New Recordset
        Dim lvItem As ListViewItem

        ' strCriterio is placed into the SQL as is and may use @p0, which is bound to id: the
        ' entry id from LocalizarLancamento, or the payment id from Localizar.
        If classMySQL.Consultar("SELECT idVencimentos, IdLancamentos, DataVencimento, Documento, ValorPagar FROM " & strVenc & " WHERE " & strCriterio & " ORDER BY DataVencimento", rs, True, id) Then
            Do While Not rs.EOF
                ' Rows are appended to whatever the list already holds.
                lvItem = Me.lvVencimentos.Items.Add(Format(rs.Fields("DataVencimento").Value, "dd/MM/yyyy"))
                ' The Name key lets LocalizarVencimento find the row by instalment id, and Salvar
                ' writes it back as IdVencimentos; the Tag carries the entry id for the baixa row
                ' and the Finalizado update.
                lvItem.Name = rs.Fields("idVencimentos").Value.ToString
                lvItem.Tag = rs.Fields("IdLancamentos").Value
                lvItem.SubItems.Add(rs.Fields("Documento").Value.ToString)
                ' The amount is kept as formatted text, which lvVencimentos_ItemChecked converts
                ' back with CDbl.
                lvItem.SubItems.Add(Format(rs.Fields("ValorPagar").Value, "Standard"))
                lvItem.Checked = blnMarcar
                rs.MoveNext()
            Loop
        End If
        rs.Close()
    End Sub

    Private Sub lvVencimentos_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles lvVencimentos.ItemChecked
        ' The total is the sum of the third column over all checked rows; for example, checked
        ' rows of 150.00 and 49.50 give 199.50, and a row with fewer than three columns adds
        ' nothing.
        Dim dblTotal As Double = 0
        For Each lvItem As ListViewItem In Me.lvVencimentos.CheckedItems
            If lvItem.SubItems.Count > 2 Then dblTotal += CDbl(lvItem.SubItems(2).Text)
        Next
        Me.txtValor.Text = Format(dblTotal, "Standard")
    End Sub

    Private Sub txtCodigo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCodigo.KeyDown
        ' The typed code is passed as text and converted implicitly to the Double parameter.
        If e.KeyCode = Keys.Enter And Me.txtCodigo.Text.Length > 0 Then
            Call LocalizarLancamento(Me.txtCodigo.Text)
        ElseIf e.KeyCode = Keys.F3 Then
            Call PesquisarVencimento()
        End If
    End Sub

    Private Sub txtCodigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCodigo.KeyPress
        classPrincipal.SomenteInteger(e.KeyChar, Me.txtCodigo)
    End Sub

    Private Sub txtValor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValor.KeyPress
        classPrincipal.SomenteDouble(e.KeyChar, Me.txtValor)
    End Sub

    Private Sub btPesqLancto_Click(sender As Object, e As EventArgs) Handles btPesqLancto.Click
        Call PesquisarVencimento()
    End Sub

    ''' <summary>
    ''' Overridable so that frmRecebimento can search receivable instalments instead; the callback
    ''' is given as a string, so LocalizarVencimento must keep this exact name.
    ''' </summary>
    Protected Overridable Sub PesquisarVencimento()
        Call modPesquisa.PesquisarVencPagar(Me, "LocalizarVencimento", "")
    End Sub

    ''' <summary>Called by the instalment search: shows the instalment's entry with it marked.</summary>
    Public Sub LocalizarVencimento(ByVal id As Double)
        Dim rs As New Recordset

        If classMySQL.Consultar("SELECT IdLancamentos FROM " & strVenc & " WHERE idVencimentos = @p0", rs, True, id) Then
            If rs.RecordCount > 0 Then
                ' LocalizarLancamento lists only unpaid instalments, so for an instalment already
                ' paid the entry loads but nothing gets checked.
                Call LocalizarLancamento(rs.Fields("IdLancamentos").Value)
                If Me.lvVencimentos.Items.ContainsKey(CStr(id)) Then Me.lvVencimentos.Items(CStr(id)).Checked = True
            End If
        End If
        rs.Close()
    End Sub

    Private Sub btPesqConta_Click(sender As Object, e As EventArgs) Handles btPesqConta.Click
        ' Only active accounts are offered.
        Call modPesquisa.PesquisarContaCorrente(Me, "LocalizarContaCorrente", "ativo = 1")
    End Sub

    Public Sub LocalizarContaCorrente(ByVal id As Double)
        Dim rs As New Recordset

        ' Both boxes are cleared first, so an unknown id leaves them empty instead of showing the
        ' previous account.
        Me.txtCodigoConta.Text = ""
        Me.txtDescricaoConta.Text = ""

        If classMySQL.Consultar("SELECT descricao_banco, agencia, conta_corrente, digito FROM conta_corrente WHERE id = @p0", rs, True, id) Then
            If rs.RecordCount > 0 Then
                Me.txtCodigoConta.Text = Format(id, "00000")
                ' The result reads as bank, then " - Ag " and the agency, then " - CC " and the
                ' account with its digit after a hyphen.
                Me.txtDescricaoConta.Text = rs.Fields("descricao_banco").Value.ToString & " - Ag " & rs.Fields("agencia").Value.ToString &
                    " - CC " & rs.Fields("conta_corrente").Value.ToString & "-" & rs.Fields("digito").Value.ToString
            End If
        End If
        rs.Close()
    End Sub

    Private Sub btLocalizar_Click(sender As Object, e As EventArgs) Handles btLocalizar.Click
        Call PesquisarBaixa()
    End Sub

    Protected Overridable Sub PesquisarBaixa()
        ' Overridable for the same reason as PesquisarVencimento, and the callback name Localizar
        ' must likewise stay unchanged.
        Call modPesquisa.PesquisarPagto(Me, "Localizar", "")
    End Sub

    ''' <summary>Shows an earlier payment and the instalments it settled; it cannot be saved again.</summary>
    Public Sub Localizar(ByVal id As Double)
        Dim rs As New Recordset

        Call classPrincipal.LimparForm(Me)
        ' Saving again would insert a second header and second baixa rows for instalments that are
        ' already paid.
        Me.btSalvar.Enabled = False

        ' Because of the inner joins, a payment without any baixa row is not found. LIMIT 1 loses
        ' nothing for payments saved here, since Salvar takes all the checked rows from one
        ' entry's list.
        If classMySQL.Consultar("SELECT o.*, b.IdLancamentos, l.Descricao FROM " & strOutro & " o INNER JOIN " & strBaixa & " b ON b.IdOutros = o." & strIdOutro &
                                " INNER JOIN " & strLancto & " l ON l.IdLancamento = b.IdLancamentos WHERE o." & strIdOutro & " = @p0 LIMIT 1", rs, True, id) Then
            If rs.RecordCount > 0 Then
                ' Here @p0 is the payment id, so the instalments are selected through this
                ' payment's baixa rows and are listed already checked.
                Call ListarVencimentos("idVencimentos IN (SELECT IdVencimentos FROM " & strBaixa & " WHERE IdOutros = @p0)", id, True)
                Me.txtCodigoPrincipal.Text = Format(id, "00000")
                Me.txtCodigo.Text = Format(rs.Fields("IdLancamentos").Value, "00000")
                Me.txtDescricaoLancto.Text = rs.Fields("Descricao").Value.ToString
                Call LocalizarContaCorrente(rs.Fields("IdConta").Value)
                Me.dtpData.Value = rs.Fields("DataBaixa").Value
                ' This is set after ListarVencimentos, so the stored total replaces any sum
                ' computed from the checked rows.
                Me.txtValor.Text = Format(rs.Fields("valortotal").Value, "Standard")
                Me.txtDocumento.Text = rs.Fields("documento").Value.ToString
                Me.txtObservacoes.Text = rs.Fields("observacoes").Value.ToString
            End If
        End If
        rs.Close()
    End Sub

    Private Sub btSalvar_Click(sender As Object, e As EventArgs) Handles btSalvar.Click
        Call Salvar()
    End Sub

    ''' <summary>
    ''' Bank, agency and account come from conta_corrente, as the realised reports join them. CBData
    ''' is the payment date and CBConcilia stays 'N' until the reconciliation.
    ''' </summary>
    Public Sub Salvar()
        Dim strMsg As String
        Dim idOutro As Long

        ' Only the account and the amount are required; the amount saved is the typed value, which
        ' may differ from the sum of the checked rows.
        strMsg = classPrincipal.TestarCampos(New Control() {Me.txtCodigoConta, Me.txtValor})
        If strMsg.Length > 0 Then
            MsgBox(strMsg, MsgBoxStyle.Exclamation, "Informação requerida") : Exit Sub
        End If
        If Me.lvVencimentos.CheckedItems.Count = 0 Then
            MsgBox("Marque o(s) vencimento(s)!", MsgBoxStyle.Exclamation, "Atenção") : Exit Sub
        End If

        ' Bank, agency and account ids are copied from conta_corrente through a SELECT, so an
        ' account id with no matching row inserts nothing. @p0 to @p5 are the account, the date
        ' without its time, the document, the notes, the amount and the user; @p1 fills both
        ' DataBaixa and CBData.
        If Not classMySQL.Executar("INSERT INTO " & strOutro & " (IdBanco, IdConta, IdAgencia, DataBaixa, documento, observacoes, valortotal, CBData, CBConcilia, " &
                                   "Finalizado, Simples, IdUsuario, DataInclusao) SELECT id_banco, id, id_agencia, @p1, @p2, @p3, @p4, @p1, 'N', 'S', 'N', @p5, NOW() " &
                                   "FROM conta_corrente WHERE id = @p0", True, True, 0,
                                   CDbl(Me.txtCodigoConta.Text), Me.dtpData.Value.Date, Me.txtDocumento.Text, Me.txtObservacoes.Text, CDbl(Me.txtValor.Text), classPrincipal.usuario.id) Then Exit Sub
        ' The new header id is read right after the insert, because every baixa row below refers
        ' to it.
        idOutro = classPrincipal.GetLastInsertID(strOutro)

        ' For each checked instalment, a baixa row is added and the instalment is marked paid
        ' before its entry is checked. The NOT EXISTS test must already see this instalment as
        ' paid, so the entry is closed only when its last open instalment is settled.
        For Each lvItem As ListViewItem In Me.lvVencimentos.CheckedItems
            classMySQL.Executar("INSERT INTO " & strBaixa & " (IdOutros, IdVencimentos, IdLancamentos, Finalizado) VALUES (@p0, @p1, @p2, 'S')", True, True, 0, idOutro, lvItem.Name, lvItem.Tag)
            classMySQL.Executar("UPDATE " & strVenc & " SET pago = 'S' WHERE idVencimentos = @p0", True, True, 0, lvItem.Name)
            ' @p0 appears twice in this statement but is bound once, to the entry id taken from
            ' the row's Tag.
            classMySQL.Executar("UPDATE " & strLancto & " SET Finalizado = 'S' WHERE IdLancamento = @p0 AND NOT EXISTS " &
                                "(SELECT 1 FROM " & strVenc & " WHERE IdLancamentos = @p0 AND pago = 'N')", True, True, 0, lvItem.Tag)
        Next

        MsgBox(strNome & " salvo com sucesso.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Salvo.")
        ' The form is reloaded from the stored rows, showing the saved payment with Salvar
        ' disabled.
        Call Localizar(idOutro)
    End Sub

End Class
