<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrincipal
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrincipal))
        Me.menuPrincipal = New Apoio.UI.MenuStripEx()
        Me.CadastrosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CentroDeCustosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContaCorrenteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.UsuáriosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PermissãoDeMenusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.SairToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuMovimentacao = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuMovimentacaoContasPagar = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuMovimentacaoContasPagarLancamento = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuMovimentacaoContasPagarLancamentoSimplificado = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.PagamentoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ContasÀReceberToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LançamentoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RecebimentoSimplificadoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.RecebimentoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConciliaçãoBancariaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelatóriosToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConciliaçãoBancariaToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RazãoLançamentosPBancoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CentroDeCustoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.APagarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AReceberToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.MovimentaçãoSaidasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MovimentaçãoEntradasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OrçamentoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComparativoOrçadoXRealizadoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListagemDeOrçamentoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListagemDeOrçamentoCentroDeCustoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.FluxoPrevisãoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FluxoPrevisãoPDiaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.FluxoCaixaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FluxoCaixaPeríodoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FluxoDeCaixaRealizadoPDiaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FerramentasToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfiguraçõesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TrocarDeUsuárioToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TrocarEmpresaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BancoDeDadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfigurarConexãoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.CriarBackupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RestaurarBackupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FerramentasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerificarAtualizaçõesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuManutencao = New System.Windows.Forms.ToolStripMenuItem()
        Me.GerarUpdatedatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConversãoContabwToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TestesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AtualizarEstruturaPadrãoDosMenusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btLanctoPagar = New System.Windows.Forms.ToolStripButton()
        Me.btLanctoReceber = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.TimerCheckUpdate = New System.Windows.Forms.Timer(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.labelHost = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labelHostname = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labelSeparador1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labelUsuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labelUsername = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labelSeparador2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labelEmpresa = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labelNomeEmpresa = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labelSeparador3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labelMesAberto = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labelMesAbertoValor = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labelSeparador5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labelVersao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labelNumeroVersao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.CompPrevistoXRealizadoPDiaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuPrincipal.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'menuPrincipal
        '
        Me.menuPrincipal.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CadastrosToolStripMenuItem, Me.menuMovimentacao, Me.ConciliaçãoBancariaToolStripMenuItem, Me.RelatóriosToolStripMenuItem1, Me.FerramentasToolStripMenuItem1, Me.FerramentasToolStripMenuItem, Me.MenuManutencao})
        Me.menuPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.menuPrincipal.Name = "menuPrincipal"
        Me.menuPrincipal.Padding = New System.Windows.Forms.Padding(7, 2, 0, 2)
        Me.menuPrincipal.Size = New System.Drawing.Size(1074, 24)
        Me.menuPrincipal.TabIndex = 0
        Me.menuPrincipal.Text = "MenuStrip1"
        '
        'CadastrosToolStripMenuItem
        '
        Me.CadastrosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CentroDeCustosToolStripMenuItem, Me.ContaCorrenteToolStripMenuItem, Me.ToolStripSeparator3, Me.UsuáriosToolStripMenuItem, Me.PermissãoDeMenusToolStripMenuItem, Me.ToolStripSeparator1, Me.SairToolStripMenuItem})
        Me.CadastrosToolStripMenuItem.Name = "CadastrosToolStripMenuItem"
        Me.CadastrosToolStripMenuItem.Size = New System.Drawing.Size(71, 20)
        Me.CadastrosToolStripMenuItem.Text = "C&adastros"
        '
        'CentroDeCustosToolStripMenuItem
        '
        Me.CentroDeCustosToolStripMenuItem.Name = "CentroDeCustosToolStripMenuItem"
        Me.CentroDeCustosToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.CentroDeCustosToolStripMenuItem.Text = "C&entro de Custos..."
        '
        'ContaCorrenteToolStripMenuItem
        '
        Me.ContaCorrenteToolStripMenuItem.Name = "ContaCorrenteToolStripMenuItem"
        Me.ContaCorrenteToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.ContaCorrenteToolStripMenuItem.Text = "Co&nta Corrente..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(189, 6)
        '
        'UsuáriosToolStripMenuItem
        '
        Me.UsuáriosToolStripMenuItem.Name = "UsuáriosToolStripMenuItem"
        Me.UsuáriosToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.UsuáriosToolStripMenuItem.Text = "&Usuários..."
        '
        'PermissãoDeMenusToolStripMenuItem
        '
        Me.PermissãoDeMenusToolStripMenuItem.Name = "PermissãoDeMenusToolStripMenuItem"
        Me.PermissãoDeMenusToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.PermissãoDeMenusToolStripMenuItem.Text = "&Permissão de Menus..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(189, 6)
        '
        'SairToolStripMenuItem
        '
        Me.SairToolStripMenuItem.Name = "SairToolStripMenuItem"
        Me.SairToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.SairToolStripMenuItem.Text = "Sai&r"
        '
        'menuMovimentacao
        '
        Me.menuMovimentacao.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuMovimentacaoContasPagar, Me.ToolStripSeparator4, Me.ContasÀReceberToolStripMenuItem})
        Me.menuMovimentacao.Name = "menuMovimentacao"
        Me.menuMovimentacao.Size = New System.Drawing.Size(99, 20)
        Me.menuMovimentacao.Text = "&Movimentação"
        '
        'menuMovimentacaoContasPagar
        '
        Me.menuMovimentacaoContasPagar.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuMovimentacaoContasPagarLancamento, Me.menuMovimentacaoContasPagarLancamentoSimplificado, Me.ToolStripSeparator9, Me.PagamentoToolStripMenuItem})
        Me.menuMovimentacaoContasPagar.Name = "menuMovimentacaoContasPagar"
        Me.menuMovimentacaoContasPagar.Size = New System.Drawing.Size(174, 22)
        Me.menuMovimentacaoContasPagar.Text = "Contas a Pagar..."
        '
        'menuMovimentacaoContasPagarLancamento
        '
        Me.menuMovimentacaoContasPagarLancamento.Name = "menuMovimentacaoContasPagarLancamento"
        Me.menuMovimentacaoContasPagarLancamento.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.menuMovimentacaoContasPagarLancamento.Size = New System.Drawing.Size(287, 22)
        Me.menuMovimentacaoContasPagarLancamento.Text = "Lançamento a Pagar..."
        '
        'menuMovimentacaoContasPagarLancamentoSimplificado
        '
        Me.menuMovimentacaoContasPagarLancamentoSimplificado.AccessibleDescription = "Pagamento Simples"
        Me.menuMovimentacaoContasPagarLancamentoSimplificado.Name = "menuMovimentacaoContasPagarLancamentoSimplificado"
        Me.menuMovimentacaoContasPagarLancamentoSimplificado.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.menuMovimentacaoContasPagarLancamentoSimplificado.Size = New System.Drawing.Size(287, 22)
        Me.menuMovimentacaoContasPagarLancamentoSimplificado.Text = "Lançamento a Pagar (Simplificado)..."
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(284, 6)
        '
        'PagamentoToolStripMenuItem
        '
        Me.PagamentoToolStripMenuItem.Name = "PagamentoToolStripMenuItem"
        Me.PagamentoToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.PagamentoToolStripMenuItem.Size = New System.Drawing.Size(287, 22)
        Me.PagamentoToolStripMenuItem.Text = "Pagamento..."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(171, 6)
        '
        'ContasÀReceberToolStripMenuItem
        '
        Me.ContasÀReceberToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LançamentoToolStripMenuItem, Me.RecebimentoSimplificadoToolStripMenuItem, Me.ToolStripSeparator10, Me.RecebimentoToolStripMenuItem})
        Me.ContasÀReceberToolStripMenuItem.Name = "ContasÀReceberToolStripMenuItem"
        Me.ContasÀReceberToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.ContasÀReceberToolStripMenuItem.Text = "Contas a Receber..."
        '
        'LançamentoToolStripMenuItem
        '
        Me.LançamentoToolStripMenuItem.Name = "LançamentoToolStripMenuItem"
        Me.LançamentoToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.LançamentoToolStripMenuItem.Size = New System.Drawing.Size(299, 22)
        Me.LançamentoToolStripMenuItem.Text = "Lançamento a Receber..."
        '
        'RecebimentoSimplificadoToolStripMenuItem
        '
        Me.RecebimentoSimplificadoToolStripMenuItem.AccessibleDescription = "Recebimento Simples"
        Me.RecebimentoSimplificadoToolStripMenuItem.Name = "RecebimentoSimplificadoToolStripMenuItem"
        Me.RecebimentoSimplificadoToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.RecebimentoSimplificadoToolStripMenuItem.Size = New System.Drawing.Size(299, 22)
        Me.RecebimentoSimplificadoToolStripMenuItem.Text = "Lançamento a Receber (Simplificado)..."
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(296, 6)
        '
        'RecebimentoToolStripMenuItem
        '
        Me.RecebimentoToolStripMenuItem.Name = "RecebimentoToolStripMenuItem"
        Me.RecebimentoToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.RecebimentoToolStripMenuItem.Size = New System.Drawing.Size(299, 22)
        Me.RecebimentoToolStripMenuItem.Text = "Recebimento..."
        '
        'ConciliaçãoBancariaToolStripMenuItem
        '
        Me.ConciliaçãoBancariaToolStripMenuItem.Name = "ConciliaçãoBancariaToolStripMenuItem"
        Me.ConciliaçãoBancariaToolStripMenuItem.Size = New System.Drawing.Size(129, 20)
        Me.ConciliaçãoBancariaToolStripMenuItem.Text = "Conciliação Bancária"
        '
        'RelatóriosToolStripMenuItem1
        '
        Me.RelatóriosToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConciliaçãoBancariaToolStripMenuItem1, Me.CentroDeCustoToolStripMenuItem, Me.OrçamentoToolStripMenuItem, Me.ToolStripSeparator5, Me.FluxoCaixaToolStripMenuItem})
        Me.RelatóriosToolStripMenuItem1.Name = "RelatóriosToolStripMenuItem1"
        Me.RelatóriosToolStripMenuItem1.Size = New System.Drawing.Size(71, 20)
        Me.RelatóriosToolStripMenuItem1.Text = "&Relatórios"
        '
        'ConciliaçãoBancariaToolStripMenuItem1
        '
        Me.ConciliaçãoBancariaToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RazãoLançamentosPBancoToolStripMenuItem})
        Me.ConciliaçãoBancariaToolStripMenuItem1.Name = "ConciliaçãoBancariaToolStripMenuItem1"
        Me.ConciliaçãoBancariaToolStripMenuItem1.Size = New System.Drawing.Size(184, 22)
        Me.ConciliaçãoBancariaToolStripMenuItem1.Text = "Conciliação Bancária"
        '
        'RazãoLançamentosPBancoToolStripMenuItem
        '
        Me.RazãoLançamentosPBancoToolStripMenuItem.Name = "RazãoLançamentosPBancoToolStripMenuItem"
        Me.RazãoLançamentosPBancoToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.RazãoLançamentosPBancoToolStripMenuItem.Text = "Razão Lançamentos p/ Banco"
        '
        'CentroDeCustoToolStripMenuItem
        '
        Me.CentroDeCustoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.APagarToolStripMenuItem, Me.AReceberToolStripMenuItem, Me.ToolStripSeparator18, Me.MovimentaçãoSaidasToolStripMenuItem, Me.MovimentaçãoEntradasToolStripMenuItem})
        Me.CentroDeCustoToolStripMenuItem.Name = "CentroDeCustoToolStripMenuItem"
        Me.CentroDeCustoToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.CentroDeCustoToolStripMenuItem.Text = "Centro de Custo"
        '
        'APagarToolStripMenuItem
        '
        Me.APagarToolStripMenuItem.Name = "APagarToolStripMenuItem"
        Me.APagarToolStripMenuItem.Size = New System.Drawing.Size(127, 22)
        Me.APagarToolStripMenuItem.Text = "A Pagar"
        '
        'AReceberToolStripMenuItem
        '
        Me.AReceberToolStripMenuItem.Name = "AReceberToolStripMenuItem"
        Me.AReceberToolStripMenuItem.Size = New System.Drawing.Size(127, 22)
        Me.AReceberToolStripMenuItem.Text = "A Receber"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(124, 6)
        '
        'MovimentaçãoSaidasToolStripMenuItem
        '
        Me.MovimentaçãoSaidasToolStripMenuItem.Name = "MovimentaçãoSaidasToolStripMenuItem"
        Me.MovimentaçãoSaidasToolStripMenuItem.Size = New System.Drawing.Size(127, 22)
        Me.MovimentaçãoSaidasToolStripMenuItem.Text = "Pagas"
        '
        'MovimentaçãoEntradasToolStripMenuItem
        '
        Me.MovimentaçãoEntradasToolStripMenuItem.Name = "MovimentaçãoEntradasToolStripMenuItem"
        Me.MovimentaçãoEntradasToolStripMenuItem.Size = New System.Drawing.Size(127, 22)
        Me.MovimentaçãoEntradasToolStripMenuItem.Text = "Recebidas"
        '
        'OrçamentoToolStripMenuItem
        '
        Me.OrçamentoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ComparativoOrçadoXRealizadoToolStripMenuItem, Me.CompPrevistoXRealizadoPDiaToolStripMenuItem, Me.ListagemDeOrçamentoToolStripMenuItem, Me.ListagemDeOrçamentoCentroDeCustoToolStripMenuItem, Me.ToolStripSeparator7, Me.FluxoPrevisãoToolStripMenuItem, Me.FluxoPrevisãoPDiaToolStripMenuItem})
        Me.OrçamentoToolStripMenuItem.Name = "OrçamentoToolStripMenuItem"
        Me.OrçamentoToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.OrçamentoToolStripMenuItem.Text = "Previsão"
        '
        'ComparativoOrçadoXRealizadoToolStripMenuItem
        '
        Me.ComparativoOrçadoXRealizadoToolStripMenuItem.Name = "ComparativoOrçadoXRealizadoToolStripMenuItem"
        Me.ComparativoOrçadoXRealizadoToolStripMenuItem.Size = New System.Drawing.Size(295, 22)
        Me.ComparativoOrçadoXRealizadoToolStripMenuItem.Text = "Comparativo - Previsto x Realizado"
        '
        'ListagemDeOrçamentoToolStripMenuItem
        '
        Me.ListagemDeOrçamentoToolStripMenuItem.Name = "ListagemDeOrçamentoToolStripMenuItem"
        Me.ListagemDeOrçamentoToolStripMenuItem.Size = New System.Drawing.Size(295, 22)
        Me.ListagemDeOrçamentoToolStripMenuItem.Text = "Listagem de Previsão"
        '
        'ListagemDeOrçamentoCentroDeCustoToolStripMenuItem
        '
        Me.ListagemDeOrçamentoCentroDeCustoToolStripMenuItem.Name = "ListagemDeOrçamentoCentroDeCustoToolStripMenuItem"
        Me.ListagemDeOrçamentoCentroDeCustoToolStripMenuItem.Size = New System.Drawing.Size(295, 22)
        Me.ListagemDeOrçamentoCentroDeCustoToolStripMenuItem.Text = "Listagem de Previsão - Centro de Custo"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(292, 6)
        '
        'FluxoPrevisãoToolStripMenuItem
        '
        Me.FluxoPrevisãoToolStripMenuItem.Name = "FluxoPrevisãoToolStripMenuItem"
        Me.FluxoPrevisãoToolStripMenuItem.Size = New System.Drawing.Size(295, 22)
        Me.FluxoPrevisãoToolStripMenuItem.Text = "Fluxo - Previsão"
        '
        'FluxoPrevisãoPDiaToolStripMenuItem
        '
        Me.FluxoPrevisãoPDiaToolStripMenuItem.Name = "FluxoPrevisãoPDiaToolStripMenuItem"
        Me.FluxoPrevisãoPDiaToolStripMenuItem.Size = New System.Drawing.Size(295, 22)
        Me.FluxoPrevisãoPDiaToolStripMenuItem.Text = "Fluxo - Previsão p\ Dia"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(181, 6)
        '
        'FluxoCaixaToolStripMenuItem
        '
        Me.FluxoCaixaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FluxoCaixaPeríodoToolStripMenuItem, Me.FluxoDeCaixaRealizadoPDiaToolStripMenuItem})
        Me.FluxoCaixaToolStripMenuItem.Name = "FluxoCaixaToolStripMenuItem"
        Me.FluxoCaixaToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.FluxoCaixaToolStripMenuItem.Text = "Fluxo de Caixa"
        '
        'FluxoCaixaPeríodoToolStripMenuItem
        '
        Me.FluxoCaixaPeríodoToolStripMenuItem.Name = "FluxoCaixaPeríodoToolStripMenuItem"
        Me.FluxoCaixaPeríodoToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.FluxoCaixaPeríodoToolStripMenuItem.Text = "Fluxo de Caixa - Realizado"
        '
        'FluxoDeCaixaRealizadoPDiaToolStripMenuItem
        '
        Me.FluxoDeCaixaRealizadoPDiaToolStripMenuItem.Name = "FluxoDeCaixaRealizadoPDiaToolStripMenuItem"
        Me.FluxoDeCaixaRealizadoPDiaToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.FluxoDeCaixaRealizadoPDiaToolStripMenuItem.Text = "Fluxo de Caixa - Realizado p\ Dia"
        '
        'FerramentasToolStripMenuItem1
        '
        Me.FerramentasToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConfiguraçõesToolStripMenuItem, Me.ToolStripSeparator2, Me.TrocarDeUsuárioToolStripMenuItem1, Me.TrocarEmpresaToolStripMenuItem, Me.BancoDeDadosToolStripMenuItem})
        Me.FerramentasToolStripMenuItem1.Name = "FerramentasToolStripMenuItem1"
        Me.FerramentasToolStripMenuItem1.Size = New System.Drawing.Size(84, 20)
        Me.FerramentasToolStripMenuItem1.Text = "F&erramentas"
        '
        'ConfiguraçõesToolStripMenuItem
        '
        Me.ConfiguraçõesToolStripMenuItem.Name = "ConfiguraçõesToolStripMenuItem"
        Me.ConfiguraçõesToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.ConfiguraçõesToolStripMenuItem.Text = "C&onfigurações..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(187, 6)
        '
        'TrocarDeUsuárioToolStripMenuItem1
        '
        Me.TrocarDeUsuárioToolStripMenuItem1.Name = "TrocarDeUsuárioToolStripMenuItem1"
        Me.TrocarDeUsuárioToolStripMenuItem1.Size = New System.Drawing.Size(190, 22)
        Me.TrocarDeUsuárioToolStripMenuItem1.Text = "&Trocar de Usuário..."
        '
        'TrocarEmpresaToolStripMenuItem
        '
        Me.TrocarEmpresaToolStripMenuItem.Name = "TrocarEmpresaToolStripMenuItem"
        Me.TrocarEmpresaToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.TrocarEmpresaToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.TrocarEmpresaToolStripMenuItem.Text = "Trocar &Empresa..."
        '
        'BancoDeDadosToolStripMenuItem
        '
        Me.BancoDeDadosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConfigurarConexãoToolStripMenuItem, Me.ToolStripSeparator8, Me.CriarBackupToolStripMenuItem, Me.RestaurarBackupToolStripMenuItem})
        Me.BancoDeDadosToolStripMenuItem.Image = My.Resources.Resources.database
        Me.BancoDeDadosToolStripMenuItem.Name = "BancoDeDadosToolStripMenuItem"
        Me.BancoDeDadosToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.BancoDeDadosToolStripMenuItem.Text = "&Banco de Dados..."
        '
        'ConfigurarConexãoToolStripMenuItem
        '
        Me.ConfigurarConexãoToolStripMenuItem.Name = "ConfigurarConexãoToolStripMenuItem"
        Me.ConfigurarConexãoToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.ConfigurarConexãoToolStripMenuItem.Text = "C&onfigurar Conexão..."
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(186, 6)
        '
        'CriarBackupToolStripMenuItem
        '
        Me.CriarBackupToolStripMenuItem.Name = "CriarBackupToolStripMenuItem"
        Me.CriarBackupToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.CriarBackupToolStripMenuItem.Text = "Cri&ar Backup..."
        '
        'RestaurarBackupToolStripMenuItem
        '
        Me.RestaurarBackupToolStripMenuItem.Name = "RestaurarBackupToolStripMenuItem"
        Me.RestaurarBackupToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.RestaurarBackupToolStripMenuItem.Text = "&Restaurar Backup..."
        '
        'FerramentasToolStripMenuItem
        '
        Me.FerramentasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VerificarAtualizaçõesToolStripMenuItem})
        Me.FerramentasToolStripMenuItem.Name = "FerramentasToolStripMenuItem"
        Me.FerramentasToolStripMenuItem.Size = New System.Drawing.Size(50, 20)
        Me.FerramentasToolStripMenuItem.Text = "&Ajuda"
        '
        'VerificarAtualizaçõesToolStripMenuItem
        '
        Me.VerificarAtualizaçõesToolStripMenuItem.Name = "VerificarAtualizaçõesToolStripMenuItem"
        Me.VerificarAtualizaçõesToolStripMenuItem.Size = New System.Drawing.Size(195, 22)
        Me.VerificarAtualizaçõesToolStripMenuItem.Text = "Verificar Atualizações..."
        '
        'MenuManutencao
        '
        Me.MenuManutencao.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GerarUpdatedatToolStripMenuItem, Me.ConversãoContabwToolStripMenuItem, Me.TestesToolStripMenuItem, Me.AtualizarEstruturaPadrãoDosMenusToolStripMenuItem})
        Me.MenuManutencao.Name = "MenuManutencao"
        Me.MenuManutencao.Size = New System.Drawing.Size(118, 20)
        Me.MenuManutencao.Text = "<MANUTENÇÃO>"
        '
        'GerarUpdatedatToolStripMenuItem
        '
        Me.GerarUpdatedatToolStripMenuItem.Name = "GerarUpdatedatToolStripMenuItem"
        Me.GerarUpdatedatToolStripMenuItem.Size = New System.Drawing.Size(280, 22)
        Me.GerarUpdatedatToolStripMenuItem.Text = "&Gerar update.dat"
        '
        'ConversãoContabwToolStripMenuItem
        '
        Me.ConversãoContabwToolStripMenuItem.Name = "ConversãoContabwToolStripMenuItem"
        Me.ConversãoContabwToolStripMenuItem.Size = New System.Drawing.Size(280, 22)
        Me.ConversãoContabwToolStripMenuItem.Text = "Importação Contab"
        '
        'TestesToolStripMenuItem
        '
        Me.TestesToolStripMenuItem.Name = "TestesToolStripMenuItem"
        Me.TestesToolStripMenuItem.Size = New System.Drawing.Size(280, 22)
        Me.TestesToolStripMenuItem.Text = "Testes..."
        '
        'AtualizarEstruturaPadrãoDosMenusToolStripMenuItem
        '
        Me.AtualizarEstruturaPadrãoDosMenusToolStripMenuItem.Name = "AtualizarEstruturaPadrãoDosMenusToolStripMenuItem"
        Me.AtualizarEstruturaPadrãoDosMenusToolStripMenuItem.Size = New System.Drawing.Size(280, 22)
        Me.AtualizarEstruturaPadrãoDosMenusToolStripMenuItem.Text = "Atualizar Estrutura Padrão dos Menus..."
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btLanctoPagar, Me.btLanctoReceber, Me.ToolStripSeparator13})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1074, 55)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btLanctoPagar
        '
        Me.btLanctoPagar.AccessibleDescription = "Contas a Pagar"
        Me.btLanctoPagar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btLanctoPagar.Image = CType(resources.GetObject("btLanctoPagar.Image"), System.Drawing.Image)
        Me.btLanctoPagar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btLanctoPagar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btLanctoPagar.Name = "btLanctoPagar"
        Me.btLanctoPagar.Size = New System.Drawing.Size(52, 52)
        Me.btLanctoPagar.ToolTipText = "Contas a Pagar"
        '
        'btLanctoReceber
        '
        Me.btLanctoReceber.AccessibleDescription = "Contas a Receber"
        Me.btLanctoReceber.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btLanctoReceber.Image = CType(resources.GetObject("btLanctoReceber.Image"), System.Drawing.Image)
        Me.btLanctoReceber.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btLanctoReceber.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btLanctoReceber.Name = "btLanctoReceber"
        Me.btLanctoReceber.Size = New System.Drawing.Size(52, 52)
        Me.btLanctoReceber.ToolTipText = "Contas a Receber"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 55)
        '
        'TimerCheckUpdate
        '
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.labelHost, Me.labelHostname, Me.labelSeparador1, Me.labelUsuario, Me.labelUsername, Me.labelSeparador2, Me.labelEmpresa, Me.labelNomeEmpresa, Me.labelSeparador3, Me.labelMesAberto, Me.labelMesAbertoValor, Me.labelSeparador5, Me.labelVersao, Me.labelNumeroVersao})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 540)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 16, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(1074, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'labelHost
        '
        Me.labelHost.Name = "labelHost"
        Me.labelHost.Size = New System.Drawing.Size(94, 17)
        Me.labelHost.Text = "Servidor MySQL:"
        '
        'labelHostname
        '
        Me.labelHostname.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.labelHostname.Name = "labelHostname"
        Me.labelHostname.Size = New System.Drawing.Size(12, 17)
        Me.labelHostname.Text = "-"
        '
        'labelSeparador1
        '
        Me.labelSeparador1.Name = "labelSeparador1"
        Me.labelSeparador1.Size = New System.Drawing.Size(22, 17)
        Me.labelSeparador1.Text = "     "
        '
        'labelUsuario
        '
        Me.labelUsuario.Name = "labelUsuario"
        Me.labelUsuario.Size = New System.Drawing.Size(50, 17)
        Me.labelUsuario.Text = "Usuário:"
        '
        'labelUsername
        '
        Me.labelUsername.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.labelUsername.Name = "labelUsername"
        Me.labelUsername.Size = New System.Drawing.Size(12, 17)
        Me.labelUsername.Text = "-"
        '
        'labelSeparador2
        '
        Me.labelSeparador2.Name = "labelSeparador2"
        Me.labelSeparador2.Size = New System.Drawing.Size(22, 17)
        Me.labelSeparador2.Text = "     "
        '
        'labelEmpresa
        '
        Me.labelEmpresa.Name = "labelEmpresa"
        Me.labelEmpresa.Size = New System.Drawing.Size(55, 17)
        Me.labelEmpresa.Text = "Empresa:"
        '
        'labelNomeEmpresa
        '
        Me.labelNomeEmpresa.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.labelNomeEmpresa.Name = "labelNomeEmpresa"
        Me.labelNomeEmpresa.Size = New System.Drawing.Size(12, 17)
        Me.labelNomeEmpresa.Text = "-"
        '
        'labelSeparador3
        '
        Me.labelSeparador3.Name = "labelSeparador3"
        Me.labelSeparador3.Size = New System.Drawing.Size(22, 17)
        Me.labelSeparador3.Text = "     "
        '
        'labelMesAberto
        '
        Me.labelMesAberto.Name = "labelMesAberto"
        Me.labelMesAberto.Size = New System.Drawing.Size(71, 17)
        Me.labelMesAberto.Text = "Mês Aberto:"
        '
        'labelMesAbertoValor
        '
        Me.labelMesAbertoValor.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.labelMesAbertoValor.Name = "labelMesAbertoValor"
        Me.labelMesAbertoValor.Size = New System.Drawing.Size(12, 17)
        Me.labelMesAbertoValor.Text = "-"
        '
        'labelSeparador5
        '
        Me.labelSeparador5.Name = "labelSeparador5"
        Me.labelSeparador5.Size = New System.Drawing.Size(616, 17)
        Me.labelSeparador5.Spring = True
        Me.labelSeparador5.Text = "     "
        '
        'labelVersao
        '
        Me.labelVersao.Name = "labelVersao"
        Me.labelVersao.Size = New System.Drawing.Size(45, 17)
        Me.labelVersao.Text = "Versão:"
        '
        'labelNumeroVersao
        '
        Me.labelNumeroVersao.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelNumeroVersao.Name = "labelNumeroVersao"
        Me.labelNumeroVersao.Size = New System.Drawing.Size(12, 17)
        Me.labelNumeroVersao.Text = "-"
        '
        'CompPrevistoXRealizadoPDiaToolStripMenuItem
        '
        Me.CompPrevistoXRealizadoPDiaToolStripMenuItem.Name = "CompPrevistoXRealizadoPDiaToolStripMenuItem"
        Me.CompPrevistoXRealizadoPDiaToolStripMenuItem.Size = New System.Drawing.Size(295, 22)
        Me.CompPrevistoXRealizadoPDiaToolStripMenuItem.Text = "Comparativo -  Previsto x Realizado p\ Dia"
        '
        'frmPrincipal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1074, 562)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.menuPrincipal)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.menuPrincipal
        Me.Name = "frmPrincipal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Fluxo de Caixa.NET"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.menuPrincipal.ResumeLayout(False)
        Me.menuPrincipal.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents menuPrincipal As Apoio.UI.MenuStripEx
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents TimerCheckUpdate As System.Windows.Forms.Timer
    Friend WithEvents MenuManutencao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GerarUpdatedatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FerramentasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerificarAtualizaçõesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FerramentasToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TrocarDeUsuárioToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CadastrosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UsuáriosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PermissãoDeMenusToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SairToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfiguraçõesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TrocarEmpresaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ConversãoContabwToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents labelHost As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents labelHostname As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents labelSeparador1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents labelUsuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents labelUsername As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents labelSeparador2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents labelEmpresa As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents labelNomeEmpresa As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents labelSeparador3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents labelMesAberto As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents labelMesAbertoValor As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents labelSeparador5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents labelVersao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents labelNumeroVersao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents RelatóriosToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TestesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BancoDeDadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfigurarConexãoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CriarBackupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RestaurarBackupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuMovimentacao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CentroDeCustosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuMovimentacaoContasPagar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuMovimentacaoContasPagarLancamentoSimplificado As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btLanctoPagar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btLanctoReceber As System.Windows.Forms.ToolStripButton
    Friend WithEvents menuMovimentacaoContasPagarLancamento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AtualizarEstruturaPadrãoDosMenusToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContasÀReceberToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RecebimentoSimplificadoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LançamentoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PagamentoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RecebimentoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CentroDeCustoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MovimentaçãoSaidasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MovimentaçãoEntradasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents APagarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AReceberToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContaCorrenteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConciliaçãoBancariaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FluxoCaixaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FluxoCaixaPeríodoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ConciliaçãoBancariaToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RazãoLançamentosPBancoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OrçamentoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComparativoOrçadoXRealizadoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListagemDeOrçamentoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListagemDeOrçamentoCentroDeCustoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FluxoPrevisãoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FluxoDeCaixaRealizadoPDiaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FluxoPrevisãoPDiaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CompPrevistoXRealizadoPDiaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
