' Stand-in for the maker's updater AutoUpdate (not available here). Its update server is replaced by a folder
' named in the settings (pasta_atualizacao): it holds version.dat (the newest version), update.dat (the files of
' that version, one "name;size" per line) and those files.
Imports System.IO
Imports System.Threading
Imports Modulos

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

    Friend Function PastaAtualizacao() As String
        Dim cfg = classMySQL.LerConfiguracao()
        Return If(cfg.ContainsKey("pasta_atualizacao"), cfg("pasta_atualizacao"), "")
    End Function

    Friend Function VersaoAtual() As Version
        Return Reflection.Assembly.GetEntryAssembly().GetName().Version
    End Function

    ''' <summary>Checks the update folder in the background; the result goes to strAtualizacaoDisponivel:
    ''' "S" a newer version, "N" none, "E" an error (strMensagemErro).</summary>
    Public Sub IniciaVerificacao(pVerificar As String, Optional pTipo As TipoUpdate = TipoUpdate.Sistema)
        strMensagemErro = ""
        threadAutoUpdate = New Thread(AddressOf Verificar) With {.IsBackground = True}
        threadAutoUpdate.Start()
    End Sub

    Private Sub Verificar()
        Try
            Dim pasta As String = PastaAtualizacao()
            If Not Directory.Exists(pasta) Then Throw New DirectoryNotFoundException("Pasta de atualização não encontrada: " & pasta)
            Dim arqVersao As String = Path.Combine(pasta, "version.dat")
            If File.Exists(arqVersao) AndAlso New Version(File.ReadAllText(arqVersao).Trim) > VersaoAtual() Then
                strAtualizacaoDisponivel = "S"
            Else
                strAtualizacaoDisponivel = "N"
            End If
        Catch ex As Exception
            strMensagemErro = ex.Message
            strAtualizacaoDisponivel = "E"
        End Try
    End Sub

    ''' <summary>Writes the list of the update folder's files, its sub-folders' by their relative path, and this
    ''' program's version (pArquivos: "list;version" file names; pPasta: another folder than the settings' one).</summary>
    Public Sub MontaUpdateDat(pArquivos As String, pPasta As String)
        Dim nomes() As String = pArquivos.Split(";"c)
        Dim pasta As String = If(pPasta = "", PastaAtualizacao(), pPasta)
        Try
            Dim lista = From arq In Directory.GetFiles(pasta, "*", SearchOption.AllDirectories)
                        Let nome = arq.Substring(pasta.Length).TrimStart(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
                        Where Not nomes.Contains(nome) And nome <> classMySQL.ArquivoConfiguracao
                        Select nome & ";" & New FileInfo(arq).Length
            File.WriteAllLines(Path.Combine(pasta, nomes(0)), lista.ToArray)
            File.WriteAllText(Path.Combine(pasta, nomes(1)), VersaoAtual().ToString)
            MsgBox("Arquivos " & pArquivos & " gerados em " & pasta & ".", MsgBoxStyle.Information, "Atualização Automática")
        Catch ex As Exception
            MsgBox("Não foi possível gerar os arquivos de atualização:" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "Atualização Automática")
        End Try
    End Sub
End Module
