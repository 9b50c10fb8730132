Imports Apoio.UI
Imports FluxodeCaixa.NET

''' <summary>The search window (frmPesquisaSimples) as the program's lookups open it, from the program's start.</summary>
Public Class PesquisaTests
    Private Function Pesquisa() As frmPesquisaSimples
        Return Aberto(Of frmPesquisaSimples)()
    End Function

    Private Function Linhas(s As frmPesquisaSimples) As String()
        ' The text of each row's first column, in list order.
        Return s.lvResultado.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray
    End Function

    ''' <summary>Filters the open search window on the column headed <paramref name="coluna"/> and chooses with Enter.</summary>
    Private Sub Escolher(coluna As String, filtro As String)
        Dim s = Pesquisa()
        ' If no column has that header, IndexOf gives -1 and the column box is left with no
        ' selection.
        s.cbColuna.SelectedIndex = s.cbColuna.Items.IndexOf(coluna)
        s.txtFiltro.Text = filtro
        ' The filter must leave exactly one row, so that Enter has a single row to choose.
        Assert.Single(Linhas(s))
        Tecla(s.txtFiltro, Keys.Enter)
        ' Choosing closes and disposes the search window.
        Assert.True(s.IsDisposed)
    End Sub

    ''' <summary>Logs in, adds a cost centre (its code goes to <paramref name="id"/>) and opens Cadastros > Centro de Custos.</summary>
    Private Function CentroDeCustos(codigo As String, descricao As String, Optional ByRef id As String = "") As frmCadastroCentroCusto
        Dim p = Entrar()
        Executar("insert into centro_custo (id_string, descricao) values (@p0, @p1)", codigo, descricao)
        ' The id is looked up by description, so each test uses a description no other row has; it
        ' is padded to five digits as the screen shows it.
        id = Format(Valor("select id from centro_custo where descricao = @p0", descricao), "00000")
        Clicar(p.CentroDeCustosToolStripMenuItem)
        Return Aberto(Of frmCadastroCentroCusto)()
    End Function

    <Fact>
    Public Sub Botao_lista_filtra_e_preenche_o_centro_de_custo()
        Dim id As String = ""
        Dim f = CentroDeCustos("8.01.002", "PESQ BETA", id)
        ' A second cost centre is added after the first so the filter has a row to exclude.
        Executar("insert into centro_custo (id_string, descricao) values ('8.01.001', 'PESQ ALFA')")
        Clicar(f.btPesquisar)
        Dim s = Pesquisa()
        Assert.Equal("Pesquisar Centro de Custos", s.Text)
        ' With no filter the list shows every row of centro_custo.
        Assert.Equal(CInt(Valor("select count(*) from centro_custo")), s.lvResultado.Items.Count)
        s.cbColuna.SelectedIndex = s.cbColuna.Items.IndexOf("Descrição")
        ' The filter is written in lower case and still matches only PESQ BETA, the other row
        ' being PESQ ALFA.
        s.txtFiltro.Text = "pesq b"
        Assert.Equal({id}, Linhas(s))
        Clicar(s.btSelecionar)
        Assert.True(s.IsDisposed)
        ' Choosing fills the code, the description and the code string of the screen.
        Assert.Equal(id, f.txtCodigoPrincipal.Text)
        Assert.Equal("PESQ BETA", f.txtDescricao.Text)
        Assert.Equal("8.01.002", f.txtCodigoString.Text)
        FecharTudo()
    End Sub

    <Fact>
    Public Sub F3_no_codigo_escolhe_com_Enter_na_lista()
        Dim id As String = ""
        Dim f = CentroDeCustos("8.02.001", "PESQ GAMA", id)
        ' F3 in the code field opens the search window.
        Tecla(f.txtCodigo, Keys.F3)
        Dim s = Pesquisa()
        ' The filter is typed without picking a column, so it runs on the column selected when the
        ' window opens.
        s.txtFiltro.Text = id
        ' Enter on the list itself also chooses the row.
        Tecla(s.lvResultado, Keys.Enter)
        Assert.True(s.IsDisposed)
        Assert.Equal("PESQ GAMA", f.txtDescricao.Text)
        FecharTudo()
    End Sub

    ''' <summary>The account lookup lists the company's active accounts in conta_impressao order; a double-click chooses.</summary>
    <Fact>
    Public Sub Conta_do_centro_de_custo_por_duplo_clique()
        Dim f = CentroDeCustos("8.05.001", "PESQ EPSILON")
        ' Four accounts: two active ones of the current company inserted in reverse order, one
        ' inactive, and one of the next company id; only P1 and P2 should be listed.
        Executar("insert into plano_contas (id_empresa, conta, conta_impressao, descricao, ativo) values " &
                 "(@p0, 'P2', '8.2', 'PESQ CONTA B', 1), (@p0, 'P1', '8.1', 'PESQ CONTA A', 1), (@p0, 'P3', '8.3', 'PESQ CONTA INATIVA', 0), (@p1, 'P4', '8.4', 'PESQ CONTA OUTRA', 1)",
                 FluxodeCaixa.NET.modLocal.intIdEmpresa, FluxodeCaixa.NET.modLocal.intIdEmpresa + 1)
        Clicar(f.btNovo)
        Clicar(f.btPesqConta)
        Dim s = Pesquisa()
        s.cbColuna.SelectedIndex = s.cbColuna.Items.IndexOf("Descrição")
        s.txtFiltro.Text = "PESQ CONTA"
        ' SubItems(1) is the second column; ordering by conta_impressao (8.1 before 8.2) puts P1
        ' first.
        Assert.Equal({"P1", "P2"}, s.lvResultado.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))
        ' The second row is selected, so the double-click chooses P2.
        s.lvResultado.Items(1).Selected = True
        DuploClique(s.lvResultado)
        Assert.True(s.IsDisposed)
        Assert.Equal("PESQ CONTA B", f.txtDescricaoConta.Text)
        ' The account box receives conta_impressao, not conta.
        Assert.Equal("8.2", f.txtConta.Text)
        FecharTudo()
    End Sub

    ''' <summary>Pagar's lookups whose callbacks exist today: supplier (F3, active suppliers only), history, contract.</summary>
    <Fact>
    Public Sub Lancto_pagar_fornecedor_historico_e_contrato()
        Dim p = Entrar()
        ' An inactive supplier shares the name prefix, so Escolher's single-row check passes only
        ' if inactive suppliers are left out.
        Executar("insert into fornecedor (nome, conta_ctb, ativo) values ('PESQ FORN PAGAR', '2.1.01', 1), ('PESQ FORN PAGAR INATIVO', '', 0)")
        Executar("insert into historico_padrao (descricao) values ('PESQ HIST PAGAR')")
        Executar("insert into contrato (contrato, Contratada) values ('PESQ-CT-P', 'PESQ CONTRATADA P')")
        Using d As New Dialogos
            Clicar(p.btLanctoPagar)
            Dim f = Aberto(Of frmLanctoPagar)()
            Tecla(f.txtCodigoFornecedor, Keys.F3)
            Escolher("Nome/Razão Social", "PESQ FORN PAGAR")
            Assert.Equal("PESQ FORN PAGAR", f.txtDescricaoFornecedor.Text)
            Assert.Equal(Format(Valor("select id from fornecedor where nome = 'PESQ FORN PAGAR'"), "00000"), f.txtCodigoFornecedor.Text)
            Clicar(f.btLocalizarHistorico)
            Escolher("Descrição", "PESQ HIST PAGAR")
            ' The history box only has to begin with the chosen description.
            Assert.StartsWith("PESQ HIST PAGAR", f.txtDescricaoHistorico.Text)
            Clicar(f.btLocalizarContrato)
            Escolher("Nº Contrato", "PESQ-CT-P")
            Assert.Equal("PESQ-CT-P", f.txtNumeroContrato.Text)
            ' No message box may appear during any of the three lookups.
            Assert.Empty(d.Mensagens)
        End Using
        FecharTudo()
    End Sub

    ''' <summary>Receber's cost type, cost centre (F3 in its code) and entry search.</summary>
    <Fact>
    Public Sub Lancto_receber_tipo_de_custo_centro_de_custo_e_lancamento()
        Dim p = Entrar()
        Executar("insert into tipo_custo (descricao, sinal) values ('PESQ CUSTO REC', '-')")
        Executar("insert into centro_custo (id_string, descricao) values ('8.03.001', 'PESQ CC REC')")
        ' An existing receivable so the entry search has a document to find.
        Executar("insert into receber (NumeroDocumento, DataLancamento, Descricao, ValorDocumento, Simples) values ('PESQ-DOC-R', curdate(), 'PESQ LANCTO REC', 10, 'N')")
        Using d As New Dialogos
            Clicar(p.btLanctoReceber)
            Dim f = Aberto(Of frmLanctoReceber)()
            Clicar(f.btLocalizarTipoCusto)
            Escolher("Descrição", "PESQ CUSTO REC")
            Assert.Equal("PESQ CUSTO REC", f.txtDescCusto.Text)
            ' F3 in the cost centre code string opens that search; choosing fills both the code
            ' string and the description.
            Tecla(f.txtCodigoStringCentroCusto, Keys.F3)
            Escolher("Descrição", "PESQ CC REC")
            Assert.Equal("8.03.001", f.txtCodigoStringCentroCusto.Text)
            Assert.Equal("PESQ CC REC", f.txtDescrCentroCusto.Text)
            Clicar(f.BttLocalizar)
            Escolher("Nº Documento", "PESQ-DOC-R")
            Assert.Equal("PESQ-DOC-R", f.txtNumeroDocumento.Text)
            ' Choosing the entry loads it, showing its id padded to five digits.
            Assert.Equal(Format(Valor("select IdLancamento from receber where NumeroDocumento = 'PESQ-DOC-R'"), "00000"), f.txtCodigo.Text)
            Assert.Empty(d.Mensagens)
        End Using
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Filtro_sem_resultado_lista_vazia_e_Enter_nao_escolhe()
        Dim p = Entrar()
        Using d As New Dialogos
            Clicar(p.btLanctoReceber)
            Dim f = Aberto(Of frmLanctoReceber)()
            Tecla(f.txtCodigoHistorico, Keys.F3)
            Dim s = Pesquisa()
            s.txtFiltro.Text = "nada-assim-existe"
            Assert.Empty(Linhas(s))
            ' Enter on an empty list chooses nothing, so the window stays open.
            Tecla(s.txtFiltro, Keys.Enter)
            Assert.True(s.Visible)
            ' The caller's field stays empty and no message is shown.
            Assert.Equal("", f.txtCodigoHistorico.Text)
            Assert.Empty(d.Mensagens)
        End Using
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Esc_fecha_sem_mudar_nada()
        Dim id As String = ""
        Dim f = CentroDeCustos("8.04.001", "PESQ DELTA", id)
        ' The record is loaded first so there are values Escape must leave untouched.
        f.Localizar(CDbl(id))
        Clicar(f.btPesquisar)
        Dim s = Pesquisa()
        Assert.NotEmpty(Linhas(s))
        ' Escape disposes the search window without handing anything back.
        Tecla(s, Keys.Escape)
        Assert.True(s.IsDisposed)
        Assert.Equal("PESQ DELTA", f.txtDescricao.Text)
        Assert.Equal("8.04.001", f.txtCodigoString.Text)
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Pesquisas_de_lancamentos_e_baixas_aplicam_o_criterio_de_quem_chama()
        Dim p = Entrar()
        ' Each table gets one ordinary and one simple entry, so searches for either kind have a
        ' row.
        Executar("insert into pagar (NumeroDocumento, Simples) values ('PESQ-P', 'N'), ('PESQ-PS', 'S')")
        Executar("insert into receber (NumeroDocumento, Simples) values ('PESQ-R', 'N'), ('PESQ-RS', 'S')")
        ' Instalments and finalised baixa rows give the instalment and payment searches a row
        ' each.
        Executar("insert into Vencimentos (IdLancamentos, Status, pago) select max(IdLancamento), 'Aprovado', 'N' from pagar")
        Executar("insert into Recebimentos (IdLancamentos, pago) select max(IdLancamento), 'N' from receber")
        Executar("insert into Outros (Finalizado, Simples) values ('S', 'N')")
        Executar("insert into VencimentosBaixa (IdOutros, Finalizado) select max(IdOutro), 'S' from Outros")
        Executar("insert into Outras (Finalizado, Simples) values ('S', 'N')")
        Executar("insert into RecebimentosBaixa (IdOutros, Finalizado) select max(IdOutra), 'S' from Outras")
        ' Each search receives the caller form, a title and a criterion.
        For Each pesquisar In New Action(Of Form, String, String)() {AddressOf PesquisarLanctoPagar, AddressOf PesquisarLanctoPagarSimples,
                                                                  AddressOf PesquisarLanctoReceber, AddressOf PesquisarLanctoReceberSimples,
                                                                  AddressOf PesquisarVencPagar, AddressOf PesquisarVencReceb,
                                                                  AddressOf PesquisarPagto, AddressOf PesquisarReceb}
            ' An empty criterion must list rows; "1 = 0" is never true, so a list left empty shows
            ' the caller's criterion was applied.
            For Each criterio In {"", "1 = 0"}
                pesquisar(p, "Localizar", criterio)
                Assert.Equal(criterio = "", Linhas(Pesquisa()).Any)
                ' The window is disposed before the next run so that Pesquisa finds the newly
                ' opened one.
                Pesquisa().Dispose()
            Next
        Next
        FecharTudo()
    End Sub
End Class
