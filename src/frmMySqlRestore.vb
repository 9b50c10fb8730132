Imports System.IO
Imports MySqlConnector
Imports Modulos

Public Class frmMySqlRestore

    Private Sub btProcurar_Click(sender As Object, e As EventArgs) Handles btProcurar.Click
        Using dlg As New OpenFileDialog With {.Filter = "Arquivo SQL (*.sql)|*.sql"}
            If dlg.ShowDialog(Me) = DialogResult.OK Then Me.txtArquivo.Text = dlg.FileName
        End Using
    End Sub

    ''' <summary>Loads the file into the program's database (the one in the settings file), replacing its tables.</summary>
    Private Sub btRestaurar_Click(sender As Object, e As EventArgs) Handles btRestaurar.Click
        Dim strMsg As String = classPrincipal.TestarCampos(New Control() {Me.txtArquivo})

        If strMsg.Length > 0 Then
            MsgBox(strMsg, MsgBoxStyle.Exclamation, "Informação requerida") : Exit Sub
        End If
        If Not File.Exists(Me.txtArquivo.Text) Then
            MsgBox("O arquivo não foi encontrado!", MsgBoxStyle.Exclamation, "Atenção") : Exit Sub
        End If
        If MsgBox("Os dados atuais serão substituídos pelos do backup." & vbNewLine & "Deseja continuar?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Atenção") <> MsgBoxResult.Yes Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        Try
            Using cn As New MySqlConnection(classMySQL.StringConexao(classMySQL.LerConfiguracao())), cmd As New MySqlCommand(), mb As New MySqlBackup(cmd)
                cmd.Connection = cn
                cn.Open()
                mb.ImportFromFile(Me.txtArquivo.Text)
            End Using
            Me.Cursor = Cursors.Default
            MsgBox("Backup restaurado com sucesso.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Concluído")
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox("Erro ao restaurar o backup:" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Erro")
        End Try
    End Sub

    Private Sub btFechar_Click(sender As Object, e As EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

End Class
