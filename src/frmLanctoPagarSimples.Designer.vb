<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLanctoPagarSimples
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
        Me.ToolStripEx1 = New FluxodeCaixa.NET.ToolStripEx()
        Me.BttNovo = New System.Windows.Forms.ToolStripButton()
        Me.BttSalvar = New System.Windows.Forms.ToolStripButton()
        Me.BttExcluir = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BttLocalizar = New System.Windows.Forms.ToolStripButton()
        Me.BttFecha = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbTipoDocumento = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtNumeroDocumento = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.dtpDataLancamento = New Apoio.UI.DateTimePickerEx()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.dtpDataEmissao = New Apoio.UI.DateTimePickerEx()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.dtpDataVencimento = New Apoio.UI.DateTimePickerEx()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCodigoFornecedor = New System.Windows.Forms.TextBox()
        Me.btLocalizarFornecedor = New System.Windows.Forms.Button()
        Me.txtDescricaoFornecedor = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCodigoHistorico = New System.Windows.Forms.TextBox()
        Me.btLocalizarHistorico = New System.Windows.Forms.Button()
        Me.txtDescricaoHistorico = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtCodigoStringCentroCusto = New System.Windows.Forms.TextBox()
        Me.btPesqCentroCusto = New System.Windows.Forms.Button()
        Me.txtDescrCentroCusto = New System.Windows.Forms.TextBox()
        Me.txtCodigoCentroCusto = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtValor = New System.Windows.Forms.TextBox()
        Me.LblStatus = New System.Windows.Forms.Label()
        Me.txtCodigoPrincipal = New System.Windows.Forms.TextBox()
        Me.ToolStripEx1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripEx1
        '
        Me.ToolStripEx1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BttNovo, Me.BttSalvar, Me.BttExcluir, Me.ToolStripSeparator1, Me.BttLocalizar, Me.BttFecha})
        Me.ToolStripEx1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripEx1.Name = "ToolStripEx1"
        Me.ToolStripEx1.Size = New System.Drawing.Size(670, 54)
        Me.ToolStripEx1.TabIndex = 1
        '
        'BttNovo
        '
        Me.BttNovo.Image = Global.FluxodeCaixa.NET.My.Resources.Resources.add
        Me.BttNovo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.BttNovo.Name = "BttNovo"
        Me.BttNovo.Size = New System.Drawing.Size(40, 51)
        Me.BttNovo.Text = "Novo"
        Me.BttNovo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'BttSalvar
        '
        Me.BttSalvar.Image = Global.FluxodeCaixa.NET.My.Resources.Resources.accept
        Me.BttSalvar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.BttSalvar.Name = "BttSalvar"
        Me.BttSalvar.Size = New System.Drawing.Size(42, 51)
        Me.BttSalvar.Text = "Salvar"
        Me.BttSalvar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'BttExcluir
        '
        Me.BttExcluir.Image = Global.FluxodeCaixa.NET.My.Resources.Resources.remove
        Me.BttExcluir.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.BttExcluir.Name = "BttExcluir"
        Me.BttExcluir.Size = New System.Drawing.Size(45, 51)
        Me.BttExcluir.Text = "Excluir"
        Me.BttExcluir.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 54)
        '
        'BttLocalizar
        '
        Me.BttLocalizar.Image = Global.FluxodeCaixa.NET.My.Resources.Resources.search
        Me.BttLocalizar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.BttLocalizar.Name = "BttLocalizar"
        Me.BttLocalizar.Size = New System.Drawing.Size(57, 51)
        Me.BttLocalizar.Text = "Localizar"
        Me.BttLocalizar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'BttFecha
        '
        Me.BttFecha.Image = Global.FluxodeCaixa.NET.My.Resources.Resources.home
        Me.BttFecha.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.BttFecha.Name = "BttFecha"
        Me.BttFecha.Size = New System.Drawing.Size(46, 51)
        Me.BttFecha.Text = "Fechar"
        Me.BttFecha.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtCodigo)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.cbTipoDocumento)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtNumeroDocumento)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.dtpDataLancamento)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.dtpDataEmissao)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.dtpDataVencimento)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtCodigoFornecedor)
        Me.GroupBox1.Controls.Add(Me.btLocalizarFornecedor)
        Me.GroupBox1.Controls.Add(Me.txtDescricaoFornecedor)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtCodigoHistorico)
        Me.GroupBox1.Controls.Add(Me.btLocalizarHistorico)
        Me.GroupBox1.Controls.Add(Me.txtDescricaoHistorico)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtCodigoStringCentroCusto)
        Me.GroupBox1.Controls.Add(Me.btPesqCentroCusto)
        Me.GroupBox1.Controls.Add(Me.txtDescrCentroCusto)
        Me.GroupBox1.Controls.Add(Me.txtCodigoCentroCusto)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.txtValor)
        Me.GroupBox1.Controls.Add(Me.LblStatus)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 60)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(646, 212)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Dados do Lançamento"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Código:"
        '
        'txtCodigo
        '
        Me.txtCodigo.AccessibleDescription = "Código"
        Me.txtCodigo.Location = New System.Drawing.Point(110, 24)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(85, 23)
        Me.txtCodigo.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(215, 27)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Tipo Doc.:"
        '
        'cbTipoDocumento
        '
        Me.cbTipoDocumento.AccessibleDescription = "Tipo Documento"
        Me.cbTipoDocumento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTipoDocumento.Location = New System.Drawing.Point(285, 24)
        Me.cbTipoDocumento.Name = "cbTipoDocumento"
        Me.cbTipoDocumento.Size = New System.Drawing.Size(150, 23)
        Me.cbTipoDocumento.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(445, 27)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Nº Documento:"
        '
        'txtNumeroDocumento
        '
        Me.txtNumeroDocumento.AccessibleDescription = "Nº Documento"
        Me.txtNumeroDocumento.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNumeroDocumento.Location = New System.Drawing.Point(540, 24)
        Me.txtNumeroDocumento.MaxLength = 30
        Me.txtNumeroDocumento.Name = "txtNumeroDocumento"
        Me.txtNumeroDocumento.Size = New System.Drawing.Size(95, 23)
        Me.txtNumeroDocumento.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 57)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Data Lancto:"
        '
        'dtpDataLancamento
        '
        Me.dtpDataLancamento.AccessibleDescription = "Data Lançamento"
        Me.dtpDataLancamento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDataLancamento.Location = New System.Drawing.Point(110, 54)
        Me.dtpDataLancamento.Name = "dtpDataLancamento"
        Me.dtpDataLancamento.Size = New System.Drawing.Size(105, 23)
        Me.dtpDataLancamento.TabIndex = 3
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(235, 57)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Data Emissão:"
        '
        'dtpDataEmissao
        '
        Me.dtpDataEmissao.AccessibleDescription = "Data Emissão"
        Me.dtpDataEmissao.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDataEmissao.Location = New System.Drawing.Point(330, 54)
        Me.dtpDataEmissao.Name = "dtpDataEmissao"
        Me.dtpDataEmissao.Size = New System.Drawing.Size(105, 23)
        Me.dtpDataEmissao.TabIndex = 4
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(445, 57)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Vencimento:"
        '
        'dtpDataVencimento
        '
        Me.dtpDataVencimento.AccessibleDescription = "Data Vencimento"
        Me.dtpDataVencimento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDataVencimento.Location = New System.Drawing.Point(540, 54)
        Me.dtpDataVencimento.Name = "dtpDataVencimento"
        Me.dtpDataVencimento.Size = New System.Drawing.Size(95, 23)
        Me.dtpDataVencimento.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 87)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Fornecedor:"
        '
        'txtCodigoFornecedor
        '
        Me.txtCodigoFornecedor.AccessibleDescription = "Fornecedor"
        Me.txtCodigoFornecedor.Location = New System.Drawing.Point(110, 84)
        Me.txtCodigoFornecedor.Name = "txtCodigoFornecedor"
        Me.txtCodigoFornecedor.Size = New System.Drawing.Size(60, 23)
        Me.txtCodigoFornecedor.TabIndex = 6
        '
        'btLocalizarFornecedor
        '
        Me.btLocalizarFornecedor.Location = New System.Drawing.Point(172, 83)
        Me.btLocalizarFornecedor.Name = "btLocalizarFornecedor"
        Me.btLocalizarFornecedor.Size = New System.Drawing.Size(25, 25)
        Me.btLocalizarFornecedor.TabStop = False
        Me.btLocalizarFornecedor.Text = "..."
        '
        'txtDescricaoFornecedor
        '
        Me.txtDescricaoFornecedor.Location = New System.Drawing.Point(200, 84)
        Me.txtDescricaoFornecedor.Name = "txtDescricaoFornecedor"
        Me.txtDescricaoFornecedor.ReadOnly = True
        Me.txtDescricaoFornecedor.Size = New System.Drawing.Size(435, 23)
        Me.txtDescricaoFornecedor.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 117)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Histórico:"
        '
        'txtCodigoHistorico
        '
        Me.txtCodigoHistorico.AccessibleDescription = "Código Histórico"
        Me.txtCodigoHistorico.Location = New System.Drawing.Point(110, 114)
        Me.txtCodigoHistorico.Name = "txtCodigoHistorico"
        Me.txtCodigoHistorico.Size = New System.Drawing.Size(60, 23)
        Me.txtCodigoHistorico.TabIndex = 7
        '
        'btLocalizarHistorico
        '
        Me.btLocalizarHistorico.Location = New System.Drawing.Point(172, 113)
        Me.btLocalizarHistorico.Name = "btLocalizarHistorico"
        Me.btLocalizarHistorico.Size = New System.Drawing.Size(25, 25)
        Me.btLocalizarHistorico.TabStop = False
        Me.btLocalizarHistorico.Text = "..."
        '
        'txtDescricaoHistorico
        '
        Me.txtDescricaoHistorico.AccessibleDescription = "Histórico"
        Me.txtDescricaoHistorico.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDescricaoHistorico.Location = New System.Drawing.Point(200, 114)
        Me.txtDescricaoHistorico.MaxLength = 255
        Me.txtDescricaoHistorico.Name = "txtDescricaoHistorico"
        Me.txtDescricaoHistorico.Size = New System.Drawing.Size(435, 23)
        Me.txtDescricaoHistorico.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 147)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Centro de Custo:"
        '
        'txtCodigoStringCentroCusto
        '
        Me.txtCodigoStringCentroCusto.AccessibleDescription = "Código do Centro de Custo"
        Me.txtCodigoStringCentroCusto.Location = New System.Drawing.Point(110, 144)
        Me.txtCodigoStringCentroCusto.Name = "txtCodigoStringCentroCusto"
        Me.txtCodigoStringCentroCusto.Size = New System.Drawing.Size(60, 23)
        Me.txtCodigoStringCentroCusto.TabIndex = 9
        '
        'btPesqCentroCusto
        '
        Me.btPesqCentroCusto.Location = New System.Drawing.Point(172, 143)
        Me.btPesqCentroCusto.Name = "btPesqCentroCusto"
        Me.btPesqCentroCusto.Size = New System.Drawing.Size(25, 25)
        Me.btPesqCentroCusto.TabStop = False
        Me.btPesqCentroCusto.Text = "..."
        '
        'txtDescrCentroCusto
        '
        Me.txtDescrCentroCusto.Location = New System.Drawing.Point(200, 144)
        Me.txtDescrCentroCusto.Name = "txtDescrCentroCusto"
        Me.txtDescrCentroCusto.ReadOnly = True
        Me.txtDescrCentroCusto.Size = New System.Drawing.Size(435, 23)
        Me.txtDescrCentroCusto.TabStop = False
        '
        'txtCodigoCentroCusto
        '
        Me.txtCodigoCentroCusto.Name = "txtCodigoCentroCusto"
        Me.txtCodigoCentroCusto.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(10, 177)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "Valor:"
        '
        'txtValor
        '
        Me.txtValor.AccessibleDescription = "Valor"
        Me.txtValor.Location = New System.Drawing.Point(110, 174)
        Me.txtValor.Name = "txtValor"
        Me.txtValor.Size = New System.Drawing.Size(105, 23)
        Me.txtValor.TabIndex = 10
        Me.txtValor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblStatus
        '
        Me.LblStatus.AutoSize = True
        Me.LblStatus.ForeColor = System.Drawing.Color.Red
        Me.LblStatus.Location = New System.Drawing.Point(445, 177)
        Me.LblStatus.Name = "LblStatus"
        '
        'txtCodigoPrincipal
        '
        Me.txtCodigoPrincipal.Name = "txtCodigoPrincipal"
        Me.txtCodigoPrincipal.Visible = False
        '
        'frmLanctoPagarSimples
        '
        Me.AccessibleDescription = "Lançamento Simplificado - Contas a Pagar"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(670, 284)
        Me.Controls.Add(Me.txtCodigoPrincipal)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ToolStripEx1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmLanctoPagarSimples"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Lançamento Simplificado - Contas a Pagar"
        Me.ToolStripEx1.ResumeLayout(False)
        Me.ToolStripEx1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolStripEx1 As FluxodeCaixa.NET.ToolStripEx
    Friend WithEvents BttNovo As System.Windows.Forms.ToolStripButton
    Friend WithEvents BttSalvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents BttExcluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BttLocalizar As System.Windows.Forms.ToolStripButton
    Friend WithEvents BttFecha As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbTipoDocumento As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtNumeroDocumento As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents dtpDataLancamento As Apoio.UI.DateTimePickerEx
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents dtpDataEmissao As Apoio.UI.DateTimePickerEx
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents dtpDataVencimento As Apoio.UI.DateTimePickerEx
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoFornecedor As System.Windows.Forms.TextBox
    Friend WithEvents btLocalizarFornecedor As System.Windows.Forms.Button
    Friend WithEvents txtDescricaoFornecedor As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoHistorico As System.Windows.Forms.TextBox
    Friend WithEvents btLocalizarHistorico As System.Windows.Forms.Button
    Friend WithEvents txtDescricaoHistorico As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoStringCentroCusto As System.Windows.Forms.TextBox
    Friend WithEvents btPesqCentroCusto As System.Windows.Forms.Button
    Friend WithEvents txtDescrCentroCusto As System.Windows.Forms.TextBox
    Friend WithEvents txtCodigoCentroCusto As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtValor As System.Windows.Forms.TextBox
    Friend WithEvents LblStatus As System.Windows.Forms.Label
    Friend WithEvents txtCodigoPrincipal As System.Windows.Forms.TextBox
End Class
