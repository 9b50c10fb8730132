Imports System.IO
Imports FluxodeCaixa.NET

''' <summary>Conta Corrente register, Conciliação Bancária and Razão Lançamentos p/ Banco (movements in 2098, so no other report's month sees them).</summary>
Public Class BancoTests

    ''' <summary>A bank, its agency and an account on them (no register screen for Banco/Agencia).</summary>
    Private Function NovaConta(numero As String) As Integer
        ' Each insert copies from the previous one, matched by bank number, so every caller passes
        ' a different numero. A repeated number would give the agency and account selects more
        ' than one source row, and the final lookup would return only the first match.
        Executar("insert into Banco (numero, descricao) values (@p0, concat('BANCO ', @p0))", numero)
        Executar("insert into Agencia (id_banco, numero_banco, descricao_banco, agencia, digito, descricao) select id, numero, descricao, '0001', '9', 'CENTRO' from Banco where numero=@p0", numero)
        Executar("insert into conta_corrente (id_banco, id_agencia, numero_banco, descricao_banco, agencia, agencia_digito, conta_corrente, digito)" &
                 " select id_banco, id, numero_banco, descricao_banco, agencia, digito, '1000', '1' from Agencia where numero_banco=@p0", numero)
        Return CInt(Valor("select id from conta_corrente where numero_banco=@p0", numero))
    End Function

    ''' <summary>A payment (Outros) or receipt (Outras) on the account, paid on data, with its entry and cost centre cc as frmPagamento/frmRecebimento leave them.</summary>
    Private Function Movimento(tabela As String, conta As Integer, data As Date, quantia As Double, cc As String) As Integer
        ' "Outros" means a payment; any other table name is handled as a receipt (pagar/receber,
        ' pg/rc and the matching Baixa table).
        Dim pg As Boolean = tabela = "Outros"
        ' Only the table name is concatenated into the SQL, and it is always one of two fixed
        ' names here; every value goes through an @p parameter.
        Executar("insert into " & tabela & " (IdBanco, IdConta, IdAgencia, DataBaixa, documento, observacoes, valortotal) select id_banco, id, id_agencia, @p1, @p2, @p3, @p4 from conta_corrente where id=@p0",
                 conta, data, "DOC " & cc, "Hist " & cc, quantia)
        ' last_insert_id belongs to the connection and changes with the next insert, so it is read
        ' immediately after each insert whose id is needed.
        Dim id = CInt(Valor("select last_insert_id()"))
        ' cc is both code and description, which is why the realized report rows read "cc - cc",
        ' for example "BCO-PG1 - BCO-PG1".
        Executar("insert into centro_custo (id_string, descricao) values (@p0, @p0)", cc)
        Dim idCC = CInt(Valor("select last_insert_id()"))
        Executar("insert into " & If(pg, "pagar", "receber") & " (TipoLacto) values (@p0)", If(pg, "pg", "rc"))
        Dim idLanc = CInt(Valor("select last_insert_id()"))
        ' The whole amount is assigned to the one cost centre of the new entry.
        Executar("insert into " & If(pg, "pagar", "receber") & "centrocusto (IdCentroCusto, IdLancamento, ValorCentroCusto) values (@p0, @p1, @p2)", idCC, idLanc, quantia)
        ' This row links the bank movement to its entry; without it the movement has no cost
        ' centre for the reports to use.
        Executar("insert into " & If(pg, "VencimentosBaixa", "RecebimentosBaixa") & " (IdOutros, IdLancamentos) values (@p0, @p1)", id, idLanc)
        Return id
    End Function

    ''' <summary>Opens Conciliação Bancária from the menu and lists the account's movements in the month of mes.</summary>
    Private Function Conciliacao(p As frmPrincipal, conta As Integer, mes As Date) As FrmConciliacaoFinac
        Clicar(p.ConciliaçãoBancariaToolStripMenuItem)
        Dim f = Aberto(Of FrmConciliacaoFinac)()
        ' The Integer is converted to text by the assignment. Pressing Enter on the code box loads
        ' the account before the dates are set.
        f.txtCodigoConta.Text = conta
        Tecla(f.txtCodigoConta, Keys.Enter)
        f.dtpInicial.Value = mes
        ' The range runs from mes to the day before the next month, for example 1 Mar 2098 to 31
        ' Mar 2098, so mes must be the first of a month.
        f.dtpFinal.Value = mes.AddMonths(1).AddDays(-1)
        Using d As New Dialogos
            Clicar(f.btListar)
            ' An empty message list means the listing found movements and raised no warning.
            Assert.Empty(d.Mensagens)
        End Using
        Return f
    End Function

    ''' <summary>Exports Fluxo de Caixa Realizado p/ Dia for the month of mes; returns the rows it built besides Saldo Inicial, as "description;day value".</summary>
    Private Function RealizadoDia(p As frmPrincipal, mes As Date) As List(Of String)
        Clicar(p.FluxoDeCaixaRealizadoPDiaToolStripMenuItem)
        Dim f = Aberto(Of frmListFluxoCaixaRealizadoDia)()
        f.dtpInicial.Value = mes
        f.fbd.SelectedPath = Path.GetTempPath
        ' Under Mono the folder dialog is a CommonDialog+DialogForm; answering it with OK keeps SelectedPath.
        Using d As New Dialogos, t As New Timer With {.Interval = 40}
            ' The timer ticks while the export's modal dialog runs its own message loop, and it
            ' closes every visible DialogForm with OK. ToList copies OpenForms first because a
            ' form that closes leaves that collection.
            AddHandler t.Tick, Sub()
                                   For Each fm In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible AndAlso x.GetType.Name = "DialogForm").ToList
                                       fm.DialogResult = DialogResult.OK
                                   Next
                               End Sub
            t.Start()
            Clicar(f.btExportar)
        End Using
        ' This builds the list "Dia01,Dia02,…,Dia31", so coalesce returns the first day column
        ' that is not null, which is the day the movement falls on.
        Dim dias = String.Join(",", Enumerable.Range(1, 31).Select(Function(i) "Dia" & i.ToString("00")))
        ' Only the rows the export wrote for the logged-in user are read. Each becomes
        ' "Descricao;value", and the rows are joined with "|" and then split back into a list.
        Return CStr(Valor("select group_concat(concat(Descricao, ';', coalesce(" & dias & ")) separator '|') from rel_fluxo_caixa_periodo_dia where IdUsuario=@p0 and Descricao<>'Saldo Inicial'",
                          classPrincipal.usuario.id) & "").Split("|"c).ToList
    End Function

    <Fact>
    Public Sub Conta_corrente_salva_acha_altera_e_exclui()
        Dim p = Entrar()
        Dim conta = NovaConta("901")
        Dim agencia = CInt(Valor("select id_agencia from conta_corrente where id=@p0", conta))
        Clicar(p.ContaCorrenteToolStripMenuItem)
        Dim f = Aberto(Of frmCadastroContaCorrente)()
        Dim id As Integer
        Using d As New Dialogos
            Clicar(f.btNovo)
            ' Saving an empty record must list the three missing required fields.
            Clicar(f.btSalvar)
            Assert.Contains("- Banco" & vbNewLine & "- Agência" & vbNewLine & "- Conta Corrente", d.Ultima)
            ' LocalizarAgencia fills the bank fields from the agency, as the bank number 901 read
            ' back shows.
            f.LocalizarAgencia(agencia)
            Assert.Equal("901", f.txtNumeroBanco.Text)
            f.txtContaCorrente.Text = "77770"
            f.txtDigito.Text = "5"
            f.chkFundoFixo.Checked = True
            Clicar(f.btSalvar)
            Assert.Equal("Registro salvo com sucesso.", d.Ultima)
            id = CInt(f.txtCodigoPrincipal.Text)
            ' S is stored for the checked Fundo Fixo box, and ativo is 1 for a new account.
            Assert.Equal("901|BANCO 901|0001|9|77770|5|S|1", Valor("select concat_ws('|', numero_banco, descricao_banco, agencia, agencia_digito, conta_corrente, digito, FundoFixo, ativo) from conta_corrente where id=@p0", id))

            Clicar(f.btNovo)
            ' Typing the id and pressing Enter must load the saved record into the form.
            f.txtCodigo.Text = id
            Tecla(f.txtCodigo, Keys.Enter)
            Assert.Equal("77770", f.txtContaCorrente.Text)
            Assert.True(f.chkFundoFixo.Checked)
            f.txtContaCorrente.Text = "88880"
            f.chkAtivo.Checked = False
            Clicar(f.btSalvar)
            ' Unchecking Ativo stores 0 while the id stays the same.
            Assert.Equal("88880|0", Valor("select concat_ws('|', conta_corrente, ativo) from conta_corrente where id=@p0", id))
        End Using
        Using d As New Dialogos(DialogResult.Yes, DialogResult.OK, DialogResult.Yes)

            Clicar(f.btExcluir)
            Assert.Equal("Registro excluído com sucesso.", d.Ultima)
            Assert.Null(Valor("select id from conta_corrente where id=@p0", id))

            ' An account with payments on it stays.
            Movimento("Outros", conta, #3/2/2098#, 10, "BCO-USADA")
            ' The first account now has a payment linked to it, so the delete must be refused and
            ' the row kept.
            f.Localizar(conta)
            Clicar(f.btExcluir)
            Assert.StartsWith("Conta Corrente não pode ser excluída", d.Ultima)
            Assert.NotNull(Valor("select id from conta_corrente where id=@p0", conta))
        End Using
        FecharTudo()
    End Sub

    ''' <summary>
    ''' March 2098 has payments of 100 and 30 and a receipt of 500. With all three reconciled, the
    ''' month's balance in CBSaldos is 500 − 100 − 30 = 370.
    ''' </summary>
    <Fact>
    Public Sub Conciliar_dois_pagamentos_e_um_recebimento_grava_CBConcilia_CBSaldos_e_aparece_no_realizado_dia()
        Dim p = Entrar()
        Dim conta = NovaConta("902")
        Dim pg1 = Movimento("Outros", conta, #3/5/2098#, 100, "BCO-PG1")
        Dim pg2 = Movimento("Outros", conta, #3/12/2098#, 30, "BCO-PG2")
        Dim rc1 = Movimento("Outras", conta, #3/8/2098#, 500, "BCO-RC1")
        Dim f = Conciliacao(p, conta, #3/1/2098#)
        Assert.Equal(3, f.lvMovimentos.Items.Count)
        For Each item As ListViewItem In f.lvMovimentos.Items
            item.Checked = True
        Next
        ' The second payment shows in the bank a day later.
        f.lvMovimentos.Items(2).Selected = True
        ' In date order (5th, 8th, 12th), index 2 is the payment of the 12th, and its bank date
        ' becomes the 13th. The other two keep DataBaixa as CBData.
        f.dtpDataBanco.Value = #3/13/2098#
        Using d As New Dialogos
            Clicar(f.btSalvar)
            Assert.Equal("Conciliação salva com sucesso.", d.Ultima)
        End Using
        Assert.Equal("S|2098-03-05", Valor("select concat_ws('|', CBConcilia, CBData) from Outros where IdOutro=@p0", pg1))
        Assert.Equal("S|2098-03-13", Valor("select concat_ws('|', CBConcilia, CBData) from Outros where IdOutro=@p0", pg2))
        Assert.Equal("S|2098-03-08", Valor("select concat_ws('|', CBConcilia, CBData) from Outras where IdOutra=@p0", rc1))
        Assert.Equal(370D, CDec(Valor("select Saldo from CBSaldos where IdConta=@p0 and MesAno=209803", conta)))

        ' In the realized report payments appear as negative and receipts as positive amounts, on
        ' the day of the movement.
        Dim linhas = RealizadoDia(p, #3/1/2098#)
        Assert.Contains("BCO-PG1 - BCO-PG1;-100.00", linhas)
        Assert.Contains("BCO-PG2 - BCO-PG2;-30.00", linhas)
        Assert.Contains("BCO-RC1 - BCO-RC1;500.00", linhas)
        FecharTudo()
    End Sub

    ''' <summary>
    ''' Starts with everything reconciled: May's balance is 500 − 100 = 400, and the payment of 20
    ''' cleared in June gives June −20. Unchecking both payments must leave May at 500 and June at
    ''' 0.
    ''' </summary>
    <Fact>
    Public Sub Desmarcar_um_tira_da_conciliacao_do_saldo_e_do_realizado_dia()
        Dim p = Entrar()
        Dim conta = NovaConta("903")
        Dim pg1 = Movimento("Outros", conta, #5/5/2098#, 100, "BCO-PG3")
        Movimento("Outras", conta, #5/8/2098#, 500, "BCO-RC3")
        ' A payment of May that shows in the bank in June only.
        Dim pg2 = Movimento("Outros", conta, #5/28/2098#, 20, "BCO-PG6")
        ' Every payment gets CBData = DataBaixa, except pg2, which gets 2 June; that puts its 20
        ' into June's balance.
        Executar("update Outros set CBConcilia='S', CBData=if(IdOutro=@p1, '2098-06-02', DataBaixa) where IdConta=@p0", conta, pg2)
        Executar("update Outras set CBConcilia='S', CBData=DataBaixa where IdConta=@p0", conta)
        Executar("insert into CBSaldos (IdBanco, IdAgencia, IdConta, MesAno, Saldo) select id_banco, id_agencia, id, 209805, 400 from conta_corrente where id=@p0" &
                 " union all select id_banco, id_agencia, id, 209806, -20 from conta_corrente where id=@p0", conta)
        Dim f = Conciliacao(p, conta, #5/1/2098#)
        ' The rows come up checked because the movements are already marked as reconciled.
        Assert.True(f.lvMovimentos.Items.Cast(Of ListViewItem).All(Function(i) i.Checked))
        ' In date order (5th, 8th, 28th), items 0 and 2 are the two payments.
        f.lvMovimentos.Items(0).Checked = False
        f.lvMovimentos.Items(2).Checked = False
        Using d As New Dialogos
            Clicar(f.btSalvar)
        End Using
        ' concat_ws skips NULL arguments, so each payment whose CBData was cleared yields just
        ' "N", and the two rows give "N|N".
        Assert.Equal("N|N", Valor("select group_concat(concat_ws('|', CBConcilia, CBData) separator '|') from Outros where IdOutro in (@p0, @p1)", pg1, pg2))
        ' May keeps only the receipt of 500, and June drops the −20 of the unchecked payment,
        ' leaving 0.
        Assert.Equal(500D, CDec(Valor("select Saldo from CBSaldos where IdConta=@p0 and MesAno=209805", conta)))
        Assert.Equal(0D, CDec(Valor("select Saldo from CBSaldos where IdConta=@p0 and MesAno=209806", conta)))

        Dim linhas = RealizadoDia(p, #5/1/2098#)
        Assert.DoesNotContain(linhas, Function(l) l.StartsWith("BCO-PG3"))
        Assert.Contains("BCO-RC3 - BCO-RC3;500.00", linhas)
        FecharTudo()
    End Sub

    ''' <summary>
    ''' The May receipt of 1000 becomes the opening balance. The June movements are inserted out of
    ''' date order and must come out sorted, with the running balance 1000 − 100 = 900, + 500 =
    ''' 1400, − 30 = 1370.
    ''' </summary>
    <Fact>
    Public Sub Razao_por_banco_mostra_os_movimentos_com_saldo_acumulado()
        Dim p = Entrar()
        Dim conta = NovaConta("904")
        Movimento("Outras", conta, #5/20/2098#, 1000, "BCO-ANT")
        Movimento("Outros", conta, #6/12/2098#, 30, "BCO-PG5")
        Movimento("Outros", conta, #6/5/2098#, 100, "BCO-PG4")
        Movimento("Outras", conta, #6/8/2098#, 500, "BCO-RC4")
        Clicar(p.RazãoLançamentosPBancoToolStripMenuItem)
        Dim f = Aberto(Of FrmListRazaoBanco)()
        f.LocalizarConta(conta)
        f.dtpInicial.Value = #6/1/2098#
        f.dtpFinal.Value = #6/30/2098#
        Using d As New Dialogos
            Clicar(f.btImprimir)
            Assert.Empty(d.Mensagens)
        End Using
        Dim rel = Aberto(Of Apoio.UI.frmRelatorio)()
        Assert.EndsWith("relRazaoBanco.rpt", rel.cryRpt.FileName)
        ' The report viewer's data source is read back as a Recordset, walked row by row below.
        Dim rs As Recordset = rel.cryRpt.DataSource
        Dim linhas As New List(Of String)
        Do Until rs.EOF
            linhas.Add(String.Join("|", Format(rs("Data").Value, "dd/MM"), rs("Historico").Value, rs("Entrada").Value, rs("Saida").Value, rs("Saldo").Value))
            rs.MoveNext()
        Loop
        Assert.Equal({"05/06|Hist BCO-PG4|0.00|100.00|900.00", "08/06|Hist BCO-RC4|500.00|0.00|1400.00", "12/06|Hist BCO-PG5|0.00|30.00|1370.00"},
                     linhas.Select(Function(l) l.Replace(",", ".")))
        ' The opening balance sits in the header subreport, formatted with a dot for thousands and
        ' a comma for decimals.
        Assert.Contains("Saldo anterior: 1.000,00", CStr(rel.cryRpt.Subreports("cab_retrato.rpt").DataSource.Fields("cabecalho").Value))
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Periodo_sem_movimentos_avisa()
        Dim p = Entrar()
        Dim conta = NovaConta("905")
        Using d As New Dialogos
            Clicar(p.ConciliaçãoBancariaToolStripMenuItem)
            Dim c = Aberto(Of FrmConciliacaoFinac)()
            ' The new account has no movements in any date range, so the default dates are left as
            ' they are.
            c.LocalizarConta(conta)
            Clicar(c.btListar)
            Assert.Equal({"Sem movimentos na conta no período."}, d.Mensagens)
            Clicar(p.RazãoLançamentosPBancoToolStripMenuItem)
            Dim f = Aberto(Of FrmListRazaoBanco)()
            f.LocalizarConta(conta)
            ' Clearing the list makes the next assert see only the Razão warning, and no report
            ' window may open.
            d.Mensagens.Clear()
            Clicar(f.btImprimir)
            Assert.Equal({"Sem movimentos na conta no período."}, d.Mensagens)
            Assert.Null(Aberto(Of Apoio.UI.frmRelatorio)())
        End Using
        FecharTudo()
    End Sub
End Class
