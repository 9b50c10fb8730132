Imports FluxodeCaixa.NET

''' <summary>Pagamento and Recebimento: pay instalments of a saved entry into a bank account.</summary>
Public Class PagamentoTests

    ''' <summary>A bank, agency and account joined as the realised reports join them; returns the account id.</summary>
    Private Function NovaConta(numero As String) As Integer
        ' The same bank number goes into the agency and account rows too, because the reports join
        ' banco.numero to their numero_banco columns.
        Executar("insert into Banco (numero, descricao) values (@p0, 'BANCO TESTE')", numero)
        ' max(id) is taken as the row just inserted; each new row is read back this way before the
        ' next insert uses it.
        Dim banco = Valor("select max(id) from Banco")
        Executar("insert into Agencia (id_banco, numero_banco, descricao_banco, agencia) values (@p0, @p1, 'BANCO TESTE', '1234')", banco, numero)
        Dim agencia = Valor("select max(id) from Agencia")
        Executar("insert into conta_corrente (id_banco, id_agencia, numero_banco, descricao_banco, agencia, conta_corrente, digito) values (@p0, @p1, @p2, 'BANCO TESTE', '1234', '5678', '9')", banco, agencia, numero)
        Return CInt(Valor("select max(id) from conta_corrente"))
    End Function

    ''' <summary>A saved entry (pagar or receber) with instalments of 100,00 each; returns its id.</summary>
    Private Function NovoLancamento(tabela As String, parcelas As String, documento As String, quantas As Integer) As Integer
        ' Each entry gets its own new supplier, picked up below by max(id).
        Executar("insert into fornecedor (nome) values ('FORNECEDOR TESTE')")
        ' The table name is concatenated into the SQL; the document value is 100 per instalment,
        ' so two instalments give 200.
        Executar("insert into " & tabela & " (NumeroDocumento, TipoDocumento, DataLancamento, Fornecedor, Descricao, DataEmissao, ValorDocumento) values (@p0, '1', now(), @p1, 'LANCAMENTO TESTE', now(), @p2)",
                 documento, Valor("select max(id) from fornecedor"), 100 * quantas)
        Dim id = CInt(Valor("select max(IdLancamento) from " & tabela))
        ' The value row goes to the table named by tabela plus "valor" (for example pagarvalor),
        ' holding the full amount with sign '+'.
        Executar("insert into " & tabela & "valor (IdChave, Custo, Sinal, IdLancamento, Valor) values (1, 'VALOR DO DOCUMENTO', '+', @p0, @p1)", id, 100 * quantas)
        For i = 1 To quantas
            ' Instalment i falls due i months from today and gets document "doc/i", so "PG-MENU"
            ' with two instalments yields PG-MENU/1 and PG-MENU/2, each worth 100.
            Executar("insert into " & parcelas & " (IdLancamentos, DataVencimento, Documento, ValorPagar) values (@p0, date_add(curdate(), interval @p1 month), @p2, 100)", id, i, documento & "/" & i)
        Next
        Return id
    End Function

    <Fact>
    Public Sub Pagamento_pelo_menu_grava_Outros_baixa_e_parcela_paga()
        Dim p = Entrar()
        Dim conta = NovaConta("811")
        Dim id = NovoLancamento("pagar", "Vencimentos", "PG-MENU", 2)
        Clicar(p.PagamentoToolStripMenuItem)
        Dim f = Aberto(Of frmPagamento)()
        f.txtCodigo.Text = CStr(id)
        ' Enter in the code box loads the entry and lists its two instalments.
        Tecla(f.txtCodigo, Keys.Enter)
        Assert.Equal(2, f.lvVencimentos.Items.Count)
        f.LocalizarContaCorrente(conta)
        f.lvVencimentos.Items(0).Checked = True
        ' Checking one instalment fills the value with that instalment's 100 in comma-decimal
        ' form.
        Assert.Equal("100,00", f.txtValor.Text)
        f.dtpData.Value = New Date(2024, 5, 10)
        f.txtDocumento.Text = "CHQ 77"
        Using d As New Dialogos
            Clicar(f.btSalvar)
            Assert.Equal("Pagamento salvo com sucesso.", d.Ultima)
        End Using
        ' The baixa row links the entry to the Outros row the save created.
        Dim outro = Valor("select IdOutros from VencimentosBaixa where IdLancamentos = @p0", id)
        ' Expected fields in order: payment date, not conciliated (N), finalised (S), not simple
        ' (N), total 100.00 and the document typed in.
        Assert.Equal("2024-05-10|N|S|N|100.00|CHQ 77", Valor("select concat_ws('|', CBData, CBConcilia, Finalizado, Simples, valortotal, documento) from Outros where IdOutro = @p0", outro))
        ' The realised reports find the payment through bank, account and agency.
        Assert.Equal(1L, CLng(Valor("select count(*) from vencimentosbaixa inner join Outros on vencimentosbaixa.IdOutros = Outros.IdOutro inner join Banco on Outros.IdBanco = Banco.id " &
            "inner join conta_corrente on Outros.IdConta = conta_corrente.id and banco.numero = conta_corrente.Numero_Banco inner join Agencia on Agencia.Id = conta_corrente.Id_Agencia " &
            "and Agencia.id_banco = conta_corrente.id_banco and banco.numero = Agencia.numero_banco and Outros.IdAgencia = Agencia.Id where vencimentosbaixa.IdLancamentos = @p0 and vencimentosbaixa.Finalizado = 'S'", id)))
        ' Ordered by due date, only the first instalment is paid, giving "S,N".
        Assert.Equal("S,N", Valor("select group_concat(pago order by DataVencimento) from Vencimentos where IdLancamentos = @p0", id))
        ' The entry itself stays open while one instalment is still unpaid.
        Assert.Equal("N", Valor("select Finalizado from pagar where IdLancamento = @p0", id))
        ' The code box shows the new Outros id padded to five digits, so 42 would show as 00042.
        Assert.Equal(Format(CInt(outro), "00000"), f.txtCodigoPrincipal.Text)
        ' Once saved, the payment cannot be saved again from the same form.
        Assert.False(f.btSalvar.Enabled)
        FecharTudo()
    End Sub

    ''' <summary>The Pagamento button of frmLanctoPagar pays the entry it shows; the entry then shows as finalised and is not saved again.</summary>
    <Fact>
    Public Sub Pagamento_pelo_botao_do_lancamento_paga_a_ultima_e_finaliza()
        Dim p = Entrar()
        Dim conta = NovaConta("812")
        Dim id = NovoLancamento("pagar", "Vencimentos", "PG-BOTAO", 1)
        Clicar(p.menuMovimentacaoContasPagarLancamento)
        Dim lp = Aberto(Of frmLanctoPagar)()
        lp.LocalizarLanctoPagar(id)
        ' The entry's Pagamento button opens frmPagamento already loaded with this entry, listing
        ' its single instalment.
        Clicar(lp.BttPagamento)
        Dim f = Aberto(Of frmPagamento)()
        Assert.True(f.Visible)
        Assert.Equal(1, f.lvVencimentos.Items.Count)
        f.LocalizarContaCorrente(conta)
        f.lvVencimentos.Items(0).Checked = True
        Using d As New Dialogos
            Clicar(f.btSalvar)
        End Using
        Assert.Equal("S", Valor("select pago from Vencimentos where IdLancamentos = @p0", id))
        ' Paying the only instalment finalises the whole entry.
        Assert.Equal("S", Valor("select Finalizado from pagar where IdLancamento = @p0", id))
        ' The entry is loaded again so the status label reflects the new state.
        lp.LocalizarLanctoPagar(id)
        Assert.Equal("Finalizado", lp.LblStatus.Text)
        Using d As New Dialogos
            ' Saving an entry that is already finalised is refused with a message.
            Clicar(lp.BttSalvar)
            Assert.Equal("Lançamento já finalizado, verifique o pagamento!", d.Ultima)
        End Using
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Recebimento_pelo_menu_e_pelo_botao_finaliza_e_Salvar_recusa()
        Dim p = Entrar()
        Dim conta = NovaConta("813")
        Dim id = NovoLancamento("receber", "Recebimentos", "RC-1", 2)
        ' From the menu, the second instalment chosen in the instalment search.
        Clicar(p.RecebimentoToolStripMenuItem)
        Dim f = Aberto(Of frmRecebimento)()
        ' The highest instalment id is the second instalment, since NovoLancamento inserts them in
        ' order; locating it leaves that instalment checked.
        f.LocalizarVencimento(CDbl(Valor("select max(idVencimentos) from Recebimentos where IdLancamentos = @p0", id)))
        ' Column 1 holds the instalment document, "RC-1/2" for the second one.
        Assert.Equal("RC-1/2", f.lvVencimentos.CheckedItems(0).SubItems(1).Text)
        f.LocalizarContaCorrente(conta)
        Using d As New Dialogos
            Clicar(f.btSalvar)
            Assert.Equal("Recebimento salvo com sucesso.", d.Ultima)
        End Using
        ' Ordered by due date, only the second instalment is received: "N,S".
        Assert.Equal("N,S", Valor("select group_concat(Pago order by DataVencimento) from Recebimentos where IdLancamentos = @p0", id))
        ' The receipt's Outras row is reached through RecebimentosBaixa and must be unconciliated,
        ' finalised and not simple.
        Assert.Equal("N|S|N", Valor("select concat_ws('|', o.CBConcilia, o.Finalizado, o.Simples) from Outras o join RecebimentosBaixa b on b.IdOutros = o.IdOutra where b.IdLancamentos = @p0", id))
        Assert.Equal("N", Valor("select Finalizado from receber where IdLancamento = @p0", id))
        ' From the receivable's Recebimento button, the first one.
        Clicar(p.LançamentoToolStripMenuItem)
        Dim lr = Aberto(Of frmLanctoReceber)()
        lr.LocalizarLanctoReceber(id)
        Clicar(lr.BttRecebimento)
        Dim r = Aberto(Of frmRecebimento)()
        ' From the entry's button only the still unpaid first instalment is listed.
        Assert.Equal(1, r.lvVencimentos.Items.Count)
        r.LocalizarContaCorrente(conta)
        r.lvVencimentos.Items(0).Checked = True
        Using d As New Dialogos
            Clicar(r.btSalvar)
        End Using
        Assert.Equal("S", Valor("select Finalizado from receber where IdLancamento = @p0", id))
        ' One baixa row per received instalment, so two in all.
        Assert.Equal(2L, CLng(Valor("select count(*) from RecebimentosBaixa where IdLancamentos = @p0", id)))
        lr.LocalizarLanctoReceber(id)
        Assert.Equal("Finalizado", lr.LblStatus.Text)
        Using d As New Dialogos
            Clicar(lr.BttSalvar)
            Assert.Equal("Lançamento já finalizado, verifique o pagamento!", d.Ultima)
        End Using
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Simplificados_sao_pagos_e_recebidos()
        Dim p = Entrar()
        Dim conta = NovaConta("815")
        ' Each pair is an entry table and its instalment table, so the same steps run for payables
        ' and then receivables.
        For Each t In {({"pagar", "Vencimentos"}), ({"receber", "Recebimentos"})}
            Dim id = NovoLancamento(t(0), t(1), "PG-SIMPLES-" & t(0), 1)
            ' Marking the entry simple is the case under test.
            Executar("update " & t(0) & " set Simples = 'S' where IdLancamento = @p0", id)
            Clicar(If(t(0) = "pagar", p.PagamentoToolStripMenuItem, p.RecebimentoToolStripMenuItem))
            ' The same form type is looked up after either menu item.
            Dim f = Aberto(Of frmPagamento)()
            Using d As New Dialogos
                f.txtCodigo.Text = CStr(id) : Tecla(f.txtCodigo, Keys.Enter)
                f.LocalizarContaCorrente(conta)
                f.lvVencimentos.Items(0).Checked = True
                Clicar(f.btSalvar)
            End Using
            ' With its single instalment paid, each simple entry must end finalised.
            Assert.Equal("S", Valor("select Finalizado from " & t(0) & " where IdLancamento = @p0", id))
        Next
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Sem_conta_diz_o_que_falta_e_nada_grava()
        Dim p = Entrar()
        Dim id = NovoLancamento("pagar", "Vencimentos", "PG-SEMCONTA", 1)
        Clicar(p.PagamentoToolStripMenuItem)
        Dim f = Aberto(Of frmPagamento)()
        ' Loads the entry directly rather than through the code box and Enter.
        f.LocalizarPagto_Lacto(id)
        f.lvVencimentos.Items(0).Checked = True
        Using d As New Dialogos
            Clicar(f.btSalvar)
            ' The message lists each missing required field on its own line, each line ending with
            ' a newline.
            Assert.Equal("Preencha o(s) campo(s) obrigatório(s):" & vbNewLine & "- Conta Corrente" & vbNewLine, d.Ultima)
        End Using
        ' A refused save must leave the instalment unpaid and write no baixa row.
        Assert.Equal("N", Valor("select pago from Vencimentos where IdLancamentos = @p0", id))
        Assert.Equal(0L, CLng(Valor("select count(*) from VencimentosBaixa where IdLancamentos = @p0", id)))
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Localizar_mostra_o_pagamento_anterior()
        Dim p = Entrar()
        Dim conta = NovaConta("814")
        Dim id = NovoLancamento("pagar", "Vencimentos", "PG-ANTES", 2)
        Clicar(p.PagamentoToolStripMenuItem)
        Dim f = Aberto(Of frmPagamento)()
        f.LocalizarPagto_Lacto(id)
        f.LocalizarContaCorrente(conta)
        ' Only the second instalment is paid, with an observation to read back later.
        f.lvVencimentos.Items(1).Checked = True
        f.txtObservacoes.Text = "PAGO NO CAIXA"
        Using d As New Dialogos
            Clicar(f.btSalvar)
        End Using
        ' The id of the Outros row created by this payment.
        Dim outro = CDbl(Valor("select IdOutros from VencimentosBaixa where IdLancamentos = @p0", id))
        ' The search window hands the chosen payment to Localizar; a new one starts from the entry.
        f.LocalizarPagto_Lacto(id)
        ' Reloading the entry lists only the instalment still unpaid.
        Assert.Equal(1, f.lvVencimentos.Items.Count)
        ' Localizar with the payment's Outros id shows the saved payment: entry code, instalment
        ' checked, account, value, observations, and saving disabled.
        f.Localizar(outro)
        Assert.Equal(Format(id, "00000"), f.txtCodigo.Text)
        Assert.Equal("PG-ANTES/2", f.lvVencimentos.Items(0).SubItems(1).Text)
        Assert.True(f.lvVencimentos.Items(0).Checked)
        Assert.Equal(Format(conta, "00000"), f.txtCodigoConta.Text)
        Assert.Equal("100,00", f.txtValor.Text)
        Assert.Equal("PAGO NO CAIXA", f.txtObservacoes.Text)
        Assert.False(f.btSalvar.Enabled)
        FecharTudo()
    End Sub
End Class
