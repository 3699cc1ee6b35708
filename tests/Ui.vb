' Drives the forms as a user does, against the test database: opens a form as the example does,
' finds its controls by name, types and clicks through xdotool, and answers the message boxes and
' file dialogs that an action opens.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public MustInherit Class FormTest(Of T As {Form, New})
    Implements IDisposable
    Protected ReadOnly Workbook As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../data/import.xls"))
    Protected Form As T

    ' Each test starts from empty tables (the seeded price lists stay); Open shows the form.
    Protected Sub New()
        Exec("truncate S00T_HangHoa, S00T_NhomHang, S00T_KhachHang, S00T_NhomKH, S00T_BoPhan, S00T_DMKho, S00T_DKTonKho, S00T_BangGia, sys_FormatGrid, S04T_HOADONBAN_INFO, S04T_HOADONBAN_INFO_tmp")
    End Sub

    Protected Sub Open()
        Form?.Dispose()
        Form = New T
        Form.Show()
        Application.DoEvents()
    End Sub

    Protected Function Find(Of C As Control)(name As String) As C
        Return CType(Form.Controls.Find(name, True)(0), C)
    End Function

    Protected Shared Sub Exec(sql As String)
        Dim db As New sys_ConData.sys_ConData
        db.Add_NewCommand(sql)
        db.ExecCommand_NoReturn(db.Get_NewCommand)
    End Sub

    Protected Shared Function Query(sql As String) As DataTable
        Return New sys_ConData.sys_ConData().ExecQuery_ReturnTable(sql)
    End Function

    ' Runs act and gives the texts of the message boxes it showed. Each is answered with reply where
    ' it asks Yes or No, else OK; a file dialog is given file, or cancelled when file is Nothing.
    Protected Shared Function Run(act As Action, Optional reply As DialogResult = DialogResult.Yes, Optional file As String = Nothing) As List(Of String)
        Dim shown As New List(Of String), answered As New HashSet(Of Form)
        Using tick As New Timer With {.Interval = 20}
            AddHandler tick.Tick,
                Sub()
                    For Each f In Application.OpenForms.Cast(Of Form).Where(Function(o) o.Visible AndAlso answered.Add(o)).ToList()
                        If f.GetType.Name = "MessageBoxForm" Then
                            shown.Add(Field(f, "msgbox_text"))
                            f.DialogResult = If(Field(f, "msgbox_buttons") = MessageBoxButtons.YesNo, reply, DialogResult.OK)
                        ElseIf f.GetType.Name = "DialogForm" Then
                            Dim dialog = Field(f, "owner")
                            If file IsNot Nothing Then Field(dialog, "fileNameComboBox").Text = file
                            f.BeginInvoke(New Action(AddressOf Field(dialog, If(file Is Nothing, "cancelButton", "openSaveButton")).PerformClick))
                        End If
                    Next
                End Sub
            tick.Start()
            act()
        End Using
        Application.DoEvents()
        Return shown
    End Function

    Protected Shared Function Click(button As Control, Optional reply As DialogResult = DialogResult.Yes) As List(Of String)
        Return Run(AddressOf CType(button, Button).PerformClick, reply)
    End Function

    ' What the user does with the keyboard or the mouse on the form, as xdotool words it:
    ' "key ctrl+alt+g", "type HH09", "mousemove 10 20 click 1".
    Protected Sub UserInput(keys As String)
        Diagnostics.Process.Start("xdotool", "windowfocus --sync " & Form.Handle.ToInt64()).WaitForExit()
        Diagnostics.Process.Start("xdotool", keys).WaitForExit()
        ' The application's own message loop, for a moment, so that keys reach the controls as
        ' they do when the program runs.
        Dim loopFor As New ApplicationContext
        Using ending As New Timer With {.Interval = 200}
            AddHandler ending.Tick, Sub() loopFor.ExitThread()
            ending.Start()
            Application.Run(loopFor)
        End Using
    End Sub

    ' A private field of the runtime's dialogs, declared on the type or a base type.
    Private Shared Function Field(target As Object, name As String) As Object
        Const flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim type = target.GetType
        Do While type.GetField(name, flags) Is Nothing
            type = type.BaseType
        Loop
        Return type.GetField(name, flags).GetValue(target)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Form?.Dispose()
    End Sub
End Class
