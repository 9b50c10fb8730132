' Stand-in for the maker's updater AutoUpdate (not available here). Its update server is replaced by a folder
' named in the settings (pasta_atualizacao).
Imports System.Threading

Public Module modPrincipal
    Public Enum TipoUpdate
        Sistema = 0
    End Enum

    Public strAssemblyName As String = ""
    Public strNomeSistema As String = ""
    Public intIdEmpresa As Integer
    Public intIdUsuario As Integer
End Module

Public Module modUpdate
    Public strAtualizacaoDisponivel As String = ""
    Public bolVerificacaoInicial As Boolean
    Public strMensagemErro As String = ""
    Public threadAutoUpdate As Thread

    Public Sub IniciaVerificacao(pVerificar As String, Optional pTipo As TipoUpdate = TipoUpdate.Sistema)
        strMensagemErro = "Verificação de atualizações não implementada."
        strAtualizacaoDisponivel = "E"
    End Sub

    Public Sub MontaUpdateDat(pArquivos As String, pPasta As String)
    End Sub
End Module

Public Class frmAtualizacaoAutomatica
    Inherits Form

    Public Sub ExecutarAtualizacao()
    End Sub
End Class
