Imports System.IO
Imports ADODB
Imports Modulos

''' <summary>
''' Form for editing one row of centro_custo. A non-empty txtCodigoPrincipal marks a loaded record:
''' Salvar then builds an UPDATE instead of an INSERT, and deletion becomes possible.
''' </summary>
Public Class frmCadastroCentroCusto

    Private Sub BtFechar_Click(sender As Object, e As EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles btNovo.Click
        Call classPrincipal.LimparForm(Me)
        Me.grpDados.Enabled = True
        ' Save and delete stay disabled for users whose perfil_menus equals IdConsulta, so those
        ' profiles can view records but not change them.
        Me.btSalvar.Enabled = classPrincipal.usuario.perfil_menus <> IdConsulta
        Me.btExcluir.Enabled = classPrincipal.usuario.perfil_menus <> IdConsulta
        Me.chkAtivo.Checked = True
        Me.txtCodigoString.Focus()
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles btPesquisar.Click
        ' The name of the public Localizar method is passed as a string, so Localizar must stay
        ' Public and keep this name.
        Call modPesquisa.PesquisarCentroCusto(Me, "Localizar", "")
    End Sub

    ''' <summary>
    ''' Loads one record by id after LimparForm runs. When no row matches, none of the fields below
    ''' are filled. For example, id 42 shows as "00042" in both txtCodigo and txtCodigoPrincipal.
    ''' </summary>
    Public Sub Localizar(id As Double)
        Dim strSQL As String = "select * from `centro_custo` where id=" & id
        Dim rs As New Recordset

        Call classPrincipal.LimparForm(Me)
        Me.grpDados.Enabled = True
        Me.btSalvar.Enabled = classPrincipal.usuario.perfil_menus <> IdConsulta
        Me.btExcluir.Enabled = classPrincipal.usuario.perfil_menus <> IdConsulta

        If classMySQL.Consultar(strSQL, rs, True) Then
            If rs.RecordCount > 0 Then
                Me.txtCodigo.Text = Format(id, "00000")
                Me.txtCodigoPrincipal.Text = Format(id, "00000")
                Me.txtDescricao.Text = rs.Fields("descricao").Value.ToString
                Me.txtCodigoString.Text = rs.Fields("id_string").Value.ToString
                ' Account fields are filled only for a positive id_conta, because Salvar stores
                ' id_conta=0 with NULL account columns when no account is linked.
                If rs.Fields("id_conta").Value > 0 Then
                    Me.txtCodigoConta.Text = rs.Fields("id_conta").Value.ToString
                    Me.txtDescricaoConta.Text = rs.Fields("descricao_conta").Value.ToString
                    Me.txtConta.Text = rs.Fields("conta_impressao").Value.ToString
                End If
                Me.chkAtivo.Checked = rs.Fields("ativo").Value
                Me.chkAnalitico.Checked = rs.Fields("analitico").Value
            End If
        End If
        ' The recordset is closed whether or not the query succeeded or returned rows.
        rs.Close()
    End Sub

    Private Sub TxtCodigo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCodigo.KeyDown
        ' Val turns the typed "00042" into 42 and returns 0 for non-numeric text. F3 opens the
        ' same search as the search button.
        If e.KeyCode = Keys.Enter And Me.txtCodigo.Text.Length > 0 Then
            Call Localizar(Val(Me.txtCodigo.Text))
        ElseIf e.KeyCode = Keys.F3 Then
            Call modPesquisa.PesquisarCentroCusto(Me, "Localizar", "")
        End If
    End Sub

    ''' <summary>
    ''' Doubles backslashes and single quotes so text can sit inside the single-quoted literals of
    ''' the built SQL. For example, it's\x becomes it''s\\x.
    ''' </summary>
    Private Function EscaparSQL(valor As String) As String
        Return valor.Replace("\", "\\").Replace("'", "''")
    End Function

    Public Sub Salvar()
        Dim strMsg As String
        Dim strSQL As String

        ' Only the description is required. A non-empty message from TestarCampos stops the save
        ' before any SQL is built.
        strMsg = classPrincipal.TestarCampos((New Control() {Me.txtDescricao}))
        If strMsg.Length > 0 Then
            MsgBox(strMsg, MsgBoxStyle.Exclamation, "Informação requerida") : Exit Sub
        End If

        ' The INSERT ... SET form lets both branches share one column=value list. A loaded record
        ' switches the statement to UPDATE, and the WHERE clause is appended at the end.
        strSQL = "INSERT centro_custo SET "
        If Me.txtCodigoPrincipal.Text.Length > 0 Then
            strSQL = "UPDATE centro_custo set "
        End If
        strSQL = strSQL & "id_string='" & EscaparSQL(Me.txtCodigoString.Text) & "',"
        strSQL = strSQL & "descricao='" & EscaparSQL(Me.txtDescricao.Text) & "',"
        If Me.txtCodigoConta.Text.Length > 0 Then
            ' id_conta is written unquoted, unlike the text columns. It normally comes from
            ' LocalizarConta as a zero-padded number such as 00015.
            strSQL = strSQL & "id_conta=" & Me.txtCodigoConta.Text & ","
            strSQL = strSQL & "descricao_conta='" & EscaparSQL(Me.txtDescricaoConta.Text) & "',"
            strSQL = strSQL & "conta_impressao='" & EscaparSQL(Me.txtConta.Text) & "',"
        Else
            strSQL = strSQL & "id_conta=0,"
            strSQL = strSQL & "descricao_conta=NULL,"
            strSQL = strSQL & "conta_impressao=NULL,"
        End If
        ' Checked is concatenated as True or False, which MySQL reads as 1 and 0.
        strSQL = strSQL & "ativo=" & Me.chkAtivo.Checked & ","
        strSQL = strSQL & "analitico=" & Me.chkAnalitico.Checked & ","
        strSQL = strSQL & "id_usuario=" & classPrincipal.usuario.id & ","
        ' No trailing comma here, because the optional WHERE clause follows directly.
        strSQL = strSQL & "data_hora_usuario= CURRENT_TIMESTAMP()"
        If Me.txtCodigoPrincipal.Text.Length > 0 Then
            strSQL = strSQL & " where id=" & Me.txtCodigoPrincipal.Text
        End If
        If classMySQL.Executar(strSQL, True, True, 0) Then
            ' After an insert, the new id is read back and shown with five digits. A second save
            ' of the same form then becomes an UPDATE instead of another INSERT.
            If Me.txtCodigoPrincipal.Text.Length <= 0 Then
                Me.txtCodigoPrincipal.Text = Format(classPrincipal.GetLastInsertID("centro_custo"), "00000")
                Me.txtCodigo.Text = Me.txtCodigoPrincipal.Text
            End If
            MsgBox("Registro salvo com sucesso.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Salvo.")
        End If
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles btSalvar.Click
        Call Salvar()
    End Sub

    Private Sub frmCadastroCentroCusto_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        ElseIf e.KeyCode = Keys.L And e.Control Then
            Call modPesquisa.PesquisarLote(Me, "LocalizarLote", "")
        ElseIf e.KeyCode = Keys.S And e.Control And Me.btSalvar.Enabled Then
            Call Salvar()
        End If
    End Sub

    ''' <summary>
    ''' Only the on-screen account link is cleared. The next save then writes id_conta=0 and NULL to
    ''' both account columns.
    ''' </summary>
    Private Sub BtLimparConta_Click(sender As Object, e As EventArgs) Handles btLimparConta.Click
        Me.txtCodigoConta.Text = ""
        Me.txtDescricaoConta.Text = ""
        Me.txtConta.Text = ""
    End Sub

    ''' <summary>
    ''' Reads the account from plano_contas in the database named by strBD_PlanoContas, limited to
    ''' company intIdEmpresa. The three account fields are cleared first, so an unknown id, or one
    ''' from another company, leaves no account linked.
    ''' </summary>
    Public Sub LocalizarConta(id As Double)
        Dim strSQL As String = "select conta_impressao,descricao from " & classPrincipal.strBD_PlanoContas & ".`plano_contas`" _
                            & " where id=" & id _
                            & " And id_empresa = " & intIdEmpresa & ""
        Dim rs As New Recordset

        Me.txtCodigoConta.Text = ""
        Me.txtDescricaoConta.Text = ""
        Me.txtConta.Text = ""

        If classMySQL.Consultar(strSQL, rs, True) Then
            If rs.RecordCount > 0 Then
                Me.txtCodigoConta.Text = Format(id, "00000")
                Me.txtDescricaoConta.Text = Trim(rs.Fields("descricao").Value.ToString)
                Me.txtConta.Text = rs.Fields("conta_impressao").Value.ToString
            End If
        End If
        rs.Close()
    End Sub

    Private Sub BtPesqConta_Click(sender As Object, e As EventArgs) Handles btPesqConta.Click
        ' The search is limited to active accounts, and the chosen id comes back through the
        ' public LocalizarConta method.
        Call modPesquisa.PesquisarConta(Me, "LocalizarConta", "ativo=1")
    End Sub

    Private Sub btExcluir_Click(sender As Object, e As EventArgs) Handles btExcluir.Click
        ' Deletion needs a loaded record and a Yes answer to the confirmation.
        If Me.txtCodigoPrincipal.Text.Length > 0 Then
            If MsgBox("Deseja excluir o registro atual?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Atenção") = MsgBoxResult.Yes Then
                Call Excluir()
            End If
        End If
    End Sub

    Private Sub Excluir()
        Dim strSQL As String = ""
        Dim rsUsado As New Recordset

        ' Deletion is blocked when pagarcentrocusto rows reference this cost centre. The block
        ' applies only when this query succeeds and returns rows.
        strSQL = "SELECT * FROM `pagarcentrocusto` Where Idcentrocusto = '" & Trim(Me.txtCodigoPrincipal.Text) & "'"
        If classMySQL.Consultar(strSQL, rsUsado, True) Then
            If rsUsado.RecordCount > 0 Then
                MsgBox("Centro de Custo não poder ser excluido.", MsgBoxStyle.Information)
                ' The recordset is closed on the early exit as well as on the normal path below.
                rsUsado.Close()
                Exit Sub
            End If
        End If
        rsUsado.Close()

        strSQL = "delete from centro_custo where id=" & Me.txtCodigoPrincipal.Text
        If classMySQL.Executar(strSQL, True, True, 0) Then
            ' The form is cleared only after the DELETE reports success.
            Call classPrincipal.LimparForm(Me)
            MsgBox("Registro excluído com sucesso.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Concluído")
        End If
    End Sub

    Private Sub btImprimir_Click(sender As Object, e As EventArgs) Handles btImprimir.Click
        Call Imprimir()
    End Sub

    Private Sub Imprimir()
        ' The wait window is closed on every exit path below.
        Dim frm As New Apoio.UI.frmAguarde("Aguarde! Imprimindo...")
        frm.Show(Me)
        Dim arqRelatorio As String = "\Rel\relCadastroCentroCusto.rpt"
        Dim cryRpt As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim strSQL As String = ""
        Dim rs As New Recordset
        Dim rsEmpresa As New Recordset
        Dim strTextoCabe As String
        Dim strTextoTitu As String

        Dim strTextoPagina As String = "Página"

        strTextoTitu = "Relatório Cadastro Centro de Custo"
        strTextoCabe = ""

        ' The report lists every cost centre, active or inactive, ordered by description.
        strSQL = "select * from centro_custo order by Descricao"

        If classMySQL.Consultar(strSQL, rs, True) Then
            If rs.RecordCount > 0 Then
                ' The .rpt file is loaded from a Rel folder under the application directory. If
                ' the file is missing, a message appears instead of the preview.
                If File.Exists(My.Application.Info.DirectoryPath & arqRelatorio) And rs.RecordCount > 0 Then

                    cryRpt.Load(My.Application.Info.DirectoryPath & arqRelatorio)
                    cryRpt.SetDataSource(rs)

                    ' The header subreport cab_retrato.rpt gets its own data source, built by
                    ' GetCabecalhoRelatorio from the title.
                    cryRpt.Subreports("cab_retrato.rpt").SetDataSource(classPrincipal.GetCabecalhoRelatorio(strTextoTitu, strTextoCabe, "Relatório Cadastro Centro de Custo"))
                    cryRpt.SetParameterValue("pZebrado", 0)
                    cryRpt.SetParameterValue("pImprimirRodape", 1)
                    cryRpt.SetParameterValue("pPaginaFolha", strTextoPagina)
                    ' strTextoPagina is always "Página" here, so pPagina is always 0.
                    cryRpt.SetParameterValue("pPagina", IIf(strTextoPagina.Length > 0, 0, 1))

                    Dim frmRel As New Apoio.UI.frmRelatorio
                    frmRel.cryRpt = cryRpt
                    frmRel.Show(Me)
                Else
                    MsgBox("O arquivo `relCadastroCentroCusto.rpt` não foi encontrado!", MsgBoxStyle.Exclamation)
                End If
            Else
                ' With no rows, both the recordset and the wait window are closed before
                ' returning.
                MsgBox("Sem registros para imprimir.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Atenção")
                rs.Close()
                frm.Close() : Exit Sub
            End If
        End If
        rs.Close()
        frm.Close()
    End Sub

    Private Sub frmCadastroCentroCusto_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Applies the profile restriction when the form first opens. BtNovo and Localizar set the
        ' same two buttons again each time they run.
        If classPrincipal.usuario.perfil_menus = IdConsulta Then
            Me.btSalvar.Enabled = False
            Me.btExcluir.Enabled = False
        End If
    End Sub

End Class
