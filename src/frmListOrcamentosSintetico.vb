' Builds a summary listing of budget forecast rows (Orcamento), filtered by a date range, an
' optional cost center and the entry or exit type, and then either prints it or exports it. Both
' the print and the export path first clear the current user's rows in rel_orcamento_sintetico,
' copy the matching forecasts into it one INSERT at a time, and then read those rows back. So that
' staging table is state shared per usuario.id, and the delete, insert, select order must hold.
' The print path hands the rows to a Crystal Report; the export path writes an xlsx file through
' GemBox. The cost center controls fill txtCodCentroCusto and txtDescCentroCusto through the two
' Localizar lookups.
Imports Modulos.classPrincipal
Imports Modulos.classMySQL
Imports ADODB
Imports Apoio.UI
Imports CrystalDecisions.Shared
Imports System.IO
Imports GemBox.Spreadsheet

Public Class frmListOrcamentosSintetico

    Private Sub btFechar_Click(sender As Object, e As EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    Private Sub btImprimir_Click(sender As Object, e As EventArgs) Handles btImprimir.Click
        ImprimirRelatorio()
    End Sub
    Private Sub ImprimirRelatorio()

        ' The wait window is closed before each Exit Sub and again at the end, so any new early
        ' return must close it too.
        Dim aguarde As New frmAguarde("Aguarde! Imprimindo...")
        aguarde.Show(Me)
        Dim nomeRelatorio As String = "\Rel\relOrcamentoSintetico.rpt"
        Dim rpt As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim strSql As String = ""
        Dim rs As New Recordset, rsCR As New Recordset
        Dim pagFolha As String = "Página"
        Dim tituloRelatorio As String = ""

        strSql = " Select * From Orcamento "
        ' Dates are sent as yyyy-MM-dd text without a time part, and BETWEEN includes both ends of
        ' the range.
        strSql &= " WHERE Orcamento.Data BetWeen '" & Format(dtpInicial.Value, "yyyy-MM-dd") & "' And '" & Format(dtpFinal.Value, "yyyy-MM-dd") & "' "

        ' The code typed in the text box filters only while the checkbox is ticked.
        If chkCentroCusto.Checked Then
            strSql &= " and orcamento.CentroCusto ='" & EscaparSql(txtCodCentroCusto.Text) & "'"
        End If

        If RbtEntrada.Checked = True Then
            tituloRelatorio = "Listagem de Previsão Entrada - Centro de Custo"
            strSql &= " and orcamento.tipo = 'E'"
        Else
            tituloRelatorio = "Listagem de Previsão Saida - Centro de Custo"
            strSql &= " and orcamento.tipo = 'S'"
        End If

        strSql &= " ORDER BY Data"

        If Consultar(strSql, rs, True) Then
            If rs.RecordCount > 0 Then
                ' Only this user's staging rows are deleted, so runs by other users stay intact.
                ' The old rows go before any insert, so the report holds only this run's
                ' forecasts.
                Executar("delete from rel_orcamento_sintetico where idusuario = " & usuario.id, True, True, 0)
                pgb.Minimum = 0
                ' The bar's maximum equals the row count and rises by one per insert, so it is
                ' full right after the last row.
                pgb.Maximum = rs.RecordCount
                pgb.Value = 0
                While Not rs.EOF

                    strSql = " Insert into rel_orcamento_sintetico SET "
                    ' Each forecast becomes one staging row with its code, its description and its
                    ' value. SetDoubleMySql turns the value into SQL numeric text.
                    strSql &= "CodCentroCusto = '" & EscaparSql(rs.Fields("CentroCusto").Value.ToString) & "', "
                    strSql &= "DescCentroCusto = '" & EscaparSql(rs.Fields("DescricaoCC").Value.ToString) & "', "
                    strSql &= "ValorOrcamento = " & SetDoubleMySql(rs.Fields("Valor").Value) & ", "
                    strSql &= "DataInclusao = Now(), IdUsuario = " & usuario.id
                    Executar(strSql, True, True, 0)
                    pgb.Value += 1

                    rs.MoveNext()
                End While
            Else
                MsgBox("Sem registros para imprimir.", MsgBoxStyle.Information, "Atenção")
                aguarde.Close()
                Exit Sub
            End If
            rs.Close()
        Else
            ' A failed query stops here, so this user's rows of an earlier run are not shown.
            aguarde.Close()
            Exit Sub
        End If
        ' Only rows tagged with this user's id are read back, which keeps concurrent users'
        ' reports apart.
        strSql = "select * from rel_orcamento_sintetico where idusuario = " & usuario.id & " order by id "

        If Consultar(strSql, rsCR, True) Then
            ' The report opens only when the .rpt file exists next to the executable and the
            ' staging query returned rows.
            If File.Exists(My.Application.Info.DirectoryPath & nomeRelatorio) And rsCR.RecordCount > 0 Then
                rpt.Load(My.Application.Info.DirectoryPath & nomeRelatorio)
                rpt.SetDataSource(rsCR)
                ' The header subreport gets its own data source: the title, a period line in
                ' dd/MM/yyyy format, and the title again.
                rpt.Subreports("cab_retrato.rpt").SetDataSource(GetCabecalhoRelatorio(tituloRelatorio, "Período de: " & Format(dtpInicial.Value, "dd/MM/yyyy") & " à " & Format(dtpFinal.Value, "dd/MM/yyyy"), tituloRelatorio))
                ' These four report parameters are set right before the viewer form takes
                ' ownership of the loaded document.
                rpt.SetParameterValue("pZebrado", 0)
                rpt.SetParameterValue("pImprimirRodape", 1)
                rpt.SetParameterValue("pPaginaFolha", pagFolha)
                rpt.SetParameterValue("pPagina", 0)
                Dim frmVis As New frmRelatorio()
                frmVis.cryRpt = rpt
                frmVis.Show(Me)
            Else
                MsgBox("O arquivo `relOrcamentoSintetico.rpt` não foi encontrado!", MsgBoxStyle.Exclamation)
            End If
        End If
        aguarde.Close()
    End Sub

    Private Sub btExportar_Click(sender As Object, e As EventArgs) Handles btExportar.Click
        Exportar()
    End Sub
    Private Sub Exportar()

        Dim aguarde As New frmAguarde("Aguarde! Exportando...")
        aguarde.Show(Me)
        Dim local As String = ""

        ' If the dialog is cancelled, local stays empty and the check below ends the export.
        If fbd.ShowDialog(Me) = DialogResult.OK Then local = fbd.SelectedPath

        ' A cancelled dialog or an empty path stops the export before any query or table change.
        If Not local.Length > 0 Then
            MsgBox("Selecione o local onde será salvo o arquivo antes de continuar.", MsgBoxStyle.Exclamation, "Atenção!")
            aguarde.Close()
            Exit Sub
        End If

        Dim strSql As String = ""
        Dim rs As New Recordset
        Dim tituloRelatorio As String = ""

        strSql = " Select * From Orcamento "
        strSql &= " WHERE Orcamento.Data BetWeen '" & Format(dtpInicial.Value, "yyyy-MM-dd") & "' And '" & Format(dtpFinal.Value, "yyyy-MM-dd") & "' "

        If chkCentroCusto.Checked Then
            strSql &= " and orcamento.CentroCusto ='" & EscaparSql(txtCodCentroCusto.Text) & "'"
        End If

        If RbtEntrada.Checked = True Then
            tituloRelatorio = "Listagem de Previsão Entrada - Centro de Custo"
            strSql &= " and orcamento.tipo = 'E'"
        Else
            tituloRelatorio = "Listagem de Previsão Saida - Centro de Custo"
            strSql &= " and orcamento.tipo = 'S'"
        End If

        strSql &= " ORDER BY Data"
        Dim ttvalor As Double
        If Consultar(strSql, rs, True) Then
            If rs.RecordCount > 0 Then
                Executar("delete from rel_orcamento_sintetico where idusuario = " & usuario.id, True, True, 0)
                pgb.Minimum = 0
                pgb.Maximum = rs.RecordCount
                pgb.Value = 0
                While Not rs.EOF

                    strSql = " Insert into rel_orcamento_sintetico SET "
                    ' The raw field value is passed as is, since EscaparSql concatenates it with
                    ' "" before escaping.
                    strSql &= "CodCentroCusto = '" & EscaparSql(rs.Fields("CentroCusto").Value) & "', "
                    strSql &= "DescCentroCusto = '" & EscaparSql(rs.Fields("DescricaoCC").Value.ToString) & "', "
                    strSql &= "ValorOrcamento = " & SetDoubleMySql(rs.Fields("Valor").Value) & ", "
                    strSql &= "DataInclusao = Now(), IdUsuario = " & usuario.id
                    Executar(strSql, True, True, 0)
                    pgb.Value += 1

                    rs.MoveNext()
                End While
            Else
                MsgBox("Sem registros para exportar.", MsgBoxStyle.Information, "Atenção")
                aguarde.Close()
                Exit Sub
            End If
            rs.Close()
        Else
            ' A failed query stops here, so this user's rows of an earlier run are not shown.
            aguarde.Close()
            Exit Sub
        End If

        ' This read-back has no ORDER BY, so the sheet's row order is whatever the database
        ' returns.
        strSql = "select * from rel_orcamento_sintetico where idusuario = " & usuario.id & "" & ""

        If Consultar(strSql, rs, True) Then
            If rs.RecordCount > 0 Then

                ' A backslash is added only when the folder does not already end in one. For
                ' example, "D:\" stays as it is and "D:\Saida" becomes "D:\Saida\". The name joins
                ' both picker dates as ddMMyyyy with the current time as yyyyMMdd_HHmmss, so
                ' repeated exports do not overwrite each other.
                local &= IIf(Microsoft.VisualBasic.Right(local, 1) = "\", "", "\") & "relListagemPrevisaoCentroCusto_" & Format(dtpInicial.Value, "ddMMyyyy") & "_" & Format(dtpFinal.Value, "ddMMyyyy") & "_" & Format(Now(), "yyyyMMdd_HHmmss") & ".xlsx"
                ' colFin marks the last used column, and every merged header range and border
                ' below spans from A to it.
                Dim colFin As String = "C"
                ' l is the current sheet row. Row 5 holds the column headings, so data starts at
                ' row 6.
                Dim l As Double = 5
                Dim ef As New ExcelFile
                ttvalor = 0
                'Add an empty ExcelWorksheet.
                ef.Worksheets.Add("MESANO_" & Format(dtpInicial.Value, "ddMMyyyy") & "_" & Format(dtpFinal.Value, "ddMMyyyy"))

                'Set default font name and size.
                ef.DefaultFontName = "Calibri"
                ' GemBox font sizes are in twentieths of a point, so 220 is 11 pt and 16 * 20
                ' below is 16 pt.
                ef.DefaultFontSize = 220

                'Regions can be defined using both range and regular cell indices.
                ef.Worksheets(0).Cells.GetSubrange("A1", colFin & "1").Merged = True
                ef.Worksheets(0).Cells.GetSubrange("A2", colFin & "2").Merged = True
                ef.Worksheets(0).Cells.GetSubrange("A3", colFin & "3").Merged = True
                ef.Worksheets(0).Cells.GetSubrange("A2", colFin & "2").Style.FillPattern.SetSolid(Color.White)
                ef.Worksheets(0).Cells.GetSubrange("A3", colFin & "3").Style.FillPattern.SetSolid(Color.White)

                ef.Worksheets(0).Cells("A1").Style.Font.Size = 16 * 20
                ef.Worksheets(0).Cells("A1").Style.Font.Italic = True
                ef.Worksheets(0).Cells("A1").Style.Font.Weight = ExcelFont.BoldWeight
                ' Row 1 holds the company name from BuscarDadosEmpresa, row 2 the title and row 3
                ' the period, each merged across A to C.
                ef.Worksheets(0).Cells("A1").Value = BuscarDadosEmpresa("razao_social")
                ef.Worksheets(0).Cells.GetSubrange("A1", colFin & "1").SetBorders(MultipleBorders.Top, Color.Black, LineStyle.Thin)
                ef.Worksheets(0).Cells.GetSubrange("A1", colFin & "1").SetBorders(MultipleBorders.Bottom, Color.Black, LineStyle.Thin)

                ef.Worksheets(0).Cells("A2").Style.Font.Size = 16 * 20
                ef.Worksheets(0).Cells("A2").Style.Font.Italic = True
                ef.Worksheets(0).Cells("A2").Value = tituloRelatorio

                ef.Worksheets(0).Cells("A3").Value = "Período: " & Format(dtpInicial.Value, "dd/MM/yyyy") & " à " & Format(dtpFinal.Value, "dd/MM/yyyy")
                ef.Worksheets(0).Cells.GetSubrange("A3", colFin & "3").SetBorders(MultipleBorders.Bottom, Color.Black, LineStyle.Thin)

                ef.Worksheets(0).Cells.GetSubrange("A1", "A3").SetBorders(MultipleBorders.Left, Color.Black, LineStyle.Thin)
                ' The left border on column A and the right border on column C close the box
                ' around the three header rows.
                ef.Worksheets(0).Cells.GetSubrange("C1", colFin & "3").SetBorders(MultipleBorders.Right, Color.Black, LineStyle.Thin)

                ef.Worksheets(0).Cells("A5").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                ef.Worksheets(0).Cells("A5").Style.Font.Weight = ExcelFont.BoldWeight
                ef.Worksheets(0).Cells("A5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
                ef.Worksheets(0).Cells("A5").Value = "Centro de Custo"

                ef.Worksheets(0).Cells("B5").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                ef.Worksheets(0).Cells("B5").Style.Font.Weight = ExcelFont.BoldWeight
                ef.Worksheets(0).Cells("B5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
                ef.Worksheets(0).Cells("B5").Value = "Descrição"

                ef.Worksheets(0).Cells("C5").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                ef.Worksheets(0).Cells("C5").Style.Font.Weight = ExcelFont.BoldWeight
                ef.Worksheets(0).Cells("C5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
                ef.Worksheets(0).Cells("C5").Value = "Vlr Previsto (R$)"

                ef.Worksheets(0).Columns(0).Width = 365 * 12
                ef.Worksheets(0).Columns(1).Width = 365 * 20
                ef.Worksheets(0).Columns(2).Width = 365 * 12

                While Not rs.EOF

                    ' l is raised before writing, so the first record lands on row 6.
                    l += 1
                    ef.Worksheets(0).Cells("A" & l).Value = rs.Fields("CodCentroCusto").Value
                    ef.Worksheets(0).Cells("B" & l).Value = rs.Fields("DescCentroCusto").Value
                    ef.Worksheets(0).Cells("C" & l).Value = rs.Fields("ValorOrcamento").Value
                    ef.Worksheets(0).Cells("C" & l).Style.NumberFormat = "#,##0.00"
                    ' The total is summed from the same values written to column C, so it matches
                    ' the listed rows.
                    ttvalor += rs.Fields("ValorOrcamento").Value
                    rs.MoveNext()
                End While
                ' Skipping two rows leaves one blank row before the total. For example, 3 records
                ' fill rows 6 to 8, l reaches 8, and the total goes on row 10.
                l += 2
                ef.Worksheets(0).Cells("B" & l).Style.Font.Weight = ExcelFont.BoldWeight
                ef.Worksheets(0).Cells("B" & l).Value = "Total Previsto (R$):"
                ef.Worksheets(0).Cells("C" & l).Style.Font.Weight = ExcelFont.BoldWeight
                ef.Worksheets(0).Cells("C" & l).Value = ttvalor
                ef.Worksheets(0).Cells("C" & l).Style.NumberFormat = "#,##0.00"
                ' A failed save is caught and reported with the path. In that case no success
                ' message is shown.
                Try
                    ef.SaveXlsx(local)
                    MsgBox("Arquivo " & local & " exportado com sucesso.", MsgBoxStyle.Information, "Exportado")
                Catch ex As Exception
                    MsgBox("Erro ao exportar o arquivo " & local & ".", MsgBoxStyle.Exclamation, "Atenção")
                End Try


            End If
        End If
        aguarde.Close()
    End Sub

    Private Sub chkCentroCusto_CheckStateChanged(sender As Object, e As EventArgs) Handles chkCentroCusto.CheckStateChanged
        ' The cost center group is enabled only while the box is ticked. Unticking it clears both
        ' text boxes, so no stale code remains when the box is ticked again.
        If chkCentroCusto.Checked Then
            grbCentroCusto.Enabled = True
            txtCodCentroCusto.Focus()
        Else
            grbCentroCusto.Enabled = False
            txtCodCentroCusto.Text = ""
            txtDescCentroCusto.Text = ""
        End If
    End Sub

    Private Sub txtCodCentroCusto_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCodCentroCusto.KeyDown
        ' Enter on an empty box does nothing. Otherwise the typed code is reformatted with the
        ' mask from the conta.Mascaracentro setting and then looked up.
        If e.KeyCode = Keys.Enter And txtCodCentroCusto.Text.Length > 0 Then
            Dim mascara As String = Modulos.classPrincipal.GetConfig("conta.Mascaracentro", Nothing, Nothing, "")
            txtCodCentroCusto.Text = modLocal.FormatConta(txtCodCentroCusto.Text, mascara)
            LocalizarCentroCustoString(txtCodCentroCusto.Text)
        ElseIf e.KeyCode = Keys.F3 Then
            ' F3 searches with an empty filter, while the button below restricts the search to
            ' ativo=1. Both pass this form and the name LocalizarCentroCusto to the search.
            modPesquisa.PesquisarCentroCusto(Me, "LocalizarCentroCusto", "")
        End If
    End Sub

    Private Sub btPesqCentroCusto_Click(sender As Object, e As EventArgs) Handles btPesqCentroCusto.Click
        modPesquisa.PesquisarCentroCusto(Me, "LocalizarCentroCusto", "ativo=1")
    End Sub

    Private Sub btLimparCentroCusto_Click(sender As Object, e As EventArgs) Handles btLimparCentroCusto.Click
        txtCodCentroCusto.Text = ""
        txtDescCentroCusto.Text = ""
        txtCodCentroCusto.Focus()
    End Sub
    ''' <summary>
    ''' Both boxes are cleared first, so an id that matches no active analytic cost center leaves
    ''' them empty. A match shows id_string, which is the code that the Orcamento.CentroCusto filter
    ''' compares against.
    ''' </summary>
    Sub LocalizarCentroCusto(ByVal id As Double)

        Dim strSQL As String = "Select * from centro_custo where id=" & id & " And ativo=1 And analitico=1"
        Dim rs As New Recordset
        txtCodCentroCusto.Text = ""
        txtDescCentroCusto.Text = ""

        If Consultar(strSQL, rs, True) Then
            If rs.RecordCount > 0 Then
                txtCodCentroCusto.Text = rs.Fields("id_string").Value.ToString
                txtDescCentroCusto.Text = rs.Fields("descricao").Value.ToString
            End If
        End If

    End Sub
    ''' <summary>
    ''' Same clearing rule as LocalizarCentroCusto, but on a match it keeps the code as typed and
    ''' only fills the description.
    ''' </summary>
    Sub LocalizarCentroCustoString(ByVal id_string As String)

        Dim strSQL As String = "Select * from centro_custo where id_string='" & EscaparSql(id_string) & "' and ativo=1 And analitico=1"
        Dim rs As New Recordset
        txtCodCentroCusto.Text = ""
        txtDescCentroCusto.Text = ""

        If Consultar(strSQL, rs, True) Then
            If rs.RecordCount > 0 Then
                txtCodCentroCusto.Text = id_string
                txtDescCentroCusto.Text = rs.Fields("descricao").Value.ToString
            End If
        End If

    End Sub

    ''' <summary>
    ''' Backslashes are doubled, then single quotes are doubled. For example, O'Brien\x becomes
    ''' O''Brien\\x, and a Nothing value becomes an empty string through the concatenation with "".
    ''' </summary>
    Private Function EscaparSql(ByVal valor As Object) As String
        Return Replace(Replace(valor & "", "\", "\\"), "'", "''")
    End Function
End Class
