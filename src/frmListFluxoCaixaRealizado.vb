Imports ADODB
Imports Modulos
Imports GemBox.Spreadsheet

''' <summary>
''' Fluxo de Caixa - Realizado: the realised cash flow of a period of months exported to .xlsx, one column per
''' month: the opening balance (CBSaldos up to the month before the first), each cost centre's reconciled receipts
''' (+) and payments (-) of the month, and the balance at the end of each month. frmListFluxoCaixaOrcado and
''' frmListOrcamentoEfetivo inherit this form and give their title, file name and queries.
''' </summary>
Public Class frmListFluxoCaixaRealizado

    Protected strTitulo As String = "Fluxo de Caixa - Realizado"
    Protected strArquivo As String = "relFluxoCaixaRealizado_"
    ''' <summary>One column per month for each query, with this label after the month (none for one query).</summary>
    Protected strColunas() As String = {""}

    Private Sub btFechar_Click(sender As Object, e As EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    Private Sub btExportar_Click(sender As Object, e As EventArgs) Handles btExportar.Click
        ExportarRelatorio()
    End Sub

    ''' <summary>The queries of the columns: Valor (signed), Mes (yyyyMM), Codigo and Descricao of the centre, between @p0 and @p1.</summary>
    Protected Overridable Function Consultas() As String()
        Return {ConsultaRealizado()}
    End Function

    ''' <summary>The per-day screen's realised movements (reconciled, not fixed-fund accounts), per centre and month.</summary>
    Protected Function ConsultaRealizado() As String
        Dim partes As New List(Of String)
        ' Entry table, baixa table, movement table, its key, sign.
        For Each p As String() In {New String() {"receber", "recebimentosbaixa", "Outras", "IdOutra", ""}, New String() {"pagar", "vencimentosbaixa", "Outros", "IdOutro", "-"}}
            partes.Add("Select " & p(4) & "IFNULL(Sum(" & p(0) & "centrocusto.ValorCentroCusto), 0) As Valor, EXTRACT(YEAR_MONTH FROM " & p(2) & ".CBData) As Mes, " &
                "centro_custo.id_string As Codigo, centro_custo.descricao As Descricao" &
                " From centro_custo" &
                " INNER Join " & p(0) & "centrocusto ON Centro_Custo.Id = " & p(0) & "centrocusto.IdCentroCusto" &
                " INNER Join " & p(1) & " ON " & p(0) & "centrocusto.IdLancamento = " & p(1) & ".IdLancamentos" &
                " INNER JOIN " & p(2) & " ON " & p(1) & ".IdOutros = " & p(2) & "." & p(3) &
                " INNER Join Banco ON " & p(2) & ".IdBanco = Banco.id" &
                " INNER JOIN conta_corrente ON " & p(2) & ".IdConta = conta_corrente.id And banco.numero = conta_corrente.Numero_Banco" &
                " INNER JOIN Agencia ON Agencia.Id = conta_corrente.Id_Agencia And Agencia.id_banco = conta_corrente.id_banco" &
                " And banco.numero = Agencia.numero_banco And " & p(2) & ".IdAgencia = Agencia.Id" &
                " INNER JOIN " & p(0) & " ON " & p(1) & ".IdLancamentos = " & p(0) & ".IdLancamento" &
                " WHERE " & p(2) & ".CBData BetWeen @p0 And @p1 And " & p(2) & ".CBConcilia = 'S' AND conta_corrente.FundoFixo = 'N'" &
                " GROUP BY centro_custo.id_string, centro_custo.descricao, Mes")
        Next
        Return String.Join(" UNION ALL ", partes)
    End Function

    ''' <summary>The per-day screen's forecast rows (Orcamento, 'E' in and 'S' out), per centre and month.</summary>
    Protected Function ConsultaOrcado() As String
        Return "Select Sum(If(orcamento.Tipo = 'E', orcamento.Valor, -orcamento.Valor)) As Valor, EXTRACT(YEAR_MONTH FROM orcamento.`Data`) As Mes, " &
               "orcamento.CentroCusto As Codigo, orcamento.DescricaoCC As Descricao From Orcamento" &
               " Where Orcamento.Data BetWeen @p0 And @p1 And orcamento.tipo in('E', 'S')" &
               " Group By orcamento.CentroCusto, orcamento.DescricaoCC, Mes"
    End Function

    ''' <summary>Sums the queries' rows per centre and month column, then writes the sheet with the running balances.</summary>
    Private Sub ExportarRelatorio()
        Dim aguarde As New Apoio.UI.frmAguarde("Aguarde! Exportando...")
        aguarde.Show(Me)

        Dim caminho As String = ""
        If fbd.ShowDialog(Me) = DialogResult.OK Then caminho = fbd.SelectedPath
        If caminho.Length <= 0 Then
            MsgBox("Selecione o local onde será salvo o arquivo antes de continuar.", MsgBoxStyle.Exclamation, "Atenção!")
            aguarde.Close()
            Exit Sub
        End If

        Dim dataI As New Date(dtpInicial.Value.Year, dtpInicial.Value.Month, 1)
        Dim dataF As Date = New Date(dtpFinal.Value.Year, dtpFinal.Value.Month, 1).AddMonths(1).AddDays(-1)
        Dim meses As Integer = DateDiff(DateInterval.Month, dataI, dataF) + 1
        Dim nc As Integer = strColunas.Length
        Dim sql() As String = Consultas()
        Dim rs As New Recordset
        ' One line per centre, in code order; Nothing where the centre did not move.
        Dim linhas As New SortedDictionary(Of String, Object())
        Dim saldoInicial As Double = 0

        ' As in the per-day screens: every CBSaldos row up to the month before the first one.
        Dim strSaldo As String = " SELECT IFNULL(Sum(CBSaldos.Saldo),0) AS SomaSaldo " &
            " FROM ((Banco INNER JOIN Agencia ON Banco.Id = Agencia.Id_Banco) " &
            " INNER JOIN conta_corrente as Conta ON (Banco.Id = Conta.Id_Banco) AND (Agencia.Id = Conta.Id_Agencia) AND (Agencia.Id_Banco = Conta.Id_Banco)) " &
            " INNER JOIN CBSaldos ON (Conta.id = CBSaldos.IdConta) AND (Conta.Id_Agencia = CBSaldos.IdAgencia) AND (Conta.Id_Banco = CBSaldos.IdBanco) " &
            " WHERE CBSaldos.MesAno <= @p0"
        If classMySQL.Consultar(strSaldo, rs, True, CInt(Format(dataI.AddMonths(-1), "yyyyMM"))) AndAlso rs.RecordCount > 0 Then
            saldoInicial = rs.Fields("SomaSaldo").Value
        End If
        rs.Close()

        For k As Integer = 0 To nc - 1
            If classMySQL.Consultar(sql(k), rs, True, dataI, dataF) Then
                Do Until rs.EOF
                    Dim desc As String = rs.Fields("Codigo").Value.ToString & " - " & rs.Fields("Descricao").Value.ToString
                    If Not linhas.ContainsKey(desc) Then linhas.Add(desc, New Object(meses * nc - 1) {})
                    Dim i As Integer = ((rs.Fields("Mes").Value \ 100 - dataI.Year) * 12 + rs.Fields("Mes").Value Mod 100 - dataI.Month) * nc + k
                    linhas(desc)(i) = CDbl(linhas(desc)(i)) + CDbl(rs.Fields("Valor").Value)
                    rs.MoveNext()
                Loop
            End If
            rs.Close()
        Next

        If linhas.Count = 0 Then
            MsgBox("Sem registros para exportar.", MsgBoxStyle.Information, "Atenção")
            aguarde.Close()
            Exit Sub
        End If

        caminho &= IIf(Strings.Right(caminho, 1) = "\", "", "\") & strArquivo & Format(dataI, "MMyyyy") & "_" & Format(dataF, "MMyyyy") & "_" & UCase(classPrincipal.strNomeEmpresa) & "_" & Format(Now, "yyyyMMdd_HHmmss") & ".xlsx"

        Dim oWb As New ExcelFile
        Dim oWS As ExcelWorksheet = oWb.Worksheets.Add("PERIODO_" & Format(dataI, "MMyyyy") & "_" & Format(dataF, "MMyyyy"))
        Dim ultimaColuna As String = Coluna(meses * nc + 1)
        Dim ultimaLinha As Integer = linhas.Count + 7
        Dim linha As Integer = 6

        oWb.DefaultFontName = "Calibri"
        oWb.DefaultFontSize = 11 * 20
        For l As Integer = 1 To 3
            oWS.Cells.GetSubrange("A" & l, ultimaColuna & l).Merged = True
        Next
        oWS.Cells("A1").Value = BuscarDadosEmpresa("razao_social")
        oWS.Cells("A2").Value = strTitulo
        oWS.Cells("A3").Value = "Período: " & Format(dataI, "MM/yyyy") & " à " & Format(dataF, "MM/yyyy")
        oWS.Cells.GetSubrange("A1", ultimaColuna & "3").SetBorders(MultipleBorders.Top Or MultipleBorders.Bottom Or MultipleBorders.Left Or MultipleBorders.Right, Color.Black, LineStyle.Thin)
        oWS.Cells("A5").Value = "Descrição"
        oWS.Cells("A6").Value = "Saldo Inicial"
        For Each desc As String In linhas.Keys
            linha += 1
            oWS.Cells("A" & linha).Value = desc
        Next
        oWS.Cells("A" & ultimaLinha).Value = "Saldo Final"
        oWS.Columns(0).Width = 256 * 40

        ' Each column starts the month from the balance the same kind of column reached the month before.
        Dim saldo(nc - 1) As Double
        For k As Integer = 0 To nc - 1
            saldo(k) = saldoInicial
        Next
        For i As Integer = 0 To meses * nc - 1
            Dim c As String = Coluna(i + 2)
            Dim k As Integer = i Mod nc
            oWS.Cells(c & "5").Value = Format(dataI.AddMonths(i \ nc), "MM/yyyy") & If(strColunas(k) = "", "", " - " & strColunas(k))
            oWS.Cells(c & "6").Value = saldo(k)
            linha = 6
            For Each v As Object() In linhas.Values
                linha += 1
                oWS.Cells(c & linha).Value = v(i)
                saldo(k) += CDbl(v(i))
            Next
            oWS.Cells(c & ultimaLinha).Value = saldo(k)
            oWS.Cells.GetSubrange(c & "6", c & ultimaLinha).Style.NumberFormat = "#,##0.00"
            oWS.Columns(i + 1).Width = 256 * 16
        Next

        Try
            oWb.SaveXlsx(caminho)
            MsgBox("Arquivo " & caminho & " exportado com sucesso.", MsgBoxStyle.Information, "Exportado")
        Catch ex As Exception
            MsgBox("Erro ao exportar o arquivo " & caminho & ".", MsgBoxStyle.Exclamation, "Atenção")
        End Try
        aguarde.Close()
    End Sub

    ''' <summary>The letters of the n-th column (1 = A, 27 = AA).</summary>
    Private Function Coluna(ByVal n As Integer) As String
        Dim s As String = ""
        Do While n > 0
            s = Chr(65 + (n - 1) Mod 26) & s
            n = (n - 1) \ 26
        Loop
        Return s
    End Function

End Class
