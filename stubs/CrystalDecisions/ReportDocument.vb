' Plain stand-in for the Crystal Reports engine (a report renderer, not rebuilt here): a ReportDocument keeps
' the layout file it was given, its data source, its sub-reports' data sources and its parameters, so that a
' viewer (Apoio.UI.frmRelatorio) can show that data.
Namespace CrystalDecisions.CrystalReports.Engine
    Public Class ReportDocument
        Public ReadOnly Property FileName As String = ""
        Public ReadOnly Property DataSource As Object
        Public ReadOnly Property Subreports As New SubreportCollection
        Public ReadOnly Property Parametros As New Dictionary(Of String, Object)

        Public Sub Load(filename As String)
            If Not IO.File.Exists(filename) Then Throw New IO.FileNotFoundException("Load report failed.", filename)
            _FileName = filename
        End Sub

        Public Sub SetDataSource(val As Object)
            _DataSource = val
        End Sub

        Public Sub SetParameterValue(name As String, val As Object)
            Parametros(name) = val
        End Sub
    End Class

    Public Class SubreportCollection
        Inherits Dictionary(Of String, ReportDocument)

        Default Public Overloads ReadOnly Property Item(name As String) As ReportDocument
            Get
                If Not ContainsKey(name) Then Add(name, New ReportDocument)
                Return MyBase.Item(name)
            End Get
        End Property
    End Class
End Namespace
