''' <summary>Fluxo - Previsão: the forecast (Orcamento) cash flow of a period of months, one column per month.</summary>
Public Class frmListFluxoCaixaOrcado

    Public Sub New()
        InitializeComponent()
        strTitulo = "Fluxo - Orçado"
        strArquivo = "relFluxoOrcado_"
    End Sub

    Protected Overrides Function Consultas() As String()
        Return {ConsultaOrcado()}
    End Function

End Class
