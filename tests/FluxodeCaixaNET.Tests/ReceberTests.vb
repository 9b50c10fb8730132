Imports System.IO
Imports FluxodeCaixa.NET

''' <summary>Lançamento a Receber (frmLanctoReceber), from the main window's menu and toolbar button.</summary>
Public Class ReceberTests
    ''' <summary>The registers the entry looks up: payee 5501 (account 9.1), history, contract, centre 5.51.001 (account 9.2).</summary>
    Private Shared Sub Cadastros()
        ' Every register uses fixed ids in the 55xx range with insert ignore, so Abrir can seed
        ' them before each test and a row left by an earlier test is skipped instead of failing on
        ' a duplicate key; account 5501 is '9.1' and account 5502 is '9.2'.
        Executar("insert ignore into plano_contas (id, conta_impressao, descricao) values (5501, '9.1', 'CLIENTES'), (5502, '9.2', 'RECEITA')")
        ' The payee carries account '9.1', which is where the first test expects the credit line
        ' of the entry's accounting ('C 9.1 150.00').
        Executar("insert ignore into fornecedor (id, nome, conta_ctb) values (5501, 'CLIENTE RECEBER', '9.1')")
        Executar("insert ignore into historico_padrao (id, descricao) values (5501, 'RECEBIMENTO')")
        Executar("insert ignore into contrato (id, contrato) values (5501, 'CT-R55')")
        ' The centre is keyed by the masked code '5.51.001' and points at account 5502/'9.2',
        ' where the debit line is expected; Valores types it as '551001' and relies on the Enter
        ' lookup to find it.
        Executar("insert ignore into centro_custo (id, id_string, descricao, id_conta, descricao_conta, conta_impressao) values (5501, '5.51.001', 'CC RECEBER', 5502, 'RECEITA', '9.2')")
    End Sub

    ''' <summary>
    ''' Logs in first and only then seeds the registers, so whatever Entrar prepares runs before the
    ''' inserts; peloBotao chooses between the toolbar button and the menu item as the way the
    ''' screen is opened.
    ''' </summary>
    Private Shared Function Abrir(Optional login As String = "admin", Optional senha As String = "admin", Optional peloBotao As Boolean = False) As frmLanctoReceber
        Dim p = Entrar(login, senha)
        Cadastros()
        ' CObj gives both arms of If the common type Object, since a button and a menu item have
        ' no narrower shared type for Clicar to receive.
        Clicar(If(peloBotao, CObj(p.btLanctoReceber), p.LançamentoToolStripMenuItem))
        Return Aberto(Of frmLanctoReceber)()
    End Function

    ''' <summary>Fills a new entry as a user does: header lookups, one cost, due dates and one cost centre.</summary>
    Private Shared Sub Preencher(f As frmLanctoReceber, numero As String, custo As String, ParamArray vencimentos() As String)
        ' Novo comes first so that each call starts a fresh entry, which lets a test call
        ' Preencher again after a save (REC-7 after a finalized REC-6, or REC-4 repeated) without
        ' touching the entry already stored.
        Clicar(f.BttNovo)
        ' Index 0 is the first of the four document types, stored as TipoDocumento '001' in the
        ' first test.
        f.cbTipoDocumento.SelectedIndex = 0
        f.txtNumeroDocumento.Text = numero
        ' Enter on the code is what triggers the payee lookup that fills txtDescricaoFornecedor
        ' with 'CLIENTE RECEBER'.
        f.txtCodigoFornecedor.Text = "5501" : Tecla(f.txtCodigoFornecedor, Keys.Enter)
        ' The number and the payee are set before this Enter because the history description is
        ' built from all three: 'RECEBIMENTO' + ' REC-1' + ' - CLIENTE RECEBER'.
        f.txtCodigoHistorico.Text = "5501" : Tecla(f.txtCodigoHistorico, Keys.Enter)
        ' The contract is loaded by calling the form's lookup directly with its id, skipping any
        ' search window.
        f.LocalizarContrato(5501)
        Valores(f, custo, vencimentos)
    End Sub

    ''' <summary>One cost, due dates and one cost centre added to the entry on screen.</summary>
    Private Shared Sub Valores(f As frmLanctoReceber, custo As String, ParamArray vencimentos() As String)
        ' Each group of fields sits on its own tab, which is selected before typing, as a user
        ' would, for the costs, then the due dates, then the cost centres.
        f.TabControl1.SelectedTab = f.TabPage1
        ' Cost code 1 is expected back as IdChave 1 with sign '+' in recebervalor.
        f.txtCodCusto.Text = "1" : Tecla(f.txtCodCusto, Keys.Enter)
        ' Amounts are typed in the Brazilian format, so '150,00' is saved as 150.00.
        f.txtValorCusto.Text = custo : Clicar(f.btnAdicionar)
        f.TabControl1.SelectedTab = f.TabPage2
        ' Due date i falls i days after today, so ('100,00', '50,00') gives 100 today and 50
        ' tomorrow, and ordering by DataVencimento reads back '100.00;50.00'.
        For i As Integer = 0 To vencimentos.Length - 1
            f.dtpDataVencimento.Value = Today.AddDays(i)
            f.txtValorVenc.Text = vencimentos(i) : Clicar(f.btnAdicionarVenc)
        Next
        f.TabControl1.SelectedTab = f.TabPage3
        ' Typed without the mask; the Enter lookup is expected to rewrite the field as '5.51.001'.
        f.txtCodigoStringCentroCusto.Text = "551001" : Tecla(f.txtCodigoStringCentroCusto, Keys.Enter)
        ' The centre receives the whole cost, so the cost, due-date and centre totals are equal
        ' and the save's total checks pass.
        f.txtValorCentroCusto.Text = custo : Clicar(f.btnAdicionarCentroCusto)
    End Sub

    <Fact>
    Public Sub Novo_com_consultas_salva_receber_valores_recebimentos_centros_e_contabilidade()
        Dim f = Abrir()
        ' The document-type list holds exactly four items.
        Assert.Equal(4, f.cbTipoDocumento.Items.Count)
        ' The filling runs inside the same Dialogos as the save, so the single recorded message
        ' proves that no lookup raised a dialog of its own.
        Using d As New Dialogos
            Preencher(f, "REC-1", "150,00", "100,00", "50,00")
            Assert.Equal("CLIENTE RECEBER", f.txtDescricaoFornecedor.Text)
            Assert.Equal("RECEBIMENTO REC-1 - CLIENTE RECEBER", f.txtDescricaoHistorico.Text)
            Assert.Equal("CT-R55", f.txtNumeroContrato.Text)
            Assert.Equal("5.51.001", f.txtCodigoStringCentroCusto.Text)
            ' The due-date total is 100 + 50 = 150,00, matching the cost.
            Assert.Equal("150,00", f.txtValorTotVenc.Text)
            Clicar(f.BttSalvar)
            Assert.Equal({"Dados salvos com sucesso."}, d.Mensagens)
        End Using
        ' After a save the new entry's id appears in txtCodigoPrincipal and keys every row checked
        ' below.
        Dim id = CInt(f.txtCodigoPrincipal.Text)
        ' Tipo is stored as 3, the same number that identifies this screen as Tabela in
        ' contabilidade and that frmContabilizacao receives as its Tag.
        Assert.Equal("REC-1|001|5501|3|CT-R55|150.00", Valor("select concat_ws('|', NumeroDocumento, TipoDocumento, Fornecedor, Tipo, Contrato, ValorDocumento) from receber where IdLancamento = @p0", id))
        Assert.Equal("1|+|150.00", Valor("select concat_ws('|', IdChave, Sinal, Valor) from recebervalor where IdLancamento = @p0", id))
        Assert.Equal("100.00;50.00", Valor("select group_concat(ValorPagar order by DataVencimento separator ';') from Recebimentos where IdLancamentos = @p0", id))
        Assert.Equal("5501|5.51.001|150.00", Valor("select concat_ws('|', IdCentroCusto, Codigo, ValorCentroCusto) from recebercentrocusto where IdLancamento = @p0", id))
        ' Ordered by id, the credit on the payee's account is written before the debit on the
        ' centre's account, each for the full 150.00.
        Assert.Equal("C 9.1 150.00;D 9.2 150.00", Valor("select group_concat(concat_ws(' ', Flag, ContaContabil, Valor) order by id separator ';') from contabilidade where Tabela = 3 and IdTabela = @p0", id))
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Pelo_botao_acha_por_codigo_F3_e_Localizar_altera_e_exclui()
        Dim f = Abrir(peloBotao:=True)
        Dim id As String
        ' Three answers are supplied in advance for the dialogs raised during this save, change
        ' and delete cycle; the last one is a Yes.
        Using d As New Dialogos(DialogResult.OK, DialogResult.OK, DialogResult.Yes)
            Preencher(f, "REC-2", "80,00", "80,00")
            Clicar(f.BttSalvar)
            id = f.txtCodigoPrincipal.Text
            ' After Novo, typing the saved id into txtCodigo and pressing Enter reloads it; the
            ' focus is set first, as a user's typing would have it.
            Clicar(f.BttNovo)
            f.txtCodigo.Focus()
            f.txtCodigo.Text = id : Tecla(f.txtCodigo, Keys.Enter)
            ' DoEvents runs the work posted by the Enter before the reloaded fields are read.
            Application.DoEvents()
            Assert.Equal("REC-2", f.txtNumeroDocumento.Text)
            Assert.Equal(1, f.lvItemCentroCusto.Items.Count)
            ' F3 on the code field opens the search over the back-quoted `receber` table.
            Tecla(f.txtCodigo, Keys.F3)
            Assert.Equal("`receber`", Aberto(Of Apoio.UI.frmPesquisaSimples).p3Tabela)
            ' The F3 window is disposed so that the next Aberto returns the window opened by
            ' Localizar and not this one.
            Aberto(Of Apoio.UI.frmPesquisaSimples).Dispose()
            Clicar(f.BttLocalizar)
            Assert.Equal("LocalizarLanctoReceber", Aberto(Of Apoio.UI.frmPesquisaSimples).p2MetodoOrigem)
            ' The search names LocalizarLanctoReceber as its callback; the test calls it with the
            ' id, as choosing a row would.
            f.LocalizarLanctoReceber(CDbl(id))
            f.txtComplementoHistorico.Text = "ALTERADO"
            ' Double-clicking the selected first row of the cost, due-date and centre lists takes
            ' it out, so the entry holds only what Valores adds next: 120,00, not 150 + 120.
            For Each lv In {f.lvItem, f.lvItemVenc, f.lvItemCentroCusto}
                lv.Items(0).Selected = True
                DuploClique(lv)
            Next
            Valores(f, "120,00", "120,00")
            Clicar(f.BttSalvar)
            ' DataAlteracao being set shows that this save updated the existing row instead of
            ' inserting a new one.
            Assert.Equal("ALTERADO 120.00", Valor("select concat_ws(' ', Complemento, ValorDocumento) from receber where IdLancamento = @p0 and DataAlteracao is not null", id))
            Clicar(f.BttExcluir)
            Assert.Equal("Registros Excluidos com sucesso.", d.Ultima)
        End Using
        ' Adding the counts of all five tables gives a single number: 0 shows that Excluir removed
        ' the header, values, receipts, centres and the accounting rows of Tabela 3.
        Assert.Equal(0L, Valor("select (select count(*) from receber where IdLancamento = @p0) + (select count(*) from recebervalor where IdLancamento = @p0)" &
                                " + (select count(*) from Recebimentos where IdLancamentos = @p0) + (select count(*) from recebercentrocusto where IdLancamento = @p0)" &
                                " + (select count(*) from contabilidade where Tabela = 3 and IdTabela = @p0)", id))
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Salvar_de_novo_nao_duplica_e_Novo_depois_de_finalizado_salva()
        Dim f = Abrir()
        Using d As New Dialogos
            Preencher(f, "REC-6", "30,00", "30,00")
            ' Saving the same entry twice must leave one receber row and one Recebimentos row for
            ' the latest id, so the second save updates it instead of adding rows.
            Clicar(f.BttSalvar)
            Clicar(f.BttSalvar)
            Assert.Equal("1 1", Valor("select concat_ws(' ', count(*), (select count(*) from Recebimentos where IdLancamentos = max(IdLancamento))) from receber where NumeroDocumento = 'REC-6'"))
            ' Without automatic posting, an update leaves the accounting rows as they are.
            Executar("update contabilidade set Complemento = 'MANUAL' where Tabela = 3 and IdTabela = @p0", f.txtCodigo.Text)
            ' With automatic posting off, the update keeps both accounting rows (credit and debit)
            ' that were marked 'MANUAL', which is why 2 is expected.
            f.chkContabilAuto.Checked = False
            Clicar(f.BttSalvar)
            Assert.Equal(2L, Valor("select count(*) from contabilidade where Tabela = 3 and IdTabela = @p0 and Complemento = 'MANUAL'", f.txtCodigo.Text))
            ' The entry is finalized directly in the table; reloading it must show the
            ' 'Finalizado' status.
            Executar("update receber set Finalizado = 'S' where NumeroDocumento = 'REC-6'")
            f.LocalizarLanctoReceber(CDbl(f.txtCodigo.Text))
            Assert.Equal("Finalizado", f.LblStatus.Text)
            ' A finalized entry on screen must not block Novo: the new REC-7 still saves.
            Preencher(f, "REC-7", "40,00", "40,00")
            Clicar(f.BttSalvar)
            Assert.Equal("Dados salvos com sucesso.", d.Ultima)
        End Using
        Assert.Equal(1L, Valor("select count(*) from receber where NumeroDocumento = 'REC-7'"))
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Salvar_responde_cada_verificacao_e_nao_grava()
        Dim f = Abrir()
        ' A row with this number already exists, so the duplicate-number check can be reached
        ' later in this test.
        Executar("insert into receber (NumeroDocumento) values ('REC-DUP')")
        ' Selects today's row in bloquear by Dia, Mes and Ano, all taken from the clock when the
        ' test runs.
        Dim hoje = "Dia = " & Today.Day & " and Mes = " & Today.Month & " and Ano = " & Today.Year
        Using d As New Dialogos
            Clicar(f.BttNovo)
            ' Saving an empty new entry must name the missing document number in its list of
            ' required fields.
            Clicar(f.BttSalvar)
            Assert.Contains("- Nº Documento", d.Ultima)
            ' A cost of 90 with a single due date of 60 gets past the required fields and stops at
            ' the total check.
            Preencher(f, "REC-3", "90,00", "60,00")
            Clicar(f.BttSalvar)
            Assert.Equal("Valor do custo diferente do valor do vencimento, Verifique!", d.Ultima)
            f.TabControl1.SelectedTab = f.TabPage2
            f.dtpDataVencimento.Value = Today.AddDays(1)
            ' A second due date of 30 tomorrow brings the total to 60 + 30 = 90, so the next save
            ' reaches the duplicate-number check.
            f.txtValorVenc.Text = "30,00" : Clicar(f.btnAdicionarVenc)
            f.txtNumeroDocumento.Text = "REC-DUP"
            Clicar(f.BttSalvar)
            Assert.Equal("Numero do documento já existe, verifique!", d.Ultima)
            f.txtNumeroDocumento.Text = "REC-3"
            ' January 1 of next year must be refused as a closed period.
            f.dtpDataLancamento.Value = New Date(Today.Year + 1, 1, 1)
            Clicar(f.BttSalvar)
            Assert.Equal("Esse período está fechado.", d.Ultima)
            f.dtpDataLancamento.Value = Today
            ' Blocks today's period for one save only; the Finally unblocks it even if the click
            ' throws, so later tests are not left blocked.
            Executar("update bloquear set bloqueado = 'S' where " & hoje)
            Try
                Clicar(f.BttSalvar)
            Finally
                Executar("update bloquear set bloqueado = 'N' where " & hoje)
            End Try
            Assert.Equal("Esse período está bloqueado.", d.Ultima)
            ' None of the refused attempts showed the success message, and no REC-3 row exists
            ' afterwards.
            Assert.DoesNotContain("Dados salvos com sucesso.", d.Mensagens)
        End Using
        Assert.Equal(0L, Valor("select count(*) from receber where NumeroDocumento = 'REC-3'"))
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Falha_ao_salvar_nao_diz_que_salvou()
        Dim f = Abrir()
        Using d As New Dialogos
            Preencher(f, "REC-4", "10,00", "10,00")
            ' Unreadable totals make the save fail; Assert.Single shows that the failure message
            ' is the only one shown, with no success message beside it.
            f.txtValorTotCusto.Text = "x" : f.txtValorTotVenc.Text = "x" : f.txtValorTotCentroCusto.Text = ""
            Clicar(f.BttSalvar)
            Assert.StartsWith("Não foi possível completar: Mensagem N°: 13 (", Assert.Single(d.Mensagens))
            ' An error in a check: nothing is saved.
            Preencher(f, "REC-4", "10,00", "10,00")
            ' Corrupting the first cost row makes a check fail before any write, so no REC-4 row
            ' may exist.
            f.lvItem.Items(0).Text = "x"
            Clicar(f.BttSalvar)
            Assert.StartsWith("Não foi possível completar: Mensagem N°: 13 (", d.Ultima)
            Assert.Equal(0L, Valor("select count(*) from receber where NumeroDocumento = 'REC-4'"))
            ' An error after the first writes of an update: they are undone.
            Preencher(f, "REC-4", "10,00", "10,00")
            ' This save succeeds and stores REC-4; the next one, after the due value is corrupted,
            ' is an update that fails partway.
            Clicar(f.BttSalvar)
            f.lvItemVenc.Items(0).SubItems(2).Text = "x"
            Clicar(f.BttSalvar)
            Assert.StartsWith("Não foi possível completar: Mensagem N°: 13 (", d.Ultima)
        End Using
        ' Still exactly one Recebimentos row for the saved entry: the writes made before the
        ' failure were undone, not doubled or lost.
        Assert.Equal(1L, Valor("select count(*) from Recebimentos where IdLancamentos = @p0", f.txtCodigo.Text))
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Anexa_arquivo_lista_e_abre_contabilizacao()
        Dim f = Abrir()
        ' The file to attach is written under the temp folder, so the test needs no fixed path of
        ' its own.
        Dim arquivo = Path.Combine(Directory.CreateDirectory(Path.Combine(Path.GetTempPath, "anexo-receber")).FullName, "anexo-receber.txt")
        File.WriteAllText(arquivo, "nf")
        ' The timer runs on the UI thread and keeps firing while a modal dialog pumps messages, so
        ' it can press the accept button of any visible DialogForm that would otherwise block
        ' Clicar.
        Using d As New Dialogos, escolha As New Timer With {.Interval = 50}
            Preencher(f, "REC-5", "20,00", "20,00")
            Clicar(f.BttSalvar)
            ' Attachments go to a folder named after the entry's id; it is deleted first so that
            ' files from an earlier run do not change the listing.
            Dim pasta = "C:/NF/IdLanc" & f.txtCodigo.Text
            If Directory.Exists(pasta) Then Directory.Delete(pasta, True)
            f.TabControl1.SelectedTab = f.TabPage4
            f.openFile.FileName = arquivo
            AddHandler escolha.Tick, Sub()
                                         For Each x In Application.OpenForms.Cast(Of Form).Where(Function(j) j.Visible AndAlso j.GetType.Name = "DialogForm").ToList
                                             ' BeginInvoke posts the click instead of running it
                                             ' inside the Tick handler, so the dialog closes from
                                             ' its own message loop.
                                             x.BeginInvoke(New Action(AddressOf CType(x.AcceptButton, Button).PerformClick))
                                         Next
                                     End Sub
            escolha.Start()
            Clicar(f.btSalvarArq)
            Assert.Equal("Arquivo anexado com sucesso.", d.Ultima)
            ' A file chosen from the entry's own folder stays attached.
            f.openFile.FileName = Path.GetFullPath(Path.Combine(pasta, "anexo-receber.txt"))
            Clicar(f.btSalvarArq)
            Assert.Equal({"Dados salvos com sucesso.", "Arquivo anexado com sucesso.", "Arquivo anexado com sucesso."}, d.Mensagens)
            Assert.Equal("nf", File.ReadAllText(Path.Combine(pasta, "anexo-receber.txt")))
            ' Several files chosen at once are all attached.
            File.WriteAllText(arquivo & "2", "nf2")
            File.WriteAllText(arquivo & "3", "nf3")
            ' Several files are given in one FileName as quoted names separated by a space; both
            ' must be copied.
            f.openFile.FileName = """" & arquivo & "2"" """ & arquivo & "3"""
            Clicar(f.btSalvarArq)
            Assert.Equal({"nf2", "nf3"}, {File.ReadAllText(Path.Combine(pasta, "anexo-receber.txt2")), File.ReadAllText(Path.Combine(pasta, "anexo-receber.txt3"))})
            Clicar(f.btPesquisaArq)
            Assert.Equal({"anexo-receber.txt", "anexo-receber.txt2", "anexo-receber.txt3"},
                         f.lvArquivos.Items.Cast(Of ListViewItem).Select(Function(i) Path.GetFileName(i.Text.Replace("\", "/"))).OrderBy(Function(n) n))
            ' The accounting screen must open with Tag 3 and the entry's id, its value '20,00' and
            ' its history description.
            Clicar(f.BttContabilizacao)
        End Using
        Dim c = Aberto(Of frmContabilizacao)()
        Assert.True(c.Visible)
        Assert.Equal(3, c.Tag)
        Assert.Equal({f.txtCodigoPrincipal.Text, "20,00", f.txtDescricaoHistorico.Text}, {c.txtCodigoPrincipal.Text, c.txtValorCusto.Text, c.txtDescricaoHistorico.Text})
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Valor_do_centro_de_custo_aceita_uma_so_virgula()
        Dim f = Abrir()
        Clicar(f.BttNovo)
        ' '12 3' contains a space and matches no centre, so the lookup leaves the numeric code
        ' empty.
        f.txtCodigoStringCentroCusto.Text = "12 3" : Ambiente.Tecla(f.txtCodigoStringCentroCusto, Keys.Enter)
        Assert.Equal("", f.txtCodigoCentroCusto.Text)
        f.txtValorCentroCusto.Text = "1,5"
        Dim tecla As New KeyPressEventArgs(","c)
        ' OnKeyPress is protected, so it is called through reflection; with '1,5' already holding
        ' a comma, a second comma must be swallowed by setting KeyChar to the null char.
        f.txtValorCentroCusto.GetType.GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.txtValorCentroCusto, {tecla})
        Assert.Equal(ControlChars.NullChar, tecla.KeyChar)
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Perfil_consulta_nao_salva_nem_exclui()
        ' A user with perfil_menus 2 is created once; insert ignore lets the test run again
        ' without a duplicate-key error.
        Executar("insert ignore into selteza.usuarios (nome, login, senha, perfil_menus) values ('Consulta Receber', 'consrec', 'c1', 2)")
        Dim f = Abrir("consrec", "c1")
        ' Or on Booleans is false only when both buttons are disabled, checked both on opening and
        ' after Novo.
        Assert.False(f.BttSalvar.Enabled Or f.BttExcluir.Enabled)
        Clicar(f.BttNovo)
        Assert.False(f.BttSalvar.Enabled Or f.BttExcluir.Enabled)
        FecharTudo()
    End Sub
End Class
