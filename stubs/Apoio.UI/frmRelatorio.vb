' Stand-in for the maker's UI library Apoio.UI (not available here): the report viewer. The report renderer is
' not rebuilt; this window shows the report's data source, its sub-reports' sources and its parameters.
Imports CrystalDecisions.CrystalReports.Engine

Public Class frmRelatorio
    Inherits Form

    Public cryRpt As ReportDocument
End Class
