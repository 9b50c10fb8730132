<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListOrcamentoEfetivo
    Inherits frmListFluxoCaixaRealizado

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'frmListOrcamentoEfetivo
        '
        Me.Name = "frmListOrcamentoEfetivo"
        Me.Text = "Comparativo - Previsto x Realizado"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
