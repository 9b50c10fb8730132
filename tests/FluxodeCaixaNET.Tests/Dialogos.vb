Imports System.Reflection

''' <summary>
''' Answers the modal windows a call opens, so a test can run it: a Timer started before the call ticks inside
''' the modal loop, records each message box's text and answers it (with the queued answers, else OK), and
''' hands any other modal window to the action registered for its type (e.g. choosing the company).
''' </summary>
Public Class Dialogos
    Implements IDisposable

    Public ReadOnly Mensagens As New List(Of String)
    ''' <summary>Also prints each message (for a child process whose caller reads them).</summary>
    Public Eco As Boolean
    Private ReadOnly respostas As Queue(Of DialogResult)
    Private ReadOnly acoes As New Dictionary(Of Type, Action(Of Form))
    Private WithEvents relogio As New Timer With {.Interval = 40}

    Public Sub New(ParamArray respostas() As DialogResult)
        Me.respostas = New Queue(Of DialogResult)(respostas)
        relogio.Start()
    End Sub

    Public Sub Ao(Of T As Form)(acao As Action(Of T))
        acoes(GetType(T)) = Sub(f) acao(CType(f, T))
    End Sub

    Public ReadOnly Property Ultima As String
        Get
            Return If(Mensagens.Count = 0, "", Mensagens.Last)
        End Get
    End Property

    Private Sub relogio_Tick(sender As Object, e As EventArgs) Handles relogio.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If Not f.Visible Then Continue For
            If f.GetType.Name = "MessageBoxForm" Then
                Mensagens.Add(CStr(f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                If Eco Then Console.WriteLine("Mensagem: " & Mensagens.Last)
                f.DialogResult = If(respostas.Count > 0, respostas.Dequeue, DialogResult.OK)
            ElseIf f.Modal AndAlso acoes.ContainsKey(f.GetType) Then
                acoes(f.GetType)(f)
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        relogio.Dispose()
    End Sub
End Class
