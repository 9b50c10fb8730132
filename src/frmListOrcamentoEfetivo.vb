''' <summary>Comparativo - Previsto x Realizado: forecast and realised cash flow side by side, two columns per month.</summary>
Public Class frmListOrcamentoEfetivo

    Public Sub New()
        InitializeComponent()
        strTitulo = "Comp. Previsão x Realizado"
        strArquivo = "RelPrevisaoXRealizado_"
        strColunas = {"Prev.", "Real."}
    End Sub

    Protected Overrides Function Consultas() As String()
        Return {ConsultaOrcado(), ConsultaRealizado()}
    End Function

End Class
