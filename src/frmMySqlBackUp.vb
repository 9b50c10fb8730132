Imports System.IO
Imports MySqlConnector
Imports Modulos

Public Class frmMySqlBackUp

    Private Sub frmMySqlBackUp_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.txtArquivo.Text = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "backup_" & Format(Now, "yyyyMMdd_HHmmss") & ".sql")
    End Sub

    Private Sub btProcurar_Click(sender As Object, e As EventArgs) Handles btProcurar.Click
        Using dlg As New SaveFileDialog With {.Filter = "Arquivo SQL (*.sql)|*.sql", .FileName = Me.txtArquivo.Text}
            If dlg.ShowDialog(Me) = DialogResult.OK Then Me.txtArquivo.Text = dlg.FileName
        End Using
    End Sub

    ''' <summary>Dumps the program's database (the one in the settings file) to the file.</summary>
    Private Sub btBackup_Click(sender As Object, e As EventArgs) Handles btBackup.Click
        Dim strMsg As String = classPrincipal.TestarCampos(New Control() {Me.txtArquivo})

        If strMsg.Length > 0 Then
            MsgBox(strMsg, MsgBoxStyle.Exclamation, "Informação requerida") : Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        Try
            Using cn As New MySqlConnection(classMySQL.StringConexao(classMySQL.LerConfiguracao())), cmd As New MySqlCommand(), mb As New MySqlBackup(cmd)
                cmd.Connection = cn
                cn.Open()
                mb.ExportToFile(Me.txtArquivo.Text)
            End Using
            Me.Cursor = Cursors.Default
            MsgBox("Backup criado com sucesso." & vbNewLine & Me.txtArquivo.Text, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Concluído")
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox("Erro ao criar o backup:" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Erro")
        End Try
    End Sub

    Private Sub btFechar_Click(sender As Object, e As EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

End Class
