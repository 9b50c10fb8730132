<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRecebimento
    Inherits frmPagamento

    'The controls are those of frmPagamento; only the title differs.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'frmRecebimento
        '
        Me.Name = "frmRecebimento"
        Me.Text = "Recebimento"
        Me.ResumeLayout(False)

    End Sub
End Class
