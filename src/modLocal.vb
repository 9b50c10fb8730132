Imports ADODB
Imports Modulos

''' <summary>
''' What this program keeps for itself: the chosen company, its name and prefix among the systems, and
''' the helpers the forms share.
''' </summary>
Module modLocal
    Public nomeSistema As String = "Fluxo de Caixa"
    Public strPrefixoTabelas As String = "fin"
    Public launchedByLauncher As Boolean = False
    Public intIdEmpresa As Integer

    ''' <summary>Fills the combo with the document types as "001 - DESCRIÇÃO".</summary>
    Public Sub CarregarTipoDocto(ByVal cbTipo As ComboBox)
        Dim rs As New Recordset
        cbTipo.Items.Clear()
        If classMySQL.Consultar("select id, descricao from tipo_documento order by id", rs, True) Then
            Do While Not rs.EOF
                cbTipo.Items.Add(Format(rs.Fields("id").Value, "000") & " - " & rs.Fields("descricao").Value.ToString)
                rs.MoveNext()
            Loop
        End If
        rs.Close()
    End Sub

    ''' <summary>A field of the chosen company's row in `empresa`.</summary>
    Public Function BuscarDadosEmpresa(ByVal pCampo As String) As String
        Dim rs As New Recordset
        BuscarDadosEmpresa = ""
        If classMySQL.Consultar("select `" & pCampo & "` from empresa where id = @p0", rs, True, intIdEmpresa) Then
            If rs.RecordCount > 0 Then BuscarDadosEmpresa = rs.Fields(pCampo).Value.ToString
        End If
        rs.Close()
    End Function

    ''' <summary>Puts the mask's dots into a code typed as digits (101001 with 9.99.999 gives 1.01.001).</summary>
    Public Function FormatConta(ByVal Conta As String, ByVal mascara As String) As String
        Dim formatada As String = ""
        Dim pos As Integer = 1
        If Trim(Conta) = "" Or Mid(Conta, 5, 1) = "." Then Return Conta
        For n As Integer = 1 To Len(Conta)
            If Mid(mascara, pos, 1) = "." Then
                formatada = formatada & "."
                pos = pos + 1
            End If
            If Not Char.IsDigit(Conta(n - 1)) Then Return ""
            formatada = formatada & Mid(Conta, n, 1)
            pos = pos + 1
        Next
        Return formatada
    End Function
End Module
