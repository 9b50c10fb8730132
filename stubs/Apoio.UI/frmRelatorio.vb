' Stand-in for the maker's UI library Apoio.UI (not available here): the report viewer. The report renderer is
' not rebuilt; this window shows the report's data source, its sub-reports' sources and its parameters.
Imports CrystalDecisions.CrystalReports.Engine

Public Class frmRelatorio
    Inherits Form

    Public cryRpt As ReportDocument

    ''' <summary>One tab per source (the report's "Dados", then each sub-report by name) and one for the parameters;
    ''' built on Load, while the caller's recordsets are still open.</summary>
    Protected Overrides Sub OnLoad(e As EventArgs)
        Dim abas As New TabControl With {.Dock = DockStyle.Fill}
        Me.Text = "Relatório - " & IO.Path.GetFileName(cryRpt.FileName)
        Me.Size = New Size(900, 600)
        abas.TabPages.Add(Aba("Dados", cryRpt.DataSource))
        For Each sub_ In cryRpt.Subreports
            abas.TabPages.Add(Aba(sub_.Key, sub_.Value.DataSource))
        Next
        Dim pagina As TabPage = Aba("Parâmetros", Nothing)
        Dim grade As DataGridView = pagina.Controls(0)
        grade.Columns.Add("parametro", "Parâmetro")
        grade.Columns.Add("valor", "Valor")
        For Each p In cryRpt.Parametros
            grade.Rows.Add(p.Key, p.Value)
        Next
        abas.TabPages.Add(pagina)
        Me.Controls.Add(abas)
        ' It closes with the screen that shows it, as owned windows do on Windows (Mono only hides them).
        If Owner IsNot Nothing Then AddHandler Owner.FormClosed, Sub() Close()
        MyBase.OnLoad(e)
    End Sub

    ''' <summary>A tab holding a read-only grid named after it, with the rows of an ADODB.Recordset when one is given.</summary>
    Private Function Aba(nome As String, fonte As Object) As TabPage
        Dim pagina As New TabPage(nome)
        Dim grade As New DataGridView With {.Name = nome, .Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}
        pagina.Controls.Add(grade)
        Dim rs As ADODB.Recordset = TryCast(fonte, ADODB.Recordset)
        If rs Is Nothing Then Return pagina
        For i As Integer = 0 To rs.Fields.Count - 1
            grade.Columns.Add(rs.Fields(i).Name, rs.Fields(i).Name)
        Next
        rs.MoveFirst()
        Do While Not rs.EOF
            Dim valores(rs.Fields.Count - 1) As Object
            For i As Integer = 0 To rs.Fields.Count - 1
                valores(i) = rs.Fields(i).Value
            Next
            grade.Rows.Add(valores)
            rs.MoveNext()
        Loop
        rs.MoveFirst()
        Return pagina
    End Function
End Class
