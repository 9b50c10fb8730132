<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMySqlRestore
    Inherits frmMySqlBackUp

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'btBackup
        '
        Me.btBackup.Text = "&Restaurar"
        '
        'frmMySqlRestore
        '
        Me.Name = "frmMySqlRestore"
        Me.Text = "Restaurar Backup"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
