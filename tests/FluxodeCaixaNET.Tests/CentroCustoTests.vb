Imports FluxodeCaixa.NET

''' <summary>Cadastros > Centro de Custos (frmCadastroCentroCusto) and its printing through the report viewer.</summary>
Public Class CentroCustoTests
    ''' <summary>
    ''' Logs in and makes sure plan account 5601 (8.1, DESPESAS GERAIS) exists. insert ignore lets
    ''' every test run this again without error.
    ''' </summary>
    Private Shared Function Abrir(Optional login As String = "admin", Optional senha As String = "admin") As frmCadastroCentroCusto
        Dim p = Entrar(login, senha)
        Executar("insert ignore into plano_contas (id, id_empresa, conta_impressao, descricao) values (5601, 1, '8.1', 'DESPESAS GERAIS')")
        Clicar(p.CentroDeCustosToolStripMenuItem)
        Return Aberto(Of frmCadastroCentroCusto)()
    End Function

    ''' <summary>
    ''' Creates a cost centre through the form and returns the id shown after saving. The form stays
    ''' on that record, so a following btExcluir acts on it.
    ''' </summary>
    Private Shared Function Novo(f As frmCadastroCentroCusto, codigo As String, descricao As String) As Integer
        Clicar(f.btNovo)
        f.txtCodigoString.Text = codigo
        f.txtDescricao.Text = descricao
        Clicar(f.btSalvar)
        Return CInt(f.txtCodigoPrincipal.Text)
    End Function

    <Fact>
    Public Sub Novo_com_conta_acha_por_codigo_e_pesquisa_e_altera()
        Dim f = Abrir()
        Using d As New Dialogos
            Clicar(f.btNovo)
            f.txtCodigoString.Text = "8.61.001"
            f.txtDescricao.Text = "CC MANUTENCAO"
            Clicar(f.btPesqConta)
            ' The search window records LocalizarConta as its callback, and the test then calls
            ' that method itself with account 5601.
            Assert.Equal("LocalizarConta", Aberto(Of Apoio.UI.frmPesquisaSimples).p2MetodoOrigem)
            f.LocalizarConta(5601)
            f.chkAnalitico.Checked = True
            Clicar(f.btSalvar)
            Assert.Equal("Registro salvo com sucesso.", d.Ultima)
            Dim id = CInt(f.txtCodigoPrincipal.Text)
            ' The account fields are copied from plano_contas, ativo is 1 for a new centre, and
            ' analitico follows the checked box.
            Assert.Equal("8.61.001|CC MANUTENCAO|5601|DESPESAS GERAIS|8.1|1|1", Valor("select concat_ws('|', id_string, descricao, id_conta, descricao_conta, conta_impressao, ativo, analitico) from centro_custo where id = @p0", id))
            Clicar(f.btNovo)
            f.txtCodigo.Text = CStr(id) : Tecla(f.txtCodigo, Keys.Enter)
            Assert.Equal({"CC MANUTENCAO", "8.1"}, {f.txtDescricao.Text, f.txtConta.Text})
            ' A non-numeric code must load nothing and leave the key field empty.
            f.txtCodigo.Text = "abc" : Tecla(f.txtCodigo, Keys.Enter)
            Assert.Equal("", f.txtCodigoPrincipal.Text)
            Clicar(f.btNovo)
            ' F3 on the code box must open the search over the centro_custo table.
            Tecla(f.txtCodigo, Keys.F3)
            Assert.Equal("`centro_custo`", Aberto(Of Apoio.UI.frmPesquisaSimples).p3Tabela)
            f.Localizar(id)
            f.txtDescricao.Text = "CC MANUTENCAO PREDIAL"
            f.chkAtivo.Checked = False
            Clicar(f.btSalvar)
            Assert.Equal("CC MANUTENCAO PREDIAL|0", Valor("select concat_ws('|', descricao, ativo) from centro_custo where id = @p0", id))
        End Using
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Exclui_so_o_que_nenhum_pagar_usa()
        Dim f = Abrir()
        Using d As New Dialogos(DialogResult.OK, DialogResult.Yes, DialogResult.OK, DialogResult.OK, DialogResult.Yes)
            Dim usado = Novo(f, "8.62.001", "CC USADO")
            ' IdLancamento 0 is enough here: the pagarcentrocusto row pointing at the centre is
            ' what must block the delete.
            Executar("insert into pagarcentrocusto (IdCentroCusto, IdLancamento, ValorCentroCusto) values (@p0, 0, 1)", usado)
            Clicar(f.btExcluir)
            Assert.Equal("Centro de Custo não poder ser excluido.", d.Ultima)
            Dim livre = Novo(f, "8.62.002", "CC LIVRE")
            Clicar(f.btExcluir)
            Assert.Equal("Registro excluído com sucesso.", d.Ultima)
            ' Only the used centre's code may remain of the two ids.
            Assert.Equal("8.62.001", Valor("select group_concat(id_string) from centro_custo where id in (@p0, @p1)", usado, livre))
        End Using
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Sem_descricao_nomeia_o_campo_e_nao_grava()
        Dim f = Abrir()
        Using d As New Dialogos
            Clicar(f.btNovo)
            f.txtCodigoString.Text = "8.63.001"
            Clicar(f.btSalvar)
            ' The message names each missing field on its own line, and the text ends with a line
            ' break.
            Assert.Equal("Preencha o(s) campo(s) obrigatório(s):" & vbNewLine & "- Descrição" & vbNewLine, d.Ultima)
        End Using
        ' count(*) comes back as a Long, so the expected value is 0L.
        Assert.Equal(0L, Valor("select count(*) from centro_custo where id_string = '8.63.001'"))
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Imprimir_mostra_todos_por_descricao_com_cabecalho_e_parametros()
        Dim f = Abrir()
        Using d As New Dialogos
            Novo(f, "8.64.001", "ZZ ULTIMO")
            Novo(f, "8.64.002", "AA PRIMEIRO")
            Clicar(f.btImprimir)
        End Using
        ' Finds a grid by control name at any depth of the report window: the data, the header
        ' subreport and the parameters.
        Dim grade = Function(nome As String) CType(Aberto(Of Apoio.UI.frmRelatorio).Controls.Find(nome, True)(0), DataGridView)
        Dim descricoes = grade("Dados").Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("descricao").Value)).ToList
        ' The grid must list every centre ordered by description, the same order the query's
        ' group_concat uses.
        Assert.Equal(Valor("select group_concat(descricao order by descricao separator '|') from centro_custo"), String.Join("|", descricoes))
        Assert.True(descricoes.IndexOf("AA PRIMEIRO") < descricoes.IndexOf("ZZ ULTIMO"))
        Assert.Equal({classPrincipal.strNomeEmpresa, "Relatório Cadastro Centro de Custo"}, {grade("cab_retrato.rpt").Rows(0).Cells("empresa").Value, grade("cab_retrato.rpt").Rows(0).Cells("titulo").Value})
        Assert.Equal(4, grade("Parâmetros").Rows.Count)
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Imprimir_sem_centros_avisa()
        Dim f = Abrir()
        ' The temporary table lives on this connection. The Finally block puts every centre back
        ' even if the click throws, so later tests still have them.
        Executar("create temporary table cc_guarda as select * from centro_custo")
        Executar("delete from centro_custo")
        Using d As New Dialogos
            Try
                Clicar(f.btImprimir)
            Finally
                Executar("insert into centro_custo select * from cc_guarda")
                Executar("drop temporary table cc_guarda")
            End Try
            Assert.Equal({"Sem registros para imprimir."}, d.Mensagens)
        End Using
        Assert.Null(Aberto(Of Apoio.UI.frmRelatorio)())
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Perfil_consulta_nao_salva_nem_exclui()
        ' Profile 2 is used directly here, and insert ignore allows this to run again on the same
        ' database.
        Executar("insert ignore into selteza.usuarios (nome, login, senha, perfil_menus) values ('Consulta CC', 'conscc', 'c1', 2)")
        Dim f = Abrir("conscc", "c1")
        Assert.False(f.btSalvar.Enabled Or f.btExcluir.Enabled)
        Clicar(f.btNovo)
        f.txtDescricao.Text = "CC CONSULTA"
        ' The Ctrl+S shortcut must not save either, which the count of 0 below confirms.
        Tecla(f, Keys.Control Or Keys.S)
        ' The buttons must stay disabled after a record is loaded, not only on a new one.
        f.Localizar(5601)
        Assert.False(f.btSalvar.Enabled Or f.btExcluir.Enabled)
        Assert.Equal(0L, Valor("select count(*) from centro_custo where descricao = 'CC CONSULTA'"))
        FecharTudo()
    End Sub
End Class
