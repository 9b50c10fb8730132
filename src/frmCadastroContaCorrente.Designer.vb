<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCadastroContaCorrente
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btNovo = New System.Windows.Forms.ToolStripButton()
        Me.btSalvar = New System.Windows.Forms.ToolStripButton()
        Me.btExcluir = New System.Windows.Forms.ToolStripButton()
        Me.btPesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btFechar = New System.Windows.Forms.ToolStripButton()
        Me.grpDados = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.chkAtivo = New System.Windows.Forms.CheckBox()
        Me.chkFundoFixo = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCodigoBanco = New System.Windows.Forms.TextBox()
        Me.btPesqBanco = New System.Windows.Forms.Button()
        Me.txtNumeroBanco = New System.Windows.Forms.TextBox()
        Me.txtDescricaoBanco = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCodigoAgencia = New System.Windows.Forms.TextBox()
        Me.btPesqAgencia = New System.Windows.Forms.Button()
        Me.txtAgencia = New System.Windows.Forms.TextBox()
        Me.txtAgenciaDigito = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtContaCorrente = New System.Windows.Forms.TextBox()
        Me.txtDigito = New System.Windows.Forms.TextBox()
        Me.txtCodigoPrincipal = New System.Windows.Forms.TextBox()
        Me.ToolStrip1.SuspendLayout()
        Me.grpDados.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btNovo, Me.btSalvar, Me.btExcluir, Me.btPesquisar, Me.btFechar})
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(560, 54)
        '
        'btNovo
        '
        Me.btNovo.Image = Global.FluxodeCaixa.NET.My.Resources.Resources.add
        Me.btNovo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btNovo.Name = "btNovo"
        Me.btNovo.Text = "&Novo"
        Me.btNovo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btSalvar
        '
        Me.btSalvar.Image = Global.FluxodeCaixa.NET.My.Resources.Resources.accept
        Me.btSalvar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btSalvar.Name = "btSalvar"
        Me.btSalvar.Text = "&Salvar"
        Me.btSalvar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btExcluir
        '
        Me.btExcluir.Image = Global.FluxodeCaixa.NET.My.Resources.Resources.remove
        Me.btExcluir.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btExcluir.Name = "btExcluir"
        Me.btExcluir.Text = "&Excluir"
        Me.btExcluir.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btPesquisar
        '
        Me.btPesquisar.Image = Global.FluxodeCaixa.NET.My.Resources.Resources.search
        Me.btPesquisar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btPesquisar.Name = "btPesquisar"
        Me.btPesquisar.Text = "&Pesquisar"
        Me.btPesquisar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btFechar
        '
        Me.btFechar.Image = Global.FluxodeCaixa.NET.My.Resources.Resources.home
        Me.btFechar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btFechar.Name = "btFechar"
        Me.btFechar.Text = "&Fechar"
        Me.btFechar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'grpDados
        '
        Me.grpDados.Controls.Add(Me.Label1)
        Me.grpDados.Controls.Add(Me.txtCodigo)
        Me.grpDados.Controls.Add(Me.chkAtivo)
        Me.grpDados.Controls.Add(Me.chkFundoFixo)
        Me.grpDados.Controls.Add(Me.Label2)
        Me.grpDados.Controls.Add(Me.txtCodigoBanco)
        Me.grpDados.Controls.Add(Me.btPesqBanco)
        Me.grpDados.Controls.Add(Me.txtNumeroBanco)
        Me.grpDados.Controls.Add(Me.txtDescricaoBanco)
        Me.grpDados.Controls.Add(Me.Label3)
        Me.grpDados.Controls.Add(Me.txtCodigoAgencia)
        Me.grpDados.Controls.Add(Me.btPesqAgencia)
        Me.grpDados.Controls.Add(Me.txtAgencia)
        Me.grpDados.Controls.Add(Me.txtAgenciaDigito)
        Me.grpDados.Controls.Add(Me.Label4)
        Me.grpDados.Controls.Add(Me.txtContaCorrente)
        Me.grpDados.Controls.Add(Me.txtDigito)
        Me.grpDados.Location = New System.Drawing.Point(12, 57)
        Me.grpDados.Name = "grpDados"
        Me.grpDados.Size = New System.Drawing.Size(536, 140)
        Me.grpDados.TabIndex = 0
        Me.grpDados.TabStop = False
        Me.grpDados.Text = "Dados"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Código:"
        '
        'txtCodigo
        '
        Me.txtCodigo.Location = New System.Drawing.Point(73, 22)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(50, 23)
        Me.txtCodigo.TabIndex = 1
        '
        'chkAtivo
        '
        Me.chkAtivo.AutoSize = True
        Me.chkAtivo.Checked = True
        Me.chkAtivo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAtivo.Location = New System.Drawing.Point(140, 24)
        Me.chkAtivo.Name = "chkAtivo"
        Me.chkAtivo.TabIndex = 2
        Me.chkAtivo.Text = "Ativo"
        '
        'chkFundoFixo
        '
        Me.chkFundoFixo.AutoSize = True
        Me.chkFundoFixo.Location = New System.Drawing.Point(210, 24)
        Me.chkFundoFixo.Name = "chkFundoFixo"
        Me.chkFundoFixo.TabIndex = 3
        Me.chkFundoFixo.Text = "Fundo Fixo"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(24, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Banco:"
        '
        'txtCodigoBanco
        '
        Me.txtCodigoBanco.AccessibleDescription = "Banco"
        Me.txtCodigoBanco.Location = New System.Drawing.Point(73, 51)
        Me.txtCodigoBanco.Name = "txtCodigoBanco"
        Me.txtCodigoBanco.ReadOnly = True
        Me.txtCodigoBanco.Size = New System.Drawing.Size(50, 23)
        Me.txtCodigoBanco.TabIndex = 4
        '
        'btPesqBanco
        '
        Me.btPesqBanco.Image = Global.FluxodeCaixa.NET.My.Resources.Resources.search1
        Me.btPesqBanco.Location = New System.Drawing.Point(129, 50)
        Me.btPesqBanco.Name = "btPesqBanco"
        Me.btPesqBanco.Size = New System.Drawing.Size(23, 23)
        Me.btPesqBanco.TabIndex = 5
        '
        'txtNumeroBanco
        '
        Me.txtNumeroBanco.Location = New System.Drawing.Point(158, 51)
        Me.txtNumeroBanco.Name = "txtNumeroBanco"
        Me.txtNumeroBanco.ReadOnly = True
        Me.txtNumeroBanco.Size = New System.Drawing.Size(45, 23)
        Me.txtNumeroBanco.TabStop = False
        '
        'txtDescricaoBanco
        '
        Me.txtDescricaoBanco.Location = New System.Drawing.Point(209, 51)
        Me.txtDescricaoBanco.Name = "txtDescricaoBanco"
        Me.txtDescricaoBanco.ReadOnly = True
        Me.txtDescricaoBanco.Size = New System.Drawing.Size(318, 23)
        Me.txtDescricaoBanco.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 83)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Agência:"
        '
        'txtCodigoAgencia
        '
        Me.txtCodigoAgencia.AccessibleDescription = "Agência"
        Me.txtCodigoAgencia.Location = New System.Drawing.Point(73, 80)
        Me.txtCodigoAgencia.Name = "txtCodigoAgencia"
        Me.txtCodigoAgencia.ReadOnly = True
        Me.txtCodigoAgencia.Size = New System.Drawing.Size(50, 23)
        Me.txtCodigoAgencia.TabIndex = 6
        '
        'btPesqAgencia
        '
        Me.btPesqAgencia.Image = Global.FluxodeCaixa.NET.My.Resources.Resources.search1
        Me.btPesqAgencia.Location = New System.Drawing.Point(129, 79)
        Me.btPesqAgencia.Name = "btPesqAgencia"
        Me.btPesqAgencia.Size = New System.Drawing.Size(23, 23)
        Me.btPesqAgencia.TabIndex = 7
        '
        'txtAgencia
        '
        Me.txtAgencia.Location = New System.Drawing.Point(158, 80)
        Me.txtAgencia.Name = "txtAgencia"
        Me.txtAgencia.ReadOnly = True
        Me.txtAgencia.Size = New System.Drawing.Size(80, 23)
        Me.txtAgencia.TabStop = False
        '
        'txtAgenciaDigito
        '
        Me.txtAgenciaDigito.Location = New System.Drawing.Point(244, 80)
        Me.txtAgenciaDigito.MaxLength = 2
        Me.txtAgenciaDigito.Name = "txtAgenciaDigito"
        Me.txtAgenciaDigito.Size = New System.Drawing.Size(30, 23)
        Me.txtAgenciaDigito.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(25, 112)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Conta:"
        '
        'txtContaCorrente
        '
        Me.txtContaCorrente.AccessibleDescription = "Conta Corrente"
        Me.txtContaCorrente.Location = New System.Drawing.Point(73, 109)
        Me.txtContaCorrente.MaxLength = 20
        Me.txtContaCorrente.Name = "txtContaCorrente"
        Me.txtContaCorrente.Size = New System.Drawing.Size(165, 23)
        Me.txtContaCorrente.TabIndex = 9
        '
        'txtDigito
        '
        Me.txtDigito.Location = New System.Drawing.Point(244, 109)
        Me.txtDigito.MaxLength = 2
        Me.txtDigito.Name = "txtDigito"
        Me.txtDigito.Size = New System.Drawing.Size(30, 23)
        Me.txtDigito.TabIndex = 10
        '
        'txtCodigoPrincipal
        '
        Me.txtCodigoPrincipal.Location = New System.Drawing.Point(496, 12)
        Me.txtCodigoPrincipal.Name = "txtCodigoPrincipal"
        Me.txtCodigoPrincipal.ReadOnly = True
        Me.txtCodigoPrincipal.Size = New System.Drawing.Size(50, 23)
        Me.txtCodigoPrincipal.TabStop = False
        '
        'frmCadastroContaCorrente
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 209)
        Me.Controls.Add(Me.txtCodigoPrincipal)
        Me.Controls.Add(Me.grpDados)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmCadastroContaCorrente"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cadastro de Conta Corrente"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.grpDados.ResumeLayout(False)
        Me.grpDados.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btNovo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btSalvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btExcluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btPesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btFechar As System.Windows.Forms.ToolStripButton
    Friend WithEvents grpDados As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents chkAtivo As System.Windows.Forms.CheckBox
    Friend WithEvents chkFundoFixo As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoBanco As System.Windows.Forms.TextBox
    Friend WithEvents btPesqBanco As System.Windows.Forms.Button
    Friend WithEvents txtNumeroBanco As System.Windows.Forms.TextBox
    Friend WithEvents txtDescricaoBanco As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoAgencia As System.Windows.Forms.TextBox
    Friend WithEvents btPesqAgencia As System.Windows.Forms.Button
    Friend WithEvents txtAgencia As System.Windows.Forms.TextBox
    Friend WithEvents txtAgenciaDigito As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtContaCorrente As System.Windows.Forms.TextBox
    Friend WithEvents txtDigito As System.Windows.Forms.TextBox
    Friend WithEvents txtCodigoPrincipal As System.Windows.Forms.TextBox
End Class
