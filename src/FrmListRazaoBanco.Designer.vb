<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmListRazaoBanco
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
        Me.btImprimir = New System.Windows.Forms.ToolStripButton()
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
        Me.ToolStrip1.SuspendLayout()
        Me.grpParametros.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btImprimir, Me.btFechar})
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(560, 54)
        '
        'btImprimir
        '
        Me.btImprimir.Image = Global.FluxodeCaixa.NET.My.Resources.Resources.printer
        Me.btImprimir.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btImprimir.Name = "btImprimir"
        Me.btImprimir.Text = "&Imprimir"
        Me.btImprimir.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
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
        Me.grpParametros.Size = New System.Drawing.Size(536, 85)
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
        Me.txtDescricaoConta.Size = New System.Drawing.Size(370, 23)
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
        'FrmListRazaoBanco
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 154)
        Me.Controls.Add(Me.grpParametros)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "FrmListRazaoBanco"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Razão Lançamentos p/ Banco"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.grpParametros.ResumeLayout(False)
        Me.grpParametros.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btImprimir As System.Windows.Forms.ToolStripButton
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
End Class
