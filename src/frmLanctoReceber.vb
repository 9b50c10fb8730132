' Handles a receivables entry form. On load it fills the document-type list and, for the
' IdConsulta profile, turns off saving and deleting. Salvar runs its checks in order: required
' fields, finalized status, cost rows, open month, duplicate document number, matching totals and
' the day's lock row. It stops at the first failure with a message, and only after all of them
' calls SalvarLancamento. LocalizarFavorecido fills the payee fields from the supplier table, and
' ValidarDoc backs the duplicate-number check, both through classMySQL with ADODB recordsets.
Imports FluxodeCaixa.NET.modLocal
Imports ADODB
Imports Modulos

Partial Public Class frmLanctoReceber
    Inherits System.Windows.Forms.Form

    Private Sub frmLanctoReceber_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Dispose()
    End Sub

    Private Sub frmLanctoReceber_Load(sender As Object, e As EventArgs) Handles Me.Load
        CarregarTipoDocto(cbTipoDocumento)
        If classPrincipal.usuario.perfil_menus = IdConsulta Then
            BttSalvar.Enabled = False
            BttExcluir.Enabled = False
        End If
    End Sub
    Private Sub LimparCampos()
        classPrincipal.LimparForm(Me)
        ' The buttons are enabled again here because Load may have disabled them. They stay off
        ' for the IdConsulta profile.
        BttExcluir.Enabled = classPrincipal.usuario.perfil_menus <> IdConsulta
        BttSalvar.Enabled = classPrincipal.usuario.perfil_menus <> IdConsulta
        cbTipoDocumento.Focus()
    End Sub

    Private Sub Salvar()
        Dim strSQL As String
        Dim strMsgErro As String
        strSQL = ""
        strMsgErro = ""
        ' TestarCampos gets all ten controls at once and returns one combined message. Any
        ' non-empty text blocks the save.
        Dim arrControle(9) As Control
        arrControle(0) = lvItem
        arrControle(1) = lvItemVenc
        arrControle(2) = lvItemVenc
        arrControle(3) = txtNumeroDocumento
        arrControle(4) = dtpDataLancamento
        arrControle(5) = dtpDataEmissao
        arrControle(6) = txtCodigoFornecedor
        arrControle(7) = txtDescricaoHistorico
        arrControle(8) = txtValorTotCusto
        arrControle(9) = txtValorTotVenc
        'Get Campos
        strMsgErro = classPrincipal.TestarCampos(arrControle)

        If strMsgErro.Length > 0 Then
            MsgBox(strMsgErro, MsgBoxStyle.Exclamation, "Informação requerida")
            Exit Sub
        End If

        Dim bln_valor_preenchido As String
        bln_valor_preenchido = ""
        'Verificar custo 
        On Error Resume Next
        ' With On Error Resume Next in force, a runtime error no longer leaves the method, and Err
        ' is checked before saving. A non-empty status label marks an entry that is already
        ' settled.
        If LblStatus.Text <> "" Then
            MsgBox("Lançamento já finalizado, verifique o pagamento!", MsgBoxStyle.Exclamation, Nothing)
            Exit Sub
        End If

        ' An empty cost list skips this check. Otherwise at least one row must have 1 in its first
        ' column, with the text converted for the comparison, or the user is sent to the cost code
        ' field.
        If lvItem.Items.Count > 0 Then
            For n As Integer = 0 To lvItem.Items.Count - 1
                If lvItem.Items(n).SubItems(0).Text = 1 Then
                    bln_valor_preenchido = "S"
                End If
            Next
            If bln_valor_preenchido = "" Then
                MsgBox("Valor do documento não encontrado, verifique a aba custo!", MsgBoxStyle.Information, Nothing)
                txtCodCusto.Focus()
                Exit Sub
            End If
        End If

        ' Mid takes characters 7-10 and then 4-5 of the date text. For a day/month/year text this
        ' gives a year-then-month value that is compared with intAnoMesAberto, and months before
        ' it count as closed.
        If intAnoMesAberto > Mid(dtpDataLancamento.Value, 7, 4) + Mid(dtpDataLancamento.Value, 4, 2) Then
            MsgBox("O lote está fechado!", MsgBoxStyle.Exclamation, Nothing)
            dtpDataLancamento.Focus()
            Exit Sub
        End If

        ' Only entries without a principal code are checked for a duplicate number.
        If txtNumeroDocumento.Text <> "" And txtCodigoPrincipal.Text = "" Then
            If ValidarDoc(txtNumeroDocumento.Text) = False Then
                MsgBox("Numero do documento já existe, verifique!", MsgBoxStyle.Exclamation, Nothing)
                txtNumeroDocumento.Focus()
                Exit Sub
            End If
        End If

        ' The totals are compared as displayed text, so "10,00" and "10,0" count as different.
        If txtValorTotCusto.Text <> txtValorTotVenc.Text Then
            MsgBox("Valor do custo diferente do valor do vencimento, Verifique!", MsgBoxStyle.Exclamation, Nothing)
            Exit Sub
        End If
        ' The cost-center total only counts when it is filled and not "0,00".
        If txtValorTotCentroCusto.Text <> "0,00" And txtValorTotCentroCusto.Text <> "" Then
            If txtValorTotCusto.Text <> txtValorTotCentroCusto.Text Then
                MsgBox("Diferença entre valor de custo e valor de centro de custo, Verifique!", MsgBoxStyle.Exclamation, Nothing)
                Exit Sub
            End If
        End If

        ' A matching row with bloqueado = "S" means blocked, and no row at all means closed. If
        ' the query itself fails, its error has been shown and nothing is saved.
        strSQL = "select * from bloquear "
        strSQL = strSQL & " where Dia = " & dtpDataLancamento.Value.Day
        strSQL = strSQL & " and Mes = " & dtpDataLancamento.Value.Month
        strSQL = strSQL & " and Ano = " & dtpDataLancamento.Value.Year

        Dim rs2 As New Recordset
        If classMySQL.Consultar(strSQL, rs2, True) Then
            If rs2.RecordCount > 0 Then
                If Trim(rs2("bloqueado").Value.ToString) = "S" Then
                    MsgBox("Esse período está bloqueado.", MsgBoxStyle.Exclamation, "Atenção")
                    rs2.Close()
                    Exit Sub
                End If
            Else
                MsgBox("Esse período está fechado.", MsgBoxStyle.Exclamation, "Atenção")
                rs2.Close()
                Exit Sub
            End If
        Else
            Exit Sub
        End If
        rs2.Close()

        ' An error raised by a check above is reported below, and nothing is saved.
        If Err.Number = 0 Then SalvarLancamento()

        If Err.Number <> 0 Then
            MsgBox("Não foi possível completar: Mensagem N°: " & Err.Number & " (" & Err.Description & ")", _
                   MsgBoxStyle.Critical, "Erro")
            ' What SalvarLancamento wrote after its START TRANSACTION is undone.
            classMySQL.Executar("ROLLBACK", True, True)
        Else
            MsgBox("Dados salvos com sucesso.", MsgBoxStyle.Information, "Salvo.")
        End If
    End Sub
    Public Sub LocalizarFavorecido(id As Double)
        Dim strSQL As String
        Dim rs As Recordset

        ' Only active payees are found. The code, name and account are cleared first, so an
        ' unknown id leaves them blank.
        strSQL = "select nome, conta_ctb from " & classPrincipal.strBD_Fornecedor & ".fornecedor where id=" + CStr(id) + " and ativo = 1"
        rs = New Recordset
        txtCodigoFornecedor.Text = ""
        txtDescricaoFornecedor.Text = ""
        txtContaContabil.Text = ""

        If classMySQL.Consultar(strSQL, rs, True) Then
            If rs.RecordCount > 0 Then
                ' The code is shown padded to five digits, so id 42 becomes 00042.
                txtCodigoFornecedor.Text = Format(id, "00000")
                txtDescricaoFornecedor.Text = rs("nome").Value.ToString
                txtContaContabil.Text = rs("conta_ctb").Value.ToString
            End If
        End If
        rs.Close()

    End Sub

    Public Function ValidarDoc(pNumeroDocumento As String) As Boolean
        Dim strSQL As String = ""
        Dim rs As Recordset = New Recordset

        strSQL = "SELECT `numerodocumento` "
        strSQL = strSQL & "FROM `receber` "
        ' Backslashes are doubled and single quotes are doubled, so a'b\c becomes a''b\\c and
        ' stays inside the MySQL string literal.
        strSQL = strSQL & "WHERE `numerodocumento` = '" & Replace(Replace(pNumeroDocumento, "\", "\\"), "'", "''") & "' "

        ' True means no row has this number. A failed query also returns False, which Salvar
        ' reports as an existing number.
        If classMySQL.Consultar(strSQL, rs, False) Then
            If rs.RecordCount > 0 Then
                rs.Close()
                Return False
            Else
                rs.Close()
                Return True
            End If
        Else
            Return False
        End If
    End Function

End Class
