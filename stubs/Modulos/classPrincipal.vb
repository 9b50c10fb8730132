' Stand-in for the maker's shared library Modulos (not available here): the session state and the helpers the
' program calls, with only the members it uses.
Imports System.Globalization
Imports System.IO
Imports ADODB

''' <summary>The user who logged in.</summary>
Public Class clsUsuario
    Public id As Integer
    Public nome As String = ""
    Public login As String = ""
    Public senha As String = ""
    Public perfil_menus As Integer
End Class

Public Module classPrincipal
    Public usuario As New clsUsuario
    Public strBD_Contab As String = ""
    Public strBD_PlanoContas As String = ""
    Public strBD_Fornecedor As String = ""
    Public strBD_Almox As String = ""
    Public strNomeEmpresa As String = ""
    Public senha_admin As String = ""
    Public IdConsulta As Integer
    Public IdADM As Integer
    Public intAnoMesAberto As Integer
    Public DataInicialAberto As Date
    Public DataFinalAberto As Date
    Public blnPlanoUnico As Boolean
    Public intIdSistema As Integer

    ''' <summary>Empties the form's fields: texts, lists, combos, check boxes; dates go back to today.</summary>
    Public Sub LimparForm(pControle As Control)
        For Each c As Control In pControle.Controls
            If TypeOf c Is TextBoxBase Then
                c.Text = ""
            ElseIf TypeOf c Is ComboBox Then
                CType(c, ComboBox).SelectedIndex = -1
                c.Text = ""
            ElseIf TypeOf c Is ListView Then
                CType(c, ListView).Items.Clear()
            ElseIf TypeOf c Is CheckBox Then
                CType(c, CheckBox).Checked = False
            ElseIf TypeOf c Is DateTimePicker Then
                CType(c, DateTimePicker).Value = Today
            End If
            LimparForm(c)
        Next
    End Sub

    ''' <summary>Names each empty required field (by its AccessibleDescription); "" when all are filled.</summary>
    Public Function TestarCampos(pControles() As Control) As String
        Dim msg As String = ""
        For Each c As Control In pControles
            Dim vazio As Boolean
            If TypeOf c Is ListView Then
                vazio = CType(c, ListView).Items.Count = 0
            ElseIf TypeOf c Is DateTimePicker Then
                vazio = False
            Else
                vazio = c.Text.Trim = ""
            End If
            Dim nome As String = If(String.IsNullOrEmpty(c.AccessibleDescription), c.Name, c.AccessibleDescription)
            If vazio AndAlso Not msg.Contains("- " & nome & vbNewLine) Then msg &= "- " & nome & vbNewLine
        Next
        If msg = "" Then Return ""
        Return "Preencha o(s) campo(s) obrigatório(s):" & vbNewLine & msg
    End Function

    Public Function GetLastInsertID(pTabela As String) As Long
        Dim rs As New Recordset
        If Consultar("SELECT LAST_INSERT_ID() AS id", rs, True) Then Return CLng(rs.Fields("id").Value)
        Return 0
    End Function

    ''' <summary>A number as MySQL writes it (1.234,50 or 1234.5 becomes "1234.5").</summary>
    Public Function SetDoubleMySql(pValor As Object) As String
        If IsDBNull(pValor) OrElse Not IsNumeric(pValor) Then Return "0"
        Return CDbl(pValor).ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Lets only digits and control keys reach the box (and a leading minus when allowed).</summary>
    Public Sub SomenteInteger(ByRef pTecla As Char, pCaixa As TextBox, Optional pNegativo As Boolean = False)
        If Char.IsDigit(pTecla) Or Char.IsControl(pTecla) Then Exit Sub
        If pNegativo And pTecla = "-"c And pCaixa.SelectionStart = 0 And Not pCaixa.Text.Contains("-") Then Exit Sub
        pTecla = Nothing
    End Sub

    ''' <summary>As SomenteInteger, plus one decimal comma.</summary>
    Public Sub SomenteDouble(ByRef pTecla As Char, pCaixa As TextBox, Optional pNegativo As Boolean = False)
        If pTecla = ","c And Not pCaixa.Text.Contains(",") Then Exit Sub
        SomenteInteger(pTecla, pCaixa, pNegativo)
    End Sub

    Public Function GetDataHoraMySQL() As Date
        Dim rs As New Recordset
        If Consultar("SELECT NOW() AS agora", rs, True) Then Return CDate(rs.Fields("agora").Value)
        Return Now
    End Function

    ''' <summary>The value of a `configuracoes` row, or pPadrao when there is none (pBanco: another database).</summary>
    Public Function GetConfig(pNome As String, Optional pPadrao As Object = Nothing, Optional pTipo As Object = Nothing, Optional pBanco As String = "") As Object
        Dim rs As New Recordset
        Dim tabela As String = If(pBanco = "", "configuracoes", pBanco & ".configuracoes")
        If Consultar("SELECT valor FROM " & tabela & " WHERE nome = @p0", rs, True, pNome) AndAlso rs.RecordCount > 0 Then
            Return rs.Fields("valor").Value.ToString
        End If
        Return If(pPadrao, "")
    End Function

    Public Sub SetConfig(pNome As String, pTipo As String, pValor As String, pPadrao As String)
        Executar("INSERT INTO configuracoes (nome, tipo, valor) VALUES (@p0, @p1, @p2) ON DUPLICATE KEY UPDATE tipo = @p1, valor = @p2",
                 True, True, 0, pNome, pTipo, If(pValor, pPadrao))
    End Sub

    ''' <summary>The report header: company, title, header text and subtitle, as one row.</summary>
    Public Function GetCabecalhoRelatorio(pTitulo As String, pCabecalho As String, pTitulo2 As String) As Recordset
        Dim rs As New Recordset
        Consultar("SELECT @p0 AS empresa, @p1 AS titulo, @p2 AS cabecalho, @p3 AS subtitulo, NOW() AS data_hora", rs, True,
                  strNomeEmpresa, pTitulo, pCabecalho, pTitulo2)
        Return rs
    End Function

    ''' <summary>The id of the system whose abbreviation is given (table `sistemas`), 0 when unknown.</summary>
    Public Function GetIdSistema(pAbreviacao As String) As Integer
        Dim rs As New Recordset
        If Consultar("SELECT id FROM sistemas WHERE abreviacao = @p0", rs, False, pAbreviacao) AndAlso rs.RecordCount > 0 Then
            Return CInt(rs.Fields("id").Value)
        End If
        Return 0
    End Function

    ''' <summary>Writes the audit trail (selteza.rastreamento).</summary>
    Public Sub GravaRastreamento(pDescricao As String)
        Executar("INSERT INTO selteza.rastreamento (id_sistema, id_usuario, data_hora, descricao, computador) VALUES (@p0, @p1, NOW(), @p2, @p3)",
                 False, True, 0, intIdSistema, usuario.id, pDescricao, Environment.MachineName)
    End Sub

    ''' <summary>The maker's string decoder is not available: hidden strings stay hidden.</summary>
    Public Function Crypt(pTexto As String) As String
        Throw New NotSupportedException("Crypt não está disponível.")
    End Function

    ''' <summary>Brings the databases up to date with the schema shipped in the db folder beside the program.</summary>
    Public Sub atualizaBancoDeDados(pForm As Form)
        For Each arq As String In {"selteza.sql", "schema.sql"}
            Dim caminho As String = Path.Combine(PastaPrograma, "db", arq)
            If Not File.Exists(caminho) Then Continue For
            Dim comando As String = ""
            For Each linha As String In File.ReadAllLines(caminho)
                If linha.TrimStart.StartsWith("--") Then Continue For
                comando &= linha & vbNewLine
                If linha.TrimEnd.EndsWith(";") Then
                    Executar(comando, True, True, 0)
                    comando = ""
                End If
            Next
        Next
    End Sub
End Module
