' Saves a payable entry's cost lines and their accounting postings, and wires the supplier,
' history and header fields to lookups. SalvarCusto first deletes this entry's pagarvalor rows and
' its contabilidade rows with Tabela 1, then re-inserts each lvItem row; for cost types linked to
' an account it posts a flag C line per row through SalvarContabil_TributoTributo and one flag D
' line for their total. SalvarContabil_CC posts a flag C total of the item rows typed 1 to 3 and a
' flag D line per cost-centre row. Because SalvarCusto's delete also removes SalvarContabil_CC's
' rows, SalvarCusto has to run first. Every statement is built as text, with strings passed
' through TextoSQL and whole numbers through NumeroSQL.
Imports Modulos
Partial Public Class frmLanctoPagar
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Escapes a value for a single-quoted MySQL literal, where backslash is an escape character:
    ''' O'Brien\A becomes O''Brien\\A. Nothing becomes an empty string.
    ''' </summary>
    Private Function TextoSQL(ByVal valor As String) As String
        If valor Is Nothing Then Return ""
        Return valor.Replace("\", "\\").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Trims the text and converts it with CLng, so empty or non-numeric text throws instead of
    ''' reaching the SQL. The result has no group separators: " 42 " gives "42".
    ''' </summary>
    Private Function NumeroSQL(ByVal valor As String) As String
        Return CLng(Trim(valor)).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Inserts one contabilidade row. With tipo "Custo" it uses the given account and history,
    ''' appends the document number and uses flag C. Any other tipo takes the account from
    ''' txtContaContabil and the history from txtDescricaoHistorico, and uses flag D.
    ''' </summary>
    Private Sub SalvarContabil_Tributo(ByVal ContaContabil As String, ByVal historico As String, ByVal Valor As Double, ByVal tipo As String, ByVal tributo As String)
        Dim SQL As String = ""
        Dim Rst As New ADODB.Recordset
        Dim idContaPar As Integer = 0
        Dim ContaImpressao As String = ""
        Dim Descricao As String = ""

        ' A cost type with no account is skipped entirely. The other branch has no such check.
        If tipo = "Custo" Then

            'se conta contabil vazio, então não tem contabilidade
            If Trim(ContaContabil) = "" Then
                Exit Sub
            End If

            ''captura das informações da conta contábil para gravação
            SQL = "Select id, conta_impressao, descricao from " & strBD_PlanoContas & ".`plano_contas` where conta_impressao ='" & TextoSQL(ContaContabil) & "'"

            ' If the account is not in plano_contas, the row is still inserted, with IdContabil 0
            ' and empty account text.
            If Consultar(SQL, Rst, True) Then

                If Rst.RecordCount > 0 Then

                    idContaPar = Rst.Fields("id").Value
                    ContaImpressao = Rst.Fields("conta_impressao").Value.ToString
                    Descricao = Rst.Fields("descricao").Value.ToString

                End If

            End If

            Rst.Close()

            ' A history of "PAGTO NF " with document 123 becomes "PAGTO NF 123", and it is
            ' uppercased when inserted.
            historico = historico & txtNumeroDocumento.Text

            SQL = "insert into contabilidade Set "
            ' Tabela 1 together with IdTabela set to the entry code are the keys that SalvarCusto
            ' deletes by, so every posting here is replaced when costs are saved again.
            SQL = SQL & "Tabela= 1,"
            SQL = SQL & "IdTabela=" & NumeroSQL(txtCodigoPrincipal.Text) & ","
            SQL = SQL & "IdContabil=" & idContaPar & ","
            SQL = SQL & "ContaContabil='" & TextoSQL(ContaImpressao) & "',"
            SQL = SQL & "Descricao='" & TextoSQL(Trim(Descricao)) & "',"
            SQL = SQL & "IdChave= 1,"
            ' The date is formatted explicitly so the literal does not depend on the machine's
            ' culture.
            SQL = SQL & "Data='" & Format(dtpDataLancamento.Value, "yyyy-MM-dd") & "',"
            SQL = SQL & "Flag='C',"
            SQL = SQL & "Complemento='" & TextoSQL(UCase(historico)) & "',"
            SQL = SQL & "Valor=" & SetDoubleMySql(Valor) & ","
            SQL = SQL & "IdUsuario=" & usuario.id & ","
            SQL = SQL & "Datainclusao='" & Format(GetDataHoraMySQL(), "yyyy-MM-dd HH:mm:ss") & "'"

            Executar(SQL, True, True, 0)
        Else

            ''captura das informações da conta contábil para gravação
            SQL = "Select id, conta_impressao, descricao from " & strBD_PlanoContas & ".`plano_contas` where conta_impressao ='" & TextoSQL(txtContaContabil.Text) & "'"

            If Consultar(SQL, Rst, True) Then
                If Rst.RecordCount > 0 Then
                    idContaPar = Rst.Fields("id").Value
                    ContaImpressao = Rst.Fields("conta_impressao").Value.ToString
                    Descricao = Rst.Fields("descricao").Value.ToString
                End If
            End If
            Rst.Close()

            SQL = "insert into contabilidade Set "
            SQL = SQL & "Tabela= 1,"
            SQL = SQL & "IdTabela=" & NumeroSQL(txtCodigoPrincipal.Text) & ","
            SQL = SQL & "IdContabil=" & idContaPar & ","
            SQL = SQL & "ContaContabil='" & TextoSQL(ContaImpressao) & "',"
            SQL = SQL & "Descricao='" & TextoSQL(Trim(Descricao)) & "',"
            SQL = SQL & "IdChave= 1,"
            SQL = SQL & "Data='" & Format(dtpDataLancamento.Value, "yyyy-MM-dd") & "',"
            SQL = SQL & "Flag='D',"
            SQL = SQL & "Complemento='" & TextoSQL(txtDescricaoHistorico.Text) & "',"
            SQL = SQL & "Valor=" & SetDoubleMySql(Valor) & ","
            SQL = SQL & "IdUsuario=" & usuario.id & ","
            SQL = SQL & "Datainclusao='" & Format(GetDataHoraMySQL(), "yyyy-MM-dd HH:mm:ss") & "'"

            Executar(SQL, True, True, 0)
        End If


    End Sub

    ''' <summary>
    ''' Does nothing until the entry has a code, because every row it inserts is keyed by that code.
    ''' </summary>
    Private Sub SalvarContabil_CC()
        Dim SQL As String = ""
        Dim Rst As New ADODB.Recordset
        Dim idContaPar As Integer = 0
        Dim ContaImpressao As String = ""
        Dim Descricao As String = ""
        Dim ValorTributo As Double = 0

        If Trim(txtCodigoPrincipal.Text) = "" Then
            Exit Sub
        End If


        'captura das informações da conta contábil para gravação 
        SQL = "Select id, conta_impressao, descricao from " & strBD_PlanoContas & ".`plano_contas` where conta_impressao ='" & TextoSQL(txtContaContabil.Text) & "'"

        If Consultar(SQL, Rst, True) Then
            If Rst.RecordCount > 0 Then
                idContaPar = Rst.Fields("id").Value
                ContaImpressao = Rst.Fields("conta_impressao").Value.ToString
                Descricao = Rst.Fields("descricao").Value.ToString
            End If
        End If
        Rst.Close()

        For i As Integer = 0 To lvItem.Items.Count - 1

            ' The Text is compared with a number, so VB converts it numerically: "01" matches 1.
            ' Non-numeric text throws.
            If lvItem.Items(i).SubItems(0).Text = 1 Or lvItem.Items(i).SubItems(0).Text = 2 Or lvItem.Items(i).SubItems(0).Text = 3 Then

                ' Adds up the column 2 values of rows typed 1, 2 or 3. For example, a type 1 row
                ' of 100 and a type 3 row of 50 give 150.
                ValorTributo = ValorTributo + SetDoubleMySql(lvItem.Items(i).SubItems(2).Text)

            End If
        Next

        ' One flag C line carries the total against the form's account. It is inserted even when
        ' no row matched, with a value of 0.
        SQL = "insert into contabilidade Set "
        SQL = SQL & "Tabela= 1,"
        SQL = SQL & "IdTabela=" & NumeroSQL(txtCodigoPrincipal.Text) & ","
        SQL = SQL & "IdContabil=" & idContaPar & ","
        SQL = SQL & "ContaContabil='" & TextoSQL(ContaImpressao) & "',"
        SQL = SQL & "Descricao='" & TextoSQL(Trim(Descricao)) & "',"
        SQL = SQL & "IdChave= 1,"
        SQL = SQL & "Data='" & Format(dtpDataLancamento.Value, "yyyy-MM-dd") & "',"
        SQL = SQL & "Flag='C',"
        SQL = SQL & "Complemento='" & TextoSQL(txtDescricaoHistorico.Text) & "',"
        SQL = SQL & "Valor=" & SetDoubleMySql(ValorTributo) & ","
        SQL = SQL & "IdUsuario=" & usuario.id & ","
        SQL = SQL & "Datainclusao='" & Format(GetDataHoraMySQL(), "yyyy-MM-dd HH:mm:ss") & "'"

        Executar(SQL, True, True, 0)

        'inclusão dos centros de custos na contabilidade
        For i As Integer = 0 To lvItemCentroCusto.Items.Count - 1

            ' A centre that is not found posts with no account, not with the previous line's.
            idContaPar = 0
            ContaImpressao = ""
            Descricao = ""
            ' Column 0 of each cost-centre row is a centro_custo id. The account comes from that
            ' centre, and column 3 holds the amount.
            SQL = "Select * from centro_custo where id = " & NumeroSQL(lvItemCentroCusto.Items(i).SubItems(0).Text) & ""
            If Consultar(SQL, Rst, True) Then
                If Rst.RecordCount > 0 Then
                    idContaPar = Rst.Fields("id_Conta").Value
                    ContaImpressao = Rst.Fields("conta_impressao").Value.ToString
                    Descricao = Rst.Fields("descricao_conta").Value.ToString
                End If
            End If
            Rst.Close()

            SQL = "insert into contabilidade Set "
            SQL = SQL & "Tabela= 1,"
            SQL = SQL & "IdTabela=" & NumeroSQL(txtCodigoPrincipal.Text) & ","
            SQL = SQL & "IdContabil=" & idContaPar & ","
            SQL = SQL & "ContaContabil='" & TextoSQL(ContaImpressao) & "',"
            SQL = SQL & "Descricao='" & TextoSQL(Trim(Descricao)) & "',"
            SQL = SQL & "IdChave= 1,"
            SQL = SQL & "Data='" & Format(dtpDataLancamento.Value, "yyyy-MM-dd") & "',"
            SQL = SQL & "Flag='D',"
            SQL = SQL & "Complemento='" & TextoSQL(txtDescricaoHistorico.Text) & "',"
            SQL = SQL & "Valor=" & SetDoubleMySql(CDbl(lvItemCentroCusto.Items(i).SubItems(3).Text)) & ","
            SQL = SQL & "IdUsuario=" & usuario.id & ","
            SQL = SQL & "Datainclusao='" & Format(GetDataHoraMySQL(), "yyyy-MM-dd HH:mm:ss") & "'"

            Executar(SQL, True, True, 0)
        Next

    End Sub

    ''' <summary>
    ''' Rewrites the entry's cost rows from lvItem. Tipo "I" also turns on tax-name detection, which
    ''' records a tributo for matching rows.
    ''' </summary>
    Private Sub SalvarCusto(ByVal Tipo As String)
        Dim rst As New ADODB.Recordset
        Dim SQL As String = ""
        Dim ItemTributo As String = ""
        Dim ExisteTributo As String = "N"
        Dim TotalTributo As Double = 0

        If Trim(txtCodigoPrincipal.Text) = "" Then
            Exit Sub
        End If

        'excluir custos dos lançamento anterio
        SQL = " DELETE FROM pagarvalor "
        SQL = SQL & " WHERE IdLancamento = " & NumeroSQL(txtCodigoPrincipal.Text) & ""
        Executar(SQL, True, True, 0)

        'excluir a contabilidade dos custos e tributo antes
        SQL = " Delete From contabilidade "
        SQL = SQL & " WHERE IdTabela = " & NumeroSQL(txtCodigoPrincipal.Text) & ""
        SQL = SQL & " AND Tabela = " & 1
        Executar(SQL, True, True, 0)

        For i As Integer = 0 To lvItem.Items.Count - 1

            ' Columns map as follows: 0 is IdChave, 1 is Custo, 3 is Sinal and 2 is Valor. The
            ' inclusion time here comes from NOW() on the server, not from GetDataHoraMySQL.
            SQL = " INSERT INTO pagarvalor (IdChave, Custo, Sinal, IdLancamento, Valor, IdUsuario, DataInclusao) VALUES  "
            SQL = SQL & "(" & NumeroSQL(lvItem.Items(i).SubItems(0).Text) & ", "
            SQL = SQL & "'" & TextoSQL(lvItem.Items(i).SubItems(1).Text) & "', "
            SQL = SQL & "'" & TextoSQL(lvItem.Items(i).SubItems(3).Text) & "',"
            SQL = SQL & "" & NumeroSQL(txtCodigoPrincipal.Text) & ", "
            SQL = SQL & "'" & SetDoubleMySql(CDbl(lvItem.Items(i).SubItems(2).Text)) & "', "
            SQL = SQL & "" & usuario.id & ", "
            SQL = SQL & "NOW()) "
            Executar(SQL, True, True, 0)

            'para tributos

            SQL = "select * from `tipo_custo` where id=" & NumeroSQL(lvItem.Items(i).SubItems(0).Text)
            If Consultar(SQL, rst, True) Then
                If chkContabilAuto.Checked And rst.Fields("id_conta_contabil").Value > 0 Then
                    SalvarContabil_Tributo(rst.Fields("conta_contabil").Value.ToString, rst.Fields("historico_padrao").Value, _
                                            lvItem.Items(i).SubItems(2).Text, "Custo", rst.Fields("tributo").Value)
                    TotalTributo = TotalTributo + lvItem.Items(i).SubItems(2).Text
                    ExisteTributo = "S"
                End If
                rst.Close()
            End If

            If Tipo = "I" Then
                ItemTributo = ""
                ' Later checks overwrite earlier ones, so a description such as "PIS/COFINS" ends
                ' up as COFINS.
                If InStr(lvItem.Items(i).SubItems(1).Text, "IRRF") Then ItemTributo = "IRRF"
                If InStr(lvItem.Items(i).SubItems(1).Text, "PIS") Then ItemTributo = "PIS"
                If InStr(lvItem.Items(i).SubItems(1).Text, "COFINS") Then ItemTributo = "COFINS"
                If InStr(lvItem.Items(i).SubItems(1).Text, "CSLL") Then ItemTributo = "CSLL"
                If InStr(lvItem.Items(i).SubItems(1).Text, "INSS") Then ItemTributo = "INSS"
                If InStr(lvItem.Items(i).SubItems(1).Text, "ISS") Then ItemTributo = "ISS"
            End If


            ' ItemTributo stays empty unless Tipo is "I", so only that mode records taxes.
            If ItemTributo <> "" Then
                SalvarLancamento_tributos(ItemTributo, CDbl(lvItem.Items(i).SubItems(2).Text))
            End If

        Next

        ' The balancing flag D line uses the summed tax amounts and goes through the non-"Custo"
        ' branch, which takes the form's account.
        If ExisteTributo = "S" Then
            If chkContabilAuto.Checked Then
                SalvarContabil_Tributo("", txtDescricaoHistorico.Text, TotalTributo, "Fornecedor", "")
            End If
        End If
    End Sub

#Region "Fornecedor"

    Private Sub txtCodigoFornecedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles txtCodigoFornecedor.KeyDown

        ' Enter looks up the typed code. F3 opens the search, which calls back LocalizarFavorecido
        ' by name and is limited to active suppliers.
        If e.KeyCode = Keys.Enter And txtCodigoFornecedor.Text.Length > 0 Then
            LocalizarFavorecido(CDbl(txtCodigoFornecedor.Text))
        ElseIf e.KeyCode = Keys.F3 Then
            PesquisarFornecedor(Me, "LocalizarFavorecido", "fornecedor=1 And ativo=1")
        End If

    End Sub

    Private Sub txtCodigoFornecedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles txtCodigoFornecedor.KeyPress

        ' Keeps the field to digits, so the CDbl conversion above receives numeric text.
        SomenteInteger(e.KeyChar, txtCodigoFornecedor, False)

    End Sub

    Private Sub btLocalizarFornecedor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btLocalizarFornecedor.Click

        PesquisarFornecedor(Me, "LocalizarFavorecido", "fornecedor=1 And ativo=1")

    End Sub

    Private Sub btLimparFornecedor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btLimparFornecedor.Click

        ' The account is cleared along with the supplier, so later postings find no account until
        ' a new supplier is chosen.
        txtCodigoFornecedor.Text = ""
        txtDescricaoFornecedor.Text = ""
        Me.txtContaContabil.Text = ""

    End Sub

#End Region

#Region "Historico"

    Public Sub LocalizarHistorico(ByVal id As Double)
        Dim SQL As String = "Select descricao from " & strBD_Contab & ".historico_padrao where id=" & id & " And ativo=1"
        Dim Rst As New ADODB.Recordset

        ' Clearing first means an unknown or inactive id leaves both fields empty. A valid id
        ' shows padded, so 42 shows as 00042.
        txtCodigoHistorico.Text = ""
        txtDescricaoHistorico.Text = ""

        If Consultar(SQL, Rst, True) Then
            If Rst.RecordCount > 0 Then
                txtCodigoHistorico.Text = Format(id, "00000")
                txtDescricaoHistorico.Text = UCase(Rst.Fields("descricao").Value.ToString & " " & txtNumeroDocumento.Text & " - " & txtDescricaoFornecedor.Text)
            End If
        End If

    End Sub

    Private Sub txtDescricaoHistorico_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescricaoHistorico.GotFocus
        ' Selects the whole text on focus, so typing replaces the history instead of appending to
        ' it.
        sender.SelectAll()
    End Sub

    Private Sub txtDescricaoHistorico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles txtDescricaoHistorico.KeyDown

        If e.KeyCode = Keys.Enter Then
            ' Suppressing Enter keeps a line break out of the history and moves focus on instead.
            e.SuppressKeyPress = True
            txtComplementoHistorico.Select()
        End If

    End Sub

    Private Sub txtDescricaoHistorico_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles txtDescricaoHistorico.LostFocus

        ' Removes line breaks and uppercases, because this text is stored as Complemento in each
        ' posting.
        txtDescricaoHistorico.Text = UCase(txtDescricaoHistorico.Text.Replace(vbCr, "").Replace(vbLf, ""))

    End Sub

    Private Sub txtCodigoHistorico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles txtCodigoHistorico.KeyDown

        ' F3 searches active histories. Enter looks up the typed code, but only when the field is
        ' not empty, since CDbl of empty text would throw.
        If e.KeyCode = Keys.F3 Then
            PesquisarHistorico(Me, "LocalizarHistorico", "ativo=1")
        ElseIf e.KeyCode = Keys.Enter And txtCodigoHistorico.Text.Length > 0 Then
            LocalizarHistorico(CDbl(txtCodigoHistorico.Text))
        End If

    End Sub

    Private Sub btLocalizarHistorico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btLocalizarHistorico.Click

        PesquisarHistorico(Me, "LocalizarHistorico", "ativo=1")

    End Sub

    Private Sub btLimparHistorico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btLimparHistorico.Click

        ' Clears both the history code and its text, so SalvarCusto and SalvarContabil_CC post an
        ' empty Complemento until a history is entered again.
        txtCodigoHistorico.Text = ""
        txtDescricaoHistorico.Text = ""

    End Sub

#End Region

#Region "Cabeçalho"

    Private Sub txtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigo.KeyPress

        ' Keeps the entry code to digits, which NumeroSQL relies on when it converts the code.
        SomenteInteger(e.KeyChar, txtCodigo, False)

    End Sub

    Private Sub txtCodigo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodigo.KeyDown

        ' F3 opens the payable-entry search with no filter and calls back LocalizarLanctoPagar.
        ' Enter moves to the next tab stop and wraps after the last one.
        If e.KeyCode = Keys.F3 Then
            PesquisarLanctoPagar(Me, "LocalizarLanctoPagar", "")
        ElseIf e.KeyCode = Keys.Enter Then
            Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
        End If

    End Sub

#End Region

End Class
