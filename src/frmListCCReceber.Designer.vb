<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListCCReceber
    Inherits frmListCCPagar

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'frmListCCReceber
        '
        Me.Name = "frmListCCReceber"
        Me.Text = "Centro de Custo - A Receber"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
