''' <summary>
''' Simplified receivable: the fields and checks of frmLanctoPagarSimples over receber (Simples = 'S'),
''' recebervalor, Recebimentos and recebercentrocusto.
''' </summary>
Public Class frmLanctoReceberSimples

    Public Sub New()
        InitializeComponent()
        strTabela = "receber"
        strTabelaValor = "recebervalor"
        strTabelaVencimento = "Recebimentos"
        strTabelaCentroCusto = "recebercentrocusto"
        intTipo = 3
    End Sub

    Protected Overrides Sub Pesquisar()
        modPesquisa.PesquisarLanctoReceberSimples(Me, "LocalizarLanctoReceberSimples", "")
    End Sub

    Public Sub LocalizarLanctoReceberSimples(ByVal id As Double)
        Localizar(id)
    End Sub

End Class
