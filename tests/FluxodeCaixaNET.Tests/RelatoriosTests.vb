Imports System.IO
Imports System.Reflection
Imports ClosedXML.Excel
Imports FluxodeCaixa.NET

''' <summary>
''' The four Relatórios screens over March 2003: an opening balance (CBSaldos of 02/2003; the 03/2003 row must not
''' count), receipts and payments reconciled in the month (one not reconciled) and forecast (Orcamento) rows.
''' Each export is read back with ClosedXML; the print is read from the viewer's report.
''' </summary>
Public Class RelatoriosTests
    ''' <summary>
    ''' Once Dados has run, this flag makes later calls skip the inserts, so each test of the class
    ''' sees the same rows and nothing is inserted twice.
    ''' </summary>
    Private Shared pronto As Boolean

    Private Shared Sub Dados()
        If pronto Then Return
        Preparar()
        Executar("insert into Banco (numero, descricao) values ('903', 'BANCO REL')")
        ' max(id) right after an insert gives the new row's id; the same pattern is used for the
        ' branch, the account and each entry.
        Dim banco = Valor("select max(id) from Banco")
        Executar("insert into Agencia (id_banco, numero_banco, agencia) values (@p0, '903', '0001')", banco)
        Dim agencia = Valor("select max(id) from Agencia")
        Executar("insert into conta_corrente (id_banco, id_agencia, numero_banco, conta_corrente) values (@p0, @p1, '903', '1234')", banco, agencia)
        Dim conta = Valor("select max(id) from conta_corrente")
        ' Two balances: 1000 for 02/2003 and 7777 for 03/2003; the March reports are expected to
        ' open at 1000, so the 7777 row must not count.
        Executar("insert into CBSaldos (IdBanco, IdAgencia, IdConta, MesAno, Saldo) values (@p0, @p1, @p2, 200302, 1000), (@p0, @p1, @p2, 200303, 7777)", banco, agencia, conta)
        Executar("insert into centro_custo (id_string, descricao) values ('8.91.001', 'REL VENDAS'), ('8.91.002', 'REL ALUGUEL')")
        Dim a = Valor("select id from centro_custo where id_string = '8.91.001'")
        Dim b = Valor("select id from centro_custo where id_string = '8.91.002'")
        ' Realised: +500 (A) on the 5th; +300 (A) and -200 (B) on the 12th; -100 (B) on the 13th; -999 not reconciled.
        For Each m In {({"receber", a, 500, #3/5/2003#, "S"}), ({"receber", a, 300, #3/12/2003#, "S"}), ({"pagar", b, 200, #3/12/2003#, "S"}),
                       ({"pagar", b, 100, #3/13/2003#, "S"}), ({"pagar", b, 999, #3/20/2003#, "N"})}
            ' Receipts are settled through Outras and RecebimentosBaixa, payments through Outros
            ' and VencimentosBaixa.
            Dim rc = m(0) = "receber"
            Executar("insert into " & m(0) & " (Descricao, ValorDocumento) values ('REL', @p0)", m(2))
            Dim lanc = Valor("select max(IdLancamento) from " & m(0))
            ' The child table name is the entry table's name plus 'centrocusto', so receber gives
            ' recebercentrocusto.
            Executar("insert into " & m(0) & "centrocusto (IdCentroCusto, IdLancamento, ValorCentroCusto) values (@p0, @p1, @p2)", m(1), lanc, m(2))
            ' @p3 is bound twice, so the settlement date and the bank-statement date are the same
            ' day; @p5 sets the reconciled flag.
            Executar("insert into " & If(rc, "Outras", "Outros") & " (IdBanco, IdAgencia, IdConta, DataBaixa, valortotal, CBData, CBConcilia) values (@p0, @p1, @p2, @p3, @p4, @p3, @p5)",
                     banco, agencia, conta, m(3), m(2), m(4))
            Dim outro = Valor("select max(" & If(rc, "IdOutra) from Outras", "IdOutro) from Outros"))
            Executar("insert into " & If(rc, "RecebimentosBaixa", "VencimentosBaixa") & " (IdOutros, IdLancamentos) values (@p0, @p1)", outro, lanc)
        Next
        ' Forecast: +400 (A) on the 3rd, -50 (B) on the 4th, -150 (B) and +100 (A) on the 10th, -30 (A) on the 20th;
        ' -80 (B) on 07/06/2001, a month of its own with no opening balance, so that day ends overdrawn.
        Executar("insert into Orcamento (Valor, CentroCusto, DescricaoCC, Data, Tipo) values (400, '8.91.001', 'REL VENDAS', '2003-03-03', 'E'), " &
                 "(50, '8.91.002', 'REL ALUGUEL', '2003-03-04', 'S'), (150, '8.91.002', 'REL ALUGUEL', '2003-03-10', 'S'), " &
                 "(100, '8.91.001', 'REL VENDAS', '2003-03-10', 'E'), (30, '8.91.001', 'REL VENDAS', '2003-03-20', 'S'), " &
                 "(80, '8.91.002', 'REL ALUGUEL', '2001-06-07', 'S')")
        ' Another user's report rows, which no export of this user may change.
        Executar("insert into rel_fluxo_caixa_periodo_dia (Descricao, s02, IdUsuario) values ('Saldo Inicial', 7, 999)")
        ' Both rows of user 999 hold 7; every export must leave them at 7.00.
        Executar("insert into rel_orcamento_efetivo_dia (Descricao, s02_P, s02_E, IdUsuario) values ('Saldo Inicial', 7, 7, 999)")
        pronto = True
    End Sub

    ''' <summary>Clicks Exportar; the folder window opens with the folder and is answered as a user does (OK, or
    ''' Cancelar when no folder is chosen).</summary>
    Private Shared Sub Exportar(fbd As FolderBrowserDialog, bt As ToolStripItem, pasta As String)
        fbd.SelectedPath = pasta
        ' Reads the dialog's private OK or Cancel button by field name and picks Cancel when no
        ' folder is given, the way a user answers with no folder chosen.
        Dim botao = CType(GetType(FolderBrowserDialog).GetField(If(pasta = "", "cancelButton", "okButton"), BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(fbd), Button)
        Using t As New Timer With {.Interval = 50}
            ' The click is made only while the button's form is visible, that is, while the dialog
            ' is open and blocking Clicar.
            AddHandler t.Tick, Sub() If botao.FindForm IsNot Nothing AndAlso botao.FindForm.Visible Then botao.PerformClick()
            t.Start()
            Clicar(bt)
        End Using
    End Sub

    Private Shared Function NovaPasta() As String
        ' A fresh folder per export, named with a 32-digit Guid, so Single can only see the file
        ' of this one export.
        Dim p = Path.Combine(Path.GetTempPath, "rel-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(p)
        Return p
    End Function

    ''' <summary>Logs in and opens the screen from its Relatórios menu item.</summary>
    Private Shared Function Abrir(Of T As Form)(menu As Func(Of frmPrincipal, ToolStripItem)) As T
        ' The data is seeded before login; the lambda receives the main window that Entrar returns
        ' and picks the menu item.
        Dados()
        Clicar(menu(Entrar()))
        Return Aberto(Of T)()
    End Function

    ''' <summary>Exports into a new folder; the one file there, named as the screen names it, is returned. The other
    ''' user's rows keep their values.</summary>
    Private Shared Function Exportado(fbd As FolderBrowserDialog, bt As ToolStripItem, nome As String) As String
        Dim pasta = NovaPasta()
        Using d As New Dialogos
            Exportar(fbd, bt, pasta)
            ' Single fails if the export wrote no file or more than one.
            Dim arquivo = Directory.GetFiles(pasta).Single
            Assert.StartsWith(nome & "_", Path.GetFileName(arquivo))
            ' The name must end in _ + eight digits + _ + six digits + .xlsx.
            Assert.Matches("_\d{8}_\d{6}\.xlsx$", arquivo)
            ' The success message quotes the folder and file name, joined by a backslash.
            Assert.Equal("Arquivo " & pasta & "\" & Path.GetFileName(arquivo) & " exportado com sucesso.", d.Ultima)
            Assert.Equal("7.00 7.00 7.00", Valor("select concat(f.s02, ' ', e.s02_P, ' ', e.s02_E) from rel_fluxo_caixa_periodo_dia f, rel_orcamento_efetivo_dia e where f.IdUsuario = 999 and e.IdUsuario = 999"))
            Return arquivo
        End Using
    End Function

    <Fact>
    Public Sub Realizado_por_dia_exporta_saldo_inicial_valores_por_dia_e_saldo_final()
        Dim f = Abrir(Of frmListFluxoCaixaRealizadoDia)(Function(p) p.FluxoDeCaixaRealizadoPDiaToolStripMenuItem)
        f.dtpInicial.Value = #3/15/2003#
        Dim r = Ler(Exportado(f.fbd, f.btExportar, "relFluxoCaixaRealizadoDia_032003_" & UCase(classPrincipal.strNomeEmpresa)))
        ' Day n sits in the column with index n + 1: day 5 = F, 12 = M, 13 = N; the day-12 final
        ' is 1500 + 300 - 200 = 1600, the day-13 final 1600 - 100 = 1500, and each day opens at
        ' the previous close.
        Confere(r, "A1", Valor("select razao_social from empresa where id = @p0", modLocal.intIdEmpresa), "A2", "Fluxo de Caixa - Realizado p/ Dia", "A3", "Mês: 03/2003",
                "Saldo Inicial|B", 1000.0, "Saldo Inicial|F", 1000.0, "Saldo Inicial|G", 1500.0, "Saldo Inicial|M", 1500.0, "Saldo Inicial|N", 1600.0,
                "8.91.001 - REL VENDAS|F", 500.0, "8.91.001 - REL VENDAS|M", 300.0, "8.91.002 - REL ALUGUEL|M", -200.0, "8.91.002 - REL ALUGUEL|N", -100.0,
                "Saldo Final|F", 1500.0, "Saldo Final|M", 1600.0, "Saldo Final|N", 1500.0)
        ' The unreconciled payment of 999 must not appear in any cell.
        Assert.DoesNotContain(-999.0, r.Values)
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Orcado_por_dia_exporta_saldo_inicial_previsoes_por_dia_e_saldo_final()
        Dim f = Abrir(Of frmListFluxoOrcadoDia)(Function(p) p.FluxoPrevisãoPDiaToolStripMenuItem)
        f.dtpInicial.Value = #3/1/2003#
        ' Same day columns: day 3 (D) closes at 1000 + 400 = 1400, day 4 (E) at 1350, day 10 (K)
        ' at 1350 - 150 + 100 = 1300, day 20 (U) at 1300 - 30 = 1270.
        Confere(Ler(Exportado(f.fbd, f.btExportar, "relFluxoOrcadoDia_032003_" & UCase(classPrincipal.strNomeEmpresa))), "A2", "Fluxo - Orçado p/ Dia",
                "Saldo Inicial|B", 1000.0, "Saldo Inicial|D", 1000.0, "Saldo Inicial|E", 1400.0, "Saldo Inicial|K", 1350.0, "Saldo Inicial|U", 1300.0,
                "8.91.001 - REL VENDAS|D", 400.0, "8.91.002 - REL ALUGUEL|E", -50.0, "8.91.002 - REL ALUGUEL|K", -150.0,
                "8.91.001 - REL VENDAS|K", 100.0, "8.91.001 - REL VENDAS|U", -30.0,
                "Saldo Final|D", 1400.0, "Saldo Final|E", 1350.0, "Saldo Final|K", 1300.0, "Saldo Final|U", 1270.0)
        ' June 2001 has no opening balance, so the single forecast of -80 on day 7 (column H)
        ' closes the day at -80.
        f.dtpInicial.Value = #6/1/2001#
        Confere(Ler(Exportado(f.fbd, f.btExportar, "relFluxoOrcadoDia_062001_" & UCase(classPrincipal.strNomeEmpresa))), "Saldo Final|H", -80.0)
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Previsto_x_realizado_por_dia_exporta_as_duas_colunas_de_cada_dia()
        Dim f = Abrir(Of frmListOrcamentoEfetivoDia)(Function(p) p.CompPrevistoXRealizadoPDiaToolStripMenuItem)
        ' Any day of the month selects the whole month; the 31st still gives the 032003 file.
        f.dtpInicial.Value = #3/31/2003#
        ' Day n: Prev. in column 2n, Real. in 2n+1 (day 3 = F/G, 4 = H/I, 5 = J/K, 10 = T/U, 12 = X/Y, 13 = Z/AA).
        Confere(Ler(Exportado(f.fbd, f.btExportar, "RelPrevisaoXRealizado_Dia_032003_" & UCase(classPrincipal.strNomeEmpresa))),
                "Saldo Inicial|B", 1000.0, "Saldo Inicial|C", 1000.0, "Saldo Inicial|H", 1400.0, "Saldo Inicial|K", 1000.0,
                "Saldo Inicial|M", 1500.0, "Saldo Inicial|AA", 1600.0,
                "8.91.001 - REL VENDAS|F", 400.0, "8.91.002 - REL ALUGUEL|H", -50.0, "8.91.001 - REL VENDAS|K", 500.0,
                "8.91.002 - REL ALUGUEL|Y", -200.0, "8.91.002 - REL ALUGUEL|AA", -100.0,
                "Saldo Final|F", 1400.0, "Saldo Final|H", 1350.0, "Saldo Final|T", 1300.0, "Saldo Final|K", 1500.0, "Saldo Final|Y", 1600.0, "Saldo Final|AA", 1500.0)
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Sintetico_exporta_as_previsoes_de_entrada_e_o_total()
        Dim f = Abrir(Of frmListOrcamentosSintetico)(Function(p) p.ListagemDeOrçamentoCentroDeCustoToolStripMenuItem)
        f.dtpInicial.Value = #3/1/2003#
        f.dtpFinal.Value = #3/31/2003#
        ' This file name holds both dates as ddMMyyyy and no company name.
        Dim arquivo = Exportado(f.fbd, f.btExportar, "relListagemPrevisaoCentroCusto_01032003_31032003")
        ' '|B' and '|C' are keys of the row whose column A is empty: the total of the entries
        ' alone, 400 + 100 = 500, so the outflows are left out.
        Confere(Ler(arquivo), "A2", "Listagem de Previsão Entrada - Centro de Custo",
                "A3", "Período: 01/03/2003 à 31/03/2003", "8.91.001|B", "REL VENDAS", "|B", "Total Previsto (R$):", "|C", 500.0)
        Using wb As New XLWorkbook(arquivo)
            ' The two entries appear in rows 6 and 7 in the order 400 then 100.
            Assert.Equal({400.0, 100.0}, wb.Worksheet(1).Range("C6:C7").Cells.Select(Function(c) CDbl(c.Value)))
        End Using
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Sem_pasta_ou_sem_dados_avisa_e_nada_grava()
        Dim f = Abrir(Of frmListFluxoCaixaRealizadoDia)(Function(p) p.FluxoDeCaixaRealizadoPDiaToolStripMenuItem)
        ' A second report screen is opened from the main window while the first stays open.
        Clicar(Aberto(Of frmPrincipal).ListagemDeOrçamentoCentroDeCustoToolStripMenuItem)
        Dim s = Aberto(Of frmListOrcamentosSintetico)()
        ' January 2002 has no rows at all, so both screens have nothing to export.
        f.dtpInicial.Value = #1/15/2002#
        s.dtpInicial.Value = #1/1/2002#
        s.dtpFinal.Value = #1/31/2002#
        Dim pasta = NovaPasta()
        Using d As New Dialogos
            ' An empty folder makes Exportar press Cancel, and the screen asks for a folder to be
            ' chosen.
            Exportar(f.fbd, f.btExportar, "")
            Assert.Equal("Selecione o local onde será salvo o arquivo antes de continuar.", d.Ultima)
            Exportar(f.fbd, f.btExportar, pasta)
            Assert.Equal("Sem registros para exportar.", d.Ultima)
            Exportar(s.fbd, s.btExportar, pasta)
            Assert.Equal("Sem registros para exportar.", d.Ultima)
            ' Exactly the three warnings, and no success message.
            Assert.Equal(3, d.Mensagens.Count)
        End Using
        Assert.Empty(Directory.GetFiles(pasta))
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Sintetico_imprime_entradas_e_saidas_de_um_centro()
        Dim f = Abrir(Of frmListOrcamentosSintetico)(Function(p) p.ListagemDeOrçamentoCentroDeCustoToolStripMenuItem)
        f.dtpInicial.Value = #3/1/2003#
        f.dtpFinal.Value = #3/31/2003#
        Using d As New Dialogos
            Dim linhas = Function()
                             ' Reads the report's data straight from the viewer window and checks
                             ' that the right .rpt file was loaded.
                             Dim rpt = Aberto(Of Apoio.UI.frmRelatorio)().cryRpt
                             Assert.EndsWith("relOrcamentoSintetico.rpt", rpt.FileName)
                             Dim rs = CType(rpt.DataSource, Recordset), l As New List(Of String)
                             ' The walk starts at the first row, turning each into 'code
                             ' description value', then adds the title given to the header
                             ' subreport.
                             rs.MoveFirst()
                             Do Until rs.EOF
                                 l.Add(rs.Fields("CodCentroCusto").Value & " " & rs.Fields("DescCentroCusto").Value & " " & CDbl(rs.Fields("ValorOrcamento").Value))
                                 rs.MoveNext()
                             Loop
                             Return String.Join("; ", l) & " / " & CType(rpt.Subreports("cab_retrato.rpt").DataSource, Recordset).Fields("titulo").Value
                         End Function
            Clicar(f.btImprimir)
            Assert.Equal("8.91.001 REL VENDAS 400; 8.91.001 REL VENDAS 100 / Listagem de Previsão Entrada - Centro de Custo", linhas())
            f.RbtSaida.Checked = True
            Clicar(f.btImprimir)
            ' Outflows include centre A's 30 alongside B's 50 and 150.
            Assert.Equal("8.91.002 REL ALUGUEL 50; 8.91.002 REL ALUGUEL 150; 8.91.001 REL VENDAS 30 / Listagem de Previsão Saida - Centro de Custo", linhas())
            f.chkCentroCusto.Checked = True
            f.txtCodCentroCusto.Text = "8.91.002"
            Tecla(f.txtCodCentroCusto, Keys.Enter)
            Assert.Equal("REL ALUGUEL", f.txtDescCentroCusto.Text)
            Clicar(f.btImprimir)
            ' With one centre chosen, only its two outflows remain, and the printing raised no
            ' dialog.
            Assert.Equal("8.91.002 REL ALUGUEL 50; 8.91.002 REL ALUGUEL 150 / Listagem de Previsão Saida - Centro de Custo", linhas())
            Assert.Empty(d.Mensagens)
        End Using
        FecharTudo()
    End Sub
End Class
