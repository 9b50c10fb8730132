<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLanctoReceberSimples
    Inherits frmLanctoPagarSimples

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'frmLanctoReceberSimples
        '
        Me.AccessibleDescription = "Lançamento Simplificado - Contas a Receber"
        Me.Name = "frmLanctoReceberSimples"
        Me.Text = "Lançamento Simplificado - Contas a Receber"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
