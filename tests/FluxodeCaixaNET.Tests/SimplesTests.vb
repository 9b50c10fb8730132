Imports FluxodeCaixa.NET

''' <summary>Lançamento a Pagar / a Receber (Simplificado), from the program's menu.</summary>
Public Class SimplesTests

    ''' <summary>
    ''' The supplier, history and centre use fixed ids in the 87xx range with insert ignore, so
    ''' repeated calls do not fail; the screen is then opened from the menu item the caller passes
    ''' in.
    ''' </summary>
    Private Function Abrir(item As ToolStripItem) As frmLanctoPagarSimples
        Executar("insert ignore into fornecedor (id, nome) values (8701, 'FORNECEDOR SIMPLES')")
        Executar("insert ignore into historico_padrao (id, descricao) values (8702, 'PAGTO')")
        Executar("insert ignore into centro_custo (id, id_string, descricao) values (8703, '8.71.301', 'CC SIMPLES')")
        Clicar(item)
        Return Aberto(Of frmLanctoPagarSimples)()
    End Function

    ''' <summary>Fills every field as a user does: codes looked up with Enter, the cost centre typed without the mask.</summary>
    Private Sub Preencher(f As frmLanctoPagarSimples, doc As String)
        ' FindString picks the first item whose text begins with '002', which is stored as
        ' TipoDocumento '002'.
        f.cbTipoDocumento.SelectedIndex = f.cbTipoDocumento.FindString("002")
        f.txtNumeroDocumento.Text = doc
        f.txtCodigoFornecedor.Text = "8701" : Tecla(f.txtCodigoFornecedor, Keys.Enter)
        f.txtCodigoHistorico.Text = "8702" : Tecla(f.txtCodigoHistorico, Keys.Enter)
        ' Typed without the mask; the Enter lookup is expected to show it as '8.71.301'.
        f.txtCodigoStringCentroCusto.Text = "871301" : Tecla(f.txtCodigoStringCentroCusto, Keys.Enter)
        f.dtpDataVencimento.Value = Today.AddDays(10)
        ' Brazilian format: '1.234,50' is stored as 1234.5.
        f.txtValor.Text = "1.234,50"
    End Sub

    ''' <summary>The document numbers a search window lists (SELECT p7 FROM p3 WHERE p4, as the window builds it); closes it.</summary>
    Private Function Listados(w As Apoio.UI.frmPesquisaSimples) As List(Of String)
        Dim rs As New Recordset
        Dim docs As New List(Of String)
        ' Runs again the query the window built from its columns, table and criterion, so the test
        ' sees exactly the rows the window would list.
        Assert.True(classMySQL.Consultar("SELECT " & String.Join(", ", w.p7ColunasLista) & " FROM " & w.p3Tabela & " WHERE " & w.p4CriterioOpcional, rs, False))
        Do While Not rs.EOF
            docs.Add(rs.Fields("numerodocumento").Value.ToString)
            rs.MoveNext()
        Loop
        w.Close()
        Return docs
    End Function

    ''' <summary>Save, find through the form's search, change, delete; the rows of the four tables after each step.</summary>
    Private Sub Ciclo(item As ToolStripItem, tabela As String, valores As String, vencimentos As String, centros As String)
        Dim f = Abrir(item)
        ' The document number comes from the table name, for example SIMPLES-PAGAR, so the pagar
        ' and receber cycles never share a number.
        Dim doc = "SIMPLES-" & tabela.ToUpper
        ' Adds the child counts of the three tables into one number: 3 means one value row, one
        ' due-date row and one centre row; the due-date table is keyed by IdLancamentos.
        Dim filhos = "(select count(*) from " & valores & " where IdLancamento = @p0) + (select count(*) from " & vencimentos &
                     " where IdLancamentos = @p0) + (select count(*) from " & centros & " where IdLancamento = @p0)"
        Preencher(f, doc)
        Assert.Equal("PAGTO " & doc & " - FORNECEDOR SIMPLES", f.txtDescricaoHistorico.Text)
        Using d As New Dialogos(DialogResult.OK, DialogResult.OK, DialogResult.Yes)
            Clicar(f.BttSalvar)
            Assert.Equal("Dados salvos com sucesso.", d.Ultima)
            ' The saved row is found through its number together with Simples = 'S', the supplier
            ' and the type, which checks all four at once.
            Dim id = CInt(Valor("select IdLancamento from " & tabela & " where NumeroDocumento = @p0 and Simples = 'S' and Fornecedor = 8701 and TipoDocumento = '002'", doc))
            ' The code is shown padded to five digits, so id 42 appears as '00042'.
            Assert.Equal(Format(id, "00000"), f.txtCodigo.Text)
            Assert.Equal(3L, CLng(Valor("select " & filhos, id)))
            Assert.Equal(1234.5D, CDec(Valor("select ValorCentroCusto from " & centros & " where IdLancamento = @p0 and IdCentroCusto = 8703", id)))

            Clicar(f.BttNovo)
            Clicar(f.BttLocalizar)
            Dim w = Aberto(Of Apoio.UI.frmPesquisaSimples)()
            ' Calls on the origin form the callback the search window names, with the id as a
            ' Double, as choosing that row would.
            CallByName(w.p1FormOrigem, w.p2MetodoOrigem, CallType.Method, CDbl(id))
            Assert.Contains(doc, Listados(w))
            Assert.Equal(doc, f.txtNumeroDocumento.Text)
            Assert.Equal("FORNECEDOR SIMPLES", f.txtDescricaoFornecedor.Text)
            Assert.Equal("8.71.301", f.txtCodigoStringCentroCusto.Text)
            Assert.Equal(Today.AddDays(10), f.dtpDataVencimento.Value.Date)
            Assert.Equal("1.234,50", f.txtValor.Text)
            Assert.StartsWith("002", f.cbTipoDocumento.Text)

            ' The change must update the header, the value row and the due date, and still leave
            ' three child rows, not six.
            f.txtValor.Text = "99,90"
            f.dtpDataVencimento.Value = Today.AddDays(20)
            Clicar(f.BttSalvar)
            Assert.Equal("Dados salvos com sucesso.", d.Ultima)
            Assert.Equal(99.9D, CDec(Valor("select ValorDocumento from " & tabela & " where IdLancamento = @p0", id)))
            Assert.Equal(99.9D, CDec(Valor("select Valor from " & valores & " where IdLancamento = @p0", id)))
            Assert.Equal(Today.AddDays(20), CDate(Valor("select DataVencimento from " & vencimentos & " where IdLancamentos = @p0 and ValorPagar = 99.9", id)))
            Assert.Equal(3L, CLng(Valor("select " & filhos, id)))

            Clicar(f.BttExcluir)
            Assert.Equal("Registros Excluidos com sucesso.", d.Ultima)
            Assert.Equal(0L, CLng(Valor("select count(*) from " & tabela & " where IdLancamento = @p0", id)))
            Assert.Equal(0L, CLng(Valor("select " & filhos, id)))
            ' After deletion no rows remain in any of the four tables and the code field is blank.
            Assert.Equal("", f.txtCodigo.Text)
        End Using
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Pagar_simplificado_salva_localiza_altera_e_exclui()
        ' Pagar's due dates are in Vencimentos, while receber's at 597 are in Recebimentos.
        Ciclo(Entrar().menuMovimentacaoContasPagarLancamentoSimplificado, "pagar", "pagarvalor", "Vencimentos", "pagarcentrocusto")
    End Sub

    <Fact>
    Public Sub Receber_simplificado_salva_localiza_altera_e_exclui()
        Ciclo(Entrar().RecebimentoSimplificadoToolStripMenuItem, "receber", "recebervalor", "Recebimentos", "recebercentrocusto")
    End Sub

    <Fact>
    Public Sub Salvar_sem_fornecedor_nomeia_o_campo_e_nada_grava()
        Dim f = Abrir(Entrar().menuMovimentacaoContasPagarLancamentoSimplificado)
        Preencher(f, "SIMPLES-SEM-FORN")
        ' Only the supplier is cleared after a full fill, so the message must list that field
        ' alone.
        f.txtCodigoFornecedor.Text = ""
        Using d As New Dialogos
            Clicar(f.BttSalvar)
            Assert.Equal("Preencha o(s) campo(s) obrigatório(s):" & vbNewLine & "- Fornecedor" & vbNewLine, d.Ultima)
        End Using
        Assert.Equal(0L, CLng(Valor("select count(*) from pagar where NumeroDocumento = 'SIMPLES-SEM-FORN'")))
        FecharTudo()
    End Sub

    Private Function Pesquisa(abrir As Action) As String()
        abrir()
        ' Opens a search through the action and keeps only the SIMPL- rows, so other entries in
        ' the tables do not affect the check.
        Return Listados(Aberto(Of Apoio.UI.frmPesquisaSimples)()).Where(Function(doc) doc.StartsWith("SIMPL-")).ToArray
    End Function

    <Fact>
    Public Sub Simplificados_so_nas_pesquisas_simplificadas()
        Dim f = Abrir(Entrar().menuMovimentacaoContasPagarLancamentoSimplificado)
        For Each tabela In {"pagar", "receber"}
            ' Each table gets one simplified row ('S') and one ordinary row ('N').
            Executar("insert into " & tabela & " (NumeroDocumento, Simples) values ('SIMPL-S', 'S'), ('SIMPL-N', 'N')")
        Next
        ' Simplified searches must list only the 'S' row and ordinary ones only the 'N' row, for
        ' both pagar and receber.
        Assert.Equal({"SIMPL-S"}, Pesquisa(Sub() modPesquisa.PesquisarLanctoPagarSimples(f, "x")))
        Assert.Equal({"SIMPL-N"}, Pesquisa(Sub() modPesquisa.PesquisarLanctoPagar(f, "x")))
        Assert.Equal({"SIMPL-S"}, Pesquisa(Sub() modPesquisa.PesquisarLanctoReceberSimples(f, "x")))
        Assert.Equal({"SIMPL-N"}, Pesquisa(Sub() modPesquisa.PesquisarLanctoReceber(f, "x")))
        FecharTudo()
    End Sub

End Class
