' Partial form code that manages the files attached to a receivable entry, the list of cost-centre
' values for that entry, and the buttons that open related forms. Attachments live in a folder
' named from the entry code typed in txtCodigo: SalvarArquivo copies chosen files into it and
' btPesquisaArq_Click only lists it, and both refresh the view through AdicionarArquivo.
' Cost-centre rows are added by AdicionarCentroCusto, removed by double-click, and each change is
' followed by TotalizarCentroCusto, which recomputes the total from the list's fourth column.
Imports ADODB

Imports Apoio
Imports Modulos

Partial Public Class frmLanctoReceber
    Inherits System.Windows.Forms.Form

    Private Sub txtValorCentroCusto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValorCentroCusto.LostFocus
        If Me.txtValorCentroCusto.Text <> "" Then
            ' The typed value is rewritten with the Standard named format, so the text later
            ' stored in the list and summed by TotalizarCentroCusto carries that format.
            Me.txtValorCentroCusto.Text = Format(Me.txtValorCentroCusto.Text, "standard")
        End If
    End Sub

    Private Sub btSalvarArq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSalvarArq.Click
        SalvarArquivo()
    End Sub

    Private Sub AdicionarArquivo(ByVal diretorio As String)
        Dim arq As Object

        ' The items are copied to an array first, because removing them while enumerating the live
        ' collection would break the loop.
        For Each arq In lvArquivos.Items.Cast(Of ListViewItem).ToArray
            arq.Remove()
        Next

        ' Only files directly in the folder are listed, each by its full path as the item text.
        For Each item As String In My.Computer.FileSystem.GetFiles(diretorio)
            lvArquivos.Items.Add(item)
        Next
    End Sub

    Private Sub SalvarArquivo()
        Dim local As String
        Dim vResultado As System.Windows.Forms.DialogResult
        Try
            If Trim(Me.txtCodigo.Text) = "" Then
                MsgBox("Selecione um Lançamento.", MsgBoxStyle.Exclamation, "Atenção")
                Exit Sub
            End If

            ' The folder is built from the trimmed entry code, so code 57 maps to C:/NF/IdLanc57;
            ' it is created on first use so the dialog can open there.
            local = "C:/NF/IdLanc" & Trim(Me.txtCodigo.Text)
            If Not IO.Directory.Exists(local) Then
                IO.Directory.CreateDirectory(local)
            End If

            With Me.openFile
                .Multiselect = True
                .Title = "Selecionar Arquivo"
                .InitialDirectory = local
                .Filter = "Todos (*.*)|*.*"
                .CheckFileExists = True
                .CheckPathExists = True
                .FilterIndex = 1
                .RestoreDirectory = True
                .ReadOnlyChecked = True
                .ShowReadOnly = True
            End With

            ' FileNames is read only after OK, so a cancelled dialog copies nothing.
            vResultado = openFile.ShowDialog
            If vResultado <> Windows.Forms.DialogResult.OK Then Exit Sub

            ' Every chosen file is copied. One chosen from the entry's own folder is already
            ' attached and stays as it is.
            For Each arquivo As String In openFile.FileNames
                Dim nome As String = IO.Path.GetFileName(arquivo)
                If IO.Path.GetFullPath(arquivo) = IO.Path.GetFullPath(IO.Path.Combine(local, nome)) Then Continue For

                ' File.Copy does not overwrite, so an existing file of the same name must be deleted
                ' first; if the user declines, nothing more is copied.
                If IO.File.Exists(local & "\" & nome) Then
                    If MsgBox("Já existe um arquivo (" & nome & ") na pasta! Deseja exclui-lo?", vbYesNo + vbQuestion, "Confirmação de exclusão") = vbYes Then
                        IO.File.Delete(local & "\" & nome)
                    Else
                        ' Declining ends the whole save: files copied earlier in the loop stay,
                        ' but the list is not refreshed and no success message appears.
                        Exit Sub
                    End If
                End If

                If vResultado = Windows.Forms.DialogResult.OK Then
                    IO.File.Copy(arquivo, local & "\" & nome)
                End If
            Next
            ' The view is rebuilt from the folder, so it shows every attached file, not only those
            ' just copied.
            AdicionarArquivo(local)
            MsgBox("Arquivo anexado com sucesso.", vbInformation, "Concluído")
        Catch ex As Exception
            MsgBox("Ocorreu um Erro: " & ex.Message, vbCritical, "Erro")
        End Try
    End Sub

    Private Sub btPesquisaArq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPesquisaArq.Click
        Dim local As String

        Try
            If Trim(Me.txtCodigo.Text) = "" Then
                MsgBox("Selecione um Lançamento.", MsgBoxStyle.Exclamation, "Atenção")
                Exit Sub
            End If

            ' Unlike SalvarArquivo this never creates the folder; a missing folder is reported and
            ' the list is left as it was.
            local = "C:/NF/IdLanc" & Trim(Me.txtCodigo.Text)
            If Not IO.Directory.Exists(local) Then
                MsgBox("Não existe pasta\arquivo para esse Lançamento.", vbExclamation, "Atenção")
                Exit Sub
            Else
                AdicionarArquivo(local)
            End If
        Catch ex As Exception
            MsgBox("Ocorreu um Erro: " & ex.Message, vbCritical, "Erro")
        End Try
    End Sub

    Private Sub btnAdicionarCentroCusto_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdicionarCentroCusto.Click
        AdicionarCentroCusto()
    End Sub

    Private Sub AdicionarCentroCusto()
        Dim i As Integer
        Dim lvCCusto As New ListViewItem
        Dim lsMsg As String
        Dim campos(1) As Control

        campos(0) = txtCodigoStringCentroCusto
        campos(1) = txtValorCentroCusto

        ' TestarCampos returns an empty string when both controls pass its check; any other text
        ' is shown as the reason and nothing is added.
        lsMsg = classPrincipal.TestarCampos(campos)
        If lsMsg.Length > 0 Then
            MsgBox(lsMsg, vbExclamation + vbOKOnly, "Informação requerida")
        Else
            ' Only the exact text "0,00" is rejected here, which is the value the field is reset
            ' to after each add.
            If Me.txtValorCentroCusto.Text = "0,00" Then
                MsgBox("Digite o valor do centro de custo!", MsgBoxStyle.Exclamation)
                Me.txtValorCentroCusto.Focus()
                Exit Sub
            End If
            ' A row whose first column already equals the cost-centre code is not added twice; the
            ' value is cleared and focus returns to the code field without a message.
            For i = 0 To Me.lvItemCentroCusto.Items.Count - 1
                If Me.lvItemCentroCusto.Items(i).SubItems(0).Text = Me.txtCodigoCentroCusto.Text Then
                    Me.txtValorCentroCusto.Text = "0,00"
                    Me.txtCodigoStringCentroCusto.Select()
                    Exit Sub
                End If
            Next i
            ' Row layout: text is the code, then the string code, description and value;
            ' TotalizarCentroCusto depends on the value staying at sub-item index 3.
            lvCCusto = lvItemCentroCusto.Items.Add(Me.txtCodigoCentroCusto.Text, 0)
            lvCCusto.SubItems.Add(Me.txtCodigoStringCentroCusto.Text)
            lvCCusto.SubItems.Add(Me.txtDescrCentroCusto.Text)
            lvCCusto.SubItems.Add(Me.txtValorCentroCusto.Text)
            TotalizarCentroCusto()
            Me.txtValorCentroCusto.Text = "0,00"
            Me.txtCodigoStringCentroCusto.Select()
        End If
    End Sub

    Private Sub TotalizarCentroCusto()
        Dim Valor As Double
        Dim i As Integer
        ' The total is rebuilt from zero on every call, so it stays right after both adds and
        ' removals.
        Me.txtValorTotCentroCusto.Text = "0,00"
        For i = 0 To Me.lvItemCentroCusto.Items.Count - 1
            Valor = CDbl(Me.lvItemCentroCusto.Items(i).SubItems(3).Text)
            ' The running total is parsed back from the text box and reformatted at each step;
            ' with a comma-decimal culture, rows "1.200,00" and "300,00" give "1.500,00".
            Me.txtValorTotCentroCusto.Text = Format(CDbl(Me.txtValorTotCentroCusto.Text) + Valor, "standard")
        Next i
    End Sub

    Private Sub BttLocalizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BttLocalizar.Click
        PesquisarLanctoReceber(Me, "LocalizarLanctoReceber", "")
    End Sub

    Private Sub BttContabilizacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BttContabilizacao.Click
        ' Nothing happens until an entry is loaded; the form's code, total cost, date, history and
        ' status are copied into frmContabilizacao, whose Tag is set to 3, before it is shown.
        If Me.txtCodigoPrincipal.Text <> "" Then
            frmContabilizacao.txtCodigoPrincipal.Text = Me.txtCodigoPrincipal.Text
            frmContabilizacao.txtValorCusto.Text = Me.txtValorTotCusto.Text
            frmContabilizacao.dtDataLancamento.Value = Me.dtpDataLancamento.Value
            frmContabilizacao.txtDescricaoHistorico.Text = Me.txtDescricaoHistorico.Text
            frmContabilizacao.LblStatus.Text = LblStatus.Text
            frmContabilizacao.Tag = 3
            frmContabilizacao.Show()
        End If
    End Sub

    Private Sub frmLanctoReceber_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter is turned into Tab, so pressing it moves focus to the next control instead
                ' of acting on the current one.
                System.Windows.Forms.SendKeys.Send("{Tab}")
        End Select
    End Sub

    Private Sub txtCodigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodigo.LostFocus
        ' Leaving the code field loads that entry, and the text goes through CDbl, so it has to be
        ' numeric.
        If Trim(Me.txtCodigo.Text) <> "" Then LocalizarLanctoReceber(CDbl(Trim(Me.txtCodigo.Text)))
    End Sub

    Private Sub BttRecebimento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BttRecebimento.Click
        If Me.txtCodigoPrincipal.Text <> "" Then
            ' Receipts are loaded for the principal code before the form is shown, so it opens
            ' already filled.
            frmRecebimento.LocalizarReceb_Lacto(CDbl(Me.txtCodigoPrincipal.Text))
            frmRecebimento.Show()
        End If
    End Sub

    Private Sub lvItem_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvItem.DoubleClick
        If Me.lvItem.SelectedItems.Count > 0 Then
            ' Only the first selected row is removed; the totals are then recomputed and focus
            ' goes back to the input field.
            Me.lvItem.Items.Remove(Me.lvItem.SelectedItems.Item(0))
            TotalizarLanctos()
        End If
        Me.txtCodCusto.Select()
    End Sub

    Private Sub lvItemVenc_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvItemVenc.DoubleClick
        If Me.lvItemVenc.SelectedItems.Count > 0 Then
            Me.lvItemVenc.Items.Remove(Me.lvItemVenc.SelectedItems.Item(0))
            TotalizarVenc()
        End If
        Me.dtpDataVencimento.Select()
    End Sub

    Private Sub lvItemCentroCusto_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvItemCentroCusto.DoubleClick
        If Me.lvItemCentroCusto.SelectedItems.Count > 0 Then
            Me.lvItemCentroCusto.Items.Remove(Me.lvItemCentroCusto.SelectedItems.Item(0))
            TotalizarCentroCusto()
        End If
        Me.txtCodigoStringCentroCusto.Select()
    End Sub

    Private Sub btLocalizarContrato_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btLocalizarContrato.Click
        PesquisarContrato(Me, "LocalizarContrato", "")
    End Sub

    Public Sub LocalizarContrato(ByVal id As Double)
        Dim lsSQL As String
        Dim Rst As New Recordset

        lsSQL = "select contrato  from contrato where id=" & id
        ' The field is cleared first, so a failed query or an id with no row leaves it empty
        ' instead of showing the previous contract.
        Me.txtNumeroContrato.Text = ""
        If classMySQL.Consultar(lsSQL, Rst, True) Then
            ' Only the first returned row's contrato column is used.
            If Rst.RecordCount > 0 Then Me.txtNumeroContrato.Text = Rst.Fields("contrato").Value.ToString
        End If
    End Sub
End Class
