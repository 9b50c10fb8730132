Partial Public Class frmLanctoPagar

    Public Sub LocalizarLanctoPagar(ByVal id As Double)
    End Sub

    Private Sub TotalizarLanctos()
    End Sub

    Private Sub TotalizarVenc()
    End Sub

End Class
