Public Class frmRecebimento
    Inherits Form

    Public Sub LocalizarReceb_Lacto(ByVal id As Double)
    End Sub

End Class
