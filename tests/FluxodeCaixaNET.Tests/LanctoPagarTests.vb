Imports System.IO
Imports System.Reflection
Imports FluxodeCaixa.NET

''' <summary>
''' Lançamento a Pagar from the program's start (menu or toolbar button): new entry with its lookups, save, find by
''' code, change, delete, the checks of Salvar, the tax payable of an IRRF cost, attachments and Contabilização.
''' The search window hands the chosen id to the Localizar* methods; the tests call them as it does.
''' </summary>
Public Class LanctoPagarTests

    ''' <summary>
    ''' Ids of the registers Cadastros makes, shared by every test; a positive idFornecedor marks
    ''' them as already made.
    ''' </summary>
    Private Shared idFornecedor, idReceita, idHistorico, idContrato, idCentro, idContaIrrf As Integer

    ''' <summary>
    ''' Runs the insert, then reads last_insert_id(), the auto-increment id of the row just
    ''' inserted, so callers get the new id without knowing the table's key column.
    ''' </summary>
    Private Shared Function Inserir(sql As String, ParamArray valores() As Object) As Integer
        Executar(sql, valores)
        Return CInt(Valor("select last_insert_id()"))
    End Function

    ''' <summary>The registers the entries use (the databases are made once per run).</summary>
    Private Shared Sub Cadastros()
        ' Returns at once after the first call, so later tests reuse the same rows instead of
        ' inserting them again.
        If idFornecedor > 0 Then Return
        ' Expense account 1.01.901: the cost centre below points at it, and it gives the debit
        ' line "D 1.01.901" the tests expect.
        Dim idDespesa = Inserir("insert into plano_contas (conta, conta_impressao, descricao) values ('101901', '1.01.901', 'DESPESAS ADMINISTRATIVAS')")
        ' Supplier account 2.01.901: the supplier below names it by its print code in conta_ctb,
        ' which gives the credit line "C 2.01.901".
        Inserir("insert into plano_contas (conta, conta_impressao, descricao) values ('201901', '2.01.901', 'FORNECEDORES')")
        ' Kept for the IRRF test, which points cost type 4 at this account so the tax posts as "C
        ' 2.02.901".
        idContaIrrf = Inserir("insert into plano_contas (conta, conta_impressao, descricao) values ('202901', '2.02.901', 'IRRF A RECOLHER')")
        idFornecedor = Inserir("insert into fornecedor (nome, conta_ctb) values ('PAPELARIA PAGAR LTDA', '2.01.901')")
        ' A supplier with no account, used as the payee of the tax guide in the IRRF test.
        idReceita = Inserir("insert into fornecedor (nome) values ('RECEITA FEDERAL PAGAR')")
        idHistorico = Inserir("insert into historico_padrao (descricao) values ('PAGO NF')")
        idContrato = Inserir("insert into contrato (contrato, Contratada) values ('CT-77', 'PAPELARIA')")
        ' id_conta is bound to idDespesa through @p0, linking the centre to the expense account
        ' that its postings debit.
        idCentro = Inserir("insert into centro_custo (id_string, descricao, id_conta, descricao_conta, conta_impressao) values ('9.77.901', 'ADMINISTRACAO PAGAR', @p0, 'DESPESAS ADMINISTRATIVAS', '1.01.901')", idDespesa)
    End Sub

    ''' <summary>Opens the form from the menu (or the toolbar button) after logging in.</summary>
    Private Shared Function Abrir(Optional pelaBarra As Boolean = False) As frmLanctoPagar
        ' Entrar logs in and hands back the main form, whose menu item and toolbar button open the
        ' entry screen.
        Dim p = Entrar()
        Cadastros()
        ' CObj gives both branches of If one type, since the toolbar button and the menu item are
        ' different control types.
        Clicar(If(pelaBarra, CObj(p.btLanctoPagar), p.menuMovimentacaoContasPagarLancamento))
        Return Aberto(Of frmLanctoPagar)()
    End Function

    ''' <summary>
    ''' Picks the cost type by id the way the search window would, then sets its value and clicks
    ''' Adicionar. Id 1 shows as "VALOR DO DOCUMENTO", as later asserts confirm.
    ''' </summary>
    Private Shared Sub Custo(f As frmLanctoPagar, id As Integer, valor As String)
        f.LocalizarCusto(id)
        f.txtValorCusto.Text = valor
        Clicar(f.btnAdicionar)
    End Sub

    ''' <summary>
    ''' Switches to the due-date tab before filling it. Values are pt-BR text with a comma as the
    ''' decimal mark.
    ''' </summary>
    Private Shared Sub Vencimento(f As frmLanctoPagar, dias As Integer, valor As String)
        f.TabControl1.SelectedTab = f.TabPage2
        f.dtpDataVencimento.Value = Today.AddDays(dias)
        f.txtValorVenc.Text = valor
        Clicar(f.btnAdicionarVenc)
    End Sub

    ''' <summary>
    ''' Novo, then a whole entry as a user fills it: header by its lookups, the document value (and a tax line),
    ''' one due date of the cost total (or of venc) and one cost centre of the gross value.
    ''' </summary>
    Private Shared Function Novo(doc As String, Optional pelaBarra As Boolean = False, Optional imposto As Integer = 0,
                                 Optional venc As String = Nothing, Optional codigoDesconhecido As String = Nothing) As frmLanctoPagar
        Dim f = Abrir(pelaBarra)
        Using d As New Dialogos
            ' Two ways to start an entry: the Novo button, or typing an unknown code and leaving
            ' the box. The second shows "Código não encontrado!" and leaves a blank entry to fill.
            If codigoDesconhecido Is Nothing Then
                Clicar(f.BttNovo)
            Else
                ' Focus, then text, then focus elsewhere, so the code box's leave handler runs as
                ' it does when a user tabs out.
                f.txtCodigo.Focus() : f.txtCodigo.Text = codigoDesconhecido : f.txtNumeroDocumento.Focus()
                Assert.Equal({"Código não encontrado!"}, d.Mensagens)
                ' Cleared so the closing Assert.Empty checks only the filling steps.
                d.Mensagens.Clear()
            End If
            ' The first document type, which loads back as "001 - NOTA FISCAL".
            f.cbTipoDocumento.SelectedIndex = 0
            f.txtNumeroDocumento.Text = doc
            f.LocalizarFavorecido(idFornecedor)
            f.LocalizarHistorico(idHistorico)
            f.LocalizarContrato(idContrato)
            f.txtComplementoHistorico.Text = "PAPEL A4"
            f.TabControl1.SelectedTab = f.TabPage1
            ' With only cost 1 at 1.000,00 the cost total is 1.000,00. With imposto = 4 the extra
            ' 15,00 line makes it 985,00, so that line is subtracted.
            Custo(f, 1, "1.000,00")
            If imposto > 0 Then Custo(f, imposto, "15,00")
            ' By default the due date takes the cost total's text, so cost and due totals match.
            ' Passing venc makes them differ, for the Salvar check.
            Vencimento(f, 30, If(venc, f.txtValorTotCusto.Text))
            f.TabControl1.SelectedTab = f.TabPage3
            f.LocalizarCentroCusto(idCentro)
            ' The centre takes the gross 1.000,00, not the net cost total, even when a tax line is
            ' present.
            f.txtValorCentroCusto.Text = "1.000,00"
            Clicar(f.btnAdicionarCentroCusto)
            ' Any message box during filling fails the test.
            Assert.Empty(d.Mensagens)
        End Using
        Return f
    End Function

    ''' <summary>
    ''' Exactly the success message must appear; a failed check shows a different message instead.
    ''' </summary>
    Private Shared Sub Salvar(f As frmLanctoPagar)
        Using d As New Dialogos
            Clicar(f.BttSalvar)
            Assert.Equal({"Dados salvos com sucesso."}, d.Mensagens)
        End Using
    End Sub

    ''' <summary>A saved entry found again by its code (typed, then leaving the box) in a form opened from the toolbar button.</summary>
    Private Shared Function Salvo(doc As String) As frmLanctoPagar
        Dim f = Novo(doc)
        Salvar(f)
        ' The code is kept as text so the reloaded form can be compared against it.
        Dim id = f.txtCodigoPrincipal.Text
        f.Close()
        ' Reopens from the main form's toolbar button, so loading is tested in a fresh form.
        Clicar(Aberto(Of frmPrincipal)().btLanctoPagar)
        f = Aberto(Of frmLanctoPagar)()
        f.txtCodigo.Focus()
        ' CInt then CStr types the code as a plain number, without any leading zeros the box may
        ' show.
        f.txtCodigo.Text = CStr(CInt(id))
        f.txtNumeroDocumento.Focus()
        ' Equality with the saved text shows the load found the same entry and displayed it the
        ' same way.
        Assert.Equal(id, f.txtCodigoPrincipal.Text)
        Return f
    End Function

    ''' <summary>
    ''' Joins the posting rows with Tabela 1 and IdTabela = id, in insertion order, as "Flag Account
    ''' Value; …", for example "C 2.01.901 1000.00; D 1.01.901 1000.00".
    ''' </summary>
    Private Shared Function Contabil(id As Object) As String
        Return CStr(Valor("select group_concat(concat(Flag, ' ', ContaContabil, ' ', Valor) order by id separator '; ') from contabilidade where Tabela = 1 and IdTabela = @p0", id))
    End Function

    <Fact>
    Public Sub Novo_e_salvar_grava_pagar_custos_vencimentos_centros_e_contabilidade()
        Dim f = Novo("NF-1001")
        ' All three totals come from the single 1.000,00 cost, due date and centre that Novo adds.
        Assert.Equal("1.000,00", f.txtValorTotCusto.Text)
        Assert.Equal("1.000,00", f.txtValorTotVenc.Text)
        Assert.Equal("1.000,00", f.txtValorTotCentroCusto.Text)
        ' These fields are filled only here, to check that they reach the pagar row. "18,00" is
        ' stored as 18.00.
        f.txtserie.Text = "1" : f.txtchave.Text = "CH-1001" : f.txtcfop.Text = "5102" : f.txticms.Text = "18,00"
        Salvar(f)
        Dim id = CInt(f.txtCodigoPrincipal.Text)
        ' Stored decimals use a dot, and type 001 is the combo's first item.
        Assert.Equal("NF-1001|001|" & idFornecedor & "|CT-77|PAPEL A4|1000.00|1|1|CH-1001|5102|18.00",
                     Valor("select concat_ws('|', NumeroDocumento, TipoDocumento, Fornecedor, Contrato, Complemento, ValorDocumento, Tipo, serie, chave, cfop, icms) from pagar where IdLancamento = @p0", id))
        Assert.Equal("1 VALOR DO DOCUMENTO + 1000.00", Valor("select group_concat(concat_ws(' ', IdChave, Custo, Sinal, Valor)) from pagarvalor where IdLancamento = @p0", id))
        Assert.Equal(Format(Today.AddDays(30), "yyyy-MM-dd") & " NF-1001 1000.00", Valor("select group_concat(concat_ws(' ', date(DataVencimento), Documento, ValorPagar)) from Vencimentos where IdLancamentos = @p0", id))
        Assert.Equal(idCentro & " 9.77.901 1000.00", Valor("select group_concat(concat_ws(' ', IdCentroCusto, Codigo, ValorCentroCusto)) from pagarcentrocusto where IdLancamento = @p0", id))
        ' One credit to the supplier's account and one debit to the centre's account, each of the
        ' gross value.
        Assert.Equal("C 2.01.901 1000.00; D 1.01.901 1000.00", Contabil(id))
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Codigo_nao_encontrado_e_depois_um_lancamento_novo_salva()
        ' After the not-found message, the same form still takes a new entry and saves it.
        Dim f = Novo("NF-2002", codigoDesconhecido:="99999")
        Salvar(f)
        Assert.Equal("NF-2002", Valor("select NumeroDocumento from pagar where IdLancamento = @p0", CInt(f.txtCodigoPrincipal.Text)))
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Localizar_pelo_codigo_traz_cabecalho_custos_vencimentos_centros_e_totais()
        Dim f = Salvo("NF-1002")
        Assert.Equal(f.txtCodigoPrincipal.Text, f.txtCodigo.Text)
        Assert.Equal("NF-1002", f.txtNumeroDocumento.Text)
        Assert.Equal("PAPELARIA PAGAR LTDA", f.txtDescricaoFornecedor.Text)
        Assert.Equal("001 - NOTA FISCAL", f.cbTipoDocumento.Text)
        Assert.Equal("CT-77", f.txtNumeroContrato.Text)
        ' icms was never filled for this entry, so it loads as 0,00.
        Assert.Equal("0,00", f.txticms.Text)
        Assert.Equal("", f.LblStatus.Text)
        ' A cost line loads as its five-digit code, description, pt-BR value and sign.
        Assert.Equal({"00001", "VALOR DO DOCUMENTO", "1.000,00", "+"}, f.lvItem.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))
        Assert.Equal({Format(Today.AddDays(30), "dd/MM/yyyy"), "NF-1002", "1.000,00", "", ""}, f.lvItemVenc.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))
        Assert.Equal({Format(idCentro, "00000"), "9.77.901", "ADMINISTRACAO PAGAR", "1.000,00"}, f.lvItemCentroCusto.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))
        Assert.Equal("1.000,00", f.txtValorTotVenc.Text)
        Using d As New Dialogos
            ' An id that does not exist shows the message and clears the loaded code.
            f.LocalizarLanctoPagar(999999)
            Assert.Equal("Código não encontrado!", d.Ultima)
        End Using
        Assert.Equal("", f.txtCodigoPrincipal.Text)
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Alterar_e_salvar_atualiza_o_cabecalho_e_refaz_vencimentos_e_contabilidade()
        Dim f = Salvo("NF-1003")
        Dim id = CInt(f.txtCodigoPrincipal.Text)
        f.txtComplementoHistorico.Text = "PAPEL A3"
        f.TabControl1.SelectedTab = f.TabPage2
        f.lvItemVenc.Items(0).Selected = True
        ' Double-clicking the selected due date takes it out of the list. The two added next
        ' (600,00 + 400,00 = 1.000,00) replace it; if the old one stayed, the due total would be
        ' 2.000,00 and Salvar would fail.
        DuploClique(f.lvItemVenc)
        Using d As New Dialogos
            Vencimento(f, 30, "600,00")
            Vencimento(f, 60, "400,00")
            Assert.Empty(d.Mensagens)
        End Using
        Salvar(f)
        ' Saving a loaded entry updates its row rather than inserting a second one.
        Assert.Equal(1, CInt(Valor("select count(*) from pagar where NumeroDocumento = 'NF-1003'")))
        Assert.Equal("PAPEL A3", Valor("select Complemento from pagar where IdLancamento = @p0", id))
        Assert.Equal("600.00 400.00", Valor("select group_concat(ValorPagar order by DataVencimento separator ' ') from Vencimentos where IdLancamentos = @p0", id))
        ' The postings are rewritten, not added to, on each save.
        Assert.Equal("C 2.01.901 1000.00; D 1.01.901 1000.00", Contabil(id))
        ' A centre no longer registered posts with no account; without automatic posting nothing is posted.
        f.lvItemCentroCusto.Items.Add("99999").SubItems.AddRange({"9.99.999", "SUMIDO", "0,00"})
        Salvar(f)
        ' The double space is the empty account between the flag and the 0.00 value.
        Assert.Equal("C 2.01.901 1000.00; D 1.01.901 1000.00; D  0.00", Contabil(id))
        f.chkContabilAuto.Checked = False
        Salvar(f)
        ' MySQL's count(*) comes back as a Long, hence 0L.
        Assert.Equal(0L, Valor("select count(*) from contabilidade where Tabela = 1 and IdTabela = @p0", id))
        ' An error after the first writes of the update: they are undone.
        f.lvItemVenc.Items(0).SubItems(2).Text = "x"
        Using d As New Dialogos
            ' "x" in the value column makes the save fail partway through.
            Clicar(f.BttSalvar)
            Assert.StartsWith("Não foi possível completar: Mensagem N°: 13 (", Assert.Single(d.Mensagens))
        End Using
        ' The two due dates from the earlier save are still there, so the failed update's writes
        ' were rolled back.
        Assert.Equal(2L, Valor("select count(*) from Vencimentos where IdLancamentos = @p0", id))
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Excluir_apaga_o_lancamento_com_suas_linhas()
        Dim f = Salvo("NF-1004")
        Dim id = CInt(f.txtCodigoPrincipal.Text)
        ' Yes answers the confirmation; the success box that follows gets OK, because the queue is
        ' empty by then.
        Using d As New Dialogos(DialogResult.Yes)
            Clicar(f.BttExcluir)
            Assert.Equal({"Tem certeza que deseja excluir o Lacto " & Format(id, "00000") & " ?", "Registros Excluidos com sucesso."}, d.Mensagens)
        End Using
        Assert.Equal("", f.txtCodigoPrincipal.Text)
        ' The sum of the counts across the five tables is 0 only if every related row is gone.
        Assert.Equal(0, CInt(Valor("select (select count(*) from pagar where IdLancamento = @p0) + (select count(*) from pagarvalor where IdLancamento = @p0)" &
                                   " + (select count(*) from Vencimentos where IdLancamentos = @p0) + (select count(*) from pagarcentrocusto where IdLancamento = @p0)" &
                                   " + (select count(*) from contabilidade where Tabela = 1 and IdTabela = @p0)", id)))
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Salvar_responde_cada_verificacao_com_sua_mensagem()
        ' A due date of 900,00 against a 1.000,00 cost sets up the cost-versus-due check.
        Dim f = Novo("NF-1005", venc:="900,00")
        ' An existing document number, to trip the duplicate check.
        Executar("insert into pagar (NumeroDocumento, Tipo) values ('NF-DUP', 1)")
        ' Blocks 15 January of next year. The update keeps the row blocked if one is already
        ' there.
        Executar("insert into bloquear (Dia, Mes, Ano, bloqueado) values (15, 1, @p0, 'S') on duplicate key update bloqueado = 'S'", Today.Year + 1)
        Using d As New Dialogos
            Clicar(f.btLimparFornecedor)
            Clicar(f.BttSalvar)
            ' The checks answer in this order: required fields, cost against due, duplicate
            ' number, closed period, blocked day.
            Assert.Equal("Preencha o(s) campo(s) obrigatório(s):" & vbNewLine & "- Fornecedor" & vbNewLine, d.Ultima)
            f.LocalizarFavorecido(idFornecedor)
            Clicar(f.BttSalvar)
            Assert.Equal("Valor do custo diferente do valor do vencimento, Verifique!", d.Ultima)
            ' Another 100,00 brings the due total to 1.000,00, so the next check is reached.
            Vencimento(f, 60, "100,00")
            f.txtNumeroDocumento.Text = "NF-DUP"
            Clicar(f.BttSalvar)
            Assert.Equal("Numero do documento já existe, verifique!", d.Ultima)
            f.txtNumeroDocumento.Text = "NF-1005"
            f.dtpDataLancamento.Value = New Date(Today.Year + 1, 1, 16)
            Clicar(f.BttSalvar)
            Assert.Equal("Esse período está fechado.", d.Ultima)
            f.dtpDataLancamento.Value = New Date(Today.Year + 1, 1, 15)
            Clicar(f.BttSalvar)
            ' The 15th is the blocked day; the 16th was reported as closed instead.
            Assert.Equal("Esse período está bloqueado.", d.Ultima)
            ' An error in a check: nothing is saved.
            f.dtpDataLancamento.Value = Today
            ' A bad centre value and an empty centre total make the check itself throw.
            f.lvItemCentroCusto.Items(0).SubItems(3).Text = "x" : f.txtValorTotCentroCusto.Text = ""
            Clicar(f.BttSalvar)
            Assert.StartsWith("Não foi possível completar: Mensagem N°: 13 (", d.Ultima)
            ' Five check messages plus the error message.
            Assert.Equal(6, d.Mensagens.Count)
        End Using
        Assert.Equal(0, CInt(Valor("select count(*) from pagar where NumeroDocumento = 'NF-1005'")))
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Custo_de_IRRF_gera_a_guia_a_pagar_com_lacto_tributos_e_contabilidade()
        Preparar()
        Cadastros()
        ' Gives cost type 4 a payee, centre and account, so that a cost of that type yields a tax
        ' guide.
        Executar("update tipo_custo set id_fornecedor = @p0, id_centrocusto = @p1, cod_centrocusto = '9.77.901', desc_centrocusto = 'ADMINISTRACAO PAGAR'," &
                 " id_conta_contabil = @p2, conta_contabil = '2.02.901' where id = 4", idReceita, idCentro, idContaIrrf)
        ' Cost type 4 adds a 15,00 line, so the net is 1.000,00 − 15,00 = 985,00.
        Dim f = Novo("NF-1006", pelaBarra:=True, imposto:=4)
        Assert.Equal("985,00", f.txtValorTotCusto.Text)
        Salvar(f)
        Dim id = CInt(f.txtCodigoPrincipal.Text)
        Dim guia = Valor("select id from lacto_tributos where idlanc_nf = @p0", id)
        ' The guide's competence is this month; it falls due a month from today, at 15.00, unpaid
        ' ('N').
        Assert.Equal("NF-1006|" & idReceita & "|" & Format(Today, "yyyy-MM") & "|IRRF|" & Format(Today.AddMonths(1), "yyyy-MM-dd") & "|15.00|N",
                     Valor("select concat_ws('|', NotaFiscal, idfornecedor, competencia, tributo, Datavencimento, ValorPrincipal, pago) from lacto_tributos where id = @p0", guia))
        ' The guide is also a pagar entry of type 52, whose description names the invoice.
        Assert.Equal("IRRF|52|" & idReceita & "|IRRF RETIDO NF NF-1006|15.00",
                     Valor("select concat_ws('|', NumeroDocumento, TipoDocumento, Fornecedor, Descricao, ValorDocumento) from pagar where IdLancamento = @p0", guia))
        ' The guide has one value line, one due date and one centre.
        Assert.Equal("15.00 15.00 " & idCentro, Valor("select concat_ws(' ', (select Valor from pagarvalor where IdLancamento = @p0), (select ValorPagar from Vencimentos where IdLancamentos = @p0)," &
                                                       " (select IdCentroCusto from pagarcentrocusto where IdLancamento = @p0))", guia))
        ' The invoice's postings list the tax pair (credit to the IRRF account, debit to the
        ' supplier) before the gross pair.
        Assert.Equal("C 2.02.901 15.00; D 2.01.901 15.00; C 2.01.901 1000.00; D 1.01.901 1000.00", Contabil(id))
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Salvar_de_novo_nao_duplica_e_anexar_copia_para_a_pasta_do_lancamento_e_lista()
        Dim f = Novo("NF-1007")
        Salvar(f)
        ' A second save of the same form updates it; the next assert finds one entry and one due
        ' date.
        Salvar(f)
        Assert.Equal("1 1", Valor("select concat_ws(' ', count(*), (select count(*) from Vencimentos where IdLancamentos = max(IdLancamento))) from pagar where NumeroDocumento = 'NF-1007'"))
        ' The program's folder is the entry assembly's (here the test runner's); the test leaves nothing there.
        Dim arq = Path.Combine(Path.GetDirectoryName(Assembly.GetEntryAssembly.Location), "Arq")
        ' The attachments folder is named after the entry code; it is deleted first so leftovers
        ' cannot affect the listing.
        Dim pasta = Path.Combine(arq, "IdLanc_" & f.txtCodigo.Text)
        If Directory.Exists(pasta) Then Directory.Delete(pasta, True)
        ' A small temp folder holds the file to attach.
        Dim arquivo = Path.Combine(Directory.CreateDirectory(Path.Combine(Path.GetTempPath, "anexo-pagar")).FullName, "nota-pagar.txt")
        File.WriteAllText(arquivo, "NF-1007")
        f.TabControl1.SelectedTab = f.TabPage4
        f.openFile.FileName = arquivo
        ' Under Mono the file dialog is a modal form: its Open button takes the name already set (a small folder, and
        ' a short wait, keep clear of Mono's thumbnail thread, which can deadlock an early Open in a large folder).
        Using d As New Dialogos, t As New Timer With {.Interval = 300}
            AddHandler t.Tick, Sub()
                                   ' Mono's file dialog runs as a modal form named DialogForm.
                                   ' Clicking its AcceptButton confirms the name already set.
                                   For Each j In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso x.GetType.Name = "DialogForm").ToList
                                       j.AcceptButton.PerformClick()
                                   Next
                               End Sub
            t.Start()
            Clicar(f.btSalvarArq)
            Assert.Equal({"Arquivo anexado com sucesso."}, d.Mensagens)
            ' The same file chosen from the entry's own folder stays attached; several files chosen at once are all copied.
            f.openFile.FileName = Path.Combine(pasta, "nota-pagar.txt")
            Clicar(f.btSalvarArq)
            File.WriteAllText(arquivo & "2", "NF-1007-2")
            File.WriteAllText(arquivo & "3", "NF-1007-3")
            ' Two quoted names in one FileName string stand for a selection of several files.
            f.openFile.FileName = """" & arquivo & "2"" """ & arquivo & "3"""
            Clicar(f.btSalvarArq)
            ' One success message per click, including the click that attached two files.
            Assert.Equal({"Arquivo anexado com sucesso.", "Arquivo anexado com sucesso.", "Arquivo anexado com sucesso."}, d.Mensagens)
        End Using
        ' The copies keep their names and contents.
        Assert.Equal({"NF-1007", "NF-1007-2", "NF-1007-3"}, {"nota-pagar.txt", "nota-pagar.txt2", "nota-pagar.txt3"}.Select(Function(a) File.ReadAllText(Path.Combine(pasta, a))))
        ' Reloading the entry fills the attachment list from the folder. It is sorted before
        ' comparing, because no order is assumed.
        f.LocalizarLanctoPagar(CDbl(f.txtCodigo.Text))
        Assert.Equal({"nota-pagar.txt", "nota-pagar.txt2", "nota-pagar.txt3"}, f.lvArquivos.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).OrderBy(Function(t) t))
        FecharTudo()
        Directory.Delete(pasta, True)
        ' Arq is removed only when empty, so other entries' attachments stay.
        If Not Directory.EnumerateFileSystemEntries(arq).Any Then Directory.Delete(arq)
    End Sub

    <Fact>
    Public Sub Contabilizacao_mostra_as_linhas_do_lancamento()
        Dim f = Salvo("NF-1008")
        Clicar(f.BttContabilizacao)
        Dim c = Aberto(Of frmContabilizacao)()
        Assert.Equal(f.txtCodigoPrincipal.Text, c.txtCodigoPrincipal.Text)
        Assert.Equal("1.000,00", c.txtValorCusto.Text)
        ' The columns are reordered into "Flag Account Description Value": Text is the account,
        ' subitem 1 the description, subitem 2 the flag, subitem 3 the value.
        Assert.Equal({"C 2.01.901 FORNECEDORES 1.000,00", "D 1.01.901 DESPESAS ADMINISTRATIVAS 1.000,00"},
                     c.lvContabil.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text & " " & i.Text & " " & i.SubItems(1).Text & " " & i.SubItems(3).Text))
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Valor_do_centro_de_custo_aceita_a_virgula_mesmo_com_o_vencimento_em_0_00()
        Dim f = Abrir()
        ' A centre code with a space, then Enter, finds no centre and leaves the id blank.
        f.txtCodigoStringCentroCusto.Text = "12 3" : Ambiente.Tecla(f.txtCodigoStringCentroCusto, Keys.Enter)
        Assert.Equal("", f.txtCodigoCentroCusto.Text)
        f.txtValorVenc.Text = "0,00"
        f.txtValorCentroCusto.Text = "15"
        Dim tecla As New KeyPressEventArgs(","c)
        ' OnKeyPress is protected, so it is invoked by reflection to raise KeyPress for the form's
        ' handler. KeyChar still being a comma shows the comma was kept.
        f.txtValorCentroCusto.GetType.GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.txtValorCentroCusto, {tecla})
        Assert.Equal(","c, tecla.KeyChar)
        FecharTudo()
    End Sub

    <Fact>
    Public Sub Perfil_de_consulta_nao_salva_nem_exclui_nem_depois_de_Novo()
        Preparar()
        ' insert ignore lets reruns find the user already there.
        Executar("insert ignore into selteza.usuarios (nome, login, senha, perfil_menus) values ('Consulta Pagar', 'consultapagar', 'c1', 2)")
        Dim p = Entrar("consultapagar", "c1")
        Clicar(p.menuMovimentacaoContasPagarLancamento)
        Dim f = Aberto(Of frmLanctoPagar)()
        ' Or on Booleans: the assert fails if either button is enabled.
        Assert.False(f.BttSalvar.Enabled Or f.BttExcluir.Enabled)
        Clicar(f.BttNovo)
        Assert.False(f.BttSalvar.Enabled Or f.BttExcluir.Enabled)
        FecharTudo()
    End Sub
End Class
