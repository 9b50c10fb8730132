' Builds a monthly cash-flow spreadsheet of reconciled receipts and payments per cost centre, with
' one column for each day of the month picked in dtpInicial. ExportarRelatorio, started by the
' export button, first sums stored monthly balances into an opening balance. It then walks the
' month's movements in day order, keeps a running balance, and writes one row per cost centre and
' day into the per-user table rel_fluxo_caixa_periodo_dia, next to a Saldo Inicial row that holds
' the balance carried into each day. The table is read back in Id order and written with GemBox
' into an .xlsx file in a folder the user picks, ending with a Saldo Final row built from the last
' running balance read for each day. A wait form stays open until each exit path closes it.
Imports System.Windows.Forms
Imports ADODB
Imports Modulos.classMySQL
Imports Modulos.classExceptionLog
Imports System.Data.OleDb
Imports Modulos.classPrincipal
Imports GemBox.Spreadsheet
Imports System.Drawing

''' <summary>
''' Declares no fields in the code shown; all report state lives in locals of ExportarRelatorio and
''' in the rows of rel_fluxo_caixa_periodo_dia tagged with usuario.id, so each export by a user
''' replaces that user's previous rows.
''' </summary>
Public Class frmListFluxoCaixaRealizadoDia

#Region "Controles"

#Region "Botões Fixos da Barra"

    ''' <summary>
    ''' Closing the form removes nothing from the database; the rows written by the last export stay
    ''' in rel_fluxo_caixa_periodo_dia until the same user's next export deletes them.
    ''' </summary>
    Private Sub btFechar_Click(sender As System.Object, e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The only caller of ExportarRelatorio. The whole export, including every database round trip
    ''' and the file save, runs synchronously inside this click handler, so the form does not
    ''' respond until it finishes.
    ''' </summary>
    Private Sub btExportar_Click(sender As System.Object, e As System.EventArgs) Handles btExportar.Click
        ExportarRelatorio()
    End Sub

#End Region



    ''' <summary>
    ''' Runs the whole report in a fixed order: pick the folder, clear this user's old rows, compute
    ''' the opening balance, find the last day with movement, pre-fill the Saldo Inicial row up to
    ''' that day, insert one row per movement with its running balance, then read the table back and
    ''' save the spreadsheet. Each step depends on the one before it. The pre-fill needs the last
    ''' day, and the movement loop only updates the Saldo Inicial row the pre-fill created. The
    ''' export reads exactly what the loop inserted.
    ''' </summary>
    Private Sub ExportarRelatorio()

        ' The wait form is shown before the folder dialog, with this form as owner. Each Exit Sub
        ' below therefore closes it first, and so does the normal end of the method.
        Dim frmAguarde As New Apoio.UI.frmAguarde("Aguarde! Exportando...")
        frmAguarde.Show(Me)

        ' An empty path is the only sign that no folder was chosen, and the length check below
        ' depends on it.
        Dim strDir As String = ""
        ' The folder is taken only when the dialog answers OK, so a cancel leaves the path empty.
        If fbd.ShowDialog(Me) = DialogResult.OK Then strDir = fbd.SelectedPath

        ' Stops before touching the database, so cancelling the dialog leaves the previous report
        ' rows in place.
        If Not strDir.Length > 0 Then
            MsgBox("Selecione o local onde será salvo o arquivo antes de continuar.", MsgBoxStyle.Exclamation, "Atenção!")
            frmAguarde.Close()
            Exit Sub
        End If

        ' strCmd is rebuilt for every statement. rst is reused for all four queries in turn, which
        ' is why each query's block is followed by rst.Close before the next Consultar fills it
        ' again.
        Dim strCmd As String = ""
        Dim rst As New Recordset
        Dim rstAux As New Recordset
        Dim rstAux2 As New Recordset
        ' Running balance. It starts as the opening balance, then each receipt row adds its amount
        ' and each other row subtracts it. The value right after each row is what gets stored in
        ' that row's sNN column and carried into the Saldo Inicial cells of later days.
        Dim dblSaldo As Double = 0.0

        ' The opening balance uses balances up to the month before the chosen one, formatted as
        ' year and month digits. Because AddMonths rolls the year back, a January selection yields
        ' December of the previous year.
        Dim strMesAno As String = Format(dtpInicial.Value.AddMonths(-1), "yyyyMM")
        ' The movement queries compare CBData against these two texts, which run from day 01 to
        ' day 31 of the selected month with the same year and month prefix.
        Dim strCBDataInicial As String = Format(dtpInicial.Value, "yyyy-MM-") & "01"
        Dim strCBDataFinal As String = Format(dtpInicial.Value, "yyyy-MM-") & "31"

        Dim iDiaSaldoAtual As Integer = 0
        ' Day of the previous movement row processed in the main loop. Zero means no row has been
        ' processed yet, and the day-change branch uses it to skip the first row.
        Dim iDiaAtual As Integer = 0
        ' Used twice. After the descending query it holds the last day of the month with movement,
        ' which bounds the pre-fill loop. In the main loop it becomes the next day whose Saldo
        ' Inicial cell still needs the carried balance.
        Dim iDiaSaldoInicial As Integer = 0
        Dim iGravarTotalizador As Integer = 0

        ' One closing balance per day column, Dia 01 to Dia 31. They are filled while the report
        ' rows are read back and written out as the Saldo Final row. A day with no movement keeps
        ' 0, and its Saldo Final cell stays empty.
        Dim dblDiaAtual01 As Double = 0, dblDiaAtual02 As Double = 0, dblDiaAtual03 As Double = 0, dblDiaAtual04 As Double = 0, dblDiaAtual05 As Double = 0
        Dim dblDiaAtual06 As Double = 0, dblDiaAtual07 As Double = 0, dblDiaAtual08 As Double = 0, dblDiaAtual09 As Double = 0, dblDiaAtual10 As Double = 0, dblDiaAtual11 As Double = 0
        Dim dblDiaAtual12 As Double = 0, dblDiaAtual13 As Double = 0, dblDiaAtual14 As Double = 0, dblDiaAtual15 As Double = 0, dblDiaAtual16 As Double = 0, dblDiaAtual17 As Double = 0
        Dim dblDiaAtual18 As Double = 0, dblDiaAtual19 As Double = 0, dblDiaAtual20 As Double = 0, dblDiaAtual21 As Double = 0, dblDiaAtual22 As Double = 0, dblDiaAtual23 As Double = 0
        Dim dblDiaAtual24 As Double = 0, dblDiaAtual25 As Double = 0, dblDiaAtual26 As Double = 0, dblDiaAtual27 As Double = 0, dblDiaAtual28 As Double = 0, dblDiaAtual29 As Double = 0
        Dim dblDiaAtual30 As Double = 0, dblDiaAtual31 As Double = 0

        ' Clears only this user's rows, so the INSERT of the Saldo Inicial row below creates that
        ' row once and the final SELECT sees only rows from this run. Other users' reports in the
        ' same table are untouched because every statement filters by idusuario.
        strCmd = "delete from rel_fluxo_caixa_periodo_dia where idusuario = " & usuario.id
        Executar(strCmd)

        ' Opening balance: the sum of every CBSaldos row up to strMesAno, over all accounts that
        ' join through an existing bank and agency. IFNULL turns an empty sum into 0, so the field
        ' always holds a number for the Double assignment.
        strCmd = " SELECT IFNULL(Sum(CBSaldos.Saldo),0) AS SomaSaldo "
        strCmd += " FROM ((Banco INNER JOIN Agencia ON Banco.Id = Agencia.Id_Banco) "
        strCmd += " INNER JOIN conta_corrente as Conta ON (Banco.Id = Conta.Id_Banco) AND (Agencia.Id = Conta.Id_Agencia) AND (Agencia.Id_Banco = Conta.Id_Banco)) "
        strCmd += " INNER JOIN CBSaldos ON (Conta.id = CBSaldos.IdConta) AND (Conta.Id_Agencia = CBSaldos.IdAgencia) AND (Conta.Id_Banco = CBSaldos.IdBanco) "
        ' strMesAno is concatenated without quotes, so MesAno is compared as a number. For
        ' example, 202402 would include every month numerically at or below it.
        strCmd &= " WHERE CBSaldos.MesAno <= " & strMesAno & ""
        ' If Consultar does not report success, dblSaldo keeps its initial 0 and the report starts
        ' from a zero balance.
        If Consultar(strCmd, rst) Then
            If rst.RecordCount > 0 Then
                dblSaldo = rst.Fields("SomaSaldo").Value
            Else
                dblSaldo = 0
            End If
        End If
        rst.Close()

        ' This query only finds the latest day with movement in the month. It counts reconciled
        ' entries (CBConcilia = 'S') on accounts that are not fixed-fund accounts (FundoFixo =
        ' 'N'). It groups by cost centre code, description and day. UNION, unlike UNION ALL, drops
        ' any receipt and payment rows that are identical in all five columns.
        strCmd = " Select IFNULL(Sum(recebercentrocusto.ValorCentroCusto), 0) As ValorCentroCusto, Outras.CBData, " &
        "centro_custo.id_string As CodCentroCusto, " &
        "centro_custo.descricao As dsCentroCusto, " &
        "receber.TipoLacto" &
        " From centro_custo" &
        " INNER Join recebercentrocusto ON Centro_Custo.Id = recebercentrocusto.IdCentroCusto" &
        " INNER Join recebimentosbaixa ON recebercentrocusto.IdLancamento = recebimentosbaixa.IdLancamentos " &
        " INNER JOIN Outras ON recebimentosbaixa.IdOutros = Outras.IdOutra" &
        " INNER Join Banco ON Outras.IdBanco = Banco.id " &
        " INNER JOIN conta_corrente ON Outras.IdConta = conta_corrente.id " &
        "And banco.numero = conta_corrente.Numero_Banco " &
        " INNER JOIN Agencia ON Agencia.Id = conta_corrente.Id_Agencia " &
        "And Agencia.id_banco = conta_corrente.id_banco " &
        "And banco.numero = Agencia.numero_banco " &
        "And Outras.IdAgencia = Agencia.Id" &
        " INNER JOIN receber ON recebimentosbaixa.IdLancamentos = receber.IdLancamento"
        ' Both halves of the UNION filter by the same text range and the same reconciliation and
        ' fixed-fund flags. Any change to these conditions must also be made in the second copy of
        ' this query below, or the pre-filled day range will not match the rows that are
        ' processed.
        strCmd &= " WHERE Outras.CBData BetWeen '" & strCBDataInicial & "' And '" & strCBDataFinal & "'"
        strCmd &= " And Outras.CBConcilia = 'S' AND conta_corrente.FundoFixo = 'N' " &
        " GROUP BY centro_custo.id_string, centro_custo.descricao, Outras.CBData"
        strCmd &= " UNION"
        strCmd &= " Select IFNULL(Sum(pagarcentrocusto.ValorCentroCusto), 0) As ValorCentroCusto, Outros.CBData, " &
        "centro_custo.id_string As CodCentroCusto, " &
        "centro_custo.descricao As dsCentroCusto, " &
        "pagar.TipoLacto" &
        " From centro_custo" &
        " INNER Join pagarcentrocusto ON Centro_Custo.Id = pagarcentrocusto.IdCentroCusto" &
        " INNER Join vencimentosbaixa ON pagarcentrocusto.IdLancamento = vencimentosbaixa.IdLancamentos " &
        " INNER JOIN Outros ON vencimentosbaixa.IdOutros = Outros.IdOutro " &
        " INNER JOIN Banco ON Outros.IdBanco = Banco.id " &
        " INNER JOIN conta_corrente ON Outros.IdConta = conta_corrente.id " &
        "And banco.numero = conta_corrente.Numero_Banco " &
        " INNER JOIN Agencia ON Agencia.Id = conta_corrente.Id_Agencia " &
        "And Agencia.id_banco = conta_corrente.id_banco " &
        "And banco.numero = Agencia.numero_banco " &
        "And Outros.IdAgencia = Agencia.Id" &
         " INNER JOIN pagar ON vencimentosbaixa.IdLancamentos = pagar.IdLancamento"
        strCmd &= " WHERE Outros.CBData BetWeen '" & strCBDataInicial & "' And '" & strCBDataFinal & "'"
        strCmd &= " And Outros.CBConcilia = 'S' AND conta_corrente.FundoFixo = 'N' " &
        " GROUP BY centro_custo.id_string, centro_custo.descricao, Outros.CBData"
        ' The ORDER BY applies to the combined UNION result, so the first row has the latest
        ' CBData from either receipts or payments.
        strCmd &= " ORDER BY CBData Desc"

        If Consultar(strCmd, rst) Then
            ' Only the first row is read here; the rest of the result set is not used. With no
            ' rows, iDiaSaldoInicial stays 0.
            If rst.RecordCount > 0 Then
                ' The first two characters of CBData's text form are taken as the day of the
                ' month, and the same slice later names the DiaNN and sNN columns. This requires
                ' the machine's date text to begin with a two-digit day.
                iDiaSaldoInicial = Mid(rst.Fields("CBData").Value, 1, 2)
            End If
        End If
        rst.Close()

        ' Pre-fills the opening balance into every sNN column of the Saldo Inicial row, from day 1
        ' up to the latest day that has movement. If the latest movement is on day 20, this runs
        ' one INSERT for s01 and UPDATEs for s02 through s20. When there is no movement, iDiaSaldoInicial
        ' stays 0 and nothing is written.
        For iGravacaoSaldoInicial As Integer = 1 To iDiaSaldoInicial

            If iGravacaoSaldoInicial = 1 Then
                ' Day 1 must be an INSERT so that the Saldo Inicial row exists before the UPDATEs
                ' for the later days try to match it by description and idusuario.
                strCmd = " INSERT INTO rel_fluxo_caixa_periodo_dia " &
                         "(Descricao, s" & Format(iGravacaoSaldoInicial, "00") & " , IdUsuario, DataInclusao) VALUES  "
                strCmd += "('Saldo Inicial', "
                ' Amounts go into the SQL as quoted text produced by SetDoubleMySql, as every
                ' amount written by this method does, so its number format must be one MySQL
                ' accepts for these columns.
                strCmd += "'" & SetDoubleMySql(dblSaldo) & "', "
                strCmd += "" & usuario.id & ", NOW()) "
                Executar(strCmd)
            Else
                ' Matches the single row inserted for day 1 by description and user. Cost-centre
                ' rows always contain " - " in their description, so none of them can equal 'Saldo
                ' Inicial' and get updated here.
                strCmd = "UPDATE rel_fluxo_caixa_periodo_dia set " &
                "s" & Format(iGravacaoSaldoInicial, "00") & " = '" & SetDoubleMySql(dblSaldo) & "' " &
                "where descricao = 'Saldo Inicial' and idusuario = " & usuario.id
                Executar(strCmd)
            End If

        Next

        ' Same statement as the day lookup above except for ascending order. This is the result
        ' that drives the running balance and the inserts, so its filters must stay identical to
        ' that query.
        strCmd = " Select IFNULL(Sum(recebercentrocusto.ValorCentroCusto), 0) As ValorCentroCusto, Outras.CBData, " &
        "centro_custo.id_string As CodCentroCusto, " &
        "centro_custo.descricao As dsCentroCusto, " &
        "receber.TipoLacto" &
        " From centro_custo" &
        " INNER Join recebercentrocusto ON Centro_Custo.Id = recebercentrocusto.IdCentroCusto" &
        " INNER Join recebimentosbaixa ON recebercentrocusto.IdLancamento = recebimentosbaixa.IdLancamentos " &
        " INNER JOIN Outras ON recebimentosbaixa.IdOutros = Outras.IdOutra" &
        " INNER Join Banco ON Outras.IdBanco = Banco.id " &
        " INNER JOIN conta_corrente ON Outras.IdConta = conta_corrente.id " &
        "And banco.numero = conta_corrente.Numero_Banco " &
        " INNER JOIN Agencia ON Agencia.Id = conta_corrente.Id_Agencia " &
        "And Agencia.id_banco = conta_corrente.id_banco " &
        "And banco.numero = Agencia.numero_banco " &
        "And Outras.IdAgencia = Agencia.Id" &
        " INNER JOIN receber ON recebimentosbaixa.IdLancamentos = receber.IdLancamento"
        strCmd &= " WHERE Outras.CBData BetWeen '" & strCBDataInicial & "' And '" & strCBDataFinal & "'"
        strCmd &= " And Outras.CBConcilia = 'S' AND conta_corrente.FundoFixo = 'N' " &
        " GROUP BY centro_custo.id_string, centro_custo.descricao, Outras.CBData"
        strCmd &= " UNION"
        strCmd &= " Select IFNULL(Sum(pagarcentrocusto.ValorCentroCusto), 0) As ValorCentroCusto, Outros.CBData, " &
        "centro_custo.id_string As CodCentroCusto, " &
        "centro_custo.descricao As dsCentroCusto, " &
        "pagar.TipoLacto" &
        " From centro_custo" &
        " INNER Join pagarcentrocusto ON Centro_Custo.Id = pagarcentrocusto.IdCentroCusto" &
        " INNER Join vencimentosbaixa ON pagarcentrocusto.IdLancamento = vencimentosbaixa.IdLancamentos " &
        " INNER JOIN Outros ON vencimentosbaixa.IdOutros = Outros.IdOutro " &
        " INNER JOIN Banco ON Outros.IdBanco = Banco.id " &
        " INNER JOIN conta_corrente ON Outros.IdConta = conta_corrente.id " &
        "And banco.numero = conta_corrente.Numero_Banco " &
        " INNER JOIN Agencia ON Agencia.Id = conta_corrente.Id_Agencia " &
        "And Agencia.id_banco = conta_corrente.id_banco " &
        "And banco.numero = Agencia.numero_banco " &
        "And Outros.IdAgencia = Agencia.Id" &
         " INNER JOIN pagar ON vencimentosbaixa.IdLancamentos = pagar.IdLancamento"
        strCmd &= " WHERE Outros.CBData BetWeen '" & strCBDataInicial & "' And '" & strCBDataFinal & "'"
        strCmd &= " And Outros.CBConcilia = 'S' AND conta_corrente.FundoFixo = 'N' " &
        " GROUP BY centro_custo.id_string, centro_custo.descricao, Outros.CBData"
        ' Rows come in ascending CBData across both halves of the UNION. This clause does not fix
        ' the order of different cost centres within one day, and that order decides which row of
        ' a day ends up with the day's last running balance.
        strCmd &= " ORDER BY CBData"

        If Consultar(strCmd, rst) Then
            If rst.RecordCount > 0 Then
                pgb.Minimum = 0
                ' The maximum is one more than the row count, and the value grows by one per row,
                ' so after the last row the bar stops one step before full.
                pgb.Maximum = rst.RecordCount + 1
                pgb.Value = 0
                Do Until rst.EOF


                    ' Handles a change of day. The first row is skipped because iDiaAtual is still
                    ' 0, so the first day's Saldo Inicial cell keeps the pre-filled opening
                    ' balance; rows on the same day also skip this. Example: opening balance 1000,
                    ' a receipt of 200 on day 3, then a payment of 50 on day 5. At the day-5 row
                    ' iDiaAtual is 3 and iDiaSaldoInicial is 4, so s04 and then s05 of Saldo
                    ' Inicial get 1200.
                    If iDiaAtual <> CDbl(Mid(rst.Fields("CBData").Value, 1, 2)) And iDiaAtual <> 0 Then
                            ' This loop can only end because the rows arrive in ascending day
                            ' order, which the ORDER BY CBData above provides; iDiaSaldoInicial only
                            ' counts upward until it meets the row's day.
                            Do Until iDiaSaldoInicial = CDbl(Mid(rst.Fields("CBData").Value, 1, 2))

                                ' Writes the current running balance, which is the balance after
                                ' the previous movement day, into each day with no movement
                                ' between the two. For example, a gap from day 3 to day 7 fills
                                ' s04, s05 and s06 with the day-3 closing balance.
                                strCmd = "UPDATE rel_fluxo_caixa_periodo_dia set " &
                                "s" & Format(iDiaSaldoInicial, "00") & " = '" & SetDoubleMySql(dblSaldo) & "' " &
                                "where descricao = 'Saldo Inicial' and idusuario = " & usuario.id
                                Executar(strCmd)

                                iDiaSaldoInicial += 1
                            Loop

                            ' The new day's own Saldo Inicial cell is written here, outside the
                            ' loop, because the loop stops as soon as iDiaSaldoInicial reaches that day.
                            strCmd = "UPDATE rel_fluxo_caixa_periodo_dia set " &
                            "s" & Mid(rst.Fields("CBData").Value, 1, 2) & " = '" & SetDoubleMySql(dblSaldo) & "' " &
                            "where descricao = 'Saldo Inicial' and idusuario = " & usuario.id
                            Executar(strCmd)
                    End If

                    ' Only the exact value "rc" counts as a receipt. Every other TipoLacto,
                    ' including the payment rows from the second half of the UNION, lowers the
                    ' balance.
                    If rst.Fields("TipoLacto").Value = "rc" Then
                        dblSaldo += rst.Fields("ValorCentroCusto").Value
                    Else
                        dblSaldo -= rst.Fields("ValorCentroCusto").Value
                    End If

                    ' Grava Somatório dos Dias
                    strCmd = " INSERT INTO rel_fluxo_caixa_periodo_dia " &
                             "(Descricao, " &
                             "Tipo, " &
                             "Dia" & Mid(rst.Fields("CBData").Value, 1, 2) & " , " &
                             "s" & Mid(rst.Fields("CBData").Value, 1, 2) & ", " &
                             "IdUsuario, DataInclusao) VALUES  "
                    ' Descricao is stored as "code - description". Backslashes are doubled and
                    ' single quotes are doubled so that both fields fit inside a MySQL
                    ' single-quoted literal; backslashes must be doubled because MySQL reads them
                    ' as escape characters.
                    strCmd &= "('" & Replace(Replace(rst.Fields("CodCentroCusto").Value.ToString, "\", "\\"), "'", "''") & " - " & Replace(Replace(rst.Fields("dsCentroCusto").Value.ToString, "\", "\\"), "'", "''") & "', "
                    ' The raw TipoLacto is kept in Tipo. The export below does not read it; signs
                    ' come from DiaNN.
                    strCmd &= "'" & rst.Fields("TipoLacto").Value.ToString & "', "
                    ' The amount goes into the DiaNN column of this row's day: as is for receipts,
                    ' and with a leading minus for the rest.
                    If rst.Fields("TipoLacto").Value = "rc" Then
                        strCmd &= "'" & SetDoubleMySql(rst.Fields("ValorCentroCusto").Value) & "', "
                    Else
                        ' The minus sits outside the quoted literal, so MySQL converts the text to
                        ' a number and negates it. A payment of 50 is stored as -50 in its DiaNN
                        ' column.
                        strCmd &= "-'" & SetDoubleMySql(rst.Fields("ValorCentroCusto").Value) & "', "
                    End If

                    ' The balance after this row goes into the same day's sNN column. In the
                    ' running example, the day-5 payment row stores Dia05 = -50 and s05 = 1150.
                    strCmd &= "'" & SetDoubleMySql(dblSaldo) & "', "
                    strCmd &= "" & usuario.id & ", NOW()) "
                    ' Every result row gets its own INSERT, so a day with several cost centres has
                    ' several rows, each holding the balance after itself. The row inserted last
                    ' for a day holds that day's closing balance, and the export relies on this.
                    Executar(strCmd)

                    iGravarTotalizador = 1 'Variavel infomando que a partir deste dia, deverá gravar o Totalizador Diário na tabela do Relatório.

                    ' Taken from the same two-character slice of CBData as the column names, so
                    ' the change-of-day test compares like with like.
                    iDiaAtual = Mid(rst.Fields("CBData").Value, 1, 2)

                    ' The next day that has not yet received a Saldo Inicial value. After a day-3
                    ' row this is 4, the first day the gap loop fills when a later day arrives.
                    iDiaSaldoInicial = iDiaAtual + 1


                    rst.MoveNext()
                    ' One step per processed row, matching the Maximum set above.
                    pgb.Value += 1
                Loop
            Else
                ' Both queries share the same filters, so an empty result here means the month has
                ' no reconciled movement. The only row that can exist for this user is then none
                ' at all, since the pre-fill loop did not run either.
                MsgBox("Sem registros para exportar.", MsgBoxStyle.Information, "Atenção")
                rst.Close()
                frmAguarde.Close()
                Exit Sub
            End If
        End If
        ' Reached after the loop, or straight away when Consultar reports failure. In the failure
        ' case no movement rows were inserted, but the export below still runs with whatever rows
        ' this user now has.
        rst.Close()


        ' Rows come back ordered by Id. In the export, later rows overwrite earlier ones in the
        ' per-day closing balances, so this order decides which sNN becomes each day's Saldo
        ' Final.
        strCmd = "select * from rel_fluxo_caixa_periodo_dia " &
        "where idusuario = " & usuario.id & " " &
        "Order by Id "

        If Consultar(strCmd, rst) Then
            ' If the user has no report rows, no file is written and no message is shown; the
            ' method falls through to closing the recordset and the wait form.
            If rst.RecordCount > 0 Then

                ' Adds a backslash only if the chosen folder does not already end in one. The name
                ' joins the report month, the upper-cased strNomeEmpresa and a timestamp with
                ' seconds, so repeated exports of the same month do not overwrite each other
                ' unless two fall in the same second.
                strDir &= IIf(Strings.Right(strDir, 1) = "\", "", "\") & "relFluxoCaixaRealizadoDia_" & Format(dtpInicial.Value, "MMyyyy") & "_" & UCase(strNomeEmpresa) & "_" & Format(Now, "yyyyMMdd_HHmmss") & ".xlsx"

                ' AF is the 32nd column: A holds the description and B through AF hold days 1 to
                ' 31. ultimaLinha starts on header row 5 and is incremented before each write, so
                ' data begins on row 6; as a Double it is concatenated into cell names such as
                ' "A6".
                Dim ultimaColuna As String = "AF"
                Dim ultimaLinha As Double = 5
                Dim oWb As New ExcelFile
                Dim oWS As ExcelWorksheet

                ' The sheet name carries the report month as MMyyyy, the same text used in the
                ' file name.
                oWS = oWb.Worksheets.Add("MESANO_" & Format(dtpInicial.Value, "MMyyyy"))

                Dim dsTitulo As String = "Fluxo de Caixa - Realizado p/ Dia"

                oWb.DefaultFontName = "Calibri"
                ' GemBox font sizes are in twentieths of a point, so 11 * 20 is 11 pt here and 16
                ' * 20 below is 16 pt.
                oWb.DefaultFontSize = 11 * 20

                ' The three title rows are merged across the full width of the day columns, so
                ' their text is stored in the A cell of each row.
                oWS.Cells.GetSubrange("A1", ultimaColuna & "1").Merged = True
                oWS.Cells.GetSubrange("A2", ultimaColuna & "2").Merged = True
                oWS.Cells.GetSubrange("A3", ultimaColuna & "3").Merged = True

                ' Rows 2 and 3 get an explicit white fill; row 1 keeps the default fill.
                oWS.Cells.GetSubrange("A2", ultimaColuna & "2").Style.FillPattern.SetSolid(Color.White)
                oWS.Cells.GetSubrange("A3", ultimaColuna & "3").Style.FillPattern.SetSolid(Color.White)

                oWS.Cells("A1").Style.Font.Size = 16 * 20
                oWS.Cells("A1").Style.Font.Italic = True
                oWS.Cells("A1").Style.Font.Weight = ExcelFont.BoldWeight
                ' Row 1 shows the company name returned by BuscarDadosEmpresa for razao_social, in
                ' bold italic 16 pt.
                oWS.Cells("A1").Value = BuscarDadosEmpresa("razao_social")

                ' With the borders that follow, this draws a thin box around the three title rows:
                ' top and bottom of row 1, bottom of row 3, the left edge on column A, and right
                ' edges from B to AF.
                oWS.Cells.GetSubrange("A1", ultimaColuna & "1").SetBorders(MultipleBorders.Top, Color.Black, LineStyle.Thin)
                oWS.Cells.GetSubrange("A1", ultimaColuna & "1").SetBorders(MultipleBorders.Bottom, Color.Black, LineStyle.Thin)

                oWS.Cells("A2").Style.Font.Size = 16 * 20
                oWS.Cells("A2").Style.Font.Italic = True
                oWS.Cells("A2").Value = dsTitulo

                ' Row 3 shows the report month as MM/yyyy from the same picker value that drives
                ' the queries.
                oWS.Cells("A3").Value = "Mês: " & Format(dtpInicial.Value, "MM/yyyy")
                oWS.Cells.GetSubrange("A3", ultimaColuna & "3").SetBorders(MultipleBorders.Bottom, Color.Black, LineStyle.Thin)

                oWS.Cells.GetSubrange("A1", "A3").SetBorders(MultipleBorders.Left, Color.Black, LineStyle.Thin)
                oWS.Cells.GetSubrange("B1", ultimaColuna & "3").SetBorders(MultipleBorders.Right, Color.Black, LineStyle.Thin)

                ' Header row 5: "Descrição" in A, then one grey, bold, centred cell per day. The
                ' column for day d is the column at zero-based index d, so B is Dia 01 and AF is
                ' Dia 31.
                oWS.Cells("A5").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                oWS.Cells("A5").Style.Font.Weight = ExcelFont.BoldWeight
                oWS.Cells("A5").Style.FillPattern.SetSolid(System.Drawing.Color.FromArgb(191, 191, 191))
                oWS.Cells("A5").Value = "Descrição"

                ' Each block from here to AF repeats the same header style. Changing the header
                ' look means editing every one of them.
                oWS.Cells("B5").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                oWS.Cells("B5").Style.Font.Weight = ExcelFont.BoldWeight
                oWS.Cells("B5").Style.FillPattern.SetSolid(System.Drawing.Color.FromArgb(191, 191, 191))
                oWS.Cells("B5").Value = "Dia 01"
                oWS.Cells("C5").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                oWS.Cells("C5").Style.Font.Weight = ExcelFont.BoldWeight
                oWS.Cells("C5").Style.FillPattern.SetSolid(System.Drawing.Color.FromArgb(191, 191, 191))
                oWS.Cells("C5").Value = "Dia 02"
                oWS.Cells("D5").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                oWS.Cells("D5").Style.Font.Weight = ExcelFont.BoldWeight
                oWS.Cells("D5").Style.FillPattern.SetSolid(System.Drawing.Color.FromArgb(191, 191, 191))
                oWS.Cells("D5").Value = "Dia 03"
                oWS.Cells("E5").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                oWS.Cells("E5").Style.Font.Weight = ExcelFont.BoldWeight
                oWS.Cells("E5").Style.FillPattern.SetSolid(System.Drawing.Color.FromArgb(191, 191, 191))
                oWS.Cells("E5").Value = "Dia 04"
                oWS.Cells("F5").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                oWS.Cells("F5").Style.Font.Weight = ExcelFont.BoldWeight
                oWS.Cells("F5").Style.FillPattern.SetSolid(System.Drawing.Color.FromArgb(191, 191, 191))
                oWS.Cells("F5").Value = "Dia 05"
                oWS.Cells("G5").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                oWS.Cells("G5").Style.Font.Weight = ExcelFont.BoldWeight
                oWS.Cells("G5").Style.FillPattern.SetSolid(System.Drawing.Color.FromArgb(191, 191, 191))
                oWS.Cells("G5").Value = "Dia 06"
                oWS.Cells("H5").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                oWS.Cells("H5").Style.Font.Weight = ExcelFont.BoldWeight
                oWS.Cells("H5").Style.FillPattern.SetSolid(System.Drawing.Color.FromArgb(191, 191, 191))
                oWS.Cells("H5").Value = "Dia 07"
                oWS.Cells("I5").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                oWS.Cells("I5").Style.Font.Weight = ExcelFont.BoldWeight
                oWS.Cells("I5").Style.FillPattern.SetSolid(System.Drawing.Color.FromArgb(191, 191, 191))
                oWS.Cells("I5").Value = "Dia 08"
                oWS.Cells("J5").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                oWS.Cells("J5").Style.Font.Weight = ExcelFont.BoldWeight
                oWS.Cells("J5").Style.FillPattern.SetSolid(System.Drawing.Color.FromArgb(191, 191, 191))
                oWS.Cells("J5").Value = "Dia 09"
                oWS.Cells("K5").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                oWS.Cells("K5").Style.Font.Weight = ExcelFont.BoldWeight
                oWS.Cells("K5").Style.FillPattern.SetSolid(System.Drawing.Color.FromArgb(191, 191, 191))
                oWS.Cells("K5").Value = "Dia 10"
                oWS.Cells("L5").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                oWS.Cells("L5").Style.Font.Weight = ExcelFont.BoldWeight
                oWS.Cells("L5").Style.FillPattern.SetSolid(System.Drawing.Color.FromArgb(191, 191, 191))
                oWS.Cells("L5").Value = "Dia 11"
                oWS.Cells("M5").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                oWS.Cells("M5").Style.Font.Weight = ExcelFont.BoldWeight
                oWS.Cells("M5").Style.FillPattern.SetSolid(System.Drawing.Color.FromArgb(191, 191, 191))
                oWS.Cells("M5").Value = "Dia 12"
                oWS.Cells("N5").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                oWS.Cells("N5").Style.Font.Weight = ExcelFont.BoldWeight
                oWS.Cells("N5").Style.FillPattern.SetSolid(System.Drawing.Color.FromArgb(191, 191, 191))
                oWS.Cells("N5").Value = "Dia 13"
                oWS.Cells("O5").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                oWS.Cells("O5").Style.Font.Weight = ExcelFont.BoldWeight
                oWS.Cells("O5").Style.FillPattern.SetSolid(System.Drawing.Color.FromArgb(191, 191, 191))
                oWS.Cells("O5").Value = "Dia 14"
                oWS.Cells("P5").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                oWS.Cells("P5").Style.Font.Weight = ExcelFont.BoldWeight
                oWS.Cells("P5").Style.FillPattern.SetSolid(System.Drawing.Color.FromArgb(191, 191, 191))
                oWS.Cells("P5").Value = "Dia 15"
                oWS.Cells("Q5").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                oWS.Cells("Q5").Style.Font.Weight = ExcelFont.BoldWeight
                oWS.Cells("Q5").Style.FillPattern.SetSolid(System.Drawing.Color.FromArgb(191, 191, 191))
                oWS.Cells("Q5").Value = "Dia 16"
                oWS.Cells("R5").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                oWS.Cells("R5").Style.Font.Weight = ExcelFont.BoldWeight
                oWS.Cells("R5").Style.FillPattern.SetSolid(System.Drawing.Color.FromArgb(191, 191, 191))
                oWS.Cells("R5").Value = "Dia 17"
                oWS.Cells("S5").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                oWS.Cells("S5").Style.Font.Weight = ExcelFont.BoldWeight
                oWS.Cells("S5").Style.FillPattern.SetSolid(System.Drawing.Color.FromArgb(191, 191, 191))
                oWS.Cells("S5").Value = "Dia 18"
                oWS.Cells("T5").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                oWS.Cells("T5").Style.Font.Weight = ExcelFont.BoldWeight
                oWS.Cells("T5").Style.FillPattern.SetSolid(System.Drawing.Color.FromArgb(191, 191, 191))
                oWS.Cells("T5").Value = "Dia 19"
                oWS.Cells("U5").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                oWS.Cells("U5").Style.Font.Weight = ExcelFont.BoldWeight
                oWS.Cells("U5").Style.FillPattern.SetSolid(System.Drawing.Color.FromArgb(191, 191, 191))
                oWS.Cells("U5").Value = "Dia 20"
                oWS.Cells("V5").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                oWS.Cells("V5").Style.Font.Weight = ExcelFont.BoldWeight
                oWS.Cells("V5").Style.FillPattern.SetSolid(System.Drawing.Color.FromArgb(191, 191, 191))
                oWS.Cells("V5").Value = "Dia 21"
                oWS.Cells("W5").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                oWS.Cells("W5").Style.Font.Weight = ExcelFont.BoldWeight
                oWS.Cells("W5").Style.FillPattern.SetSolid(System.Drawing.Color.FromArgb(191, 191, 191))
                oWS.Cells("W5").Value = "Dia 22"
                oWS.Cells("X5").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                oWS.Cells("X5").Style.Font.Weight = ExcelFont.BoldWeight
                oWS.Cells("X5").Style.FillPattern.SetSolid(System.Drawing.Color.FromArgb(191, 191, 191))
                oWS.Cells("X5").Value = "Dia 23"
                oWS.Cells("Y5").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                oWS.Cells("Y5").Style.Font.Weight = ExcelFont.BoldWeight
                oWS.Cells("Y5").Style.FillPattern.SetSolid(System.Drawing.Color.FromArgb(191, 191, 191))
                oWS.Cells("Y5").Value = "Dia 24"
                oWS.Cells("Z5").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                oWS.Cells("Z5").Style.Font.Weight = ExcelFont.BoldWeight
                oWS.Cells("Z5").Style.FillPattern.SetSolid(System.Drawing.Color.FromArgb(191, 191, 191))
                oWS.Cells("Z5").Value = "Dia 25"
                oWS.Cells("AA5").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                oWS.Cells("AA5").Style.Font.Weight = ExcelFont.BoldWeight
                oWS.Cells("AA5").Style.FillPattern.SetSolid(System.Drawing.Color.FromArgb(191, 191, 191))
                oWS.Cells("AA5").Value = "Dia 26"
                oWS.Cells("AB5").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                oWS.Cells("AB5").Style.Font.Weight = ExcelFont.BoldWeight
                oWS.Cells("AB5").Style.FillPattern.SetSolid(System.Drawing.Color.FromArgb(191, 191, 191))
                oWS.Cells("AB5").Value = "Dia 27"
                oWS.Cells("AC5").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                oWS.Cells("AC5").Style.Font.Weight = ExcelFont.BoldWeight
                oWS.Cells("AC5").Style.FillPattern.SetSolid(System.Drawing.Color.FromArgb(191, 191, 191))
                oWS.Cells("AC5").Value = "Dia 28"
                oWS.Cells("AD5").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                oWS.Cells("AD5").Style.Font.Weight = ExcelFont.BoldWeight
                oWS.Cells("AD5").Style.FillPattern.SetSolid(System.Drawing.Color.FromArgb(191, 191, 191))
                oWS.Cells("AD5").Value = "Dia 29"
                oWS.Cells("AE5").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                oWS.Cells("AE5").Style.Font.Weight = ExcelFont.BoldWeight
                oWS.Cells("AE5").Style.FillPattern.SetSolid(System.Drawing.Color.FromArgb(191, 191, 191))
                oWS.Cells("AE5").Value = "Dia 30"
                oWS.Cells("AF5").Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                oWS.Cells("AF5").Style.Font.Weight = ExcelFont.BoldWeight
                oWS.Cells("AF5").Style.FillPattern.SetSolid(System.Drawing.Color.FromArgb(191, 191, 191))
                oWS.Cells("AF5").Value = "Dia 31"


                ' GemBox column widths are in 1/256 of a character width, so the description
                ' column is about 42 characters wide and each day column about 11. The settings
                ' run through index 33, column AH, two columns past the last day column.
                oWS.Columns(0).Width = 10950
                oWS.Columns(1).Width = 2920
                oWS.Columns(2).Width = 2920
                oWS.Columns(3).Width = 2920
                oWS.Columns(4).Width = 2920
                oWS.Columns(5).Width = 2920
                oWS.Columns(6).Width = 2920
                oWS.Columns(7).Width = 2920
                oWS.Columns(8).Width = 2920
                oWS.Columns(9).Width = 2920
                oWS.Columns(10).Width = 2920
                oWS.Columns(11).Width = 2920
                oWS.Columns(12).Width = 2920
                oWS.Columns(13).Width = 2920
                oWS.Columns(14).Width = 2920
                oWS.Columns(15).Width = 2920
                oWS.Columns(16).Width = 2920
                oWS.Columns(17).Width = 2920
                oWS.Columns(18).Width = 2920
                oWS.Columns(19).Width = 2920
                oWS.Columns(20).Width = 2920
                oWS.Columns(21).Width = 2920
                oWS.Columns(22).Width = 2920
                oWS.Columns(23).Width = 2920
                oWS.Columns(24).Width = 2920
                oWS.Columns(25).Width = 2920
                oWS.Columns(26).Width = 2920
                oWS.Columns(27).Width = 2920
                oWS.Columns(28).Width = 2920
                oWS.Columns(29).Width = 2920
                oWS.Columns(30).Width = 2920
                oWS.Columns(31).Width = 2920
                oWS.Columns(32).Width = 2920
                oWS.Columns(33).Width = 2920

                ' Writes one sheet row per table row in Id order. The Saldo Inicial row was
                ' inserted first, so it lands on row 6 above the cost-centre rows.
                Do Until rst.EOF

                    ultimaLinha += 1

                    ' The description is copied as stored, so cost-centre rows read as "code -
                    ' description".
                    oWS.Cells("A" & ultimaLinha).Value = rst.Fields("Descricao").Value

                    ' The Saldo Inicial row shows its sNN balances, while every other row shows
                    ' its DiaNN movement amount. The same test decides this in all 31 day blocks
                    ' below.
                    If rst.Fields("Descricao").Value = "Saldo Inicial" Then
                        oWS.Cells("B" & ultimaLinha).Value = rst.Fields("s01").Value
                        oWS.Cells("B" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        ' Cost-centre rows exist only for the day they were inserted for, so only
                        ' one day column of each row is non-null.
                        oWS.Cells("B" & ultimaLinha).Value = rst.Fields("dia01").Value
                        oWS.Cells("B" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                        ' A null sNN comes through as DBNull, whose ToString is empty, so only the
                        ' day this row belongs to updates the closing balance. If day 3 has rows
                        ' with s03 = 1200 and then 1170, dblDiaAtual03 ends as 1170.
                        If Not String.IsNullOrEmpty(rst.Fields("s01").Value.ToString) Then
                            dblDiaAtual01 = rst.Fields("s01").Value
                        End If
                    End If

                    ' Day 2 repeats the day-1 pattern one column to the right; each later block
                    ' moves the cell letter, the diaNN and sNN field names, and the dblDiaAtualNN
                    ' variable by one.
                    If rst.Fields("Descricao").Value = "Saldo Inicial" Then
                        oWS.Cells("C" & ultimaLinha).Value = rst.Fields("s02").Value
                        oWS.Cells("C" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        oWS.Cells("C" & ultimaLinha).Value = rst.Fields("dia02").Value
                        oWS.Cells("C" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                        If Not String.IsNullOrEmpty(rst.Fields("s02").Value.ToString) Then
                            dblDiaAtual02 = rst.Fields("s02").Value
                        End If
                    End If

                    If rst.Fields("Descricao").Value = "Saldo Inicial" Then
                        oWS.Cells("D" & ultimaLinha).Value = rst.Fields("s03").Value
                        oWS.Cells("D" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        oWS.Cells("D" & ultimaLinha).Value = rst.Fields("dia03").Value
                        oWS.Cells("D" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                        If Not String.IsNullOrEmpty(rst.Fields("s03").Value.ToString) Then
                            dblDiaAtual03 = rst.Fields("s03").Value
                        End If
                    End If

                    If rst.Fields("Descricao").Value = "Saldo Inicial" Then
                        oWS.Cells("E" & ultimaLinha).Value = rst.Fields("s04").Value
                        oWS.Cells("E" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        oWS.Cells("E" & ultimaLinha).Value = rst.Fields("dia04").Value
                        oWS.Cells("E" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                        If Not String.IsNullOrEmpty(rst.Fields("s04").Value.ToString) Then
                            dblDiaAtual04 = rst.Fields("s04").Value
                        End If
                    End If

                    If rst.Fields("Descricao").Value = "Saldo Inicial" Then
                        oWS.Cells("F" & ultimaLinha).Value = rst.Fields("s05").Value
                        oWS.Cells("F" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        oWS.Cells("F" & ultimaLinha).Value = rst.Fields("dia05").Value
                        oWS.Cells("F" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                        If Not String.IsNullOrEmpty(rst.Fields("s05").Value.ToString) Then
                            dblDiaAtual05 = rst.Fields("s05").Value
                        End If
                    End If

                    If rst.Fields("Descricao").Value = "Saldo Inicial" Then
                        oWS.Cells("G" & ultimaLinha).Value = rst.Fields("s06").Value
                        oWS.Cells("G" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        oWS.Cells("G" & ultimaLinha).Value = rst.Fields("dia06").Value
                        oWS.Cells("G" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                        If Not String.IsNullOrEmpty(rst.Fields("s06").Value.ToString) Then
                            dblDiaAtual06 = rst.Fields("s06").Value
                        End If
                    End If

                    If rst.Fields("Descricao").Value = "Saldo Inicial" Then
                        oWS.Cells("H" & ultimaLinha).Value = rst.Fields("s07").Value
                        oWS.Cells("H" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        oWS.Cells("H" & ultimaLinha).Value = rst.Fields("dia07").Value
                        oWS.Cells("H" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                        If Not String.IsNullOrEmpty(rst.Fields("s07").Value.ToString) Then
                            dblDiaAtual07 = rst.Fields("s07").Value
                        End If
                    End If

                    If rst.Fields("Descricao").Value = "Saldo Inicial" Then
                        oWS.Cells("I" & ultimaLinha).Value = rst.Fields("s08").Value
                        oWS.Cells("I" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        oWS.Cells("I" & ultimaLinha).Value = rst.Fields("dia08").Value
                        oWS.Cells("I" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                        If Not String.IsNullOrEmpty(rst.Fields("s08").Value.ToString) Then
                            dblDiaAtual08 = rst.Fields("s08").Value
                        End If
                    End If

                    If rst.Fields("Descricao").Value = "Saldo Inicial" Then
                        oWS.Cells("J" & ultimaLinha).Value = rst.Fields("s09").Value
                        oWS.Cells("J" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        oWS.Cells("J" & ultimaLinha).Value = rst.Fields("dia09").Value
                        oWS.Cells("J" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                        If Not String.IsNullOrEmpty(rst.Fields("s09").Value.ToString) Then
                            dblDiaAtual09 = rst.Fields("s09").Value
                        End If
                    End If

                    If rst.Fields("Descricao").Value = "Saldo Inicial" Then
                        oWS.Cells("K" & ultimaLinha).Value = rst.Fields("s10").Value
                        oWS.Cells("K" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        oWS.Cells("K" & ultimaLinha).Value = rst.Fields("dia10").Value
                        oWS.Cells("K" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                        If Not String.IsNullOrEmpty(rst.Fields("s10").Value.ToString) Then
                            dblDiaAtual10 = rst.Fields("s10").Value
                        End If
                    End If

                    If rst.Fields("Descricao").Value = "Saldo Inicial" Then
                        oWS.Cells("L" & ultimaLinha).Value = rst.Fields("s11").Value
                        oWS.Cells("L" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        oWS.Cells("L" & ultimaLinha).Value = rst.Fields("dia11").Value
                        oWS.Cells("L" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                        If Not String.IsNullOrEmpty(rst.Fields("s11").Value.ToString) Then
                            dblDiaAtual11 = rst.Fields("s11").Value
                        End If
                    End If

                    If rst.Fields("Descricao").Value = "Saldo Inicial" Then
                        oWS.Cells("M" & ultimaLinha).Value = rst.Fields("s12").Value
                        oWS.Cells("M" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        oWS.Cells("M" & ultimaLinha).Value = rst.Fields("dia12").Value
                        oWS.Cells("M" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                        If Not String.IsNullOrEmpty(rst.Fields("s12").Value.ToString) Then
                            dblDiaAtual12 = rst.Fields("s12").Value
                        End If
                    End If

                    If rst.Fields("Descricao").Value = "Saldo Inicial" Then
                        oWS.Cells("N" & ultimaLinha).Value = rst.Fields("s13").Value
                        oWS.Cells("N" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        oWS.Cells("N" & ultimaLinha).Value = rst.Fields("dia13").Value
                        oWS.Cells("N" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                        If Not String.IsNullOrEmpty(rst.Fields("s13").Value.ToString) Then
                            dblDiaAtual13 = rst.Fields("s13").Value
                        End If
                    End If

                    If rst.Fields("Descricao").Value = "Saldo Inicial" Then
                        oWS.Cells("O" & ultimaLinha).Value = rst.Fields("s14").Value
                        oWS.Cells("O" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        oWS.Cells("O" & ultimaLinha).Value = rst.Fields("dia14").Value
                        oWS.Cells("O" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                        If Not String.IsNullOrEmpty(rst.Fields("s14").Value.ToString) Then
                            dblDiaAtual14 = rst.Fields("s14").Value
                        End If
                    End If

                    If rst.Fields("Descricao").Value = "Saldo Inicial" Then
                        oWS.Cells("P" & ultimaLinha).Value = rst.Fields("s15").Value
                        oWS.Cells("P" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        oWS.Cells("P" & ultimaLinha).Value = rst.Fields("dia15").Value
                        oWS.Cells("P" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                        If Not String.IsNullOrEmpty(rst.Fields("s15").Value.ToString) Then
                            dblDiaAtual15 = rst.Fields("s15").Value
                        End If
                    End If

                    If rst.Fields("Descricao").Value = "Saldo Inicial" Then
                        oWS.Cells("Q" & ultimaLinha).Value = rst.Fields("s16").Value
                        oWS.Cells("Q" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        oWS.Cells("Q" & ultimaLinha).Value = rst.Fields("dia16").Value
                        oWS.Cells("Q" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                        If Not String.IsNullOrEmpty(rst.Fields("s16").Value.ToString) Then
                            dblDiaAtual16 = rst.Fields("s16").Value
                        End If
                    End If

                    If rst.Fields("Descricao").Value = "Saldo Inicial" Then
                        oWS.Cells("R" & ultimaLinha).Value = rst.Fields("s17").Value
                        oWS.Cells("R" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        oWS.Cells("R" & ultimaLinha).Value = rst.Fields("dia17").Value
                        oWS.Cells("R" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                        If Not String.IsNullOrEmpty(rst.Fields("s17").Value.ToString) Then
                            dblDiaAtual17 = rst.Fields("s17").Value
                        End If
                    End If

                    If rst.Fields("Descricao").Value = "Saldo Inicial" Then
                        oWS.Cells("S" & ultimaLinha).Value = rst.Fields("s18").Value
                        oWS.Cells("S" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        oWS.Cells("S" & ultimaLinha).Value = rst.Fields("dia18").Value
                        oWS.Cells("S" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                        If Not String.IsNullOrEmpty(rst.Fields("s18").Value.ToString) Then
                            dblDiaAtual18 = rst.Fields("s18").Value
                        End If
                    End If

                    If rst.Fields("Descricao").Value = "Saldo Inicial" Then
                        oWS.Cells("T" & ultimaLinha).Value = rst.Fields("s19").Value
                        oWS.Cells("T" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        oWS.Cells("T" & ultimaLinha).Value = rst.Fields("dia19").Value
                        oWS.Cells("T" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                        If Not String.IsNullOrEmpty(rst.Fields("s19").Value.ToString) Then
                            dblDiaAtual19 = rst.Fields("s19").Value
                        End If
                    End If

                    If rst.Fields("Descricao").Value = "Saldo Inicial" Then
                        oWS.Cells("U" & ultimaLinha).Value = rst.Fields("s20").Value
                        oWS.Cells("U" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        oWS.Cells("U" & ultimaLinha).Value = rst.Fields("dia20").Value
                        oWS.Cells("U" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                        If Not String.IsNullOrEmpty(rst.Fields("s20").Value.ToString) Then
                            dblDiaAtual20 = rst.Fields("s20").Value
                        End If
                    End If

                    If rst.Fields("Descricao").Value = "Saldo Inicial" Then
                        oWS.Cells("V" & ultimaLinha).Value = rst.Fields("s21").Value
                        oWS.Cells("V" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        oWS.Cells("V" & ultimaLinha).Value = rst.Fields("dia21").Value
                        oWS.Cells("V" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                        If Not String.IsNullOrEmpty(rst.Fields("s21").Value.ToString) Then
                            dblDiaAtual21 = rst.Fields("s21").Value
                        End If
                    End If

                    If rst.Fields("Descricao").Value = "Saldo Inicial" Then
                        oWS.Cells("W" & ultimaLinha).Value = rst.Fields("s22").Value
                        oWS.Cells("W" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        oWS.Cells("W" & ultimaLinha).Value = rst.Fields("dia22").Value
                        oWS.Cells("W" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                        If Not String.IsNullOrEmpty(rst.Fields("s22").Value.ToString) Then
                            dblDiaAtual22 = rst.Fields("s22").Value
                        End If
                    End If

                    If rst.Fields("Descricao").Value = "Saldo Inicial" Then
                        oWS.Cells("X" & ultimaLinha).Value = rst.Fields("s23").Value
                        oWS.Cells("X" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        oWS.Cells("X" & ultimaLinha).Value = rst.Fields("dia23").Value
                        oWS.Cells("X" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                        If Not String.IsNullOrEmpty(rst.Fields("s23").Value.ToString) Then
                            dblDiaAtual23 = rst.Fields("s23").Value
                        End If
                    End If

                    If rst.Fields("Descricao").Value = "Saldo Inicial" Then
                        oWS.Cells("Y" & ultimaLinha).Value = rst.Fields("s24").Value
                        oWS.Cells("Y" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        oWS.Cells("Y" & ultimaLinha).Value = rst.Fields("dia24").Value
                        oWS.Cells("Y" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                        If Not String.IsNullOrEmpty(rst.Fields("s24").Value.ToString) Then
                            dblDiaAtual24 = rst.Fields("s24").Value
                        End If
                    End If

                    If rst.Fields("Descricao").Value = "Saldo Inicial" Then
                        oWS.Cells("Z" & ultimaLinha).Value = rst.Fields("s25").Value
                        oWS.Cells("Z" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        oWS.Cells("Z" & ultimaLinha).Value = rst.Fields("dia25").Value
                        oWS.Cells("Z" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                        If Not String.IsNullOrEmpty(rst.Fields("s25").Value.ToString) Then
                            dblDiaAtual25 = rst.Fields("s25").Value
                        End If
                    End If

                    If rst.Fields("Descricao").Value = "Saldo Inicial" Then
                        oWS.Cells("AA" & ultimaLinha).Value = rst.Fields("s26").Value
                        oWS.Cells("AA" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        oWS.Cells("AA" & ultimaLinha).Value = rst.Fields("dia26").Value
                        oWS.Cells("AA" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                        If Not String.IsNullOrEmpty(rst.Fields("s26").Value.ToString) Then
                            dblDiaAtual26 = rst.Fields("s26").Value
                        End If
                    End If

                    If rst.Fields("Descricao").Value = "Saldo Inicial" Then
                        oWS.Cells("AB" & ultimaLinha).Value = rst.Fields("s27").Value
                        oWS.Cells("AB" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        oWS.Cells("AB" & ultimaLinha).Value = rst.Fields("dia27").Value
                        oWS.Cells("AB" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                        If Not String.IsNullOrEmpty(rst.Fields("s27").Value.ToString) Then
                            dblDiaAtual27 = rst.Fields("s27").Value
                        End If
                    End If

                    If rst.Fields("Descricao").Value = "Saldo Inicial" Then
                        oWS.Cells("AC" & ultimaLinha).Value = rst.Fields("s28").Value
                        oWS.Cells("AC" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        oWS.Cells("AC" & ultimaLinha).Value = rst.Fields("dia28").Value
                        oWS.Cells("AC" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                        If Not String.IsNullOrEmpty(rst.Fields("s28").Value.ToString) Then
                            dblDiaAtual28 = rst.Fields("s28").Value
                        End If
                    End If

                    If rst.Fields("Descricao").Value = "Saldo Inicial" Then
                        oWS.Cells("AD" & ultimaLinha).Value = rst.Fields("s29").Value
                        oWS.Cells("AD" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        oWS.Cells("AD" & ultimaLinha).Value = rst.Fields("dia29").Value
                        oWS.Cells("AD" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                        If Not String.IsNullOrEmpty(rst.Fields("s29").Value.ToString) Then
                            dblDiaAtual29 = rst.Fields("s29").Value
                        End If
                    End If

                    If rst.Fields("Descricao").Value = "Saldo Inicial" Then
                        oWS.Cells("AE" & ultimaLinha).Value = rst.Fields("s30").Value
                        oWS.Cells("AE" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        oWS.Cells("AE" & ultimaLinha).Value = rst.Fields("dia30").Value
                        oWS.Cells("AE" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                        If Not String.IsNullOrEmpty(rst.Fields("s30").Value.ToString) Then
                            dblDiaAtual30 = rst.Fields("s30").Value
                        End If
                    End If

                    ' Day 31 uses AF, the last column covered by the merged title rows. Days after
                    ' the last day with movement have no values in any row, so their cells stay
                    ' empty.
                    If rst.Fields("Descricao").Value = "Saldo Inicial" Then
                        oWS.Cells("AF" & ultimaLinha).Value = rst.Fields("s31").Value
                        oWS.Cells("AF" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                    Else
                        oWS.Cells("AF" & ultimaLinha).Value = rst.Fields("dia31").Value
                        oWS.Cells("AF" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                        If Not String.IsNullOrEmpty(rst.Fields("s31").Value.ToString) Then
                            dblDiaAtual31 = rst.Fields("s31").Value
                        End If
                    End If

                    ' Runs for every row, including Saldo Inicial, so the loop always ends at EOF.
                    rst.MoveNext()
                Loop
                ' Saldo Final goes on the row right after the last table row. Each day's value is
                ' the sNN of the last row read for that day, which is the running balance after
                ' that day's movements.
                ultimaLinha += 1
                oWS.Cells("A" & ultimaLinha).Value = "Saldo Final"
                ' Any non-zero closing balance is written, a negative one too. A zero value (or a
                ' day without movement) leaves the cell empty, but the number format is still applied.
                If dblDiaAtual01 <> 0 Then
                    oWS.Cells("B" & ultimaLinha).Value = dblDiaAtual01
                End If
                oWS.Cells("B" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                If dblDiaAtual02 <> 0 Then
                    oWS.Cells("C" & ultimaLinha).Value = dblDiaAtual02
                End If
                oWS.Cells("C" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                If dblDiaAtual03 <> 0 Then
                    oWS.Cells("D" & ultimaLinha).Value = dblDiaAtual03
                End If
                oWS.Cells("D" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                If dblDiaAtual04 <> 0 Then
                    oWS.Cells("E" & ultimaLinha).Value = dblDiaAtual04
                End If
                oWS.Cells("E" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                If dblDiaAtual05 <> 0 Then
                    oWS.Cells("F" & ultimaLinha).Value = dblDiaAtual05
                End If
                oWS.Cells("F" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                If dblDiaAtual06 <> 0 Then
                    oWS.Cells("G" & ultimaLinha).Value = dblDiaAtual06
                End If
                oWS.Cells("G" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                If dblDiaAtual07 <> 0 Then
                    oWS.Cells("H" & ultimaLinha).Value = dblDiaAtual07
                End If
                oWS.Cells("H" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                If dblDiaAtual08 <> 0 Then
                    oWS.Cells("I" & ultimaLinha).Value = dblDiaAtual08
                End If
                oWS.Cells("I" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                If dblDiaAtual09 <> 0 Then
                    oWS.Cells("J" & ultimaLinha).Value = dblDiaAtual09
                End If
                oWS.Cells("J" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                If dblDiaAtual10 <> 0 Then
                    oWS.Cells("K" & ultimaLinha).Value = dblDiaAtual10
                End If
                oWS.Cells("K" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                If dblDiaAtual11 <> 0 Then
                    oWS.Cells("L" & ultimaLinha).Value = dblDiaAtual11
                End If
                oWS.Cells("L" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                If dblDiaAtual12 <> 0 Then
                    oWS.Cells("M" & ultimaLinha).Value = dblDiaAtual12
                End If
                oWS.Cells("M" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                If dblDiaAtual13 <> 0 Then
                    oWS.Cells("N" & ultimaLinha).Value = dblDiaAtual13
                End If
                oWS.Cells("N" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                If dblDiaAtual14 <> 0 Then
                    oWS.Cells("O" & ultimaLinha).Value = dblDiaAtual14
                End If
                oWS.Cells("O" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                If dblDiaAtual15 <> 0 Then
                    oWS.Cells("P" & ultimaLinha).Value = dblDiaAtual15
                End If
                oWS.Cells("P" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                If dblDiaAtual16 <> 0 Then
                    oWS.Cells("Q" & ultimaLinha).Value = dblDiaAtual16
                End If
                oWS.Cells("Q" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                If dblDiaAtual17 <> 0 Then
                    oWS.Cells("R" & ultimaLinha).Value = dblDiaAtual17
                End If
                oWS.Cells("R" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                If dblDiaAtual18 <> 0 Then
                    oWS.Cells("S" & ultimaLinha).Value = dblDiaAtual18
                End If
                oWS.Cells("S" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                If dblDiaAtual19 <> 0 Then
                    oWS.Cells("T" & ultimaLinha).Value = dblDiaAtual19
                End If
                oWS.Cells("T" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                If dblDiaAtual20 <> 0 Then
                    oWS.Cells("U" & ultimaLinha).Value = dblDiaAtual20
                End If
                oWS.Cells("U" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                If dblDiaAtual21 <> 0 Then
                    oWS.Cells("V" & ultimaLinha).Value = dblDiaAtual21
                End If
                oWS.Cells("V" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                If dblDiaAtual22 <> 0 Then
                    oWS.Cells("W" & ultimaLinha).Value = dblDiaAtual22
                End If
                oWS.Cells("W" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                If dblDiaAtual23 <> 0 Then
                    oWS.Cells("X" & ultimaLinha).Value = dblDiaAtual23
                End If
                oWS.Cells("X" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                If dblDiaAtual24 <> 0 Then
                    oWS.Cells("Y" & ultimaLinha).Value = dblDiaAtual24
                End If
                oWS.Cells("Y" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                If dblDiaAtual25 <> 0 Then
                    oWS.Cells("Z" & ultimaLinha).Value = dblDiaAtual25
                End If
                oWS.Cells("Z" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                If dblDiaAtual26 <> 0 Then
                    oWS.Cells("AA" & ultimaLinha).Value = dblDiaAtual26
                End If
                oWS.Cells("AA" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                If dblDiaAtual27 <> 0 Then
                    oWS.Cells("AB" & ultimaLinha).Value = dblDiaAtual27
                End If
                oWS.Cells("AB" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                If dblDiaAtual28 <> 0 Then
                    oWS.Cells("AC" & ultimaLinha).Value = dblDiaAtual28
                End If
                oWS.Cells("AC" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                If dblDiaAtual29 <> 0 Then
                    oWS.Cells("AD" & ultimaLinha).Value = dblDiaAtual29
                End If
                oWS.Cells("AD" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                If dblDiaAtual30 <> 0 Then
                    oWS.Cells("AE" & ultimaLinha).Value = dblDiaAtual30
                End If
                oWS.Cells("AE" & ultimaLinha).Style.NumberFormat = "#,##0.00"
                If dblDiaAtual31 <> 0 Then
                    oWS.Cells("AF" & ultimaLinha).Value = dblDiaAtual31
                End If
                oWS.Cells("AF" & ultimaLinha).Style.NumberFormat = "#,##0.00"

                ' The row counter moves two rows past Saldo Final.
                ultimaLinha += 2

                ' The workbook exists only in memory until this call. A failure shows a generic
                ' message without the exception text, and in both cases the method continues and
                ' closes the recordset and the wait form.
                Try
                    oWb.SaveXlsx(strDir)
                    MsgBox("Arquivo " & strDir & " exportado com sucesso.", MsgBoxStyle.Information, "Exportado")
                Catch ex As Exception
                    MsgBox("Erro ao exportar o arquivo " & strDir & ".", MsgBoxStyle.Exclamation, "Atenção")
                End Try

            End If
        End If
        ' Closes the read-back recordset on every path that reaches here, whether or not a file
        ' was written.
        rst.Close()



        ' Closes the wait form on the normal path. The early exits closed it themselves before
        ' leaving.
        frmAguarde.Close()

    End Sub

#End Region


End Class
