''' <summary>
''' Adds no members or handlers of its own to the form.
''' </summary>
Public Class frmTeste

End Class
