<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListOrcamentoEfetivoDia
  Inherits System.Windows.Forms.Form

  'Descartar substituições de formulário para limpar a lista de componentes.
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

  'Exigido pelo Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'OBSERVAÇÃO: o procedimento a seguir será exigido pelo Windows Form Designer
  'Pode ser modificado usando o Windows Form Designer.  
  'Não o modifique usando o editor de códigos.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
    Me.btImprimir = New System.Windows.Forms.ToolStripButton()
    Me.btExportar = New System.Windows.Forms.ToolStripButton()
    Me.btFechar = New System.Windows.Forms.ToolStripButton()
    Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
    Me.pgb = New System.Windows.Forms.ToolStripProgressBar()
    Me.fbd = New System.Windows.Forms.FolderBrowserDialog()
    Me.GroupBox2 = New System.Windows.Forms.GroupBox()
    Me.dtpInicial = New System.Windows.Forms.DateTimePicker()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.ToolStrip1.SuspendLayout()
    Me.StatusStrip1.SuspendLayout()
    Me.GroupBox2.SuspendLayout()
    Me.SuspendLayout()
    '
    'ToolStrip1
    '
    Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btImprimir, Me.btExportar, Me.btFechar})
    Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
    Me.ToolStrip1.Name = "ToolStrip1"
    Me.ToolStrip1.Size = New System.Drawing.Size(375, 54)
    Me.ToolStrip1.TabIndex = 22
    Me.ToolStrip1.Text = "ToolStrip1"
    '
    'btImprimir
    '
    Me.btImprimir.Image = My.Resources.Resources.printer
    Me.btImprimir.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.btImprimir.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.btImprimir.Name = "btImprimir"
    Me.btImprimir.Size = New System.Drawing.Size(57, 51)
    Me.btImprimir.Text = "&Imprimir"
    Me.btImprimir.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    Me.btImprimir.Visible = False
    '
    'btExportar
    '
    Me.btExportar.Image = My.Resources.Resources.Excel_icon
    Me.btExportar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.btExportar.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.btExportar.Name = "btExportar"
    Me.btExportar.Size = New System.Drawing.Size(54, 51)
    Me.btExportar.Text = "&Exportar"
    Me.btExportar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    '
    'btFechar
    '
    Me.btFechar.Image = My.Resources.Resources.home
    Me.btFechar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.btFechar.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.btFechar.Name = "btFechar"
    Me.btFechar.Size = New System.Drawing.Size(46, 51)
    Me.btFechar.Text = "&Fechar"
    Me.btFechar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
    '
    'StatusStrip1
    '
    Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.pgb})
    Me.StatusStrip1.Location = New System.Drawing.Point(0, 159)
    Me.StatusStrip1.Name = "StatusStrip1"
    Me.StatusStrip1.Size = New System.Drawing.Size(375, 22)
    Me.StatusStrip1.TabIndex = 30
    Me.StatusStrip1.Text = "StatusStrip1"
    '
    'pgb
    '
    Me.pgb.Name = "pgb"
    Me.pgb.Size = New System.Drawing.Size(100, 16)
    '
    'GroupBox2
    '
    Me.GroupBox2.Controls.Add(Me.dtpInicial)
    Me.GroupBox2.Controls.Add(Me.Label4)
    Me.GroupBox2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.GroupBox2.Location = New System.Drawing.Point(12, 57)
    Me.GroupBox2.Name = "GroupBox2"
    Me.GroupBox2.Size = New System.Drawing.Size(351, 61)
    Me.GroupBox2.TabIndex = 31
    Me.GroupBox2.TabStop = False
    Me.GroupBox2.Text = "Parâmetros"
    '
    'dtpInicial
    '
    Me.dtpInicial.AccessibleDescription = "Data Inicial"
    Me.dtpInicial.CustomFormat = "MM/yyyy"
    Me.dtpInicial.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.dtpInicial.Format = System.Windows.Forms.DateTimePickerFormat.Custom
    Me.dtpInicial.Location = New System.Drawing.Point(88, 22)
    Me.dtpInicial.Name = "dtpInicial"
    Me.dtpInicial.Size = New System.Drawing.Size(64, 23)
    Me.dtpInicial.TabIndex = 1
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label4.Location = New System.Drawing.Point(50, 26)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(32, 15)
    Me.Label4.TabIndex = 4
    Me.Label4.Text = "Mês:"
    '
    'frmListOrcamentoEfetivoDia
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(375, 181)
    Me.Controls.Add(Me.GroupBox2)
    Me.Controls.Add(Me.StatusStrip1)
    Me.Controls.Add(Me.ToolStrip1)
    Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.KeyPreview = True
    Me.MaximizeBox = False
    Me.Name = "frmListOrcamentoEfetivoDia"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Comp. Previsto x Realizado p\ Dia"
    Me.ToolStrip1.ResumeLayout(False)
    Me.ToolStrip1.PerformLayout()
    Me.StatusStrip1.ResumeLayout(False)
    Me.StatusStrip1.PerformLayout()
    Me.GroupBox2.ResumeLayout(False)
    Me.GroupBox2.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
  Friend WithEvents btImprimir As System.Windows.Forms.ToolStripButton
  Friend WithEvents btExportar As System.Windows.Forms.ToolStripButton
  Friend WithEvents btFechar As System.Windows.Forms.ToolStripButton
  Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
  Friend WithEvents pgb As System.Windows.Forms.ToolStripProgressBar
  Friend WithEvents fbd As System.Windows.Forms.FolderBrowserDialog
  Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
  Friend WithEvents dtpInicial As System.Windows.Forms.DateTimePicker
  Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
