' The connection that the import forms share.
Module MdImport
    Public obj As sys_ConData.sys_ConData
End Module
