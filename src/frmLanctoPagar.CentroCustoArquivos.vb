' Handles three jobs for the payable-entry form: picking cost centers and splitting the entry's
' value among them, attaching files to the entry, and opening related forms. A typed cost-center
' code is reshaped by FormatConta using the configured mask, then looked up by
' LocalizarCentroCustoString, which fills the code, id and description boxes. AdicionarCentroCusto
' copies those boxes and the value into lvItemCentroCusto, and TotalizarCentroCusto recomputes the
' total from that list. Attachments live in the folder Arq\IdLanc_<txtCodigo> under the
' application directory: SalvarArquivo copies files there, ProcuraArquivos lists them by name, and
' lvArquivos_DoubleClick rebuilds each full path from that same folder.
Imports System.IO.File
Imports Modulos

Partial Public Class frmLanctoPagar
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only a cost center that is both active and analytic matches. The three boxes are cleared
    ''' first, so a failed query or a missing code leaves them all empty rather than showing the
    ''' previous result.
    ''' </summary>
    Sub LocalizarCentroCustoString(ByVal id_string As String)
        Dim strSQL As String
        Dim rsCentroCusto As New ADODB.Recordset

        ' Backslashes and single quotes in the code are doubled before it is placed inside the
        ' quoted SQL literal.
        strSQL = "Select * from centro_custo where id_string='" & Microsoft.VisualBasic.Replace(Microsoft.VisualBasic.Replace(id_string, "\", "\\"), "'", "''") & "' and ativo=1 And analitico=1"
        txtCodigoCentroCusto.Text = ""
        txtCodigoStringCentroCusto.Text = ""
        txtDescrCentroCusto.Text = ""

        If classMySQL.Consultar(strSQL, rsCentroCusto, True) Then

            If rsCentroCusto.RecordCount > 0 Then
                ' The numeric id is zero-padded to five digits, so 42 becomes "00042". The
                ' duplicate check in AdicionarCentroCusto compares against this padded form.
                txtCodigoCentroCusto.Text = Format(rsCentroCusto.Fields("id").Value, "00000")
                txtCodigoStringCentroCusto.Text = id_string
                txtDescrCentroCusto.Text = rsCentroCusto.Fields("descricao").Value.ToString
            End If

        End If

    End Sub

    Private Sub btPesqCentroCusto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesqCentroCusto.Click
        ' Passes the callback name as a string and limits the search to active cost centers. The
        ' F3 path in txtCodigoStringCentroCusto_KeyDown passes no filter.
        Call modPesquisa.PesquisarCentroCusto(Me, "LocalizarCentroCusto", "ativo=1")
    End Sub

    Private Sub btLimparCentroCusto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLimparCentroCusto.Click
        txtCodigoStringCentroCusto.Text = ""
        txtCodigoCentroCusto.Text = ""
        txtDescrCentroCusto.Text = ""
        txtCodigoStringCentroCusto.Focus()
    End Sub

    Private Sub txtValorCentroCusto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles txtValorCentroCusto.KeyPress
        classPrincipal.SomenteDouble(e.KeyChar, txtValorCentroCusto, False)
    End Sub

    Private Sub txtValorCentroCusto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValorCentroCusto.LostFocus
        If txtValorCentroCusto.Text <> "" Then
            ' The "standard" style gives two decimals with group separators. This keeps the text
            ' in the form that AdicionarCentroCusto's zero check and TotalizarCentroCusto's CDbl
            ' expect.
            txtValorCentroCusto.Text = Format(txtValorCentroCusto.Text, "standard")
        End If
    End Sub

    Private Sub btSalvarArq_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSalvarArq.Click
        SalvarArquivo()
    End Sub

    ''' <summary>
    ''' Rebuilds lvArquivos from the current entry's folder and shows file names only. If the folder
    ''' does not exist, the list is simply left empty.
    ''' </summary>
    Private Sub ProcuraArquivos()

        Dim strCaminho As String
        Dim j As Integer
        Dim objFile As System.IO.FileInfo
        Dim objArquivos() As System.IO.FileInfo
        Dim objPasta As IO.DirectoryInfo

        ' Iterates over an array snapshot, so removing items does not alter the collection being
        ' enumerated.
        For Each o In lvArquivos.Items.Cast(Of ListViewItem).ToArray
            o.Remove()
        Next
        strCaminho = My.Application.Info.DirectoryPath & "\Arq\IdLanc_" & Trim(txtCodigo.Text)
        objPasta = New IO.DirectoryInfo(My.Application.Info.DirectoryPath & "\Arq\IdLanc_" & Trim(txtCodigo.Text))
        If IO.Directory.Exists(strCaminho) Then
            objArquivos = objPasta.GetFiles("*.*")
            For j = 0 To objArquivos.Length - 1
                objFile = CType(objArquivos.GetValue(j), System.IO.FileInfo)
                Call lvArquivos.Items.Add(objFile.Name)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Requires an entry code and creates the entry's folder on first use, so the dialog can open
    ''' inside it.
    ''' </summary>
    Private Sub SalvarArquivo()

        Try

            If Trim(txtCodigo.Text) = "" Then
                MsgBox("Selecione um Lançamento.", MsgBoxStyle.Exclamation, "Atenção")
                Exit Sub
            End If

            Dim strCaminho As String

            strCaminho = My.Application.Info.DirectoryPath & "\Arq\IdLanc_" & Trim(txtCodigo.Text)
            'verifica se existe a pasta com o numero do lançamento
            If Not IO.Directory.Exists(strCaminho) Then
                IO.Directory.CreateDirectory(strCaminho)
            End If

            openFile.Multiselect = True
            openFile.Title = "Selecionar Arquivo"
            openFile.InitialDirectory = strCaminho
            openFile.Filter = "Todos (*.*)|*.*"
            openFile.CheckFileExists = True
            openFile.CheckPathExists = True
            openFile.FilterIndex = 1
            openFile.RestoreDirectory = True
            openFile.ReadOnlyChecked = True
            openFile.ShowReadOnly = True

            Dim openOK = openFile.ShowDialog
            If openOK <> DialogResult.OK Then Exit Sub
            ' Every chosen file is copied. One chosen from the entry's own folder is already
            ' attached and stays as it is.
            For Each arquivo As String In openFile.FileNames
                Dim nome As String = IO.Path.GetFileName(arquivo)
                If IO.Path.GetFullPath(arquivo) = IO.Path.GetFullPath(IO.Path.Combine(strCaminho, nome)) Then Continue For

                'Trate para caso o arquivo já exista; delete antes da cópia
                If System.IO.File.Exists(strCaminho & "\" & nome) Then
                    ' Answering No ends the whole method. Files already copied in this loop stay,
                    ' but the list is not refreshed and no success message appears.
                    If MsgBox("Já existe um arquivo (" & nome & ") na pasta! Deseja exclui-lo?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirmação de exclusão") = MsgBoxResult.Yes Then
                        System.IO.File.Delete(strCaminho & "\" & nome)
                    Else
                        Exit Sub
                    End If
                End If

                If openOK = DialogResult.OK Then
                    Call System.IO.File.Copy(arquivo, strCaminho & "\" & nome)
                End If
            Next

            ' Refreshes the list only after every selected file has been handled.
            ProcuraArquivos()

            MsgBox("Arquivo anexado com sucesso.", MsgBoxStyle.Information, "Concluído")

        Catch ex As Exception
            MsgBox("Ocorreu um Erro: " & ex.Message, MsgBoxStyle.Critical, "Erro")
        End Try

    End Sub

    Private Sub btPesquisaArq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesquisaArq.Click
        Try

            If Trim(txtCodigo.Text) = "" Then
                MsgBox("Selecione um Lançamento.", MsgBoxStyle.Exclamation, "Atenção")
                Exit Sub
            End If

            Dim strCaminho As String

            strCaminho = My.Application.Info.DirectoryPath & "\Arq\IdLanc_" & Trim(txtCodigo.Text)
            'verifica se existe a pasta com o numero do lançamento
            If Not IO.Directory.Exists(strCaminho) Then
                IO.Directory.CreateDirectory(strCaminho)
            End If

            ' The folder is created beforehand if needed, so the shell always has an existing
            ' folder to open for the entry.
            Process.Start(strCaminho)

        Catch ex As Exception
            MsgBox("Ocorreu um Erro: " & ex.Message, MsgBoxStyle.Critical, "Erro")
        End Try
    End Sub

    Private Sub btnAdicionarCentroCusto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdicionarCentroCusto.Click
        AdicionarCentroCusto()
    End Sub

    ''' <summary>
    ''' Column order in lvItemCentroCusto is padded id, code string, description, value.
    ''' TotalizarCentroCusto reads the value from index 3.
    ''' </summary>
    Private Sub AdicionarCentroCusto()

        Dim objItem As New ListViewItem
        Dim objTexto() As Control = {txtCodigoStringCentroCusto, txtValorCentroCusto}

        ' TestarCampos returns a non-empty message when a required field fails its check, and no
        ' row is added in that case.
        Dim Erro As String = classPrincipal.TestarCampos(objTexto)
        If Erro.Length > 0 Then
            MsgBox(Erro, MsgBoxStyle.Exclamation + vbOKOnly, "Informação requerida")
        Else

            ' Only this exact text counts as zero. It is the form that the LostFocus formatting
            ' produces and that this method writes back after each add.
            If txtValorCentroCusto.Text = "0,00" Then
                MsgBox("Digite o valor do centro de custo!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                txtValorCentroCusto.Focus()
                Exit Sub
            End If

            ' A cost center already in the list is not added twice. Its value box is reset and
            ' focus returns to the code, with no message.
            For I = 0 To lvItemCentroCusto.Items.Count - 1
                If lvItemCentroCusto.Items.Item(I).SubItems(0).Text = txtCodigoCentroCusto.Text Then
                    txtValorCentroCusto.Text = "0,00"
                    txtCodigoStringCentroCusto.Select()
                    Return
                End If
            Next

            objItem = lvItemCentroCusto.Items.Add(txtCodigoCentroCusto.Text, 0)
            objItem.SubItems.Add(txtCodigoStringCentroCusto.Text)
            objItem.SubItems.Add(txtDescrCentroCusto.Text)
            objItem.SubItems.Add(txtValorCentroCusto.Text)

            TotalizarCentroCusto()
            txtValorCentroCusto.Text = "0,00"
            txtCodigoStringCentroCusto.Select()

        End If


    End Sub

    ''' <summary>
    ''' The total is rebuilt from scratch on each call, so adds and removals both stay consistent.
    ''' Each row value and the running total are parsed with CDbl and reformatted. For example, rows
    ''' 10,50 and 4,25 give "14,75".
    ''' </summary>
    Private Sub TotalizarCentroCusto()
        Dim Valor As Double

        txtValorTotCentroCusto.Text = "0,00"

        For cont As Integer = 0 To lvItemCentroCusto.Items.Count - 1
            Valor = CDbl(lvItemCentroCusto.Items.Item(cont).SubItems(3).Text)
            txtValorTotCentroCusto.Text = Format(CDbl(txtValorTotCentroCusto.Text) + Valor, "standard")
        Next

    End Sub

    Private Sub BttLocalizar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BttLocalizar.Click
        modPesquisa.PesquisarLanctoPagar(Me, "LocalizarLanctoPagar", "")
    End Sub

    Private Sub BttContabilizacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BttContabilizacao.Click
        ' Accounting and payments are keyed on txtCodigoPrincipal, while attachments use
        ' txtCodigo. Nothing happens while the principal code is empty.
        If Not txtCodigoPrincipal.Text = "" Then
            frmContabilizacao.txtCodigoPrincipal.Text = txtCodigoPrincipal.Text
            frmContabilizacao.txtValorCusto.Text = txtValorTotCusto.Text
            frmContabilizacao.dtDataLancamento.Value = dtpDataLancamento.Value
            frmContabilizacao.txtDescricaoHistorico.Text = txtDescricaoHistorico.Text
            frmContabilizacao.LblStatus.Text = LblStatus.Text
            ' The header fields and Tag are set on the target form before Show, so they are
            ' already in place when it appears.
            frmContabilizacao.Tag = 1
            frmContabilizacao.Show()
        End If
    End Sub

    Private Sub frmLanctoPagar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Makes Enter move focus to the next control, like Tab.
                SendKeys.Send("{Tab}")
        End Select
    End Sub

    Private Sub txtCodigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodigo.LostFocus
        If Trim(txtCodigo.Text) <> "" Then
            ' Reloads the entry whenever the code box loses focus with text in it.
            Call LocalizarLanctoPagar(CDbl(Trim(txtCodigo.Text)))
        End If
    End Sub

    Private Sub BttPagamento_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BttPagamento.Click
        If Not txtCodigoPrincipal.Text = "" Then
            frmPagamento.LocalizarPagto_Lacto(CDbl(txtCodigoPrincipal.Text))
            frmPagamento.Show()
        End If
    End Sub

    ''' <summary>
    ''' Removes only the first selected row, recomputes the related total, and returns focus to the
    ''' data-entry field. The two handlers below follow the same pattern.
    ''' </summary>
    Private Sub lvItem_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvItem.DoubleClick
        If lvItem.SelectedItems.Count > 0 Then
            lvItem.Items.Remove(lvItem.SelectedItems.Item(0))
            TotalizarLanctos()
        End If

        txtCodCusto.Select()

    End Sub

    Private Sub lvItemVenc_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvItemVenc.DoubleClick
        If lvItemVenc.SelectedItems.Count > 0 Then
            lvItemVenc.Items.Remove(lvItemVenc.SelectedItems.Item(0))
            TotalizarVenc()
        End If

        dtpDataVencimento.Select()
    End Sub

    Private Sub lvItemCentroCusto_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvItemCentroCusto.DoubleClick
        If lvItemCentroCusto.SelectedItems.Count > 0 Then
            lvItemCentroCusto.Items.Remove(lvItemCentroCusto.SelectedItems.Item(0))
            Call TotalizarCentroCusto()
        End If

        txtCodigoStringCentroCusto.Select()
    End Sub

    Private Sub txtCodigoStringCentroCusto_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodigoStringCentroCusto.KeyDown
        ' Enter with text formats the code with the configured mask and then looks it up. F3 opens
        ' the search instead.
        If e.KeyCode = Keys.Enter And txtCodigoStringCentroCusto.Text.Length > 0 Then
            Dim Mascara_Conta As String
            Mascara_Conta = classPrincipal.GetConfig("conta.Mascara", Nothing, Nothing, "")

            txtCodigoStringCentroCusto.Text = FormatConta(txtCodigoStringCentroCusto.Text, Mascara_Conta)
            LocalizarCentroCustoString(txtCodigoStringCentroCusto.Text)
        ElseIf e.KeyCode = Keys.F3 Then
            modPesquisa.PesquisarCentroCusto(Me, "LocalizarCentroCusto", "")
        End If
    End Sub

    ''' <summary>
    ''' Returns Conta unchanged when it is blank or already has a dot at position 5. Otherwise it
    ''' walks Conta and the mask side by side and returns an empty string when any non-digit appears
    ''' in a non-dot position. For example, with Conta "1234" and mask "9.9.99" the steps give "1",
    ''' "1.2", "1.2.3" and finally "1.2.34".
    ''' </summary>
    Function FormatConta(ByVal Conta, ByVal mascara_conta) As String
        Dim Cont As String
        Dim pos_string, n As Integer
        FormatConta = ""

        If Trim(Conta) <> "" And Trim(Mid(Conta, 5, 1)) <> "." Then
            pos_string = 1
            For n = 1 To Len(Conta)
                ' A dot in the mask inserts a dot before the current character and advances the
                ' mask by two, past the dot and the slot that character fills. A mask shorter than
                ' Conta yields no dots, so the remaining digits are appended plainly.
                If Trim(Mid(mascara_conta, pos_string, 1)) = "." Then
                    Cont = Cont & "." & Mid(Conta, n, 1)
                    pos_string = pos_string + 2
                Else
                    If Asc(Mid(Conta, n, 1)) >= 48 And Asc(Mid(Conta, n, 1)) <= 57 Then
                        Cont = Cont & Mid(Conta, n, 1)
                        pos_string = pos_string + 1
                    Else
                        Exit Function
                    End If
                End If
            Next
            FormatConta = Trim(Cont)
        Else
            FormatConta = Conta
        End If

    End Function

    Private Sub btLocalizarContrato_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btLocalizarContrato.Click
        modPesquisa.PesquisarContrato(Me, "LocalizarContrato", "")
    End Sub

    Sub LocalizarContrato(ByVal id As Double)
        Dim strSQL As String
        Dim rs As New ADODB.Recordset

        ' The contract number box is cleared first, so an unknown id leaves it blank.
        strSQL = "select contrato  from contrato where id=" & id
        txtNumeroContrato.Text = ""

        If classMySQL.Consultar(strSQL, rs, True) Then

            If rs.RecordCount > 0 Then
                txtNumeroContrato.Text = rs.Fields("contrato").Value.ToString

            End If

        End If

    End Sub

    Private Sub lvArquivos_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvArquivos.DoubleClick

        For Each item As ListViewItem In lvArquivos.SelectedItems

            Dim strCaminho As String
            Dim strNomeArq As String

            ' The path is rebuilt from the current txtCodigo, matching the folder that
            ' ProcuraArquivos listed. Each selected file is opened with its associated program.
            strCaminho = My.Application.Info.DirectoryPath & "\Arq\IdLanc_" & Trim(txtCodigo.Text)
            strNomeArq = item.SubItems.Item(0).Text

            If System.IO.File.Exists(strCaminho & "\" & strNomeArq) Then
                Process.Start(strCaminho & "\" & strNomeArq)
            Else
                MsgBox("Arquivo não encontrado, verifique na pasta", MsgBoxStyle.Information, "Financeiro")
            End If

        Next

    End Sub

End Class
