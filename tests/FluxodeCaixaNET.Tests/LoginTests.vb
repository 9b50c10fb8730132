Imports FluxodeCaixa.NET

Public Class LoginTests
    <Fact>
    Public Sub Admin_entra_e_ve_mes_empresa_usuario_servidor_versao()
        Dim p = Entrar()
        Assert.NotNull(p)
        ' The open month is expected as the current month, formatted as a two-digit month, a slash
        ' and a four-digit year, so the login must have loaded the period for today's month.
        Assert.Equal(Format(Today, "MM/yyyy"), p.labelMesAbertoValor.Text)
        Assert.Equal("Administrador", p.labelUsername.Text)
        Assert.Equal("127.0.0.1", p.labelHostname.Text)
        Assert.Equal(Application.ProductVersion, p.labelNumeroVersao.Text)
        ' The expected name is read from the empresa row whose id is the program's current company
        ' id, so the label must follow whatever company the login selected rather than a fixed
        ' text.
        Assert.Equal(Valor("select razao_social from empresa where id = @p0", FluxodeCaixa.NET.modLocal.intIdEmpresa), p.labelNomeEmpresa.Text)
        Assert.True(p.MenuManutencao.Available)
        ' The login must leave at least one tracking row whose description begins with 'Entrou'
        ' for user id 1; a count of zero fails the test.
        Assert.True(CInt(Valor("select count(*) from selteza.rastreamento where descricao like 'Entrou%' and id_usuario = 1")) > 0)
        FecharTudo()
        ' A stored version newer part by part (the program's 2.9 against 2.100) is not taken for an older one.
        Dim versao = Valor("select valor from configuracoes where nome = 'sistema.versaoExecutavel'")
        Dim exe = Reflection.Assembly.GetEntryAssembly.GetName.Version
        Dim nova = exe.Major & "." & (exe.Minor + 1) & "0.0.0"
        Executar("update configuracoes set valor = @p0 where nome = 'sistema.versaoExecutavel'", nova)
        Entrar()
        ' After the second login the stored value must still be the newer one, so the program did
        ' not overwrite it as if it were older.
        Assert.Equal(nova, Valor("select valor from configuracoes where nome = 'sistema.versaoExecutavel'"))
        ' Puts back the saved value so later tests log in against the original stored version.
        Executar("update configuracoes set valor = @p0 where nome = 'sistema.versaoExecutavel'", versao)
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Senha_errada_e_recusada_e_o_login_fica()
        Using d As New Dialogos
            ' With a Dialogos passed in, a refused login returns Nothing and d.Ultima holds the
            ' text of the last message shown.
            Assert.Null(Entrar("admin", "errada", d))
            Assert.Equal("Senha incorreta!", d.Ultima)
            ' An unknown login must give its own message, different from the one for a wrong
            ' password.
            Assert.Null(Entrar("ninguem", "x", d))
            Assert.Equal("Usuário não encontrado!", d.Ultima)
        End Using
        ' Both refused attempts must leave the login form open and visible.
        Assert.True(Aberto(Of frmLogin).Visible)
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Manutencao_so_para_admin_com_senha_admin()
        ' With insert ignore, a row that clashes with an existing key is skipped instead of
        ' failing, so a rerun reuses the same user; perfil_menus 0 is the profile under test.
        Executar("insert ignore into selteza.usuarios (nome, login, senha, perfil_menus) values ('Maria', 'maria', 'm1', 0)")
        Dim p = Entrar("maria", "m1")
        Assert.Equal("Maria", p.labelUsername.Text)
        ' A user other than the administrator must not get the maintenance menu.
        Assert.False(p.MenuManutencao.Available)
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Trocar_de_usuario_volta_ao_login_e_grava_a_saida()
        Dim p = Entrar()
        ' Exit records are counted before the switch so the check can demand exactly one more
        ' afterwards.
        Dim saidas = CInt(Valor("select count(*) from selteza.rastreamento where descricao like 'Saiu%'"))
        Clicar(p.TrocarDeUsuárioToolStripMenuItem1)
        ' Switching user must dispose the main form and bring the login form back.
        Assert.True(p.IsDisposed)
        Assert.True(Aberto(Of frmLogin).Visible)
        Assert.Equal(saidas + 1, CInt(Valor("select count(*) from selteza.rastreamento where descricao like 'Saiu%'")))
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Sair_fecha_a_janela_principal_e_as_telas_abertas()
        Dim p = Entrar()
        Clicar(p.ConfiguraçõesToolStripMenuItem)
        ' The viewer and the search window of a screen that was closed leave with it.
        Executar("insert ignore into centro_custo (id, id_string, descricao) values (8601, '8.61.001', 'CC SAIR')")
        Clicar(p.CentroDeCustosToolStripMenuItem)
        Dim cc = Aberto(Of frmCadastroCentroCusto)()
        ' The print viewer and the search window are opened from the screen and then the screen is
        ' closed; those child windows must close with it.
        Clicar(cc.btImprimir)
        Clicar(cc.btPesquisar)
        Clicar(cc.btFechar)
        ' The screen is reopened and a search window is left open, so Sair still has windows to
        ' close.
        Clicar(p.CentroDeCustosToolStripMenuItem)
        Clicar(Aberto(Of frmCadastroCentroCusto).btPesquisar)
        Assert.NotNull(Aberto(Of Apoio.UI.frmPesquisaSimples))
        Clicar(p.SairToolStripMenuItem)
        Assert.True(p.IsDisposed)
        ' No form at all may remain, not even the login form.
        Assert.Empty(Application.OpenForms)
    End Sub

    <Fact>
    Public Sub Trocar_empresa_mostra_a_escolhida()
        Executar("insert ignore into empresa (id, razao_social) values (2, 'Segunda Empresa Ltda')")
        Dim p = Entrar()
        Using d As New Dialogos
            ' The handler runs when frmSelecionarRegional appears: FindString picks the first item
            ' beginning with "002" (or -1, which leaves nothing selected) and the button confirms
            ' the choice.
            d.Ao(Of frmSelecionarRegional)(Sub(f)
                                               f.cbEmpresa.SelectedIndex = f.cbEmpresa.FindString("002")
                                               f.btSelecionar.PerformClick()
                                           End Sub)
            Clicar(p.TrocarEmpresaToolStripMenuItem)
        End Using
        Assert.Equal("Segunda Empresa Ltda", p.labelNomeEmpresa.Text)
        ' The module's company id and the shared company name must both follow the choice, not
        ' only the label.
        Assert.Equal(2, FluxodeCaixa.NET.modLocal.intIdEmpresa)
        Assert.Equal("Segunda Empresa Ltda", classPrincipal.strNomeEmpresa)
        FecharTudo()
    End Sub

    ''' <summary>The program ends (End) here, so the login runs in a child run of this same test.</summary>
    <Fact>
    Public Sub Sem_periodo_aberto_avisa_e_encerra()
        ' In the child run the variable is set, so this branch only logs in; Eco makes the
        ' messages appear in the output the parent reads.
        If Environment.GetEnvironmentVariable("FLUXO_FILHO") = "1" Then
            Using d As New Dialogos With {.Eco = True}
                Entrar("admin", "admin", d)
            End Using
            Return
        End If
        ' Deleting the ano_mes setting leaves the database with no open period for the login to
        ' find.
        Preparar()
        Executar("delete from configuracoes where nome = 'ano_mes'")
        ' Reruns the current test runner under mono on this assembly, limited to this one method,
        ' with standard output redirected so the parent can read it.
        Dim psi As New ProcessStartInfo("mono", """" & Environment.GetCommandLineArgs()(0) & """ """ & GetType(LoginTests).Assembly.Location &
                                        """ -noappdomain -method FluxodeCaixaNET.Tests.LoginTests.Sem_periodo_aberto_avisa_e_encerra") With {
                                        .UseShellExecute = False, .RedirectStandardOutput = True}
        ' The child sees FLUXO_FILHO=1 and takes the login-only branch above.
        psi.EnvironmentVariables("FLUXO_FILHO") = "1"
        Dim saida As String
        Using filho = Process.Start(psi)
            ' All output is read before waiting for exit, so a full output pipe cannot keep the
            ' child blocked while the parent waits.
            saida = filho.StandardOutput.ReadToEnd
            filho.WaitForExit()
        End Using
        ' ano_mes is restored as the current year and month (YYYYMM) before the asserts, so a
        ' failing assert does not leave later tests without a period.
        Executar("insert into configuracoes (nome, valor) values ('ano_mes', date_format(curdate(), '%Y%m'))")
        Assert.Contains("Mensagem: Nenhum período aberto encontrado!", saida)
        ' The runner's closing line must be absent, which shows the process ended during the login
        ' instead of finishing the run.
        Assert.DoesNotContain("Finished:", saida)
    End Sub
End Class
