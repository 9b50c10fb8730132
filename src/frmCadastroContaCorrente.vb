Imports ADODB
Imports Modulos

''' <summary>
''' Maintains conta_corrente rows. Localizar loads one by id, and the bank and agency pickers fill
''' the bank number, name and agency digits copied onto the row. Salvar inserts or updates, and
''' Excluir deletes only accounts no payment or receipt refers to. txtCodigoPrincipal holds the
''' loaded row's id and decides insert versus update, while txtCodigo is what the user types.
''' </summary>
Public Class frmCadastroContaCorrente

    Private Sub BtFechar_Click(sender As Object, e As EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles btNovo.Click
        Call classPrincipal.LimparForm(Me)
        ' New accounts start active.
        Me.chkAtivo.Checked = True
        Me.txtCodigo.Focus()
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles btPesquisar.Click
        ' The search window calls Localizar by name; with no filter, inactive accounts can be
        ' opened too.
        Call modPesquisa.PesquisarContaCorrente(Me, "Localizar", "")
    End Sub

    Public Sub Localizar(id As Double)
        Dim rs As New Recordset

        ' Clearing first means an id that is not found leaves an empty form rather than the
        ' previous account.
        Call classPrincipal.LimparForm(Me)
        If classMySQL.Consultar("select * from conta_corrente where id=@p0", rs, True, id) Then
            If rs.RecordCount > 0 Then
                ' Both code fields get the id; txtCodigoPrincipal is the one Salvar and Excluir
                ' use.
                Me.txtCodigo.Text = Format(id, "00000")
                Me.txtCodigoPrincipal.Text = Format(id, "00000")
                ' Bank and agency ids are padded to five digits, e.g. 7 becomes "00007", the same
                ' way the pickers show them.
                Me.txtCodigoBanco.Text = Format(rs.Fields("id_banco").Value, "00000")
                Me.txtNumeroBanco.Text = rs.Fields("numero_banco").Value.ToString
                Me.txtDescricaoBanco.Text = rs.Fields("descricao_banco").Value.ToString
                Me.txtCodigoAgencia.Text = Format(rs.Fields("id_agencia").Value, "00000")
                Me.txtAgencia.Text = rs.Fields("agencia").Value.ToString
                Me.txtAgenciaDigito.Text = rs.Fields("agencia_digito").Value.ToString
                Me.txtContaCorrente.Text = rs.Fields("conta_corrente").Value.ToString
                Me.txtDigito.Text = rs.Fields("digito").Value.ToString
                ' FundoFixo is stored as 'S'/'N'; ativo is taken as a Boolean value.
                Me.chkFundoFixo.Checked = rs.Fields("FundoFixo").Value = "S"
                Me.chkAtivo.Checked = rs.Fields("ativo").Value
            End If
        End If
    End Sub

    Private Sub TxtCodigo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCodigo.KeyDown
        If e.KeyCode = Keys.Enter And Me.txtCodigo.Text.Length > 0 Then
            ' The typed text is passed to a Double parameter, so it has to be a number.
            Call Localizar(Me.txtCodigo.Text)
        ElseIf e.KeyCode = Keys.F3 Then
            Call modPesquisa.PesquisarContaCorrente(Me, "Localizar", "")
        End If
    End Sub

    Private Sub BtPesqBanco_Click(sender As Object, e As EventArgs) Handles btPesqBanco.Click
        ' Only active banks are offered.
        Call modPesquisa.PesquisarBanco(Me, "LocalizarBanco", "ativo=1")
    End Sub

    ''' <summary>A new bank clears the agency, which must belong to it.</summary>
    Public Sub LocalizarBanco(id As Double)
        Dim rs As New Recordset

        If classMySQL.Consultar("select numero, descricao from Banco where id=@p0", rs, True, id) Then
            ' When no bank has this id, every field keeps its value, agency included.
            If rs.RecordCount > 0 Then
                Me.txtCodigoBanco.Text = Format(id, "00000")
                Me.txtNumeroBanco.Text = rs.Fields("numero").Value.ToString
                Me.txtDescricaoBanco.Text = rs.Fields("descricao").Value.ToString
                Me.txtCodigoAgencia.Text = ""
                Me.txtAgencia.Text = ""
                Me.txtAgenciaDigito.Text = ""
            End If
        End If
    End Sub

    Private Sub BtPesqAgencia_Click(sender As Object, e As EventArgs) Handles btPesqAgencia.Click
        ' With a bank chosen, the search shows only that bank's active agencies (e.g. bank 3 gives
        ' "ativo=1 and id_banco=3"); without one, all active agencies show. Val keeps the filter
        ' numeric.
        Call modPesquisa.PesquisarAgencia(Me, "LocalizarAgencia", "ativo=1" & IIf(Me.txtCodigoBanco.Text.Length > 0, " and id_banco=" & Val(Me.txtCodigoBanco.Text), ""))
    End Sub

    ''' <summary>The agency brings its bank along, so the account's bank and agency always agree (the reports join them).</summary>
    Public Sub LocalizarAgencia(id As Double)
        Dim rs As New Recordset

        If classMySQL.Consultar("select * from Agencia where id=@p0", rs, True, id) Then
            If rs.RecordCount > 0 Then
                Me.txtCodigoAgencia.Text = Format(id, "00000")
                Me.txtAgencia.Text = rs.Fields("agencia").Value.ToString
                Me.txtAgenciaDigito.Text = rs.Fields("digito").Value.ToString
                ' The agency row carries id_banco, numero_banco and descricao_banco, so the bank
                ' fields are overwritten from it.
                Me.txtCodigoBanco.Text = Format(rs.Fields("id_banco").Value, "00000")
                Me.txtNumeroBanco.Text = rs.Fields("numero_banco").Value.ToString
                Me.txtDescricaoBanco.Text = rs.Fields("descricao_banco").Value.ToString
            End If
        End If
    End Sub

    Public Sub Salvar()
        Dim strMsg As String
        Dim strSQL As String

        ' Bank, agency and account number are the fields checked before saving.
        strMsg = classPrincipal.TestarCampos((New Control() {Me.txtCodigoBanco, Me.txtCodigoAgencia, Me.txtContaCorrente}))
        If strMsg.Length > 0 Then
            MsgBox(strMsg, MsgBoxStyle.Exclamation, "Informação requerida") : Exit Sub
        End If

        ' MySQL's INSERT ... SET form lets insert and update share one column list; only the verb
        ' and the where clause differ.
        strSQL = "INSERT conta_corrente SET "
        If Me.txtCodigoPrincipal.Text.Length > 0 Then
            strSQL = "UPDATE conta_corrente set "
        End If
        strSQL &= "id_banco=@p0, numero_banco=@p1, descricao_banco=@p2, id_agencia=@p3, agencia=@p4, agencia_digito=@p5, "
        strSQL &= "conta_corrente=@p6, digito=@p7, FundoFixo=@p8, ativo=@p9"
        If Me.txtCodigoPrincipal.Text.Length > 0 Then
            ' @p10 is only referenced by the update; on insert the extra value is passed but
            ' unused.
            strSQL &= " where id=@p10"
        End If
        ' Values follow @p0..@p10 in order; FundoFixo goes as "S"/"N" and ativo as a Boolean.
        If classMySQL.Executar(strSQL, True, True, 0, Val(Me.txtCodigoBanco.Text), Me.txtNumeroBanco.Text, Me.txtDescricaoBanco.Text,
                               Val(Me.txtCodigoAgencia.Text), Me.txtAgencia.Text, Me.txtAgenciaDigito.Text, Me.txtContaCorrente.Text,
                               Me.txtDigito.Text, IIf(Me.chkFundoFixo.Checked, "S", "N"), Me.chkAtivo.Checked, Val(Me.txtCodigoPrincipal.Text)) Then
            If Me.txtCodigoPrincipal.Text.Length <= 0 Then
                ' After an insert, the new id is read back into both code fields, so saving the
                ' same form again updates instead of adding another row.
                Me.txtCodigoPrincipal.Text = Format(classPrincipal.GetLastInsertID("conta_corrente"), "00000")
                Me.txtCodigo.Text = Me.txtCodigoPrincipal.Text
            End If
            MsgBox("Registro salvo com sucesso.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Salvo.")
        End If
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles btSalvar.Click
        Call Salvar()
    End Sub

    Private Sub frmCadastroContaCorrente_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        ElseIf e.KeyCode = Keys.S And e.Control Then
            Call Salvar()
        End If
    End Sub

    Private Sub btExcluir_Click(sender As Object, e As EventArgs) Handles btExcluir.Click
        ' Nothing happens when no account is loaded.
        If Me.txtCodigoPrincipal.Text.Length > 0 Then
            If MsgBox("Deseja excluir o registro atual?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Atenção") = MsgBoxResult.Yes Then
                Call Excluir()
            End If
        End If
    End Sub

    Private Sub Excluir()
        Dim rsUsado As New Recordset

        ' Any row in Outros or Outras using this account blocks deletion; one returned row is
        ' enough.
        If classMySQL.Consultar("select IdConta from Outros where IdConta=@p0 union all select IdConta from Outras where IdConta=@p0", rsUsado, True, Val(Me.txtCodigoPrincipal.Text)) Then
            If rsUsado.RecordCount > 0 Then
                MsgBox("Conta Corrente não pode ser excluída: há pagamentos ou recebimentos nela.", MsgBoxStyle.Information, "Atenção")
                Exit Sub
            End If
        End If

        ' Deletes by the loaded id, and the form is cleared only when the delete succeeds.
        If classMySQL.Executar("delete from conta_corrente where id=@p0", True, True, 0, Val(Me.txtCodigoPrincipal.Text)) Then
            Call classPrincipal.LimparForm(Me)
            MsgBox("Registro excluído com sucesso.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Concluído")
        End If
    End Sub

    ''' <summary>Bank, agency and account of conta_corrente row id in one line ("" when there is none), for the forms that choose an account.</summary>
    Public Shared Function DescricaoConta(id As Double) As String
        ' Shared, so other forms call it without an instance; a result looks like "NAME - Ag.
        ' 1234-5 - C/C 67890-1".
        Dim rs As New Recordset

        If classMySQL.Consultar("select * from conta_corrente where id=@p0", rs, True, id) Then
            If rs.RecordCount > 0 Then
                Return rs.Fields("descricao_banco").Value.ToString & " - Ag. " & rs.Fields("agencia").Value.ToString & "-" & rs.Fields("agencia_digito").Value.ToString &
                       " - C/C " & rs.Fields("conta_corrente").Value.ToString & "-" & rs.Fields("digito").Value.ToString
            End If
        End If
        ' An empty string when the query fails or finds nothing; callers test its length to tell
        ' whether the account exists.
        Return ""
    End Function

    Private Sub frmCadastroContaCorrente_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' A consultation profile can view accounts but neither save nor delete.
        If classPrincipal.usuario.perfil_menus = IdConsulta Then
            Me.btSalvar.Enabled = False
            Me.btExcluir.Enabled = False
        End If
    End Sub

End Class
