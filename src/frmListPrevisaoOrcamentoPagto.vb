''' <summary>Listagem de Previsão: the forecast (Orcamento) rows of the period, in date order.</summary>
Public Class frmListPrevisaoOrcamentoPagto

    Public Sub New()
        InitializeComponent()
        strTitulo = "Listagem de Previsão"
        strRelatorio = "relPrevisaoOrcamento.rpt"
    End Sub

    Protected Overrides Function Consulta() As String
        Return "Select Orcamento.IdOrc, Orcamento.`Data`, Orcamento.CentroCusto, Orcamento.DescricaoCC, Orcamento.Descricao, Orcamento.Fornecedor, " &
               "Orcamento.DescricaoForn, Orcamento.Tipo, Orcamento.Valor From Orcamento Where Orcamento.Data BetWeen @p0 And @p1 ORDER BY Orcamento.Data, Orcamento.IdOrc"
    End Function

End Class
