' Loads a price list from a range of an Excel sheet into a grid, then merges it into the item
' price table under the price list chosen in the combo box. Load fills the combo, Browse picks the
' .xls path, and Import reads the cell range typed into the from/to boxes into the grid. Save
' reads the grid's table, so Import must run first. It merges the grid rows by item code into the
' current rows, then hands them to Import_Save, which empties S00T_BangGia and writes every merged
' row back. All queries go through the obj connection object created in the constructors.
Imports sys_ConData.sys_ConData
Imports sys_Utility.sys_Utility
Imports S02_ImportData.MdImport

Public Class S02F_ImportBangGia

#Region "Khai báo biến"
    Private dtItem As DataTable
    Private dtCol As DataTable
    Private dtPrice As DataTable
    Private strUser As String
#End Region

#Region "Khởi tạo form"
    Public Sub New()
        InitializeComponent()
        strUser = ""
        ' Each form instance gets its own connection object, and every query and the save
        ' transaction below run on it.
        obj = New sys_ConData.sys_ConData
    End Sub
    Public Sub New(ByVal strUser_ As String)
        InitializeComponent()
        strUser = strUser_
        obj = New sys_ConData.sys_ConData
    End Sub

    Private Sub setupform()
        Try
            dtCol = LayDMBangGia()
            ' The Code column (MaBG) becomes aaValueCode, which btnSave_Click uses as a column
            ' name of S00T_BangGia. Each price list code must therefore match a column of that
            ' table.
            cboPriceID.aaDataSource = dtCol
        Catch ex As Exception
            MessageBox.Show("Lỗi : " & ex.Message)
        End Try
    End Sub

#End Region

#Region "Xử lý Form"

    Private Sub S02F_ImportBangGia_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        setupform()
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Try
            Dim openfile As New OpenFileDialog
            openfile.FilterIndex = 1
            openfile.Filter = "File Excel Excel|*.xls"
            openfile.DefaultExt = "xls"
            openfile.RestoreDirectory = True
            If (openfile.ShowDialog() = DialogResult.OK) Then
                txtLocation.aaText = openfile.FileName
            End If
            If txtLocation.aaText.Trim.Length = 0 Then Exit Sub
        Catch ex As Exception
            MessageBox.Show("Lỗi : " & ex.Message)
        End Try
    End Sub

    Private Sub btnThoat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnThoat.Click
        Me.Close()
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        Try
            Dim objEx As New sys_ExportExcel.sys_ExportExcel
            Dim objExcel As New Excel.Application
            Dim strRangeBegin, strRangeEnd, strRange As String
            Dim dtImport As DataTable
            strRangeBegin = ""
            strRangeEnd = ""
            Dim nSheet As Integer = 0
            strRangeBegin = txtDocViTriTu.aaText
            strRangeEnd = txtDocViTriDen.aaText
            ' For example, "A2" and "D50" give the range "A2:D50".
            strRange = strRangeBegin & ":" & strRangeEnd
            dtImport = objEx.GetSheetData(txtLocation.aaText, nSheet, strRange).Tables(0)
            dtImport.TableName = "TableImport"
            ' Columns are renamed by position, so the range must have at least four columns in the
            ' order number, item code, name, price. With fewer columns an exception is raised and
            ' shown in the message box.
            dtImport.Columns(0).ColumnName = "STT"
            dtImport.Columns(1).ColumnName = "MaHang"
            dtImport.Columns(2).ColumnName = "TenHang"
            dtImport.Columns(3).ColumnName = "BangGia"
            g.DataSource = dtImport
        Catch ex As Exception
            MessageBox.Show("Lỗi :" & ex.Message)
        End Try
    End Sub

    Public Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            If String.IsNullOrEmpty(cboPriceID.aaValueCode) Then
                MessageBox.Show("Bạn chưa chọn bảng giá !", "DemoVendor", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim drItem As DataRow
            ' If Import has not run, the grid has no table, Copy fails, and the error goes to the
            ' message box.
            dtItem = g.DataSource
            dtPrice = dtItem.Copy
            Dim dtSaveTmp As New DataTable
            dtSaveTmp = LayDSBangGia()
            ' Each imported row either updates the matching item's row in the current price table
            ' or adds a new row. Only the selected price list's column is written, so the other
            ' price columns of existing items keep their values.
            For i As Integer = 0 To dtPrice.Rows.Count - 1
                If KiemTraTrungMa(dtSaveTmp, "MaHang", dtPrice.Rows(i).Item("MaHang")) = False Then
                    drItem = dtSaveTmp.NewRow
                    drItem("MaHang") = dtPrice.Rows(i).Item("MaHang")
                    drItem(cboPriceID.aaValueCode) = dtPrice.Rows(i).Item("BangGia")
                    dtSaveTmp.Rows.Add(drItem)
                Else
                    drItem = dtSaveTmp.Rows(GetRowIndex(dtSaveTmp, "MaHang", dtPrice.Rows(i).Item("MaHang")))
                    drItem(cboPriceID.aaValueCode) = dtPrice.Rows(i).Item("BangGia")
                End If
            Next
            ' AcceptChanges followed by SetAdded marks every row as new. Import_Save deletes all
            ' stored rows before writing, so unchanged or updated rows must be inserted too. For
            ' example, stored items X and Y merged with sheet items Y and Z save X, the updated Y
            ' and Z.
            dtSaveTmp.AcceptChanges()
            For Each drRow As DataRow In dtSaveTmp.Rows
                drRow.SetAdded()
            Next
            Import_Save(dtSaveTmp)
            MessageBox.Show("Lưu thành công !", "DemoVendor", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show("Lỗi : " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Searches linearly and compares case-insensitively through ToLower. Returns the first
    ''' matching index, or -1 when no row matches.
    ''' </summary>
    Private Function GetRowIndex(ByVal dt As DataTable, ByVal strColName As String, ByVal strID As String) As Integer
        Try
            Dim index As Integer = -1
            For i As Integer = 0 To dt.Rows.Count - 1
                If strID.ToLower = dt.Rows(i)(strColName).ToString.ToLower Then
                    index = i
                    Exit For
                End If
            Next
            Return index
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "Danh mục"

    Private Function LayDMBangGia() As DataTable
        Try
            obj.Add_NewCommand("Select Code = MaBG,Name = TenBG_V from S00T_DMBangGia", cmdType.TextCommand)
            Dim DT As DataTable = obj.ExecCommand_ReturnTable(obj.Get_NewCommand)
            Return DT
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function LayDSBangGia() As DataTable
        Try
            Dim DT As New DataTable
            obj.Add_NewCommand("select * from dbo.S00T_BangGia", cmdType.TextCommand)
            DT = obj.ExecCommand_ReturnTable(obj.Get_NewCommand)
            Return DT
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Splits the text into digits and other characters and returns the other characters followed
    ''' by the number minus one. For example, "B5" gives "B4", but "A2:D50" gives "A:D249". With no
    ''' digits, Integer.Parse throws.
    ''' </summary>
    Private Function GetRowBeginImport(ByVal strRange As String) As String
        Try
            Dim strFirst As String = ""
            Dim strSec As String = ""
            Dim strRes As String = ""
            For i As Integer = 0 To strRange.Length - 1
                If IsNumeric(strRange.Substring(i, 1)) Then
                    strRes &= strRange.Substring(i, 1)
                Else
                    strSec &= strRange.Substring(i, 1)
                End If
            Next
            strFirst = strSec & (Integer.Parse(strRes) - 1).ToString
            Return strFirst
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "Import - Save "

    Public Sub Import_Save(ByVal dtPriceList As DataTable)
        Try
            ' The delete and the insert run between BeginTransaction and CommitTransaction. On any
            ' error, RollBackTransaction is called and the exception is rethrown, so btnSave_Click
            ' shows the error instead of the success message.
            obj.BeginTransaction()
            '-- Import 
            obj.Add_NewCommand("Delete from S00T_BangGia", cmdType.TextCommand)
            obj.ExecCommand_ReturnTable(obj.Get_NewCommand)

            obj.Add_NewCommand("select * from dbo.S00T_BangGia", cmdType.TextCommand)
            ' The rows all carry the Added state set in btnSave_Click, so the whole merged table
            ' is written after the delete.
            obj.UpdateTable(obj.Get_NewCommand, dtPriceList)

            obj.CommitTransaction()
        Catch ex As Exception
            obj.RollBackTransaction()
            Throw ex
        End Try
    End Sub

#End Region

End Class
