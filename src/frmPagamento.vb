Public Class frmPagamento
    Inherits Form

    Public Sub LocalizarPagto_Lacto(ByVal id As Double)
    End Sub

End Class
