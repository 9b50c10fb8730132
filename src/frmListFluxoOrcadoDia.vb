Imports ADODB
Imports Modulos
Imports Modulos.classPrincipal

''' <summary>
''' Form that asks for a month and exports its budgeted daily cash flow. It has Orcamento entries of
''' type 'E' (inflow) and 'S' (outflow), starts from the CBSaldos balances of the previous months,
''' and writes one spreadsheet column per day.
''' </summary>
Public Class frmListFluxoOrcadoDia

    ''' <summary>
    ''' Closes the form without touching the database, so the rows this user's last export left in
    ''' rel_fluxo_caixa_periodo_dia stay there until the next export deletes them.
    ''' </summary>
    Private Sub btFechar_Click(sender As Object, e As EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The whole export runs inside this click, on the form's own thread: the database statements,
    ''' the sheet building and the save all finish before the handler returns.
    ''' </summary>
    Private Sub btExportar_Click(sender As Object, e As EventArgs) Handles btExportar.Click
        Me.ExportarRelatorio()
    End Sub

    ''' <summary>
    ''' Builds the month's day-by-day budgeted cash flow in rel_fluxo_caixa_periodo_dia for the
    ''' current user and then writes it to an .xlsx file. The order is fixed: choose the folder,
    ''' clear the user's rows, take the opening balance, find the last day with entries, seed the
    ''' 'Saldo Inicial' row, insert one row per entry with running balances, read the rows back, and
    ''' build the sheet.
    ''' </summary>
    Private Sub ExportarRelatorio()
        ' Inicia tela de aguarde
        Dim aguarde As New Apoio.UI.frmAguarde("Aguarde! Exportando...")
        ' Show is modeless, so execution goes straight on to the folder dialog while the wait
        ' window stays on screen above this form.
        aguarde.Show(Me)

        ' caminho holds only the chosen folder at first. Once the report rows have been read back,
        ' the file name is appended to it, and that full path is what SaveXlsx receives and what
        ' both result messages show.
        Dim caminho As String = ""

        ' The folder is taken only when the dialog answers OK. A cancel leaves the path empty,
        ' which stops the export.
        If fbd.ShowDialog(Me) = DialogResult.OK Then caminho = fbd.SelectedPath

        ' Every early exit has to close the wait window that was opened above it.
        If caminho.Length <= 0 Then
            ' The form stays open after this message, so the user can press export again and pick
            ' a folder.
            MsgBox("Selecione o local onde será salvo o arquivo antes de continuar.", MsgBoxStyle.Exclamation, "Atenção!")
            aguarde.Close()
            Exit Sub
        End If

        ' One string is rebuilt for each statement in turn: the delete, the balance sum, both
        ' Orcamento queries, each seed INSERT or UPDATE, each entry INSERT and the final SELECT.
        ' Every value is concatenated into the text, so each one has to already be in a form MySQL
        ' reads as intended.
        Dim sql As String = ""

        Dim rs As New Recordset
        Dim rsSaldoAtual As New Recordset
        Dim rs2 As New Recordset

        ' saldoAnterior first takes the opening balance from CBSaldos and then serves as the
        ' running balance. Each Orcamento entry in the ascending pass adds or subtracts its Valor,
        ' and the value at that point is written into an sNN column. Example: an opening 1000
        ' followed by an inflow of 500 gives 1500.
        Dim saldoAnterior As Double = 0.0

        ' This is the month before the one picked, as yyyyMM. AddMonths carries the year, so month
        ' 01 gives month 12 of the year before. CBSaldos rows up to and including that month are
        ' summed as the opening balance.
        Dim mesAno As String = Format(dtpInicial.Value.AddMonths(-1), "yyyyMM")
        ' The picker shows only month and year, so the day is forced to 01 here, and to 31 for the
        ' end of the range.
        Dim dataI As String = Format(dtpInicial.Value, "yyyy-MM-") & "01"
        ' Both bounds are yyyy-MM-dd text placed in single quotes inside a BETWEEN, which includes
        ' both ends. Entries dated on the first day and on the closing bound are therefore
        ' selected.
        Dim dataF As String = Format(dtpInicial.Value, "yyyy-MM-") & "31"

        Dim diaA As Integer = 0
        Dim diaR As Integer = 0
        ' diaF receives the day of the latest entry in the month and bounds the loop that seeds
        ' the 'Saldo Inicial' row. It stays 0 when the month has no entries or the descending
        ' query fails.
        Dim diaF As Integer = 0
        Dim qtdRegistros As Integer = 0

        ' saldoDia01 to saldoDia31 collect one closing balance per day column while the report
        ' rows are read back, and they feed the 'Saldo Final' line at the bottom of the sheet.
        ' Each starts at 0 and is only ever overwritten, never summed.
        Dim saldoDia01 As Double = 0
        Dim saldoDia02 As Double = 0
        Dim saldoDia03 As Double = 0
        Dim saldoDia04 As Double = 0
        Dim saldoDia05 As Double = 0
        Dim saldoDia06 As Double = 0
        Dim saldoDia07 As Double = 0
        Dim saldoDia08 As Double = 0
        Dim saldoDia09 As Double = 0
        Dim saldoDia10 As Double = 0
        Dim saldoDia11 As Double = 0
        Dim saldoDia12 As Double = 0
        Dim saldoDia13 As Double = 0
        Dim saldoDia14 As Double = 0
        Dim saldoDia15 As Double = 0
        Dim saldoDia16 As Double = 0
        Dim saldoDia17 As Double = 0
        Dim saldoDia18 As Double = 0
        Dim saldoDia19 As Double = 0
        Dim saldoDia20 As Double = 0
        Dim saldoDia21 As Double = 0
        Dim saldoDia22 As Double = 0
        Dim saldoDia23 As Double = 0
        Dim saldoDia24 As Double = 0
        Dim saldoDia25 As Double = 0
        Dim saldoDia26 As Double = 0
        Dim saldoDia27 As Double = 0
        Dim saldoDia28 As Double = 0
        Dim saldoDia29 As Double = 0
        Dim saldoDia30 As Double = 0
        Dim saldoDia31 As Double = 0

        ' Clears this user's rows left from any earlier run, so the final SELECT reads only the
        ' rows built here. The table is shared by users and keyed by idusuario.
        sql = "delete from rel_fluxo_caixa_periodo_dia where idusuario = " & usuario.id
        classMySQL.Executar(sql, True, True, 0)

        ' CALCULAR SALDO ATUAL:
        sql = " SELECT IFNULL(Sum(CBSaldos.Saldo),0) AS SomaSaldo "
        ' The joins tie each CBSaldos row to its account, branch and bank through matching
        ' Id_Banco and Id_Agencia pairs. A balance therefore enters the sum only when its account
        ' has a conta_corrente row under an existing Agencia and Banco.
        sql = sql & " FROM ((Banco INNER JOIN Agencia ON Banco.Id = Agencia.Id_Banco) "
        ' The conta_corrente join checks the bank twice, once against Banco.Id and once against
        ' Agencia.Id_Banco. An account is counted only when its branch belongs to the same bank as
        ' the account itself.
        sql = sql & " INNER JOIN conta_corrente as Conta ON (Banco.Id = Conta.Id_Banco) AND (Agencia.Id = Conta.Id_Agencia) AND (Agencia.Id_Banco = Conta.Id_Banco)) "
        ' IFNULL turns the empty case into 0, so SomaSaldo holds a number even when no CBSaldos
        ' row passes the joins and the month filter.
        sql = sql & " INNER JOIN CBSaldos ON (Conta.id = CBSaldos.IdConta) AND (Conta.Id_Agencia = CBSaldos.IdAgencia) AND (Conta.Id_Banco = CBSaldos.IdBanco) "
        ' mesAno is concatenated without quotes, so the comparison uses the yyyyMM value as a
        ' number. Any month earlier than the picked month is included.
        sql = sql & " WHERE CBSaldos.MesAno <= " & mesAno & ""

        ' RecordCount is checked before reading, and when the query fails the opening balance
        ' remains 0.
        If classMySQL.Consultar(sql, rs, True) Then
            ' An aggregate with no GROUP BY returns one row, so the Else branch only covers an
            ' empty result set. Both branches leave a numeric value in saldoAnterior.
            If rs.RecordCount > 0 Then
                saldoAnterior = rs.Fields("SomaSaldo").Value
            Else
                saldoAnterior = 0
            End If
        End If

        ' rs is reused for every query in this method, so each result has to be closed before the
        ' next Consultar fills it again.
        rs.Close()

        ' Carregar registros pela data informada.
        sql = "Select Orcamento.Valor, orcamento.IdOrc, orcamento.CentroCusto, orcamento.DescricaoCC, orcamento.`Data`, orcamento.Descricao, orcamento.Fornecedor, orcamento.DescricaoForn, orcamento.IdVencimento, orcamento.Tipo"
        ' This first pass over Orcamento only finds the last day that has entries. It fetches the
        ' full column list, but only the Data field of the first row is read.
        sql = sql & " From Orcamento"
        sql = sql & " Where Orcamento.Data BetWeen '" & dataI & "' And '" & dataF & "'"
        ' The type filter matches the ascending query below, so diaF is the day of the last entry
        ' that the later pass will process.
        sql = sql & " And orcamento.tipo in('E', 'S')"
        sql = sql & " ORDER BY data desc"

        ' When Consultar reports failure, diaF stays 0 and no 'Saldo Inicial' row is seeded. The
        ' ascending query below still runs.
        If classMySQL.Consultar(sql, rs, True) Then
            If rs.RecordCount > 0 Then
                ' Como pode haver uma ordem pela data descrescente, obtemos o último dia listado.
                diaF = CInt(Mid(rs.Fields("Data").Value, 1, 2))
            End If
        End If

        rs.Close()

        ' Seeds the 'Saldo Inicial' row with the opening balance for days 1 to diaF. Day 1 inserts
        ' the row and the later days update it. When diaF is 0 the loop does not run and no 'Saldo
        ' Inicial' row is created. Days after diaF are left empty in that row.
        For x As Integer = 1 To diaF
            ' Worked example with diaF = 5 and an opening balance of 1000. x = 1 inserts one row
            ' with Descricao 'Saldo Inicial' and s01 = 1000. Then x = 2 to 5 each run an UPDATE
            ' that sets s02, s03, s04 and s05 to 1000 on that same row. Format(x, "00") turns 5
            ' into "05", which gives the column name s05.
            If x = 1 Then
                ' Inserir a primeira linha: Saldo Anterior.
                sql = " INSERT INTO rel_fluxo_caixa_periodo_dia (Descricao, s" & Format(x, "00") & " , IdUsuario, DataInclusao) VALUES  "
                ' The table has one amount column DiaNN and one balance column sNN for each day of
                ' the month. This first insert fills only s01 of the 'Saldo Inicial' row, plus the
                ' user id and the insertion time from NOW().
                sql = sql & "('Saldo Inicial', "
                sql = sql & "'" & SetDoubleMySql(saldoAnterior) & "', "
                ' usuario.id goes in as a bare number, without quotes, here and in every other
                ' statement that filters or tags rows by user.
                sql = sql & usuario.id & ", NOW()) "

                classMySQL.Executar(sql, True, True, 0)
            Else
                ' These updates match this user's 'Saldo Inicial' row by its description and idusuario.
                sql = "UPDATE rel_fluxo_caixa_periodo_dia set s" & Format(x, "00") & " = '" & SetDoubleMySql(saldoAnterior) & "' where descricao = 'Saldo Inicial' and idusuario = " & usuario.id

                ' Each UPDATE reaches exactly the seeded row. The delete cleared the user's
                ' earlier rows, only the x = 1 branch inserts a 'Saldo Inicial' row, and entry
                ' rows always carry a description with " - " in it, so they never match.
                classMySQL.Executar(sql, True, True, 0)
            End If
        Next

        ' Carregar registros pela data informada.
        sql = "Select Orcamento.Valor, orcamento.IdOrc, orcamento.CentroCusto, orcamento.DescricaoCC, orcamento.`Data`, orcamento.Descricao, orcamento.Fornecedor, orcamento.DescricaoForn, orcamento.IdVencimento, orcamento.Tipo"
        sql = sql & " From Orcamento"
        sql = sql & " Where Orcamento.Data BetWeen '" & dataI & "' And '" & dataF & "'"
        sql = sql & " And orcamento.tipo in('E', 'S')"
        ' The same selection as before, but in ascending date order, because the running balance
        ' has to add and subtract the entries day by day. Entries on the same day have no defined
        ' order among themselves.
        sql = sql & " ORDER BY data"

        ' This pass walks the month's entries in date order. For each entry it updates the carried
        ' balance, inserts one detail row, and fills in the 'Saldo Inicial' columns for the days
        ' between entries. If Consultar fails, the whole block is skipped and the method goes on
        ' to read back whatever rows exist.
        If classMySQL.Consultar(sql, rs, True) Then
            If rs.RecordCount > 0 Then
                ' The bar is reset on every run, and its range is sized from this result set's
                ' RecordCount, so it counts entries processed rather than statements executed.
                pgb.Minimum = 0
                ' Value goes up by one per record, so at the end it is one step short of Maximum.
                pgb.Maximum = rs.RecordCount + 1
                pgb.Value = 0

                ' diaA is the day of the previous record and diaR the next day that still needs
                ' the balance carried forward. Both start at 0 before the first record.
                While rs.EOF = False
                    ' Quebra por dia
                    If diaA <> Mid(rs.Fields("Data").Value, 1, 2) And diaA <> 0 Then
                            ' Fills the carried balance into each day column that had no entries,
                            ' from the day after the previous entry's day up to, but not
                            ' including, the current entry's day. VB converts the day text to a
                            ' number for the comparison, so 5 matches "05". Example: previous
                            ' entry on day 02 (diaR = 3), current entry on day 05. The loop sets
                            ' s03 and s04, then stops when diaR reaches 5. For consecutive days
                            ' nothing runs.
                            While diaR <> Mid(rs.Fields("Data").Value, 1, 2)
                                ' Each gap day gets its own UPDATE on the 'Saldo Inicial' row.
                                ' Format(diaR, "00") gives the two-digit column name, such as s03
                                ' for diaR = 3.
                                sql = "UPDATE rel_fluxo_caixa_periodo_dia set s" & Format(diaR, "00") & " = '" & SetDoubleMySql(saldoAnterior) & "' where descricao = 'Saldo Inicial' and idusuario = " & usuario.id

                                ' These UPDATEs run before the current entry's own INSERT and
                                ' before its Valor is applied. The gap days therefore receive the
                                ' balance that still leaves the current entry out. In the example
                                ' this is 1200, the balance after day 02.
                                classMySQL.Executar(sql, True, True, 0)

                                diaR += 1
                            End While

                            ' The column name is built from the record's day text, so that text
                            ' must be the two-digit day that matches columns s01 to s31.
                            sql = "UPDATE rel_fluxo_caixa_periodo_dia set s" & Mid(rs.Fields("Data").Value, 1, 2) & " = '" & SetDoubleMySql(saldoAnterior) & "' where descricao = 'Saldo Inicial' and idusuario = " & usuario.id
                            ' This sets the current day's column on the 'Saldo Inicial' row to the
                            ' balance before any of that day's entries, replacing the seed value;
                            ' in the example s05 becomes 1200. The first entry's day never reaches
                            ' this line, because diaA is still 0. Its column keeps the value from
                            ' the seed loop, which is the opening balance.
                            classMySQL.Executar(sql, True, True, 0)
                    End If

                    ' Calculo do saldo diário
                    If rs.Fields("Tipo").Value = "E" Then
                        ' Only the 'E' check is made. Because the query returns only 'E' and 'S',
                        ' every other row here is an 'S' and is subtracted. Example: opening 1000,
                        ' then on day 02 an 'E' of 500 and an 'S' of 300 take the balance to 1500
                        ' and then 1200.
                        saldoAnterior += rs.Fields("Valor").Value
                    Else
                        saldoAnterior -= rs.Fields("Valor").Value
                    End If

                    ' Inserir detalhe
                    sql = " INSERT INTO rel_fluxo_caixa_periodo_dia (Descricao, Tipo, Dia" & Mid(rs.Fields("Data").Value, 1, 2) & " , s" & Mid(rs.Fields("Data").Value, 1, 2) & ", IdUsuario, DataInclusao) VALUES  "
                    ' Backslashes and single quotes are doubled so the cost-centre code and
                    ' description stay inside the MySQL string literal.
                    sql = sql & "('" & rs.Fields("CentroCusto").Value.ToString.Replace("\", "\\").Replace("'", "''") & " - " & rs.Fields("descricaoCC").Value.ToString.Replace("\", "\\").Replace("'", "''") & "', "
                    ' Tipo is copied into its own column as 'E' or 'S'. The sheet loop below reads
                    ' only Descricao and the day columns, not this one.
                    sql = sql & "'" & rs.Fields("Tipo").Value.ToString & "', "

                    ' The type is checked again, this time to choose the sign written into DiaNN.
                    ' sNN below always takes the running balance with its own sign.
                    If rs.Fields("Tipo").Value = "E" Then
                        sql = sql & "'" & SetDoubleMySql(rs.Fields("Valor").Value) & "', "
                    Else
                        ' The minus sign before the quoted literal makes MySQL store an outflow as
                        ' a negative amount in DiaNN, so the sheet shows outflows as negative
                        ' values.
                        sql = sql & "-'" & SetDoubleMySql(rs.Fields("Valor").Value) & "', "
                    End If

                    ' The sNN column of each detail row gets the balance right after this entry,
                    ' so the last detail row of a day holds that day's closing balance. Continuing
                    ' the example, the two day-02 rows get s02 = 1500 and s02 = 1200, and the
                    ' day-05 'S' of 100 gets s05 = 1100.
                    sql = sql & "'" & SetDoubleMySql(saldoAnterior) & "', "
                    ' DataInclusao gets the server's NOW() on every row of this run, as on the
                    ' seeded row.
                    sql = sql & usuario.id & ", NOW()) "

                    ' One INSERT runs per entry. The table ends with one 'Saldo Inicial' row plus
                    ' one row per entry. Each detail row fills only its own day's DiaNN and sNN;
                    ' this insert does not set the other day columns.
                    classMySQL.Executar(sql, True, True, 0)

                    ' qtdRegistros becomes 1 as soon as one entry row has been written and keeps
                    ' that value, so it is not a count.
                    qtdRegistros = 1

                    ' Fim calculo do saldo diário
                    diaA = Mid(rs.Fields("Data").Value, 1, 2)
                    ' diaA takes the day text converted to Integer, and diaR is set to the
                    ' following day so the gap-filling loop starts right after it. Example: day
                    ' text "02" gives diaA = 2 and diaR = 3.
                    diaR = diaA + 1

                    rs.MoveNext()

                    ' Value is raised after each entry's statements have run. With three entries
                    ' it ends at 3 against a Maximum of 4.
                    pgb.Value += 1
                End While
            Else
                ' With no entries in the month, nothing goes into the report table beyond the
                ' earlier delete, and no file is written.
                MsgBox("Sem registros para exportar.", MsgBoxStyle.Information, "Atenção")
                ' This branch closes rs and the wait window itself, because Exit Sub skips the
                ' Close calls further down.
                rs.Close()
                aguarde.Close()
                Exit Sub
            End If
        End If
        ' Closes the ascending result before rs is filled again by the read-back query.
        rs.Close()


        ' Ordering by Id relies on Id growing with insert order. That puts 'Saldo Inicial' first
        ' and the entries after it in the order of their dates.
        sql = "select * from rel_fluxo_caixa_periodo_dia where idusuario = " & usuario.id & " Order by Id "

        ' The read-back query returns every row this run wrote for the user: the 'Saldo Inicial'
        ' row, when diaF was above 0, and then the entry rows. If Consultar fails or returns no
        ' rows, no sheet is built and no message is shown. The method only closes rs and the wait
        ' window.
        If classMySQL.Consultar(sql, rs, True) Then
            If rs.RecordCount > 0 Then
                ' Adds a backslash only when the chosen folder does not already end in one. The
                ' name is relFluxoOrcadoDia_MMyyyy_COMPANY_yyyyMMdd_HHmmss.xlsx. Because the
                ' timestamp goes down to the second, repeated exports do not overwrite each other
                ' unless they happen within the same second.
                caminho = caminho & IIf(Strings.Right(caminho, 1) = "\", "", "\") & "relFluxoOrcadoDia_" & Format(dtpInicial.Value, "MMyyyy") & "_" & UCase(strNomeEmpresa) & "_" & Format(Now(), "yyyyMMdd_HHmmss") & ".xlsx"
                ' Column AF is the 32nd column: A holds the descriptions and B to AF hold days 1
                ' to 31. The header merges and borders span up to it.
                Dim ultimaColuna As String = "AF"
                ' Row 5 is the column header, so the loop's first increment puts the first report
                ' row on row 6. The value is concatenated into cell names such as "A6".
                Dim ultimaLinha As Double = 5

                ' Crio o arquivo do excel com o gembox.
                Dim arquivo As New GemBox.Spreadsheet.ExcelFile
                ' Adiciono uma planilha com um nome padrão para facilitar na importação.
                arquivo.Worksheets.Add("MESANO_" & Format(dtpInicial.Value, "MMyyyy"))

                ' Monto o título
                Dim tituloArquivo As String = "Fluxo - Orçado p/ Dia"

                ' Defino uma fonte padrão para todo o relatório
                arquivo.DefaultFontName = "Calibri"
                ' GemBox takes font sizes in twentieths of a point, so 11 * 20 = 220 means 11 pt.
                ' Likewise 16 * 20 below means 16 pt.
                arquivo.DefaultFontSize = 11 * 20

                ' Montando o cabeçalho do relatório.
                arquivo.Worksheets(0).Cells.GetSubrange("A1", ultimaColuna & "1").Merged = True
                ' Rows 1 to 3 are each merged across A to AF, so the company name, the title and
                ' the month span the width of the day columns. The values are then written into
                ' the top-left cell of each merged range.
                arquivo.Worksheets(0).Cells.GetSubrange("A2", ultimaColuna & "2").Merged = True
                arquivo.Worksheets(0).Cells.GetSubrange("A3", ultimaColuna & "3").Merged = True

                ' Only rows 2 and 3 get a solid white fill; row 1 keeps the default.
                arquivo.Worksheets(0).Cells.GetSubrange("A2", ultimaColuna & "2").Style.FillPattern.SetSolid(Color.White)
                arquivo.Worksheets(0).Cells.GetSubrange("A3", ultimaColuna & "3").Style.FillPattern.SetSolid(Color.White)

                ' Style and value go to A1, the first cell of the merged range, so they show
                ' across the whole merged row.
                arquivo.Worksheets(0).Cells("A1").Style.Font.Size = 16 * 20
                arquivo.Worksheets(0).Cells("A1").Style.Font.Italic = True
                ' A weight of 700 is bold.
                arquivo.Worksheets(0).Cells("A1").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
                ' A1 receives whatever BuscarDadosEmpresa returns for "razao_social".
                arquivo.Worksheets(0).Cells("A1").Value = BuscarDadosEmpresa("razao_social")

                ' Row 1 gets a top and a bottom line, row 3 gets a bottom line further down, and
                ' row 2 has no border of its own. The header therefore reads as a box with a line
                ' under the company name.
                arquivo.Worksheets(0).Cells.GetSubrange("A1", ultimaColuna & "1").SetBorders(GemBox.Spreadsheet.MultipleBorders.Top, Color.Black, GemBox.Spreadsheet.LineStyle.Thin)
                arquivo.Worksheets(0).Cells.GetSubrange("A1", ultimaColuna & "1").SetBorders(GemBox.Spreadsheet.MultipleBorders.Bottom, Color.Black, GemBox.Spreadsheet.LineStyle.Thin)

                arquivo.Worksheets(0).Cells("A2").Style.Font.Size = 16 * 20
                arquivo.Worksheets(0).Cells("A2").Style.Font.Italic = True
                arquivo.Worksheets(0).Cells("A2").Value = tituloArquivo

                ' The month text uses the picker's value in MM/yyyy form, the same month the date
                ' range, the opening balance month and the file name were built from.
                arquivo.Worksheets(0).Cells("A3").Value = "Mês: " & Format(dtpInicial.Value, "MM/yyyy")
                arquivo.Worksheets(0).Cells.GetSubrange("A3", ultimaColuna & "3").SetBorders(GemBox.Spreadsheet.MultipleBorders.Bottom, Color.Black, GemBox.Spreadsheet.LineStyle.Thin)

                ' The left border goes on column A only and the right border on the whole block B1
                ' to AF3, so together they frame the three header rows.
                arquivo.Worksheets(0).Cells.GetSubrange("A1", "A3").SetBorders(GemBox.Spreadsheet.MultipleBorders.Left, Color.Black, GemBox.Spreadsheet.LineStyle.Thin)
                arquivo.Worksheets(0).Cells.GetSubrange("B1", ultimaColuna & "3").SetBorders(GemBox.Spreadsheet.MultipleBorders.Right, Color.Black, GemBox.Spreadsheet.LineStyle.Thin)

                ' Row 4 is left empty as a spacer, and row 5 is the column header. Each header
                ' cell from A5 to AF5 gets the same three settings before its label: centred, bold
                ' weight and a solid gray fill of RGB 191, 191, 191.
                arquivo.Worksheets(0).Cells("A5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
                arquivo.Worksheets(0).Cells("A5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
                arquivo.Worksheets(0).Cells("A5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
                arquivo.Worksheets(0).Cells("A5").Value = "Descrição"

                arquivo.Worksheets(0).Cells("B5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
                arquivo.Worksheets(0).Cells("B5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
                arquivo.Worksheets(0).Cells("B5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
                ' Day NN sits in the column with zero-based index NN, so "Dia 01" is B (index 1)
                ' and "Dia 31" is AF (index 31). The data loop below uses the same letters.
                arquivo.Worksheets(0).Cells("B5").Value = "Dia 01"

                arquivo.Worksheets(0).Cells("C5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
                arquivo.Worksheets(0).Cells("C5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
                arquivo.Worksheets(0).Cells("C5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
                arquivo.Worksheets(0).Cells("C5").Value = "Dia 02"

                arquivo.Worksheets(0).Cells("D5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
                arquivo.Worksheets(0).Cells("D5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
                arquivo.Worksheets(0).Cells("D5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
                arquivo.Worksheets(0).Cells("D5").Value = "Dia 03"

                arquivo.Worksheets(0).Cells("E5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
                arquivo.Worksheets(0).Cells("E5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
                arquivo.Worksheets(0).Cells("E5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
                arquivo.Worksheets(0).Cells("E5").Value = "Dia 04"

                arquivo.Worksheets(0).Cells("F5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
                arquivo.Worksheets(0).Cells("F5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
                arquivo.Worksheets(0).Cells("F5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
                arquivo.Worksheets(0).Cells("F5").Value = "Dia 05"

                arquivo.Worksheets(0).Cells("G5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
                arquivo.Worksheets(0).Cells("G5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
                arquivo.Worksheets(0).Cells("G5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
                arquivo.Worksheets(0).Cells("G5").Value = "Dia 06"

                arquivo.Worksheets(0).Cells("H5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
                arquivo.Worksheets(0).Cells("H5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
                arquivo.Worksheets(0).Cells("H5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
                arquivo.Worksheets(0).Cells("H5").Value = "Dia 07"

                arquivo.Worksheets(0).Cells("I5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
                arquivo.Worksheets(0).Cells("I5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
                arquivo.Worksheets(0).Cells("I5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
                arquivo.Worksheets(0).Cells("I5").Value = "Dia 08"

                arquivo.Worksheets(0).Cells("J5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
                arquivo.Worksheets(0).Cells("J5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
                arquivo.Worksheets(0).Cells("J5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
                arquivo.Worksheets(0).Cells("J5").Value = "Dia 09"

                arquivo.Worksheets(0).Cells("K5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
                arquivo.Worksheets(0).Cells("K5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
                arquivo.Worksheets(0).Cells("K5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
                arquivo.Worksheets(0).Cells("K5").Value = "Dia 10"

                arquivo.Worksheets(0).Cells("L5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
                arquivo.Worksheets(0).Cells("L5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
                arquivo.Worksheets(0).Cells("L5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
                arquivo.Worksheets(0).Cells("L5").Value = "Dia 11"

                arquivo.Worksheets(0).Cells("M5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
                arquivo.Worksheets(0).Cells("M5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
                arquivo.Worksheets(0).Cells("M5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
                arquivo.Worksheets(0).Cells("M5").Value = "Dia 12"

                arquivo.Worksheets(0).Cells("N5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
                arquivo.Worksheets(0).Cells("N5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
                arquivo.Worksheets(0).Cells("N5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
                arquivo.Worksheets(0).Cells("N5").Value = "Dia 13"

                arquivo.Worksheets(0).Cells("O5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
                arquivo.Worksheets(0).Cells("O5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
                arquivo.Worksheets(0).Cells("O5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
                arquivo.Worksheets(0).Cells("O5").Value = "Dia 14"

                arquivo.Worksheets(0).Cells("P5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
                arquivo.Worksheets(0).Cells("P5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
                arquivo.Worksheets(0).Cells("P5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
                arquivo.Worksheets(0).Cells("P5").Value = "Dia 15"

                arquivo.Worksheets(0).Cells("Q5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
                arquivo.Worksheets(0).Cells("Q5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
                arquivo.Worksheets(0).Cells("Q5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
                arquivo.Worksheets(0).Cells("Q5").Value = "Dia 16"

                arquivo.Worksheets(0).Cells("R5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
                arquivo.Worksheets(0).Cells("R5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
                arquivo.Worksheets(0).Cells("R5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
                arquivo.Worksheets(0).Cells("R5").Value = "Dia 17"

                arquivo.Worksheets(0).Cells("S5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
                arquivo.Worksheets(0).Cells("S5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
                arquivo.Worksheets(0).Cells("S5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
                arquivo.Worksheets(0).Cells("S5").Value = "Dia 18"

                arquivo.Worksheets(0).Cells("T5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
                arquivo.Worksheets(0).Cells("T5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
                arquivo.Worksheets(0).Cells("T5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
                arquivo.Worksheets(0).Cells("T5").Value = "Dia 19"

                arquivo.Worksheets(0).Cells("U5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
                arquivo.Worksheets(0).Cells("U5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
                arquivo.Worksheets(0).Cells("U5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
                arquivo.Worksheets(0).Cells("U5").Value = "Dia 20"

                arquivo.Worksheets(0).Cells("V5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
                arquivo.Worksheets(0).Cells("V5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
                arquivo.Worksheets(0).Cells("V5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
                arquivo.Worksheets(0).Cells("V5").Value = "Dia 21"

                arquivo.Worksheets(0).Cells("W5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
                arquivo.Worksheets(0).Cells("W5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
                arquivo.Worksheets(0).Cells("W5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
                arquivo.Worksheets(0).Cells("W5").Value = "Dia 22"

                arquivo.Worksheets(0).Cells("X5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
                arquivo.Worksheets(0).Cells("X5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
                arquivo.Worksheets(0).Cells("X5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
                arquivo.Worksheets(0).Cells("X5").Value = "Dia 23"

                arquivo.Worksheets(0).Cells("Y5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
                arquivo.Worksheets(0).Cells("Y5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
                arquivo.Worksheets(0).Cells("Y5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
                arquivo.Worksheets(0).Cells("Y5").Value = "Dia 24"

                arquivo.Worksheets(0).Cells("Z5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
                arquivo.Worksheets(0).Cells("Z5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
                arquivo.Worksheets(0).Cells("Z5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
                arquivo.Worksheets(0).Cells("Z5").Value = "Dia 25"

                arquivo.Worksheets(0).Cells("AA5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
                arquivo.Worksheets(0).Cells("AA5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
                arquivo.Worksheets(0).Cells("AA5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
                arquivo.Worksheets(0).Cells("AA5").Value = "Dia 26"

                arquivo.Worksheets(0).Cells("AB5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
                arquivo.Worksheets(0).Cells("AB5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
                arquivo.Worksheets(0).Cells("AB5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
                arquivo.Worksheets(0).Cells("AB5").Value = "Dia 27"

                arquivo.Worksheets(0).Cells("AC5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
                arquivo.Worksheets(0).Cells("AC5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
                arquivo.Worksheets(0).Cells("AC5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
                arquivo.Worksheets(0).Cells("AC5").Value = "Dia 28"

                arquivo.Worksheets(0).Cells("AD5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
                arquivo.Worksheets(0).Cells("AD5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
                arquivo.Worksheets(0).Cells("AD5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
                arquivo.Worksheets(0).Cells("AD5").Value = "Dia 29"

                arquivo.Worksheets(0).Cells("AE5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
                arquivo.Worksheets(0).Cells("AE5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
                arquivo.Worksheets(0).Cells("AE5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
                arquivo.Worksheets(0).Cells("AE5").Value = "Dia 30"

                arquivo.Worksheets(0).Cells("AF5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
                arquivo.Worksheets(0).Cells("AF5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
                arquivo.Worksheets(0).Cells("AF5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
                ' AF5 ends the header at day 31, matching ultimaColuna, which the merges and
                ' borders above use.
                arquivo.Worksheets(0).Cells("AF5").Value = "Dia 31"

                ' GemBox column widths are in 1/256 of a character width. 10950 is about 42.8
                ' characters for the description column, and 2920 is about 11.4 characters per day
                ' column.
                arquivo.Worksheets(0).Columns(0).Width = 10950
                ' Columns(1) to Columns(33) each get 2920. Indices 1 to 31 are the day columns B
                ' to AF, and indices 32 and 33 are the two columns after AF.
                arquivo.Worksheets(0).Columns(1).Width = 2920
                arquivo.Worksheets(0).Columns(2).Width = 2920
                arquivo.Worksheets(0).Columns(3).Width = 2920
                arquivo.Worksheets(0).Columns(4).Width = 2920
                arquivo.Worksheets(0).Columns(5).Width = 2920
                arquivo.Worksheets(0).Columns(6).Width = 2920
                arquivo.Worksheets(0).Columns(7).Width = 2920
                arquivo.Worksheets(0).Columns(8).Width = 2920
                arquivo.Worksheets(0).Columns(9).Width = 2920

                arquivo.Worksheets(0).Columns(10).Width = 2920
                arquivo.Worksheets(0).Columns(11).Width = 2920
                arquivo.Worksheets(0).Columns(12).Width = 2920
                arquivo.Worksheets(0).Columns(13).Width = 2920
                arquivo.Worksheets(0).Columns(14).Width = 2920
                arquivo.Worksheets(0).Columns(15).Width = 2920
                arquivo.Worksheets(0).Columns(16).Width = 2920
                arquivo.Worksheets(0).Columns(17).Width = 2920
                arquivo.Worksheets(0).Columns(18).Width = 2920
                arquivo.Worksheets(0).Columns(19).Width = 2920
                arquivo.Worksheets(0).Columns(20).Width = 2920
                arquivo.Worksheets(0).Columns(21).Width = 2920
                arquivo.Worksheets(0).Columns(22).Width = 2920
                arquivo.Worksheets(0).Columns(23).Width = 2920
                arquivo.Worksheets(0).Columns(24).Width = 2920
                arquivo.Worksheets(0).Columns(25).Width = 2920
                arquivo.Worksheets(0).Columns(26).Width = 2920
                arquivo.Worksheets(0).Columns(27).Width = 2920
                arquivo.Worksheets(0).Columns(28).Width = 2920
                arquivo.Worksheets(0).Columns(29).Width = 2920
                arquivo.Worksheets(0).Columns(30).Width = 2920
                arquivo.Worksheets(0).Columns(31).Width = 2920
                arquivo.Worksheets(0).Columns(32).Width = 2920
                arquivo.Worksheets(0).Columns(33).Width = 2920

                ' Reads the rows back in the SELECT's order and writes each to the next sheet row.
                ' Every row writes a value and the "#,##0.00" format into all 31 day columns,
                ' whichever field that value comes from.
                While rs.EOF = False
                    ' On the first pass this moves ultimaLinha from 5 to 6, the row just under the
                    ' header.
                    ultimaLinha += 1

                    ' For an entry row, Descricao is the cost-centre code and its description
                    ' joined by " - ", as built at insert. For the seeded row it is 'Saldo
                    ' Inicial'.
                    arquivo.Worksheets(0).Cells("A" & ultimaLinha).Value = rs.Fields("Descricao").Value

                    ' The 'Saldo Inicial' row shows its sNN balances in the day columns. Entry
                    ' rows show their DiaNN amounts instead.
                    If rs.Fields("Descricao").Value = "Saldo Inicial" Then
                        ' For the 'Saldo Inicial' row, column B shows s01, the opening balance
                        ' that the seed loop wrote.
                        arquivo.Worksheets(0).Cells("B" & ultimaLinha).Value = rs.Fields("s01").Value
                        arquivo.Worksheets(0).Cells("B" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        ' An entry row has a Dia value only in its own day's column, so a row for
                        ' day 05 carries an amount only in column F. The other day cells are set
                        ' from fields the insert did not fill.
                        arquivo.Worksheets(0).Cells("B" & ultimaLinha).Value = rs.Fields("dia01").Value
                        arquivo.Worksheets(0).Cells("B" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                        ' saldoDiaNN is overwritten by every entry row that has a balance for that
                        ' day. After the loop it holds the balance after the last entry of the
                        ' day. Example: day 2 ends at 1200, not 1300. The 'Saldo Inicial' row
                        ' never feeds these variables.
                        If String.IsNullOrEmpty(rs.Fields("s01").Value.ToString) = False Then
                            ' On entry rows, s01 is filled only for entries dated day 01, so only
                            ' those rows change saldoDia01. When several exist, the last one read
                            ' wins.
                            saldoDia01 = rs.Fields("s01").Value
                        End If
                    End If

                    ' Each following block repeats the day-01 logic with the day number and column
                    ' letter shifted together. Day NN reads sNN or diaNN and writes to the column
                    ' with index NN, here C for day 02.
                    If rs.Fields("Descricao").Value = "Saldo Inicial" Then
                        arquivo.Worksheets(0).Cells("C" & ultimaLinha).Value = rs.Fields("s02").Value
                        arquivo.Worksheets(0).Cells("C" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        arquivo.Worksheets(0).Cells("C" & ultimaLinha).Value = rs.Fields("dia02").Value
                        arquivo.Worksheets(0).Cells("C" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                        If String.IsNullOrEmpty(rs.Fields("s02").Value.ToString) = False Then
                            saldoDia02 = rs.Fields("s02").Value
                        End If
                    End If

                    If rs.Fields("Descricao").Value = "Saldo Inicial" Then
                        arquivo.Worksheets(0).Cells("D" & ultimaLinha).Value = rs.Fields("s03").Value
                        arquivo.Worksheets(0).Cells("D" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        arquivo.Worksheets(0).Cells("D" & ultimaLinha).Value = rs.Fields("dia03").Value
                        arquivo.Worksheets(0).Cells("D" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                        If String.IsNullOrEmpty(rs.Fields("s03").Value.ToString) = False Then
                            saldoDia03 = rs.Fields("s03").Value
                        End If
                    End If

                    If rs.Fields("Descricao").Value = "Saldo Inicial" Then
                        arquivo.Worksheets(0).Cells("E" & ultimaLinha).Value = rs.Fields("s04").Value
                        arquivo.Worksheets(0).Cells("E" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        arquivo.Worksheets(0).Cells("E" & ultimaLinha).Value = rs.Fields("dia04").Value
                        arquivo.Worksheets(0).Cells("E" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                        If String.IsNullOrEmpty(rs.Fields("s04").Value.ToString) = False Then
                            saldoDia04 = rs.Fields("s04").Value
                        End If
                    End If

                    If rs.Fields("Descricao").Value = "Saldo Inicial" Then
                        arquivo.Worksheets(0).Cells("F" & ultimaLinha).Value = rs.Fields("s05").Value
                        arquivo.Worksheets(0).Cells("F" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        arquivo.Worksheets(0).Cells("F" & ultimaLinha).Value = rs.Fields("dia05").Value
                        arquivo.Worksheets(0).Cells("F" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                        If String.IsNullOrEmpty(rs.Fields("s05").Value.ToString) = False Then
                            saldoDia05 = rs.Fields("s05").Value
                        End If
                    End If

                    If rs.Fields("Descricao").Value = "Saldo Inicial" Then
                        arquivo.Worksheets(0).Cells("G" & ultimaLinha).Value = rs.Fields("s06").Value
                        arquivo.Worksheets(0).Cells("G" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        arquivo.Worksheets(0).Cells("G" & ultimaLinha).Value = rs.Fields("dia06").Value
                        arquivo.Worksheets(0).Cells("G" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                        If String.IsNullOrEmpty(rs.Fields("s06").Value.ToString) = False Then
                            saldoDia06 = rs.Fields("s06").Value
                        End If
                    End If

                    If rs.Fields("Descricao").Value = "Saldo Inicial" Then
                        arquivo.Worksheets(0).Cells("H" & ultimaLinha).Value = rs.Fields("s07").Value
                        arquivo.Worksheets(0).Cells("H" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        arquivo.Worksheets(0).Cells("H" & ultimaLinha).Value = rs.Fields("dia07").Value
                        arquivo.Worksheets(0).Cells("H" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                        If String.IsNullOrEmpty(rs.Fields("s07").Value.ToString) = False Then
                            saldoDia07 = rs.Fields("s07").Value
                        End If
                    End If

                    If rs.Fields("Descricao").Value = "Saldo Inicial" Then
                        arquivo.Worksheets(0).Cells("I" & ultimaLinha).Value = rs.Fields("s08").Value
                        arquivo.Worksheets(0).Cells("I" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        arquivo.Worksheets(0).Cells("I" & ultimaLinha).Value = rs.Fields("dia08").Value
                        arquivo.Worksheets(0).Cells("I" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                        If String.IsNullOrEmpty(rs.Fields("s08").Value.ToString) = False Then
                            saldoDia08 = rs.Fields("s08").Value
                        End If
                    End If

                    If rs.Fields("Descricao").Value = "Saldo Inicial" Then
                        arquivo.Worksheets(0).Cells("J" & ultimaLinha).Value = rs.Fields("s09").Value
                        arquivo.Worksheets(0).Cells("J" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        arquivo.Worksheets(0).Cells("J" & ultimaLinha).Value = rs.Fields("dia09").Value
                        arquivo.Worksheets(0).Cells("J" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                        If String.IsNullOrEmpty(rs.Fields("s09").Value.ToString) = False Then
                            saldoDia09 = rs.Fields("s09").Value
                        End If
                    End If

                    If rs.Fields("Descricao").Value = "Saldo Inicial" Then
                        arquivo.Worksheets(0).Cells("K" & ultimaLinha).Value = rs.Fields("s10").Value
                        arquivo.Worksheets(0).Cells("K" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        arquivo.Worksheets(0).Cells("K" & ultimaLinha).Value = rs.Fields("dia10").Value
                        arquivo.Worksheets(0).Cells("K" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                        If String.IsNullOrEmpty(rs.Fields("s10").Value.ToString) = False Then
                            saldoDia10 = rs.Fields("s10").Value
                        End If
                    End If

                    If rs.Fields("Descricao").Value = "Saldo Inicial" Then
                        arquivo.Worksheets(0).Cells("L" & ultimaLinha).Value = rs.Fields("s11").Value
                        arquivo.Worksheets(0).Cells("L" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        arquivo.Worksheets(0).Cells("L" & ultimaLinha).Value = rs.Fields("dia11").Value
                        arquivo.Worksheets(0).Cells("L" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                        If String.IsNullOrEmpty(rs.Fields("s11").Value.ToString) = False Then
                            saldoDia11 = rs.Fields("s11").Value
                        End If
                    End If

                    If rs.Fields("Descricao").Value = "Saldo Inicial" Then
                        arquivo.Worksheets(0).Cells("M" & ultimaLinha).Value = rs.Fields("s12").Value
                        arquivo.Worksheets(0).Cells("M" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        arquivo.Worksheets(0).Cells("M" & ultimaLinha).Value = rs.Fields("dia12").Value
                        arquivo.Worksheets(0).Cells("M" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                        If String.IsNullOrEmpty(rs.Fields("s12").Value.ToString) = False Then
                            saldoDia12 = rs.Fields("s12").Value
                        End If
                    End If

                    If rs.Fields("Descricao").Value = "Saldo Inicial" Then
                        arquivo.Worksheets(0).Cells("N" & ultimaLinha).Value = rs.Fields("s13").Value
                        arquivo.Worksheets(0).Cells("N" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        arquivo.Worksheets(0).Cells("N" & ultimaLinha).Value = rs.Fields("dia13").Value
                        arquivo.Worksheets(0).Cells("N" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                        If String.IsNullOrEmpty(rs.Fields("s13").Value.ToString) = False Then
                            saldoDia13 = rs.Fields("s13").Value
                        End If
                    End If

                    If rs.Fields("Descricao").Value = "Saldo Inicial" Then
                        arquivo.Worksheets(0).Cells("O" & ultimaLinha).Value = rs.Fields("s14").Value
                        arquivo.Worksheets(0).Cells("O" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        arquivo.Worksheets(0).Cells("O" & ultimaLinha).Value = rs.Fields("dia14").Value
                        arquivo.Worksheets(0).Cells("O" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                        If String.IsNullOrEmpty(rs.Fields("s14").Value.ToString) = False Then
                            saldoDia14 = rs.Fields("s14").Value
                        End If
                    End If

                    If rs.Fields("Descricao").Value = "Saldo Inicial" Then
                        arquivo.Worksheets(0).Cells("P" & ultimaLinha).Value = rs.Fields("s15").Value
                        arquivo.Worksheets(0).Cells("P" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        arquivo.Worksheets(0).Cells("P" & ultimaLinha).Value = rs.Fields("dia15").Value
                        arquivo.Worksheets(0).Cells("P" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                        If String.IsNullOrEmpty(rs.Fields("s15").Value.ToString) = False Then
                            saldoDia15 = rs.Fields("s15").Value
                        End If
                    End If

                    If rs.Fields("Descricao").Value = "Saldo Inicial" Then
                        arquivo.Worksheets(0).Cells("Q" & ultimaLinha).Value = rs.Fields("s16").Value
                        arquivo.Worksheets(0).Cells("Q" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        arquivo.Worksheets(0).Cells("Q" & ultimaLinha).Value = rs.Fields("dia16").Value
                        arquivo.Worksheets(0).Cells("Q" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                        If String.IsNullOrEmpty(rs.Fields("s16").Value.ToString) = False Then
                            saldoDia16 = rs.Fields("s16").Value
                        End If
                    End If

                    If rs.Fields("Descricao").Value = "Saldo Inicial" Then
                        arquivo.Worksheets(0).Cells("R" & ultimaLinha).Value = rs.Fields("s17").Value
                        arquivo.Worksheets(0).Cells("R" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        arquivo.Worksheets(0).Cells("R" & ultimaLinha).Value = rs.Fields("dia17").Value
                        arquivo.Worksheets(0).Cells("R" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                        If String.IsNullOrEmpty(rs.Fields("s17").Value.ToString) = False Then
                            saldoDia17 = rs.Fields("s17").Value
                        End If
                    End If

                    If rs.Fields("Descricao").Value = "Saldo Inicial" Then
                        arquivo.Worksheets(0).Cells("S" & ultimaLinha).Value = rs.Fields("s18").Value
                        arquivo.Worksheets(0).Cells("S" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        arquivo.Worksheets(0).Cells("S" & ultimaLinha).Value = rs.Fields("dia18").Value
                        arquivo.Worksheets(0).Cells("S" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                        If String.IsNullOrEmpty(rs.Fields("s18").Value.ToString) = False Then
                            saldoDia18 = rs.Fields("s18").Value
                        End If
                    End If

                    If rs.Fields("Descricao").Value = "Saldo Inicial" Then
                        arquivo.Worksheets(0).Cells("T" & ultimaLinha).Value = rs.Fields("s19").Value
                        arquivo.Worksheets(0).Cells("T" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        arquivo.Worksheets(0).Cells("T" & ultimaLinha).Value = rs.Fields("dia19").Value
                        arquivo.Worksheets(0).Cells("T" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                        If String.IsNullOrEmpty(rs.Fields("s19").Value.ToString) = False Then
                            saldoDia19 = rs.Fields("s19").Value
                        End If
                    End If

                    If rs.Fields("Descricao").Value = "Saldo Inicial" Then
                        arquivo.Worksheets(0).Cells("U" & ultimaLinha).Value = rs.Fields("s20").Value
                        arquivo.Worksheets(0).Cells("U" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        arquivo.Worksheets(0).Cells("U" & ultimaLinha).Value = rs.Fields("dia20").Value
                        arquivo.Worksheets(0).Cells("U" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                        If String.IsNullOrEmpty(rs.Fields("s20").Value.ToString) = False Then
                            saldoDia20 = rs.Fields("s20").Value
                        End If
                    End If

                    If rs.Fields("Descricao").Value = "Saldo Inicial" Then
                        arquivo.Worksheets(0).Cells("V" & ultimaLinha).Value = rs.Fields("s21").Value
                        arquivo.Worksheets(0).Cells("V" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        arquivo.Worksheets(0).Cells("V" & ultimaLinha).Value = rs.Fields("dia21").Value
                        arquivo.Worksheets(0).Cells("V" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                        If String.IsNullOrEmpty(rs.Fields("s21").Value.ToString) = False Then
                            saldoDia21 = rs.Fields("s21").Value
                        End If
                    End If

                    If rs.Fields("Descricao").Value = "Saldo Inicial" Then
                        arquivo.Worksheets(0).Cells("W" & ultimaLinha).Value = rs.Fields("s22").Value
                        arquivo.Worksheets(0).Cells("W" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        arquivo.Worksheets(0).Cells("W" & ultimaLinha).Value = rs.Fields("dia22").Value
                        arquivo.Worksheets(0).Cells("W" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                        If String.IsNullOrEmpty(rs.Fields("s22").Value.ToString) = False Then
                            saldoDia22 = rs.Fields("s22").Value
                        End If
                    End If

                    If rs.Fields("Descricao").Value = "Saldo Inicial" Then
                        arquivo.Worksheets(0).Cells("X" & ultimaLinha).Value = rs.Fields("s23").Value
                        arquivo.Worksheets(0).Cells("X" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        arquivo.Worksheets(0).Cells("X" & ultimaLinha).Value = rs.Fields("dia23").Value
                        arquivo.Worksheets(0).Cells("X" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                        If String.IsNullOrEmpty(rs.Fields("s23").Value.ToString) = False Then
                            saldoDia23 = rs.Fields("s23").Value
                        End If
                    End If

                    If rs.Fields("Descricao").Value = "Saldo Inicial" Then
                        arquivo.Worksheets(0).Cells("Y" & ultimaLinha).Value = rs.Fields("s24").Value
                        arquivo.Worksheets(0).Cells("Y" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        arquivo.Worksheets(0).Cells("Y" & ultimaLinha).Value = rs.Fields("dia24").Value
                        arquivo.Worksheets(0).Cells("Y" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                        If String.IsNullOrEmpty(rs.Fields("s24").Value.ToString) = False Then
                            saldoDia24 = rs.Fields("s24").Value
                        End If
                    End If

                    If rs.Fields("Descricao").Value = "Saldo Inicial" Then
                        arquivo.Worksheets(0).Cells("Z" & ultimaLinha).Value = rs.Fields("s25").Value
                        arquivo.Worksheets(0).Cells("Z" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        arquivo.Worksheets(0).Cells("Z" & ultimaLinha).Value = rs.Fields("dia25").Value
                        arquivo.Worksheets(0).Cells("Z" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                        If String.IsNullOrEmpty(rs.Fields("s25").Value.ToString) = False Then
                            saldoDia25 = rs.Fields("s25").Value
                        End If
                    End If

                    If rs.Fields("Descricao").Value = "Saldo Inicial" Then
                        arquivo.Worksheets(0).Cells("AA" & ultimaLinha).Value = rs.Fields("s26").Value
                        arquivo.Worksheets(0).Cells("AA" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        arquivo.Worksheets(0).Cells("AA" & ultimaLinha).Value = rs.Fields("dia26").Value
                        arquivo.Worksheets(0).Cells("AA" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                        If String.IsNullOrEmpty(rs.Fields("s26").Value.ToString) = False Then
                            saldoDia26 = rs.Fields("s26").Value
                        End If
                    End If

                    If rs.Fields("Descricao").Value = "Saldo Inicial" Then
                        arquivo.Worksheets(0).Cells("AB" & ultimaLinha).Value = rs.Fields("s27").Value
                        arquivo.Worksheets(0).Cells("AB" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        arquivo.Worksheets(0).Cells("AB" & ultimaLinha).Value = rs.Fields("dia27").Value
                        arquivo.Worksheets(0).Cells("AB" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                        If String.IsNullOrEmpty(rs.Fields("s27").Value.ToString) = False Then
                            saldoDia27 = rs.Fields("s27").Value
                        End If
                    End If

                    If rs.Fields("Descricao").Value = "Saldo Inicial" Then
                        arquivo.Worksheets(0).Cells("AC" & ultimaLinha).Value = rs.Fields("s28").Value
                        arquivo.Worksheets(0).Cells("AC" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        arquivo.Worksheets(0).Cells("AC" & ultimaLinha).Value = rs.Fields("dia28").Value
                        arquivo.Worksheets(0).Cells("AC" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                        If String.IsNullOrEmpty(rs.Fields("s28").Value.ToString) = False Then
                            saldoDia28 = rs.Fields("s28").Value
                        End If
                    End If

                    If rs.Fields("Descricao").Value = "Saldo Inicial" Then
                        arquivo.Worksheets(0).Cells("AD" & ultimaLinha).Value = rs.Fields("s29").Value
                        arquivo.Worksheets(0).Cells("AD" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        arquivo.Worksheets(0).Cells("AD" & ultimaLinha).Value = rs.Fields("dia29").Value
                        arquivo.Worksheets(0).Cells("AD" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                        If String.IsNullOrEmpty(rs.Fields("s29").Value.ToString) = False Then
                            saldoDia29 = rs.Fields("s29").Value
                        End If
                    End If

                    If rs.Fields("Descricao").Value = "Saldo Inicial" Then
                        arquivo.Worksheets(0).Cells("AE" & ultimaLinha).Value = rs.Fields("s30").Value
                        arquivo.Worksheets(0).Cells("AE" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        arquivo.Worksheets(0).Cells("AE" & ultimaLinha).Value = rs.Fields("dia30").Value
                        arquivo.Worksheets(0).Cells("AE" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                        If String.IsNullOrEmpty(rs.Fields("s30").Value.ToString) = False Then
                            saldoDia30 = rs.Fields("s30").Value
                        End If
                    End If

                    ' The last block, day 31, fills column AF, the final column covered by the
                    ' header merges and borders.
                    If rs.Fields("Descricao").Value = "Saldo Inicial" Then
                        arquivo.Worksheets(0).Cells("AF" & ultimaLinha).Value = rs.Fields("s31").Value
                        arquivo.Worksheets(0).Cells("AF" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        arquivo.Worksheets(0).Cells("AF" & ultimaLinha).Value = rs.Fields("dia31").Value
                        arquivo.Worksheets(0).Cells("AF" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                        If String.IsNullOrEmpty(rs.Fields("s31").Value.ToString) = False Then
                            saldoDia31 = rs.Fields("s31").Value
                        End If
                    End If

                    ' Moves to the next report row; the loop ends at EOF once the last entry row
                    ' has been written.
                    rs.MoveNext()
                End While

                ' The 'Saldo Final' line sits right below the last entry row. Its column for day
                ' NN holds saldoDiaNN from the loop above.
                ultimaLinha += 1
                ' The 'Saldo Final' row number is 6 plus the count of rows read back. In the
                ' example, the 'Saldo Inicial' row and three entries take rows 6 to 9, so 'Saldo
                ' Final' goes on row 10.
                arquivo.Worksheets(0).Cells("A" & ultimaLinha).Value = "Saldo Final"

                ' A day's closing balance is written whenever it is not zero, so an overdrawn day
                ' shows its negative balance. Zero and days without entries leave the cell blank,
                ' but the number format is still applied.
                If saldoDia01 <> 0 Then
                    ' In the example with entries only on days 02 and 05, only C (1200) and F
                    ' (1100) get values in this row. B, D, E and the rest stay empty, even though
                    ' the 'Saldo Inicial' row shows 1200 for days 03 and 04.
                    arquivo.Worksheets(0).Cells("B" & ultimaLinha).Value = saldoDia01
                End If

                ' The number format is set on every day cell of this row, including empty ones, so
                ' a value typed into one of them later shows with two decimals and thousands
                ' separators.
                arquivo.Worksheets(0).Cells("B" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                If saldoDia02 <> 0 Then
                    arquivo.Worksheets(0).Cells("C" & ultimaLinha).Value = saldoDia02
                End If

                arquivo.Worksheets(0).Cells("C" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                If saldoDia03 <> 0 Then
                    arquivo.Worksheets(0).Cells("D" & ultimaLinha).Value = saldoDia03
                End If

                arquivo.Worksheets(0).Cells("D" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                If saldoDia04 <> 0 Then
                    arquivo.Worksheets(0).Cells("E" & ultimaLinha).Value = saldoDia04
                End If

                arquivo.Worksheets(0).Cells("E" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                If saldoDia05 <> 0 Then
                    arquivo.Worksheets(0).Cells("F" & ultimaLinha).Value = saldoDia05
                End If

                arquivo.Worksheets(0).Cells("F" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                If saldoDia06 <> 0 Then
                    arquivo.Worksheets(0).Cells("G" & ultimaLinha).Value = saldoDia06
                End If

                arquivo.Worksheets(0).Cells("G" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                If saldoDia07 <> 0 Then
                    arquivo.Worksheets(0).Cells("H" & ultimaLinha).Value = saldoDia07
                End If

                arquivo.Worksheets(0).Cells("H" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                If saldoDia08 <> 0 Then
                    arquivo.Worksheets(0).Cells("I" & ultimaLinha).Value = saldoDia08
                End If

                arquivo.Worksheets(0).Cells("I" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                If saldoDia09 <> 0 Then
                    arquivo.Worksheets(0).Cells("J" & ultimaLinha).Value = saldoDia09
                End If

                arquivo.Worksheets(0).Cells("J" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                If saldoDia10 <> 0 Then
                    arquivo.Worksheets(0).Cells("K" & ultimaLinha).Value = saldoDia10
                End If

                arquivo.Worksheets(0).Cells("K" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                If saldoDia11 <> 0 Then
                    arquivo.Worksheets(0).Cells("L" & ultimaLinha).Value = saldoDia11
                End If

                arquivo.Worksheets(0).Cells("L" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                If saldoDia12 <> 0 Then
                    arquivo.Worksheets(0).Cells("M" & ultimaLinha).Value = saldoDia12
                End If

                arquivo.Worksheets(0).Cells("M" & ultimaLinha).Style.NumberFormat = "#,##0.00"


                If saldoDia13 <> 0 Then
                    arquivo.Worksheets(0).Cells("N" & ultimaLinha).Value = saldoDia13
                End If

                arquivo.Worksheets(0).Cells("N" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                If saldoDia14 <> 0 Then
                    arquivo.Worksheets(0).Cells("O" & ultimaLinha).Value = saldoDia14
                End If

                arquivo.Worksheets(0).Cells("O" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                If saldoDia15 <> 0 Then
                    arquivo.Worksheets(0).Cells("P" & ultimaLinha).Value = saldoDia15
                End If

                arquivo.Worksheets(0).Cells("P" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                If saldoDia16 <> 0 Then
                    arquivo.Worksheets(0).Cells("Q" & ultimaLinha).Value = saldoDia16
                End If

                arquivo.Worksheets(0).Cells("Q" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                If saldoDia17 <> 0 Then
                    arquivo.Worksheets(0).Cells("R" & ultimaLinha).Value = saldoDia17
                End If

                arquivo.Worksheets(0).Cells("R" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                If saldoDia18 <> 0 Then
                    arquivo.Worksheets(0).Cells("S" & ultimaLinha).Value = saldoDia18
                End If

                arquivo.Worksheets(0).Cells("S" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                If saldoDia19 <> 0 Then
                    arquivo.Worksheets(0).Cells("T" & ultimaLinha).Value = saldoDia19
                End If

                arquivo.Worksheets(0).Cells("T" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                If saldoDia20 <> 0 Then
                    arquivo.Worksheets(0).Cells("U" & ultimaLinha).Value = saldoDia20
                End If

                arquivo.Worksheets(0).Cells("U" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                If saldoDia21 <> 0 Then
                    arquivo.Worksheets(0).Cells("V" & ultimaLinha).Value = saldoDia21
                End If

                arquivo.Worksheets(0).Cells("V" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                If saldoDia22 <> 0 Then
                    arquivo.Worksheets(0).Cells("W" & ultimaLinha).Value = saldoDia22
                End If

                arquivo.Worksheets(0).Cells("W" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                If saldoDia23 <> 0 Then
                    arquivo.Worksheets(0).Cells("X" & ultimaLinha).Value = saldoDia23
                End If

                arquivo.Worksheets(0).Cells("X" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                If saldoDia24 <> 0 Then
                    arquivo.Worksheets(0).Cells("Y" & ultimaLinha).Value = saldoDia24
                End If

                arquivo.Worksheets(0).Cells("Y" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                If saldoDia25 <> 0 Then
                    arquivo.Worksheets(0).Cells("Z" & ultimaLinha).Value = saldoDia25
                End If

                arquivo.Worksheets(0).Cells("Z" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                If saldoDia26 <> 0 Then
                    arquivo.Worksheets(0).Cells("AA" & ultimaLinha).Value = saldoDia26
                End If

                arquivo.Worksheets(0).Cells("AA" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                If saldoDia27 <> 0 Then
                    arquivo.Worksheets(0).Cells("AB" & ultimaLinha).Value = saldoDia27
                End If

                arquivo.Worksheets(0).Cells("AB" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                If saldoDia28 <> 0 Then
                    arquivo.Worksheets(0).Cells("AC" & ultimaLinha).Value = saldoDia28
                End If

                arquivo.Worksheets(0).Cells("AC" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                If saldoDia29 <> 0 Then
                    arquivo.Worksheets(0).Cells("AD" & ultimaLinha).Value = saldoDia29
                End If

                arquivo.Worksheets(0).Cells("AD" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                If saldoDia30 <> 0 Then
                    arquivo.Worksheets(0).Cells("AE" & ultimaLinha).Value = saldoDia30
                End If

                arquivo.Worksheets(0).Cells("AE" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                If saldoDia31 <> 0 Then
                    arquivo.Worksheets(0).Cells("AF" & ultimaLinha).Value = saldoDia31
                End If

                ' AF ends the final row at day 31, the same last column as the header.
                arquivo.Worksheets(0).Cells("AF" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                ' ultimaLinha is left two rows past the 'Saldo Final' line. It is not read again
                ' before the save.
                ultimaLinha += 2

                ' Only the save and the success message are inside Try. A failure anywhere earlier
                ' in the method is not caught here.
                Try
                    ' A save failure only shows a message. The exception text is not shown, and
                    ' the report table keeps this run's rows until the next export deletes them.
                    arquivo.SaveXlsx(caminho)
                    ' The message shows the full path of the written file: the chosen folder plus
                    ' the generated name.
                    MsgBox("Arquivo " & caminho & " exportado com sucesso.", MsgBoxStyle.Information, "Exportado")
                Catch ex As Exception
                    MsgBox("Erro ao exportar o arquivo " & caminho & ".", MsgBoxStyle.Exclamation, "Atenção")
                End Try
            End If
        End If
        ' Reached both after the save attempt and when the read-back query returns no rows.
        rs.Close()

        ' Closing the wait window is the last step on every path that gets this far, including a
        ' failed save, because that exception is caught above.
        aguarde.Close()
    End Sub
End Class
