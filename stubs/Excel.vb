' Stand-in for Excel's COM automation class Excel.Application. The forms only create it and call
' nothing on it; the workbooks are read by sys_ExportExcel.
Namespace Excel
    Public Class Application
    End Class
End Namespace
