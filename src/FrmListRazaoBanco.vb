Imports System.IO
Imports ADODB
Imports Modulos

''' <summary>
''' One account's payments and receipts in a period with the running balance, printed through the
''' report viewer: a flat list goes to the report as it is read, without the scratch table and sheet
''' code an .xlsx export would need.
''' </summary>
Public Class FrmListRazaoBanco

    Private Sub BtFechar_Click(sender As Object, e As EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    Private Sub BtPesqConta_Click(sender As Object, e As EventArgs) Handles btPesqConta.Click
        Call modPesquisa.PesquisarContaCorrente(Me, "LocalizarConta", "")
    End Sub

    Private Sub TxtCodigoConta_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCodigoConta.KeyDown
        If e.KeyCode = Keys.Enter And Me.txtCodigoConta.Text.Length > 0 Then
            Call LocalizarConta(Val(Me.txtCodigoConta.Text))
        ElseIf e.KeyCode = Keys.F3 Then
            Call modPesquisa.PesquisarContaCorrente(Me, "LocalizarConta", "")
        End If
    End Sub

    Public Sub LocalizarConta(id As Double)
        Me.txtDescricaoConta.Text = frmCadastroContaCorrente.DescricaoConta(id)
        Me.txtCodigoConta.Text = IIf(Me.txtDescricaoConta.Text.Length > 0, Format(id, "00000"), "")
    End Sub

    Private Sub BtImprimir_Click(sender As Object, e As EventArgs) Handles btImprimir.Click
        Call Imprimir()
    End Sub

    Private Sub Imprimir()
        Dim strMsg As String = classPrincipal.TestarCampos((New Control() {Me.txtCodigoConta}))
        Dim arqRelatorio As String = "\Rel\relRazaoBanco.rpt"
        Dim strTitulo As String = "Razão Lançamentos p/ Banco"
        Dim strSQL As String
        Dim rs As New Recordset

        If strMsg.Length > 0 Then
            MsgBox(strMsg, MsgBoxStyle.Exclamation, "Informação requerida") : Exit Sub
        End If

        ' Running balance: Anterior is the account's receipts minus payments paid (DataBaixa) before the
        ' period; each movement of the period then adds (receipt) or subtracts (payment), by date, receipts
        ' before payments on the same day. CBSaldos is not used: it holds only reconciled movements by
        ' bank date, while this ledger lists every movement by payment date.
        strSQL = "select m.Data, m.Documento, m.Historico, m.Entrada, m.Saida, s.Anterior," &
                 " s.Anterior + Sum(m.Entrada - m.Saida) over (order by m.Data, m.Ordem, m.Id) as Saldo from" &
                 " (select DataBaixa as Data, documento as Documento, observacoes as Historico, valortotal as Entrada, 0 as Saida, 1 as Ordem, IdOutra as Id" &
                 " from Outras where IdConta=@p0 and DataBaixa between @p1 and @p2" &
                 " union all select DataBaixa, documento, observacoes, 0, valortotal, 2, IdOutro from Outros where IdConta=@p0 and DataBaixa between @p1 and @p2) m," &
                 " (select (select IFNULL(Sum(valortotal),0) from Outras where IdConta=@p0 and DataBaixa<@p1) -" &
                 " (select IFNULL(Sum(valortotal),0) from Outros where IdConta=@p0 and DataBaixa<@p1) as Anterior) s" &
                 " order by m.Data, m.Ordem, m.Id"
        If classMySQL.Consultar(strSQL, rs, True, Val(Me.txtCodigoConta.Text), Me.dtpInicial.Value.Date, Me.dtpFinal.Value.Date) Then
            If rs.RecordCount = 0 Then
                MsgBox("Sem movimentos na conta no período.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Atenção")
            ElseIf File.Exists(My.Application.Info.DirectoryPath & arqRelatorio) Then
                Dim cryRpt As New CrystalDecisions.CrystalReports.Engine.ReportDocument
                cryRpt.Load(My.Application.Info.DirectoryPath & arqRelatorio)
                cryRpt.SetDataSource(rs)
                cryRpt.Subreports("cab_retrato.rpt").SetDataSource(classPrincipal.GetCabecalhoRelatorio(strTitulo,
                    "Conta: " & Me.txtDescricaoConta.Text & " - Período de: " & Format(Me.dtpInicial.Value, "dd/MM/yyyy") & " à " & Format(Me.dtpFinal.Value, "dd/MM/yyyy") &
                    " - Saldo anterior: " & Format(rs.Fields("Anterior").Value, "#,##0.00"), strTitulo))
                cryRpt.SetParameterValue("pZebrado", 0)
                cryRpt.SetParameterValue("pImprimirRodape", 1)
                cryRpt.SetParameterValue("pPaginaFolha", "Página")
                cryRpt.SetParameterValue("pPagina", 0)

                Dim frmRel As New Apoio.UI.frmRelatorio
                frmRel.cryRpt = cryRpt
                frmRel.Show(Me)
            Else
                MsgBox("O arquivo `relRazaoBanco.rpt` não foi encontrado!", MsgBoxStyle.Exclamation)
            End If
        End If
    End Sub

    Private Sub FrmListRazaoBanco_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.dtpInicial.Value = DateSerial(Today.Year, Today.Month, 1)
    End Sub

End Class
