Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports CrystalDecisions.CrystalReports.Engine
Imports FluxodeCaixa.NET

''' <summary>
''' The report screens per cost centre, per month and of the forecast rows, over 12/1995 to 02/1996: entries to pay
''' and to receive (open, paid, paid and reconciled), forecast rows and an opening balance of 1000 (CBSaldos of
''' 11/1995; the -1000 of 12/1995 leaves the opening balance of every later period as it was).
''' </summary>
Public Class ListasTests
    ''' <summary>
    ''' Set once the data is in, so Dados inserts only on the first call of a run.
    ''' </summary>
    Private Shared pronto As Boolean
    ''' <summary>
    ''' Kept as whatever Valor returns and passed back as query parameters.
    ''' </summary>
    Private Shared banco, agencia, conta As Object

    Private Shared Sub Dados()
        If pronto Then Return
        Preparar()
        Executar("insert into Banco (numero, descricao) values ('995', 'BANCO LISTA')")
        ' max(id) picks the row just inserted.
        banco = Valor("select max(id) from Banco")
        Executar("insert into Agencia (id_banco, numero_banco, agencia) values (@p0, '995', '0001')", banco)
        agencia = Valor("select max(id) from Agencia")
        Executar("insert into conta_corrente (id_banco, id_agencia, numero_banco, conta_corrente) values (@p0, @p1, '995', '9951')", banco, agencia)
        conta = Valor("select max(id) from conta_corrente")
        Executar("insert into CBSaldos (IdBanco, IdAgencia, IdConta, MesAno, Saldo) values (@p0, @p1, @p2, 199511, 1000), (@p0, @p1, @p2, 199512, -1000)", banco, agencia, conta)
        Executar("insert into fornecedor (nome) values ('FORN LISTA')")
        Dim forn = Valor("select max(id) from fornecedor")
        Executar("insert into centro_custo (id_string, descricao) values ('9.95.001', 'LISTA VENDAS'), ('9.95.002', 'LISTA OBRAS')")
        ' Looks up the new centres' ids, used as the centre of each entry below.
        Dim a = Valor("select id from centro_custo where id_string = '9.95.001'")
        Dim b = Valor("select id from centro_custo where id_string = '9.95.002'")
        ' LST-P1: centres a 100 and b 200, and one open 300 instalment in 01/1996.
        Lancar("pagar", "LST-P1", forn, {a, 100, b, 200}, {#1/10/1996#, 300, Nothing, ""})
        ' LST-P2 is paid on 12/12/1995 but not reconciled ('N'). Its open 30 falls in 03/1996,
        ' outside every period used.
        Lancar("pagar", "LST-P2", forn, {b, 90}, {#12/10/1995#, 60, #12/12/1995#, "N"}, {#3/10/1996#, 30, Nothing, ""})
        Lancar("pagar", "LST-P3", forn, {a, 150, b, 250}, {#1/5/1996#, 400, #1/5/1996#, "S"})
        Lancar("pagar", "LST-P4", forn, {b, 50}, {#2/20/1996#, 50, Nothing, ""})
        Lancar("receber", "LST-R1", forn, {a, 500}, {#12/20/1995#, 500, #12/20/1995#, "S"})
        Lancar("receber", "LST-R2", forn, {a, 200}, {#2/10/1996#, 200, Nothing, ""})
        ' E rows come out positive and S rows negative in the forecast sheet (600 and −100 for
        ' 12/1995). PREV 6, in 03/1996, lies outside every period.
        Executar("insert into Orcamento (Valor, CentroCusto, DescricaoCC, Data, Descricao, Tipo) values " &
                 "(600, '9.95.001', 'LISTA VENDAS', '1995-12-05', 'PREV 1', 'E'), (100, '9.95.002', 'LISTA OBRAS', '1995-12-28', 'PREV 2', 'S'), " &
                 "(300, '9.95.002', 'LISTA OBRAS', '1996-01-15', 'PREV 3', 'S'), (50, '9.95.001', 'LISTA VENDAS', '1996-02-01', 'PREV 4', 'E'), " &
                 "(20, '9.95.001', 'LISTA VENDAS', '1996-02-15', 'PREV 5', 'S'), (999, '9.95.001', 'LISTA VENDAS', '1996-03-01', 'PREV 6', 'E')")
        pronto = True
    End Sub

    ''' <summary>An entry as the entry and payment screens write it: centres {id, value, ...}; instalments {due, value,
    ''' paid on (Nothing: open), CBConcilia}.</summary>
    Private Shared Sub Lancar(tabela As String, doc As String, forn As Object, centros As Object(), ParamArray parcelas As Object()())
        ' The receber tables are Recebimentos, Outras and RecebimentosBaixa; the pagar tables are
        ' Vencimentos, Outros and VencimentosBaixa.
        Dim rc = tabela = "receber"
        Dim venc = If(rc, "Recebimentos", "Vencimentos")
        Executar("insert into " & tabela & " (NumeroDocumento, Fornecedor, Descricao) values (@p0, @p1, @p2)", doc, forn, "HIST " & doc)
        ' The entry just inserted has the highest id.
        Dim id = Valor("select max(IdLancamento) from " & tabela)
        ' Step 2 walks the pairs {centre id, value}.
        For i = 0 To centros.Length - 1 Step 2
            Executar("insert into " & tabela & "centrocusto (IdCentroCusto, IdLancamento, ValorCentroCusto) values (@p0, @p1, @p2)", centros(i), id, centros(i + 1))
        Next
        For Each p In parcelas
            Executar("insert into " & venc & " (IdLancamentos, DataVencimento, ValorPagar, pago) values (@p0, @p1, @p2, @p3)", id, p(0), p(1), If(p(2) Is Nothing, "N", "S"))
            ' Open instalments get no payment rows.
            If p(2) Is Nothing Then Continue For
            Dim idVenc = Valor("select max(idVencimentos) from " & venc)
            ' The payment date fills both DataBaixa and CBData (@p3 twice); CBConcilia comes from
            ' p(3).
            Executar("insert into " & If(rc, "Outras", "Outros") & " (IdBanco, IdAgencia, IdConta, DataBaixa, valortotal, CBData, CBConcilia) values (@p0, @p1, @p2, @p3, @p4, @p3, @p5)",
                     banco, agencia, conta, p(2), p(1), p(3))
            Dim outro = Valor("select max(" & If(rc, "IdOutra) from Outras", "IdOutro) from Outros"))
            ' Links the payment row to the instalment and the entry.
            Executar("insert into " & If(rc, "RecebimentosBaixa", "VencimentosBaixa") & " (IdOutros, IdVencimentos, IdLancamentos) values (@p0, @p1, @p2)", outro, idVenc, id)
        Next
    End Sub

    ''' <summary>Opens the screen from its menu item, sets the period and clicks Imprimir; the viewer's report.</summary>
    Private Shared Function Imprimir(item As ToolStripItem, dataI As Date, dataF As Date) As ReportDocument
        Clicar(item)
        ' Each menu item passed here opens frmListCCPagar.
        Dim f = Aberto(Of frmListCCPagar)()
        f.dtpInicial.Value = dataI
        f.dtpFinal.Value = dataF
        Clicar(f.btImprimir)
        ' The ?. returns Nothing when no viewer opens, as happens for an empty period.
        Return Aberto(Of Apoio.UI.frmRelatorio)()?.cryRpt
    End Function

    ''' <summary>The report's rows as "field|field|..." (dates yyyy-MM-dd, numbers 0.00).</summary>
    Private Shared Function Linhas(rpt As ReportDocument, ParamArray campos() As String) As String()
        ' The viewer's report carries its rows as an ADO Recordset.
        Dim rs As Recordset = rpt.DataSource
        Dim r As New List(Of String)
        ' MoveFirst lets several Linhas calls on one report each start from the first row.
        rs.MoveFirst()
        Do Until rs.EOF
            r.Add(String.Join("|", campos.Select(Function(c)
                                                     Dim v = rs.Fields(c).Value
                                                     ' Dates become yyyy-MM-dd, Decimals use the
                                                     ' invariant "0.00" (1000 → "1000.00"), and anything
                                                     ' else goes through CStr.
                                                     Return If(TypeOf v Is Date, Format(v, "yyyy-MM-dd"), If(TypeOf v Is Decimal, CDec(v).ToString("0.00", CultureInfo.InvariantCulture), CStr(v)))
                                                 End Function)))
            rs.MoveNext()
        Loop
        Return r.ToArray
    End Function

    ''' <summary>Opens the screen from its menu item, sets the months, exports into a new folder as a user does (the
    ''' folder window answered with OK); the sheet as "text in column A|column letter" → value, Nothing if no file.</summary>
    Private Shared Function Exportar(item As ToolStripItem, dataI As Date, dataF As Date, ByRef mensagem As String) As Dictionary(Of String, Object)
        Clicar(item)
        ' Each export menu item opens frmListFluxoCaixaRealizado.
        Dim f = Aberto(Of frmListFluxoCaixaRealizado)()
        f.dtpInicial.Value = dataI
        f.dtpFinal.Value = dataF
        ' A new folder per call, so the exported file is the only one in it.
        Dim pasta = Path.Combine(Path.GetTempPath, "listas-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(pasta)
        f.fbd.SelectedPath = pasta
        ' The folder dialog's private OK button is read by reflection; the timer clicks it once
        ' its window is visible.
        Dim ok = CType(GetType(FolderBrowserDialog).GetField("okButton", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f.fbd), Button)
        Using d As New Dialogos, t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub() If ok.FindForm IsNot Nothing AndAlso ok.FindForm.Visible Then ok.PerformClick()
            t.Start()
            Clicar(f.btExportar)
            mensagem = d.Ultima
        End Using
        Dim arquivo = Directory.GetFiles(pasta).SingleOrDefault
        ' No file means nothing was exported, as happens for an empty period.
        If arquivo Is Nothing Then Return Nothing
        Assert.Equal("Arquivo " & pasta & "\" & Path.GetFileName(arquivo) & " exportado com sucesso.", mensagem)
        Dim r = Ler(arquivo)
        r("arquivo") = Path.GetFileName(arquivo)
        Return r
    End Function

    <Fact>
    Public Sub Centro_de_custo_lista_a_parte_de_cada_centro_nas_parcelas_e_o_total_do_centro()
        Dados()
        Dim p = Entrar()
        Dim campos = {"CodCentroCusto", "Data", "Documento", "Valor", "TotalCentroCusto"}
        Using d As New Dialogos
            Dim rpt = Imprimir(p.APagarToolStripMenuItem, #12/1/1995#, #2/29/1996#)
            Assert.Equal("relCentroCustoParcelas.rpt", Path.GetFileName(rpt.FileName))
            Dim cab As Recordset = rpt.Subreports("cab_retrato.rpt").DataSource
            Assert.Equal("Centro de Custo - A Pagar|Período de: 01/12/1995 à 29/02/1996", cab.Fields("titulo").Value & "|" & cab.Fields("cabecalho").Value)
            ' Each centre gets its share of the instalment. LST-P1's 300 splits 100/200, and
            ' centre b's total is 200 + 50 (LST-P4) = 250. Paid entries are left out.
            Assert.Equal({"9.95.001|1996-01-10|LST-P1|100.00|100.00", "9.95.002|1996-01-10|LST-P1|200.00|250.00", "9.95.002|1996-02-20|LST-P4|50.00|250.00"}, Linhas(rpt, campos))
            Assert.Equal("FORN LISTA|HIST LST-P1", Linhas(rpt, "Fornecedor", "Historico")(0))
            Assert.Equal({"9.95.001|1996-02-10|LST-R2|200.00|200.00"}, Linhas(Imprimir(p.AReceberToolStripMenuItem, #12/1/1995#, #2/29/1996#), campos))
            ' Centre b is 60 + 250 = 310. LST-P2 has only centre b, so all of its paid 60 goes to
            ' b, reconciled or not.
            Assert.Equal({"9.95.001|1996-01-05|LST-P3|150.00|150.00", "9.95.002|1995-12-12|LST-P2|60.00|310.00", "9.95.002|1996-01-05|LST-P3|250.00|310.00"},
                         Linhas(Imprimir(p.MovimentaçãoSaidasToolStripMenuItem, #12/1/1995#, #2/29/1996#), campos))
            Assert.Equal({"9.95.001|1995-12-20|LST-R1|500.00|500.00"}, Linhas(Imprimir(p.MovimentaçãoEntradasToolStripMenuItem, #12/1/1995#, #2/29/1996#), campos))
            Assert.Empty(d.Mensagens)
        End Using
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Listagem_de_previsao_lista_as_previsoes_do_periodo()
        Dados()
        Dim p = Entrar()
        Using d As New Dialogos
            ' Both end dates are included: PREV 1 (05/12) and PREV 4 (01/02) are listed, while
            ' PREV 5 is not.
            Dim rpt = Imprimir(p.ListagemDeOrçamentoToolStripMenuItem, #12/5/1995#, #2/1/1996#)
            Assert.Equal("relPrevisaoOrcamento.rpt", Path.GetFileName(rpt.FileName))
            Assert.Equal({"1995-12-05|9.95.001|PREV 1|E|600.00", "1995-12-28|9.95.002|PREV 2|S|100.00", "1996-01-15|9.95.002|PREV 3|S|300.00", "1996-02-01|9.95.001|PREV 4|E|50.00"},
                         Linhas(rpt, "Data", "CentroCusto", "Descricao", "Tipo", "Valor"))
            Assert.Empty(d.Mensagens)
        End Using
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Fluxos_por_mes_exportam_saldo_inicial_centros_e_saldo_final_de_cada_mes()
        Dados()
        Dim p = Entrar()
        Dim msg = ""
        ' 12/1995 in B, 01/1996 in C, 02/1996 in D.
        Dim r = Exportar(p.FluxoCaixaPeríodoToolStripMenuItem, #12/1/1995#, #2/1/1996#, msg)
        Assert.Matches("^relFluxoCaixaRealizado_121995_021996_EMPRESA PADRAO LTDA_\d{8}_\d{6}\.xlsx$", r("arquivo"))
        ' Realized: 1000 + 500 (R1) = 1500 in 12/1995, then 1500 − 150 − 250 (P3) = 1100 in
        ' 01/1996, and no movement in 02/1996.
        Confere(r, "A1", "EMPRESA PADRAO LTDA", "A2", "Fluxo de Caixa - Realizado", "A3", "Período: 12/1995 à 02/1996", "Descrição|B", "12/1995",
                "Saldo Inicial|B", 1000.0, "Saldo Inicial|C", 1500.0, "Saldo Inicial|D", 1100.0,
                "9.95.001 - LISTA VENDAS|B", 500.0, "9.95.001 - LISTA VENDAS|C", -150.0, "9.95.002 - LISTA OBRAS|C", -250.0,
                "Saldo Final|B", 1500.0, "Saldo Final|C", 1100.0, "Saldo Final|D", 1100.0)
        ' LST-P2, paid in 12/1995 but not reconciled, is left out of the realized flow.
        Assert.False(r.ContainsKey("9.95.002 - LISTA OBRAS|B"))
        ' Forecast: 1000 + 600 − 100 = 1500, then 1500 − 300 = 1200, then 1200 + 50 − 20 = 1230.
        Confere(Exportar(p.FluxoPrevisãoToolStripMenuItem, #12/1/1995#, #2/1/1996#, msg), "A2", "Fluxo - Orçado",
                "Saldo Inicial|C", 1500.0, "9.95.001 - LISTA VENDAS|B", 600.0, "9.95.001 - LISTA VENDAS|D", 30.0,
                "9.95.002 - LISTA OBRAS|B", -100.0, "9.95.002 - LISTA OBRAS|C", -300.0,
                "Saldo Final|B", 1500.0, "Saldo Final|C", 1200.0, "Saldo Final|D", 1230.0)
        ' Prev. and Real.: 12/1995 in B and C, 01/1996 in D and E, 02/1996 in F and G.
        Confere(Exportar(p.ComparativoOrçadoXRealizadoToolStripMenuItem, #12/1/1995#, #2/1/1996#, msg), "A2", "Comp. Previsão x Realizado",
                "Descrição|B", "12/1995 - Prev.", "Descrição|E", "01/1996 - Real.", "Saldo Inicial|D", 1500.0, "Saldo Inicial|E", 1500.0,
                "9.95.001 - LISTA VENDAS|B", 600.0, "9.95.001 - LISTA VENDAS|C", 500.0, "9.95.002 - LISTA OBRAS|D", -300.0, "9.95.002 - LISTA OBRAS|E", -250.0,
                "Saldo Final|D", 1200.0, "Saldo Final|E", 1100.0, "Saldo Final|F", 1230.0, "Saldo Final|G", 1100.0)
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Periodo_sem_movimento_diz_que_nao_ha_registros()
        Dados()
        Dim p = Entrar()
        Using d As New Dialogos
            ' No rows, so no viewer opens and only the message appears.
            Assert.Null(Imprimir(p.APagarToolStripMenuItem, #1/1/1990#, #1/31/1990#))
            Assert.Equal({"Sem registros para imprimir."}, d.Mensagens)
        End Using
        Dim msg = ""
        ' No file is written and the message says why.
        Assert.Null(Exportar(p.ComparativoOrçadoXRealizadoToolStripMenuItem, #1/1/1990#, #1/1/1990#, msg))
        Assert.Equal("Sem registros para exportar.", msg)
        FecharTudo()
    End Sub
End Class
