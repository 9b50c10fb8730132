Imports System.IO
Imports FluxodeCaixa.NET

''' <summary>Ferramentas, Cadastros de usuários e permissões, Banco de Dados e Manutenção, from the program's start.</summary>
Public Class AdminTests
    ''' <summary>
    ''' Saves a user with login joana, then tries a second record with the same login, which must be
    ''' refused with the duplicate-login message. Logging in as joana afterwards must show the saved
    ''' Nome in the main form.
    ''' </summary>
    <Fact>
    Public Sub Novo_usuario_cadastrado_entra_e_login_repetido_e_recusado()
        Dim p = Entrar()
        Clicar(p.UsuáriosToolStripMenuItem)
        Dim f = Aberto(Of frmCadastroUsuarios)()
        Using d As New Dialogos
            Clicar(f.btNovo)
            f.txtLogin.Text = "joana" : f.txtNome.Text = "Joana Teste" : f.txtSenha.Text = "j1"
            ' FindString picks the first profile entry whose text begins with 001, so the new user
            ' gets the profile listed under that three-digit code.
            f.cbPerfil.SelectedIndex = f.cbPerfil.FindString("001")
            Clicar(f.btSalvar)
            Assert.Equal("Registro salvo com sucesso.", d.Ultima)
            Clicar(f.btNovo)
            f.txtLogin.Text = "joana" : f.txtNome.Text = "Outra" : f.txtSenha.Text = "x"
            ' The second record takes whatever profile comes first, because only the repeated
            ' login is meant to cause the refusal.
            f.cbPerfil.SelectedIndex = 0
            Clicar(f.btSalvar)
            Assert.Equal("Já existe um usuário com este login!", d.Ultima)
        End Using
        ' This login only succeeds if the password j1 was stored with the first record. The label
        ' then shows the Nome field, not the login.
        p = Entrar("joana", "j1")
        Assert.Equal("Joana Teste", p.labelUsername.Text)
        FecharTudo()
    End Sub

    ''' <summary>
    ''' A new profile named Sem Pagar has one node unchecked in the menu tree. A user on that
    ''' profile must lose both that menu item and its toolbar button, while the neighbouring entries
    ''' stay available.
    ''' </summary>
    <Fact>
    Public Sub Perfil_sem_lancamento_a_pagar_esconde_menu_e_botao_no_proximo_login()
        Dim p = Entrar()
        Clicar(p.PermissãoDeMenusToolStripMenuItem)
        Dim f = Aberto(Of frmCadastroPermissaoMenu)()
        ' The name typed here is not in the list. After the save the combo text is expected to
        ' start with the new profile's three-digit id.
        f.cbPerfil.Text = "Sem Pagar"
        ' Find with searchAll True searches every level of the tree by node name, so the key must
        ' equal the menu item's Name. (0) takes the first match.
        f.tvMenus.Nodes.Find("menuMovimentacaoContasPagarLancamento", True)(0).Checked = False
        Using d As New Dialogos
            Clicar(f.btSalvar)
            Assert.StartsWith("Registro salvo com sucesso.", d.Ultima)
        End Using
        ' Format with "000" pads the saved id to three digits, for example 12 becomes "012". That
        ' is the prefix the combo shows before the description.
        Assert.StartsWith(Format(Valor("select id from selteza.permissao_menu where descricao = 'Sem Pagar'"), "000"), f.cbPerfil.Text)
        Assert.False(f.tvMenus.Nodes.Find("menuMovimentacaoContasPagarLancamento", True)(0).Checked)
        ' Mid(text, 1, 3) reads that three-digit prefix back, so the inserted user points at the
        ' profile just saved.
        Executar("insert into selteza.usuarios (nome, login, senha, perfil_menus) values ('Pedro', 'pedro', 'p1', @p0)", CInt(Mid(f.cbPerfil.Text, 1, 3)))
        p = Entrar("pedro", "p1")
        ' Available is read instead of Visible because Visible reports False for any item that is
        ' not currently displayed. Available reflects the item's own setting.
        Assert.False(p.menuMovimentacaoContasPagarLancamento.Available)
        Assert.False(p.btLanctoPagar.Available)
        ' The receivable entry and the simplified payable entry must stay available, which shows
        ' that only the unchecked node was hidden.
        Assert.True(p.btLanctoReceber.Available)
        Assert.True(p.menuMovimentacaoContasPagarLancamentoSimplificado.Available)
        FecharTudo()
    End Sub

    ''' <summary>
    ''' The user is tied to the profile whose id is stored in configuracoes under
    ''' id_permissao_usuario_consulta. Centro de Custos must then open with Save and Delete
    ''' disabled.
    ''' </summary>
    <Fact>
    Public Sub Perfil_de_consulta_nao_salva_centro_de_custo()
        Preparar()
        Executar("insert into selteza.usuarios (nome, login, senha, perfil_menus) values ('Consulta', 'consulta', 'c1', @p0)",
                 CInt(Valor("select valor from configuracoes where nome = 'id_permissao_usuario_consulta'")))
        Dim p = Entrar("consulta", "c1")
        Clicar(p.CentroDeCustosToolStripMenuItem)
        Dim f = Aberto(Of frmCadastroCentroCusto)()
        Assert.False(f.btSalvar.Enabled)
        Assert.False(f.btExcluir.Enabled)
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Ano_mes_alterado_em_configuracoes_muda_o_mes_aberto_no_proximo_login()
        Preparar()
        ' The current ano_mes is kept so the Finally block restores it whether or not the asserts
        ' pass; later logins would otherwise open January 2020.
        Dim atual = Valor("select valor from configuracoes where nome = 'ano_mes'")
        Try
            Dim p = Entrar()
            Clicar(p.ConfiguraçõesToolStripMenuItem)
            Dim f = Aberto(Of frmConfiguracoes)()
            ' Selecting the row is what loads its value into txtValor, as the next assert expects.
            f.lvConfiguracoes.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "ano_mes").Selected = True
            Assert.Equal(atual, f.txtValor.Text)
            f.txtValor.Text = "202001"
            Using d As New Dialogos
                Clicar(f.btSalvar)
                Assert.Equal("Registro salvo com sucesso.", d.Ultima)
            End Using
            p = Entrar()
            ' The value 202001 is year then month. The main form shows it as 01/2020, and
            ' classPrincipal.intAnoMesAberto holds the integer itself.
            Assert.Equal("01/2020", p.labelMesAbertoValor.Text)
            Assert.Equal(202001, classPrincipal.intAnoMesAberto)
        Finally
            Executar("update configuracoes set valor = @p0 where nome = 'ano_mes'", atual)
            FecharTudo()
        End Try
    End Sub

    <Fact>
    Public Sub Conexao_errada_e_recusada_no_teste_e_a_salva_vale_no_proximo_inicio()
        ' The connection file is read before anything changes and written back in Finally, because
        ' btSalvar overwrites it with localhost.
        Dim ini = Path.Combine(classMySQL.PastaPrograma, classMySQL.ArquivoConfiguracao)
        Dim original = File.ReadAllText(ini)
        Try
            Dim p = Entrar()
            Clicar(p.ConfigurarConexãoToolStripMenuItem)
            Dim f = Aberto(Of frmMySqlConfig)()
            Assert.Equal(Porta, f.txtPorta.Text)
            Using d As New Dialogos
                ' Nothing listens on port 1, so btTestar must report the connection failure.
                f.txtPorta.Text = "1"
                Clicar(f.btTestar)
                Assert.StartsWith("Não foi possível conectar ao servidor MySQL:", d.Ultima)
                f.txtPorta.Text = Porta : f.txtServidor.Text = "localhost"
                Clicar(f.btTestar)
                Assert.Equal("Conexão realizada com sucesso!", d.Ultima)
                Clicar(f.btSalvar)
                Assert.StartsWith("Configurações salvas com sucesso.", d.Ultima)
            End Using
            ' The open connection is dropped so the next login has to connect again with the saved
            ' file; the host label then reads localhost rather than 127.0.0.1.
            classMySQL.Desconectar()
            p = Entrar()
            Assert.Equal("localhost", p.labelHostname.Text)
        Finally
            File.WriteAllText(ini, original)
            classMySQL.Desconectar()
            FecharTudo()
        End Try
    End Sub

    <Fact>
    Public Sub Backup_restaurado_traz_de_volta_a_linha_apagada()
        Dim arq = Path.Combine(Path.GetTempPath, "fluxo_backup_teste.sql")
        ' Any earlier file at this temp path is removed first, so the File.Exists check below
        ' proves this run wrote the backup.
        If File.Exists(arq) Then File.Delete(arq)
        Dim p = Entrar()
        ' Marker row: it is in the backup, deleted afterwards, and must reappear after the
        ' restore.
        Executar("insert into configuracoes (nome, valor) values ('teste.backup', 'antes')")
        Clicar(p.CriarBackupToolStripMenuItem)
        Dim b = Aberto(Of frmMySqlBackUp)()
        b.txtArquivo.Text = arq
        Using d As New Dialogos
            Clicar(b.btBackup)
            Assert.StartsWith("Backup criado com sucesso.", d.Ultima)
        End Using
        Assert.True(File.Exists(arq))
        Executar("delete from configuracoes where nome = 'teste.backup'")
        Clicar(p.RestaurarBackupToolStripMenuItem)
        Dim r = Aberto(Of frmMySqlRestore)()
        r.txtArquivo.Text = arq
        ' Dialogos gets Yes so a question raised during the restore is answered affirmatively.
        Using d As New Dialogos(DialogResult.Yes)
            Clicar(r.btBackup)
            Assert.Equal("Backup restaurado com sucesso.", d.Ultima)
        End Using
        Assert.Equal("antes", Valor("select valor from configuracoes where nome = 'teste.backup'"))
        Executar("delete from configuracoes where nome = 'teste.backup'")
        FecharTudo()
    End Sub

    ''' <summary>
    ''' Empties menus_sistema, then the menu command must write it again from the main menu. Each
    ''' row carries the item's Text and its parent's Name, and the permission screen's tree must
    ''' have one node per row of system 1.
    ''' </summary>
    <Fact>
    Public Sub Atualizar_estrutura_grava_os_itens_que_a_permissao_lista()
        Dim p = Entrar()
        Executar("delete from selteza.menus_sistema")
        Clicar(p.AtualizarEstruturaPadrãoDosMenusToolStripMenuItem)
        Assert.Equal("menuMovimentacaoContasPagar", Valor("select name_pai from selteza.menus_sistema where id_sistema = 1 and name = 'menuMovimentacaoContasPagarLancamento'"))
        Assert.Equal("Lançamento a Pagar...", Valor("select texto from selteza.menus_sistema where name = 'menuMovimentacaoContasPagarLancamento'"))
        Clicar(p.PermissãoDeMenusToolStripMenuItem)
        ' GetNodeCount(True) counts nodes at every depth, so it matches the flat row count.
        Assert.Equal(CInt(Valor("select count(*) from selteza.menus_sistema where id_sistema = 1")), Aberto(Of frmCadastroPermissaoMenu)().tvMenus.GetNodeCount(True))
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Testes_abre_a_janela_vazia()
        Dim p = Entrar()
        Clicar(p.TestesToolStripMenuItem)
        Dim f = Aberto(Of frmTeste)()
        Assert.Equal("Testes", f.Text)
        Assert.Empty(f.Controls)
        FecharTudo()
    End Sub
End Class
