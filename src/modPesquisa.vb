Imports Modulos.classPrincipal

''' <summary>
''' Every search is defined here by three parallel arrays per table. p6 holds the header text and a
''' code per column. p7 holds the SELECT expressions, in the same count and order as p6. p8 holds
''' the expressions offered as filters. The Pesquisar routines below only pass one such set, a table
''' and a criterion to a new frmPesquisaSimples.
''' </summary>
Module modPesquisa

    ''' <summary>
    ''' Each row is {header text, code}. The code is passed to the search window unchanged. Row
    ''' order must match p7_fornecedor_colunasLista.
    ''' </summary>
    Public p6_fornecedor_colunas(,) As String = New String(,) {{"Código", "D"},
                                                               {"Nome/Razão Social", "E"},
                                                               {"CNPJ/CPF", "E"},
                                                               {"IE/RG", "E"},
                                                               {"Telefone", "E"},
                                                               {"Obs", "E"},
                                                               {"Ativo", "C"},
                                                               {"Contábil", "C"}}
    ''' <summary>
    ''' Entry i is shown under header row i of p6_fornecedor_colunas, so both arrays must keep the
    ''' same length and order. Adding, removing or moving an entry in only one of them shifts every
    ''' following header. LPAD pads the id to five characters, e.g. 42 becomes "00042". MySQL's LPAD
    ''' also cuts longer values to five characters, so an id of 123456 would show as "12345".
    ''' </summary>
    Public p7_fornecedor_colunasLista() As String = New String() {"CONVERT(LPAD(`id`, 5, '0') USING utf8) AS `id`",
                                                                  "`nome`",
                                                                  "cnpj",
                                                                  "ie",
                                                                  "telefone",
                                                                  "obs",
                                                                  "`ativo`",
                                                                  "`Conta_ctb`"}
    ''' <summary>
    ''' Filter entries repeat the list expressions without the AS alias, because each one has to
    ''' stand as an expression on its own. Ativo and Contábil are listed but not offered as filters.
    ''' Keeping the padded CONVERT form means the filtered expression yields the same text the grid
    ''' shows, e.g. "00042".
    ''' </summary>
    Public p8_fornecedor_colunasFiltro() As String = New String() {"CONVERT(LPAD(`id`, 5, '0') USING utf8)",
                                                                   "`nome`",
                                                                   "cnpj",
                                                                   "ie",
                                                                   "telefone",
                                                                   "obs"}

    ''' <summary>
    ''' Four headers for the contact search, paired in order with the four list expressions: Código
    ''' with the padded id, then nome, telefone and email.
    ''' </summary>
    Public p6_fornecedor_contato_colunas(,) As String = New String(,) {{"Código", "D"},
                                                                       {"Nome", "E"},
                                                                       {"Telefone", "E"},
                                                                       {"Email", "E"}}
    ''' <summary>
    ''' As in the supplier list, the id is padded to five characters and aliased back to `id`, so 7
    ''' shows as "00007" under Código. The other three columns are shown as stored.
    ''' </summary>
    Public p7_fornecedor_contato_colunasLista() As String = New String() {"CONVERT(LPAD(`id`, 5, '0') USING utf8) AS `id`",
                                                                          "`nome`",
                                                                          "telefone",
                                                                          "`email`"}
    ''' <summary>
    ''' Every contact column is offered as a filter, email included. email is unquoted here and
    ''' quoted in the list, but backticks only quote a name, so both refer to the same column.
    ''' </summary>
    Public p8_fornecedor_contato_colunasFiltro() As String = New String() {"CONVERT(LPAD(`id`, 5, '0') USING utf8)",
                                                                           "`nome`",
                                                                           "telefone",
                                                                           "email"}

    ''' <summary>
    ''' Eight headers for the chart-of-accounts search, paired in order with
    ''' p7_planocontas_colunasLista. Reg, Soc and Fis label the regulatoria, societaria and fiscal
    ''' flags.
    ''' </summary>
    Public p6_planocontas_colunas(,) As String = New String(,) {{"Código", "D"},
                                                               {"Conta", "E"},
                                                               {"Descrição", "E"},
                                                               {"Grau", "D"},
                                                               {"Tipo", "E"},
                                                               {"Reg", "E"},
                                                               {"Soc", "E"},
                                                               {"Fis", "E"}}
    ''' <summary>
    ''' The account id is not padded here, unlike most other lists. The three IF columns show 'S'
    ''' only when the flag equals 1; 0, any other value and NULL all show 'N'.
    ''' </summary>
    Public p7_planocontas_colunasLista() As String = New String() {"`id`",
                                                                  "`conta`",
                                                                  "`descricao`",
                                                                  "`grau`",
                                                                  "`tipo`",
                                                                  "IF(regulatoria=1,'S','N')",
                                                                  "IF(societaria=1,'S','N')",
                                                                  "IF(fiscal=1,'S','N')"}
    ''' <summary>
    ''' Grau and the three flags are shown but cannot be used as filters.
    ''' </summary>
    Public p8_planocontas_colunasFiltro() As String = New String() {"`id`",
                                                                   "`conta`",
                                                                   "`descricao`",
                                                                   "`tipo`"}

    ''' <summary>
    ''' Batch headers. Código labels the padded numeric id and Código Lote labels id_string, so both
    ''' identifiers appear side by side in the grid.
    ''' </summary>
    Public p6_lote_colunas(,) As String = New String(,) {{"Código", "D"},
                                                         {"Código Lote", "E"},
                                                         {"Descrição", "E"},
                                                         {"Status", "C"},
                                                         {"Tipo", "C"}}
    ''' <summary>
    ''' Five expressions, one per header above. The id is padded to five characters, e.g. 315
    ''' becomes "00315"; status and tipo are shown as stored, with no S/N mapping.
    ''' </summary>
    Public p7_lote_colunasLista() As String = New String() {"CONVERT(LPAD(`id`, 5, '0') USING utf8) AS `id`",
                                                            "`id_string`",
                                                            "`descricao`",
                                                            "`status`",
                                                            "`tipo`"}
    ''' <summary>
    ''' All five list columns are also filters, status and tipo included. Each entry is its list
    ''' expression with the alias removed.
    ''' </summary>
    Public p8_lote_colunasFiltro() As String = New String() {"CONVERT(LPAD(`id`, 5, '0') USING utf8)",
                                                             "`id_string`",
                                                             "`descricao`",
                                                             "`status`",
                                                             "`tipo`"}

    ''' <summary>
    ''' Eight branch headers, paired with p7_agencia_colunasLista. The first three after Código
    ''' describe the bank; the branch's own fields follow.
    ''' </summary>
    Public p6_agencia_colunas(,) As String = New String(,) {{"Código", "D"},
                                                           {"Cód Banco", "E"},
                                                           {"Nr. Banco", "E"},
                                                           {"Descrição Banco", "E"},
                                                           {"Agencia", "E"},
                                                           {"Dígito", "E"},
                                                           {"Descrição", "E"},
                                                           {"Ativo", "C"}}
    ''' <summary>
    ''' id_banco, numero_banco and descricao_banco are columns of agencia itself, because
    ''' PesquisarAgencia lists only that one table.
    ''' </summary>
    Public p7_agencia_colunasLista() As String = New String() {"CONVERT(LPAD(`id`, 5, '0') USING utf8) AS `id`",
                                                              "`id_banco`",
                                                              "`numero_banco`",
                                                              "`descricao_banco`",
                                                              "`agencia`",
                                                              "`digito`",
                                                              "`descricao`",
                                                              "`ativo`"}
    ''' <summary>
    ''' Seven filters against eight list columns; ativo is the only column that is shown but cannot
    ''' be filtered.
    ''' </summary>
    Public p8_agencia_colunasFiltro() As String = New String() {"CONVERT(LPAD(`id`, 5, '0') USING utf8)",
                                                               "`id_banco`",
                                                               "`numero_banco`",
                                                               "`descricao_banco`",
                                                               "`agencia`",
                                                               "`digito`",
                                                               "`descricao`"}

    ''' <summary>
    ''' Three headers for the standard-history search, which PesquisarHistorico runs against
    ''' historico_padrao.
    ''' </summary>
    Public p6_hp_colunas(,) As String = New String(,) {{"Código", "D"},
                                                       {"Descrição", "E"},
                                                       {"Ativo", "C"}}
    ''' <summary>
    ''' The id is padded to five characters; descricao and ativo are shown as stored.
    ''' </summary>
    Public p7_hp_colunasLista() As String = New String() {"CONVERT(LPAD(`id`, 5, '0') USING utf8) AS `id`",
                                                          "`descricao`",
                                                          "`ativo`"}
    ''' <summary>
    ''' Only the id and descricao are filters; ativo is list-only.
    ''' </summary>
    Public p8_hp_colunasFiltro() As String = New String() {"CONVERT(LPAD(`id`, 5, '0') USING utf8)",
                                                           "`descricao`"}

    ''' <summary>
    ''' Bank headers: padded id, bank number, description and the active flag, in the order of
    ''' p7_banco_colunasLista.
    ''' </summary>
    Public p6_banco_colunas(,) As String = New String(,) {{"Código", "D"},
                                                          {"Número", "E"},
                                                          {"Descrição", "E"},
                                                          {"Ativo", "C"}}
    ''' <summary>
    ''' numero is shown as stored, with no padding, and is a separate column from the padded id.
    ''' </summary>
    Public p7_banco_colunasLista() As String = New String() {"CONVERT(LPAD(`id`, 5, '0') USING utf8) AS `id`",
                                                             "`numero`",
                                                             "`descricao`",
                                                             "`ativo`"}
    ''' <summary>
    ''' Filters stop before ativo, as in the branch search.
    ''' </summary>
    Public p8_banco_colunasFiltro() As String = New String() {"CONVERT(LPAD(`id`, 5, '0') USING utf8)",
                                                              "`numero`",
                                                              "`descricao`"}

    ''' <summary>
    ''' Seven current-account headers. Banco labels descricao_banco, so the grid shows the bank's
    ''' description rather than a bank code.
    ''' </summary>
    Public p6_contacorrente_colunas(,) As String = New String(,) {{"Código", "D"},
                                                                  {"Banco", "E"},
                                                                  {"Agência", "E"},
                                                                  {"Ag Dígito", "E"},
                                                                  {"Conta", "E"},
                                                                  {"Dígito", "E"},
                                                                  {"Ativo", "C"}}
    ''' <summary>
    ''' The unquoted names refer to the same columns they would with backticks, which are only
    ''' needed for reserved words or special characters.
    ''' </summary>
    Public p7_contacorrente_colunasLista() As String = New String() {"CONVERT(LPAD(`id`, 5, '0') USING utf8) AS `id`",
                                                                     "`descricao_banco`",
                                                                     "agencia",
                                                                     "agencia_digito",
                                                                     "conta_corrente",
                                                                     "digito",
                                                                     "`ativo`"}
    ''' <summary>
    ''' Four filters against seven list columns: the two check digits and ativo can be seen but not
    ''' searched on.
    ''' </summary>
    Public p8_contacorrente_colunasFiltro() As String = New String() {"CONVERT(LPAD(`id`, 5, '0') USING utf8)",
                                                                      "`descricao_banco`",
                                                                      "agencia",
                                                                      "conta_corrente"}

    ''' <summary>
    ''' The four lançamento searches share the same five columns. Only the table and the Simples
    ''' flag in the criterion tell them apart.
    ''' </summary>
    Public p6_lancamento_pagar_colunas(,) As String = New String(,) {{"Código", "D"},
                                                         {"Nº Documento", "E"},
                                                         {"Histórico", "E"},
                                                         {"Data", "C"},
                                                         {"Valor", "D"}}
    ''' <summary>
    ''' idLancamento is aliased to `id`, so the code column keeps the name id even though the source
    ''' column has a different name.
    ''' </summary>
    Public p7_lancamento_pagar_colunasLista() As String = New String() {"CONVERT(LPAD(`idLancamento`, 5, '0') USING utf8) AS `id`",
                                                            "`numerodocumento`",
                                                            "`descricao`",
                                                            "`DataLancamento`",
                                                            "`valordocumento`"}

    ''' <summary>
    ''' Every payable list column is also a filter. Date and value filters work on the stored
    ''' DataLancamento and valordocumento columns, since the list shows them without any formatting
    ''' expression.
    ''' </summary>
    Public p8_lancamento_pagar_colunasFiltro() As String = New String() {"CONVERT(LPAD(`idLancamento`, 5, '0') USING utf8)",
                                                            "`numerodocumento`",
                                                            "`descricao`",
                                                            "`DataLancamento`",
                                                            "`valordocumento`"}

    ''' <summary>
    ''' Six instalment headers. IdVenc labels the instalment's own id and IdLanc the lançamento it
    ''' belongs to.
    ''' </summary>
    Public p6_Vencimento_pagar_colunas(,) As String = New String(,) {{"IdVenc", "D"},
                                                         {"IdLanc", "D"},
                                                         {"Vencimento", "C"},
                                                         {"Documento", "E"},
                                                         {"Descrição", "E"},
                                                         {"Valor", "D"}}
    ''' <summary>
    ''' PesquisarVencPagar lists Vencimentos and pagar together, so each unqualified name here must
    ''' exist in only one of those tables, or MySQL rejects it as ambiguous. The IdLanc entry has no
    ''' alias, so MySQL names its result column after the expression text.
    ''' </summary>
    Public p7_Vencimento_pagar_colunasLista() As String = New String() {"CONVERT(LPAD(`idVencimentos`, 5, '0') USING utf8) AS `id`",
                                                            "LPAD(`idlancamentos`, 5, '0')",
                                                            "`DataVencimento`",
                                                            "`documento`",
                                                            "`descricao`",
                                                            "`valorPagar`"}

    ''' <summary>
    ''' The second filter is spaced "5 , '0'" where the list has "5, '0'"; SQL ignores that
    ''' whitespace, so both give the same text, e.g. 12 as "00012".
    ''' </summary>
    Public p8_Vencimento_pagar_colunasFiltro() As String = New String() {"CONVERT(LPAD(`idVencimentos`, 5, '0') USING utf8)",
                                                            "LPAD(`idlancamentos`, 5 , '0')",
                                                            "`DataVencimento`",
                                                            "`documento`",
                                                            "`descricao`",
                                                            "`valorPagar`"}

    ''' <summary>
    ''' Payment headers. IdPagto labels the id taken from the Outros header, and IdLanc the
    ''' lançamento, both padded to five characters by the list.
    ''' </summary>
    Public p6_Pagamento_colunas(,) As String = New String(,) {{"IdPagto", "D"},
                                                         {"IdLanc", "D"},
                                                         {"Data Pagto", "C"},
                                                         {"Documento", "E"},
                                                         {"Descrição", "E"},
                                                         {"Valor", "D"}}
    ''' <summary>
    ''' The payment code comes from idOutro, and the "Descrição" header labels observacoes, not a
    ''' descricao column.
    ''' </summary>
    Public p7_Pagamento_colunasLista() As String = New String() {"CONVERT(LPAD(`idOutro`, 5, '0') USING utf8) AS `id`",
                                                            "LPAD(`idlancamentos`, 5, '0')",
                                                            "`DataBaixa`",
                                                            "`documento`",
                                                            "`observacoes`",
                                                            "`valortotal`"}

    ''' <summary>
    ''' All six payment columns are filters. Because PesquisarPagto lists Outros and
    ''' VencimentosBaixa together, unqualified names such as documento and valortotal must belong to
    ''' only one of them.
    ''' </summary>
    Public p8_Pagamento_colunasFiltro() As String = New String() {"CONVERT(LPAD(`idOutro`, 5, '0') USING utf8)",
                                                            "LPAD(`idlancamentos`, 5 , '0')",
                                                            "`DataBaixa`",
                                                            "`documento`",
                                                            "`observacoes`",
                                                            "`valortotal`"}

    ''' <summary>
    ''' The layout is the same as the payable instalments. Its columns are read from the
    ''' Recebimentos and receber tables that PesquisarVencReceb joins.
    ''' </summary>
    Public p6_Vencimento_receber_colunas(,) As String = New String(,) {{"IdVenc", "D"},
                                                         {"IdLanc", "D"},
                                                         {"Vencimento", "C"},
                                                         {"Documento", "E"},
                                                         {"Descrição", "E"},
                                                         {"Valor", "D"}}
    ''' <summary>
    ''' The same expressions as the payable instalment list, entry for entry, so both instalment
    ''' grids show the same columns in the same order.
    ''' </summary>
    Public p7_Vencimento_receber_colunasLista() As String = New String() {"CONVERT(LPAD(`idVencimentos`, 5, '0') USING utf8) AS `id`",
                                                            "LPAD(`idlancamentos`, 5, '0')",
                                                            "`DataVencimento`",
                                                            "`documento`",
                                                            "`descricao`",
                                                            "`valorPagar`"}

    ''' <summary>
    ''' Filters mirror the list without the alias, including the spaced LPAD form of the payable
    ''' filters.
    ''' </summary>
    Public p8_Vencimento_receber_colunasFiltro() As String = New String() {"CONVERT(LPAD(`idVencimentos`, 5, '0') USING utf8)",
                                                            "LPAD(`idlancamentos`, 5 , '0')",
                                                            "`DataVencimento`",
                                                            "`documento`",
                                                            "`descricao`",
                                                            "`valorPagar`"}

    ''' <summary>
    ''' Receipt headers, mirroring the payment headers with IdReceb and Data Receb in place of
    ''' IdPagto and Data Pagto.
    ''' </summary>
    Public p6_recebimento_colunas(,) As String = New String(,) {{"IdReceb", "D"},
                                                         {"IdLanc", "D"},
                                                         {"Data Receb", "C"},
                                                         {"Documento", "E"},
                                                         {"Descrição", "E"},
                                                         {"Valor", "D"}}
    ''' <summary>
    ''' The receipt code comes from idOutra, and the "Descrição" header labels observacoes, matching
    ''' the payment layout.
    ''' </summary>
    Public p7_recebimento_colunasLista() As String = New String() {"CONVERT(LPAD(`idOutra`, 5, '0') USING utf8) AS `id`",
                                                            "LPAD(`idlancamentos`, 5, '0')",
                                                            "`DataBaixa`",
                                                            "`documento`",
                                                            "`observacoes`",
                                                            "`valortotal`"}

    ''' <summary>
    ''' All six receipt columns are filters; the unqualified names must be unique across Outras and
    ''' Recebimentosbaixa, the tables PesquisarReceb lists.
    ''' </summary>
    Public p8_recebimento_colunasFiltro() As String = New String() {"CONVERT(LPAD(`idOutra`, 5, '0') USING utf8)",
                                                            "LPAD(`idlancamentos`, 5 , '0')",
                                                            "`DataBaixa`",
                                                            "`documento`",
                                                            "`observacoes`",
                                                            "`valortotal`"}

    ''' <summary>
    ''' Headers for PesquisarLanctoPagarSimples. They hold the same values as
    ''' p6_lancamento_pagar_colunas but are a separate array, so editing one set leaves the other
    ''' search unchanged.
    ''' </summary>
    Public p6_lancamento_pagarSimples_colunas(,) As String = New String(,) {{"Código", "D"},
                                                             {"Nº Documento", "E"},
                                                             {"Histórico", "E"},
                                                             {"Data", "C"},
                                                             {"Valor", "D"}}
    ''' <summary>
    ''' Same expressions as the non-Simples payable list; only the criterion in
    ''' PesquisarLanctoPagarSimples selects different rows.
    ''' </summary>
    Public p7_lancamento_pagarSimples_colunasLista() As String = New String() {"CONVERT(LPAD(`idLancamento`, 5, '0') USING utf8) AS `id`",
                                                                "`numerodocumento`",
                                                                "`descricao`",
                                                                "`DataLancamento`",
                                                                "`valordocumento`"}
    ''' <summary>
    ''' All five columns are filters, as in the non-Simples payable search.
    ''' </summary>
    Public p8_lancamento_pagarSimples_colunasFiltro() As String = New String() {"CONVERT(LPAD(`idLancamento`, 5, '0') USING utf8)",
                                                                "`numerodocumento`",
                                                                "`descricao`",
                                                                "`DataLancamento`",
                                                                "`valordocumento`"}

    ''' <summary>
    ''' Headers for PesquisarLanctoReceber, laid out like the payable headers.
    ''' </summary>
    Public p6_lancamento_Receber_colunas(,) As String = New String(,) {{"Código", "D"},
                                                         {"Nº Documento", "E"},
                                                         {"Histórico", "E"},
                                                         {"Data", "C"},
                                                         {"Valor", "D"}}
    ''' <summary>
    ''' idLancamento is padded to five characters and aliased to `id`, e.g. 8 becomes "00008".
    ''' </summary>
    Public p7_lancamento_Receber_colunasLista() As String = New String() {"CONVERT(LPAD(`idLancamento`, 5, '0') USING utf8) AS `id`",
                                                            "`numerodocumento`",
                                                            "`descricao`",
                                                            "`DataLancamento`",
                                                            "`valordocumento`"}
    ''' <summary>
    ''' Every list column is a filter, with the alias removed from the id expression.
    ''' </summary>
    Public p8_lancamento_Receber_colunasFiltro() As String = New String() {"CONVERT(LPAD(`idLancamento`, 5, '0') USING utf8)",
                                                            "`numerodocumento`",
                                                            "`descricao`",
                                                            "`DataLancamento`",
                                                            "`valordocumento`"}

    ''' <summary>
    ''' Headers for PesquisarLanctoReceberSimples, a separate copy of the receivable headers.
    ''' </summary>
    Public p6_lancamento_ReceberSimples_colunas(,) As String = New String(,) {{"Código", "D"},
                                                             {"Nº Documento", "E"},
                                                             {"Histórico", "E"},
                                                             {"Data", "C"},
                                                             {"Valor", "D"}}
    ''' <summary>
    ''' Same five expressions as the non-Simples receivable list.
    ''' </summary>
    Public p7_lancamento_ReceberSimples_colunasLista() As String = New String() {"CONVERT(LPAD(`idLancamento`, 5, '0') USING utf8) AS `id`",
                                                                "`numerodocumento`",
                                                                "`descricao`",
                                                                "`DataLancamento`",
                                                                "`valordocumento`"}
    ''' <summary>
    ''' Filters match p8_lancamento_Receber_colunasFiltro entry for entry.
    ''' </summary>
    Public p8_lancamento_ReceberSimples_colunasFiltro() As String = New String() {"CONVERT(LPAD(`idLancamento`, 5, '0') USING utf8)",
                                                                "`numerodocumento`",
                                                                "`descricao`",
                                                                "`DataLancamento`",
                                                                "`valordocumento`"}

    ''' <summary>
    ''' Contract headers: padded id, contract number and the contracted party.
    ''' </summary>
    Public p6_contrato_colunas(,) As String = New String(,) {{"Código", "D"},
                                                             {"Nº Contrato", "E"},
                                                             {"Contratada", "C"}}
    ''' <summary>
    ''' contrato and Contratada are shown as stored; only the id is padded.
    ''' </summary>
    Public p7_contrato_colunasLista() As String = New String() {"CONVERT(LPAD(`id`, 5, '0') USING utf8) AS `id`",
                                                                "`contrato`",
                                                                "`Contratada`"}
    ''' <summary>
    ''' All three columns can be filtered, so a search can match the contracted party as well as the
    ''' number.
    ''' </summary>
    Public p8_contrato_colunasFiltro() As String = New String() {"CONVERT(LPAD(`id`, 5, '0') USING utf8)",
                                                                 "`contrato`",
                                                                 "`Contratada`"}

    ''' <summary>
    ''' Here Código carries the code "E" rather than the "D" used by most searches, although the
    ''' list still pads the id. The seven headers pair with seven list entries, Analítico and Ativo
    ''' holding the Sim/Não text.
    ''' </summary>
    Public p6_centroCusto_colunas(,) As String = New String(,) {{"Código", "E"},
                                                                {"Centro de Custo", "E"},
                                                                {"Descrição", "E"},
                                                                {"Analítico", "E"},
                                                                {"Conta Contábil", "E"},
                                                                {"Descrição Conta Contábil", "E"},
                                                                {"Ativo", "C"}}
    ''' <summary>
    ''' IF(`analitico`, ...) tests for non-zero rather than "= 1": any non-zero value shows 'Sim',
    ''' while 0 and NULL show 'Não'. The aliases keep the column names analitico and ativo instead
    ''' of the IF text.
    ''' </summary>
    Public p7_centroCusto_colunasLista() As String = New String() {"CONVERT(LPAD(`id`, 5, '0') USING utf8) AS `id`",
                                                                   "`id_string`",
                                                                   "`descricao`",
                                                                   "IF(`analitico`, 'Sim', 'Não') AS `analitico`",
                                                                   "conta_impressao",
                                                                   "descricao_conta",
                                                                   "IF(`ativo`, 'Sim', 'Não') AS `ativo`"}
    ''' <summary>
    ''' The filter uses the same IF expressions without the alias, so filtering on these two columns
    ''' works on the words 'Sim' and 'Não' rather than on the stored value.
    ''' </summary>
    Public p8_centroCusto_colunasFiltro() As String = New String() {"CONVERT(LPAD(`id`, 5, '0') USING utf8)",
                                                                    "`id_string`",
                                                                    "`descricao`",
                                                                    "IF(`analitico`, 'Sim', 'Não')",
                                                                    "conta_impressao",
                                                                    "descricao_conta",
                                                                    "IF(`ativo`, 'Sim', 'Não')"}

    ''' <summary>
    ''' INSS headers. Id labels the padded id and Código the separate codigo column, so two
    ''' identifiers appear; all five headers use the code "E".
    ''' </summary>
    Public p6_INSS_colunas(,) As String = New String(,) {{"Id", "E"},
                                                         {"Código", "E"},
                                                         {"Descrição", "E"},
                                                         {"Conta Contábil", "E"},
                                                         {"Descrição Conta Contábil", "E"}}
    ''' <summary>
    ''' The INSS, IRRF and ISS ids are padded to four characters, e.g. 7 becomes "0007". INSS keeps
    ''' the column name idinss rather than id.
    ''' </summary>
    Public p7_INSS_colunasLista() As String = New String() {"CONVERT(LPAD(`idinss`, 4, '0') USING utf8) AS `idinss`",
                                                            "`codigo`",
                                                            "`descricao`",
                                                            "conta_impressao",
                                                            "descricao_conta"}
    ''' <summary>
    ''' Filters repeat every list column, with idinss padded to four characters as in the list, so
    ''' "0007" matches the text the grid shows.
    ''' </summary>
    Public p8_INSS_colunasFiltro() As String = New String() {"CONVERT(LPAD(`idinss`, 4, '0') USING utf8)",
                                                             "`codigo`",
                                                             "`descricao`",
                                                             "conta_impressao",
                                                             "descricao_conta"}

    ''' <summary>
    ''' IRRF headers, the same five as INSS.
    ''' </summary>
    Public p6_IRRF_colunas(,) As String = New String(,) {{"Id", "E"},
                                                         {"Código", "E"},
                                                         {"Descrição", "E"},
                                                         {"Conta Contábil", "E"},
                                                         {"Descrição Conta Contábil", "E"}}
    ''' <summary>
    ''' IRRF uses the plain id column, padded to four characters and aliased back to `id`, e.g. 52
    ''' becomes "0052".
    ''' </summary>
    Public p7_IRRF_colunasLista() As String = New String() {"CONVERT(LPAD(`id`, 4, '0') USING utf8) AS `id`",
                                                            "`codigo`",
                                                            "`descricao`",
                                                            "conta_impressao",
                                                            "descricao_conta"}
    ''' <summary>
    ''' All five IRRF columns are filters.
    ''' </summary>
    Public p8_IRRF_colunasFiltro() As String = New String() {"CONVERT(LPAD(`id`, 4, '0') USING utf8)",
                                                             "`codigo`",
                                                             "`descricao`",
                                                             "conta_impressao",
                                                             "descricao_conta"}

    ''' <summary>
    ''' ISS headers, laid out like INSS and IRRF.
    ''' </summary>
    Public p6_ISS_colunas(,) As String = New String(,) {{"Id", "E"},
                                                {"Código", "E"},
                                                {"Descrição", "E"},
                                                {"Conta Contábil", "E"},
                                                {"Descrição Conta Contábil", "E"}}
    ''' <summary>
    ''' The same four-character padding as IRRF.
    ''' </summary>
    Public p7_ISS_colunasLista() As String = New String() {"CONVERT(LPAD(`id`, 4, '0') USING utf8) AS `id`",
                                                   "`codigo`",
                                                   "`descricao`",
                                                   "conta_impressao",
                                                   "descricao_conta"}
    ''' <summary>
    ''' Every ISS column is also a filter.
    ''' </summary>
    Public p8_ISS_colunasFiltro() As String = New String() {"CONVERT(LPAD(`id`, 4, '0') USING utf8)",
                                                    "`codigo`",
                                                    "`descricao`",
                                                    "conta_impressao",
                                                    "descricao_conta"}

    ''' <summary>
    ''' Four group headers, paired in order with p7_grupo_colunasLista; Código Principal carries the
    ''' code "D".
    ''' </summary>
    Public p6_grupo_colunas(,) As String = New String(,) {{"Código Principal", "D"},
                                                           {"Código", "E"},
                                                           {"Descrição", "E"},
                                                           {"Tipo", "E"}}
    ''' <summary>
    ''' "Código Principal" labels id_string and "Código" labels id, so the first column shown is
    ''' id_string, not the numeric id.
    ''' </summary>
    Public p7_grupo_colunasLista() As String = New String() {"`id_string`",
                                                             "`id`",
                                                             "`descricao`",
                                                             "`tipo`"}
    ''' <summary>
    ''' The filters follow the list order, id_string first. Neither id nor id_string is padded, so
    ''' filtering by id works on the plain value.
    ''' </summary>
    Public p8_grupo_colunasFiltro() As String = New String() {"`id_string`",
                                                              "`id`",
                                                              "`descricao`",
                                                              "`tipo`"}

    Public p6_ficha_colunas(,) As String = New String(,) {{"Código", "E"},
                                                          {"Histórico", "E"},
                                                          {"Arquivo", "E"}}
    ''' <summary>
    ''' Neither column is padded or aliased, so the id is shown as stored.
    ''' </summary>
    Public p7_ficha_colunasLista() As String = New String() {"`id`",
                                                             "`historico`"}
    ''' <summary>
    ''' The filters equal the list entries, since there is no alias to remove.
    ''' </summary>
    Public p8_ficha_colunasFiltro() As String = New String() {"`id`",
                                                              "`historico`"}


    ''' <summary>
    ''' Reference chart-of-accounts headers for PesquisarPCReferencial. Histórico labels the
    ''' observacao column.
    ''' </summary>
    Public p6_pc_referencial(,) As String = New String(,) {{"Código", "E"},
                                                           {"Código String", "E"},
                                                           {"Descrição", "E"},
                                                           {"Histórico", "E"},
                                                           {"Tipo", "E"}}

    ''' <summary>
    ''' No expression here is padded or aliased, so list and filter can hold identical text.
    ''' </summary>
    Public p7_pc_referencial() As String = New String() {"`id`",
                                                           "`id_string`",
                                                           "`descricao`",
                                                           "observacao",
                                                           "tipo"}

    ''' <summary>
    ''' Identical to p7_pc_referencial; a column change must be made in both arrays.
    ''' </summary>
    Public p8_pc_referencial() As String = New String() {"`id`",
                                                           "`id_string`",
                                                           "`descricao`",
                                                           "observacao",
                                                           "tipo"}

    ''' <summary>
    ''' The trailing underscores are explicit line continuations and build the same arrays as the
    ''' implicit continuation used elsewhere in the module.
    ''' </summary>
    Public p6_tipoCusto_colunas(,) As String = New String(,) {{"Código", "D"}, _
                                                               {"Descrição", "E"}, _
                                                               {"Ativo", "C"}}
    ''' <summary>
    ''' Cost-type list: padded id, description and the active flag.
    ''' </summary>
    Public p7_tipoCusto_colunasLista() As String = New String() {"CONVERT(LPAD(`id`, 5, '0') USING utf8) AS `id`", _
                                                                 "`descricao`", _
                                                                 "`ativo`"}
    ''' <summary>
    ''' The padded id and descricao are the only filters; ativo is list-only.
    ''' </summary>
    Public p8_tipoCusto_colunasFiltro() As String = New String() {"CONVERT(LPAD(`id`, 5, '0') USING utf8)", _
                                                                 "`descricao`"}

    ''' <summary>
    ''' Twelve headers for the journal search. P, R, S and F label partida, regulatoria, societaria
    ''' and fiscal; the flags are shown as stored here, whereas the chart-of-accounts list turns
    ''' them into 'S' or 'N'.
    ''' </summary>
    Public p6_diario_completo(,) As String = New String(,) {{"Código", "E"}, _
                                                               {"P", "E"}, _
                                                               {"Lote", "E"}, _
                                                               {"Data", "C"}, _
                                                               {"Conta", "E"}, _
                                                               {"D/C", "E"}, _
                                                               {"Cód HP", "E"}, _
                                                               {"Descrição HP", "E"}, _
                                                               {"Origem", "E"}, _
                                                               {"R", "E"}, _
                                                               {"S", "E"}, _
                                                               {"F", "E"}}
    ''' <summary>
    ''' The journal id is padded to ten characters, e.g. 42 becomes "0000000042". The other searches
    ''' pad to five or four.
    ''' </summary>
    Public p7_diario_completo() As String = New String() {"CONVERT(LPAD(`diario`.`id`, 10, '0') USING utf8) AS `id`", _
                                                                 "partida", _
                                                                 "id_string_lote", _
                                                                 "data", _
                                                                 "conta_formatada", _
                                                                 "deb_cred", _
                                                                 "id_historico_padrao", _
                                                                "descricao_historico_padrao", _
                                                                 "descricao_origem",
                                                                 "regulatoria",
                                                                 "societaria",
                                                                 "fiscal"}
    ''' <summary>
    ''' The first filter is written as diario.id because both diario and plano_contas have an id
    ''' column (the criterion compares them), so a bare id would be ambiguous. This list has nine
    ''' entries against twelve in the column list, so the last three flags cannot be used as
    ''' filters.
    ''' </summary>
    Public p8_diario_completo() As String = New String() {"diario.id", _
                                                                 "partida", _
                                                                 "id_string_lote", _
                                                                 "data", _
                                                                 "conta_formatada", _
                                                                 "deb_cred", _
                                                                 "id_historico_padrao", _
                                                                 "descricao_historico_padrao", _
                                                                 "descricao_origem"}

    ''' <summary>
    ''' Opens a new modeless search window owned by pFormOrigem and returns at once. The chosen
    ''' record is handed back by the window, not by this Sub, so a caller must not expect a
    ''' selection when the call returns. Each call creates its own window, so calling twice opens
    ''' two independent searches.
    ''' </summary>
    Public Sub PesquisarTipoCusto(ByVal pFormOrigem As Form, ByVal pMetodoOrigem As String, Optional pCriterioOpcional As String = "")
        ' A new window object is built on every call, and all eleven settings below are assigned
        ' before Show, so the window already holds them when it first appears. Every other
        ' Pesquisar routine in this module follows the same sequence.
        Dim frmPes As New Apoio.UI.frmPesquisaSimples
        ' Title bar text of the search window; each routine here passes its own fixed wording.
        frmPes.p0TituloJanelaPesquisa = "Pesquisar Tipo Custo"
        ' The same form is later passed as owner in Show(pFormOrigem), so in every routine of this
        ' module the form recorded as the origin and the window's owner are one and the same.
        frmPes.p1FormOrigem = pFormOrigem
        ' pMetodoOrigem is handed over as plain text. No routine in this module reads or checks
        ' it, so a misspelt name passes through here unnoticed.
        frmPes.p2MetodoOrigem = pMetodoOrigem
        ' The table is named with backticks but without a schema, so MySQL resolves it in the
        ' default schema of whatever connection runs the query.
        frmPes.p3Tabela = "`tipo_custo`"
        ' The caller's criterion goes through untouched; with the default "" no condition at all
        ' is added by this routine.
        frmPes.p4CriterioOpcional = pCriterioOpcional
        ' An empty order. Only PesquisarPCReferencial and PesquisarConta set one in this module.
        frmPes.p5OrdemListagem = ""
        ' These are the module's public arrays, shared by every call. Changing one of their
        ' elements at run time changes it for each later search that uses the same set.
        frmPes.p6Colunas = p6_tipoCusto_colunas
        frmPes.p7ColunasLista = p7_tipoCusto_colunasLista
        ' The filter set has two entries against three list columns, so ativo is shown but cannot
        ' be filtered.
        frmPes.p8ColunasFiltro = p8_tipoCusto_colunasFiltro
        ' Every Pesquisar routine in this module sets this to True.
        frmPes.p9RetornarResultado = True
        ' Every routine here also passes an empty GROUP BY, so no search in this module groups its
        ' rows.
        frmPes.p10GroupBy = ""
        ' Show(owner) does not wait for the user. The window stays above pFormOrigem and is
        ' minimised and closed together with it.
        frmPes.Show(pFormOrigem)
    End Sub

    ''' <summary>
    ''' Opens the current-account search over conta_corrente in the default schema, with the
    ''' caller's criterion passed unchanged; only the title, table and column set differ from
    ''' PesquisarTipoCusto.
    ''' </summary>
    Public Sub PesquisarContaCorrente(ByVal pFormOrigem As Form, ByVal pMetodoOrigem As String, Optional pCriterioOpcional As String = "")
        Dim frmPes As New Apoio.UI.frmPesquisaSimples
        frmPes.p0TituloJanelaPesquisa = "Pesquisar Conta Corrente"
        frmPes.p1FormOrigem = pFormOrigem
        frmPes.p2MetodoOrigem = pMetodoOrigem
        frmPes.p3Tabela = "`conta_corrente`"
        frmPes.p4CriterioOpcional = pCriterioOpcional
        frmPes.p5OrdemListagem = ""
        ' This set lists seven columns but filters four, so the check digits and ativo are shown
        ' without being searchable.
        frmPes.p6Colunas = p6_contacorrente_colunas
        frmPes.p7ColunasLista = p7_contacorrente_colunasLista
        frmPes.p8ColunasFiltro = p8_contacorrente_colunasFiltro
        frmPes.p9RetornarResultado = True
        frmPes.p10GroupBy = ""
        frmPes.Show(pFormOrigem)
    End Sub

    ''' <summary>
    ''' Opens the branch search over agencia in the default schema. The bank columns it shows come
    ''' from agencia itself, because no second table is listed.
    ''' </summary>
    Public Sub PesquisarAgencia(ByVal pFormOrigem As Form, ByVal pMetodoOrigem As String, Optional pCriterioOpcional As String = "")
        Dim frmPes As New Apoio.UI.frmPesquisaSimples
        frmPes.p0TituloJanelaPesquisa = "Pesquisar Agencia"
        frmPes.p1FormOrigem = pFormOrigem
        frmPes.p2MetodoOrigem = pMetodoOrigem
        frmPes.p3Tabela = "`agencia`"
        frmPes.p4CriterioOpcional = pCriterioOpcional
        frmPes.p5OrdemListagem = ""
        frmPes.p6Colunas = p6_agencia_colunas
        frmPes.p7ColunasLista = p7_agencia_colunasLista
        frmPes.p8ColunasFiltro = p8_agencia_colunasFiltro
        frmPes.p9RetornarResultado = True
        frmPes.p10GroupBy = ""
        frmPes.Show(pFormOrigem)
    End Sub

    ''' <summary>
    ''' Opens the bank search over banco in the default schema, with the caller's criterion passed
    ''' unchanged.
    ''' </summary>
    Public Sub PesquisarBanco(ByVal pFormOrigem As Form, ByVal pMetodoOrigem As String, Optional pCriterioOpcional As String = "")
        Dim frmPes As New Apoio.UI.frmPesquisaSimples
        frmPes.p0TituloJanelaPesquisa = "Pesquisar Banco"
        frmPes.p1FormOrigem = pFormOrigem
        frmPes.p2MetodoOrigem = pMetodoOrigem
        frmPes.p3Tabela = "`banco`"
        frmPes.p4CriterioOpcional = pCriterioOpcional
        frmPes.p5OrdemListagem = ""
        frmPes.p6Colunas = p6_banco_colunas
        frmPes.p7ColunasLista = p7_banco_colunasLista
        frmPes.p8ColunasFiltro = p8_banco_colunasFiltro
        frmPes.p9RetornarResultado = True
        frmPes.p10GroupBy = ""
        frmPes.Show(pFormOrigem)
    End Sub

    ''' <summary>
    ''' Opens the full journal search, where each row is one diario_det line together with its
    ''' diario header and its plano_contas account. Example: criterion "partida = 3" becomes
    ''' "diario.id=diario_det.id_diario and ctb.plano_contas.id=diario_det.id_conta and partida =
    ''' 3".
    ''' </summary>
    Public Sub PesquisarDiarioCompleto(ByVal pFormOrigem As Form, ByVal pMetodoOrigem As String, Optional pCriterioOpcional As String = "")
        Dim frmPes As New Apoio.UI.frmPesquisaSimples
        frmPes.p0TituloJanelaPesquisa = "Pesquisar Diario"
        frmPes.p1FormOrigem = pFormOrigem
        frmPes.p2MetodoOrigem = pMetodoOrigem
        ' The three tables are listed with commas, so without the join conditions in the criterion
        ' below every diario_det line would pair with every diario header and every account. Those
        ' conditions are what tie each line to its own header and account.
        frmPes.p3Tabela = "`diario`,`diario_det`,`ctb`.`plano_contas`"
        ' The join conditions always come first, and the caller's criterion is added after " and "
        ' only when it is non-empty, so an empty criterion never leaves a trailing "and". Nothing
        ' is put in parentheses, so a caller criterion that contains OR must bring its own
        ' parentheses. Otherwise "a or b" is read as "(joins and a) or b", and the joins no longer
        ' limit the rows matched by b. Passing Nothing instead of the default "" throws on
        ' .Length.
        frmPes.p4CriterioOpcional = "diario.id=diario_det.id_diario and ctb.plano_contas.id=diario_det.id_conta" & IIf(pCriterioOpcional.Length > 0, " and " & pCriterioOpcional, "")
        ' No order is given, so this journal search, like most here, relies on whatever order the
        ' search window applies.
        frmPes.p5OrdemListagem = ""
        ' Twelve headers and twelve list columns but nine filters. Each unqualified name in these
        ' sets, such as data or partida, must exist in only one of the three listed tables, or
        ' MySQL rejects the query as ambiguous.
        frmPes.p6Colunas = p6_diario_completo
        frmPes.p7ColunasLista = p7_diario_completo
        frmPes.p8ColunasFiltro = p8_diario_completo
        frmPes.p9RetornarResultado = True
        frmPes.p10GroupBy = ""
        frmPes.Show(pFormOrigem)
    End Sub

    ''' <summary>
    ''' Opens the batch search over the lote table in the strBD_Contab schema, passing the caller's
    ''' criterion unchanged.
    ''' </summary>
    Public Sub PesquisarLote(ByVal pFormOrigem As Form, ByVal pMetodoOrigem As String, Optional pCriterioOpcional As String = "")
        Dim frmPes As New Apoio.UI.frmPesquisaSimples
        frmPes.p0TituloJanelaPesquisa = "Pesquisar Lote"
        frmPes.p1FormOrigem = pFormOrigem
        frmPes.p2MetodoOrigem = pMetodoOrigem
        ' strBD_Contab is joined to the table name as is, with no backticks added. It must
        ' therefore already be a valid schema reference, unlike strBD_PlanoContas, which
        ' PesquisarConta quotes itself.
        frmPes.p3Tabela = strBD_Contab & ".`lote`"
        ' No fixed condition is added, so with the default "" every batch row in the table is
        ' offered.
        frmPes.p4CriterioOpcional = pCriterioOpcional
        frmPes.p5OrdemListagem = ""
        frmPes.p6Colunas = p6_lote_colunas
        frmPes.p7ColunasLista = p7_lote_colunasLista
        frmPes.p8ColunasFiltro = p8_lote_colunasFiltro
        frmPes.p9RetornarResultado = True
        frmPes.p10GroupBy = ""
        frmPes.Show(pFormOrigem)
    End Sub

    ''' <summary>
    ''' Opens the cost-centre search over centro_custo in the default schema. Its analitico and
    ''' ativo columns arrive as the words Sim or Não, through the IF expressions in its list and
    ''' filter sets.
    ''' </summary>
    Public Sub PesquisarCentroCusto(ByVal pFormOrigem As Form, ByVal pMetodoOrigem As String, Optional pCriterioOpcional As String = "")
        Dim frmPes As New Apoio.UI.frmPesquisaSimples
        frmPes.p0TituloJanelaPesquisa = "Pesquisar Centro de Custos"
        frmPes.p1FormOrigem = pFormOrigem
        frmPes.p2MetodoOrigem = pMetodoOrigem
        frmPes.p3Tabela = "`centro_custo`"
        frmPes.p4CriterioOpcional = pCriterioOpcional
        frmPes.p5OrdemListagem = ""
        frmPes.p6Colunas = p6_centroCusto_colunas
        frmPes.p7ColunasLista = p7_centroCusto_colunasLista
        frmPes.p8ColunasFiltro = p8_centroCusto_colunasFiltro
        frmPes.p9RetornarResultado = True
        frmPes.p10GroupBy = ""
        frmPes.Show(pFormOrigem)
    End Sub

    ''' <summary>
    ''' Opens the INSS code search. This is the only tax search whose id column is idinss; IRRF and
    ''' ISS use id.
    ''' </summary>
    Public Sub PesquisarINSS(ByVal pFormOrigem As Form, ByVal pMetodoOrigem As String, Optional pCriterioOpcional As String = "")
        Dim frmPes As New Apoio.UI.frmPesquisaSimples
        frmPes.p0TituloJanelaPesquisa = "Pesquisar Cadastro de INSS"
        frmPes.p1FormOrigem = pFormOrigem
        frmPes.p2MetodoOrigem = pMetodoOrigem
        frmPes.p3Tabela = "`inss`"
        frmPes.p4CriterioOpcional = pCriterioOpcional
        frmPes.p5OrdemListagem = ""
        frmPes.p6Colunas = p6_INSS_colunas
        frmPes.p7ColunasLista = p7_INSS_colunasLista
        frmPes.p8ColunasFiltro = p8_INSS_colunasFiltro
        frmPes.p9RetornarResultado = True
        frmPes.p10GroupBy = ""
        frmPes.Show(pFormOrigem)
    End Sub

    ''' <summary>
    ''' Opens the IRRF code search over irrf, with the caller's criterion unchanged and the id
    ''' padded to four characters by its list set.
    ''' </summary>
    Public Sub PesquisarIRRF(ByVal pFormOrigem As Form, ByVal pMetodoOrigem As String, Optional pCriterioOpcional As String = "")
        Dim frmPes As New Apoio.UI.frmPesquisaSimples
        frmPes.p0TituloJanelaPesquisa = "Pesquisar Cadastro de IRRF"
        frmPes.p1FormOrigem = pFormOrigem
        frmPes.p2MetodoOrigem = pMetodoOrigem
        frmPes.p3Tabela = "`irrf`"
        frmPes.p4CriterioOpcional = pCriterioOpcional
        frmPes.p5OrdemListagem = ""
        frmPes.p6Colunas = p6_IRRF_colunas
        frmPes.p7ColunasLista = p7_IRRF_colunasLista
        frmPes.p8ColunasFiltro = p8_IRRF_colunasFiltro
        frmPes.p9RetornarResultado = True
        frmPes.p10GroupBy = ""
        frmPes.Show(pFormOrigem)
    End Sub

    ''' <summary>
    ''' Opens the ISS code search over iss, built the same way as the INSS and IRRF searches.
    ''' </summary>
    Public Sub PesquisarISS(ByVal pFormOrigem As Form, ByVal pMetodoOrigem As String, Optional pCriterioOpcional As String = "")
        Dim frmPes As New Apoio.UI.frmPesquisaSimples
        frmPes.p0TituloJanelaPesquisa = "Pesquisar Cadastro de ISS"
        frmPes.p1FormOrigem = pFormOrigem
        frmPes.p2MetodoOrigem = pMetodoOrigem
        frmPes.p3Tabela = "`iss`"
        frmPes.p4CriterioOpcional = pCriterioOpcional
        frmPes.p5OrdemListagem = ""
        frmPes.p6Colunas = p6_ISS_colunas
        frmPes.p7ColunasLista = p7_ISS_colunasLista
        frmPes.p8ColunasFiltro = p8_ISS_colunasFiltro
        frmPes.p9RetornarResultado = True
        frmPes.p10GroupBy = ""
        frmPes.Show(pFormOrigem)
    End Sub

    ''' <summary>
    ''' Opens the contract search over contrato in the default schema; all three of its columns can
    ''' be used as filters.
    ''' </summary>
    Public Sub PesquisarContrato(ByVal pFormOrigem As Form, ByVal pMetodoOrigem As String, Optional pCriterioOpcional As String = "")
        Dim frmPes As New Apoio.UI.frmPesquisaSimples
        frmPes.p0TituloJanelaPesquisa = "Pesquisar Contratos"
        frmPes.p1FormOrigem = pFormOrigem
        frmPes.p2MetodoOrigem = pMetodoOrigem
        frmPes.p3Tabela = "`contrato`"
        frmPes.p4CriterioOpcional = pCriterioOpcional
        frmPes.p5OrdemListagem = ""
        frmPes.p6Colunas = p6_contrato_colunas
        frmPes.p7ColunasLista = p7_contrato_colunasLista
        frmPes.p8ColunasFiltro = p8_contrato_colunasFiltro
        frmPes.p9RetornarResultado = True
        frmPes.p10GroupBy = ""
        frmPes.Show(pFormOrigem)
    End Sub

    ''' <summary>
    ''' Opens the history-sheet search over historico_ficha in the default schema.
    ''' </summary>
    Public Sub PesquisarFicha(ByVal pFormOrigem As Form, ByVal pMetodoOrigem As String, Optional pCriterioOpcional As String = "")
        ' The parentheses after the type name make no difference in VB; New with or without ()
        ' calls the same parameterless constructor.
        Dim frmPes As New Apoio.UI.frmPesquisaSimples()
        frmPes.p0TituloJanelaPesquisa = "Pesquisar Ficha"
        frmPes.p1FormOrigem = pFormOrigem
        frmPes.p2MetodoOrigem = pMetodoOrigem
        frmPes.p3Tabela = "`historico_ficha`"
        frmPes.p4CriterioOpcional = pCriterioOpcional
        frmPes.p5OrdemListagem = ""
        frmPes.p6Colunas = p6_ficha_colunas
        frmPes.p7ColunasLista = p7_ficha_colunasLista
        frmPes.p8ColunasFiltro = p8_ficha_colunasFiltro
        frmPes.p9RetornarResultado = True
        frmPes.p10GroupBy = ""
        frmPes.Show(pFormOrigem)
    End Sub

    ''' <summary>
    ''' Opens the reference chart-of-accounts search in the ctb schema, limited to the current
    ''' company unless blnPlanoUnico is True, and ordered by id.
    ''' </summary>
    Public Sub PesquisarPCReferencial(ByVal pFormOrigem As Form, ByVal pMetodoOrigem As String, Optional pCriterioOpcional As String = "")
        Dim frmPes As New Apoio.UI.frmPesquisaSimples
        frmPes.p0TituloJanelaPesquisa = "Pesquisar PC Referencial"
        frmPes.p1FormOrigem = pFormOrigem
        frmPes.p2MetodoOrigem = pMetodoOrigem
        ' The schema is written here as the literal ctb, not taken from a variable as in
        ' PesquisarConta or PesquisarLote.
        frmPes.p3Tabela = "`ctb`.`plano_contas_referencial`"
        ' .Length is read before anything else, so pCriterioOpcional must not be Nothing here.
        If pCriterioOpcional.Length > 0 Then
            ' The account searches are limited to one company only when blnPlanoUnico is False.
            ' Example: criterion "grau = 5", blnPlanoUnico False and intIdEmpresa 3 give "grau = 5
            ' and id_empresa=3". When blnPlanoUnico is True, the caller's criterion passes through
            ' unchanged.
            frmPes.p4CriterioOpcional = pCriterioOpcional & IIf(blnPlanoUnico = False, " and id_empresa=" & intIdEmpresa, "")
        Else
            ' With no caller criterion, the company condition stands alone with no leading "and",
            ' e.g. "id_empresa=3". If blnPlanoUnico is also True, the criterion stays "" and no
            ' restriction is applied.
            frmPes.p4CriterioOpcional = IIf(blnPlanoUnico = False, "id_empresa=" & intIdEmpresa, "")
        End If
        ' This search is ordered by id. Searches that pass "" leave the order to the search
        ' window.
        frmPes.p5OrdemListagem = "id"
        ' This column set is the only one in the module without the _colunas suffix. Its list and
        ' filter arrays hold identical text, because none of its expressions carries an alias.
        frmPes.p6Colunas = p6_pc_referencial
        frmPes.p7ColunasLista = p7_pc_referencial
        frmPes.p8ColunasFiltro = p8_pc_referencial
        frmPes.p9RetornarResultado = True
        frmPes.p10GroupBy = ""
        frmPes.Show(pFormOrigem)
    End Sub

    ''' <summary>
    ''' Opens the chart-of-accounts search over plano_contas in the strBD_PlanoContas schema.
    ''' Example: with an empty criterion, blnPlanoUnico False and intIdEmpresa 2, the window
    ''' receives "id_empresa=2" and rows ordered by conta_impressao.
    ''' </summary>
    Public Sub PesquisarConta(ByVal pFormOrigem As Form, ByVal pMetodoOrigem As String, Optional pCriterioOpcional As String = "")
        Dim frmPes As New Apoio.UI.frmPesquisaSimples
        frmPes.p0TituloJanelaPesquisa = "Pesquisar Conta Contábil"
        frmPes.p1FormOrigem = pFormOrigem
        frmPes.p2MetodoOrigem = pMetodoOrigem
        ' The schema name is wrapped in backticks here, so strBD_PlanoContas must hold the bare
        ' name without quotes of its own.
        frmPes.p3Tabela = "`" & strBD_PlanoContas & "`.`plano_contas`"
        ' Same company rule as PesquisarPCReferencial: the caller's criterion comes first, then "
        ' and id_empresa=" plus intIdEmpresa when blnPlanoUnico is False. pCriterioOpcional must
        ' not be Nothing.
        If pCriterioOpcional.Length > 0 Then
            ' Example: criterion "tipo = 'A'" with intIdEmpresa 2 gives "tipo = 'A' and
            ' id_empresa=2". IIf evaluates both of its branches, so the company text is built even
            ' when blnPlanoUnico is True and then discarded.
            frmPes.p4CriterioOpcional = pCriterioOpcional & IIf(blnPlanoUnico = False, " and id_empresa=" & intIdEmpresa, "")
        Else
            ' With an empty criterion and blnPlanoUnico True, IIf returns "", so every account in
            ' the table is offered, whatever company it belongs to.
            frmPes.p4CriterioOpcional = IIf(blnPlanoUnico = False, "id_empresa=" & intIdEmpresa, "")
        End If
        ' The list is ordered by conta_impressao, which is not one of the shown columns. Rows
        ' therefore follow the printed account code, not the id in the first column.
        frmPes.p5OrdemListagem = "conta_impressao"
        ' Eight headers and eight list columns, but only four filters: grau and the three flag
        ' columns can be seen and not searched.
        frmPes.p6Colunas = p6_planocontas_colunas
        frmPes.p7ColunasLista = p7_planocontas_colunasLista
        frmPes.p8ColunasFiltro = p8_planocontas_colunasFiltro
        frmPes.p9RetornarResultado = True
        frmPes.p10GroupBy = ""
        frmPes.Show(pFormOrigem)
    End Sub

    ''' <summary>
    ''' Opens the standard-history search over historico_padrao, in the same strBD_Contab schema as
    ''' PesquisarLote, with the caller's criterion unchanged.
    ''' </summary>
    Public Sub PesquisarHistorico(ByVal pFormOrigem As Form, ByVal pMetodoOrigem As String, Optional pCriterioOpcional As String = "")
        Dim frmPes As New Apoio.UI.frmPesquisaSimples
        frmPes.p0TituloJanelaPesquisa = "Pesquisar Históricio Padrão"
        frmPes.p1FormOrigem = pFormOrigem
        frmPes.p2MetodoOrigem = pMetodoOrigem
        ' As in PesquisarLote, strBD_Contab is joined as is, so it must already be a usable schema
        ' reference on its own.
        frmPes.p3Tabela = strBD_Contab & ".`historico_padrao`"
        frmPes.p4CriterioOpcional = pCriterioOpcional
        frmPes.p5OrdemListagem = ""
        frmPes.p6Colunas = p6_hp_colunas
        frmPes.p7ColunasLista = p7_hp_colunasLista
        frmPes.p8ColunasFiltro = p8_hp_colunasFiltro
        frmPes.p9RetornarResultado = True
        frmPes.p10GroupBy = ""
        frmPes.Show(pFormOrigem)
    End Sub

    ''' <summary>
    ''' Opens the group search over grupo in the default schema. Its first grid column is id_string,
    ''' not the numeric id.
    ''' </summary>
    Public Sub PesquisarGrupo(ByVal pFormOrigem As Form, ByVal pMetodoOrigem As String, Optional pCriterioOpcional As String = "")
        Dim frmPes As New Apoio.UI.frmPesquisaSimples
        frmPes.p0TituloJanelaPesquisa = "Pesquisar Grupo"
        frmPes.p1FormOrigem = pFormOrigem
        frmPes.p2MetodoOrigem = pMetodoOrigem
        frmPes.p3Tabela = "`grupo`"
        frmPes.p4CriterioOpcional = pCriterioOpcional
        frmPes.p5OrdemListagem = ""
        frmPes.p6Colunas = p6_grupo_colunas
        frmPes.p7ColunasLista = p7_grupo_colunasLista
        frmPes.p8ColunasFiltro = p8_grupo_colunasFiltro
        frmPes.p9RetornarResultado = True
        frmPes.p10GroupBy = ""
        frmPes.Show(pFormOrigem)
    End Sub

    ''' <summary>
    ''' Opens the receivable-entry search over receber. Example: criterion "valordocumento &gt; 100"
    ''' gives "`Simples` = 'N' and valordocumento &gt; 100", and the default "" gives just
    ''' "`Simples` = 'N'". pCriterioOpcional must not be Nothing, because its Length is read.
    ''' </summary>
    Public Sub PesquisarLanctoReceber(ByVal pFormOrigem As Form, ByVal pMetodoOrigem As String, Optional pCriterioOpcional As String = "")
        Dim frmPes As New Apoio.UI.frmPesquisaSimples
        frmPes.p0TituloJanelaPesquisa = "Pesquisar Lançamentos de Contas à Receber"
        frmPes.p1FormOrigem = pFormOrigem
        frmPes.p2MetodoOrigem = pMetodoOrigem
        frmPes.p3Tabela = "`receber`"
        ' Only entries with Simples = 'N' are listed. PesquisarLanctoReceberSimples lists the 'S'
        ' ones, so the two searches never show the same row.
        frmPes.p4CriterioOpcional = "`Simples` = 'N'" & IIf(pCriterioOpcional.Length > 0, " and " & pCriterioOpcional, "")
        ' No order is given for receivables either, so the listing order is left to the search
        ' window.
        frmPes.p5OrdemListagem = ""
        frmPes.p6Colunas = p6_lancamento_Receber_colunas
        frmPes.p7ColunasLista = p7_lancamento_Receber_colunasLista
        frmPes.p8ColunasFiltro = p8_lancamento_Receber_colunasFiltro
        frmPes.p9RetornarResultado = True
        frmPes.p10GroupBy = ""
        frmPes.Show(pFormOrigem)
    End Sub

    ''' <summary>
    ''' Opens the Simples receivable search. Example: criterion "numerodocumento = '77'" gives
    ''' "`Simples` = 'S' and numerodocumento = '77'". Rows whose Simples is neither 'S' nor 'N'
    ''' appear in neither receivable search.
    ''' </summary>
    Public Sub PesquisarLanctoReceberSimples(ByVal pFormOrigem As Form, ByVal pMetodoOrigem As String, Optional pCriterioOpcional As String = "")
        Dim frmPes As New Apoio.UI.frmPesquisaSimples
        frmPes.p0TituloJanelaPesquisa = "Pesquisar Lancto de Contas à Receber Simples"
        frmPes.p1FormOrigem = pFormOrigem
        frmPes.p2MetodoOrigem = pMetodoOrigem
        frmPes.p3Tabela = "`Receber`"
        ' This is the complement of PesquisarLanctoReceber: only entries with Simples = 'S' are
        ' listed.
        frmPes.p4CriterioOpcional = "`Simples` = 'S'" & IIf(pCriterioOpcional.Length > 0, " and " & pCriterioOpcional, "")
        frmPes.p5OrdemListagem = ""
        ' A separate column set is used here, although it holds the same values as the non-Simples
        ' receivable set; editing one does not change the other search.
        frmPes.p6Colunas = p6_lancamento_ReceberSimples_colunas
        frmPes.p7ColunasLista = p7_lancamento_ReceberSimples_colunasLista
        frmPes.p8ColunasFiltro = p8_lancamento_ReceberSimples_colunasFiltro
        frmPes.p9RetornarResultado = True
        frmPes.p10GroupBy = ""
        frmPes.Show(pFormOrigem)
    End Sub

    ''' <summary>
    ''' Opens the payable-entry search over pagar, listing only non-Simples entries. Example: the
    ''' default "" yields "`Simples` = 'N'" alone, so every such payable is offered.
    ''' </summary>
    Public Sub PesquisarLanctoPagar(ByVal pFormOrigem As Form, ByVal pMetodoOrigem As String, Optional pCriterioOpcional As String = "")
        Dim frmPes As New Apoio.UI.frmPesquisaSimples
        frmPes.p0TituloJanelaPesquisa = "Pesquisar Lancto de Contas à Pagar"
        frmPes.p1FormOrigem = pFormOrigem
        frmPes.p2MetodoOrigem = pMetodoOrigem
        frmPes.p3Tabela = "`pagar`"
        ' Only payables with Simples = 'N' are listed. PesquisarLanctoPagarSimples covers the 'S'
        ' ones.
        frmPes.p4CriterioOpcional = "`Simples` = 'N'" & IIf(pCriterioOpcional.Length > 0, " and " & pCriterioOpcional, "")
        frmPes.p5OrdemListagem = ""
        ' The non-Simples payable column set is used, so every column, date and value included, is
        ' also a filter.
        frmPes.p6Colunas = p6_lancamento_pagar_colunas
        frmPes.p7ColunasLista = p7_lancamento_pagar_colunasLista
        frmPes.p8ColunasFiltro = p8_lancamento_pagar_colunasFiltro
        frmPes.p9RetornarResultado = True
        frmPes.p10GroupBy = ""
        frmPes.Show(pFormOrigem)
    End Sub

    ''' <summary>
    ''' Opens the open payable-instalment search over Vencimentos joined to pagar. Example:
    ''' criterion "documento = 'A1'" gives the fixed conditions followed by " and documento = 'A1'",
    ''' so the caller can only narrow the list further.
    ''' </summary>
    Public Sub PesquisarVencPagar(ByVal pFormOrigem As Form, ByVal pMetodoOrigem As String, Optional pCriterioOpcional As String = "")
        Dim frmPes As New Apoio.UI.frmPesquisaSimples
        frmPes.p0TituloJanelaPesquisa = "Pesquisar Vencimentos à Pagar"
        frmPes.p1FormOrigem = pFormOrigem
        frmPes.p2MetodoOrigem = pMetodoOrigem
        frmPes.p3Tabela = "`Vencimentos`, `pagar`"
        ' Vencimentos rows are paired with their pagar entry through IdLancamento. Only
        ' instalments with Status 'Aprovado' and pago 'N' are listed, so paid or unapproved
        ' instalments never appear.
        frmPes.p4CriterioOpcional = "pagar.IdLancamento=Vencimentos.IdLancamentos and Vencimentos.Status = 'Aprovado' and Vencimentos.pago = 'N'" & IIf(pCriterioOpcional.Length > 0, " and " & pCriterioOpcional, "")
        ' No order is set, so instalments are not guaranteed to come by due date.
        frmPes.p5OrdemListagem = ""
        ' These six headers pair with list expressions read across both tables; any name the
        ' caller's criterion uses must likewise be unambiguous between Vencimentos and pagar.
        frmPes.p6Colunas = p6_Vencimento_pagar_colunas
        frmPes.p7ColunasLista = p7_Vencimento_pagar_colunasLista
        frmPes.p8ColunasFiltro = p8_Vencimento_pagar_colunasFiltro
        frmPes.p9RetornarResultado = True
        frmPes.p10GroupBy = ""
        frmPes.Show(pFormOrigem)
    End Sub

    ''' <summary>
    ''' Opens the open receivable-instalment search over Recebimentos joined to receber. Example:
    ''' criterion "documento = 'B2'" gives "receber.IdLancamento=Recebimentos.IdLancamentos and
    ''' Recebimentos.pago = 'N' and documento = 'B2'".
    ''' </summary>
    Public Sub PesquisarVencReceb(ByVal pFormOrigem As Form, ByVal pMetodoOrigem As String, Optional pCriterioOpcional As String = "")
        Dim frmPes As New Apoio.UI.frmPesquisaSimples
        frmPes.p0TituloJanelaPesquisa = "Pesquisar Vencimentos à Receber"
        frmPes.p1FormOrigem = pFormOrigem
        frmPes.p2MetodoOrigem = pMetodoOrigem
        frmPes.p3Tabela = "`Recebimentos`, `receber`"
        ' Unlike PesquisarVencPagar, there is no Status condition here: every unpaid Recebimentos
        ' row linked to a receber entry is listed.
        frmPes.p4CriterioOpcional = "receber.IdLancamento=Recebimentos.IdLancamentos and Recebimentos.pago = 'N'" & IIf(pCriterioOpcional.Length > 0, " and " & pCriterioOpcional, "")
        ' Like the payable instalments, no order is set here.
        frmPes.p5OrdemListagem = ""
        frmPes.p6Colunas = p6_Vencimento_receber_colunas
        frmPes.p7ColunasLista = p7_Vencimento_receber_colunasLista
        frmPes.p8ColunasFiltro = p8_Vencimento_receber_colunasFiltro
        frmPes.p9RetornarResultado = True
        frmPes.p10GroupBy = ""
        frmPes.Show(pFormOrigem)
    End Sub


    ''' <summary>
    ''' Opens the Simples payable search over pagar, the counterpart of PesquisarLanctoPagar.
    ''' Example: criterion "valordocumento &gt; 50" gives "`Simples` = 'S' and valordocumento &gt;
    ''' 50".
    ''' </summary>
    Public Sub PesquisarLanctoPagarSimples(ByVal pFormOrigem As Form, ByVal pMetodoOrigem As String, Optional pCriterioOpcional As String = "")
        Dim frmPes As New Apoio.UI.frmPesquisaSimples
        frmPes.p0TituloJanelaPesquisa = "Pesquisar Lancto de Contas à Pagar Simples"
        frmPes.p1FormOrigem = pFormOrigem
        frmPes.p2MetodoOrigem = pMetodoOrigem
        frmPes.p3Tabela = "`pagar`"
        ' This is the complement of PesquisarLanctoPagar: only payables with Simples = 'S' are
        ' listed.
        frmPes.p4CriterioOpcional = "`Simples` = 'S'" & IIf(pCriterioOpcional.Length > 0, " and " & pCriterioOpcional, "")
        frmPes.p5OrdemListagem = ""
        ' A separate Simples column set is used, though its values match the non-Simples payable
        ' set column for column.
        frmPes.p6Colunas = p6_lancamento_pagarSimples_colunas
        frmPes.p7ColunasLista = p7_lancamento_pagarSimples_colunasLista
        frmPes.p8ColunasFiltro = p8_lancamento_pagarSimples_colunasFiltro
        frmPes.p9RetornarResultado = True
        frmPes.p10GroupBy = ""
        frmPes.Show(pFormOrigem)
    End Sub

    ''' <summary>
    ''' Opens the finalised-payment search over Outros joined to VencimentosBaixa. Example:
    ''' criterion "valortotal &gt; 10" is appended as " and valortotal &gt; 10" after the four fixed
    ''' conditions, so it can only narrow the result.
    ''' </summary>
    Public Sub PesquisarPagto(ByVal pFormOrigem As Form, ByVal pMetodoOrigem As String, Optional pCriterioOpcional As String = "")
        Dim frmPes As New Apoio.UI.frmPesquisaSimples
        frmPes.p0TituloJanelaPesquisa = "Pesquisar Pagamentos"
        frmPes.p1FormOrigem = pFormOrigem
        frmPes.p2MetodoOrigem = pMetodoOrigem
        frmPes.p3Tabela = "`Outros`, `Vencimentosbaixa`"
        ' A payment is listed only when both the Outros header and its VencimentosBaixa row are
        ' finalised and the entry is not Simples. With no GROUP BY, a payment appears once for
        ' each finalised VencimentosBaixa row that points to it.
        frmPes.p4CriterioOpcional = "VencimentosBaixa.IdOutros=Outros.IdOutro and VencimentosBaixa.Finalizado = 'S' and Outros.Finalizado = 'S' and Outros.Simples = 'N'" & IIf(pCriterioOpcional.Length > 0, " and " & pCriterioOpcional, "")
        ' With no order and no GROUP BY, repeated rows for one payment are not guaranteed to sit
        ' next to each other.
        frmPes.p5OrdemListagem = ""
        frmPes.p6Colunas = p6_Pagamento_colunas
        frmPes.p7ColunasLista = p7_Pagamento_colunasLista
        frmPes.p8ColunasFiltro = p8_Pagamento_colunasFiltro
        frmPes.p9RetornarResultado = True
        frmPes.p10GroupBy = ""
        frmPes.Show(pFormOrigem)
    End Sub

    ''' <summary>
    ''' Opens the finalised-receipt search over Outras joined to Recebimentosbaixa; it mirrors
    ''' PesquisarPagto with the receipt tables in place of the payment ones.
    ''' </summary>
    Public Sub PesquisarReceb(ByVal pFormOrigem As Form, ByVal pMetodoOrigem As String, Optional pCriterioOpcional As String = "")
        Dim frmPes As New Apoio.UI.frmPesquisaSimples
        frmPes.p0TituloJanelaPesquisa = "Pesquisar Recebimentos"
        frmPes.p1FormOrigem = pFormOrigem
        frmPes.p2MetodoOrigem = pMetodoOrigem
        frmPes.p3Tabela = "`Outras`, `Recebimentosbaixa`"
        ' Receipts follow the same rule with Outras and Recebimentosbaixa: a receipt appears once
        ' for each finalised Recebimentosbaixa row that points to it.
        frmPes.p4CriterioOpcional = "Recebimentosbaixa.IdOutros=Outras.IdOutra and Recebimentosbaixa.Finalizado = 'S' and Outras.Finalizado = 'S' and Outras.Simples = 'N'" & IIf(pCriterioOpcional.Length > 0, " and " & pCriterioOpcional, "")
        ' As with payments, no order is given, so a receipt that appears more than once need not
        ' be listed in adjacent rows.
        frmPes.p5OrdemListagem = ""
        frmPes.p6Colunas = p6_recebimento_colunas
        frmPes.p7ColunasLista = p7_recebimento_colunasLista
        frmPes.p8ColunasFiltro = p8_recebimento_colunasFiltro
        frmPes.p9RetornarResultado = True
        frmPes.p10GroupBy = ""
        frmPes.Show(pFormOrigem)
    End Sub

    ''' <summary>
    ''' Opens the supplier search over fornecedor in the strBD_Fornecedor schema, passing the
    ''' caller's criterion unchanged.
    ''' </summary>
    Public Sub PesquisarFornecedor(ByVal pFormOrigem As Form, ByVal pMetodoOrigem As String, Optional pCriterioOpcional As String = "")
        Dim frmPes As New Apoio.UI.frmPesquisaSimples
        frmPes.p0TituloJanelaPesquisa = "Pesquisar Fornecedores/Favorecidos"
        frmPes.p1FormOrigem = pFormOrigem
        frmPes.p2MetodoOrigem = pMetodoOrigem
        ' strBD_Fornecedor is used unquoted in the same way as strBD_Contab, and the same rule
        ' applies to the contact search below.
        frmPes.p3Tabela = strBD_Fornecedor & ".`fornecedor`"
        ' No fixed condition is added, so inactive suppliers are listed too unless the caller's
        ' criterion excludes them.
        frmPes.p4CriterioOpcional = pCriterioOpcional
        frmPes.p5OrdemListagem = ""
        frmPes.p6Colunas = p6_fornecedor_colunas
        frmPes.p7ColunasLista = p7_fornecedor_colunasLista
        frmPes.p8ColunasFiltro = p8_fornecedor_colunasFiltro
        frmPes.p9RetornarResultado = True
        frmPes.p10GroupBy = ""
        frmPes.Show(pFormOrigem)
    End Sub

    ''' <summary>
    ''' Opens the supplier-contact search over fornecedor_contato, in the same strBD_Fornecedor
    ''' schema as the supplier search.
    ''' </summary>
    Public Sub PesquisarContato(ByVal pFormOrigem As Form, ByVal pMetodoOrigem As String, Optional pCriterioOpcional As String = "")
        Dim frmPes As New Apoio.UI.frmPesquisaSimples
        frmPes.p0TituloJanelaPesquisa = "Pesquisar Contatos"
        frmPes.p1FormOrigem = pFormOrigem
        frmPes.p2MetodoOrigem = pMetodoOrigem
        frmPes.p3Tabela = strBD_Fornecedor & ".`fornecedor_contato`"
        ' The caller's criterion is the only condition, so with the default "" contacts of every
        ' supplier are listed.
        frmPes.p4CriterioOpcional = pCriterioOpcional
        frmPes.p5OrdemListagem = ""
        ' Unlike the supplier set, every contact column here is also a filter.
        frmPes.p6Colunas = p6_fornecedor_contato_colunas
        frmPes.p7ColunasLista = p7_fornecedor_contato_colunasLista
        frmPes.p8ColunasFiltro = p8_fornecedor_contato_colunasFiltro
        frmPes.p9RetornarResultado = True
        frmPes.p10GroupBy = ""
        frmPes.Show(pFormOrigem)
    End Sub

End Module
