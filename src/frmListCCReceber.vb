''' <summary>Centro de Custo - A Receber: the open receivable instalments due in the period, per cost centre.</summary>
Public Class frmListCCReceber

    Public Sub New()
        InitializeComponent()
        strTitulo = "Centro de Custo - A Receber"
    End Sub

    Protected Overrides Function Consulta() As String
        Return ConsultaCentroCusto("receber", "Recebimentos", "")
    End Function

End Class
