<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPagamento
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
        Me.btSalvar = New System.Windows.Forms.ToolStripButton()
        Me.btLocalizar = New System.Windows.Forms.ToolStripButton()
        Me.btFechar = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.btPesqLancto = New System.Windows.Forms.Button()
        Me.txtDescricaoLancto = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtCodigoPrincipal = New System.Windows.Forms.TextBox()
        Me.lvVencimentos = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCodigoConta = New System.Windows.Forms.TextBox()
        Me.btPesqConta = New System.Windows.Forms.Button()
        Me.txtDescricaoConta = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dtpData = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtValor = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtDocumento = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtObservacoes = New System.Windows.Forms.TextBox()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btSalvar, Me.btLocalizar, Me.btFechar})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(600, 54)
        Me.ToolStrip1.TabIndex = 0
        '
        'btSalvar
        '
        Me.btSalvar.Image = Global.FluxodeCaixa.NET.My.Resources.Resources.accept
        Me.btSalvar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btSalvar.Name = "btSalvar"
        Me.btSalvar.Text = "&Salvar"
        Me.btSalvar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btLocalizar
        '
        Me.btLocalizar.Image = Global.FluxodeCaixa.NET.My.Resources.Resources.search
        Me.btLocalizar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btLocalizar.Name = "btLocalizar"
        Me.btLocalizar.Text = "&Localizar"
        Me.btLocalizar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btFechar
        '
        Me.btFechar.Image = Global.FluxodeCaixa.NET.My.Resources.Resources.home
        Me.btFechar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btFechar.Name = "btFechar"
        Me.btFechar.Text = "&Fechar"
        Me.btFechar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 70)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Lançamento:"
        '
        'txtCodigo
        '
        Me.txtCodigo.AccessibleDescription = "Lançamento"
        Me.txtCodigo.Location = New System.Drawing.Point(95, 67)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(60, 23)
        Me.txtCodigo.TabIndex = 1
        '
        'btPesqLancto
        '
        Me.btPesqLancto.Image = Global.FluxodeCaixa.NET.My.Resources.Resources.search1
        Me.btPesqLancto.Location = New System.Drawing.Point(158, 66)
        Me.btPesqLancto.Name = "btPesqLancto"
        Me.btPesqLancto.Size = New System.Drawing.Size(23, 23)
        Me.btPesqLancto.TabStop = False
        '
        'txtDescricaoLancto
        '
        Me.txtDescricaoLancto.Location = New System.Drawing.Point(185, 67)
        Me.txtDescricaoLancto.Name = "txtDescricaoLancto"
        Me.txtDescricaoLancto.ReadOnly = True
        Me.txtDescricaoLancto.Size = New System.Drawing.Size(300, 23)
        Me.txtDescricaoLancto.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(495, 70)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Nº:"
        '
        'txtCodigoPrincipal
        '
        Me.txtCodigoPrincipal.Location = New System.Drawing.Point(528, 67)
        Me.txtCodigoPrincipal.Name = "txtCodigoPrincipal"
        Me.txtCodigoPrincipal.ReadOnly = True
        Me.txtCodigoPrincipal.Size = New System.Drawing.Size(60, 23)
        Me.txtCodigoPrincipal.TabStop = False
        '
        'lvVencimentos
        '
        Me.lvVencimentos.CheckBoxes = True
        Me.lvVencimentos.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lvVencimentos.FullRowSelect = True
        Me.lvVencimentos.GridLines = True
        Me.lvVencimentos.Location = New System.Drawing.Point(12, 100)
        Me.lvVencimentos.Name = "lvVencimentos"
        Me.lvVencimentos.Size = New System.Drawing.Size(576, 150)
        Me.lvVencimentos.TabIndex = 2
        Me.lvVencimentos.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Vencimento"
        Me.ColumnHeader1.Width = 120
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Documento"
        Me.ColumnHeader2.Width = 300
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Valor"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader3.Width = 130
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 263)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Conta:"
        '
        'txtCodigoConta
        '
        Me.txtCodigoConta.AccessibleDescription = "Conta Corrente"
        Me.txtCodigoConta.Location = New System.Drawing.Point(95, 260)
        Me.txtCodigoConta.Name = "txtCodigoConta"
        Me.txtCodigoConta.ReadOnly = True
        Me.txtCodigoConta.Size = New System.Drawing.Size(60, 23)
        Me.txtCodigoConta.TabStop = False
        '
        'btPesqConta
        '
        Me.btPesqConta.Image = Global.FluxodeCaixa.NET.My.Resources.Resources.search1
        Me.btPesqConta.Location = New System.Drawing.Point(158, 259)
        Me.btPesqConta.Name = "btPesqConta"
        Me.btPesqConta.Size = New System.Drawing.Size(23, 23)
        Me.btPesqConta.TabIndex = 3
        '
        'txtDescricaoConta
        '
        Me.txtDescricaoConta.Location = New System.Drawing.Point(185, 260)
        Me.txtDescricaoConta.Name = "txtDescricaoConta"
        Me.txtDescricaoConta.ReadOnly = True
        Me.txtDescricaoConta.Size = New System.Drawing.Size(403, 23)
        Me.txtDescricaoConta.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 292)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Data:"
        '
        'dtpData
        '
        Me.dtpData.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpData.Location = New System.Drawing.Point(95, 289)
        Me.dtpData.Name = "dtpData"
        Me.dtpData.Size = New System.Drawing.Size(110, 23)
        Me.dtpData.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(225, 292)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Valor:"
        '
        'txtValor
        '
        Me.txtValor.AccessibleDescription = "Valor"
        Me.txtValor.Location = New System.Drawing.Point(270, 289)
        Me.txtValor.Name = "txtValor"
        Me.txtValor.Size = New System.Drawing.Size(110, 23)
        Me.txtValor.TabIndex = 5
        Me.txtValor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 321)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Documento:"
        '
        'txtDocumento
        '
        Me.txtDocumento.Location = New System.Drawing.Point(95, 318)
        Me.txtDocumento.MaxLength = 30
        Me.txtDocumento.Name = "txtDocumento"
        Me.txtDocumento.Size = New System.Drawing.Size(200, 23)
        Me.txtDocumento.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 350)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Observações:"
        '
        'txtObservacoes
        '
        Me.txtObservacoes.Location = New System.Drawing.Point(95, 347)
        Me.txtObservacoes.MaxLength = 255
        Me.txtObservacoes.Name = "txtObservacoes"
        Me.txtObservacoes.Size = New System.Drawing.Size(493, 23)
        Me.txtObservacoes.TabIndex = 7
        '
        'frmPagamento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 385)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtCodigo)
        Me.Controls.Add(Me.btPesqLancto)
        Me.Controls.Add(Me.txtDescricaoLancto)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtCodigoPrincipal)
        Me.Controls.Add(Me.lvVencimentos)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtCodigoConta)
        Me.Controls.Add(Me.btPesqConta)
        Me.Controls.Add(Me.txtDescricaoConta)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.dtpData)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtValor)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtDocumento)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtObservacoes)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmPagamento"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pagamento"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btSalvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btLocalizar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btFechar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents btPesqLancto As System.Windows.Forms.Button
    Friend WithEvents txtDescricaoLancto As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoPrincipal As System.Windows.Forms.TextBox
    Friend WithEvents lvVencimentos As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoConta As System.Windows.Forms.TextBox
    Friend WithEvents btPesqConta As System.Windows.Forms.Button
    Friend WithEvents txtDescricaoConta As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dtpData As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtValor As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtDocumento As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtObservacoes As System.Windows.Forms.TextBox
End Class
