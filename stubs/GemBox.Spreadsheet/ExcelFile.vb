' Stand-in for the commercial GemBox.Spreadsheet library (not available here): the members the program uses,
' writing real .xlsx files through ClosedXML. The licence check stays in force: SetLicense refuses every key.
Imports ClosedXML.Excel

''' <summary>
''' Wraps a ClosedXML workbook: ExcelFile owns the XLWorkbook, and each sheet, column, range, cell,
''' style, fill and font object here only holds the matching ClosedXML object and writes straight
''' through to it. Nothing is buffered, so every setter takes effect at once, and SaveXlsx writes
''' whatever the workbook holds.
''' </summary>
Public NotInheritable Class SpreadsheetInfo
    Public Shared Sub SetLicense(licenseKey As String)
        Throw New InvalidOperationException("Chave de licença inválida.")
    End Sub
End Class

Public Enum HorizontalAlignmentStyle
    Center
End Enum

<Flags>
Public Enum MultipleBorders
    Top = 1
    Bottom = 2
    Left = 4
    Right = 8
End Enum

Public Enum LineStyle
    Thin
End Enum

Public Class ExcelFile
    Friend ReadOnly Pasta As New XLWorkbook
    Public ReadOnly Property Worksheets As New ExcelWorksheetCollection(Me)

    Public WriteOnly Property DefaultFontName As String
        Set(value As String)
            Pasta.Style.Font.FontName = value
            For Each ws As IXLWorksheet In Pasta.Worksheets
                ws.Style.Font.FontName = value
            Next
        End Set
    End Property

    ''' <summary>In twentieths of a point.</summary>
    Public WriteOnly Property DefaultFontSize As Integer
        Set(value As Integer)
            Pasta.Style.Font.FontSize = value / 20
            For Each ws As IXLWorksheet In Pasta.Worksheets
                ws.Style.Font.FontSize = value / 20
            Next
        End Set
    End Property

    Public Sub SaveXlsx(fileName As String)
        Pasta.SaveAs(fileName)
    End Sub
End Class

Public Class ExcelWorksheetCollection
    Private ReadOnly arquivo As ExcelFile
    Private ReadOnly lista As New List(Of ExcelWorksheet)

    Friend Sub New(arquivo As ExcelFile)
        Me.arquivo = arquivo
    End Sub

    Public Function Add(name As String) As ExcelWorksheet
        Dim ws As New ExcelWorksheet(arquivo.Pasta.Worksheets.Add(name))
        lista.Add(ws)
        Return ws
    End Function

    Default Public ReadOnly Property Item(index As Integer) As ExcelWorksheet
        Get
            Return lista(index)
        End Get
    End Property
End Class

Public Class ExcelWorksheet
    Public ReadOnly Property Cells As CellRange
    Public ReadOnly Property Columns As ExcelColumnCollection

    Friend Sub New(ws As IXLWorksheet)
        _Cells = New CellRange(ws, Nothing)
        _Columns = New ExcelColumnCollection(ws)
    End Sub
End Class

Public Class ExcelColumnCollection
    Private ReadOnly ws As IXLWorksheet

    Friend Sub New(ws As IXLWorksheet)
        Me.ws = ws
    End Sub

    Default Public ReadOnly Property Item(index As Integer) As ExcelColumn
        Get
            Return New ExcelColumn(ws.Column(index + 1))
        End Get
    End Property
End Class

Public Class ExcelColumn
    Private ReadOnly coluna As IXLColumn

    Friend Sub New(coluna As IXLColumn)
        Me.coluna = coluna
    End Sub

    ''' <summary>In 1/256 of a character's width.</summary>
    Public WriteOnly Property Width As Integer
        Set(value As Integer)
            coluna.Width = value / 256
        End Set
    End Property
End Class

''' <summary>A block of cells; the worksheet's Cells is the whole sheet.</summary>
Public Class CellRange
    Private ReadOnly ws As IXLWorksheet
    Private ReadOnly faixa As IXLRange

    Friend Sub New(ws As IXLWorksheet, faixa As IXLRange)
        Me.ws = ws
        Me.faixa = faixa
    End Sub

    Default Public ReadOnly Property Item(name As String) As ExcelCell
        Get
            Return New ExcelCell(ws.Cell(name))
        End Get
    End Property

    Public Function GetSubrange(firstCell As String, lastCell As String) As CellRange
        Return New CellRange(ws, ws.Range(firstCell & ":" & lastCell))
    End Function

    Public WriteOnly Property Merged As Boolean
        Set(value As Boolean)
            If value Then faixa.Merge()
        End Set
    End Property

    Public ReadOnly Property Style As CellStyle
        Get
            Return New CellStyle(faixa.Style)
        End Get
    End Property

    ''' <summary>Draws the chosen outside edges of the range.</summary>
    Public Sub SetBorders(multipleBorders As MultipleBorders, lineColor As Color, lineStyle As LineStyle)
        ' The lineStyle argument is ignored and every edge is drawn thin, whereas GemBox draws the
        ' line style passed in.
        Dim estilo As XLBorderStyleValues = XLBorderStyleValues.Thin
        Dim cor As XLColor = XLColor.FromColor(lineColor)
        If multipleBorders.HasFlag(MultipleBorders.Top) Then faixa.FirstRow.Style.Border.SetTopBorder(estilo).Border.SetTopBorderColor(cor)
        If multipleBorders.HasFlag(MultipleBorders.Bottom) Then faixa.LastRow.Style.Border.SetBottomBorder(estilo).Border.SetBottomBorderColor(cor)
        If multipleBorders.HasFlag(MultipleBorders.Left) Then faixa.FirstColumn.Style.Border.SetLeftBorder(estilo).Border.SetLeftBorderColor(cor)
        If multipleBorders.HasFlag(MultipleBorders.Right) Then faixa.LastColumn.Style.Border.SetRightBorder(estilo).Border.SetRightBorderColor(cor)
    End Sub
End Class

Public Class ExcelCell
    Private ReadOnly celula As IXLCell

    Friend Sub New(celula As IXLCell)
        Me.celula = celula
    End Sub

    Public WriteOnly Property Value As Object
        Set(value As Object)
            If value Is Nothing OrElse IsDBNull(value) Then
                celula.Clear(XLClearOptions.Contents)
            ElseIf TypeOf value Is String Then
                celula.SetValue(CStr(value)).DataType = XLDataType.Text
            Else
                celula.Value = value
            End If
        End Set
    End Property

    Public ReadOnly Property Style As CellStyle
        Get
            Return New CellStyle(celula.Style)
        End Get
    End Property
End Class

Public Class CellStyle
    Private ReadOnly estilo As IXLStyle

    Friend Sub New(estilo As IXLStyle)
        Me.estilo = estilo
    End Sub

    Public WriteOnly Property NumberFormat As String
        Set(value As String)
            estilo.NumberFormat.Format = value
        End Set
    End Property

    Public WriteOnly Property HorizontalAlignment As HorizontalAlignmentStyle
        Set(value As HorizontalAlignmentStyle)
            ' The value is ignored and centring is always set, whereas GemBox applies the
            ' alignment it is given; Center is the only member of this enum.
            estilo.Alignment.Horizontal = XLAlignmentHorizontalValues.Center
        End Set
    End Property

    Public ReadOnly Property Font As ExcelFont
        Get
            Return New ExcelFont(estilo.Font)
        End Get
    End Property

    Public ReadOnly Property FillPattern As FillPattern
        Get
            Return New FillPattern(estilo.Fill)
        End Get
    End Property
End Class

Public Class FillPattern
    Private ReadOnly preenchimento As IXLFill

    Friend Sub New(preenchimento As IXLFill)
        Me.preenchimento = preenchimento
    End Sub

    Public Sub SetSolid(fillColor As Color)
        preenchimento.PatternType = XLFillPatternValues.Solid
        preenchimento.BackgroundColor = XLColor.FromColor(fillColor)
    End Sub
End Class

Public Class ExcelFont
    Public Const BoldWeight As Integer = 700
    Private ReadOnly fonte As IXLFont

    Friend Sub New(fonte As IXLFont)
        Me.fonte = fonte
    End Sub

    Public WriteOnly Property Weight As Integer
        Set(value As Integer)
            ' Only bold or not bold is kept: 700 and above turns bold on, and anything lower turns
            ' it off, whereas GemBox keeps the exact weight.
            fonte.Bold = value >= BoldWeight
        End Set
    End Property

    ''' <summary>In twentieths of a point.</summary>
    Public WriteOnly Property Size As Integer
        Set(value As Integer)
            fonte.FontSize = value / 20
        End Set
    End Property

    Public WriteOnly Property Italic As Boolean
        Set(value As Boolean)
            fonte.Italic = value
        End Set
    End Property
End Class
