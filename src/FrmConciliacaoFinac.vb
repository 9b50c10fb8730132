Imports ADODB
Imports Modulos

''' <summary>
''' Lists one current account's paid payments and receipts in a date range. The user ticks the ones
''' seen on the bank statement and sets each one's bank date, and the form writes back the flags and
''' one CBSaldos row per month touched. Listar fills lvMovimentos and mesesConciliados, the selected
''' row and dtpDataBanco keep each other's date, and Salvar reads both back.
''' </summary>
Public Class FrmConciliacaoFinac

    ' Months (yyyyMM) that held reconciled movements of the listed ones when they were read: saving
    ' recomputes their CBSaldos rows too, so a movement taken out of a month also leaves its balance.
    Private mesesConciliados As New List(Of String)

    Private Sub BtFechar_Click(sender As Object, e As EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    Private Sub BtPesqConta_Click(sender As Object, e As EventArgs) Handles btPesqConta.Click
        ' The search window calls LocalizarConta on this form by name; the "ativo=1" filter offers
        ' only active accounts.
        Call modPesquisa.PesquisarContaCorrente(Me, "LocalizarConta", "ativo=1")
    End Sub

    Private Sub TxtCodigoConta_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCodigoConta.KeyDown
        If e.KeyCode = Keys.Enter And Me.txtCodigoConta.Text.Length > 0 Then
            ' Val turns the typed code into a number; text it cannot read gives 0, which finds no
            ' description and blanks the code field.
            Call LocalizarConta(Val(Me.txtCodigoConta.Text))
        ElseIf e.KeyCode = Keys.F3 Then
            Call modPesquisa.PesquisarContaCorrente(Me, "LocalizarConta", "ativo=1")
        End If
    End Sub

    Public Sub LocalizarConta(id As Double)
        ' The list is cleared first, so rows read for a previous account are neither shown nor
        ' saved under the newly chosen one.
        Me.lvMovimentos.Items.Clear()
        Me.txtDescricaoConta.Text = frmCadastroContaCorrente.DescricaoConta(id)
        ' A found account keeps its code padded to five digits, e.g. 12 becomes "00012"; an
        ' unknown id blanks the code.
        Me.txtCodigoConta.Text = IIf(Me.txtDescricaoConta.Text.Length > 0, Format(id, "00000"), "")
    End Sub

    Private Sub BtListar_Click(sender As Object, e As EventArgs) Handles btListar.Click
        Call Listar()
    End Sub

    ''' <summary>The account's payments (Outros) and receipts (Outras) paid in the period; checked = already reconciled.</summary>
    Private Sub Listar()
        Dim strMsg As String = classPrincipal.TestarCampos((New Control() {Me.txtCodigoConta}))
        Dim strSQL As String
        Dim rs As New Recordset

        ' A non-empty message from TestarCampos stops the listing before any query runs.
        If strMsg.Length > 0 Then
            MsgBox(strMsg, MsgBoxStyle.Exclamation, "Informação requerida") : Exit Sub
        End If

        Me.lvMovimentos.Items.Clear()
        ' Reset together with the list, so months from an earlier listing are not recalculated by
        ' the next save.
        mesesConciliados.Clear()
        ' Both tables are read as one set. The literal Tipo tells Salvar which table and id column
        ' to update. Ordering by date, then type, then id keeps rows stable, and on the same day
        ' 'Pagamento' sorts before 'Recebimento'.
        strSQL = "select 'Pagamento' as Tipo, IdOutro as Id, DataBaixa, documento, observacoes, valortotal, CBData, CBConcilia from Outros" &
                 " where IdConta=@p0 and DataBaixa between @p1 and @p2" &
                 " union all select 'Recebimento', IdOutra, DataBaixa, documento, observacoes, valortotal, CBData, CBConcilia from Outras" &
                 " where IdConta=@p0 and DataBaixa between @p1 and @p2 order by DataBaixa, Tipo, Id"
        ' Parameters go in order: account as @p0, first day as @p1, last day as @p2; .Date drops
        ' the pickers' time part.
        If classMySQL.Consultar(strSQL, rs, True, Val(Me.txtCodigoConta.Text), Me.dtpInicial.Value.Date, Me.dtpFinal.Value.Date) Then
            If rs.RecordCount = 0 Then
                MsgBox("Sem movimentos na conta no período.", MsgBoxStyle.Information, "Atenção")
            End If
            Do Until rs.EOF
                ' Column order matters: subitem 1 is the type and subitem 5 the bank date, and the
                ' selection handlers and Salvar read them by index.
                Dim item As ListViewItem = Me.lvMovimentos.Items.Add(Format(rs.Fields("DataBaixa").Value, "dd/MM/yyyy"))
                ' The row id rides in Tag for the update in Salvar.
                item.Tag = rs.Fields("Id").Value
                item.SubItems.Add(rs.Fields("Tipo").Value)
                item.SubItems.Add(rs.Fields("documento").Value.ToString)
                item.SubItems.Add(rs.Fields("observacoes").Value.ToString)
                item.SubItems.Add(Format(rs.Fields("valortotal").Value, "#,##0.00"))
                ' Not yet reconciled: the bank date starts as the payment date.
                item.SubItems.Add(Format(IIf(IsDBNull(rs.Fields("CBData").Value), rs.Fields("DataBaixa").Value, rs.Fields("CBData").Value), "dd/MM/yyyy"))
                ' Only "S" counts as reconciled; any other stored flag leaves the box clear.
                item.Checked = rs.Fields("CBConcilia").Value = "S"
                ' The month of the stored bank date is kept as yyyyMM, so if the box is later
                ' cleared or the date moved, that old month is still recalculated on save.
                If item.Checked Then mesesConciliados.Add(Format(rs.Fields("CBData").Value, "yyyyMM"))
                rs.MoveNext()
            Loop
        End If
        rs.Close()
    End Sub

    Private Sub LvMovimentos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvMovimentos.SelectedIndexChanged
        If Me.lvMovimentos.SelectedItems.Count > 0 Then
            ' The pattern must match how Listar and the ValueChanged handler write column 5, or
            ' ParseExact throws; setting the picker here fires ValueChanged, which writes the same
            ' date back.
            Me.dtpDataBanco.Value = Date.ParseExact(Me.lvMovimentos.SelectedItems(0).SubItems(5).Text, "dd/MM/yyyy", Nothing)
        End If
    End Sub

    Private Sub DtpDataBanco_ValueChanged(sender As Object, e As EventArgs) Handles dtpDataBanco.ValueChanged
        If Me.lvMovimentos.SelectedItems.Count > 0 Then
            ' The bank date lives only in the row's text, which is where Salvar reads it from.
            Me.lvMovimentos.SelectedItems(0).SubItems(5).Text = Format(Me.dtpDataBanco.Value, "dd/MM/yyyy")
        End If
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles btSalvar.Click
        Call Salvar()
    End Sub

    ''' <summary>
    ''' Checked movements get CBConcilia = 'S' and their bank date as CBData; unchecked ones 'N' and no
    ''' CBData. Then each month concerned gets CBSaldos.Saldo = the account's reconciled receipts minus
    ''' payments with CBData in that month (the realised reports sum these rows as opening balance).
    ''' </summary>
    Private Sub Salvar()
        ' Both the account code and the list have to pass the check before anything is written.
        Dim strMsg As String = classPrincipal.TestarCampos((New Control() {Me.txtCodigoConta, Me.lvMovimentos}))
        ' Starts from the months read at listing, so a month that loses its last reconciled row
        ' still gets its balance recomputed.
        Dim meses As New List(Of String)(mesesConciliados)
        Dim strSQL As String

        If strMsg.Length > 0 Then
            MsgBox(strMsg, MsgBoxStyle.Exclamation, "Informação requerida") : Exit Sub
        End If

        For Each item As ListViewItem In Me.lvMovimentos.Items
            ' Every row is parsed, but the date is stored only for checked rows.
            Dim dataBanco As Date = Date.ParseExact(item.SubItems(5).Text, "dd/MM/yyyy", Nothing)
            If item.SubItems(1).Text = "Pagamento" Then
                strSQL = "update Outros set CBConcilia=@p0, CBData=@p1 where IdOutro=@p2"
            Else
                strSQL = "update Outras set CBConcilia=@p0, CBData=@p1 where IdOutra=@p2"
            End If
            ' Every listed row is rewritten, so clearing a box un-reconciles it. Checked rows get
            ' 'S' and the parsed date; unchecked ones get 'N' and Nothing. A failed update leaves
            ' earlier rows written and stops before any balance is recomputed.
            If Not classMySQL.Executar(strSQL, True, True, 0, IIf(item.Checked, "S", "N"), IIf(item.Checked, dataBanco, Nothing), item.Tag) Then Exit Sub
            ' The month of the new bank date joins the set to recompute.
            If item.Checked Then meses.Add(Format(dataBanco, "yyyyMM"))
        Next

        ' Bank and agency come from the account row, and Saldo is receipts minus payments
        ' reconciled with CBData in that month. Example: receipts of 500.00 and payments of 120.00
        ' give 380.00, and a month with neither gives 0 - 0 = 0. Hitting an existing key updates
        ' only Saldo.
        strSQL = "insert into CBSaldos (IdBanco, IdAgencia, IdConta, MesAno, Saldo)" &
                 " select id_banco, id_agencia, id, @p1," &
                 " (select IFNULL(Sum(valortotal),0) from Outras where IdConta=@p0 and CBConcilia='S' and DATE_FORMAT(CBData,'%Y%m')=@p1) -" &
                 " (select IFNULL(Sum(valortotal),0) from Outros where IdConta=@p0 and CBConcilia='S' and DATE_FORMAT(CBData,'%Y%m')=@p1)" &
                 " from conta_corrente where id=@p0 on duplicate key update Saldo=VALUES(Saldo)"
        ' Distinct makes a month with several rows compute once.
        For Each mes As String In meses.Distinct
            If Not classMySQL.Executar(strSQL, True, True, 0, Val(Me.txtCodigoConta.Text), mes) Then Exit Sub
        Next
        ' The saved set, old months included, becomes the base for the next save without listing
        ' again.
        mesesConciliados = meses.Distinct.ToList
        MsgBox("Conciliação salva com sucesso.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Salvo.")
    End Sub

    Private Sub FrmConciliacaoFinac_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The period starts on the first day of the current month; the final date keeps the
        ' picker's own default.
        Me.dtpInicial.Value = DateSerial(Today.Year, Today.Month, 1)
        ' A user whose menu profile equals IdConsulta can list and edit the screen but not save.
        If classPrincipal.usuario.perfil_menus = IdConsulta Then
            Me.btSalvar.Enabled = False
        End If
    End Sub

    Private Sub FrmConciliacaoFinac_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

End Class
