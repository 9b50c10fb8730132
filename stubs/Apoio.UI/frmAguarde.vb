' Stand-in for the maker's UI library Apoio.UI (not available here): the "please wait" window shown during
' long tasks.
Public Class frmAguarde
    Inherits Form

    Private ReadOnly lblMensagem As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}

    Public Sub New()
        Me.New("Aguarde...")
    End Sub

    Public Sub New(pMensagem As String)
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Size = New Size(320, 90)
        Me.Text = "Aguarde"
        lblMensagem.Text = pMensagem
        Me.Controls.Add(lblMensagem)
    End Sub

    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)
        Me.Refresh()
    End Sub
End Class
