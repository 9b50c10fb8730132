Imports ClosedXML.Excel

''' <summary>Reading back the .xlsx files the report screens export.</summary>
Public Module Planilha
    ''' <summary>The sheet as "text in column A|column letter" → value (the title rows as A1..A3).</summary>
    Public Function Ler(arquivo As String) As Dictionary(Of String, Object)
        Dim r As New Dictionary(Of String, Object)
        Using wb As New XLWorkbook(arquivo)
            For Each c In wb.Worksheet(1).CellsUsed
                r(If(c.Address.RowNumber <= 3, "A" & c.Address.RowNumber, CStr(c.WorksheetRow.Cell(1).Value) & "|" & c.Address.ColumnLetter)) = c.Value
            Next
        End Using
        Return r
    End Function

    Public Sub Confere(r As Dictionary(Of String, Object), ParamArray esperado() As Object)
        For i = 0 To esperado.Length - 1 Step 2
            Assert.True(r.ContainsKey(CStr(esperado(i))), CStr(esperado(i)))
            Assert.Equal(esperado(i + 1), r(CStr(esperado(i))))
        Next
    End Sub
End Module
