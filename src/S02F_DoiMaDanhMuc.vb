' Lets the user change the codes of goods, customers or tables. The checked radio button picks the
' list. A GetData function loads it into dtData with a MaMoi column that starts equal to the
' current code, and it is bound to grid g, where formatgrid leaves only MaMoi editable.
' btnKiemTra_Click marks changed and repeated new codes by colour. F4 saves the changes: for goods
' it runs that check first and then calls a stored procedure for each flagged row, while customers
' and tables go to their own routines that write several tables and reload the list. All database
' work goes through the one obj instance and the transaction it opens.
Imports sys_ConData.sys_ConData
Imports C1.Win.C1FlexGrid
Imports sys_Utility.sys_Utility
Public Class S02F_DoiMaDanhMuc
#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' Holds the list currently bound to g, and every loader replaces it. The save routines read
    ''' new and old codes from it, except the goods path of F4, which reads grid rows.
    ''' </summary>
    Dim dtData As DataTable
    ''' <summary>
    ''' Shared data-access object for every query and update on this form, so a transaction opened
    ''' by a save routine spans all the statements that routine issues through obj until commit or
    ''' rollback.
    ''' </summary>
    Dim obj As sys_ConData.sys_ConData
    ''' <summary>
    ''' Creates the empty table and the data object before Load runs, so setupform and the handlers
    ''' find both set.
    ''' </summary>
    Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        dtData = New Data.DataTable
        obj = New sys_ConData.sys_ConData
    End Sub
#End Region
    ''' <summary>
    ''' isLoadHangHoa gates the goods reload in radHangHoa_Click and the search filter; the other
    ''' two are set when their lists load.
    ''' </summary>
    Dim isLoadHangHoa As Boolean = False, isLoadKhachHang As Boolean = False, isLoadBan As Boolean = False
    ''' <summary>
    ''' Loads goods or customers depending on the checked button and binds the result to g; with
    ''' neither checked, the existing dtData is bound again. Redraw is off around binding and
    ''' formatting so the grid paints once.
    ''' </summary>
    Private Sub setupform()
        Try
            If radHangHoa.Checked = True Then
                dtData = GetDataHangHoa()
                isLoadHangHoa = True
            ElseIf radKhachHang.Checked = True Then
                dtData = GetDataKhachHang()
                isLoadKhachHang = True
            End If

            Cursor = Cursors.WaitCursor
            g.Redraw = False
            g.DataSource = dtData
            formatgrid()
            g.Redraw = True
            Cursor = Cursors.Default
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Each row starts with MaMoi equal to MaHang and DoiMa false, so a row counts as changed only
    ''' once the user edits MaMoi; only rows with SuDung = 1 load. Example: MaHang H01 loads with
    ''' MaMoi H01, and typing H05 into MaMoi makes it a change from H01 to H05.
    ''' </summary>
    Private Function GetDataHangHoa() As DataTable
        Try
            Dim dt As New DataTable
            obj.Add_NewCommand("Select MaHang, MaMoi = Mahang," & _
                                    "DoiMa = convert(bit,0), " & _
                                    "Nhom = convert(nvarchar(50),''),MaHang2,TenHang_V,TenHang_E,DVT,NhomHang " & _
                                    "from S00T_HangHoa where SuDung = 1")
            dt = obj.ExecCommand_ReturnTable(obj.Get_NewCommand)
            Return dt
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns every customer row with MaMoi copied from MaKH ahead of the table's own columns;
    ''' there is no DoiMa column here, so btnKiemTra_Click only colours these rows.
    ''' </summary>
    Private Function GetDataKhachHang() As DataTable
        Try
            Dim dt As New DataTable
            obj.Add_NewCommand("Select MaMoi = MaKH, * from S00T_KhachHang")
            dt = obj.ExecCommand_ReturnTable(obj.Get_NewCommand)
            Return dt
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' The left outer join keeps tables with no matching area, whose TenKV_V is then null; rows
    ''' come sorted by area, then code, and MaKV is kept because table codes are renamed per area.
    ''' </summary>
    Private Function GetDataDanhMucBan() As DataTable
        Try
            Dim dt As New DataTable
            obj.Add_NewCommand("select MaMoi = maban, a.*,b.TenKV_V from dbo.S00T_Ban a left outer join dbo.S00T_KhuVuc b " & _
                                "on a.MaKV = b.MaKV order by a.MaKV,a.MaBan")

            dt = obj.ExecCommand_ReturnTable(obj.Get_NewCommand)
            Return dt
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Applies the saved layout for the checked list, under the same keys the Ctrl+Alt+G save uses,
    ''' then hides each non-fixed column of width 0 to 5 and locks every column but MaMoi, so the
    ''' new code is the only value a user can type.
    ''' </summary>
    Private Sub formatgrid()
        Try
            If radHangHoa.Checked = True Then
                SetFormatGrid(g, "S02F_DoiMaDanhMuc.gHangHoa", obj, "v")
            ElseIf radKhachHang.Checked = True Then
                SetFormatGrid(g, "S02F_DoiMaDanhMuc.gKhachHang", obj, "v")
            ElseIf radBan.Checked = True Then
                SetFormatGrid(g, "S02F_DoiMaDanhMuc.gBan", obj, "v")
            End If
            Dim i As Integer
            For i = g.Cols.Fixed To g.Cols.Count - 1
                If g.Cols(i).Width <= 5 And g.Cols(i).Width >= 0 Then g.Cols(i).Visible = False
                ' Both names are lowered before comparing, so the MaMoi column stays editable
                ' whatever its letter case.
                If g.Cols(i).Name.ToLower <> "MaMoi".ToLower Then
                    g.Cols(i).AllowEditing = False
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' F4 and Escape reuse the button handlers with Nothing arguments, which those handlers never
    ''' read. Ctrl+Alt+G stores the current column layout under the checked list's key, which
    ''' formatgrid reads back on the next load.
    ''' </summary>
    Private Sub S02F_DoiMaDanhMuc_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F4 Then
            btnF4_Click(Nothing, Nothing)
        ElseIf e.KeyCode = Keys.Escape Then
            btnESC_Click(Nothing, Nothing)
        End If
        If e.Control And e.Alt And e.KeyCode = Keys.G Then
            If radHangHoa.Checked Then
                SaveFormatGrid(g, "S02F_DoiMaDanhMuc.gHangHoa", obj)
            ElseIf radKhachHang.Checked Then
                SaveFormatGrid(g, "S02F_DoiMaDanhMuc.gKhachHang", obj)
            ElseIf radBan.Checked Then
                SaveFormatGrid(g, "S02F_DoiMaDanhMuc.gBan", obj)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Initial load; the radio handlers reload later, and LnkRefresh calls this same routine.
    ''' </summary>
    Private Sub S02F_DoiMaDanhMuc_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        setupform()
    End Sub
    Private Sub btnF4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnF4.Click
        Try
            ' The customer and table lists are saved by their own routines.
            If radKhachHang.Checked Then
                KiemTraDanhMucKhachHang()
                Exit Sub
            ElseIf radBan.Checked Then
                KiemTraDanhMucBan()
                Exit Sub
            End If
            ' Must run before the check below because it is what sets DoiMa; the user cannot tick
            ' DoiMa, since formatgrid locks that column.
            btnKiemTra_Click(Nothing, Nothing)
            ' This check covers every row of dtData, hidden ones too, while the loop below visits
            ' only rows the grid shows; with no flagged row nothing is asked or written.
            If dtData.Select("DoiMa = True").Length = 0 Then Exit Sub
            If MessageBox.Show("Bạn có chắc muốn thay đổi mã danh mục?", "Thong Bao", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
            Cursor = Cursors.WaitCursor
            ' The transaction opens only after the user confirms, so answering No leaves none
            ' open.
            obj.BeginTransaction()
            For i As Integer = g.Rows.Fixed To g.Rows.Count - 1
                ' Reads the grid cell, so a flagged row hidden by the search filter is not sent.
                If g(i, "DoiMa") = True Then
                    obj.Add_NewCommand("sys_DoiMaDanhMuc", cmdType.StoredProcedure)
                    obj.Add_MyParametersCommand("@strMaMoi", SqlDbType.VarChar, g(i, "MaMoi"))
                    obj.Add_MyParametersCommand("@strMaCu", SqlDbType.VarChar, g(i, "MaHang"))
                    obj.ExecCommand_NoReturn(obj.Get_NewCommand())
                End If
            Next
            obj.CommitTransaction()
            Cursor = Cursors.Default

            MessageBox.Show("Đổi dữ liệu thành công!", "RalneTix", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            Cursor = Cursors.Default
            ' The rollback call also runs when the error came before BeginTransaction, for example
            ' from btnKiemTra_Click.
            obj.RollBackTransaction()
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Validates and applies goods code changes directly to S00T_HangHoa and S00T_DKTonKho rather
    ''' than through the stored procedure: one pass rejects repeated new codes, a second rewrites
    ''' both tables in one transaction, and then the list is reloaded.
    ''' </summary>
    Private Sub KiemTraDanhMucHangHoa()
        Try
            If MessageBox.Show("Trước khi CẬP NHẬT Mã hàng hóa, bạn hãy đóng chương trình đang mở, bạn đã sẵn sàng CẬP NHẬT?", "Thong Bao", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub


            Cursor = Cursors.WaitCursor
            Dim str As String = ""
            Dim rows() As DataRow
            Dim i As Integer

            For i = 0 To dtData.Rows.Count - 1
                ' Unchanged rows are skipped here but still match in the Select below, so a new
                ' code equal to another row's current code is reported. Example: A goes H01 to H02
                ' and B stays H02; MaMoi = 'H02' matches A and B, giving length 2, so H02 is
                ' listed.
                If dtData.Rows(i).Item("MaMoi") = dtData.Rows(i).Item("MaHang") Then Continue For
                ' Single quotes are doubled so a code containing one still forms a valid filter
                ' literal; DataTable.Select searches every row of the table, not just the filtered
                ' view.
                rows = dtData.Select("MaMoi = '" & Replace(dtData.Rows(i).Item("MaMoi"), "'", "''") & "'")
                ' A code shared by several changed rows is appended once for each of them, so the
                ' message can repeat it.
                If rows.Length > 1 Then str += (dtData.Rows(i).Item("MaMoi") + ",")
            Next
            ' Any duplicate ends the routine before a transaction opens, so nothing is written.
            If str <> "" Then
                MessageBox.Show("Những hàng hóa bị trùng:" & str, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            obj.BeginTransaction()
            For i = 0 To dtData.Rows.Count - 1
                If dtData.Rows(i).Item("MaMoi") = dtData.Rows(i).Item("MaHang") Then Continue For
                ' The goods row is renamed first, then the stock rows holding the same old code;
                ' both statements sit in the one transaction.
                obj.Add_NewCommand("Update S00T_HangHoa set MaHang = @MaMoi where MaHang = @MaCu")
                obj.Add_MyParametersCommand("@MaMoi", SqlDbType.VarChar, dtData.Rows(i).Item("MaMoi"))
                obj.Add_MyParametersCommand("@MaCu", SqlDbType.VarChar, dtData.Rows(i).Item("MaHang"))
                obj.ExecCommand_NoReturn(obj.Get_NewCommand())
                obj.Add_NewCommand("Update S00T_DKTonKho set MaHang = @MaMoi where MaHang = @MaCu")
                obj.Add_MyParametersCommand("@MaMoi", SqlDbType.VarChar, dtData.Rows(i).Item("MaMoi"))
                obj.Add_MyParametersCommand("@MaCu", SqlDbType.VarChar, dtData.Rows(i).Item("MaHang"))
                obj.ExecCommand_NoReturn(obj.Get_NewCommand())
            Next
            obj.CommitTransaction()
            Cursor = Cursors.Default
            MessageBox.Show("Lưu thành công!", "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Reloading makes MaMoi equal the saved code again; otherwise an edit still in MaMoi,
            ' paired with the outdated code column, would be sent again on the next save.
            Cursor = Cursors.WaitCursor
            dtData = GetDataHangHoa()
            g.Redraw = False
            g.DataSource = dtData
            formatgrid()
            g.Redraw = True
            Cursor = Cursors.Default

        Catch ex As Exception
            ' Errors are shown rather than thrown, after rolling back whatever the transaction had
            ' written.
            Cursor = Cursors.Default
            obj.RollBackTransaction()
            MessageBox.Show("Lỗi:" & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Applies table code changes: each changed row renames its S00T_Ban entry within its area, and
    ''' then the same rename is applied to invoice and return-slip info rows, all in one transaction
    ''' followed by a reload.
    ''' </summary>
    Private Sub KiemTraDanhMucBan()
        Try

            If MessageBox.Show("Trước khi CẬP NHẬT Danh mục bàn, bạn hãy đóng chương trình đang mở, bạn đã sẵn sàng CẬP NHẬT?", "Thong Bao", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub


            Cursor = Cursors.WaitCursor
            Dim i As Integer

            Dim dtHoaDonBan As New DataTable
            Dim dtPhieuTraHang As New DataTable
            ' Both info tables are read in full before the transaction opens, and only their ID1
            ' values are used, one per UPDATE below.
            dtHoaDonBan = obj.ExecQuery_ReturnTable("Select * from S04T_HOADONBAN_INFO")
            dtPhieuTraHang = obj.ExecQuery_ReturnTable("Select * from S04T_PhieuTraHangKH_INFO")


            obj.BeginTransaction()
            For i = 0 To dtData.Rows.Count - 1
                ' MaKV is not part of this comparison but scopes every WHERE clause, so the same
                ' table code in two areas is renamed separately.
                If dtData.Rows(i).Item("MaMoi") = dtData.Rows(i).Item("MaBan") Then Continue For
                obj.Add_NewCommand("Update S00T_Ban set MaBan = @MaMoi where MaBan = @MaCu and MaKV = @MaKV")
                obj.Add_MyParametersCommand("@MaMoi", SqlDbType.VarChar, dtData.Rows(i).Item("MaMoi"))
                obj.Add_MyParametersCommand("@MaCu", SqlDbType.VarChar, dtData.Rows(i).Item("MaBan"))
                obj.Add_MyParametersCommand("@MaKV", SqlDbType.VarChar, dtData.Rows(i).Item("MaKV"))
                obj.ExecCommand_NoReturn(obj.Get_NewCommand())

                ' One statement per loaded invoice row, limited by that row's ID1 plus the old
                ' code and area, so only rows matching all three change. Example: 2 changed tables
                ' with 50 invoices and 10 return slips give 2 × (1 + 50 + 10) = 122 statements.
                For Each drHoaDon As DataRow In dtHoaDonBan.Rows
                    obj.Add_NewCommand("Update S04T_HOADONBAN_INFO set MaBan = @MaMoi where MaBan = @MaCu and MaKV = @MaKV and ID1 = @ID1")
                    obj.Add_MyParametersCommand("@MaMoi", SqlDbType.VarChar, dtData.Rows(i).Item("MaMoi"))
                    obj.Add_MyParametersCommand("@MaCu", SqlDbType.VarChar, dtData.Rows(i).Item("MaBan"))
                    obj.Add_MyParametersCommand("@MaKV", SqlDbType.VarChar, dtData.Rows(i).Item("MaKV"))
                    obj.Add_MyParametersCommand("@ID1", SqlDbType.VarChar, drHoaDon("ID1"))
                    obj.ExecCommand_NoReturn(obj.Get_NewCommand())
                Next

                For Each drPhieuTraHang As DataRow In dtPhieuTraHang.Rows
                    obj.Add_NewCommand("Update S04T_PhieuTraHangKH_INFO set MaBan = @MaMoi where MaBan = @MaCu and MaKV = @MaKV and ID1 = @ID1")
                    obj.Add_MyParametersCommand("@MaMoi", SqlDbType.VarChar, dtData.Rows(i).Item("MaMoi"))
                    obj.Add_MyParametersCommand("@MaCu", SqlDbType.VarChar, dtData.Rows(i).Item("MaBan"))
                    obj.Add_MyParametersCommand("@MaKV", SqlDbType.VarChar, dtData.Rows(i).Item("MaKV"))
                    obj.Add_MyParametersCommand("@ID1", SqlDbType.VarChar, drPhieuTraHang("ID1"))
                    obj.ExecCommand_NoReturn(obj.Get_NewCommand())
                Next
            Next
            obj.CommitTransaction()
            Cursor = Cursors.Default
            MessageBox.Show("Lưu thành công!", "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Cursor = Cursors.WaitCursor
            ' Reload so MaMoi again equals MaBan and already saved renames are not sent a second
            ' time.
            dtData = GetDataDanhMucBan()
            g.Redraw = False
            g.DataSource = dtData
            formatgrid()
            g.Redraw = True
            Cursor = Cursors.Default

        Catch ex As Exception
            Cursor = Cursors.Default
            ' Shows the error instead of throwing it, after rolling back the partial renames.
            obj.RollBackTransaction()
            MessageBox.Show("Lỗi:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Checks and applies customer code changes: the same duplicate pass as for goods but against
    ''' MaKH, then one transaction replaces each changed code in S00T_KhachHang and in every listed
    ''' column of the other tables, and finally reloads the list. Each UPDATE matches on the old
    ''' code alone, so every occurrence in that column moves to the new code.
    ''' </summary>
    Private Sub KiemTraDanhMucKhachHang()
        Try
            If MessageBox.Show("Trước khi CẬP NHẬT Mã Khách hàng, bạn hãy đóng chương trình đang mở, bạn đã sẵn sàng CẬP NHẬT?", "Thong Bao", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
            Cursor = Cursors.WaitCursor
            Dim str As String = ""
            Dim rows() As DataRow
            Dim i As Integer

            For i = 0 To dtData.Rows.Count - 1
                ' Same rule as in the goods check: unchanged rows are skipped but still count as
                ' matches in the Select below.
                If dtData.Rows(i).Item("MaMoi") = dtData.Rows(i).Item("MaKH") Then Continue For
                rows = dtData.Select("MaMoi = '" & Replace(dtData.Rows(i).Item("MaMoi"), "'", "''") & "'")
                If rows.Length > 1 Then str += (dtData.Rows(i).Item("MaMoi") + ",")
            Next
            ' A duplicate stops the routine before the transaction opens.
            If str <> "" Then
                MessageBox.Show("Những khách hàng bị trùng:" & str, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            obj.BeginTransaction()
            For i = 0 To dtData.Rows.Count - 1
                If dtData.Rows(i).Item("MaMoi") = dtData.Rows(i).Item("MaKH") Then Continue For
                ' The customer row changes first; each statement after it replaces the same old
                ' code in one column of one table.
                obj.Add_NewCommand("Update S00T_KhachHang set MaKH = @MaMoi where MaKH = @MaCu")
                obj.Add_MyParametersCommand("@MaMoi", SqlDbType.VarChar, dtData.Rows(i).Item("MaMoi"))
                obj.Add_MyParametersCommand("@MaCu", SqlDbType.VarChar, dtData.Rows(i).Item("MaKH"))
                obj.ExecCommand_NoReturn(obj.Get_NewCommand())

                ' The invoice and return-slip tables, both the _tmp and the main ones, each get
                ' five statements, for MaNVLap, NVPVu, NVChonMon, MaNVKD and MaKH.
                obj.Add_NewCommand("Update S04T_HOADONBAN_INFO_tmp set MaNVLap = @MaMoi where MaNVLap = @MaCu")
                obj.Add_MyParametersCommand("@MaMoi", SqlDbType.VarChar, dtData.Rows(i).Item("MaMoi"))
                obj.Add_MyParametersCommand("@MaCu", SqlDbType.VarChar, dtData.Rows(i).Item("MaKH"))
                obj.ExecCommand_NoReturn(obj.Get_NewCommand())
                obj.Add_NewCommand("Update S04T_HOADONBAN_INFO_tmp set NVPVu = @MaMoi where NVPVu = @MaCu")
                obj.Add_MyParametersCommand("@MaMoi", SqlDbType.VarChar, dtData.Rows(i).Item("MaMoi"))
                obj.Add_MyParametersCommand("@MaCu", SqlDbType.VarChar, dtData.Rows(i).Item("MaKH"))
                obj.ExecCommand_NoReturn(obj.Get_NewCommand())
                obj.Add_NewCommand("Update S04T_HOADONBAN_INFO_tmp set NVChonMon = @MaMoi where NVChonMon = @MaCu")
                obj.Add_MyParametersCommand("@MaMoi", SqlDbType.VarChar, dtData.Rows(i).Item("MaMoi"))
                obj.Add_MyParametersCommand("@MaCu", SqlDbType.VarChar, dtData.Rows(i).Item("MaKH"))
                obj.ExecCommand_NoReturn(obj.Get_NewCommand())
                obj.Add_NewCommand("Update S04T_HOADONBAN_INFO_tmp set MaNVKD = @MaMoi where MaNVKD = @MaCu")
                obj.Add_MyParametersCommand("@MaMoi", SqlDbType.VarChar, dtData.Rows(i).Item("MaMoi"))
                obj.Add_MyParametersCommand("@MaCu", SqlDbType.VarChar, dtData.Rows(i).Item("MaKH"))
                obj.ExecCommand_NoReturn(obj.Get_NewCommand())

                obj.Add_NewCommand("Update S04T_HOADONBAN_INFO_tmp set MaKH = @MaMoi where MaKH = @MaCu")
                obj.Add_MyParametersCommand("@MaMoi", SqlDbType.VarChar, dtData.Rows(i).Item("MaMoi"))
                obj.Add_MyParametersCommand("@MaCu", SqlDbType.VarChar, dtData.Rows(i).Item("MaKH"))
                obj.ExecCommand_NoReturn(obj.Get_NewCommand())

                obj.Add_NewCommand("Update S04T_HOADONBAN_INFO set MaNVLap = @MaMoi where MaNVLap = @MaCu")
                obj.Add_MyParametersCommand("@MaMoi", SqlDbType.VarChar, dtData.Rows(i).Item("MaMoi"))
                obj.Add_MyParametersCommand("@MaCu", SqlDbType.VarChar, dtData.Rows(i).Item("MaKH"))
                obj.ExecCommand_NoReturn(obj.Get_NewCommand())
                obj.Add_NewCommand("Update S04T_HOADONBAN_INFO set NVPVu = @MaMoi where NVPVu = @MaCu")
                obj.Add_MyParametersCommand("@MaMoi", SqlDbType.VarChar, dtData.Rows(i).Item("MaMoi"))
                obj.Add_MyParametersCommand("@MaCu", SqlDbType.VarChar, dtData.Rows(i).Item("MaKH"))
                obj.ExecCommand_NoReturn(obj.Get_NewCommand())
                obj.Add_NewCommand("Update S04T_HOADONBAN_INFO set NVChonMon = @MaMoi where NVChonMon = @MaCu")
                obj.Add_MyParametersCommand("@MaMoi", SqlDbType.VarChar, dtData.Rows(i).Item("MaMoi"))
                obj.Add_MyParametersCommand("@MaCu", SqlDbType.VarChar, dtData.Rows(i).Item("MaKH"))
                obj.ExecCommand_NoReturn(obj.Get_NewCommand())
                obj.Add_NewCommand("Update S04T_HOADONBAN_INFO set MaNVKD = @MaMoi where MaNVKD = @MaCu")
                obj.Add_MyParametersCommand("@MaMoi", SqlDbType.VarChar, dtData.Rows(i).Item("MaMoi"))
                obj.Add_MyParametersCommand("@MaCu", SqlDbType.VarChar, dtData.Rows(i).Item("MaKH"))
                obj.ExecCommand_NoReturn(obj.Get_NewCommand())

                obj.Add_NewCommand("Update S04T_HOADONBAN_INFO set MaKH = @MaMoi where MaKH = @MaCu")
                obj.Add_MyParametersCommand("@MaMoi", SqlDbType.VarChar, dtData.Rows(i).Item("MaMoi"))
                obj.Add_MyParametersCommand("@MaCu", SqlDbType.VarChar, dtData.Rows(i).Item("MaKH"))
                obj.ExecCommand_NoReturn(obj.Get_NewCommand())

                obj.Add_NewCommand("Update S04T_PhieuTraHangKH_INFO_tmp set MaNVLap = @MaMoi where MaNVLap = @MaCu")
                obj.Add_MyParametersCommand("@MaMoi", SqlDbType.VarChar, dtData.Rows(i).Item("MaMoi"))
                obj.Add_MyParametersCommand("@MaCu", SqlDbType.VarChar, dtData.Rows(i).Item("MaKH"))
                obj.ExecCommand_NoReturn(obj.Get_NewCommand())
                obj.Add_NewCommand("Update S04T_PhieuTraHangKH_INFO_tmp set NVPVu = @MaMoi where NVPVu = @MaCu")
                obj.Add_MyParametersCommand("@MaMoi", SqlDbType.VarChar, dtData.Rows(i).Item("MaMoi"))
                obj.Add_MyParametersCommand("@MaCu", SqlDbType.VarChar, dtData.Rows(i).Item("MaKH"))
                obj.ExecCommand_NoReturn(obj.Get_NewCommand())
                obj.Add_NewCommand("Update S04T_PhieuTraHangKH_INFO_tmp set NVChonMon = @MaMoi where NVChonMon = @MaCu")
                obj.Add_MyParametersCommand("@MaMoi", SqlDbType.VarChar, dtData.Rows(i).Item("MaMoi"))
                obj.Add_MyParametersCommand("@MaCu", SqlDbType.VarChar, dtData.Rows(i).Item("MaKH"))
                obj.ExecCommand_NoReturn(obj.Get_NewCommand())
                obj.Add_NewCommand("Update S04T_PhieuTraHangKH_INFO_tmp set MaNVKD = @MaMoi where MaNVKD = @MaCu")
                obj.Add_MyParametersCommand("@MaMoi", SqlDbType.VarChar, dtData.Rows(i).Item("MaMoi"))
                obj.Add_MyParametersCommand("@MaCu", SqlDbType.VarChar, dtData.Rows(i).Item("MaKH"))
                obj.ExecCommand_NoReturn(obj.Get_NewCommand())

                obj.Add_NewCommand("Update S04T_PhieuTraHangKH_INFO_tmp set MaKH = @MaMoi where MaKH = @MaCu")
                obj.Add_MyParametersCommand("@MaMoi", SqlDbType.VarChar, dtData.Rows(i).Item("MaMoi"))
                obj.Add_MyParametersCommand("@MaCu", SqlDbType.VarChar, dtData.Rows(i).Item("MaKH"))
                obj.ExecCommand_NoReturn(obj.Get_NewCommand())

                obj.Add_NewCommand("Update S04T_PhieuTraHangKH_INFO set MaNVLap = @MaMoi where MaNVLap = @MaCu")
                obj.Add_MyParametersCommand("@MaMoi", SqlDbType.VarChar, dtData.Rows(i).Item("MaMoi"))
                obj.Add_MyParametersCommand("@MaCu", SqlDbType.VarChar, dtData.Rows(i).Item("MaKH"))
                obj.ExecCommand_NoReturn(obj.Get_NewCommand())
                obj.Add_NewCommand("Update S04T_PhieuTraHangKH_INFO set NVPVu = @MaMoi where NVPVu = @MaCu")
                obj.Add_MyParametersCommand("@MaMoi", SqlDbType.VarChar, dtData.Rows(i).Item("MaMoi"))
                obj.Add_MyParametersCommand("@MaCu", SqlDbType.VarChar, dtData.Rows(i).Item("MaKH"))
                obj.ExecCommand_NoReturn(obj.Get_NewCommand())
                obj.Add_NewCommand("Update S04T_PhieuTraHangKH_INFO set NVChonMon = @MaMoi where NVChonMon = @MaCu")
                obj.Add_MyParametersCommand("@MaMoi", SqlDbType.VarChar, dtData.Rows(i).Item("MaMoi"))
                obj.Add_MyParametersCommand("@MaCu", SqlDbType.VarChar, dtData.Rows(i).Item("MaKH"))
                obj.ExecCommand_NoReturn(obj.Get_NewCommand())
                obj.Add_NewCommand("Update S04T_PhieuTraHangKH_INFO set MaNVKD = @MaMoi where MaNVKD = @MaCu")
                obj.Add_MyParametersCommand("@MaMoi", SqlDbType.VarChar, dtData.Rows(i).Item("MaMoi"))
                obj.Add_MyParametersCommand("@MaCu", SqlDbType.VarChar, dtData.Rows(i).Item("MaKH"))
                obj.ExecCommand_NoReturn(obj.Get_NewCommand())

                obj.Add_NewCommand("Update S04T_PhieuTraHangKH_INFO set MaKH = @MaMoi where MaKH = @MaCu")
                obj.Add_MyParametersCommand("@MaMoi", SqlDbType.VarChar, dtData.Rows(i).Item("MaMoi"))
                obj.Add_MyParametersCommand("@MaCu", SqlDbType.VarChar, dtData.Rows(i).Item("MaKH"))
                obj.ExecCommand_NoReturn(obj.Get_NewCommand())

                ' The remaining tables carry the code in one or two columns only, and each is
                ' updated with the same old and new pair.
                obj.Add_NewCommand("Update S01T_PhieuNXCKho_INFO set MaNV = @MaMoi where MaNV = @MaCu")
                obj.Add_MyParametersCommand("@MaMoi", SqlDbType.VarChar, dtData.Rows(i).Item("MaMoi"))
                obj.Add_MyParametersCommand("@MaCu", SqlDbType.VarChar, dtData.Rows(i).Item("MaKH"))
                obj.ExecCommand_NoReturn(obj.Get_NewCommand())
                obj.Add_NewCommand("Update S03T_DonDatHangMua_INFO set MaNVLap = @MaMoi where MaNVLap = @MaCu")
                obj.Add_MyParametersCommand("@MaMoi", SqlDbType.VarChar, dtData.Rows(i).Item("MaMoi"))
                obj.Add_MyParametersCommand("@MaCu", SqlDbType.VarChar, dtData.Rows(i).Item("MaKH"))
                obj.ExecCommand_NoReturn(obj.Get_NewCommand())
                obj.Add_NewCommand("Update S03T_HoaDonMua_INFO set MaNVLap = @MaMoi where MaNVLap = @MaCu")
                obj.Add_MyParametersCommand("@MaMoi", SqlDbType.VarChar, dtData.Rows(i).Item("MaMoi"))
                obj.Add_MyParametersCommand("@MaCu", SqlDbType.VarChar, dtData.Rows(i).Item("MaKH"))
                obj.ExecCommand_NoReturn(obj.Get_NewCommand())
                obj.Add_NewCommand("Update S03T_PhieuTraHangNCC_INFO set MaNVLap = @MaMoi where MaNVLap = @MaCu")
                obj.Add_MyParametersCommand("@MaMoi", SqlDbType.VarChar, dtData.Rows(i).Item("MaMoi"))
                obj.Add_MyParametersCommand("@MaCu", SqlDbType.VarChar, dtData.Rows(i).Item("MaKH"))
                obj.ExecCommand_NoReturn(obj.Get_NewCommand())

                obj.Add_NewCommand("Update S04T_DonDatHangBan_INFO set MaNVLap = @MaMoi where MaNVLap = @MaCu")
                obj.Add_MyParametersCommand("@MaMoi", SqlDbType.VarChar, dtData.Rows(i).Item("MaMoi"))
                obj.Add_MyParametersCommand("@MaCu", SqlDbType.VarChar, dtData.Rows(i).Item("MaKH"))
                obj.ExecCommand_NoReturn(obj.Get_NewCommand())
                obj.Add_NewCommand("Update S04T_DonDatHangBan_INFO set MaNVKD = @MaMoi where MaNVKD = @MaCu")
                obj.Add_MyParametersCommand("@MaMoi", SqlDbType.VarChar, dtData.Rows(i).Item("MaMoi"))
                obj.Add_MyParametersCommand("@MaCu", SqlDbType.VarChar, dtData.Rows(i).Item("MaKH"))
                obj.ExecCommand_NoReturn(obj.Get_NewCommand())

                obj.Add_NewCommand("Update S05T_ThuChiTien set MaNV = @MaMoi where MaNV = @MaCu")
                obj.Add_MyParametersCommand("@MaMoi", SqlDbType.VarChar, dtData.Rows(i).Item("MaMoi"))
                obj.Add_MyParametersCommand("@MaCu", SqlDbType.VarChar, dtData.Rows(i).Item("MaKH"))
                obj.ExecCommand_NoReturn(obj.Get_NewCommand())
            Next
            ' Commit happens once, after every row, so a failure on any statement leaves all
            ' tables unchanged.
            obj.CommitTransaction()
            Cursor = Cursors.Default
            MessageBox.Show("Lưu thành công!", "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Cursor = Cursors.WaitCursor
            ' Reload so MaMoi again equals MaKH and saved renames are not repeated.
            dtData = GetDataKhachHang()
            g.Redraw = False
            g.DataSource = dtData
            formatgrid()
            g.Redraw = True
            Cursor = Cursors.Default

        Catch ex As Exception
            Cursor = Cursors.Default
            obj.RollBackTransaction()
            MessageBox.Show("Lỗi:" & ex.Message)
        End Try
    End Sub
    Private Sub btnESC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnESC.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Reloads goods only when isLoadHangHoa is already true, which before this handler only
    ''' setupform sets; if the form opened on another list, clicking goods leaves the current list
    ''' in place.
    ''' </summary>
    Private Sub radHangHoa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radHangHoa.Click
        If radHangHoa.Checked = False Then Exit Sub
        If isLoadHangHoa = False Then Exit Sub
        dtData = GetDataHangHoa()
        isLoadHangHoa = True
        g.Redraw = False
        g.DataSource = dtData
        formatgrid()
        g.Redraw = True
    End Sub
    ''' <summary>
    ''' Always reloads customers, dropping unsaved MaMoi edits of the previous list.
    ''' </summary>
    Private Sub radKhachHang_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radKhachHang.Click
        If radKhachHang.Checked = False Then Exit Sub
        isLoadKhachHang = True
        dtData = GetDataKhachHang()
        g.Redraw = False
        g.DataSource = dtData
        formatgrid()
        g.Redraw = True
    End Sub

    ''' <summary>
    ''' Only this handler loads the table list, since setupform has no branch for it.
    ''' </summary>
    Private Sub radBan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radBan.Click
        If radBan.Checked = False Then Exit Sub
        isLoadBan = True
        dtData = GetDataDanhMucBan()
        g.Redraw = False
        g.DataSource = dtData
        formatgrid()
        g.Redraw = True
    End Sub
    ''' <summary>
    ''' Compares MaMoi with the checked list's code column for each grid row. Changed rows get
    ''' orange on both code cells and, for goods, DoiMa true; unchanged rows take the style of the
    ''' row's cell in column 6 and DoiMa false; then red covers any new code found in more than one
    ''' row. Only rows the grid shows are marked.
    ''' </summary>
    Private Sub btnKiemTra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKiemTra.Click
        Dim csDoiMa As CellStyle = g.Styles.Add("st")
        csDoiMa.BackColor = Color.Orange

        'add new cell style for cell existed in other rows.
        Dim csTrungMa As CellStyle = g.Styles.Add("st1")
        csTrungMa.BackColor = Color.Red

        Dim csTmp As CellStyle
        ' Each list compares the new code with its own code column; only the goods list has DoiMa.
        Dim colMa As String = "MaHang"
        If radKhachHang.Checked Then colMa = "MaKH"
        If radBan.Checked Then colMa = "MaBan"

        For i As Integer = g.Rows.Fixed To g.Rows.Count - 1
            If g(i, "MaMoi") <> g(i, colMa) Then
                g.SetCellStyle(i, g.Cols("MaMoi").Index, csDoiMa)
                g.SetCellStyle(i, g.Cols(colMa).Index, csDoiMa)
                ' Only the goods table has DoiMa, and btnF4_Click relies on this flag for goods.
                If dtData.Columns.Contains("DoiMa") Then g(i, "DoiMa") = True

            Else
                ' Copies whatever style the row's column-6 cell has onto both code cells, clearing
                ' an earlier orange or red.
                csTmp = g.GetCellStyle(i, 6)
                g.SetCellStyle(i, g.Cols("MaMoi").Index, csTmp)
                g.SetCellStyle(i, g.Cols(colMa).Index, csTmp)
                If dtData.Columns.Contains("DoiMa") Then g(i, "DoiMa") = False
            End If

            'change value of cells which existed in more than one row. color red.
            Dim rows() As DataRow
            ' Select also returns row i itself, so more than one match means another row shares
            ' this new code, even one that the search hides. Each member of a group repaints the
            ' group's shown rows after its own orange or plain step, so red always ends up on top.
            rows = dtData.Select("MaMoi = '" & Replace(g(i, "MaMoi"), "'", "''") & "'")
            If rows.Length > 1 Then
                For x As Integer = g.Rows.Fixed To g.Rows.Count - 1

                    ' Grid rows follow the view, which the search filters and a sort reorders, so
                    ' the group's rows are found in the grid itself.
                    If g(x, "MaMoi") <> g(i, "MaMoi") Then Continue For

                    g.SetCellStyle(x, g.Cols("MaMoi").Index, csTrungMa)
                    g.SetCellStyle(x, g.Cols(colMa).Index, csTrungMa)

                Next
            End If

        Next

    End Sub

    ''' <summary>
    ''' Once the search box validates, filters the goods view by a LIKE match on MaHang or
    ''' TenHang_V. Hidden rows drop out of the grid, out of btnKiemTra_Click and out of the F4 loop,
    ''' but not out of DataTable.Select. Other lists are not filtered.
    ''' </summary>
    Private Sub txtSearch_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSearch.Validated
        Try
            If radHangHoa.Checked = True Then
                If isLoadHangHoa = False Then Exit Sub
                g.Redraw = False
                dtData.DefaultView.RowFilter = "MaHang like '%" & txtSearch.aaText & "%' or TenHang_V like '%" & txtSearch.aaText & "%'"
                ' formatgrid runs again so hidden columns and locks are reapplied after the view
                ' changes.
                formatgrid()
                g.Redraw = True
            End If
        Catch ex As Exception
            MessageBox.Show("Lỗi:" & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Reloads goods or customers from the database, dropping unsaved edits; with the table list
    ''' checked, setupform only rebinds the current dtData without querying.
    ''' </summary>
    Private Sub LnkRefresh_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LnkRefresh.LinkClicked
        setupform()
    End Sub
End Class
