<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmContabilizacao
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCodigoPrincipal = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dtDataLancamento = New Apoio.UI.DateTimePickerEx()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtValorCusto = New System.Windows.Forms.TextBox()
        Me.LblStatus = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDescricaoHistorico = New System.Windows.Forms.TextBox()
        Me.lvContabil = New System.Windows.Forms.ListView()
        Me.colConta = New System.Windows.Forms.ColumnHeader()
        Me.colDescricao = New System.Windows.Forms.ColumnHeader()
        Me.colFlag = New System.Windows.Forms.ColumnHeader()
        Me.colValor = New System.Windows.Forms.ColumnHeader()
        Me.colComplemento = New System.Windows.Forms.ColumnHeader()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Lançamento"
        '
        'txtCodigoPrincipal
        '
        Me.txtCodigoPrincipal.Location = New System.Drawing.Point(12, 30)
        Me.txtCodigoPrincipal.Name = "txtCodigoPrincipal"
        Me.txtCodigoPrincipal.ReadOnly = True
        Me.txtCodigoPrincipal.Size = New System.Drawing.Size(80, 23)
        Me.txtCodigoPrincipal.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(104, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Data Lançamento"
        '
        'dtDataLancamento
        '
        Me.dtDataLancamento.Enabled = False
        Me.dtDataLancamento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtDataLancamento.Location = New System.Drawing.Point(104, 30)
        Me.dtDataLancamento.Name = "dtDataLancamento"
        Me.dtDataLancamento.Size = New System.Drawing.Size(110, 23)
        Me.dtDataLancamento.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(226, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Valor"
        '
        'txtValorCusto
        '
        Me.txtValorCusto.Location = New System.Drawing.Point(226, 30)
        Me.txtValorCusto.Name = "txtValorCusto"
        Me.txtValorCusto.ReadOnly = True
        Me.txtValorCusto.Size = New System.Drawing.Size(110, 23)
        Me.txtValorCusto.TabIndex = 2
        Me.txtValorCusto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblStatus
        '
        Me.LblStatus.AutoSize = True
        Me.LblStatus.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LblStatus.ForeColor = System.Drawing.Color.Red
        Me.LblStatus.Location = New System.Drawing.Point(350, 33)
        Me.LblStatus.Name = "LblStatus"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 60)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Histórico"
        '
        'txtDescricaoHistorico
        '
        Me.txtDescricaoHistorico.Location = New System.Drawing.Point(12, 78)
        Me.txtDescricaoHistorico.Name = "txtDescricaoHistorico"
        Me.txtDescricaoHistorico.ReadOnly = True
        Me.txtDescricaoHistorico.Size = New System.Drawing.Size(636, 23)
        Me.txtDescricaoHistorico.TabIndex = 3
        '
        'lvContabil
        '
        Me.lvContabil.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colConta, Me.colDescricao, Me.colFlag, Me.colValor, Me.colComplemento})
        Me.lvContabil.FullRowSelect = True
        Me.lvContabil.GridLines = True
        Me.lvContabil.Location = New System.Drawing.Point(12, 112)
        Me.lvContabil.Name = "lvContabil"
        Me.lvContabil.Size = New System.Drawing.Size(636, 250)
        Me.lvContabil.TabIndex = 4
        Me.lvContabil.View = System.Windows.Forms.View.Details
        '
        'colConta
        '
        Me.colConta.Text = "Conta"
        Me.colConta.Width = 90
        '
        'colDescricao
        '
        Me.colDescricao.Text = "Descrição"
        Me.colDescricao.Width = 180
        '
        'colFlag
        '
        Me.colFlag.Text = "D/C"
        Me.colFlag.Width = 40
        '
        'colValor
        '
        Me.colValor.Text = "Valor"
        Me.colValor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colValor.Width = 90
        '
        'colComplemento
        '
        Me.colComplemento.Text = "Complemento"
        Me.colComplemento.Width = 230
        '
        'frmContabilizacao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(660, 374)
        Me.Controls.Add(Me.lvContabil)
        Me.Controls.Add(Me.txtDescricaoHistorico)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.LblStatus)
        Me.Controls.Add(Me.txtValorCusto)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.dtDataLancamento)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtCodigoPrincipal)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmContabilizacao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Contabilização"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoPrincipal As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtDataLancamento As Apoio.UI.DateTimePickerEx
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtValorCusto As System.Windows.Forms.TextBox
    Friend WithEvents LblStatus As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDescricaoHistorico As System.Windows.Forms.TextBox
    Friend WithEvents lvContabil As System.Windows.Forms.ListView
    Friend WithEvents colConta As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDescricao As System.Windows.Forms.ColumnHeader
    Friend WithEvents colFlag As System.Windows.Forms.ColumnHeader
    Friend WithEvents colValor As System.Windows.Forms.ColumnHeader
    Friend WithEvents colComplemento As System.Windows.Forms.ColumnHeader
End Class
