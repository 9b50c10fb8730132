Imports System.IO
Imports MySqlConnector

''' <summary>Loads a backup file into the program's database (the one in the settings file), replacing its tables.</summary>
Public Class frmMySqlRestore

    Public Sub New()
        InitializeComponent()
        strErro = "Erro ao restaurar o backup:"
        ' No file is proposed, so the user must choose one; an empty box is stopped by
        ' TestarCampos in btBackup_Click.
        Me.txtArquivo.Text = ""
    End Sub

    Protected Overrides Function DialogoArquivo() As FileDialog
        Return New OpenFileDialog
    End Function

    Protected Overrides Function Confirmar() As Boolean
        ' A missing file stops the restore before the question is asked.
        If Not File.Exists(Me.txtArquivo.Text) Then
            MsgBox("O arquivo não foi encontrado!", MsgBoxStyle.Exclamation, "Atenção") : Return False
        End If
        Return MsgBox("Os dados atuais serão substituídos pelos do backup." & vbNewLine & "Deseja continuar?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Atenção") = MsgBoxResult.Yes
    End Function

    Protected Overrides Sub Processar(mb As MySqlBackup)
        ' The file's statements run over the connection that btBackup_Click opened.
        mb.ImportFromFile(Me.txtArquivo.Text)
        strConcluido = "Backup restaurado com sucesso."
    End Sub

End Class
