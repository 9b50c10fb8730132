' Stand-in for the maker's updater AutoUpdate (not available here): applies the update found in the update folder.
Imports System.IO
Imports Modulos

Public Class frmAtualizacaoAutomatica
    Inherits Form

    Private ReadOnly lblStatus As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}

    Public Sub New()
        Me.Text = "Atualização Automática"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Size = New Size(360, 100)
        Me.Controls.Add(lblStatus)
    End Sub

    ''' <summary>Copies the files listed in update.dat into the program's folder and its sub-folders (a file in use is
    ''' first renamed to .old), then starts the program again and ends this one.</summary>
    Public Sub ExecutarAtualizacao()
        Dim pasta As String = PastaAtualizacao()
        Try
            For Each linha As String In File.ReadAllLines(Path.Combine(pasta, "update.dat"))
                Dim nome As String = linha.Split(";"c)(0)
                Dim destino As String = Path.Combine(classMySQL.PastaPrograma, nome)
                lblStatus.Text = "Atualizando " & nome & "..."
                Me.Refresh()
                Directory.CreateDirectory(Path.GetDirectoryName(destino))
                If File.Exists(destino) Then
                    If File.Exists(destino & ".old") Then File.Delete(destino & ".old")
                    File.Move(destino, destino & ".old")
                End If
                File.Copy(Path.Combine(pasta, nome), destino)
            Next
        Catch ex As Exception
            MsgBox("Não foi possível concluir a atualização:" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "Atualização Automática")
            Me.Close()
            Exit Sub
        End Try
        Process.Start(New ProcessStartInfo(Reflection.Assembly.GetEntryAssembly().Location) With {.UseShellExecute = False})
        Application.Exit()
    End Sub
End Class
