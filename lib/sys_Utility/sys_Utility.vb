' The maker's helpers for grids and tables. Grid layouts (a width and captions per column) are
' stored per form key in the table sys_FormatGrid.
Public Class sys_Utility
    ' Gives the grid's columns the widths and captions stored under strKey; strLang "v" takes the
    ' Vietnamese captions, any other the English ones.
    Public Shared Sub SetFormatGrid(ByVal g As C1FlexGrid, ByVal strKey As String, ByVal obj As sys_ConData.sys_ConData, ByVal strLang As String)
        obj.Add_NewCommand("select ColName, Width, Caption_V, Caption_E from sys_FormatGrid where FormKey = @FormKey")
        obj.Add_MyParametersCommand("@FormKey", SqlDbType.VarChar, strKey)
        For Each r As DataRow In obj.ExecCommand_ReturnTable(obj.Get_NewCommand).Rows
            Dim col = g.Cols(r("ColName").ToString)
            If col Is Nothing Then Continue For
            col.Width = r("Width")
            col.Caption = If(strLang = "v", r("Caption_V"), r("Caption_E")).ToString
        Next
    End Sub

    ' Stores the grid's current column widths and captions under strKey, in place of any before.
    Public Shared Sub SaveFormatGrid(ByVal g As C1FlexGrid, ByVal strKey As String, ByVal obj As sys_ConData.sys_ConData)
        Try
            obj.BeginTransaction()
            obj.Add_NewCommand("delete from sys_FormatGrid where FormKey = @FormKey")
            obj.Add_MyParametersCommand("@FormKey", SqlDbType.VarChar, strKey)
            obj.ExecCommand_NoReturn(obj.Get_NewCommand)
            For i = g.Cols.Fixed To g.Cols.Count - 1
                obj.Add_NewCommand("insert into sys_FormatGrid (FormKey, ColName, Width, Caption_V, Caption_E) values (@FormKey, @ColName, @Width, @Caption, @Caption)")
                obj.Add_MyParametersCommand("@FormKey", SqlDbType.VarChar, strKey)
                obj.Add_MyParametersCommand("@ColName", SqlDbType.VarChar, g.Cols(i).Name)
                obj.Add_MyParametersCommand("@Width", SqlDbType.Int, g.Cols(i).Width)
                obj.Add_MyParametersCommand("@Caption", SqlDbType.NVarChar, g.Cols(i).Caption)
                obj.ExecCommand_NoReturn(obj.Get_NewCommand)
            Next
            obj.CommitTransaction()
        Catch
            obj.RollBackTransaction()
            Throw
        End Try
    End Sub

    ' Whether value stands in column strColName of dt (case is ignored, as the forms' look-ups do).
    Public Shared Function KiemTraTrungMa(ByVal dt As DataTable, ByVal strColName As String, ByVal value As Object) As Boolean
        For Each r As DataRow In dt.Rows
            If String.Equals(r(strColName).ToString, value.ToString, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function
End Class
