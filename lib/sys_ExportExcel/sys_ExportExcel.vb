' The maker's Excel reader: the sheets of a workbook, and a range of one sheet as a table whose
' first row names the columns.
Public Class sys_ExportExcel
    ' One row a sheet: Code and Name both hold the sheet's name.
    Public Function GetDSSheetExcel(ByVal strPath As String) As DataSet
        Dim dt As New DataTable
        dt.Columns.Add("Code")
        dt.Columns.Add("Name")
        Using stream = File.OpenRead(strPath), reader = ExcelReaderFactory.CreateReader(stream)
            Do
                dt.Rows.Add(reader.Name, reader.Name)
            Loop While reader.NextResult()
        End Using
        Dim ds As New DataSet
        ds.Tables.Add(dt)
        Return ds
    End Function

    ' The range strRange ("A2:H50") of the sheet named, or numbered from 0, by sheet. Cells keep
    ' their values, blank cells are DBNull and blank rows are left out.
    Public Function GetSheetData(ByVal strPath As String, ByVal sheet As Object, ByVal strRange As String) As DataSet
        Dim m = Regex.Match(strRange.Trim.ToUpper, "^([A-Z]+)(\d+):([A-Z]+)(\d+)$")
        If Not m.Success Then Throw New ArgumentException("Vùng không hợp lệ: " & strRange)
        Dim firstCol = ColumnIndex(m.Groups(1).Value), lastCol = ColumnIndex(m.Groups(3).Value)
        Dim firstRow = CInt(m.Groups(2).Value) - 1, lastRow = CInt(m.Groups(4).Value) - 1
        Dim dt As New DataTable
        Using stream = File.OpenRead(strPath), reader = ExcelReaderFactory.CreateReader(stream)
            Dim index = 0
            Do Until If(TypeOf sheet Is String, reader.Name = sheet, index = sheet)
                If Not reader.NextResult() Then Throw New ArgumentException("Không có sheet " & sheet.ToString)
                index += 1
            Loop
            Dim rowNo = 0
            While rowNo <= lastRow AndAlso reader.Read()
                If rowNo >= firstRow Then
                    Dim values(lastCol - firstCol) As Object
                    For c = firstCol To lastCol
                        values(c - firstCol) = If(c < reader.FieldCount, reader.GetValue(c), Nothing)
                        If values(c - firstCol) Is Nothing OrElse values(c - firstCol).ToString.Trim = "" Then values(c - firstCol) = DBNull.Value
                    Next
                    If rowNo = firstRow Then
                        For Each v In values
                            dt.Columns.Add(v.ToString.Trim, GetType(Object))
                        Next
                    ElseIf Array.Exists(values, Function(v) v IsNot DBNull.Value) Then
                        dt.Rows.Add(values)
                    End If
                End If
                rowNo += 1
            End While
        End Using
        Dim ds As New DataSet
        ds.Tables.Add(dt)
        Return ds
    End Function

    ' "A" is 0, "Z" 25, "AA" 26.
    Private Function ColumnIndex(ByVal letters As String) As Integer
        Dim n = 0
        For Each ch In letters
            n = n * 26 + (AscW(ch) - AscW("A"c) + 1)
        Next
        Return n - 1
    End Function
End Class
