Imports MySqlConnector
Imports Modulos

Public Class frmMySqlConfig

    ''' <summary>Each text box holds the settings-file key named in its Tag.</summary>
    Private Sub frmMySqlConfig_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim cfg = classMySQL.LerConfiguracao()
        ' Only text boxes placed directly on the form are visited, each keyed by its Tag; a Tag
        ' missing from the file leaves that box as it was.
        For Each txt As TextBox In Me.Controls.OfType(Of TextBox)()
            If cfg.ContainsKey(txt.Tag) Then txt.Text = cfg(txt.Tag)
        Next
    End Sub

    ''' <summary>The settings file as read, with the typed values in place.</summary>
    Private Function ConfiguracaoDigitada() As Dictionary(Of String, String)
        ' Starting from the file as read keeps any keys that have no text box; each box then
        ' overwrites or adds its Tag's entry with the trimmed text.
        Dim cfg = classMySQL.LerConfiguracao()
        For Each txt As TextBox In Me.Controls.OfType(Of TextBox)()
            cfg(txt.Tag) = Trim(txt.Text)
        Next
        Return cfg
    End Function

    Private Sub btTestar_Click(sender As Object, e As EventArgs) Handles btTestar.Click
        Try
            ' The test uses the typed values, not the saved ones, and gives up after ten seconds;
            ' it saves nothing.
            Using cn As New MySqlConnection(classMySQL.StringConexao(ConfiguracaoDigitada()) & ";Connection Timeout=10")
                cn.Open()
            End Using
            MsgBox("Conexão realizada com sucesso!", MsgBoxStyle.Information, "Atenção")
        Catch ex As Exception
            MsgBox("Não foi possível conectar ao servidor MySQL:" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "Atenção")
        End Try
    End Sub

    Private Sub btSalvar_Click(sender As Object, e As EventArgs) Handles btSalvar.Click
        ' The typed values are written without being tested first.
        classMySQL.GravarConfiguracao(ConfiguracaoDigitada())
        MsgBox("Configurações salvas com sucesso." & vbNewLine & "A nova conexão será usada na próxima vez que o sistema for iniciado.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Salvo.")
    End Sub

    Private Sub btFechar_Click(sender As Object, e As EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

End Class
