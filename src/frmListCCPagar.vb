Imports ADODB
Imports Apoio.UI
Imports Modulos
Imports System.IO

''' <summary>
''' Centro de Custo - A Pagar: the open instalments (pago = 'N') due in the period, per cost centre, printed
''' through the report viewer. The other Centro de Custo screens and the Listagem de Previsão inherit this form
''' and give only their title, report file and query.
''' </summary>
Public Class frmListCCPagar

    Protected strTitulo As String = "Centro de Custo - A Pagar"
    Protected strRelatorio As String = "relCentroCustoParcelas.rpt"

    Private Sub btFechar_Click(sender As Object, e As EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    Private Sub btImprimir_Click(sender As Object, e As EventArgs) Handles btImprimir.Click
        ImprimirRelatorio()
    End Sub

    ''' <summary>The report's rows; @p0 and @p1 are the first and the last day of the period.</summary>
    Protected Overridable Function Consulta() As String
        Return ConsultaCentroCusto("pagar", "Vencimentos", "")
    End Function

    ''' <summary>
    ''' The instalments of an entry table (pagar or receber) per cost centre: date, document, supplier, history and
    ''' the centre's share of the instalment (instalment value x centre value / all the entry's centre values), with
    ''' the centre's total. Without a baixa join they are the open instalments due in the period; with it, the
    ''' instalments paid (DataBaixa) in the period.
    ''' </summary>
    Protected Function ConsultaCentroCusto(ByVal lancto As String, ByVal venc As String, ByVal baixa As String) As String
        Dim data As String = If(baixa = "", "v.DataVencimento", "o.DataBaixa")
        Return "SELECT x.*, SUM(x.Valor) OVER (PARTITION BY x.IdCentroCusto) AS TotalCentroCusto FROM (" &
            "SELECT centro_custo.id AS IdCentroCusto, centro_custo.id_string AS CodCentroCusto, centro_custo.descricao AS DescCentroCusto, " &
            "DATE(" & data & ") AS Data, l.NumeroDocumento AS Documento, f.nome AS Fornecedor, l.Descricao AS Historico, " &
            "ROUND(v.ValorPagar * cc.ValorCentroCusto / t.ValorTotal, 2) AS Valor" &
            " FROM " & lancto & " l INNER JOIN " & venc & " v ON v.IdLancamentos = l.IdLancamento" &
            " INNER JOIN " & lancto & "centrocusto cc ON cc.IdLancamento = l.IdLancamento" &
            " INNER JOIN centro_custo ON centro_custo.id = cc.IdCentroCusto" &
            " INNER JOIN (SELECT IdLancamento, SUM(ValorCentroCusto) AS ValorTotal FROM " & lancto & "centrocusto GROUP BY IdLancamento) t ON t.IdLancamento = l.IdLancamento" &
            " LEFT JOIN " & classPrincipal.strBD_Fornecedor & ".fornecedor f ON f.id = l.Fornecedor" & baixa &
            " WHERE " & If(baixa = "", "v.pago = 'N' AND ", "") & "DATE(" & data & ") BETWEEN @p0 AND @p1" &
            ") x ORDER BY x.CodCentroCusto, x.Data, x.Documento"
    End Function

    ''' <summary>Opens the period's rows in the report viewer, with the company header and the period.</summary>
    Private Sub ImprimirRelatorio()
        Dim aguarde As New frmAguarde("Aguarde! Imprimindo...")
        aguarde.Show(Me)

        Dim rs As New Recordset
        If classMySQL.Consultar(Consulta(), rs, True, dtpInicial.Value.Date, dtpFinal.Value.Date) Then
            If rs.RecordCount = 0 Then
                MsgBox("Sem registros para imprimir.", MsgBoxStyle.Information, "Atenção")
            ElseIf File.Exists(My.Application.Info.DirectoryPath & "\Rel\" & strRelatorio) Then
                Dim rpt As New CrystalDecisions.CrystalReports.Engine.ReportDocument
                rpt.Load(My.Application.Info.DirectoryPath & "\Rel\" & strRelatorio)
                rpt.SetDataSource(rs)
                rpt.Subreports("cab_retrato.rpt").SetDataSource(classPrincipal.GetCabecalhoRelatorio(strTitulo, "Período de: " & Format(dtpInicial.Value, "dd/MM/yyyy") & " à " & Format(dtpFinal.Value, "dd/MM/yyyy"), strTitulo))
                Dim frmVis As New frmRelatorio()
                frmVis.cryRpt = rpt
                frmVis.Show(Me)
            Else
                MsgBox("O arquivo `" & strRelatorio & "` não foi encontrado!", MsgBoxStyle.Exclamation)
            End If
        End If
        aguarde.Close()
    End Sub

End Class
