''' <summary>Centro de Custo - Pagas: the instalments paid (Outros.DataBaixa) in the period, per cost centre.</summary>
Public Class frmListCCPagas

    Public Sub New()
        InitializeComponent()
        strTitulo = "Centro de Custo - Pagas"
    End Sub

    Protected Overrides Function Consulta() As String
        Return ConsultaCentroCusto("pagar", "Vencimentos", " INNER JOIN VencimentosBaixa b ON b.IdVencimentos = v.idVencimentos INNER JOIN Outros o ON o.IdOutro = b.IdOutros")
    End Function

End Class
