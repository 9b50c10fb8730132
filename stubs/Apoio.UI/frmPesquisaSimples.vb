' Stand-in for the maker's UI library Apoio.UI (not available here): the generic search window. It lists
' SELECT p7 FROM p3 WHERE p4 (GROUP BY p10) ORDER BY p5 under the p6 headers, filters on the chosen p8 column
' as the user types, and hands the chosen row's first column to p1FormOrigem's method named p2MetodoOrigem.
Imports ADODB
Imports Modulos

Public Class frmPesquisaSimples
    Inherits Form

    Public p0TituloJanelaPesquisa As String = ""
    Public p1FormOrigem As Form
    Public p2MetodoOrigem As String = ""
    Public p3Tabela As String = ""
    Public p4CriterioOpcional As String = ""
    Public p5OrdemListagem As String = ""
    Public p6Colunas(,) As String
    Public p7ColunasLista() As String
    Public p8ColunasFiltro() As String
    Public p9RetornarResultado As Boolean
    Public p10GroupBy As String = ""

    Public WithEvents cbColuna As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Dock = DockStyle.Left, .Width = 200, .TabIndex = 0}
    Public WithEvents txtFiltro As New TextBox With {.Dock = DockStyle.Fill, .TabIndex = 1}
    Public WithEvents lvResultado As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True,
                                                        .MultiSelect = False, .HideSelection = False, .GridLines = True, .TabIndex = 1}
    Public WithEvents btSelecionar As New Button With {.Text = "Selecionar", .Dock = DockStyle.Bottom, .Height = 30, .TabIndex = 2}

    Public Sub New()
        Me.Font = New Font("Segoe UI", 9)
        Me.Size = New Size(760, 460)
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ShowInTaskbar = False
        Me.KeyPreview = True
        Dim pnlFiltro As New Panel With {.Dock = DockStyle.Top, .Height = 26, .TabIndex = 0}
        pnlFiltro.Controls.Add(txtFiltro)
        pnlFiltro.Controls.Add(cbColuna)
        Me.Controls.Add(lvResultado)
        Me.Controls.Add(btSelecionar)
        Me.Controls.Add(pnlFiltro)
    End Sub

    Private Sub frmPesquisaSimples_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Text = p0TituloJanelaPesquisa
        For i As Integer = 0 To p6Colunas.GetUpperBound(0)
            lvResultado.Columns.Add(p6Colunas(i, 0), 120, If(p6Colunas(i, 1) = "D", HorizontalAlignment.Right,
                                                          If(p6Colunas(i, 1) = "C", HorizontalAlignment.Center, HorizontalAlignment.Left)))
        Next
        ' Each filter column is labelled by the header of the list column with the same expression.
        For Each filtro As String In p8ColunasFiltro
            Dim titulo As String = filtro.Replace("`", "")
            For i As Integer = 0 To Math.Min(p7ColunasLista.Length, p6Colunas.GetLength(0)) - 1
                Dim lista As String = p7ColunasLista(i).Replace("`", "")
                If String.Equals(lista, titulo, StringComparison.OrdinalIgnoreCase) OrElse
                   lista.StartsWith(titulo & " AS ", StringComparison.OrdinalIgnoreCase) Then titulo = p6Colunas(i, 0) : Exit For
            Next
            cbColuna.Items.Add(titulo)
        Next
        If cbColuna.Items.Count > 0 Then cbColuna.SelectedIndex = 0
        AddHandler cbColuna.SelectedIndexChanged, AddressOf txtFiltro_TextChanged
        ' It closes with the screen that opened it, as owned windows do on Windows (Mono only hides them).
        If Owner IsNot Nothing Then AddHandler Owner.FormClosed, Sub() Close()
        Call Carregar()
    End Sub

    Private Sub frmPesquisaSimples_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        txtFiltro.Focus()
    End Sub

    ''' <summary>Lists the rows, filtered on the chosen column when the user has typed something.</summary>
    Public Sub Carregar()
        Dim strSQL As String = "SELECT " & String.Join(", ", p7ColunasLista) & " FROM " & p3Tabela
        Dim criterios As New List(Of String)
        Dim rs As New Recordset

        If p4CriterioOpcional <> "" Then criterios.Add("(" & p4CriterioOpcional & ")")
        If txtFiltro.Text <> "" And cbColuna.SelectedIndex >= 0 Then criterios.Add(p8ColunasFiltro(cbColuna.SelectedIndex) & " LIKE @p0")
        If criterios.Count > 0 Then strSQL = strSQL & " WHERE " & String.Join(" AND ", criterios)
        If p10GroupBy <> "" Then strSQL = strSQL & " GROUP BY " & p10GroupBy
        strSQL = strSQL & " ORDER BY " & If(p5OrdemListagem <> "", p5OrdemListagem, "1")

        lvResultado.BeginUpdate()
        lvResultado.Items.Clear()
        If classMySQL.Consultar(strSQL, rs, True, "%" & txtFiltro.Text & "%") Then
            Do While Not rs.EOF
                Dim item As ListViewItem = Nothing
                For i As Integer = 0 To rs.Fields.Count - 1
                    Dim valor As Object = rs.Fields(i).Value
                    Dim texto As String = valor.ToString
                    If TypeOf valor Is Date Then texto = Format(valor, "dd/MM/yyyy")
                    If TypeOf valor Is Decimal Or TypeOf valor Is Double Then texto = Format(valor, "#,##0.00")
                    If TypeOf valor Is Boolean Then texto = If(valor, "Sim", "Não")
                    If item Is Nothing Then item = lvResultado.Items.Add(texto) Else item.SubItems.Add(texto)
                Next
                rs.MoveNext()
            Loop
        End If
        lvResultado.EndUpdate()
        If lvResultado.Items.Count > 0 Then lvResultado.Items(0).Selected = True
    End Sub

    ''' <summary>Hands the chosen row's first column to the caller's method, then closes.</summary>
    Public Sub Selecionar()
        If lvResultado.SelectedItems.Count = 0 Then Exit Sub
        If p9RetornarResultado Then CallByName(p1FormOrigem, p2MetodoOrigem, CallType.Method, lvResultado.SelectedItems(0).Text)
        Me.Close()
    End Sub

    Private Sub txtFiltro_TextChanged(sender As Object, e As EventArgs) Handles txtFiltro.TextChanged
        Call Carregar()
    End Sub

    Private Sub btSelecionar_Click(sender As Object, e As EventArgs) Handles btSelecionar.Click
        Call Selecionar()
    End Sub

    Private Sub lvResultado_DoubleClick(sender As Object, e As EventArgs) Handles lvResultado.DoubleClick
        Call Selecionar()
    End Sub

    Private Sub Controles_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFiltro.KeyDown, lvResultado.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            Call Selecionar()
        ElseIf e.KeyCode = Keys.Down And sender Is txtFiltro Then
            lvResultado.Focus()
        End If
    End Sub

    Private Sub frmPesquisaSimples_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub
End Class
