' Main window of the cash-flow module. On load it closes the login form, resolves the system id
' and applies the user's menu permissions. It then asks for a regional, reads the open accounting
' period and permission ids from the configuration tables into shared globals, and starts an
' update check. A timer polls the status string that the AutoUpdate module writes and reacts once
' it reads S, N or E. The other handlers open child screens owned by this form, which FormClosing
' closes recursively before it logs the exit and closes the database connection.
Imports ADODB
Imports Modulos.classPrincipal
Imports Modulos.classMySQL
Imports Modulos.modPermissaoMenu
Imports Apoio.UI
Imports GemBox.Spreadsheet
Imports Modulos

Public Class frmPrincipal
    ''' <summary>
    ''' Not assigned in this class; Paint draws it in the bottom-left corner, and On Error Resume
    ''' Next there lets the other images still draw if it is Nothing.
    ''' </summary>
    Public logoEmpresa As Image

    Private Sub frmPrincipal_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The poll timer stays off until the startup update check below is set up, so a tick
        ' cannot act on a stale status first.
        If TimerCheckUpdate.Enabled = True Then TimerCheckUpdate.Enabled = False

        'Ativa licença do Gembox (excel)
        Try
            ' Any exception from the license call is ignored, so loading continues either way.
            SpreadsheetInfo.SetLicense(Crypt("GEMBOX-LICENSE-KEY"))
        Catch ex As Exception

        End Try

        ' The login form is closed once the main window loads; the user-switch handler shows it
        ' again.
        frmLogin.Close()

        'Obtém o Id do Sistema a partir da Abreviação cadastrada em fin.sistemas
        intIdSistema = GetIdSistema(strPrefixoTabelas & "_")
        ' A zero id (no system found for the prefix) falls back to system 1, and confMenus filters
        ' permission rows by this id.
        If intIdSistema = 0 Then
            intIdSistema = 1
        End If

        labelNumeroVersao.Text = Application.ProductVersion
        labelHostname.Text = mySqlHostName
        labelUsername.Text = usuario.nome

        ' Permissions are applied only for a positive menu profile; with 0 every menu keeps its
        ' designer state.
        If usuario.perfil_menus > 0 Then
            confMenus()
        End If

        ' The regional choice is modal, so the queries below run only after that dialog closes.
        frmSelecionarRegional.ShowDialog(Me)

        ' The form stays disabled while the wait screen is up, and is re-enabled further down once
        ' the settings are loaded.
        Me.Enabled = False

        Dim TelaEspera As New frmAguarde
        TelaEspera.Show(Me)


        Dim strSql As String
        Dim objRs As New Recordset


        'Seleciona o periodo em aberto (ano_mes)
        strSql = "select nome,valor from " & strBD_Contab & ".`configuracoes` where nome='ano_mes'"
        ' The open period must exist: a failed query or zero rows shows a message and End stops
        ' the whole application, so nothing below runs without a period.
        If (Consultar(strSql, objRs, True)) Then
            If objRs.RecordCount > 0 Then
                labelMesAbertoValor.Text = objRs.Fields("valor").Value
            Else
                MsgBox("Nenhum período aberto encontrado!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Atenção")
                End
            End If
        Else
            MsgBox("Erro ao consultar configurações.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Erro")
            End
        End If
        objRs.Close()

        strSql = "select * from configuracoes"
        If (Consultar(strSql, objRs, True)) Then
            Do While Not objRs.EOF
                ' Only these two permission ids are taken from the table; other rows are skipped,
                ' and if a name repeats, the last row read wins.
                If objRs.Fields("nome").Value = "id_permissao_usuario_consulta" Then
                    IdConsulta = objRs.Fields("valor").Value
                ElseIf objRs.Fields("nome").Value = "id_permissao_usuario_ADM" Then
                    IdADM = objRs.Fields("valor").Value
                End If
                objRs.MoveNext()
            Loop
        End If
        objRs.Close()

        ' The stored period is read as year then month, e.g. '202403': intAnoMesAberto gets 202403
        ' and the label becomes '03/2024'.
        Dim tmpAtual As String = labelMesAbertoValor.Text
        intAnoMesAberto = tmpAtual
        tmpAtual = Microsoft.VisualBasic.Right(tmpAtual, 2) & "/" & Microsoft.VisualBasic.Left(tmpAtual, 4)
        labelMesAbertoValor.Text = tmpAtual

        ' The first-of-month text is converted to a Date by the current culture, read as
        ' day/month/year under such a culture. '01/03/2024' gives 1 March, and adding a month then
        ' subtracting a day gives 31 March 2024, the last day of the open period.
        DataInicialAberto = "01/" & tmpAtual
        DataFinalAberto = DataInicialAberto.AddMonths(1).AddDays(-1)

        Dim blnUsuarioNaoADM As Boolean = True

        ' The maintenance menu stays only for the login 'admin' whose password equals senha_admin;
        ' everyone else loses it entirely, hidden as well as disabled.
        If Not (usuario.login = "admin" And usuario.senha = senha_admin) Then
            MenuManutencao.Enabled = False
            MenuManutencao.Visible = False
        Else
            blnUsuarioNaoADM = False
        End If

        TelaEspera.Close()

        ' When a launcher started the program, the manual update check is removed; the automatic
        ' startup check below is skipped in that case too.
        If launchedByLauncher Then
            VerificarAtualizaçõesToolStripMenuItem.Enabled = False
            VerificarAtualizaçõesToolStripMenuItem.Visible = False
        End If

        'Atribuições para Lançamentos de Pagamento menu Arquivos e Documentos
        strBD_Fornecedor = strBD_Almox

        'Esta atribuição permite utilizar o DatasetCombo do almoxarifado no sistema de integração sem mudar o código do menu de Arquivos e Documentos
        'Obs.: Esta atribuição foi feita por causa de nome diferente de banco de dados. 

        GravaRastreamento("Entrou no Modulo Fluxo de Caixa.")

        ' Only the exact config value 'S' turns on the single chart of accounts; any other or
        ' missing value leaves it False.
        blnPlanoUnico = IIf(GetConfig("ctb.plano_contas.unico") = "S", True, False)

        Me.Enabled = True

        Apoio.UI.modLocal.strNomeSistema = nomeSistema

        atualizaBancoDeDados(Me)

        'Inicia o Auto Update
        If Not System.Diagnostics.Debugger.IsAttached And Not launchedByLauncher Then
            AutoUpdate.modPrincipal.strAssemblyName = LCase(System.Reflection.Assembly.GetEntryAssembly().GetName().Name)
            AutoUpdate.modPrincipal.strNomeSistema = nomeSistema
            AutoUpdate.modPrincipal.intIdEmpresa = modLocal.intIdEmpresa
            AutoUpdate.modPrincipal.intIdUsuario = usuario.id

            ' Clearing the status first makes the timer read '' and keep polling until the check
            ' writes S, N or E.
            AutoUpdate.modUpdate.strAtualizacaoDisponivel = ""

            TimerCheckUpdate.Enabled = True
            ' Marks this as the startup check, so TimerCheckUpdate_Tick stays silent for N and E
            ' results and reacts only when an update exists.
            AutoUpdate.modUpdate.bolVerificacaoInicial = True

            AutoUpdate.modUpdate.IniciaVerificacao("S")
        End If

        '-- Configurações do Sistema que variam entre bancos de dados (aqui é feita a atualização)
        Dim strVersaoExecutavel As String = My.Application.Info.Version.ToString
        Dim strVersaoBanco As Object = GetConfig("sistema.versaoExecutavel", "0.0.0.0")
        ' Runs only when the executable is newer than the version stored in the database, part by
        ' part as numbers (1.10 is newer than 1.9). The stored value is raised first, so the menu
        ' structure is rewritten once per new executable version.
        If New Version(strVersaoExecutavel) > New Version(strVersaoBanco) Then
            TelaEspera = New frmAguarde("Atualizando estrutura padrão dos menus do sistema...")
            TelaEspera.Show(Me)

            SetConfig("sistema.versaoExecutavel", "String", strVersaoExecutavel, "0.0.0.0")

            GravaMenusSistema(menuPrincipal, False)

            TelaEspera.Close()
        End If

    End Sub

    ''' <summary>
    ''' Reads the permission rows for this system and the user's menu profile in id_detalhe order
    ''' and applies each row's habilitado flag by menu name; if a name appears twice, the later
    ''' row's flag is the one that remains. Two toolbar buttons that duplicate menu entries are also
    ''' hidden here, because the menu walk reaches only menu items.
    ''' </summary>
    Private Sub confMenus()

        Dim strSql As String = ""
        Dim objRs As New Recordset

        strSql = "SELECT * "
        strSql = strSql & "FROM `selteza`.`permissao_menu_det` "
        strSql = strSql & "WHERE `id_sistema` = " & intIdSistema & " "
        strSql = strSql & "AND `id_permissao` = " & usuario.perfil_menus & " "
        strSql = strSql & "ORDER BY `id_detalhe` "

        If (Consultar(strSql, objRs, True)) Then
            Do While Not objRs.EOF

                ' habilitado 0 hides the button; a nonzero value leaves it as it is, so this
                ' method never shows a button again.
                If objRs("name").Value = "menuMovimentacaoContasPagarLancamento" And objRs("habilitado").Value = 0 Then
                    btLanctoPagar.Visible = False
                End If

                If objRs("name").Value = "LançamentoToolStripMenuItem" And objRs("habilitado").Value = 0 Then
                    btLanctoReceber.Visible = False
                End If

                ' habilitado is converted to Boolean: 0 gives False, any other number gives True.
                setMenuEnabled(menuPrincipal, objRs("name").Value, objRs("habilitado").Value)
                objRs.MoveNext()

            Loop
        End If
        objRs.Close()

    End Sub
    ''' <summary>
    ''' Matches every item with the given name, at top level and through all nested drop-downs, and
    ''' sets Enabled and Visible together so a denied option disappears instead of showing greyed
    ''' out. The walk does not stop at the first match, so each call visits the whole menu tree.
    ''' </summary>
    Public Sub setMenuEnabled(ByRef pMenu As MenuStripEx, pMenuOptionName As String, pEnabled As Boolean)
        For Each item As ToolStripMenuItem In pMenu.Items
            If item.Name = pMenuOptionName Then
                item.Enabled = pEnabled
                item.Visible = pEnabled
            End If
            setChildNodes(item, pMenuOptionName, pEnabled)
        Next
    End Sub

    ''' <summary>
    ''' Late-bound over Object because a drop-down can hold separators as well as menu items.
    ''' </summary>
    Private Sub setChildNodes(pDropDownItem As ToolStripDropDownItem, pMenuOptionName As String, pEnabled As Boolean)
        For Each nextItem As Object In pDropDownItem.DropDownItems
            ' Separators can be hidden by name but have no drop-down of their own, so the
            ' recursion skips them.
            If TypeOf nextItem Is ToolStripSeparator Then
                If nextItem.Name = pMenuOptionName Then
                    nextItem.Enabled = pEnabled
                    nextItem.Visible = pEnabled
                End If
            Else
                If nextItem.Name = pMenuOptionName Then
                    nextItem.Enabled = pEnabled
                    nextItem.Visible = pEnabled
                End If
                ' Every other child is passed back in as a drop-down item, going one level deeper
                ' per call until an item has no children.
                setChildNodes(nextItem, pMenuOptionName, pEnabled)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Polls the status string the AutoUpdate module writes: 'S' update available, 'N' none, 'E'
    ''' check failed. Any other value, such as the '' set before a check starts, matches no case and
    ''' leaves the timer on for another tick.
    ''' </summary>
    Private Sub TimerCheckUpdate_Tick(sender As Object, e As EventArgs) Handles TimerCheckUpdate.Tick
        Select Case AutoUpdate.modUpdate.strAtualizacaoDisponivel
            Case "S"
                ' Each result stops the timer, so a check is handled only once.
                TimerCheckUpdate.Enabled = False

                ' The two logins named here, compared in lower case, may decline; every other user
                ' is only informed, and the update starts right after OK.
                If LCase(usuario.login) = "admin" Or LCase(usuario.login) = "selteza" Then
                    If MsgBox("Existem atualizações disponíveis!" & vbNewLine & vbNewLine & _
                              "Deseja atualizar agora?", MsgBoxStyle.Question + vbYesNo) = vbYes Then
                        Dim frmUpdate As New AutoUpdate.frmAtualizacaoAutomatica
                        frmUpdate.Show(Me)
                        frmUpdate.ExecutarAtualizacao()
                    End If
                Else
                    MsgBox("Existem atualizações disponíveis!" & vbNewLine & vbNewLine & _
                           "Clique no botão OK para iniciar o processo de atualização. Assim que o processo for concluído, o sistema reiniciará automaticamente.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Atualização Automática")

                    Dim frmUpdate As New AutoUpdate.frmAtualizacaoAutomatica
                    frmUpdate.Show(Me)
                    frmUpdate.ExecutarAtualizacao()
                End If


                ' The background check thread is aborted afterwards; any exception from Abort is
                ' ignored.
                Try
                    AutoUpdate.modUpdate.threadAutoUpdate.Abort()
                Catch ex As Exception
                End Try

            Case "N"
                TimerCheckUpdate.Enabled = False
                ' N and E produce messages only for a manual check, because the startup check set
                ' bolVerificacaoInicial to True.
                If AutoUpdate.modUpdate.bolVerificacaoInicial = False Then
                    MsgBox("O sistema já está atualizado!", MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
                End If

            Case "E"
                TimerCheckUpdate.Enabled = False
                If AutoUpdate.modUpdate.bolVerificacaoInicial = False Then
                    ' The module's error text is appended only when it is not empty.
                    If AutoUpdate.modUpdate.strMensagemErro = "" Then
                        MsgBox("Ocorreu um erro ao verificar se existem atualizações disponíveis!", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Atualização Automática")
                    Else
                        MsgBox("Ocorreu um erro ao verificar se existem atualizações disponíveis!" & vbNewLine & vbNewLine & AutoUpdate.modUpdate.strMensagemErro, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Atualização Automática")
                    End If
                End If
        End Select
    End Sub

    Private Sub GerarUpdatedatToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GerarUpdatedatToolStripMenuItem.Click
        AutoUpdate.modUpdate.MontaUpdateDat("update.dat;version.dat", "")
    End Sub

    ''' <summary>
    ''' Same setup as the startup check, but with bolVerificacaoInicial False the tick also reports
    ''' 'already up to date' and errors; the check is requested for the system update type.
    ''' </summary>
    Private Sub VerificarAtualizaçõesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerificarAtualizaçõesToolStripMenuItem.Click
        AutoUpdate.modPrincipal.strAssemblyName = System.Reflection.Assembly.GetEntryAssembly().GetName().Name
        AutoUpdate.modPrincipal.strNomeSistema = nomeSistema
        AutoUpdate.modPrincipal.intIdEmpresa = modLocal.intIdEmpresa
        AutoUpdate.modPrincipal.intIdUsuario = usuario.id

        AutoUpdate.modUpdate.strAtualizacaoDisponivel = ""

        TimerCheckUpdate.Enabled = True
        AutoUpdate.modUpdate.bolVerificacaoInicial = False

        AutoUpdate.modUpdate.IniciaVerificacao("S", AutoUpdate.modPrincipal.TipoUpdate.Sistema)
    End Sub

    Private Sub TrocarDeUsuárioToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles TrocarDeUsuárioToolStripMenuItem1.Click

        ' The connection is dropped before the login form is shown, and closing this window then
        ' runs FormClosing, which closes the screens it owns.
        classMySQL.Desconectar()

        frmLogin.Show()

        Me.Close()

    End Sub

    Private Sub UsuáriosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UsuáriosToolStripMenuItem.Click
        Dim frmNew As New frmCadastroUsuarios
        frmNew.Show(Me)
    End Sub

    Private Sub PermissãoDeMenusToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PermissãoDeMenusToolStripMenuItem.Click
        ' The permissions screen receives the live main menu strip.
        Dim frmNew As New frmCadastroPermissaoMenu(menuPrincipal)
        frmNew.Show(Me)
    End Sub

    Private Sub SairToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SairToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub ConfiguraçõesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfiguraçõesToolStripMenuItem.Click
        Dim frmNew As New frmConfiguracoes
        frmNew.Show(Me)
    End Sub

    Private Sub TrocarEmpresaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TrocarEmpresaToolStripMenuItem.Click
        ' Only the regional dialog is shown again; the period labels and menu permissions read at
        ' load are not refreshed here.
        frmSelecionarRegional.ShowDialog(Me)
    End Sub

    Private Sub frmPrincipal_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ' With On Error Resume Next a failed draw, such as logoEmpresa being Nothing, skips to the
        ' next image instead of raising during painting.
        On Error Resume Next

        ' The first image sits 10 px from the right and 32 px from the bottom (10 margin plus 22).
        ' With an 800x600 client and a 100x50 image it lands at x 690, y 518.
        e.Graphics.DrawImage(My.Resources.drarorix_logo, Me.ClientSize.Width - My.Resources.drarorix_logo.Width - 10, Me.ClientSize.Height - My.Resources.drarorix_logo.Height - 10 - 22, My.Resources.drarorix_logo.Width, My.Resources.drarorix_logo.Height)
        ' The company logo goes bottom-left, 10 px from the left edge and 10 px above the status
        ' strip.
        e.Graphics.DrawImage(logoEmpresa, 10, Me.ClientSize.Height - logoEmpresa.Height - 10 - Me.StatusStrip1.Height, logoEmpresa.Width, logoEmpresa.Height)

        ' Integer division centres the third image: an 800x600 client and a 200x100 image give x
        ' 300, y 250.
        e.Graphics.DrawImage(My.Resources.logo_financeiro_fw, Me.ClientSize.Width \ 2 - My.Resources.logo_financeiro_fw.Width \ 2, Me.ClientSize.Height \ 2 - My.Resources.logo_financeiro_fw.Height \ 2, My.Resources.logo_financeiro_fw.Width, My.Resources.logo_financeiro_fw.Height)
    End Sub

    Private Sub frmPrincipal_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ' A full repaint on every resize keeps the corner and centred images in place; otherwise
        ' only newly exposed areas would be painted and old copies would stay visible.
        Me.Refresh()
    End Sub

    Private Sub TestesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TestesToolStripMenuItem.Click
        Dim frmNew As New frmTeste
        frmNew.Show(Me)
    End Sub

    Private Sub ConfigurarConexãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfigurarConexãoToolStripMenuItem.Click
        Dim frmNew As New frmMySqlConfig
        frmNew.Show(Me)
    End Sub

    Private Sub CriarBackupToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CriarBackupToolStripMenuItem.Click
        Dim frmNew As New frmMySqlBackUp
        frmNew.Show(Me)
    End Sub

    Private Sub RestaurarBackupToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RestaurarBackupToolStripMenuItem.Click
        Dim frmNew As New frmMySqlRestore
        frmNew.Show(Me)
    End Sub

    Private Sub CentroDeCustosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CentroDeCustosToolStripMenuItem.Click
        Dim frmNew As New frmCadastroCentroCusto
        frmNew.Show(Me)
    End Sub

    ''' <summary>
    ''' Each click opens a new, independent instance owned by this form, so several copies can be
    ''' open at once; FecharTelas closes them with the main window.
    ''' </summary>
    Private Sub menuMovimentacaoContasPagarLancamento_Click(sender As Object, e As EventArgs) Handles menuMovimentacaoContasPagarLancamento.Click
        Dim frmNew As New frmLanctoPagar
        frmNew.Show(Me)
    End Sub

    Private Sub menuMovimentacaoContasPagarLancamentoSimplificado_Click(sender As Object, e As EventArgs) Handles menuMovimentacaoContasPagarLancamentoSimplificado.Click
        Dim frmNew As New frmLanctoPagarSimples
        frmNew.Show(Me)
    End Sub

    ''' <summary>
    ''' This toolbar button opens the same screen as menuMovimentacaoContasPagarLancamento, and
    ''' confMenus hides it whenever that menu item is denied.
    ''' </summary>
    Private Sub btLanctoPagar_Click(sender As Object, e As EventArgs) Handles btLanctoPagar.Click
        Dim frmNew As New frmLanctoPagar
        frmNew.Show(Me)
    End Sub

    Private Sub AtualizarEstruturaPadrãoDosMenusToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AtualizarEstruturaPadrãoDosMenusToolStripMenuItem.Click
        Dim TelaEspera As New frmAguarde("Atualizando estrutura padrão dos menus do sistema...")
        TelaEspera.Show(Me)
        ' This manual run passes True, where the version-triggered run at load passes False.
        GravaMenusSistema(menuPrincipal, True)
        TelaEspera.Close()
    End Sub

    Private Sub RecebimentoSimplificadoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RecebimentoSimplificadoToolStripMenuItem.Click
        Dim frmNew As New frmLanctoReceberSimples
        frmNew.Show(Me)
    End Sub

    ''' <summary>
    ''' confMenus uses this menu item's name to decide whether btLanctoReceber is hidden.
    ''' </summary>
    Private Sub LançamentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LançamentoToolStripMenuItem.Click
        Dim frmNew As New frmLanctoReceber
        frmNew.Show(Me)
    End Sub

    Private Sub btLanctoReceber_Click(sender As Object, e As EventArgs) Handles btLanctoReceber.Click
        Dim frmNew As New frmLanctoReceber
        frmNew.Show(Me)
    End Sub

    Private Sub MovimentaçãoSaidasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MovimentaçãoSaidasToolStripMenuItem.Click
        Dim frmNew As New frmListCCPagas
        frmNew.Show(Me)
    End Sub

    Private Sub APagarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles APagarToolStripMenuItem.Click
        Dim frmNew As New frmListCCPagar
        frmNew.Show(Me)
    End Sub

    Private Sub AReceberToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AReceberToolStripMenuItem.Click
        Dim frmNew As New frmListCCReceber
        frmNew.Show(Me)
    End Sub

    Private Sub MovimentaçãoEntradasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MovimentaçãoEntradasToolStripMenuItem.Click
        Dim frmNew As New frmListCCRecebidas
        frmNew.Show(Me)
    End Sub

    Private Sub ContaCorrenteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ContaCorrenteToolStripMenuItem.Click
        Dim frmNew As New frmCadastroContaCorrente
        frmNew.Show(Me)
    End Sub

    Private Sub frmPrincipal_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The screens shown with Show(Me), and the windows they show in turn, close with the main window (Mono leaves them open otherwise).
        FecharTelas(Me)
        GravaRastreamento("Saiu do Modulo Fluxo de Caixa.")
        ' The exit is written to the tracking log before the connection is closed, and the close
        ' runs only when ADO reports the connection open.
        If dbConnection.State = ObjectStateEnum.adStateOpen Then
            dbConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Depth-first: the forms owned by each owned form close before it does, so nested screens
    ''' close from the deepest level up.
    ''' </summary>
    Private Sub FecharTelas(frmDona As Form)
        For Each frm As Form In frmDona.OwnedForms
            FecharTelas(frm)
            frm.Close()
        Next
    End Sub

    ''' <summary>
    ''' Like the screens above, each report or reconciliation screen below is a new instance per
    ''' click, owned by this form and closed with it.
    ''' </summary>
    Private Sub ConciliaçãoBancariaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConciliaçãoBancariaToolStripMenuItem.Click
        Dim frmNew As New FrmConciliacaoFinac
        frmNew.Show(Me)
    End Sub

    Private Sub PagamentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PagamentoToolStripMenuItem.Click
        Dim frmNew As New frmPagamento
        frmNew.Show(Me)
    End Sub

    Private Sub RecebimentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RecebimentoToolStripMenuItem.Click
        Dim frmNew As New frmRecebimento
        frmNew.Show(Me)
    End Sub

    Private Sub FluxoCaixaPeríodoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FluxoCaixaPeríodoToolStripMenuItem.Click
        Dim frmNew As New frmListFluxoCaixaRealizado
        frmNew.Show(Me)
    End Sub

    Private Sub RazãoLançamentosPBancoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RazãoLançamentosPBancoToolStripMenuItem.Click
        Dim frmNew As New FrmListRazaoBanco
        frmNew.Show(Me)
    End Sub

    Private Sub ComparativoOrçadoXRealizadoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ComparativoOrçadoXRealizadoToolStripMenuItem.Click
        Dim frmNew As New frmListOrcamentoEfetivo
        frmNew.Show(Me)
    End Sub

    Private Sub ListagemDeOrçamentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ListagemDeOrçamentoToolStripMenuItem.Click
        Dim frmNew As New frmListPrevisaoOrcamentoPagto
        frmNew.Show(Me)
    End Sub

    Private Sub ListagemDeOrçamentoCentroDeCustoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ListagemDeOrçamentoCentroDeCustoToolStripMenuItem.Click
        Dim frmNew As New frmListOrcamentosSintetico
        frmNew.Show(Me)
    End Sub

    Private Sub FluxoPrevisãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FluxoPrevisãoToolStripMenuItem.Click
        Dim frmNew As New frmListFluxoCaixaOrcado
        frmNew.Show(Me)
    End Sub

    Private Sub FluxoDeCaixaRealizadoPDiaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FluxoDeCaixaRealizadoPDiaToolStripMenuItem.Click
        Dim frmNew As New frmListFluxoCaixaRealizadoDia
        frmNew.Show(Me)
    End Sub

    Private Sub FluxoPrevisãoPDiaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FluxoPrevisãoPDiaToolStripMenuItem.Click
        Dim frmNew As New frmListFluxoOrcadoDia
        frmNew.Show(Me)
    End Sub

    Private Sub CompPrevistoXRealizadoPDiaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CompPrevistoXRealizadoPDiaToolStripMenuItem.Click
        Dim frmNew As New frmListOrcamentoEfetivoDia
        frmNew.Show(Me)
    End Sub
End Class
