' Stand-in for the maker's shared library Modulos (not available here): the database access the program
' calls, over the ADODB stand-in and MySqlConnector. The connection comes from the settings file
' FluxodeCaixa.ini beside the program (written by Configurar Conexão).
Imports System.IO
Imports ADODB

Public Module classMySQL
    Public Const ArquivoConfiguracao As String = "FluxodeCaixa.ini"
    ''' <summary>The program's folder (where this library lies beside it).</summary>
    Public ReadOnly PastaPrograma As String = IO.Path.GetDirectoryName(GetType(classMySQL).Assembly.Location)
    Public dbConnection As New Connection
    Public mySqlHostName As String = ""

    ''' <summary>The settings file as key=value pairs; a missing file gives no pairs.</summary>
    Public Function LerConfiguracao() As Dictionary(Of String, String)
        Dim cfg As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim arq As String = Path.Combine(PastaPrograma, ArquivoConfiguracao)
        If File.Exists(arq) Then
            For Each linha As String In File.ReadAllLines(arq)
                Dim i As Integer = linha.IndexOf("="c)
                If i > 0 Then cfg(linha.Substring(0, i).Trim) = linha.Substring(i + 1).Trim
            Next
        End If
        Return cfg
    End Function

    Public Sub GravarConfiguracao(cfg As Dictionary(Of String, String))
        File.WriteAllLines(Path.Combine(PastaPrograma, ArquivoConfiguracao),
                           cfg.Select(Function(p) p.Key & "=" & p.Value).ToArray)
    End Sub

    Private Function Valor(cfg As Dictionary(Of String, String), chave As String, padrao As String) As String
        Return If(cfg.ContainsKey(chave) AndAlso cfg(chave) <> "", cfg(chave), padrao)
    End Function

    Public Function StringConexao(cfg As Dictionary(Of String, String)) As String
        Return "Server=" & Valor(cfg, "servidor", "localhost") & ";Port=" & Valor(cfg, "porta", "3306") &
               ";User ID=" & Valor(cfg, "usuario", "root") & ";Password=" & Valor(cfg, "senha", "") &
               ";Database=" & Valor(cfg, "banco", "fin") & ";SslMode=None;CharSet=utf8mb4;ConvertZeroDateTime=True"
    End Function

    ''' <summary>Opens the connection from the settings and sets the database names the program uses.</summary>
    Public Sub Conectar()
        Dim cfg = LerConfiguracao()
        Dim banco As String = Valor(cfg, "banco", "fin")
        mySqlHostName = Valor(cfg, "servidor", "localhost")
        classPrincipal.strBD_Contab = Valor(cfg, "banco_contab", banco)
        classPrincipal.strBD_PlanoContas = Valor(cfg, "banco_planocontas", banco)
        classPrincipal.strBD_Almox = Valor(cfg, "banco_almox", banco)
        classPrincipal.strBD_Fornecedor = classPrincipal.strBD_Almox
        classPrincipal.senha_admin = Valor(cfg, "senha_admin", "")
        If dbConnection.State = ObjectStateEnum.adStateOpen Then dbConnection.Close()
        dbConnection.Open(StringConexao(cfg))
    End Sub

    Public Sub Desconectar()
        If dbConnection.State = ObjectStateEnum.adStateOpen Then dbConnection.Close()
    End Sub

    Private Sub MostrarErro(ex As Exception, sql As String)
        MsgBox("Erro ao acessar o banco de dados:" & vbNewLine & ex.Message & vbNewLine & vbNewLine & sql, MsgBoxStyle.Critical, "Erro")
    End Sub

    Public Function Consultar(pSQL As String, pRs As Recordset, Optional pMostrarErro As Boolean = True) As Boolean
        Return Consultar(pSQL, pRs, pMostrarErro, New Object() {})
    End Function

    ''' <summary>Fills pRs with the rows of pSQL; the values bind to @p0, @p1, ... in order.</summary>
    Public Function Consultar(pSQL As String, pRs As Recordset, pMostrarErro As Boolean, ParamArray pValores() As Object) As Boolean
        Try
            If dbConnection.State <> ObjectStateEnum.adStateOpen Then Conectar()
            pRs.Open(pSQL, dbConnection, pValores)
            Return True
        Catch ex As Exception
            If pMostrarErro Then MostrarErro(ex, pSQL)
            Return False
        End Try
    End Function

    Public Function Executar(pSQL As String, Optional pMostrarErro As Boolean = True, Optional pGravarLog As Boolean = True, Optional pTimeout As Integer = 0) As Boolean
        Return Executar(pSQL, pMostrarErro, pGravarLog, pTimeout, New Object() {})
    End Function

    ''' <summary>Runs pSQL; the values bind to @p0, @p1, ... in order. pGravarLog writes failures to Trace.</summary>
    Public Function Executar(pSQL As String, pMostrarErro As Boolean, pGravarLog As Boolean, pTimeout As Integer, ParamArray pValores() As Object) As Boolean
        Try
            If dbConnection.State <> ObjectStateEnum.adStateOpen Then Conectar()
            dbConnection.Execute(pSQL, pValores, pTimeout)
            Return True
        Catch ex As Exception
            If pGravarLog Then Trace.WriteLine(ex.Message & " - " & pSQL)
            If pMostrarErro Then MostrarErro(ex, pSQL)
            Return False
        End Try
    End Function
End Module
