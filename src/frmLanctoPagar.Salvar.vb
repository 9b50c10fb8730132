' Saves an accounts-payable entry from this form into MySQL through classMySQL. Salvar runs a
' chain of checks: required fields, status, the cost and due-date grids, the open month, duplicate
' numbers, matching totals and the bloquear table. It then calls SalvarLancamento under On Error
' Resume Next. SalvarLancamento opens a transaction and inserts or updates the pagar row chosen by
' txtCodigo. It then rewrites the child rows keyed on txtCodigoPrincipal and commits. Salvar rolls
' back when Err is set. SalvarLancamento_tributos builds a separate tax payable with its own
' pagar, pagarvalor, Vencimentos, pagarcentrocusto and lacto_tributos rows.
Imports System.Windows.Forms
Imports System.Security.Permissions
Imports System.ComponentModel
Imports ADODB
Imports Modulos
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frmLanctoPagar
    Inherits System.Windows.Forms.Form

#Region "Formulario"

    ''' <summary>
    ''' Disposing on FormClosed means a closed instance cannot be shown again, so each opening needs
    ''' a new frmLanctoPagar.
    ''' </summary>
    Private Sub frmLanctoPagar_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dispose()
    End Sub

    Private Sub frmLanctoPagar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The combo text matters later: only its first three characters are stored as
        ' TipoDocumento in pagar and as Tipo in Vencimentos.
        Call modLocal.CarregarTipoDocto(cbTipoDocumento)

        ' The query-only profile can open and read entries, but both buttons that write to the
        ' database are turned off.
        If classPrincipal.usuario.perfil_menus = IdConsulta Then
            Me.BttSalvar.Enabled = False
            Me.BttExcluir.Enabled = False

        End If

    End Sub

    Private Sub LimparCampos()

        Call classPrincipal.LimparForm(Me)

        ' Save and delete stay off for the query-only profile, as Load left them.
        BttExcluir.Enabled = classPrincipal.usuario.perfil_menus <> IdConsulta
        BttSalvar.Enabled = classPrincipal.usuario.perfil_menus <> IdConsulta

        ' cfop is cleared to empty and saved as empty text, unlike the tax boxes below, which must
        ' hold a number for CDbl.
        Me.txtcfop.Text = ""
        ' The tax boxes get back their zero value, which the next Salvar converts.
        Me.txticms.Text = "0,00"
        Me.txtdescicms.Text = "0,00"
        Me.txtDifAliq.Text = "0,00"
        Me.txtValorDif.Text = "0,00"
        cbTipoDocumento.Focus()

    End Sub

#End Region

    ''' <summary>
    ''' Backslashes are doubled and single quotes doubled so a value cannot end the quoted SQL
    ''' literal early; O'Brien\x becomes O''Brien\\x. Nothing yields an empty string. It is applied
    ''' only to text placed inside quotes, not to numbers built by SetDoubleMySql.
    ''' </summary>
    Private Shared Function EscaparSQL(ByVal valor As String) As String
        If valor Is Nothing Then Return ""
        Return valor.Replace("\", "\\").Replace("'", "''")
    End Function

    '----------------------------------------------------------------------------------------------------------------------------------
    Public Function ValidarDoc(ByVal pNumeroDocumento As String) As Boolean

        Dim sSQL As String = ""
        Dim rst As New Recordset

        sSQL = "SELECT `numerodocumento` "
        sSQL = sSQL + "FROM `pagar` "
        sSQL = sSQL + "WHERE `numerodocumento` = '" + EscaparSQL(pNumeroDocumento) + "' "

        If classMySQL.Consultar(sSQL, rst, False) Then
            If rst.RecordCount > 0 Then
                rst.Close()
                Return False
            Else
                rst.Close()
                Return True
            End If
        Else
            Return False
        End If

    End Function

    Private Sub Salvar()

        Dim msg_tst As String

        Dim sSQL As String

        ' TestarCampos gets the ten controls that must be filled; a non-empty message returned
        ' means one is missing, and nothing is saved.
        Dim controles(9) As Control

        Dim CustoAprovado As String = "" : Dim VencAprovado As String = "" : Dim strVlrBrutoCusto As Double = 0 : Dim strVlrBrutoCC As Double = 0
        controles(0) = lvItem
        controles(1) = lvItemVenc
        controles(2) = lvItemVenc
        controles(3) = txtNumeroDocumento
        controles(4) = dtpDataLancamento
        controles(5) = dtpDataEmissao
        controles(6) = txtCodigoFornecedor
        controles(7) = txtDescricaoHistorico
        controles(8) = txtValorTotCusto
        controles(9) = txtValorTotVenc

        msg_tst = classPrincipal.TestarCampos(controles)

        If msg_tst.Length > 0 Then
            MsgBox(msg_tst, MsgBoxStyle.Exclamation, "Informação requerida")
            Exit Sub
        End If

        ' From here a runtime error does not stop the method: execution moves to the next
        ' statement and Err keeps the error, which the block at the end reports.
        On Error Resume Next
        ' A non-empty status label marks an entry whose payment is already finalized, so it may
        ' not be changed.
        If Me.LblStatus.Text <> "" Then
            MsgBox("Lançamento já finalizado, verifique o pagamento!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' A cost line whose first column converts to 1 is the document-value line. If the cost
        ' grid has rows but none of them is that line, the save stops. An empty grid skips this
        ' check.
        If lvItem.Items.Count > 0 Then
            For i As Integer = 0 To lvItem.Items.Count - 1
                If lvItem.Items(i).SubItems(0).Text = 1 Then CustoAprovado = "S"
            Next
            If CustoAprovado = "" Then
                MsgBox("Valor do documento não encontrado, verifique a aba custo!", MsgBoxStyle.Information)
                txtCodCusto.Focus()
                Exit Sub
            End If
        End If

        ' Applies only to an entry already saved (txtCodigoPrincipal filled). The loop keeps the
        ' first non-empty fifth column of the due-date grid, and any such value means a due date
        ' was approved.
        If lvItemVenc.Items.Count > 0 And txtCodigoPrincipal.Text <> "" Then
            For i As Integer = 0 To lvItemVenc.Items.Count - 1
                If VencAprovado = "" Then VencAprovado = lvItemVenc.Items(i).SubItems(4).Text
            Next
            If VencAprovado <> "" Then
                MsgBox("Vencimento já Aprovado, verifique!", MsgBoxStyle.Information)
                Exit Sub
            End If
        End If

        ' Takes four characters from position 7 and two from position 4 of the date's text. For
        ' text in dd/MM/yyyy form, this yields yyyyMM as a number. A month earlier than
        ' intAnoMesAberto counts as a closed lot.
        If intAnoMesAberto > CDbl(Mid(dtpDataLancamento.Value, 7, 4) & Mid(dtpDataLancamento.Value, 4, 2)) Then
            MsgBox("O lote está fechado!", MsgBoxStyle.Exclamation)
            dtpDataLancamento.Focus()

            Exit Sub
        End If

        ' The duplicate-number check runs only for a new entry; an existing one keeps its own
        ' number.
        If Me.txtNumeroDocumento.Text <> "" And Me.txtCodigoPrincipal.Text = "" Then
            If Not Me.ValidarDoc(Me.txtNumeroDocumento.Text) Then
                MsgBox("Numero do documento já existe, verifique!", MsgBoxStyle.Exclamation)
                Me.txtNumeroDocumento.Focus()
                Exit Sub
            End If
        End If

        ' The totals are compared as text, not as numbers, so "100,00" and "100,0" count as
        ' different.
        If Me.txtValorTotCusto.Text <> txtValorTotVenc.Text Then
            MsgBox("Valor do custo diferente do valor do vencimento, Verifique!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' The gross cost is the third column of the document-value line; if several lines have 1
        ' in the first column, the last one wins.
        For i As Integer = 0 To lvItem.Items.Count - 1
            If lvItem.Items(i).SubItems(0).Text = 1 Then strVlrBrutoCusto = classPrincipal.SetDoubleMySql(lvItem.Items(i).SubItems(2).Text)
        Next

        ' The cost-center amounts in the fourth column are summed, e.g. 60 + 40 = 100, to be
        ' matched against the gross cost.
        For i As Integer = 0 To lvItemCentroCusto.Items.Count - 1
            strVlrBrutoCC += classPrincipal.SetDoubleMySql(lvItemCentroCusto.Items(i).SubItems(3).Text)
        Next

        ' The gross-cost check applies only when a cost-center total is shown and is not zero.
        If txtValorTotCentroCusto.Text <> "0,00" And txtValorTotCentroCusto.Text <> "" Then
            If strVlrBrutoCusto <> strVlrBrutoCC Then
                MsgBox("Diferença entre valor bruto do custo e valor bruto de centro de custo, Verifique!", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        End If

        Dim rs_teste As New Recordset

        ' The day must have a row in bloquear: no row means the period is closed, and bloqueado =
        ' "S" means it is blocked. If the query itself fails, its error has been shown and nothing
        ' is saved.
        sSQL = "select * from bloquear "
        ' Day, month and year are matched as three separate numeric columns of bloquear.
        sSQL = sSQL + " where Dia = " & dtpDataLancamento.Value.Day
        sSQL = sSQL + " and Mes = " & dtpDataLancamento.Value.Month
        sSQL = sSQL + " and Ano = " & dtpDataLancamento.Value.Year

        If classMySQL.Consultar(sSQL, rs_teste, True) Then
            If rs_teste.RecordCount > 0 Then
                If Trim(rs_teste.Fields("bloqueado").Value.ToString) = "S" Then
                    MsgBox("Esse período está bloqueado.", MsgBoxStyle.Exclamation, "Atenção")
                    rs_teste.Close()
                    Exit Sub
                End If
            Else
                MsgBox("Esse período está fechado.", MsgBoxStyle.Exclamation, "Atenção")
                rs_teste.Close()
                Exit Sub
            End If
        Else
            Exit Sub
        End If

        rs_teste.Close()
        ' An error raised by a check above is reported below, and nothing is saved.
        If Err.Number = 0 Then Call SalvarLancamento()

        ' Any error raised since On Error Resume Next, in the checks or the save, is reported here
        ' as a failure, and what the save wrote after its START TRANSACTION is undone.
        If Err.Number Then
            msg_tst = "Não foi possível completar: " & "Mensagem N°" & ": " & Err.Number & " (" & Err.Description & ")"
            MsgBox(msg_tst, MsgBoxStyle.Critical, "Erro")
            classMySQL.Executar("ROLLBACK", True, True, 0)
        Else
            MsgBox("Dados salvos com sucesso.", MsgBoxStyle.Information, "Salvo.")
        End If

    End Sub

    ''' <summary>
    ''' Creates a separate payable for the tax named StrTributo, using the first tipo_custo row for
    ''' that tax to get supplier, history text, cost center and tax id. Its pagar row uses type 52
    ''' and the tax name as document number. A due date one month after emission is written to
    ''' Vencimentos and lacto_tributos. The whole value goes to one cost center. If the lookup query
    ''' fails, nothing is written.
    ''' </summary>
    Private Sub SalvarLancamento_tributos(ByVal StrTributo As String, ByVal DubValor As Double)

        Dim sSQL As String = ""
        Dim rst As New Recordset

        Dim strId_lcto As Double = 0
        Dim strDia As Double = 0
        Dim strMesVenc As Double = 0
        Dim strAnoVenc As Double = 0
        Dim StrVenc As String = ""

        sSQL = "select * from `tipo_custo` where tributo='" & EscaparSQL(StrTributo) & "'"

        If classMySQL.Consultar(sSQL, rst, True) Then

            sSQL = "INSERT INTO pagar (NumeroDocumento, TipoDocumento, DataLancamento, Fornecedor, Descricao, IdDesp, DataEmissao, "
            sSQL += " Tipo, ValorDocumento, IdUsuario, DataInclusao) VALUES "
            sSQL += "('" & EscaparSQL(StrTributo) & "',52 , '" & Format(dtpDataLancamento.Value, "yyyy-MM-dd HH:mm:ss") & "', "
            sSQL += "'" & EscaparSQL(rst.Fields("id_fornecedor").Value.ToString) & "', '" & EscaparSQL(rst.Fields("historico_padrao").Value.ToString) & " " & EscaparSQL(txtNumeroDocumento.Text) & "', 0, '" & Format(dtpDataEmissao.Value, "yyyy-MM-dd HH:mm:ss") & "', "
            sSQL += "1," & "'" & classPrincipal.SetDoubleMySql(DubValor) & "',"
            sSQL += CStr(classPrincipal.usuario.id) & ", NOW())"

            classMySQL.Executar(sSQL, True, True, 0)
            ' The new id is formatted "00000" but stored in a Double, so leading zeros drop:
            ' "00042" becomes 42 in the later inserts.
            strId_lcto = Format(classPrincipal.GetLastInsertID("pagar"), "00000")

            sSQL = " INSERT INTO pagarvalor (IdChave, Custo, Sinal, IdLancamento, Valor, IdUsuario, DataInclusao) VALUES  "
            sSQL += "(1 ,'VALOR DO DOCUMENTO', '+'," & strId_lcto & ", "
            sSQL += "'" & classPrincipal.SetDoubleMySql(DubValor) & "', " & CStr(classPrincipal.usuario.id) & ", NOW()) "

            classMySQL.Executar(sSQL, True, True, 0)

            ' AddMonths(1) keeps the day where it can and otherwise uses the last day of the next
            ' month, so a 31st before a 30-day month gives the 30th.
            strDia = Format(dtpDataEmissao.Value.AddMonths(1), "dd")
            strMesVenc = Format(dtpDataEmissao.Value.AddMonths(1), "MM")
            strAnoVenc = Format(dtpDataEmissao.Value.AddMonths(1), "yyyy")
            ' Month and day are padded back to two digits, so year, 3 and 5 give year-03-05.
            StrVenc = strAnoVenc & "-" & Format(strMesVenc, "00") & "-" & Format(strDia, "00")

            sSQL = "INSERT INTO Vencimentos (IdLancamentos, DataVencimento, Documento, ValorDocumento, Tipo, "
            sSQL += "ValorTotal, ValorPagar, IdUsuario, DataInclusao) VALUES "
            sSQL += "('" & strId_lcto & "', '" & StrVenc & "', '" & EscaparSQL(StrTributo) & "', "
            sSQL += "'" & classPrincipal.SetDoubleMySql(DubValor) & "', 52 , " & "'" & classPrincipal.SetDoubleMySql(DubValor) & "', '" & classPrincipal.SetDoubleMySql(DubValor) & "', " & CStr(classPrincipal.usuario.id) & ", NOW())"

            classMySQL.Executar(sSQL, True, True, 0)

            sSQL = " INSERT INTO pagarcentrocusto (IdCentroCusto, Codigo, Descricao, IdLancamento, ValorCentroCusto, IdUsuario, DataInclusao) VALUES  "
            ' id_centrocusto is placed unquoted, as a number, while code and description are
            ' quoted text.
            sSQL += "(" & rst.Fields("id_centrocusto").Value & ", "
            sSQL += "'" & EscaparSQL(rst.Fields("cod_centrocusto").Value.ToString) & "',"
            sSQL += "'" & EscaparSQL(rst.Fields("desc_centrocusto").Value.ToString) & "'," & strId_lcto & ", " & classPrincipal.SetDoubleMySql(DubValor) & ", "
            sSQL += CStr(classPrincipal.usuario.id) & ", NOW()) "

            classMySQL.Executar(sSQL, True, True, 0)

            sSQL = "INSERT INTO lacto_tributos (id, idlanc_nf, idfornecedor, NotaFiscal, competencia, idtributo, tributo, " _
                    & " Datavencimento, ValorPrincipal, ValorTotal, pago, "

            sSQL += " IdUsuario, DataInclusao) VALUES "

            ' idlanc_nf links the tax payable to the entry on screen by txtCodigoPrincipal, while
            ' id reuses the new pagar id.
            sSQL += "(" & strId_lcto & ", '" & EscaparSQL(txtCodigoPrincipal.Text) & "', "
            sSQL += rst.Fields("id_fornecedor").Value & ", "
            ' Competence is the year and month of the entry date, in yyyy-MM form.
            sSQL += "'" & EscaparSQL(txtNumeroDocumento.Text) & "', '" & Format(dtpDataLancamento.Value, "yyyy-MM") & "', "
            sSQL += rst.Fields("id").Value & ", '" & EscaparSQL(StrTributo) & "', '" & StrVenc & "', "
            sSQL += "'" & classPrincipal.SetDoubleMySql(DubValor) & "','" & classPrincipal.SetDoubleMySql(DubValor) & "', 'N',"
            sSQL += CStr(classPrincipal.usuario.id) & ", NOW())"

            classMySQL.Executar(sSQL, True, True, 0)

            rst.Close()

        End If

    End Sub

    ''' <summary>
    ''' All writes for the entry run between START TRANSACTION and COMMIT. An error raised in this
    ''' method returns control to Salvar's handler, which resumes after the call, so COMMIT is
    ''' reached only when no error was raised here.
    ''' </summary>
    Private Sub SalvarLancamento()

        Dim sSQL As String = ""

        Dim rst As New Recordset

        classMySQL.Executar("START TRANSACTION", True, True, 0)

        ' txtCodigo decides insert or update; when it is empty or matches no row, a new pagar row
        ' is inserted.
        sSQL = "SELECT * FROM `pagar` Where IdLancamento = '" & EscaparSQL(Trim(txtCodigo.Text)) & "'"

        If classMySQL.Consultar(sSQL, rst, True) Then
            If rst.RecordCount <= 0 Then
                sSQL = "INSERT INTO pagar (NumeroDocumento, TipoDocumento, DataLancamento, Fornecedor, Descricao, IdDesp, DataEmissao, "
                sSQL += " Tipo, Contrato, Complemento, ValorDocumento, serie, chave, cfop, icms, descicms, difaliquota, valordif, IdUsuario, DataInclusao) VALUES "
                ' Dates are written as yyyy-MM-dd HH:mm:ss, the literal form MySQL accepts for
                ' DATETIME columns, whatever the screen format.
                sSQL += "('" & EscaparSQL(Trim(txtNumeroDocumento.Text)) & "', '" & EscaparSQL(Mid(cbTipoDocumento.Text, 1, 3)) & "', '" & Format(dtpDataLancamento.Value, "yyyy-MM-dd HH:mm:ss") & "', "
                sSQL += "'" & EscaparSQL(Trim(txtCodigoFornecedor.Text)) & "', '" & EscaparSQL(txtDescricaoHistorico.Text) & "', 0, '" & Format(dtpDataEmissao.Value, "yyyy-MM-dd HH:mm:ss") & "', "
                ' The totals and tax boxes are read with CDbl, which uses the current culture. A
                ' box that does not hold a number raises an error here, and that error rolls the
                ' save back.
                sSQL += " 1, '" & EscaparSQL(Trim(txtNumeroContrato.Text)) & "', '" & EscaparSQL(Trim(txtComplementoHistorico.Text)) & "', " & "'" & classPrincipal.SetDoubleMySql(CDbl(txtValorTotCusto.Text)) & "',"
                sSQL += "'" & EscaparSQL(Trim(txtserie.Text)) & "', '" & EscaparSQL(Trim(txtchave.Text)) & "', '" & EscaparSQL(Trim(txtcfop.Text)) & "', "
                sSQL += "'" & classPrincipal.SetDoubleMySql(CDbl(txticms.Text)) & "', '" & classPrincipal.SetDoubleMySql(CDbl(txtdescicms.Text)) & "', "
                sSQL += "'" & classPrincipal.SetDoubleMySql(CDbl(txtDifAliq.Text)) & "', '" & classPrincipal.SetDoubleMySql(CDbl(txtValorDif.Text)) & "',"
                sSQL += CStr(classPrincipal.usuario.id) & ", NOW())"

                classMySQL.Executar(sSQL, True, True, 0)

                ' The child tables are keyed on txtCodigoPrincipal, so it must be filled with the
                ' new five-digit id before the saves below run; txtCodigo shows it, so a second
                ' Salvar updates this entry.
                If txtCodigoPrincipal.Text.Length = 0 Then txtCodigoPrincipal.Text = Format(classPrincipal.GetLastInsertID("pagar"), "00000")
                txtCodigo.Text = txtCodigoPrincipal.Text

                ' The "I" or "U" flag tells SalvarCusto whether the parent row was just inserted
                ' or updated.
                If lvItem.Items.Count > 0 Then SalvarCusto("I")
                If lvItemVenc.Items.Count > 0 Then SalvarVencimento()

                If lvItemCentroCusto.Items.Count > 0 Then
                    SalvarCentroCusto()
                    ' Accounting entries are written only when the checkbox is ticked, on insert
                    ' and on update alike.
                    If chkContabilAuto.Checked Then SalvarContabil_CC()
                End If

            Else

                ' On update, txtCodigoPrincipal is not set again, so the child saves below use
                ' whatever key the form already holds.
                sSQL = "UPDATE pagar "
                sSQL += " SET NumeroDocumento = '" & EscaparSQL(Trim(txtNumeroDocumento.Text)) & "', "
                sSQL += "     TipoDocumento = '" & EscaparSQL(Mid(cbTipoDocumento.Text, 1, 3)) & "', "
                sSQL += "     DataLancamento = '" & Format(dtpDataLancamento.Value, "yyyy-MM-dd HH:mm:ss") & "', "
                sSQL += "     Fornecedor = '" & EscaparSQL(Trim(txtCodigoFornecedor.Text)) & "', "
                sSQL += "     Descricao = '" & EscaparSQL(txtDescricaoHistorico.Text) & "', "
                sSQL += "     IdDesp = 0, "
                sSQL += "     DataEmissao = '" & Format(dtpDataEmissao.Value, "yyyy-MM-dd HH:mm:ss") & "', "
                sSQL += "     Tipo = 1, "
                sSQL += "     Contrato = '" & EscaparSQL(Trim(txtNumeroContrato.Text)) & "', "
                sSQL += "     Complemento = '" & EscaparSQL(Trim(txtComplementoHistorico.Text)) & "', "
                sSQL += "     ValorDocumento = '" & classPrincipal.SetDoubleMySql(CDbl(txtValorTotCusto.Text)) & "',"
                sSQL += "     serie = '" & EscaparSQL(Trim(txtserie.Text)) & "',"
                sSQL += "     chave = '" & EscaparSQL(Trim(txtchave.Text)) & "',"
                sSQL += "     cfop = '" & EscaparSQL(Trim(txtcfop.Text)) & "',"
                sSQL += "     icms = '" & classPrincipal.SetDoubleMySql(CDbl(txticms.Text)) & "',"
                sSQL += "     descicms = '" & classPrincipal.SetDoubleMySql(CDbl(txtdescicms.Text)) & "',"
                sSQL += "     difaliquota = '" & classPrincipal.SetDoubleMySql(CDbl(txtDifAliq.Text)) & "',"
                sSQL += "     valordif = '" & classPrincipal.SetDoubleMySql(CDbl(txtValorDif.Text)) & "'"
                sSQL += " Where IdLancamento = '" & EscaparSQL(Trim(txtCodigo.Text)) & "'"

                classMySQL.Executar(sSQL, True, True, 0)

                ' The child tables are rebuilt the same way as on insert; only SalvarCusto is told
                ' that this is an update.
                If lvItem.Items.Count > 0 Then SalvarCusto("U")
                If lvItemVenc.Items.Count > 0 Then SalvarVencimento()

                If lvItemCentroCusto.Items.Count > 0 Then
                    SalvarCentroCusto()
                    If chkContabilAuto.Checked Then SalvarContabil_CC()
                End If

            End If

        End If

        rst.Close()

        classMySQL.Executar("COMMIT", True, True, 0)

    End Sub

    ''' <summary>
    ''' Every due-date row of the entry is deleted and then inserted again, one per grid row, so the
    ''' table always mirrors the grid. Each row gets the whole txtValorTotVenc as ValorDocumento and
    ''' ValorTotal, and its own third column as ValorPagar. For example, rows of 60 and 40 with
    ''' total 100 become 100/100/60 and 100/100/40.
    ''' </summary>
    Private Sub SalvarVencimento()

        Dim sSQL As String = ""

        sSQL = " DELETE FROM Vencimentos "
        sSQL += " WHERE IdLancamentos = '" & EscaparSQL(Trim(Me.txtCodigoPrincipal.Text)) & "'"

        classMySQL.Executar(sSQL, True, True, 0)

        For I As Integer = 0 To Me.lvItemVenc.Items.Count - 1

            sSQL = "INSERT INTO Vencimentos (IdLancamentos, DataVencimento, Documento, ValorDocumento, Tipo, "
            sSQL += "ValorTotal, ValorPagar, IdUsuario, DataInclusao) VALUES "
            ' The first grid column must be text that CDate can read as a date; otherwise an error
            ' is raised and the save is rolled back.
            sSQL += "('" & EscaparSQL(Trim(txtCodigoPrincipal.Text)) & "', '" & Format(CDate(lvItemVenc.Items(I).SubItems(0).Text), "yyyy-MM-dd HH:mm:ss") & "', '" & EscaparSQL(Trim(lvItemVenc.Items(I).SubItems(1).Text)) & "', "
            sSQL += "'" & classPrincipal.SetDoubleMySql(CDbl(txtValorTotVenc.Text)) & "', '" & EscaparSQL(Mid(cbTipoDocumento.Text, 1, 3)) & "', "
            sSQL += "'" & classPrincipal.SetDoubleMySql(CDbl(txtValorTotVenc.Text)) & "', '" & classPrincipal.SetDoubleMySql(CDbl(Trim(lvItemVenc.Items(I).SubItems(2).Text))) & "', "
            sSQL += CStr(classPrincipal.usuario.id) & ", NOW())"

            classMySQL.Executar(sSQL, True, True, 0)

        Next

    End Sub

    ''' <summary>
    ''' Delete-then-insert again, so removed grid lines disappear from pagarcentrocusto. Unlike
    ''' SalvarVencimento, this method exits first when there is no key, so it never deletes or
    ''' inserts with an empty IdLancamento.
    ''' </summary>
    Private Sub SalvarCentroCusto()

        If Trim(txtCodigoPrincipal.Text) = "" Then Exit Sub

        Dim sSQL As String = ""

        sSQL = " DELETE FROM pagarcentrocusto "
        sSQL += " WHERE IdLancamento = '" & EscaparSQL(Trim(txtCodigoPrincipal.Text)) & "'"

        classMySQL.Executar(sSQL, True, True, 0)

        For i As Integer = 0 To Me.lvItemCentroCusto.Items.Count - 1

            sSQL = " INSERT INTO pagarcentrocusto (IdCentroCusto, Codigo, Descricao, IdLancamento, ValorCentroCusto, IdUsuario, DataInclusao) VALUES  "
            sSQL += "('" & EscaparSQL(lvItemCentroCusto.Items(i).SubItems(0).Text) & "', "
            sSQL += "'" & EscaparSQL(lvItemCentroCusto.Items(i).SubItems(1).Text) & "',"
            ' The amount is converted with CDbl and passed through SetDoubleMySql, and the text
            ' columns are quoted and escaped.
            sSQL += "'" & EscaparSQL(lvItemCentroCusto.Items(i).SubItems(2).Text) & "','" & EscaparSQL(txtCodigoPrincipal.Text) & "', " & classPrincipal.SetDoubleMySql(CDbl(lvItemCentroCusto.Items(i).SubItems(3).Text)) & ", "
            sSQL += CStr(classPrincipal.usuario.id) & ", NOW()) "

            classMySQL.Executar(sSQL, True, True, 0)

        Next

    End Sub


End Class
