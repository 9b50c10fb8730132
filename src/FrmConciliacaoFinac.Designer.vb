<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmConciliacaoFinac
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
        Me.btListar = New System.Windows.Forms.ToolStripButton()
        Me.btSalvar = New System.Windows.Forms.ToolStripButton()
        Me.btFechar = New System.Windows.Forms.ToolStripButton()
        Me.grpParametros = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCodigoConta = New System.Windows.Forms.TextBox()
        Me.btPesqConta = New System.Windows.Forms.Button()
        Me.txtDescricaoConta = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dtpInicial = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dtpFinal = New System.Windows.Forms.DateTimePicker()
        Me.lvMovimentos = New System.Windows.Forms.ListView()
        Me.chData = New System.Windows.Forms.ColumnHeader()
        Me.chTipo = New System.Windows.Forms.ColumnHeader()
        Me.chDocumento = New System.Windows.Forms.ColumnHeader()
        Me.chHistorico = New System.Windows.Forms.ColumnHeader()
        Me.chValor = New System.Windows.Forms.ColumnHeader()
        Me.chDataBanco = New System.Windows.Forms.ColumnHeader()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dtpDataBanco = New System.Windows.Forms.DateTimePicker()
        Me.ToolStrip1.SuspendLayout()
        Me.grpParametros.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btListar, Me.btSalvar, Me.btFechar})
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(700, 54)
        '
        'btListar
        '
        Me.btListar.Image = Global.FluxodeCaixa.NET.My.Resources.Resources.search
        Me.btListar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btListar.Name = "btListar"
        Me.btListar.Text = "&Listar"
        Me.btListar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btSalvar
        '
        Me.btSalvar.Image = Global.FluxodeCaixa.NET.My.Resources.Resources.accept
        Me.btSalvar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btSalvar.Name = "btSalvar"
        Me.btSalvar.Text = "&Salvar"
        Me.btSalvar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btFechar
        '
        Me.btFechar.Image = Global.FluxodeCaixa.NET.My.Resources.Resources.home
        Me.btFechar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btFechar.Name = "btFechar"
        Me.btFechar.Text = "&Fechar"
        Me.btFechar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'grpParametros
        '
        Me.grpParametros.Controls.Add(Me.Label1)
        Me.grpParametros.Controls.Add(Me.txtCodigoConta)
        Me.grpParametros.Controls.Add(Me.btPesqConta)
        Me.grpParametros.Controls.Add(Me.txtDescricaoConta)
        Me.grpParametros.Controls.Add(Me.Label2)
        Me.grpParametros.Controls.Add(Me.dtpInicial)
        Me.grpParametros.Controls.Add(Me.Label3)
        Me.grpParametros.Controls.Add(Me.dtpFinal)
        Me.grpParametros.Location = New System.Drawing.Point(12, 57)
        Me.grpParametros.Name = "grpParametros"
        Me.grpParametros.Size = New System.Drawing.Size(676, 85)
        Me.grpParametros.TabIndex = 0
        Me.grpParametros.TabStop = False
        Me.grpParametros.Text = "Parâmetros"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(25, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Conta:"
        '
        'txtCodigoConta
        '
        Me.txtCodigoConta.AccessibleDescription = "Conta Corrente"
        Me.txtCodigoConta.Location = New System.Drawing.Point(73, 22)
        Me.txtCodigoConta.Name = "txtCodigoConta"
        Me.txtCodigoConta.Size = New System.Drawing.Size(50, 23)
        Me.txtCodigoConta.TabIndex = 1
        '
        'btPesqConta
        '
        Me.btPesqConta.Image = Global.FluxodeCaixa.NET.My.Resources.Resources.search1
        Me.btPesqConta.Location = New System.Drawing.Point(129, 21)
        Me.btPesqConta.Name = "btPesqConta"
        Me.btPesqConta.Size = New System.Drawing.Size(23, 23)
        Me.btPesqConta.TabIndex = 2
        '
        'txtDescricaoConta
        '
        Me.txtDescricaoConta.Location = New System.Drawing.Point(158, 22)
        Me.txtDescricaoConta.Name = "txtDescricaoConta"
        Me.txtDescricaoConta.ReadOnly = True
        Me.txtDescricaoConta.Size = New System.Drawing.Size(510, 23)
        Me.txtDescricaoConta.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Período:"
        '
        'dtpInicial
        '
        Me.dtpInicial.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpInicial.Location = New System.Drawing.Point(73, 51)
        Me.dtpInicial.Name = "dtpInicial"
        Me.dtpInicial.Size = New System.Drawing.Size(100, 23)
        Me.dtpInicial.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(180, 55)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "a"
        '
        'dtpFinal
        '
        Me.dtpFinal.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpFinal.Location = New System.Drawing.Point(196, 51)
        Me.dtpFinal.Name = "dtpFinal"
        Me.dtpFinal.Size = New System.Drawing.Size(100, 23)
        Me.dtpFinal.TabIndex = 4
        '
        'lvMovimentos
        '
        Me.lvMovimentos.AccessibleDescription = "Movimentos"
        Me.lvMovimentos.CheckBoxes = True
        Me.lvMovimentos.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chData, Me.chTipo, Me.chDocumento, Me.chHistorico, Me.chValor, Me.chDataBanco})
        Me.lvMovimentos.FullRowSelect = True
        Me.lvMovimentos.GridLines = True
        Me.lvMovimentos.HideSelection = False
        Me.lvMovimentos.Location = New System.Drawing.Point(12, 148)
        Me.lvMovimentos.MultiSelect = False
        Me.lvMovimentos.Name = "lvMovimentos"
        Me.lvMovimentos.Size = New System.Drawing.Size(676, 270)
        Me.lvMovimentos.TabIndex = 1
        Me.lvMovimentos.View = System.Windows.Forms.View.Details
        '
        'chData
        '
        Me.chData.Text = "Data"
        Me.chData.Width = 90
        '
        'chTipo
        '
        Me.chTipo.Text = "Tipo"
        Me.chTipo.Width = 90
        '
        'chDocumento
        '
        Me.chDocumento.Text = "Documento"
        Me.chDocumento.Width = 100
        '
        'chHistorico
        '
        Me.chHistorico.Text = "Histórico"
        Me.chHistorico.Width = 185
        '
        'chValor
        '
        Me.chValor.Text = "Valor"
        Me.chValor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.chValor.Width = 90
        '
        'chDataBanco
        '
        Me.chDataBanco.Text = "Data no Banco"
        Me.chDataBanco.Width = 95
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 431)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Data no banco do movimento selecionado:"
        '
        'dtpDataBanco
        '
        Me.dtpDataBanco.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpDataBanco.Location = New System.Drawing.Point(250, 427)
        Me.dtpDataBanco.Name = "dtpDataBanco"
        Me.dtpDataBanco.Size = New System.Drawing.Size(100, 23)
        Me.dtpDataBanco.TabIndex = 2
        '
        'FrmConciliacaoFinac
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(700, 462)
        Me.Controls.Add(Me.dtpDataBanco)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lvMovimentos)
        Me.Controls.Add(Me.grpParametros)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "FrmConciliacaoFinac"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Conciliação Bancária"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.grpParametros.ResumeLayout(False)
        Me.grpParametros.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btListar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btSalvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btFechar As System.Windows.Forms.ToolStripButton
    Friend WithEvents grpParametros As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoConta As System.Windows.Forms.TextBox
    Friend WithEvents btPesqConta As System.Windows.Forms.Button
    Friend WithEvents txtDescricaoConta As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtpInicial As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dtpFinal As System.Windows.Forms.DateTimePicker
    Friend WithEvents lvMovimentos As System.Windows.Forms.ListView
    Friend WithEvents chData As System.Windows.Forms.ColumnHeader
    Friend WithEvents chTipo As System.Windows.Forms.ColumnHeader
    Friend WithEvents chDocumento As System.Windows.Forms.ColumnHeader
    Friend WithEvents chHistorico As System.Windows.Forms.ColumnHeader
    Friend WithEvents chValor As System.Windows.Forms.ColumnHeader
    Friend WithEvents chDataBanco As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents dtpDataBanco As System.Windows.Forms.DateTimePicker
End Class
