' The ERP shell's part, cut to one line: opens the form named on the command line
' (ImportData, ImportBangGia or DoiMaDanhMuc).
Module Program
    Sub Main(ByVal args As String())
        Dim formType = GetType(S02_ImportData.S02F_ImportData).Assembly.GetType("S02_ImportData.S02F_" & args(0), True)
        System.Windows.Forms.Application.Run(CType(System.Activator.CreateInstance(formType), System.Windows.Forms.Form))
    End Sub
End Module
