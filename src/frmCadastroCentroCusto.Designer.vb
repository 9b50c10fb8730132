<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCadastroCentroCusto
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
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btNovo = New System.Windows.Forms.ToolStripButton()
        Me.btSalvar = New System.Windows.Forms.ToolStripButton()
        Me.btExcluir = New System.Windows.Forms.ToolStripButton()
        Me.btPesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btImprimir = New System.Windows.Forms.ToolStripButton()
        Me.btFechar = New System.Windows.Forms.ToolStripButton()
        Me.grpDados = New System.Windows.Forms.GroupBox()
        Me.chkAnalitico = New System.Windows.Forms.CheckBox()
        Me.txtDescricaoConta = New System.Windows.Forms.TextBox()
        Me.txtConta = New System.Windows.Forms.TextBox()
        Me.btLimparConta = New System.Windows.Forms.Button()
        Me.btPesqConta = New System.Windows.Forms.Button()
        Me.txtCodigoConta = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCodigoString = New System.Windows.Forms.TextBox()
        Me.chkAtivo = New System.Windows.Forms.CheckBox()
        Me.txtDescricao = New System.Windows.Forms.TextBox()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCodigoPrincipal = New System.Windows.Forms.TextBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.pgb = New System.Windows.Forms.ToolStripProgressBar()
        Me.fbd = New System.Windows.Forms.FolderBrowserDialog()
        Me.ToolStrip1.SuspendLayout()
        Me.grpDados.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btNovo, Me.btSalvar, Me.btExcluir, Me.btPesquisar, Me.btImprimir, Me.btFechar})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(669, 54)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btNovo
        '
        Me.btNovo.Image = Global.FluxodeCaixa.NET.My.Resources.Resources.add
        Me.btNovo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btNovo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btNovo.Name = "btNovo"
        Me.btNovo.Size = New System.Drawing.Size(40, 51)
        Me.btNovo.Text = "&Novo"
        Me.btNovo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btSalvar
        '
        Me.btSalvar.Image = Global.FluxodeCaixa.NET.My.Resources.Resources.accept
        Me.btSalvar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btSalvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btSalvar.Name = "btSalvar"
        Me.btSalvar.Size = New System.Drawing.Size(42, 51)
        Me.btSalvar.Text = "&Salvar"
        Me.btSalvar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btExcluir
        '
        Me.btExcluir.Image = Global.FluxodeCaixa.NET.My.Resources.Resources.remove
        Me.btExcluir.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btExcluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btExcluir.Name = "btExcluir"
        Me.btExcluir.Size = New System.Drawing.Size(45, 51)
        Me.btExcluir.Text = "&Excluir"
        Me.btExcluir.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btPesquisar
        '
        Me.btPesquisar.Image = Global.FluxodeCaixa.NET.My.Resources.Resources.search
        Me.btPesquisar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btPesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btPesquisar.Name = "btPesquisar"
        Me.btPesquisar.Size = New System.Drawing.Size(61, 51)
        Me.btPesquisar.Text = "&Pesquisar"
        Me.btPesquisar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btImprimir
        '
        Me.btImprimir.Image = Global.FluxodeCaixa.NET.My.Resources.Resources.printer
        Me.btImprimir.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btImprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btImprimir.Name = "btImprimir"
        Me.btImprimir.Size = New System.Drawing.Size(57, 51)
        Me.btImprimir.Text = "&Imprimir"
        Me.btImprimir.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btFechar
        '
        Me.btFechar.Image = Global.FluxodeCaixa.NET.My.Resources.Resources.home
        Me.btFechar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btFechar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btFechar.Name = "btFechar"
        Me.btFechar.Size = New System.Drawing.Size(46, 51)
        Me.btFechar.Text = "&Fechar"
        Me.btFechar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'grpDados
        '
        Me.grpDados.Controls.Add(Me.chkAnalitico)
        Me.grpDados.Controls.Add(Me.txtDescricaoConta)
        Me.grpDados.Controls.Add(Me.txtConta)
        Me.grpDados.Controls.Add(Me.btLimparConta)
        Me.grpDados.Controls.Add(Me.btPesqConta)
        Me.grpDados.Controls.Add(Me.txtCodigoConta)
        Me.grpDados.Controls.Add(Me.Label2)
        Me.grpDados.Controls.Add(Me.txtCodigoString)
        Me.grpDados.Controls.Add(Me.chkAtivo)
        Me.grpDados.Controls.Add(Me.txtDescricao)
        Me.grpDados.Controls.Add(Me.txtCodigo)
        Me.grpDados.Controls.Add(Me.Label6)
        Me.grpDados.Controls.Add(Me.Label1)
        Me.grpDados.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpDados.Location = New System.Drawing.Point(12, 57)
        Me.grpDados.Name = "grpDados"
        Me.grpDados.Size = New System.Drawing.Size(649, 140)
        Me.grpDados.TabIndex = 0
        Me.grpDados.TabStop = False
        Me.grpDados.Text = "Dados"
        '
        'chkAnalitico
        '
        Me.chkAnalitico.AutoSize = True
        Me.chkAnalitico.Checked = True
        Me.chkAnalitico.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAnalitico.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAnalitico.Location = New System.Drawing.Point(315, 24)
        Me.chkAnalitico.Name = "chkAnalitico"
        Me.chkAnalitico.Size = New System.Drawing.Size(73, 19)
        Me.chkAnalitico.TabIndex = 12
        Me.chkAnalitico.Text = "Analítico"
        Me.chkAnalitico.UseVisualStyleBackColor = True
        '
        'txtDescricaoConta
        '
        Me.txtDescricaoConta.AccessibleDescription = "Descrição"
        Me.txtDescricaoConta.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescricaoConta.Location = New System.Drawing.Point(73, 110)
        Me.txtDescricaoConta.MaxLength = 255
        Me.txtDescricaoConta.Name = "txtDescricaoConta"
        Me.txtDescricaoConta.ReadOnly = True
        Me.txtDescricaoConta.Size = New System.Drawing.Size(570, 23)
        Me.txtDescricaoConta.TabIndex = 11
        '
        'txtConta
        '
        Me.txtConta.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConta.Location = New System.Drawing.Point(181, 81)
        Me.txtConta.Name = "txtConta"
        Me.txtConta.ReadOnly = True
        Me.txtConta.Size = New System.Drawing.Size(150, 23)
        Me.txtConta.TabIndex = 10
        Me.txtConta.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btLimparConta
        '
        Me.btLimparConta.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btLimparConta.Image = Global.FluxodeCaixa.NET.My.Resources.Resources.remove1
        Me.btLimparConta.Location = New System.Drawing.Point(152, 80)
        Me.btLimparConta.Name = "btLimparConta"
        Me.btLimparConta.Size = New System.Drawing.Size(23, 23)
        Me.btLimparConta.TabIndex = 9
        Me.btLimparConta.TabStop = False
        Me.btLimparConta.UseVisualStyleBackColor = True
        '
        'btPesqConta
        '
        Me.btPesqConta.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btPesqConta.Image = Global.FluxodeCaixa.NET.My.Resources.Resources.search1
        Me.btPesqConta.Location = New System.Drawing.Point(129, 80)
        Me.btPesqConta.Name = "btPesqConta"
        Me.btPesqConta.Size = New System.Drawing.Size(23, 23)
        Me.btPesqConta.TabIndex = 8
        Me.btPesqConta.TabStop = False
        Me.btPesqConta.UseVisualStyleBackColor = True
        '
        'txtCodigoConta
        '
        Me.txtCodigoConta.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoConta.Location = New System.Drawing.Point(73, 80)
        Me.txtCodigoConta.Name = "txtCodigoConta"
        Me.txtCodigoConta.ReadOnly = True
        Me.txtCodigoConta.Size = New System.Drawing.Size(50, 23)
        Me.txtCodigoConta.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(25, 83)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 15)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Conta:"
        '
        'txtCodigoString
        '
        Me.txtCodigoString.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoString.Location = New System.Drawing.Point(129, 22)
        Me.txtCodigoString.Name = "txtCodigoString"
        Me.txtCodigoString.Size = New System.Drawing.Size(100, 23)
        Me.txtCodigoString.TabIndex = 2
        '
        'chkAtivo
        '
        Me.chkAtivo.AutoSize = True
        Me.chkAtivo.Checked = True
        Me.chkAtivo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAtivo.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAtivo.Location = New System.Drawing.Point(245, 24)
        Me.chkAtivo.Name = "chkAtivo"
        Me.chkAtivo.Size = New System.Drawing.Size(54, 19)
        Me.chkAtivo.TabIndex = 3
        Me.chkAtivo.Text = "Ativo"
        Me.chkAtivo.UseVisualStyleBackColor = True
        '
        'txtDescricao
        '
        Me.txtDescricao.AccessibleDescription = "Descrição"
        Me.txtDescricao.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescricao.Location = New System.Drawing.Point(73, 51)
        Me.txtDescricao.MaxLength = 255
        Me.txtDescricao.Name = "txtDescricao"
        Me.txtDescricao.Size = New System.Drawing.Size(570, 23)
        Me.txtDescricao.TabIndex = 5
        '
        'txtCodigo
        '
        Me.txtCodigo.BackColor = System.Drawing.SystemColors.Control
        Me.txtCodigo.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigo.Location = New System.Drawing.Point(73, 22)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(50, 23)
        Me.txtCodigo.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(6, 54)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(61, 15)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Descrição:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(18, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Código:"
        '
        'txtCodigoPrincipal
        '
        Me.txtCodigoPrincipal.Location = New System.Drawing.Point(605, 12)
        Me.txtCodigoPrincipal.Name = "txtCodigoPrincipal"
        Me.txtCodigoPrincipal.ReadOnly = True
        Me.txtCodigoPrincipal.Size = New System.Drawing.Size(50, 23)
        Me.txtCodigoPrincipal.TabIndex = 3
        Me.txtCodigoPrincipal.TabStop = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.pgb})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 207)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(669, 22)
        Me.StatusStrip1.TabIndex = 19
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'pgb
        '
        Me.pgb.Name = "pgb"
        Me.pgb.Size = New System.Drawing.Size(100, 16)
        '
        'frmCadastroCentroCusto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(669, 229)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.txtCodigoPrincipal)
        Me.Controls.Add(Me.grpDados)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmCadastroCentroCusto"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cadastro de Centro de Custos"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.grpDados.ResumeLayout(False)
        Me.grpDados.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btNovo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btFechar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btSalvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btExcluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btPesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents grpDados As System.Windows.Forms.GroupBox
    Friend WithEvents chkAtivo As System.Windows.Forms.CheckBox
    Friend WithEvents txtDescricao As System.Windows.Forms.TextBox
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoPrincipal As System.Windows.Forms.TextBox
    Friend WithEvents txtDescricaoConta As System.Windows.Forms.TextBox
    Friend WithEvents txtConta As System.Windows.Forms.TextBox
    Friend WithEvents btLimparConta As System.Windows.Forms.Button
    Friend WithEvents btPesqConta As System.Windows.Forms.Button
    Friend WithEvents txtCodigoConta As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoString As System.Windows.Forms.TextBox
    Friend WithEvents chkAnalitico As System.Windows.Forms.CheckBox
    Friend WithEvents btImprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents pgb As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents fbd As System.Windows.Forms.FolderBrowserDialog
End Class
