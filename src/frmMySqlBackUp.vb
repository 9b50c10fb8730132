Imports System.IO
Imports MySqlConnector
Imports Modulos

''' <summary>
''' Dumps the database to a file; frmMySqlRestore inherits this form and loads such a file back instead.
''' </summary>
Public Class frmMySqlBackUp
    ''' <summary>
    ''' The message shown on success; Processar sets it, so each subclass reports its own result.
    ''' </summary>
    Protected strConcluido As String = ""
    ''' <summary>
    ''' The prefix of the error message; frmMySqlRestore replaces it in its constructor.
    ''' </summary>
    Protected strErro As String = "Erro ao criar o backup:"

    Public Sub New()
        InitializeComponent()
        ' Suggests a new file in My Documents whose name carries the current time down to the
        ' second, so backups made at different seconds never share a name.
        Me.txtArquivo.Text = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "backup_" & Format(Now, "yyyyMMdd_HHmmss") & ".sql")
    End Sub

    ''' <summary>The window that chooses the file (frmMySqlRestore opens one instead of saving).</summary>
    Protected Overridable Function DialogoArquivo() As FileDialog
        Return New SaveFileDialog With {.FileName = Me.txtArquivo.Text}
    End Function

    Private Sub btProcurar_Click(sender As Object, e As EventArgs) Handles btProcurar.Click
        ' The overridable dialog decides between saving and opening, while the filter set here
        ' applies to both.
        Using dlg As FileDialog = DialogoArquivo()
            dlg.Filter = "Arquivo SQL (*.sql)|*.sql"
            If dlg.ShowDialog(Me) = DialogResult.OK Then Me.txtArquivo.Text = dlg.FileName
        End Using
    End Sub

    Private Sub btBackup_Click(sender As Object, e As EventArgs) Handles btBackup.Click
        Dim strMsg As String = classPrincipal.TestarCampos(New Control() {Me.txtArquivo})

        If strMsg.Length > 0 Then
            MsgBox(strMsg, MsgBoxStyle.Exclamation, "Informação requerida") : Exit Sub
        End If
        ' Confirmar is a hook that always agrees here; frmMySqlRestore checks that the file exists
        ' and asks before going on.
        If Not Confirmar() Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        Try
            ' The connection string is built from the settings file read at this moment;
            ' MySqlBackup runs its statements through cmd, so the connection must be attached and
            ' opened before Processar.
            Using cn As New MySqlConnection(classMySQL.StringConexao(classMySQL.LerConfiguracao())), cmd As New MySqlCommand(), mb As New MySqlBackup(cmd)
                cmd.Connection = cn
                cn.Open()
                Processar(mb)
            End Using
            Me.Cursor = Cursors.Default
            MsgBox(strConcluido, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Concluído")
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(strErro & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Erro")
        End Try
    End Sub

    Protected Overridable Function Confirmar() As Boolean
        Return True
    End Function

    ''' <summary>Dumps the program's database (the one in the settings file) to the file.</summary>
    Protected Overridable Sub Processar(mb As MySqlBackup)
        mb.ExportToFile(Me.txtArquivo.Text)
        strConcluido = "Backup criado com sucesso." & vbNewLine & Me.txtArquivo.Text
    End Sub

    Private Sub btFechar_Click(sender As Object, e As EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

End Class
