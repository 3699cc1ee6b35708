' The maker's two-column combo: a label, a list of codes (column Code of aaDataSource) and the
' chosen row's name (column Name) beside it.
Public Class sg_ComboTwoCol
    Inherits sg_LabelBox
    ''' <summary>
    ''' DisplayMember and ValueMember are both "Code", so the list shows codes and SelectedValue is
    ''' the chosen code. DropDownList lets the user pick only a row of the list, never type a code.
    ''' </summary>
    Private WithEvents cbo As New ComboBox With {.Dock = DockStyle.Left, .DropDownStyle = ComboBoxStyle.DropDownList, .DisplayMember = "Code", .ValueMember = "Code"}
    Private ReadOnly txtName As New TextBox With {.Dock = DockStyle.Fill, .ReadOnly = True}

    Public Sub New()
        ' Docking runs from the last control added to the first, so lbl takes the left edge first,
        ' cbo docks left beside it and txtName fills the rest.
        Controls.AddRange(New Control() {txtName, cbo, lbl})
    End Sub

    Public Property aaField3 As String
    Public Property aaField4 As String
    Public Property aaField5 As String
    Public Property aaListColWidth As String
    Public Property aaVisibleAddNew As Boolean
    ' The row chosen when a list is set; -1 leaves none chosen.
    Public Property aaSelectIndex As Integer = -1

    Public Property aaDataSource As DataTable
        Get
            Return CType(cbo.DataSource, DataTable)
        End Get
        Set(value As DataTable)
            ' Binding can select the first row by itself, so the next line resets the choice to
            ' aaSelectIndex. aaSelectIndex must therefore be set before the table to take effect,
            ' and a value outside -1 to rows-1 throws.
            cbo.DataSource = value
            cbo.SelectedIndex = aaSelectIndex
        End Set
    End Property
    ' The chosen code; "" when none is chosen.
    Public Property aaValueCode As String
        Get
            ' SelectedValue is Nothing while no row is chosen, which gives "".
            Return If(cbo.SelectedValue, "").ToString
        End Get
        Set(value As String)
            If String.IsNullOrEmpty(value) Then cbo.SelectedIndex = -1 Else cbo.SelectedValue = value
        End Set
    End Property
    Public Property aaValueName As String
        Get
            Return txtName.Text
        End Get
        Set(value As String)
            txtName.Text = value
        End Set
    End Property
    Public Property aaCodeWidth As Integer
        Get
            Return cbo.Width
        End Get
        Set(value As Integer)
            cbo.Width = value
        End Set
    End Property
    Public Property aaMaxDropDownItems As Integer
        Get
            Return cbo.MaxDropDownItems
        End Get
        Set(value As Integer)
            cbo.MaxDropDownItems = value
        End Set
    End Property
    Public Property aaVisibleText As Boolean
        Get
            Return txtName.Visible
        End Get
        Set(value As Boolean)
            txtName.Visible = value
        End Set
    End Property

    Private Sub cbo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo.SelectedIndexChanged
        Dim row = TryCast(cbo.SelectedItem, DataRowView)
        ' Each change of choice, including the -1 after clearing, overwrites any name set by hand
        ' through aaValueName. The table must have a Name column, or this line throws.
        aaValueName = If(row Is Nothing, "", row("Name").ToString)
    End Sub

    Private Sub cbo_KeyDown(sender As Object, e As KeyEventArgs) Handles cbo.KeyDown
        ' Enter moves focus on only when aaAcceptNextControl is set; other keys reach the combo
        ' unchanged.
        AcceptNext(e)
    End Sub
End Class
