''' <summary>The receipt form: frmPagamento over receber, Recebimentos, Outras and RecebimentosBaixa.</summary>
Public Class frmRecebimento

    ''' <summary>
    ''' Every query inherited from frmPagamento now runs on the receivable tables; the names are set
    ''' before any lookup can run.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        strNome = "Recebimento"
        strLancto = "receber"
        strVenc = "Recebimentos"
        strOutro = "Outras"
        strIdOutro = "IdOutra"
        strBaixa = "RecebimentosBaixa"
    End Sub

    ''' <summary>
    ''' A public entry to the protected LocalizarLancamento, like LocalizarPagto_Lacto in the
    ''' payment form.
    ''' </summary>
    Public Sub LocalizarReceb_Lacto(ByVal id As Double)
        Call LocalizarLancamento(id)
    End Sub

    Protected Overrides Sub PesquisarVencimento()
        Call modPesquisa.PesquisarVencReceb(Me, "LocalizarVencimento", "")
    End Sub

    Protected Overrides Sub PesquisarBaixa()
        Call modPesquisa.PesquisarReceb(Me, "Localizar", "")
    End Sub

End Class
