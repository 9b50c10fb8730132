Imports ADODB
Imports Apoio.UI
Imports Modulos
''' <summary>
''' Month-by-day planned vs. realized cash flow export. The chosen month's rows are rebuilt in
''' rel_orcamento_efetivo_dia for the current user, then written to a 63-column worksheet: the
''' description, then a Prev./Real. pair for each of days 01 to 31.
''' </summary>
Public Class frmListOrcamentoEfetivoDia

  ''' <summary>
  ''' Closing runs no query. In this class the report table is cleared only at the start of
  ''' ExportarRelatorio, so this user's rows from the last export stay in rel_orcamento_efetivo_dia
  ''' after the form closes and are removed by the next export.
  ''' </summary>
  Private Sub btFechar_Click(sender As Object, e As EventArgs) Handles btFechar.Click
    Me.Close()
  End Sub

  ''' <summary>
  ''' The whole export happens inside this click. ExportarRelatorio asks for the folder, rebuilds
  ''' the report rows, builds the workbook and saves it before this handler returns.
  ''' </summary>
  Private Sub btExportar_Click(sender As Object, e As EventArgs) Handles btExportar.Click
    ' No arguments are passed. The month is read from dtpInicial and the destination from fbd
    ' inside ExportarRelatorio, so both controls must be set up before this call.
    Call ExportarRelatorio()
  End Sub

  ''' <summary>
  ''' Prepares text for use inside a single-quoted MySQL literal. Backslashes are doubled and single
  ''' quotes are doubled, so a cost-centre name such as O'Brien\X becomes O''Brien\\X. Nothing
  ''' passes through unchanged, so callers that concatenate the result get Nothing back.
  ''' </summary>
  Private Function EscapaSql(ByVal valor As String) As String
    ' Every caller in this class passes the result of ToString(), so this guard is reached only by
    ' a direct Nothing argument. Calling Replace on Nothing would otherwise throw a
    ' NullReferenceException.
    If valor Is Nothing Then Return valor
    ' Backslashes are doubled because MySQL reads a backslash inside a quoted literal as an escape
    ' character. A centre name ending in a backslash would otherwise escape the closing quote that
    ' the caller adds. Neither Replace introduces the other's character, so swapping the two calls
    ' gives the same result.
    Return valor.Replace("\", "\\").Replace("'", "''")
  End Function

  ''' <summary>
  ''' Runs the whole export in one pass. It clears this user's report rows, writes the planned
  ''' ("_P") columns, then the realized ("_E") columns, then reads the rows back into a workbook.
  ''' The realized pass only updates the 'Saldo Inicial' row created by the planned pass, so the two
  ''' passes must keep this order.
  ''' </summary>
  Private Sub ExportarRelatorio()
    ' Created before the folder dialog so the user sees it for the whole export. Show with Me as
    ' owner is modeless, so the code below keeps running while the form is on screen.
    Dim aguarde As New Apoio.UI.frmAguarde("Aguarde! Exportando...")
    ' The wait form is shown before the folder dialog, so every exit path below has to close it.
    ' The empty-path branch, both "no records" branches and the final line all do.
    aguarde.Show(Me)

    ' Starts as an empty string, so a cancelled dialog leaves Length at 0. The test below then
    ' takes the message branch without needing any separate flag.
    Dim sArquivo As String = ""
    ' The folder is taken only when the dialog answers OK. A cancel or an empty path stops here,
    ' before any table is cleared or written.
    If fbd.ShowDialog(Me) = DialogResult.OK Then sArquivo = fbd.SelectedPath
    ' Length is never negative, so Not Length > 0 is true only for an empty path. Any selected
    ' folder takes the Else branch, which does all the database and workbook work.
    If Not sArquivo.Length > 0 Then
      ' The method ends after this message. The user has to press the export button again to get a
      ' new dialog, because nothing here reopens it.
      MsgBox("Selecione o local onde será salvo o arquivo antes de continuar.", vbExclamation, "Atenção!")
      aguarde.Close()
    Else
      ' Every SQL statement in this method starts with a plain assignment to sAux, followed by
      ' appends. Text from the previous statement therefore never leaks into the next one, and one
      ' statement is built at a time.
      Dim sAux As String = ""

      'Exporta para Excel
      Dim rs As New ADODB.Recordset
      ' This one variable is the opening balance and also the running balance. It is updated entry
      ' by entry in each pass and reset to zero before the realized pass.
      Dim dblSaldoInicial As Double = 0.00
      ' The month key is the month before the one picked, in yyyyMM form. A March pick gives the
      ' February key. AddMonths clamps the day (31 becomes 28 or 29 when the previous month is
      ' shorter), and the yyyyMM text is unaffected by that.
      Dim sMes As String = Format(Me.dtpInicial.Value.AddMonths(-1), "yyyyMM")
      ' The period bounds are built as text. The picker's day is ignored and the first bound
      ' always ends in "-01".
      Dim dataInicial As String = Format(Me.dtpInicial.Value, "yyyy-MM-") & "01"
      ' The closing bound always ends in "-31", whatever the length of the month.
      Dim dataFinal As String = Format(Me.dtpInicial.Value, "yyyy-MM-") & "31"
      ' Declared as Integer, so assigning the two-character day text converts it: "07" becomes 7.
      ' Later tests compare this number with a Mid(...) string, and Visual Basic converts the
      ' string to a number, so 7 and "07" compare as equal.
      Dim numDia As Integer = 0
      ' Holds the next day still to be filled by the gap loop. Format(numDiaAux, "00") turns 4
      ' into 04, so the column names built from it are s04_P on the planned side and s04_E on the
      ' realized side.
      Dim numDiaAux As Integer = 0
      ' Sets the upper bound of the seeding loops. If a pass's latest entry is on day 20, that
      ' pass writes the opening balance only into s01 to s20 of the Saldo Inicial row, and days 21
      ' to 31 are left to the entry loop.
      Dim numDiaFinal As Integer = 0
      ' These 31 variables are the planned balance trackers, one per day. Each ends up holding the
      ' sNN_P value of the last report row read (in Id order) that had one, and they feed the
      ' "Saldo Final" row.
      Dim pRealizadoDiaAux As Double = 0.00
      ' Day 01's planned tracker goes to column B of the Saldo Final row. If two planned entries
      ' on day 01 produce rows whose s01_P is 1,200.00 and then 900.00, the tracker ends at
      ' 900.00, the balance after the later row.
      Dim pRealizadoDia01 As Double = 0.00
      Dim pRealizadoDia02 As Double = 0.00
      Dim pRealizadoDia03 As Double = 0.00
      Dim pRealizadoDia04 As Double = 0.00
      Dim pRealizadoDia05 As Double = 0.00
      Dim pRealizadoDia06 As Double = 0.00
      Dim pRealizadoDia07 As Double = 0.00
      ' Day 08's planned tracker goes to column P, the 16th column, because day d's Prev. column
      ' is the (2d)th column of the sheet.
      Dim pRealizadoDia08 As Double = 0.00
      Dim pRealizadoDia09 As Double = 0.00
      Dim pRealizadoDia10 As Double = 0.00
      Dim pRealizadoDia11 As Double = 0.00
      Dim pRealizadoDia12 As Double = 0.00
      Dim pRealizadoDia13 As Double = 0.00
      Dim pRealizadoDia14 As Double = 0.00
      ' Day 15's planned tracker is written to column AD, the 30th column, of the Saldo Final row.
      Dim pRealizadoDia15 As Double = 0.00
      Dim pRealizadoDia16 As Double = 0.00
      Dim pRealizadoDia17 As Double = 0.00
      Dim pRealizadoDia18 As Double = 0.00
      Dim pRealizadoDia19 As Double = 0.00
      Dim pRealizadoDia20 As Double = 0.00
      Dim pRealizadoDia21 As Double = 0.00
      Dim pRealizadoDia22 As Double = 0.00
      ' Day 23's planned tracker goes to column AT, the 46th column.
      Dim pRealizadoDia23 As Double = 0.00
      Dim pRealizadoDia24 As Double = 0.00
      Dim pRealizadoDia25 As Double = 0.00
      Dim pRealizadoDia26 As Double = 0.00
      Dim pRealizadoDia27 As Double = 0.00
      Dim pRealizadoDia28 As Double = 0.00
      Dim pRealizadoDia29 As Double = 0.00
      Dim pRealizadoDia30 As Double = 0.00
      ' Day 31's planned tracker gets a value only in months with a planned entry dated day 31. In
      ' that case it goes to column BJ of Saldo Final.
      Dim pRealizadoDia31 As Double = 0.00

      ' These are the realized counterparts of the planned trackers, filled from sNN_E and written
      ' to the "Real." columns of "Saldo Final".
      Dim rrDia01 As Double = 0.00
      ' Realized tracker for day 02. It is copied from s02_E on entry rows and written to column E
      ' of Saldo Final. The inserts in this method fill s02_E only on realized rows dated day 02,
      ' so planned rows never change it.
      Dim rrDia02 As Double = 0.00
      Dim rrDia03 As Double = 0.00
      Dim rrDia04 As Double = 0.00
      Dim rrDia05 As Double = 0.00
      Dim rrDia06 As Double = 0.00
      Dim rrDia07 As Double = 0.00
      Dim rrDia08 As Double = 0.00
      Dim rrDia09 As Double = 0.00
      Dim rrDia10 As Double = 0.00
      Dim rrDia11 As Double = 0.00
      Dim rrDia12 As Double = 0.00
      Dim rrDia13 As Double = 0.00
      Dim rrDia14 As Double = 0.00
      Dim rrDia15 As Double = 0.00
      ' Day 16's realized tracker is written to column AG, the 33rd column, next to the planned
      ' value in AF.
      Dim rrDia16 As Double = 0.00
      Dim rrDia17 As Double = 0.00
      Dim rrDia18 As Double = 0.00
      Dim rrDia19 As Double = 0.00
      Dim rrDia20 As Double = 0.00
      Dim rrDia21 As Double = 0.00
      Dim rrDia22 As Double = 0.00
      Dim rrDia23 As Double = 0.00
      Dim rrDia24 As Double = 0.00
      Dim rrDia25 As Double = 0.00
      Dim rrDia26 As Double = 0.00
      Dim rrDia27 As Double = 0.00
      Dim rrDia28 As Double = 0.00
      Dim rrDia29 As Double = 0.00
      Dim rrDia30 As Double = 0.00
      ' Day 31's realized tracker goes to BK, the last column of the table and the right edge used
      ' for the header merges.
      Dim rrDia31 As Double = 0.00

      ' The report table is scratch space per user. Deleting this user's rows first stops rows
      ' from an earlier export mixing into this one, because the read-back below selects every row
      ' with this idusuario.
      classMySQL.Executar("delete from rel_orcamento_efetivo_dia where idusuario = " & classPrincipal.usuario.id, True, True, 0)

      ' The opening balance is the sum of every CBSaldos.Saldo joined to a bank, branch and
      ' current account, up to and including the previous month's key. MesAno is compared with an
      ' unquoted number, so the comparison is numeric. IFNULL makes the sum 0 rather than NULL
      ' when nothing matches.
      sAux = " SELECT IFNULL(Sum(CBSaldos.Saldo),0) AS SomaSaldo "
      ' Because all three joins are inner joins, a CBSaldos row is summed only when its bank,
      ' branch and account ids match an existing conta_corrente under an existing Agencia and
      ' Banco. Balances whose ids match nothing are left out of the opening total.
      sAux = sAux & " FROM ((Banco INNER JOIN Agencia ON Banco.Id = Agencia.Id_Banco) "
      ' Agencia.Id_Banco = Conta.Id_Banco already follows from the two Banco.Id equalities in this
      ' join and the previous one. The account must therefore belong to the same bank both
      ' directly and through its branch.
      sAux = sAux & " INNER JOIN conta_corrente as Conta ON (Banco.Id = Conta.Id_Banco) AND (Agencia.Id = Conta.Id_Agencia) AND (Agencia.Id_Banco = Conta.Id_Banco)) "
      ' All three ids are matched. A balance stored under the right account id but a different
      ' branch or bank id does not join and is not added to the sum.
      sAux = sAux & " INNER JOIN CBSaldos ON (Conta.id = CBSaldos.IdConta) AND (Conta.Id_Agencia = CBSaldos.IdAgencia) AND (Conta.Id_Banco = CBSaldos.IdBanco) "
      ' The test is <= rather than =, so the sum covers every stored MesAno up to and including
      ' the key, not only the previous month's rows. If balances exist for the three months before
      ' the one picked, all three are added.
      sAux = sAux & " WHERE CBSaldos.MesAno <= " & sMes & ""
      ' If the query fails, dblSaldoInicial keeps its starting value of 0 and the export
      ' continues.
      If (classMySQL.Consultar(sAux, rs, True) = True) Then
        ' RecordCount is checked before Fields is read, because reading a field of an empty ADO
        ' recordset raises an error.
        If (rs.RecordCount > 0) Then
          ' IFNULL in the query keeps SomaSaldo numeric, so this assignment to a Double never
          ' receives a NULL.
          dblSaldoInicial = rs.Fields("SomaSaldo").Value
        Else
          ' This branch only runs if no row comes back. The aggregate above otherwise always
          ' returns exactly one row.
          dblSaldoInicial = 0.00
        End If
      End If
      ' The recordset object is reused for every query below, so it has to be closed before the
      ' next Consultar.
      rs.Close()

      '*** PREVISTO  ***'
      sAux = "Select orcamento.IdOrc, orcamento.CentroCusto, orcamento.DescricaoCC, orcamento.`Data`, orcamento.Fornecedor, orcamento.DescricaoForn, Sum(orcamento.Valor) As ValorOrc"
      sAux = sAux & " From orcamento"
      ' BETWEEN includes both bounds, so entries dated on the first day of the month and on the
      ' closing bound are counted. The bounds are quoted strings that MySQL compares with the Data
      ' column.
      sAux = sAux & " WHERE Orcamento.Data BetWeen '" & dataInicial & "' And '" & dataFinal & "'"
      ' Grouping is by cost centre, and the descending order makes the first row's date the one
      ' used as the number of days to fill with the opening balance.
      sAux = sAux & " Group By orcamento.CentroCusto"
      ' Only the first row of this result is read, and from it only Data. The grouped sums, the
      ' supplier columns and every later row are not used.
      sAux = sAux & " ORDER BY Data Desc"

      ' When Consultar returns False, this block is skipped and numDiaFinal stays 0. The seeding
      ' loop below then writes nothing for the planned side.
      If (classMySQL.Consultar(sAux, rs, True) = True) Then
        If (rs.RecordCount > 0) Then
          ' The day number is the first two characters of the text form of Data. This assumes that
          ' text starts with a two-digit day, as in dd/MM/yyyy; the same rule holds for every
          ' Mid(...Data...) and Mid(...CBData...) below. If no planned row exists, numDiaFinal
          ' stays 0 and the loop below writes nothing.
          numDiaFinal = Mid(rs.Fields("Data").Value, 1, 2)
        End If
      End If
      rs.Close()

      ' Seeds the 'Saldo Inicial' row with the opening balance for days 1 to numDiaFinal, so every
      ' day column starts from the same value. Gaps between entry days are overwritten later with
      ' the running balance.
      For x As Integer = 1 To numDiaFinal
        ' Day 1 inserts the single 'Saldo Inicial' row. Later days only update it, so exactly one
        ' such row is created per export. If numDiaFinal were 0 no row would exist, and the UPDATE
        ' statements further down would match nothing.
        If x = 1 Then
          ' Format(x, "00") pads the day so it matches the column names. Day 7 gives the column
          ' s07_P.
          sAux = " INSERT INTO rel_orcamento_efetivo_dia (Descricao, s" & Format(x, "00") & "_P , IdUsuario, DataInclusao) VALUES  "
          ' The text 'Saldo Inicial' is the key used by every later UPDATE and by the worksheet
          ' loop to recognise this row. Changing the text here means changing it in all of those
          ' places.
          sAux = sAux & "('Saldo Inicial', "
          ' The insert sets only s01_P. The row's other planned balance columns are filled by the
          ' UPDATEs for days 2 to numDiaFinal and later by the gap fill in the entry loop.
          sAux = sAux & "'" & classPrincipal.SetDoubleMySql(dblSaldoInicial) & "', "
          ' The user id is appended without quotes, and NOW() stamps the row with the server's
          ' time. idusuario is the column that the delete at the start and the final read-back
          ' both filter on.
          sAux = sAux & classPrincipal.usuario.id & ", NOW()) "
          classMySQL.Executar(sAux, True, True, 0)
        Else
          ' Looks this user's row up by its description text and idusuario. Cost-centre rows are
          ' written as "code - description" and so never equal 'Saldo Inicial'.
          sAux = "UPDATE rel_orcamento_efetivo_dia set s" & Format(x, "00") & "_P = '" & classPrincipal.SetDoubleMySql(dblSaldoInicial) & "' where descricao = 'Saldo Inicial' and idusuario = " & classPrincipal.usuario.id
          ' With an opening balance of 1,500.00 and a numDiaFinal of 20, s01_P to s20_P all hold
          ' 1,500.00 after this loop. They keep that value until the entry loop overwrites the
          ' days after the first entry.
          classMySQL.Executar(sAux, True, True, 0)
        End If
      Next x

      ' Detail query with one row per planned entry. Ascending date order is required, because the
      ' gap-filling loop below only counts days upward.
      sAux = "Select orcamento.IdOrc, orcamento.tipo, orcamento.CentroCusto, orcamento.DescricaoCC, orcamento.`Data`, orcamento.Fornecedor, orcamento.DescricaoForn, orcamento.Valor"
      ' Unlike the summary query, this one selects Tipo and the raw Valor with no grouping. Each
      ' orcamento row in the month therefore becomes exactly one report row.
      sAux = sAux & " From orcamento"
      sAux = sAux & " WHERE Orcamento.Data BetWeen '" & dataInicial & "' And '" & dataFinal & "'"
      ' Entries on the same date have no further sort key. Their order, and so the intermediate
      ' sNN_P values written for that day, follows the order MySQL returns. The balance after the
      ' day's last entry is the same in any order, because it is a plain sum.
      sAux = sAux & " ORDER BY Data"
      If (classMySQL.Consultar(sAux, rs, True) = True) Then
        If (rs.RecordCount > 0) Then
          ' Walks the planned entries while keeping the running balance. numDia is the previous
          ' entry's day (0 before the first), and numDiaAux is the day right after it.
          Do Until rs.EOF
            ' Runs only when the day changes and this is not the first entry. Days before the
            ' first entry day keep the opening balance written by the seeding loop.
            If (numDia <> Mid(rs.Fields("Data").Value, 1, 2)) And (numDia <> 0) Then
                ' Fills every skipped day with the balance reached so far. After an entry on day
                ' 03 and a next entry on day 07, it writes s04_P, s05_P and s06_P, then stops when
                ' numDiaAux reaches 7. If a later row had a smaller day than an earlier one,
                ' numDiaAux would already be past it and this loop would never meet its stop
                ' condition.
                Do Until (numDiaAux = Mid(rs.Fields("Data").Value, 1, 2))
                  ' The balance written here is the one reached before the current row is applied,
                  ' because dblSaldoInicial is changed only after this block.
                  sAux = "UPDATE rel_orcamento_efetivo_dia set s" & Format(numDiaAux, "00") & "_P = '" & classPrincipal.SetDoubleMySql(dblSaldoInicial) & "' where descricao = 'Saldo Inicial' and idusuario = " & classPrincipal.usuario.id
                  classMySQL.Executar(sAux, True, True, 0)
                  numDiaAux = numDiaAux + 1
                Loop
                ' Also writes the new day's own Saldo Inicial column with the balance before any
                ' of that day's entries are applied. In the example above this is s07_P.
                sAux = "UPDATE rel_orcamento_efetivo_dia set s" & Mid(rs.Fields("Data").Value, 1, 2) & "_P = '" & classPrincipal.SetDoubleMySql(dblSaldoInicial) & "' where descricao = 'Saldo Inicial' and idusuario = " & classPrincipal.usuario.id
                ' Mid returns the day exactly as stored, for example "07". This column name is
                ' built without Format and still comes out as s07_P.
                classMySQL.Executar(sAux, True, True, 0)
            End If

            ' Tipo "E" raises the planned balance. Every other Tipo value lowers it, including an
            ' empty or unexpected one.
            If rs.Fields("Tipo").Value = "E" Then
              ' Example: a balance of 1,000.00 and a Tipo "E" row with a Valor of 300.00 give
              ' 1,300.00.
              dblSaldoInicial = dblSaldoInicial + rs.Fields("Valor").Value
            Else
              ' Example: starting from 1,300.00, a row with any other Tipo and a Valor of 200.00
              ' leaves 1,100.00.
              dblSaldoInicial = dblSaldoInicial - rs.Fields("Valor").Value
            End If

            ' Each planned entry becomes its own report row, so a cost centre with several entries
            ' appears on several rows. Only the entry's day is filled: DiaNN_P holds the signed
            ' amount and sNN_P the running balance after applying it. With a balance of 1,000.00
            ' and an outflow of 250.00 on day 07, Dia07_P is -250.00 and s07_P is 750.00.
            sAux = " INSERT INTO rel_orcamento_efetivo_dia (Descricao, Tipo, Dia" & Mid(rs.Fields("Data").Value, 1, 2) & "_P , s" & Mid(rs.Fields("Data").Value, 1, 2) & "_P, IdUsuario, DataInclusao) VALUES  "
            ' Both parts of the description go through EscapaSql because they are placed inside a
            ' quoted literal. The " - " joining them also keeps cost-centre rows from matching
            ' 'Saldo Inicial'.
            sAux = sAux & "('" & EscapaSql(rs.Fields("CentroCusto").Value.ToString()) & " - " & EscapaSql(rs.Fields("DescricaoCC").Value.ToString()) & "', "
            ' Tipo is stored as read. The worksheet code below does not read it back; it uses only
            ' Descricao and the day columns.
            sAux = sAux & "'" & EscapaSql(rs.Fields("Tipo").Value.ToString()) & "', "
            ' The sign is chosen by the same Tipo test as the balance update above, so the
            ' movement in DiaNN_P and the step in sNN_P always point the same way.
            If rs.Fields("Tipo").Value = "E" Then
              sAux = sAux & "'" & classPrincipal.SetDoubleMySql(rs.Fields("Valor").Value) & "', "
            Else
              ' The minus sign sits outside the quotes, so MySQL converts the quoted number and
              ' stores its negative.
              sAux = sAux & "-'" & classPrincipal.SetDoubleMySql(rs.Fields("Valor").Value) & "', "
            End If
            ' Stores the balance after this entry. The last row written for a day therefore
            ' carries that day's closing planned balance.
            sAux = sAux & "'" & classPrincipal.SetDoubleMySql(dblSaldoInicial) & "', "
            sAux = sAux & classPrincipal.usuario.id & ", NOW()) "
            classMySQL.Executar(sAux, True, True, 0)

            ' The day is remembered as a number, and numDiaAux is set to the next day. Example: an
            ' entry on day 07 sets numDia 7 and numDiaAux 8.
            numDia = Mid(rs.Fields("Data").Value, 1, 2)
            ' numDia + 1 is integer arithmetic. After a final entry on day 31, numDiaAux becomes
            ' 32, and it is not read again before the reset that follows this pass.
            numDiaAux = numDia + 1
            ' The recordset advances only after the insert, so every row, including the last one,
            ' writes its report row before Do Until rs.EOF ends the loop.
            rs.MoveNext()
          Loop
        Else
          ' With no planned entries the export stops here, before any realized data is read and
          ' before any file is written.
          MsgBox("Sem registros PREVISTO para exportar.", vbInformation + vbOKOnly, "Atenção")
          ' rs is closed here because Exit Sub skips the Close that comes after the outer End If.
          rs.Close()
          ' The wait form is closed before leaving, because this branch never reaches the Close at
          ' the end of the method.
          aguarde.Close()
          Exit Sub
        End If
      End If
      ' Reached after the entry loop ends, or directly when Consultar returned False. In both
      ' cases the realized pass runs next.
      rs.Close()

      ' The realized pass reuses the same variables. Without this reset its first entry would be
      ' treated as a day change from the last planned day, and the gap fill would start from the
      ' wrong day.
      numDiaFinal = 0
      ' The realized running balance restarts from the opening balance queried again below. If
      ' that query fails, the realized side starts from this 0.00 instead.
      dblSaldoInicial = 0.00
      numDia = 0
      numDiaAux = 0

      '*** REALIZADO  ***'
      sAux = " SELECT IFNULL(Sum(CBSaldos.Saldo),0) AS SomaSaldo "
      ' Same text as the planned opening-balance query, rebuilt because sAux was overwritten. Both
      ' passes start from the same sum unless CBSaldos changes between the two reads.
      sAux = sAux & " FROM ((Banco INNER JOIN Agencia ON Banco.Id = Agencia.Id_Banco) "
      sAux = sAux & " INNER JOIN conta_corrente as Conta ON (Banco.Id = Conta.Id_Banco) AND (Agencia.Id = Conta.Id_Agencia) AND (Agencia.Id_Banco = Conta.Id_Banco)) "
      sAux = sAux & " INNER JOIN CBSaldos ON (Conta.id = CBSaldos.IdConta) AND (Conta.Id_Agencia = CBSaldos.IdAgencia) AND (Conta.Id_Banco = CBSaldos.IdBanco) "
      sAux = sAux & " WHERE CBSaldos.MesAno <= " & sMes & ""
      If (classMySQL.Consultar(sAux, rs, True) = True) Then
        If (rs.RecordCount > 0) Then
          dblSaldoInicial = rs.Fields("SomaSaldo").Value
        Else
          dblSaldoInicial = 0.00
        End If
      End If
      rs.Close()

      ' Realized movements: received (recebercentrocusto) and paid (pagarcentrocusto) amounts per
      ' cost centre. Only conciliated entries (CBConcilia = 'S') on accounts with FundoFixo = 'N'
      ' inside the month bounds are counted. Grouping is by centre code, description and day, so
      ' each centre gives at most one row per day from each half.
      sAux = " Select IFNULL(Sum(recebercentrocusto.ValorCentroCusto), 0) As ValorCentroCusto, Outras.CBData, centro_custo.id_string As CodCentroCusto, centro_custo.descricao As dsCentroCusto, receber.TipoLacto"
      ' Every join here is an inner join. A receivable allocation counts only when it has a
      ' matching baixa, Outras movement, bank, account, branch and receber row.
      sAux = sAux & " From centro_custo"
      ' recebercentrocusto holds the split per cost centre. The ValorCentroCusto summed above is
      ' this split amount, not the receivable's full value.
      sAux = sAux & " INNER Join recebercentrocusto ON Centro_Custo.Id = recebercentrocusto.IdCentroCusto"
      ' The baixa links the allocation's IdLancamento to the Outras movement through IdOutros. A
      ' lancamento with several baixas joins once per baixa, and each joined row adds its
      ' allocation to the sum.
      sAux = sAux & " INNER Join recebimentosbaixa ON recebercentrocusto.IdLancamento = recebimentosbaixa.IdLancamentos "
      ' Outras supplies CBData, which decides the day column, and CBConcilia, the conciliation
      ' flag tested below.
      sAux = sAux & " INNER JOIN Outras ON recebimentosbaixa.IdOutros = Outras.IdOutra"
      sAux = sAux & " INNER Join Banco ON Outras.IdBanco = Banco.id "
      ' The account must match the movement's IdConta and carry the same bank numero as the joined
      ' Banco row.
      sAux = sAux & " INNER JOIN conta_corrente ON Outras.IdConta = conta_corrente.id And banco.numero = conta_corrente.Numero_Banco "
      ' The branch must agree at once with the account's branch and bank, with the bank's numero,
      ' and with the movement's IdAgencia.
      sAux = sAux & " INNER JOIN Agencia ON Agencia.Id = conta_corrente.Id_Agencia And Agencia.id_banco = conta_corrente.id_banco And banco.numero = Agencia.numero_banco And Outras.IdAgencia = Agencia.Id"
      ' receber supplies TipoLacto, which the realized entry loop uses to choose between adding
      ' and subtracting.
      sAux = sAux & " INNER JOIN receber ON recebimentosbaixa.IdLancamentos = receber.IdLancamento"
      ' The month window is applied to the movement date CBData, using the same text bounds as
      ' orcamento.Data in the planned queries.
      sAux = sAux & " WHERE Outras.CBData BetWeen '" & dataInicial & "' And '" & dataFinal & "'"
      ' 'S' and 'N' are compared as literal values. Movements with any other CBConcilia value, or
      ' on accounts with any other FundoFixo value, are left out.
      sAux = sAux & " And Outras.CBConcilia = 'S' AND conta_corrente.FundoFixo = 'N' "
      ' Example: two receipts of 100.00 and 50.00 for the same centre on the same CBData become
      ' one row with a ValorCentroCusto of 150.00.
      sAux = sAux & " GROUP BY centro_custo.id_string, centro_custo.descricao, Outras.CBData"

      ' UNION drops rows that are identical in every selected column across the two halves.
      sAux = sAux & " UNION"

      ' The payable half must list the same five columns in the same order, because UNION pairs
      ' columns by position: value, CBData, centre code, centre name, TipoLacto.
      sAux = sAux & " Select IFNULL(Sum(pagarcentrocusto.ValorCentroCusto), 0) As ValorCentroCusto, Outros.CBData, centro_custo.id_string As CodCentroCusto, centro_custo.descricao As dsCentroCusto, pagar.TipoLacto"
      sAux = sAux & " From centro_custo"
      ' pagarcentrocusto does for payables what recebercentrocusto does for receivables: it holds
      ' the split per cost centre.
      sAux = sAux & " INNER Join pagarcentrocusto ON Centro_Custo.Id = pagarcentrocusto.IdCentroCusto"
      sAux = sAux & " INNER Join vencimentosbaixa ON pagarcentrocusto.IdLancamento = vencimentosbaixa.IdLancamentos "
      ' The payable side joins Outros on IdOutro, while the receivable side joins Outras on
      ' IdOutra. The two halves read different movement tables.
      sAux = sAux & " INNER JOIN Outros ON vencimentosbaixa.IdOutros = Outros.IdOutro "
      sAux = sAux & " INNER JOIN Banco ON Outros.IdBanco = Banco.id "
      sAux = sAux & " INNER JOIN conta_corrente ON Outros.IdConta = conta_corrente.id And banco.numero = conta_corrente.Numero_Banco "
      sAux = sAux & " INNER JOIN Agencia ON Agencia.Id = conta_corrente.Id_Agencia And Agencia.id_banco = conta_corrente.id_banco And banco.numero = Agencia.numero_banco And Outros.IdAgencia = Agencia.Id"
      ' pagar supplies this half's TipoLacto, read by the same sign test as the receivable rows.
      sAux = sAux & " INNER JOIN pagar ON vencimentosbaixa.IdLancamentos = pagar.IdLancamento"
      sAux = sAux & " WHERE Outros.CBData BetWeen '" & dataInicial & "' And '" & dataFinal & "'"
      sAux = sAux & " And Outros.CBConcilia = 'S' AND conta_corrente.FundoFixo = 'N' "
      ' Grouped the same way as the receivable half, so each centre gives at most one payable row
      ' per CBData.
      sAux = sAux & " GROUP BY centro_custo.id_string, centro_custo.descricao, Outros.CBData"
      ' In MySQL this ORDER BY applies to the whole UNION result. The first row's CBData therefore
      ' sets numDiaFinal for the realized side.
      sAux = sAux & " ORDER BY CBData Desc"

      ' RecordCount here counts the rows of the whole UNION, both halves together.
      If (classMySQL.Consultar(sAux, rs, True) = True) Then
        If (rs.RecordCount > 0) Then
          ' The latest CBData of the month sets the realized numDiaFinal. It can differ from the
          ' planned one, so the P and E columns of the Saldo Inicial row can be seeded up to
          ' different days.
          numDiaFinal = Mid(rs.Fields("CBData").Value, 1, 2)
        End If
      End If
      rs.Close()

      ' Seeds s01_E to sNN_E with the opening balance. This pass never inserts the 'Saldo Inicial'
      ' row; it relies on the row inserted by the planned pass.
      For x As Integer = 1 To numDiaFinal
        ' Only the _E columns are touched, so the _P balances written by the planned pass stay
        ' unchanged.
        sAux = "UPDATE rel_orcamento_efetivo_dia set s" & Format(x, "00") & "_E = '" & classPrincipal.SetDoubleMySql(dblSaldoInicial) & "' where descricao = 'Saldo Inicial' and idusuario = " & classPrincipal.usuario.id
        classMySQL.Executar(sAux, True, True, 0)
      Next x

      ' Same UNION as above, ordered ascending. The gap-filling loop needs non-decreasing days to
      ' terminate, exactly as in the planned pass.
      sAux = " Select IFNULL(Sum(recebercentrocusto.ValorCentroCusto), 0) As ValorCentroCusto, Outras.CBData, centro_custo.id_string As CodCentroCusto, centro_custo.descricao As dsCentroCusto, receber.TipoLacto"
      ' The UNION is built again in full because sAux holds one statement at a time. Any change to
      ' the first copy must be repeated here, or numDiaFinal and the realized rows would come from
      ' different row sets.
      sAux = sAux & " From centro_custo"
      sAux = sAux & " INNER Join recebercentrocusto ON Centro_Custo.Id = recebercentrocusto.IdCentroCusto"
      sAux = sAux & " INNER Join recebimentosbaixa ON recebercentrocusto.IdLancamento = recebimentosbaixa.IdLancamentos "
      sAux = sAux & " INNER JOIN Outras ON recebimentosbaixa.IdOutros = Outras.IdOutra"
      sAux = sAux & " INNER Join Banco ON Outras.IdBanco = Banco.id "
      sAux = sAux & " INNER JOIN conta_corrente ON Outras.IdConta = conta_corrente.id And banco.numero = conta_corrente.Numero_Banco "
      sAux = sAux & " INNER JOIN Agencia ON Agencia.Id = conta_corrente.Id_Agencia And Agencia.id_banco = conta_corrente.id_banco And banco.numero = Agencia.numero_banco And Outras.IdAgencia = Agencia.Id"
      sAux = sAux & " INNER JOIN receber ON recebimentosbaixa.IdLancamentos = receber.IdLancamento"
      sAux = sAux & " WHERE Outras.CBData BetWeen '" & dataInicial & "' And '" & dataFinal & "'"
      sAux = sAux & " And Outras.CBConcilia = 'S' AND conta_corrente.FundoFixo = 'N' "
      sAux = sAux & " GROUP BY centro_custo.id_string, centro_custo.descricao, Outras.CBData"

      sAux = sAux & " UNION"

      sAux = sAux & " Select IFNULL(Sum(pagarcentrocusto.ValorCentroCusto), 0) As ValorCentroCusto, Outros.CBData, centro_custo.id_string As CodCentroCusto, centro_custo.descricao As dsCentroCusto, pagar.TipoLacto"
      sAux = sAux & " From centro_custo"
      sAux = sAux & " INNER Join pagarcentrocusto ON Centro_Custo.Id = pagarcentrocusto.IdCentroCusto"
      sAux = sAux & " INNER Join vencimentosbaixa ON pagarcentrocusto.IdLancamento = vencimentosbaixa.IdLancamentos "
      sAux = sAux & " INNER JOIN Outros ON vencimentosbaixa.IdOutros = Outros.IdOutro "
      sAux = sAux & " INNER JOIN Banco ON Outros.IdBanco = Banco.id "
      sAux = sAux & " INNER JOIN conta_corrente ON Outros.IdConta = conta_corrente.id And banco.numero = conta_corrente.Numero_Banco "
      sAux = sAux & " INNER JOIN Agencia ON Agencia.Id = conta_corrente.Id_Agencia And Agencia.id_banco = conta_corrente.id_banco And banco.numero = Agencia.numero_banco And Outros.IdAgencia = Agencia.Id"
      sAux = sAux & " INNER JOIN pagar ON vencimentosbaixa.IdLancamentos = pagar.IdLancamento"
      sAux = sAux & " WHERE Outros.CBData BetWeen '" & dataInicial & "' And '" & dataFinal & "'"
      sAux = sAux & " And Outros.CBConcilia = 'S' AND conta_corrente.FundoFixo = 'N' "
      sAux = sAux & " GROUP BY centro_custo.id_string, centro_custo.descricao, Outros.CBData"
      ' ORDER BY applies to the whole UNION, so receipts and payments on the same day can
      ' interleave. The balance at the end of each day does not depend on that order.
      sAux = sAux & " ORDER BY CBData"

      If (classMySQL.Consultar(sAux, rs, True) = True) Then
        If (rs.RecordCount > 0) Then
          Do Until rs.EOF
            ' Same day-change and gap-filling rules as the planned pass, applied to the "_E"
            ' columns. Days before the first realized entry keep the seeded value.
            If (numDia <> Mid(rs.Fields("CBData").Value, 1, 2)) And (numDia <> 0) Then
                ' Fills skipped days with the realized balance reached so far. This stops only
                ' when numDiaAux climbs to the new day, so rows must arrive in ascending CBData
                ' order.
                Do Until (numDiaAux = Mid(rs.Fields("CBData").Value, 1, 2))
                  ' Each UPDATE writes the realized balance reached before the current row,
                  ' because dblSaldoInicial changes only after this block.
                  sAux = "UPDATE rel_orcamento_efetivo_dia set s" & Format(numDiaAux, "00") & "_E = '" & classPrincipal.SetDoubleMySql(dblSaldoInicial) & "' where descricao = 'Saldo Inicial' and idusuario = " & classPrincipal.usuario.id
                  classMySQL.Executar(sAux, True, True, 0)
                  ' numDiaAux is an Integer, while the Do Until compares it with day text. Visual
                  ' Basic converts the text, so a value of 7 stops the loop for "07".
                  numDiaAux = numDiaAux + 1
                Loop
                ' Writes the new day's realized Saldo Inicial column with the balance before that
                ' day's movements.
                sAux = "UPDATE rel_orcamento_efetivo_dia set s" & Mid(rs.Fields("CBData").Value, 1, 2) & "_E = '" & classPrincipal.SetDoubleMySql(dblSaldoInicial) & "' where descricao = 'Saldo Inicial' and idusuario = " & classPrincipal.usuario.id
                classMySQL.Executar(sAux, True, True, 0)
            End If

            ' TipoLacto "rc" raises the realized balance. Any other value lowers it.
            If rs.Fields("TipoLacto").Value = "rc" Then
              ' Example: an opening balance of 5,000.00 and an "rc" row of 800.00 give 5,800.00.
              dblSaldoInicial = dblSaldoInicial + rs.Fields("ValorCentroCusto").Value
            Else
              ' Example: from 5,800.00, a row with any other TipoLacto and a value of 1,200.00
              ' leaves 4,600.00.
              dblSaldoInicial = dblSaldoInicial - rs.Fields("ValorCentroCusto").Value
            End If

            ' One report row per realized line, filling DiaNN_E with the signed amount and sNN_E
            ' with the balance after it. These rows never carry "_P" values, so in the sheet they
            ' show only "Real." cells.
            sAux = " INSERT INTO rel_orcamento_efetivo_dia (Descricao, Tipo, Dia" & Mid(rs.Fields("CBData").Value, 1, 2) & "_E , s" & Mid(rs.Fields("CBData").Value, 1, 2) & "_E, IdUsuario, DataInclusao) VALUES  "
            ' The description has the same 'code - name' shape as planned rows. A centre with both
            ' planned and realized entries therefore appears on separate rows with the same text.
            sAux = sAux & "('" & EscapaSql(rs.Fields("CodCentroCusto").Value.ToString()) & " - " & EscapaSql(rs.Fields("dsCentroCusto").Value.ToString()) & "', "
            ' TipoLacto is written into the report row's Tipo column, the same column planned rows
            ' use for their Tipo.
            sAux = sAux & "'" & EscapaSql(rs.Fields("TipoLacto").Value.ToString()) & "', "
            If rs.Fields("TipoLacto").Value = "rc" Then
              sAux = sAux & "'" & classPrincipal.SetDoubleMySql(rs.Fields("ValorCentroCusto").Value) & "', "
            Else
              ' The minus outside the quotes makes MySQL store the negated amount, as in the
              ' planned pass.
              sAux = sAux & "-'" & classPrincipal.SetDoubleMySql(rs.Fields("ValorCentroCusto").Value) & "', "
            End If
            ' sNN_E gets the balance after this row, so the last realized row of a day carries
            ' that day's closing realized balance.
            sAux = sAux & "'" & classPrincipal.SetDoubleMySql(dblSaldoInicial) & "', "
            sAux = sAux & classPrincipal.usuario.id & ", NOW()) "
            classMySQL.Executar(sAux, True, True, 0)

            ' Updated after the insert, so the next row's day-change test compares against this
            ' row's day.
            numDia = Mid(rs.Fields("CBData").Value, 1, 2)
            numDiaAux = numDia + 1
            rs.MoveNext()
          Loop
        Else
          ' The export also stops when the month has no realized movements. The planned rows
          ' already written stay in the table until this user's next export clears them.
          MsgBox("Sem registros REALIZADO para exportar.", vbInformation + vbOKOnly, "Atenção")
          ' Closed here because Exit Sub skips the Close that follows the outer End If.
          rs.Close()
          ' The wait form is closed on this path too, because the end of the method is not
          ' reached.
          aguarde.Close()
          Exit Sub
        End If
      End If
      rs.Close()


      ' Reads back everything written for this user in Id order. The worksheet rows and the
      ' trackers follow that order.
      sAux = "select * from rel_orcamento_efetivo_dia where idusuario = " & classPrincipal.usuario.id & " Order by Id "

      ' Select * returns every column, and the worksheet loop reads all dayNN and sNN fields by
      ' name. A column that is renamed in the table must also be renamed in those Fields lookups.
      If (classMySQL.Consultar(sAux, rs, True) = True) Then
        If (rs.RecordCount > 0) Then
          ' The file is named folder + RelPrevisaoXRealizado_Dia_ + MMyyyy + company name in upper
          ' case + the current time to the second. A drive root chosen in the folder dialog
          ' already ends with a backslash, so one is appended only when missing. Two exports
          ' within the same second get the same name.
          sArquivo = sArquivo & IIf(Strings.Right(sArquivo, 1) = "\", "", "\") & "RelPrevisaoXRealizado_Dia_" & Format(dtpInicial.Value, "MMyyyy") & "_" & UCase(classPrincipal.strNomeEmpresa) & "_" & Format(Now, "yyyyMMdd_HHmmss") & ".xlsx"
          ' BK is column 63: column A for the description plus 31 days × 2 columns. The header
          ' merges and borders use it as the right edge.
          Dim pLetraColHAux As String = "BK"
          ' Row 5 holds the column headers. The counter is incremented before each write, so data
          ' starts on row 6.
          Dim pLinAux As Double = 5

          ' The workbook is built entirely in memory. Nothing is written to disk until SaveXlsx at
          ' the end.
          Dim pXL As New GemBox.Spreadsheet.ExcelFile
          ' The workbook holds a single sheet, and every write below targets it as Worksheets(0).
          pXL.Worksheets.Add("MESANO_" & Format(dtpInicial.Value, "MMyyyy"))
          ' The backslash here is an ordinary character. Visual Basic strings have no escape
          ' sequences, so the title shows it as written.
          Dim pTitulo As String = "Comp. Previsão x Realizado p\ Dia"

          ' Cells that do not set their own font use Calibri at this size, which covers the
          ' headers and all data rows.
          pXL.DefaultFontName = "Calibri"
          ' Font sizes here are in twentieths of a point, so 220 is 11 pt and the 320 used below
          ' is 16 pt.
          pXL.DefaultFontSize = 220

          'Cabeçalho
          pXL.Worksheets(0).Cells.GetSubrange("A1", pLetraColHAux & "1").Merged = True
          ' Rows 1 to 3 are each merged from A to BK, so the company name, title and month span
          ' the full table width.
          pXL.Worksheets(0).Cells.GetSubrange("A2", pLetraColHAux & "2").Merged = True
          pXL.Worksheets(0).Cells.GetSubrange("A3", pLetraColHAux & "3").Merged = True

          ' Only rows 2 and 3 get a white fill; row 1 is not filled here.
          pXL.Worksheets(0).Cells.GetSubrange("A2", pLetraColHAux & "2").Style.FillPattern.SetSolid(Color.White)
          pXL.Worksheets(0).Cells.GetSubrange("A3", pLetraColHAux & "3").Style.FillPattern.SetSolid(Color.White)

          pXL.Worksheets(0).Cells("A1").Style.Font.Size = 320
          pXL.Worksheets(0).Cells("A1").Style.Font.Italic = True
          ' A weight of 700 is bold.
          pXL.Worksheets(0).Cells("A1").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          ' Row 1 holds the company's registered name.
          pXL.Worksheets(0).Cells("A1").Value = modLocal.BuscarDadosEmpresa("razao_social")

          ' Row 1 gets a top and a bottom border. Together with the bottom border set on row 3
          ' below, the title block has lines above row 1, between rows 1 and 2, and under row 3.
          pXL.Worksheets(0).Cells.GetSubrange("A1", pLetraColHAux & "1").SetBorders(GemBox.Spreadsheet.MultipleBorders.Top, Color.Black, GemBox.Spreadsheet.LineStyle.Thin)
          pXL.Worksheets(0).Cells.GetSubrange("A1", pLetraColHAux & "1").SetBorders(GemBox.Spreadsheet.MultipleBorders.Bottom, Color.Black, GemBox.Spreadsheet.LineStyle.Thin)

          ' Row 2 uses the same size and italic style as row 1, but it does not get the bold
          ' weight.
          pXL.Worksheets(0).Cells("A2").Style.Font.Size = 320
          pXL.Worksheets(0).Cells("A2").Style.Font.Italic = True
          pXL.Worksheets(0).Cells("A2").Value = pTitulo

          ' Row 3 shows the month as MM/yyyy, the same format as the picker.
          pXL.Worksheets(0).Cells("A3").Value = "Mês: " & Format(dtpInicial.Value, "MM/yyyy")
          pXL.Worksheets(0).Cells.GetSubrange("A3", pLetraColHAux & "3").SetBorders(GemBox.Spreadsheet.MultipleBorders.Bottom, Color.Black, GemBox.Spreadsheet.LineStyle.Thin)

          ' Borders from A1 to A3 give the left edge, and borders from B1 to BK3 give the right
          ' edge of the merged title block.
          pXL.Worksheets(0).Cells.GetSubrange("A1", "A3").SetBorders(GemBox.Spreadsheet.MultipleBorders.Left, Color.Black, GemBox.Spreadsheet.LineStyle.Thin)
          pXL.Worksheets(0).Cells.GetSubrange("B1", pLetraColHAux & "3").SetBorders(GemBox.Spreadsheet.MultipleBorders.Right, Color.Black, GemBox.Spreadsheet.LineStyle.Thin)

          ' The column headers are on row 5. Day d's "Prev." header sits in the (2d)th column and
          ' its "Real." header in the next one: day 01 is B and C, day 13 is Z and AA, day 31 is
          ' BJ and BK.
          pXL.Worksheets(0).Cells("A5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("A5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          ' Every header cell from A5 to BK5 gets the same centred, bold, light-grey style. A new
          ' header cell needs all three settings as well as its text.
          pXL.Worksheets(0).Cells("A5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("A5").Value = "Descrição"

          pXL.Worksheets(0).Cells("B5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("B5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("B5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          ' B5 heads day 01's planned column. The Saldo Inicial row shows s01_P there, and entry
          ' rows show dia01_P.
          pXL.Worksheets(0).Cells("B5").Value = "Dia 01 - Prev."

          pXL.Worksheets(0).Cells("C5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("C5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("C5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          ' C5 heads day 01's realized column. The Saldo Inicial row shows s01_E there, and entry
          ' rows show dia01_E.
          pXL.Worksheets(0).Cells("C5").Value = "Dia 01 - Real."


          pXL.Worksheets(0).Cells("D5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("D5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("D5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          ' D is the 4th column, 2 × 2, so it is day 02's Prev. column.
          pXL.Worksheets(0).Cells("D5").Value = "Dia 02 - Prev."

          pXL.Worksheets(0).Cells("E5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("E5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("E5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("E5").Value = "Dia 02 - Real."

          pXL.Worksheets(0).Cells("F5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("F5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("F5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("F5").Value = "Dia 03 - Prev."

          pXL.Worksheets(0).Cells("G5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("G5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("G5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("G5").Value = "Dia 03 - Real."

          pXL.Worksheets(0).Cells("H5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("H5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("H5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          ' H is the 8th column, 2 × 4, so it holds day 04's Prev. values.
          pXL.Worksheets(0).Cells("H5").Value = "Dia 04 - Prev."

          pXL.Worksheets(0).Cells("I5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("I5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("I5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("I5").Value = "Dia 04 - Real."

          pXL.Worksheets(0).Cells("J5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("J5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("J5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("J5").Value = "Dia 05 - Prev."

          pXL.Worksheets(0).Cells("K5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("K5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("K5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("K5").Value = "Dia 05 - Real."

          pXL.Worksheets(0).Cells("L5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("L5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("L5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("L5").Value = "Dia 06 - Prev."

          pXL.Worksheets(0).Cells("M5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("M5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("M5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("M5").Value = "Dia 06 - Real."

          pXL.Worksheets(0).Cells("N5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("N5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("N5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("N5").Value = "Dia 07 - Prev."

          pXL.Worksheets(0).Cells("O5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("O5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("O5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("O5").Value = "Dia 07 - Real."

          pXL.Worksheets(0).Cells("P5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("P5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("P5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("P5").Value = "Dia 08 - Prev."

          pXL.Worksheets(0).Cells("Q5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("Q5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("Q5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("Q5").Value = "Dia 08 - Real."

          pXL.Worksheets(0).Cells("R5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("R5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("R5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("R5").Value = "Dia 09 - Prev."

          pXL.Worksheets(0).Cells("S5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("S5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("S5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("S5").Value = "Dia 09 - Real."

          pXL.Worksheets(0).Cells("T5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("T5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("T5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          ' T is the 20th column, day 10's Prev. column, and U next to it is day 10's Real.
          ' column.
          pXL.Worksheets(0).Cells("T5").Value = "Dia 10 - Prev."

          pXL.Worksheets(0).Cells("U5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("U5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("U5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("U5").Value = "Dia 10 - Real."

          pXL.Worksheets(0).Cells("V5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("V5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("V5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("V5").Value = "Dia 11 - Prev."

          pXL.Worksheets(0).Cells("W5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("W5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("W5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("W5").Value = "Dia 11 - Real."

          pXL.Worksheets(0).Cells("X5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("X5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("X5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("X5").Value = "Dia 12 - Prev."

          pXL.Worksheets(0).Cells("Y5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("Y5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("Y5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("Y5").Value = "Dia 12 - Real."

          pXL.Worksheets(0).Cells("Z5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("Z5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("Z5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("Z5").Value = "Dia 13 - Prev."

          pXL.Worksheets(0).Cells("AA5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("AA5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("AA5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("AA5").Value = "Dia 13 - Real."

          pXL.Worksheets(0).Cells("AB5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("AB5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("AB5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("AB5").Value = "Dia 14 - Prev."

          pXL.Worksheets(0).Cells("AC5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("AC5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("AC5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("AC5").Value = "Dia 14 - Real."

          pXL.Worksheets(0).Cells("AD5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("AD5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("AD5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("AD5").Value = "Dia 15 - Prev."

          pXL.Worksheets(0).Cells("AE5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("AE5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("AE5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("AE5").Value = "Dia 15 - Real."

          pXL.Worksheets(0).Cells("AF5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("AF5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("AF5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("AF5").Value = "Dia 16 - Prev."

          pXL.Worksheets(0).Cells("AG5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("AG5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("AG5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("AG5").Value = "Dia 16 - Real."

          pXL.Worksheets(0).Cells("AH5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("AH5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("AH5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("AH5").Value = "Dia 17 - Prev."

          pXL.Worksheets(0).Cells("AI5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("AI5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("AI5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("AI5").Value = "Dia 17 - Real."

          pXL.Worksheets(0).Cells("AJ5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("AJ5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("AJ5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("AJ5").Value = "Dia 18 - Prev."

          pXL.Worksheets(0).Cells("AK5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("AK5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("AK5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("AK5").Value = "Dia 18 - Real."

          pXL.Worksheets(0).Cells("AL5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("AL5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("AL5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("AL5").Value = "Dia 19 - Prev."

          pXL.Worksheets(0).Cells("AM5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("AM5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("AM5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("AM5").Value = "Dia 19 - Real."

          pXL.Worksheets(0).Cells("AN5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("AN5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("AN5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          ' AN is the 40th column, 2 × 20, so it is day 20's Prev. column.
          pXL.Worksheets(0).Cells("AN5").Value = "Dia 20 - Prev."

          pXL.Worksheets(0).Cells("AO5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("AO5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("AO5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("AO5").Value = "Dia 20 - Real."

          pXL.Worksheets(0).Cells("AP5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("AP5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("AP5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("AP5").Value = "Dia 21 - Prev."

          pXL.Worksheets(0).Cells("AQ5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("AQ5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("AQ5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("AQ5").Value = "Dia 21 - Real."

          pXL.Worksheets(0).Cells("AR5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("AR5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("AR5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("AR5").Value = "Dia 22 - Prev."

          pXL.Worksheets(0).Cells("AS5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("AS5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("AS5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("AS5").Value = "Dia 22 - Real."

          pXL.Worksheets(0).Cells("AT5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("AT5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("AT5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("AT5").Value = "Dia 23 - Prev."

          pXL.Worksheets(0).Cells("AU5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("AU5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("AU5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("AU5").Value = "Dia 23 - Real."

          pXL.Worksheets(0).Cells("AV5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("AV5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("AV5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("AV5").Value = "Dia 24 - Prev."

          pXL.Worksheets(0).Cells("AW5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("AW5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("AW5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("AW5").Value = "Dia 24 - Real."

          pXL.Worksheets(0).Cells("AX5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("AX5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("AX5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("AX5").Value = "Dia 25 - Prev."

          pXL.Worksheets(0).Cells("AY5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("AY5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("AY5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("AY5").Value = "Dia 25 - Real."

          pXL.Worksheets(0).Cells("AZ5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("AZ5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("AZ5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          ' AZ is the 52nd column, 2 × 26. Its Real. partner is BA, where the letters move on to
          ' the B range.
          pXL.Worksheets(0).Cells("AZ5").Value = "Dia 26 - Prev."

          pXL.Worksheets(0).Cells("BA5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("BA5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("BA5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("BA5").Value = "Dia 26 - Real."

          pXL.Worksheets(0).Cells("BB5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("BB5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("BB5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("BB5").Value = "Dia 27 - Prev."

          pXL.Worksheets(0).Cells("BC5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("BC5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("BC5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("BC5").Value = "Dia 27 - Real."

          pXL.Worksheets(0).Cells("BD5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("BD5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("BD5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("BD5").Value = "Dia 28 - Prev."

          pXL.Worksheets(0).Cells("BE5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("BE5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("BE5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("BE5").Value = "Dia 28 - Real."

          pXL.Worksheets(0).Cells("BF5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("BF5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("BF5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          ' BF is the 58th column, day 29's Prev. column. Like every day header, it is written for
          ' every month, whatever the month's length.
          pXL.Worksheets(0).Cells("BF5").Value = "Dia 29 - Prev."

          pXL.Worksheets(0).Cells("BG5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("BG5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("BG5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("BG5").Value = "Dia 29 - Real."

          pXL.Worksheets(0).Cells("BH5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("BH5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("BH5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("BH5").Value = "Dia 30 - Prev."

          pXL.Worksheets(0).Cells("BI5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("BI5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("BI5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("BI5").Value = "Dia 30 - Real."

          pXL.Worksheets(0).Cells("BJ5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("BJ5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("BJ5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          ' BJ and BK are the last pair, which is why pLetraColHAux holds BK.
          pXL.Worksheets(0).Cells("BJ5").Value = "Dia 31 - Prev."

          pXL.Worksheets(0).Cells("BK5").Style.HorizontalAlignment = GemBox.Spreadsheet.HorizontalAlignmentStyle.Center
          pXL.Worksheets(0).Cells("BK5").Style.Font.Weight = GemBox.Spreadsheet.ExcelFont.BoldWeight
          pXL.Worksheets(0).Cells("BK5").Style.FillPattern.SetSolid(Color.FromArgb(191, 191, 191))
          pXL.Worksheets(0).Cells("BK5").Value = "Dia 31 - Real."

          ' Column widths are in 1/256 of a character width, so 10950 is about 43 characters for
          ' the description column.
          pXL.Worksheets(0).Columns(0).Width = 10950
          ' CInt(1333 * 2.19 + 0.72) is CInt(2919.99), which is 2920, or roughly 11.4 characters
          ' per day column.
          pXL.Worksheets(0).Columns(1).Width = CInt(1333 * 2.19 + 0.72)
          ' Columns is indexed from zero, so Columns(1) above is B and Columns(2) here is C. Day
          ' d's Prev. column is index 2d - 1, and its Real. column is index 2d.
          pXL.Worksheets(0).Columns(2).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(3).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(4).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(5).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(6).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(7).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(8).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(9).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(10).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(11).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(12).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(13).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(14).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(15).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(16).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(17).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(18).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(19).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(20).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(21).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(22).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(23).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(24).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(25).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(26).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(27).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(28).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(29).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(30).Width = CInt(1333 * 2.19 + 0.72)

          ' Index 31 is AF, the 32nd column, day 16's Prev. column.
          pXL.Worksheets(0).Columns(31).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(32).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(33).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(34).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(35).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(36).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(37).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(38).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(39).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(40).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(41).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(42).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(43).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(44).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(45).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(46).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(47).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(48).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(49).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(50).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(51).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(52).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(53).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(54).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(55).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(56).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(57).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(58).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(59).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(60).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(61).Width = CInt(1333 * 2.19 + 0.72)
          ' Index 62 is BK, day 31's Real. column and the right edge of the table.
          pXL.Worksheets(0).Columns(62).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(63).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(64).Width = CInt(1333 * 2.19 + 0.72)
          pXL.Worksheets(0).Columns(65).Width = CInt(1333 * 2.19 + 0.72)

          ' One worksheet row per report row. The 'Saldo Inicial' row shows the per-day balances
          ' (sNN). Entry rows show the per-day movements (DiaNN) and feed the balance trackers.
          While Not rs.EOF
            ' pLinAux is a Double. Joined to a column letter it gives text such as "A6", and since
            ' it only ever grows by whole steps, the text has no decimal part.
            pLinAux += 1
            ' Descricao is written as stored: either 'Saldo Inicial' or the 'code - name' text of
            ' an entry row.
            pXL.Worksheets(0).Cells("A" & pLinAux).Value = rs.Fields("Descricao").Value

            ' Only the balance row has this exact description. For it, both columns of each day
            ' come from the sNN_P and sNN_E balance fields instead of the movement fields.
            If rs.Fields("Descricao").Value = "Saldo Inicial" Then
              ' On the Saldo Inicial row, s01_P is the seeded opening balance. The gap fill starts
              ' on the day after an entry, so it never reaches day 01.
              pXL.Worksheets(0).Cells("B" & pLinAux).Value = rs.Fields("s01_P").Value
              pXL.Worksheets(0).Cells("B" & pLinAux).Style.NumberFormat = "#,##0.00"
              ' s01_E likewise holds the realized opening balance whenever the realized seeding
              ' loop ran.
              pXL.Worksheets(0).Cells("C" & pLinAux).Value = rs.Fields("s01_E").Value
              pXL.Worksheets(0).Cells("C" & pLinAux).Style.NumberFormat = "#,##0.00"
            Else
              ' Entry rows show the movement here. This method fills dia01_P only on planned rows
              ' dated day 01, so most entry rows have nothing to show in this column.
              pXL.Worksheets(0).Cells("B" & pLinAux).Value = rs.Fields("dia01_P").Value
              pXL.Worksheets(0).Cells("B" & pLinAux).Style.NumberFormat = "#,##0.00"
              ' A NULL field's ToString gives an empty string, so days this row did not touch
              ' leave the tracker alone. Because rows are read in Id order, the tracker ends
              ' holding the last balance written for that day.
              If Not String.IsNullOrEmpty(rs.Fields("s01_P").Value.ToString()) Then pRealizadoDia01 = CDbl(rs.Fields("s01_P").Value)
              ' dia01_E is filled only on realized rows dated day 01. Each entry row written by
              ' this method gets exactly one movement column in total.
              pXL.Worksheets(0).Cells("C" & pLinAux).Value = rs.Fields("dia01_E").Value
              pXL.Worksheets(0).Cells("C" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s01_E").Value.ToString()) Then rrDia01 = CDbl(rs.Fields("s01_E").Value)
            End If

            ' The same two-branch block repeats for each day, moving two columns to the right each
            ' time: day 02 uses D and E.
            If rs.Fields("Descricao").Value = "Saldo Inicial" Then
              pXL.Worksheets(0).Cells("D" & pLinAux).Value = rs.Fields("s02_P").Value
              pXL.Worksheets(0).Cells("D" & pLinAux).Style.NumberFormat = "#,##0.00"
              pXL.Worksheets(0).Cells("E" & pLinAux).Value = rs.Fields("s02_E").Value
              pXL.Worksheets(0).Cells("E" & pLinAux).Style.NumberFormat = "#,##0.00"
            Else
              pXL.Worksheets(0).Cells("D" & pLinAux).Value = rs.Fields("dia02_P").Value
              pXL.Worksheets(0).Cells("D" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s02_P").Value.ToString()) Then pRealizadoDia02 = CDbl(rs.Fields("s02_P").Value)
              pXL.Worksheets(0).Cells("E" & pLinAux).Value = rs.Fields("dia02_E").Value
              pXL.Worksheets(0).Cells("E" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s02_E").Value.ToString()) Then rrDia02 = CDbl(rs.Fields("s02_E").Value)
            End If

            ' Day 03 uses F and G, the 6th and 7th columns.
            If rs.Fields("Descricao").Value = "Saldo Inicial" Then
              pXL.Worksheets(0).Cells("F" & pLinAux).Value = rs.Fields("s03_P").Value
              pXL.Worksheets(0).Cells("F" & pLinAux).Style.NumberFormat = "#,##0.00"
              pXL.Worksheets(0).Cells("G" & pLinAux).Value = rs.Fields("s03_E").Value
              pXL.Worksheets(0).Cells("G" & pLinAux).Style.NumberFormat = "#,##0.00"
            Else
              pXL.Worksheets(0).Cells("F" & pLinAux).Value = rs.Fields("dia03_P").Value
              pXL.Worksheets(0).Cells("F" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s03_P").Value.ToString()) Then pRealizadoDia03 = CDbl(rs.Fields("s03_P").Value)
              pXL.Worksheets(0).Cells("G" & pLinAux).Value = rs.Fields("dia03_E").Value
              pXL.Worksheets(0).Cells("G" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s03_E").Value.ToString()) Then rrDia03 = CDbl(rs.Fields("s03_E").Value)
            End If

            If rs.Fields("Descricao").Value = "Saldo Inicial" Then
              pXL.Worksheets(0).Cells("H" & pLinAux).Value = rs.Fields("s04_P").Value
              pXL.Worksheets(0).Cells("H" & pLinAux).Style.NumberFormat = "#,##0.00"
              pXL.Worksheets(0).Cells("I" & pLinAux).Value = rs.Fields("s04_E").Value
              pXL.Worksheets(0).Cells("I" & pLinAux).Style.NumberFormat = "#,##0.00"
            Else
              pXL.Worksheets(0).Cells("H" & pLinAux).Value = rs.Fields("dia04_P").Value
              pXL.Worksheets(0).Cells("H" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s04_P").Value.ToString()) Then pRealizadoDia04 = CDbl(rs.Fields("s04_P").Value)
              pXL.Worksheets(0).Cells("I" & pLinAux).Value = rs.Fields("dia04_E").Value
              pXL.Worksheets(0).Cells("I" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s04_E").Value.ToString()) Then rrDia04 = CDbl(rs.Fields("s04_E").Value)
            End If

            ' Day 05 uses J and K, the 10th and 11th columns.
            If rs.Fields("Descricao").Value = "Saldo Inicial" Then
              pXL.Worksheets(0).Cells("J" & pLinAux).Value = rs.Fields("s05_P").Value
              pXL.Worksheets(0).Cells("J" & pLinAux).Style.NumberFormat = "#,##0.00"
              pXL.Worksheets(0).Cells("K" & pLinAux).Value = rs.Fields("s05_E").Value
              pXL.Worksheets(0).Cells("K" & pLinAux).Style.NumberFormat = "#,##0.00"
            Else
              pXL.Worksheets(0).Cells("J" & pLinAux).Value = rs.Fields("dia05_P").Value
              pXL.Worksheets(0).Cells("J" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s05_P").Value.ToString()) Then pRealizadoDia05 = CDbl(rs.Fields("s05_P").Value)
              pXL.Worksheets(0).Cells("K" & pLinAux).Value = rs.Fields("dia05_E").Value
              pXL.Worksheets(0).Cells("K" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s05_E").Value.ToString()) Then rrDia05 = CDbl(rs.Fields("s05_E").Value)
            End If

            If rs.Fields("Descricao").Value = "Saldo Inicial" Then
              pXL.Worksheets(0).Cells("L" & pLinAux).Value = rs.Fields("s06_P").Value
              pXL.Worksheets(0).Cells("L" & pLinAux).Style.NumberFormat = "#,##0.00"
              pXL.Worksheets(0).Cells("M" & pLinAux).Value = rs.Fields("s06_E").Value
              pXL.Worksheets(0).Cells("M" & pLinAux).Style.NumberFormat = "#,##0.00"
            Else
              pXL.Worksheets(0).Cells("L" & pLinAux).Value = rs.Fields("dia06_P").Value
              pXL.Worksheets(0).Cells("L" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s06_P").Value.ToString()) Then pRealizadoDia06 = CDbl(rs.Fields("s06_P").Value)
              pXL.Worksheets(0).Cells("M" & pLinAux).Value = rs.Fields("dia06_E").Value
              pXL.Worksheets(0).Cells("M" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s06_E").Value.ToString()) Then rrDia06 = CDbl(rs.Fields("s06_E").Value)
            End If

            ' Example for day 07: planned rows read in Id order with s07_P values of 750.00 and
            ' then 600.00 leave pRealizadoDia07 at 600.00. Saldo Final shows that value in column
            ' N.
            If rs.Fields("Descricao").Value = "Saldo Inicial" Then
              pXL.Worksheets(0).Cells("N" & pLinAux).Value = rs.Fields("s07_P").Value
              pXL.Worksheets(0).Cells("N" & pLinAux).Style.NumberFormat = "#,##0.00"
              pXL.Worksheets(0).Cells("O" & pLinAux).Value = rs.Fields("s07_E").Value
              pXL.Worksheets(0).Cells("O" & pLinAux).Style.NumberFormat = "#,##0.00"
            Else
              pXL.Worksheets(0).Cells("N" & pLinAux).Value = rs.Fields("dia07_P").Value
              pXL.Worksheets(0).Cells("N" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s07_P").Value.ToString()) Then pRealizadoDia07 = CDbl(rs.Fields("s07_P").Value)
              pXL.Worksheets(0).Cells("O" & pLinAux).Value = rs.Fields("dia07_E").Value
              pXL.Worksheets(0).Cells("O" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s07_E").Value.ToString()) Then rrDia07 = CDbl(rs.Fields("s07_E").Value)
            End If

            ' Day 08 uses P and Q, the 16th and 17th columns.
            If rs.Fields("Descricao").Value = "Saldo Inicial" Then
              pXL.Worksheets(0).Cells("P" & pLinAux).Value = rs.Fields("s08_P").Value
              pXL.Worksheets(0).Cells("P" & pLinAux).Style.NumberFormat = "#,##0.00"
              pXL.Worksheets(0).Cells("Q" & pLinAux).Value = rs.Fields("s08_E").Value
              pXL.Worksheets(0).Cells("Q" & pLinAux).Style.NumberFormat = "#,##0.00"
            Else
              pXL.Worksheets(0).Cells("P" & pLinAux).Value = rs.Fields("dia08_P").Value
              pXL.Worksheets(0).Cells("P" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s08_P").Value.ToString()) Then pRealizadoDia08 = CDbl(rs.Fields("s08_P").Value)
              pXL.Worksheets(0).Cells("Q" & pLinAux).Value = rs.Fields("dia08_E").Value
              pXL.Worksheets(0).Cells("Q" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s08_E").Value.ToString()) Then rrDia08 = CDbl(rs.Fields("s08_E").Value)
            End If

            If rs.Fields("Descricao").Value = "Saldo Inicial" Then
              pXL.Worksheets(0).Cells("R" & pLinAux).Value = rs.Fields("s09_P").Value
              pXL.Worksheets(0).Cells("R" & pLinAux).Style.NumberFormat = "#,##0.00"
              pXL.Worksheets(0).Cells("S" & pLinAux).Value = rs.Fields("s09_E").Value
              pXL.Worksheets(0).Cells("S" & pLinAux).Style.NumberFormat = "#,##0.00"
            Else
              pXL.Worksheets(0).Cells("R" & pLinAux).Value = rs.Fields("dia09_P").Value
              pXL.Worksheets(0).Cells("R" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s09_P").Value.ToString()) Then pRealizadoDia09 = CDbl(rs.Fields("s09_P").Value)
              pXL.Worksheets(0).Cells("S" & pLinAux).Value = rs.Fields("dia09_E").Value
              pXL.Worksheets(0).Cells("S" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s09_E").Value.ToString()) Then rrDia09 = CDbl(rs.Fields("s09_E").Value)
            End If

            If rs.Fields("Descricao").Value = "Saldo Inicial" Then
              pXL.Worksheets(0).Cells("T" & pLinAux).Value = rs.Fields("s10_P").Value
              pXL.Worksheets(0).Cells("T" & pLinAux).Style.NumberFormat = "#,##0.00"
              pXL.Worksheets(0).Cells("U" & pLinAux).Value = rs.Fields("s10_E").Value
              pXL.Worksheets(0).Cells("U" & pLinAux).Style.NumberFormat = "#,##0.00"
            Else
              pXL.Worksheets(0).Cells("T" & pLinAux).Value = rs.Fields("dia10_P").Value
              pXL.Worksheets(0).Cells("T" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s10_P").Value.ToString()) Then pRealizadoDia10 = CDbl(rs.Fields("s10_P").Value)
              pXL.Worksheets(0).Cells("U" & pLinAux).Value = rs.Fields("dia10_E").Value
              pXL.Worksheets(0).Cells("U" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s10_E").Value.ToString()) Then rrDia10 = CDbl(rs.Fields("s10_E").Value)
            End If

            If rs.Fields("Descricao").Value = "Saldo Inicial" Then
              pXL.Worksheets(0).Cells("V" & pLinAux).Value = rs.Fields("s11_P").Value
              pXL.Worksheets(0).Cells("V" & pLinAux).Style.NumberFormat = "#,##0.00"
              pXL.Worksheets(0).Cells("W" & pLinAux).Value = rs.Fields("s11_E").Value
              pXL.Worksheets(0).Cells("W" & pLinAux).Style.NumberFormat = "#,##0.00"
            Else
              pXL.Worksheets(0).Cells("V" & pLinAux).Value = rs.Fields("dia11_P").Value
              pXL.Worksheets(0).Cells("V" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s11_P").Value.ToString()) Then pRealizadoDia11 = CDbl(rs.Fields("s11_P").Value)
              pXL.Worksheets(0).Cells("W" & pLinAux).Value = rs.Fields("dia11_E").Value
              pXL.Worksheets(0).Cells("W" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s11_E").Value.ToString()) Then rrDia11 = CDbl(rs.Fields("s11_E").Value)
            End If

            If rs.Fields("Descricao").Value = "Saldo Inicial" Then
              pXL.Worksheets(0).Cells("X" & pLinAux).Value = rs.Fields("s12_P").Value
              pXL.Worksheets(0).Cells("X" & pLinAux).Style.NumberFormat = "#,##0.00"
              pXL.Worksheets(0).Cells("Y" & pLinAux).Value = rs.Fields("s12_E").Value
              pXL.Worksheets(0).Cells("Y" & pLinAux).Style.NumberFormat = "#,##0.00"
            Else
              pXL.Worksheets(0).Cells("X" & pLinAux).Value = rs.Fields("dia12_P").Value
              pXL.Worksheets(0).Cells("X" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s12_P").Value.ToString()) Then pRealizadoDia12 = CDbl(rs.Fields("s12_P").Value)
              pXL.Worksheets(0).Cells("Y" & pLinAux).Value = rs.Fields("dia12_E").Value
              pXL.Worksheets(0).Cells("Y" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s12_E").Value.ToString()) Then rrDia12 = CDbl(rs.Fields("s12_E").Value)
            End If

            ' Day 13 uses Z and AA. This is the first day whose pair spans the move from
            ' one-letter to two-letter columns.
            If rs.Fields("Descricao").Value = "Saldo Inicial" Then
              pXL.Worksheets(0).Cells("Z" & pLinAux).Value = rs.Fields("s13_P").Value
              pXL.Worksheets(0).Cells("Z" & pLinAux).Style.NumberFormat = "#,##0.00"
              pXL.Worksheets(0).Cells("AA" & pLinAux).Value = rs.Fields("s13_E").Value
              pXL.Worksheets(0).Cells("AA" & pLinAux).Style.NumberFormat = "#,##0.00"
            Else
              pXL.Worksheets(0).Cells("Z" & pLinAux).Value = rs.Fields("dia13_P").Value
              pXL.Worksheets(0).Cells("Z" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s13_P").Value.ToString()) Then pRealizadoDia13 = CDbl(rs.Fields("s13_P").Value)
              pXL.Worksheets(0).Cells("AA" & pLinAux).Value = rs.Fields("dia13_E").Value
              pXL.Worksheets(0).Cells("AA" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s13_E").Value.ToString()) Then rrDia13 = CDbl(rs.Fields("s13_E").Value)
            End If

            If rs.Fields("Descricao").Value = "Saldo Inicial" Then
              pXL.Worksheets(0).Cells("AB" & pLinAux).Value = rs.Fields("s14_P").Value
              pXL.Worksheets(0).Cells("AB" & pLinAux).Style.NumberFormat = "#,##0.00"
              pXL.Worksheets(0).Cells("AC" & pLinAux).Value = rs.Fields("s14_E").Value
              pXL.Worksheets(0).Cells("AC" & pLinAux).Style.NumberFormat = "#,##0.00"
            Else
              pXL.Worksheets(0).Cells("AB" & pLinAux).Value = rs.Fields("dia14_P").Value
              pXL.Worksheets(0).Cells("AB" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s14_P").Value.ToString()) Then pRealizadoDia14 = CDbl(rs.Fields("s14_P").Value)
              pXL.Worksheets(0).Cells("AC" & pLinAux).Value = rs.Fields("dia14_E").Value
              pXL.Worksheets(0).Cells("AC" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s14_E").Value.ToString()) Then rrDia14 = CDbl(rs.Fields("s14_E").Value)
            End If

            ' Day 15 uses AD and AE, the 30th and 31st columns.
            If rs.Fields("Descricao").Value = "Saldo Inicial" Then
              pXL.Worksheets(0).Cells("AD" & pLinAux).Value = rs.Fields("s15_P").Value
              pXL.Worksheets(0).Cells("AD" & pLinAux).Style.NumberFormat = "#,##0.00"
              pXL.Worksheets(0).Cells("AE" & pLinAux).Value = rs.Fields("s15_E").Value
              pXL.Worksheets(0).Cells("AE" & pLinAux).Style.NumberFormat = "#,##0.00"
            Else
              pXL.Worksheets(0).Cells("AD" & pLinAux).Value = rs.Fields("dia15_P").Value
              pXL.Worksheets(0).Cells("AD" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s15_P").Value.ToString()) Then pRealizadoDia15 = CDbl(rs.Fields("s15_P").Value)
              pXL.Worksheets(0).Cells("AE" & pLinAux).Value = rs.Fields("dia15_E").Value
              pXL.Worksheets(0).Cells("AE" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s15_E").Value.ToString()) Then rrDia15 = CDbl(rs.Fields("s15_E").Value)
            End If

            If rs.Fields("Descricao").Value = "Saldo Inicial" Then
              pXL.Worksheets(0).Cells("AF" & pLinAux).Value = rs.Fields("s16_P").Value
              pXL.Worksheets(0).Cells("AF" & pLinAux).Style.NumberFormat = "#,##0.00"
              pXL.Worksheets(0).Cells("AG" & pLinAux).Value = rs.Fields("s16_E").Value
              pXL.Worksheets(0).Cells("AG" & pLinAux).Style.NumberFormat = "#,##0.00"
            Else
              pXL.Worksheets(0).Cells("AF" & pLinAux).Value = rs.Fields("dia16_P").Value
              pXL.Worksheets(0).Cells("AF" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s16_P").Value.ToString()) Then pRealizadoDia16 = CDbl(rs.Fields("s16_P").Value)
              pXL.Worksheets(0).Cells("AG" & pLinAux).Value = rs.Fields("dia16_E").Value
              pXL.Worksheets(0).Cells("AG" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s16_E").Value.ToString()) Then rrDia16 = CDbl(rs.Fields("s16_E").Value)
            End If

            If rs.Fields("Descricao").Value = "Saldo Inicial" Then
              pXL.Worksheets(0).Cells("AH" & pLinAux).Value = rs.Fields("s17_P").Value
              pXL.Worksheets(0).Cells("AH" & pLinAux).Style.NumberFormat = "#,##0.00"
              pXL.Worksheets(0).Cells("AI" & pLinAux).Value = rs.Fields("s17_E").Value
              pXL.Worksheets(0).Cells("AI" & pLinAux).Style.NumberFormat = "#,##0.00"
            Else
              pXL.Worksheets(0).Cells("AH" & pLinAux).Value = rs.Fields("dia17_P").Value
              pXL.Worksheets(0).Cells("AH" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s17_P").Value.ToString()) Then pRealizadoDia17 = CDbl(rs.Fields("s17_P").Value)
              pXL.Worksheets(0).Cells("AI" & pLinAux).Value = rs.Fields("dia17_E").Value
              pXL.Worksheets(0).Cells("AI" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s17_E").Value.ToString()) Then rrDia17 = CDbl(rs.Fields("s17_E").Value)
            End If

            If rs.Fields("Descricao").Value = "Saldo Inicial" Then
              pXL.Worksheets(0).Cells("AJ" & pLinAux).Value = rs.Fields("s18_P").Value
              pXL.Worksheets(0).Cells("AJ" & pLinAux).Style.NumberFormat = "#,##0.00"
              pXL.Worksheets(0).Cells("AK" & pLinAux).Value = rs.Fields("s18_E").Value
              pXL.Worksheets(0).Cells("AK" & pLinAux).Style.NumberFormat = "#,##0.00"
            Else
              pXL.Worksheets(0).Cells("AJ" & pLinAux).Value = rs.Fields("dia18_P").Value
              pXL.Worksheets(0).Cells("AJ" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s18_P").Value.ToString()) Then pRealizadoDia18 = CDbl(rs.Fields("s18_P").Value)
              pXL.Worksheets(0).Cells("AK" & pLinAux).Value = rs.Fields("dia18_E").Value
              pXL.Worksheets(0).Cells("AK" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s18_E").Value.ToString()) Then rrDia18 = CDbl(rs.Fields("s18_E").Value)
            End If

            If rs.Fields("Descricao").Value = "Saldo Inicial" Then
              pXL.Worksheets(0).Cells("AL" & pLinAux).Value = rs.Fields("s19_P").Value
              pXL.Worksheets(0).Cells("AL" & pLinAux).Style.NumberFormat = "#,##0.00"
              pXL.Worksheets(0).Cells("AM" & pLinAux).Value = rs.Fields("s19_E").Value
              pXL.Worksheets(0).Cells("AM" & pLinAux).Style.NumberFormat = "#,##0.00"
            Else
              pXL.Worksheets(0).Cells("AL" & pLinAux).Value = rs.Fields("dia19_P").Value
              pXL.Worksheets(0).Cells("AL" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s19_P").Value.ToString()) Then pRealizadoDia19 = CDbl(rs.Fields("s19_P").Value)
              pXL.Worksheets(0).Cells("AM" & pLinAux).Value = rs.Fields("dia19_E").Value
              pXL.Worksheets(0).Cells("AM" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s19_E").Value.ToString()) Then rrDia19 = CDbl(rs.Fields("s19_E").Value)
            End If

            ' Day 20 uses AN and AO, the 40th and 41st columns.
            If rs.Fields("Descricao").Value = "Saldo Inicial" Then
              pXL.Worksheets(0).Cells("AN" & pLinAux).Value = rs.Fields("s20_P").Value
              pXL.Worksheets(0).Cells("AN" & pLinAux).Style.NumberFormat = "#,##0.00"
              pXL.Worksheets(0).Cells("AO" & pLinAux).Value = rs.Fields("s20_E").Value
              pXL.Worksheets(0).Cells("AO" & pLinAux).Style.NumberFormat = "#,##0.00"
            Else
              pXL.Worksheets(0).Cells("AN" & pLinAux).Value = rs.Fields("dia20_P").Value
              pXL.Worksheets(0).Cells("AN" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s20_P").Value.ToString()) Then pRealizadoDia20 = CDbl(rs.Fields("s20_P").Value)
              pXL.Worksheets(0).Cells("AO" & pLinAux).Value = rs.Fields("dia20_E").Value
              pXL.Worksheets(0).Cells("AO" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s20_E").Value.ToString()) Then rrDia20 = CDbl(rs.Fields("s20_E").Value)
            End If

            If rs.Fields("Descricao").Value = "Saldo Inicial" Then
              pXL.Worksheets(0).Cells("AP" & pLinAux).Value = rs.Fields("s21_P").Value
              pXL.Worksheets(0).Cells("AP" & pLinAux).Style.NumberFormat = "#,##0.00"
              pXL.Worksheets(0).Cells("AQ" & pLinAux).Value = rs.Fields("s21_E").Value
              pXL.Worksheets(0).Cells("AQ" & pLinAux).Style.NumberFormat = "#,##0.00"
            Else
              pXL.Worksheets(0).Cells("AP" & pLinAux).Value = rs.Fields("dia21_P").Value
              pXL.Worksheets(0).Cells("AP" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s21_P").Value.ToString()) Then pRealizadoDia21 = CDbl(rs.Fields("s21_P").Value)
              pXL.Worksheets(0).Cells("AQ" & pLinAux).Value = rs.Fields("dia21_E").Value
              pXL.Worksheets(0).Cells("AQ" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s21_E").Value.ToString()) Then rrDia21 = CDbl(rs.Fields("s21_E").Value)
            End If

            If rs.Fields("Descricao").Value = "Saldo Inicial" Then
              pXL.Worksheets(0).Cells("AR" & pLinAux).Value = rs.Fields("s22_P").Value
              pXL.Worksheets(0).Cells("AR" & pLinAux).Style.NumberFormat = "#,##0.00"
              pXL.Worksheets(0).Cells("AS" & pLinAux).Value = rs.Fields("s22_E").Value
              pXL.Worksheets(0).Cells("AS" & pLinAux).Style.NumberFormat = "#,##0.00"
            Else
              pXL.Worksheets(0).Cells("AR" & pLinAux).Value = rs.Fields("dia22_P").Value
              pXL.Worksheets(0).Cells("AR" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s22_P").Value.ToString()) Then pRealizadoDia22 = CDbl(rs.Fields("s22_P").Value)
              pXL.Worksheets(0).Cells("AS" & pLinAux).Value = rs.Fields("dia22_E").Value
              pXL.Worksheets(0).Cells("AS" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s22_E").Value.ToString()) Then rrDia22 = CDbl(rs.Fields("s22_E").Value)
            End If

            If rs.Fields("Descricao").Value = "Saldo Inicial" Then
              pXL.Worksheets(0).Cells("AT" & pLinAux).Value = rs.Fields("s23_P").Value
              pXL.Worksheets(0).Cells("AT" & pLinAux).Style.NumberFormat = "#,##0.00"
              pXL.Worksheets(0).Cells("AU" & pLinAux).Value = rs.Fields("s23_E").Value
              pXL.Worksheets(0).Cells("AU" & pLinAux).Style.NumberFormat = "#,##0.00"
            Else
              pXL.Worksheets(0).Cells("AT" & pLinAux).Value = rs.Fields("dia23_P").Value
              pXL.Worksheets(0).Cells("AT" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s23_P").Value.ToString()) Then pRealizadoDia23 = CDbl(rs.Fields("s23_P").Value)
              pXL.Worksheets(0).Cells("AU" & pLinAux).Value = rs.Fields("dia23_E").Value
              pXL.Worksheets(0).Cells("AU" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s23_E").Value.ToString()) Then rrDia23 = CDbl(rs.Fields("s23_E").Value)
            End If

            If rs.Fields("Descricao").Value = "Saldo Inicial" Then
              pXL.Worksheets(0).Cells("AV" & pLinAux).Value = rs.Fields("s24_P").Value
              pXL.Worksheets(0).Cells("AV" & pLinAux).Style.NumberFormat = "#,##0.00"
              pXL.Worksheets(0).Cells("AW" & pLinAux).Value = rs.Fields("s24_E").Value
              pXL.Worksheets(0).Cells("AW" & pLinAux).Style.NumberFormat = "#,##0.00"
            Else
              pXL.Worksheets(0).Cells("AV" & pLinAux).Value = rs.Fields("dia24_P").Value
              pXL.Worksheets(0).Cells("AV" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s24_P").Value.ToString()) Then pRealizadoDia24 = CDbl(rs.Fields("s24_P").Value)
              pXL.Worksheets(0).Cells("AW" & pLinAux).Value = rs.Fields("dia24_E").Value
              pXL.Worksheets(0).Cells("AW" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s24_E").Value.ToString()) Then rrDia24 = CDbl(rs.Fields("s24_E").Value)
            End If

            If rs.Fields("Descricao").Value = "Saldo Inicial" Then
              pXL.Worksheets(0).Cells("AX" & pLinAux).Value = rs.Fields("s25_P").Value
              pXL.Worksheets(0).Cells("AX" & pLinAux).Style.NumberFormat = "#,##0.00"
              pXL.Worksheets(0).Cells("AY" & pLinAux).Value = rs.Fields("s25_E").Value
              pXL.Worksheets(0).Cells("AY" & pLinAux).Style.NumberFormat = "#,##0.00"
            Else
              pXL.Worksheets(0).Cells("AX" & pLinAux).Value = rs.Fields("dia25_P").Value
              pXL.Worksheets(0).Cells("AX" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s25_P").Value.ToString()) Then pRealizadoDia25 = CDbl(rs.Fields("s25_P").Value)
              pXL.Worksheets(0).Cells("AY" & pLinAux).Value = rs.Fields("dia25_E").Value
              pXL.Worksheets(0).Cells("AY" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s25_E").Value.ToString()) Then rrDia25 = CDbl(rs.Fields("s25_E").Value)
            End If

            ' Day 26 uses AZ and BA, the 52nd and 53rd columns.
            If rs.Fields("Descricao").Value = "Saldo Inicial" Then
              pXL.Worksheets(0).Cells("AZ" & pLinAux).Value = rs.Fields("s26_P").Value
              pXL.Worksheets(0).Cells("AZ" & pLinAux).Style.NumberFormat = "#,##0.00"
              pXL.Worksheets(0).Cells("BA" & pLinAux).Value = rs.Fields("s26_E").Value
              pXL.Worksheets(0).Cells("BA" & pLinAux).Style.NumberFormat = "#,##0.00"
            Else
              pXL.Worksheets(0).Cells("AZ" & pLinAux).Value = rs.Fields("dia26_P").Value
              pXL.Worksheets(0).Cells("AZ" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s26_P").Value.ToString()) Then pRealizadoDia26 = CDbl(rs.Fields("s26_P").Value)
              pXL.Worksheets(0).Cells("BA" & pLinAux).Value = rs.Fields("dia26_E").Value
              pXL.Worksheets(0).Cells("BA" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s26_E").Value.ToString()) Then rrDia26 = CDbl(rs.Fields("s26_E").Value)
            End If

            If rs.Fields("Descricao").Value = "Saldo Inicial" Then
              pXL.Worksheets(0).Cells("BB" & pLinAux).Value = rs.Fields("s27_P").Value
              pXL.Worksheets(0).Cells("BB" & pLinAux).Style.NumberFormat = "#,##0.00"
              pXL.Worksheets(0).Cells("BC" & pLinAux).Value = rs.Fields("s27_E").Value
              pXL.Worksheets(0).Cells("BC" & pLinAux).Style.NumberFormat = "#,##0.00"
            Else
              pXL.Worksheets(0).Cells("BB" & pLinAux).Value = rs.Fields("dia27_P").Value
              pXL.Worksheets(0).Cells("BB" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s27_P").Value.ToString()) Then pRealizadoDia27 = CDbl(rs.Fields("s27_P").Value)
              pXL.Worksheets(0).Cells("BC" & pLinAux).Value = rs.Fields("dia27_E").Value
              pXL.Worksheets(0).Cells("BC" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s27_E").Value.ToString()) Then rrDia27 = CDbl(rs.Fields("s27_E").Value)
            End If

            If rs.Fields("Descricao").Value = "Saldo Inicial" Then
              pXL.Worksheets(0).Cells("BD" & pLinAux).Value = rs.Fields("s28_P").Value
              pXL.Worksheets(0).Cells("BD" & pLinAux).Style.NumberFormat = "#,##0.00"
              pXL.Worksheets(0).Cells("BE" & pLinAux).Value = rs.Fields("s28_E").Value
              pXL.Worksheets(0).Cells("BE" & pLinAux).Style.NumberFormat = "#,##0.00"
            Else
              pXL.Worksheets(0).Cells("BD" & pLinAux).Value = rs.Fields("dia28_P").Value
              pXL.Worksheets(0).Cells("BD" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s28_P").Value.ToString()) Then pRealizadoDia28 = CDbl(rs.Fields("s28_P").Value)
              pXL.Worksheets(0).Cells("BE" & pLinAux).Value = rs.Fields("dia28_E").Value
              pXL.Worksheets(0).Cells("BE" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s28_E").Value.ToString()) Then rrDia28 = CDbl(rs.Fields("s28_E").Value)
            End If

            If rs.Fields("Descricao").Value = "Saldo Inicial" Then
              pXL.Worksheets(0).Cells("BF" & pLinAux).Value = rs.Fields("s29_P").Value
              pXL.Worksheets(0).Cells("BF" & pLinAux).Style.NumberFormat = "#,##0.00"
              pXL.Worksheets(0).Cells("BG" & pLinAux).Value = rs.Fields("s29_E").Value
              pXL.Worksheets(0).Cells("BG" & pLinAux).Style.NumberFormat = "#,##0.00"
            Else
              pXL.Worksheets(0).Cells("BF" & pLinAux).Value = rs.Fields("dia29_P").Value
              pXL.Worksheets(0).Cells("BF" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s29_P").Value.ToString()) Then pRealizadoDia29 = CDbl(rs.Fields("s29_P").Value)
              pXL.Worksheets(0).Cells("BG" & pLinAux).Value = rs.Fields("dia29_E").Value
              pXL.Worksheets(0).Cells("BG" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s29_E").Value.ToString()) Then rrDia29 = CDbl(rs.Fields("s29_E").Value)
            End If

            If rs.Fields("Descricao").Value = "Saldo Inicial" Then
              pXL.Worksheets(0).Cells("BH" & pLinAux).Value = rs.Fields("s30_P").Value
              pXL.Worksheets(0).Cells("BH" & pLinAux).Style.NumberFormat = "#,##0.00"
              pXL.Worksheets(0).Cells("BI" & pLinAux).Value = rs.Fields("s30_E").Value
              pXL.Worksheets(0).Cells("BI" & pLinAux).Style.NumberFormat = "#,##0.00"
            Else
              pXL.Worksheets(0).Cells("BH" & pLinAux).Value = rs.Fields("dia30_P").Value
              pXL.Worksheets(0).Cells("BH" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s30_P").Value.ToString()) Then pRealizadoDia30 = CDbl(rs.Fields("s30_P").Value)
              pXL.Worksheets(0).Cells("BI" & pLinAux).Value = rs.Fields("dia30_E").Value
              pXL.Worksheets(0).Cells("BI" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s30_E").Value.ToString()) Then rrDia30 = CDbl(rs.Fields("s30_E").Value)
            End If

            ' Day 31 uses BJ and BK, the last pair. Its fields are read for every row, whatever
            ' the month's length.
            If rs.Fields("Descricao").Value = "Saldo Inicial" Then
              pXL.Worksheets(0).Cells("BJ" & pLinAux).Value = rs.Fields("s31_P").Value
              pXL.Worksheets(0).Cells("BJ" & pLinAux).Style.NumberFormat = "#,##0.00"
              pXL.Worksheets(0).Cells("BK" & pLinAux).Value = rs.Fields("s31_E").Value
              pXL.Worksheets(0).Cells("BK" & pLinAux).Style.NumberFormat = "#,##0.00"
            Else
              pXL.Worksheets(0).Cells("BJ" & pLinAux).Value = rs.Fields("dia31_P").Value
              pXL.Worksheets(0).Cells("BJ" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s31_P").Value.ToString()) Then pRealizadoDia31 = CDbl(rs.Fields("s31_P").Value)
              pXL.Worksheets(0).Cells("BK" & pLinAux).Value = rs.Fields("dia31_E").Value
              pXL.Worksheets(0).Cells("BK" & pLinAux).Style.NumberFormat = "#,##0.00"
              If Not String.IsNullOrEmpty(rs.Fields("s31_E").Value.ToString()) Then rrDia31 = CDbl(rs.Fields("s31_E").Value)
            End If

            ' Moves to the next report row. The While test on rs.EOF stops adding sheet rows after
            ' the last one.
            rs.MoveNext()
          End While

          ' "Saldo Final" is added after the last report row. Each day shows the balance from the
          ' last entry row that set it.
          pLinAux += 1
          ' Example: a Saldo Inicial row plus ten entry rows fill rows 6 to 16, so Saldo Final
          ' lands on row 17.
          pXL.Worksheets(0).Cells("A" & pLinAux).Value = "Saldo Final"
          ' A balance is written whenever it is not zero, a negative one too. A day with no
          ' entries, or with a zero closing balance, leaves the cell empty, although the number
          ' format is still applied.
          If pRealizadoDia01 <> 0.00 Then pXL.Worksheets(0).Cells("B" & pLinAux).Value = pRealizadoDia01
          pXL.Worksheets(0).Cells("B" & pLinAux).Style.NumberFormat = "#,##0.00"
          ' rrDia01 goes to C, day 01's Real. column, next to the planned closing value in B.
          If rrDia01 <> 0.00 Then pXL.Worksheets(0).Cells("C" & pLinAux).Value = rrDia01
          pXL.Worksheets(0).Cells("C" & pLinAux).Style.NumberFormat = "#,##0.00"
          If pRealizadoDia02 <> 0.00 Then pXL.Worksheets(0).Cells("D" & pLinAux).Value = pRealizadoDia02
          pXL.Worksheets(0).Cells("D" & pLinAux).Style.NumberFormat = "#,##0.00"
          If rrDia02 <> 0.00 Then pXL.Worksheets(0).Cells("E" & pLinAux).Value = rrDia02
          pXL.Worksheets(0).Cells("E" & pLinAux).Style.NumberFormat = "#,##0.00"
          If pRealizadoDia03 <> 0.00 Then pXL.Worksheets(0).Cells("F" & pLinAux).Value = pRealizadoDia03
          pXL.Worksheets(0).Cells("F" & pLinAux).Style.NumberFormat = "#,##0.00"
          If rrDia03 <> 0.00 Then pXL.Worksheets(0).Cells("G" & pLinAux).Value = rrDia03
          pXL.Worksheets(0).Cells("G" & pLinAux).Style.NumberFormat = "#,##0.00"
          If pRealizadoDia04 <> 0.00 Then pXL.Worksheets(0).Cells("H" & pLinAux).Value = pRealizadoDia04
          pXL.Worksheets(0).Cells("H" & pLinAux).Style.NumberFormat = "#,##0.00"
          If rrDia04 <> 0.00 Then pXL.Worksheets(0).Cells("I" & pLinAux).Value = rrDia04
          pXL.Worksheets(0).Cells("I" & pLinAux).Style.NumberFormat = "#,##0.00"
          If pRealizadoDia05 <> 0.00 Then pXL.Worksheets(0).Cells("J" & pLinAux).Value = pRealizadoDia05
          pXL.Worksheets(0).Cells("J" & pLinAux).Style.NumberFormat = "#,##0.00"
          If rrDia05 <> 0.00 Then pXL.Worksheets(0).Cells("K" & pLinAux).Value = rrDia05
          pXL.Worksheets(0).Cells("K" & pLinAux).Style.NumberFormat = "#,##0.00"
          If pRealizadoDia06 <> 0.00 Then pXL.Worksheets(0).Cells("L" & pLinAux).Value = pRealizadoDia06
          pXL.Worksheets(0).Cells("L" & pLinAux).Style.NumberFormat = "#,##0.00"
          If rrDia06 <> 0.00 Then pXL.Worksheets(0).Cells("M" & pLinAux).Value = rrDia06
          pXL.Worksheets(0).Cells("M" & pLinAux).Style.NumberFormat = "#,##0.00"
          ' Day 07's planned closing value goes to N, the same column its header and the per-row
          ' day 07 values use.
          If pRealizadoDia07 <> 0.00 Then pXL.Worksheets(0).Cells("N" & pLinAux).Value = pRealizadoDia07
          pXL.Worksheets(0).Cells("N" & pLinAux).Style.NumberFormat = "#,##0.00"
          If rrDia07 <> 0.00 Then pXL.Worksheets(0).Cells("O" & pLinAux).Value = rrDia07
          pXL.Worksheets(0).Cells("O" & pLinAux).Style.NumberFormat = "#,##0.00"
          If pRealizadoDia08 <> 0.00 Then pXL.Worksheets(0).Cells("P" & pLinAux).Value = pRealizadoDia08
          pXL.Worksheets(0).Cells("P" & pLinAux).Style.NumberFormat = "#,##0.00"
          If rrDia08 <> 0.00 Then pXL.Worksheets(0).Cells("Q" & pLinAux).Value = rrDia08
          pXL.Worksheets(0).Cells("Q" & pLinAux).Style.NumberFormat = "#,##0.00"
          If pRealizadoDia09 <> 0.00 Then pXL.Worksheets(0).Cells("R" & pLinAux).Value = pRealizadoDia09
          pXL.Worksheets(0).Cells("R" & pLinAux).Style.NumberFormat = "#,##0.00"
          If rrDia09 <> 0.00 Then pXL.Worksheets(0).Cells("S" & pLinAux).Value = rrDia09
          pXL.Worksheets(0).Cells("S" & pLinAux).Style.NumberFormat = "#,##0.00"
          If pRealizadoDia10 <> 0.00 Then pXL.Worksheets(0).Cells("T" & pLinAux).Value = pRealizadoDia10
          pXL.Worksheets(0).Cells("T" & pLinAux).Style.NumberFormat = "#,##0.00"
          If rrDia10 <> 0.00 Then pXL.Worksheets(0).Cells("U" & pLinAux).Value = rrDia10
          pXL.Worksheets(0).Cells("U" & pLinAux).Style.NumberFormat = "#,##0.00"
          If pRealizadoDia11 <> 0.00 Then pXL.Worksheets(0).Cells("V" & pLinAux).Value = pRealizadoDia11
          pXL.Worksheets(0).Cells("V" & pLinAux).Style.NumberFormat = "#,##0.00"
          If rrDia11 <> 0.00 Then pXL.Worksheets(0).Cells("W" & pLinAux).Value = rrDia11
          pXL.Worksheets(0).Cells("W" & pLinAux).Style.NumberFormat = "#,##0.00"
          If pRealizadoDia12 <> 0.00 Then pXL.Worksheets(0).Cells("X" & pLinAux).Value = pRealizadoDia12
          pXL.Worksheets(0).Cells("X" & pLinAux).Style.NumberFormat = "#,##0.00"
          If rrDia12 <> 0.00 Then pXL.Worksheets(0).Cells("Y" & pLinAux).Value = rrDia12
          pXL.Worksheets(0).Cells("Y" & pLinAux).Style.NumberFormat = "#,##0.00"
          If pRealizadoDia13 <> 0.00 Then pXL.Worksheets(0).Cells("Z" & pLinAux).Value = pRealizadoDia13
          pXL.Worksheets(0).Cells("Z" & pLinAux).Style.NumberFormat = "#,##0.00"
          ' Day 13's realized closing value goes to AA, to the right of the planned value in Z.
          If rrDia13 <> 0.00 Then pXL.Worksheets(0).Cells("AA" & pLinAux).Value = rrDia13
          pXL.Worksheets(0).Cells("AA" & pLinAux).Style.NumberFormat = "#,##0.00"
          If pRealizadoDia14 <> 0.00 Then pXL.Worksheets(0).Cells("AB" & pLinAux).Value = pRealizadoDia14
          pXL.Worksheets(0).Cells("AB" & pLinAux).Style.NumberFormat = "#,##0.00"
          If rrDia14 <> 0.00 Then pXL.Worksheets(0).Cells("AC" & pLinAux).Value = rrDia14
          pXL.Worksheets(0).Cells("AC" & pLinAux).Style.NumberFormat = "#,##0.00"
          If pRealizadoDia15 <> 0.00 Then pXL.Worksheets(0).Cells("AD" & pLinAux).Value = pRealizadoDia15
          pXL.Worksheets(0).Cells("AD" & pLinAux).Style.NumberFormat = "#,##0.00"
          If rrDia15 <> 0.00 Then pXL.Worksheets(0).Cells("AE" & pLinAux).Value = rrDia15
          pXL.Worksheets(0).Cells("AE" & pLinAux).Style.NumberFormat = "#,##0.00"
          If pRealizadoDia16 <> 0.00 Then pXL.Worksheets(0).Cells("AF" & pLinAux).Value = pRealizadoDia16
          pXL.Worksheets(0).Cells("AF" & pLinAux).Style.NumberFormat = "#,##0.00"
          If rrDia16 <> 0.00 Then pXL.Worksheets(0).Cells("AG" & pLinAux).Value = rrDia16
          pXL.Worksheets(0).Cells("AG" & pLinAux).Style.NumberFormat = "#,##0.00"
          If pRealizadoDia17 <> 0.00 Then pXL.Worksheets(0).Cells("AH" & pLinAux).Value = pRealizadoDia17
          pXL.Worksheets(0).Cells("AH" & pLinAux).Style.NumberFormat = "#,##0.00"
          If rrDia17 <> 0.00 Then pXL.Worksheets(0).Cells("AI" & pLinAux).Value = rrDia17
          pXL.Worksheets(0).Cells("AI" & pLinAux).Style.NumberFormat = "#,##0.00"
          If pRealizadoDia18 <> 0.00 Then pXL.Worksheets(0).Cells("AJ" & pLinAux).Value = pRealizadoDia18
          pXL.Worksheets(0).Cells("AJ" & pLinAux).Style.NumberFormat = "#,##0.00"
          If rrDia18 <> 0.00 Then pXL.Worksheets(0).Cells("AK" & pLinAux).Value = rrDia18
          pXL.Worksheets(0).Cells("AK" & pLinAux).Style.NumberFormat = "#,##0.00"
          If pRealizadoDia19 <> 0.00 Then pXL.Worksheets(0).Cells("AL" & pLinAux).Value = pRealizadoDia19
          pXL.Worksheets(0).Cells("AL" & pLinAux).Style.NumberFormat = "#,##0.00"
          If rrDia19 <> 0.00 Then pXL.Worksheets(0).Cells("AM" & pLinAux).Value = rrDia19
          pXL.Worksheets(0).Cells("AM" & pLinAux).Style.NumberFormat = "#,##0.00"
          If pRealizadoDia20 <> 0.00 Then pXL.Worksheets(0).Cells("AN" & pLinAux).Value = pRealizadoDia20
          pXL.Worksheets(0).Cells("AN" & pLinAux).Style.NumberFormat = "#,##0.00"
          If rrDia20 <> 0.00 Then pXL.Worksheets(0).Cells("AO" & pLinAux).Value = rrDia20
          pXL.Worksheets(0).Cells("AO" & pLinAux).Style.NumberFormat = "#,##0.00"
          ' Day 21's planned closing value goes to AP, the 42nd column.
          If pRealizadoDia21 <> 0.00 Then pXL.Worksheets(0).Cells("AP" & pLinAux).Value = pRealizadoDia21
          pXL.Worksheets(0).Cells("AP" & pLinAux).Style.NumberFormat = "#,##0.00"
          If rrDia21 <> 0.00 Then pXL.Worksheets(0).Cells("AQ" & pLinAux).Value = rrDia21
          pXL.Worksheets(0).Cells("AQ" & pLinAux).Style.NumberFormat = "#,##0.00"
          If pRealizadoDia22 <> 0.00 Then pXL.Worksheets(0).Cells("AR" & pLinAux).Value = pRealizadoDia22
          pXL.Worksheets(0).Cells("AR" & pLinAux).Style.NumberFormat = "#,##0.00"
          If rrDia22 <> 0.00 Then pXL.Worksheets(0).Cells("AS" & pLinAux).Value = rrDia22
          pXL.Worksheets(0).Cells("AS" & pLinAux).Style.NumberFormat = "#,##0.00"
          If pRealizadoDia23 <> 0.00 Then pXL.Worksheets(0).Cells("AT" & pLinAux).Value = pRealizadoDia23
          pXL.Worksheets(0).Cells("AT" & pLinAux).Style.NumberFormat = "#,##0.00"
          If rrDia23 <> 0.00 Then pXL.Worksheets(0).Cells("AU" & pLinAux).Value = rrDia23
          pXL.Worksheets(0).Cells("AU" & pLinAux).Style.NumberFormat = "#,##0.00"
          If pRealizadoDia24 <> 0.00 Then pXL.Worksheets(0).Cells("AV" & pLinAux).Value = pRealizadoDia24
          pXL.Worksheets(0).Cells("AV" & pLinAux).Style.NumberFormat = "#,##0.00"
          If rrDia24 <> 0.00 Then pXL.Worksheets(0).Cells("AW" & pLinAux).Value = rrDia24
          pXL.Worksheets(0).Cells("AW" & pLinAux).Style.NumberFormat = "#,##0.00"
          If pRealizadoDia25 <> 0.00 Then pXL.Worksheets(0).Cells("AX" & pLinAux).Value = pRealizadoDia25
          pXL.Worksheets(0).Cells("AX" & pLinAux).Style.NumberFormat = "#,##0.00"
          If rrDia25 <> 0.00 Then pXL.Worksheets(0).Cells("AY" & pLinAux).Value = rrDia25
          pXL.Worksheets(0).Cells("AY" & pLinAux).Style.NumberFormat = "#,##0.00"
          If pRealizadoDia26 <> 0.00 Then pXL.Worksheets(0).Cells("AZ" & pLinAux).Value = pRealizadoDia26
          pXL.Worksheets(0).Cells("AZ" & pLinAux).Style.NumberFormat = "#,##0.00"
          If rrDia26 <> 0.00 Then pXL.Worksheets(0).Cells("BA" & pLinAux).Value = rrDia26
          pXL.Worksheets(0).Cells("BA" & pLinAux).Style.NumberFormat = "#,##0.00"
          If pRealizadoDia27 <> 0.00 Then pXL.Worksheets(0).Cells("BB" & pLinAux).Value = pRealizadoDia27
          pXL.Worksheets(0).Cells("BB" & pLinAux).Style.NumberFormat = "#,##0.00"
          If rrDia27 <> 0.00 Then pXL.Worksheets(0).Cells("BC" & pLinAux).Value = rrDia27
          pXL.Worksheets(0).Cells("BC" & pLinAux).Style.NumberFormat = "#,##0.00"
          If pRealizadoDia28 <> 0.00 Then pXL.Worksheets(0).Cells("BD" & pLinAux).Value = pRealizadoDia28
          pXL.Worksheets(0).Cells("BD" & pLinAux).Style.NumberFormat = "#,##0.00"
          If rrDia28 <> 0.00 Then pXL.Worksheets(0).Cells("BE" & pLinAux).Value = rrDia28
          pXL.Worksheets(0).Cells("BE" & pLinAux).Style.NumberFormat = "#,##0.00"
          If pRealizadoDia29 <> 0.00 Then pXL.Worksheets(0).Cells("BF" & pLinAux).Value = pRealizadoDia29
          pXL.Worksheets(0).Cells("BF" & pLinAux).Style.NumberFormat = "#,##0.00"
          If rrDia29 <> 0.00 Then pXL.Worksheets(0).Cells("BG" & pLinAux).Value = rrDia29
          pXL.Worksheets(0).Cells("BG" & pLinAux).Style.NumberFormat = "#,##0.00"
          If pRealizadoDia30 <> 0.00 Then pXL.Worksheets(0).Cells("BH" & pLinAux).Value = pRealizadoDia30
          pXL.Worksheets(0).Cells("BH" & pLinAux).Style.NumberFormat = "#,##0.00"
          If rrDia30 <> 0.00 Then pXL.Worksheets(0).Cells("BI" & pLinAux).Value = rrDia30
          pXL.Worksheets(0).Cells("BI" & pLinAux).Style.NumberFormat = "#,##0.00"
          If pRealizadoDia31 <> 0.00 Then pXL.Worksheets(0).Cells("BJ" & pLinAux).Value = pRealizadoDia31
          pXL.Worksheets(0).Cells("BJ" & pLinAux).Style.NumberFormat = "#,##0.00"
          ' Day 31's realized closing value fills BK, the last column of the table.
          If rrDia31 <> 0.00 Then pXL.Worksheets(0).Cells("BK" & pLinAux).Value = rrDia31
          pXL.Worksheets(0).Cells("BK" & pLinAux).Style.NumberFormat = "#,##0.00"

          pLinAux += 2

          ' A failed save is reported with the file path. No other cleanup happens, and the report
          ' rows stay in the table.
          Try
            ' SaveXlsx writes the workbook to the full path built before the sheet was filled,
            ' whose name already ends in .xlsx.
            pXL.SaveXlsx(sArquivo)
            ' The success message shows the full path, including the generated file name with its
            ' time stamp.
            MsgBox("Arquivo " & sArquivo & " exportado com sucesso.", vbInformation + vbOKOnly, "Exportado")
          Catch ex As Exception
            MsgBox("Erro ao exportar o arquivo " & sArquivo & ".", vbExclamation + vbOKOnly, "Atenção")
          End Try
        End If
      End If
      ' Closes the read-back recordset on both the saved path and the empty path; the Exit Sub
      ' branches above closed their own.
      rs.Close()

      ' Closes the wait form on every path that reaches the end of the method. That includes a
      ' read-back with no rows, in which case no file is written and no message is shown.
      aguarde.Close()
    End If
  End Sub

End Class
