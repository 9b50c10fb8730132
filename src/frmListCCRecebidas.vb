''' <summary>Centro de Custo - Recebidas: the instalments received (Outras.DataBaixa) in the period, per cost centre.</summary>
Public Class frmListCCRecebidas

    Public Sub New()
        InitializeComponent()
        strTitulo = "Centro de Custo - Recebidas"
    End Sub

    Protected Overrides Function Consulta() As String
        Return ConsultaCentroCusto("receber", "Recebimentos", " INNER JOIN RecebimentosBaixa b ON b.IdVencimentos = v.idVencimentos INNER JOIN Outras o ON o.IdOutra = b.IdOutros")
    End Function

End Class
