' Stand-in for the ComponentOne C1FlexGrid grid, built on DataGridView: row 0 (the column headers)
' and column 0 (the row headers) are fixed, g(row, "col") reads and writes the bound row, and
' Cols(i | name) gives a column's name, width (-1 until set), caption, visibility and editing.
Namespace C1.Win.C1FlexGrid
    Namespace Util.BaseControls
        Public Enum BorderStyleEnum
            None
            FixedSingle
            Fixed3D
        End Enum
    End Namespace

    Public Enum DragModeEnum
        Manual
        Automatic
    End Enum

    Public Class C1FlexGrid
        Inherits DataGridView

        Public Sub New()
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
        End Sub

        ''' <summary>
        ''' ColumnInfo and StyleInfo only hold their strings here, unlike C1FlexGrid, which applies
        ''' them to its columns and styles.
        ''' </summary>
        Public Property ColumnInfo As String
        Public Property StyleInfo As String
        Public Property DragMode As DragModeEnum
        Public Property ExtendLastCol As Boolean

        Private redrawOn As Boolean = True
        ''' <summary>
        ''' Setting False here only records the flag and the grid keeps painting, unlike C1FlexGrid,
        ''' which suspends repainting until Redraw is set True again.
        ''' </summary>
        Public Property Redraw As Boolean
            Get
                Return redrawOn
            End Get
            Set(value As Boolean)
                redrawOn = value
                If value Then Invalidate()
            End Set
        End Property

        Public Property AllowEditing As Boolean
            Get
                Return Not [ReadOnly]
            End Get
            Set(value As Boolean)
                [ReadOnly] = Not value
            End Set
        End Property

        Public Shadows Property BorderStyle As Util.BaseControls.BorderStyleEnum
            Get
                Return CType(MyBase.BorderStyle, Util.BaseControls.BorderStyleEnum)
            End Get
            Set(value As Util.BaseControls.BorderStyleEnum)
                MyBase.BorderStyle = CType(value, BorderStyle)
            End Set
        End Property

        Public Shadows ReadOnly Property Rows As New RowCollection(Me)
        Public ReadOnly Property Cols As New ColumnCollection(Me)
        Public ReadOnly Property Styles As New CellStyleCollection

        ' The value of column col in grid row row of the bound table.
        Default Public Overloads Property Item(ByVal row As Integer, ByVal col As String) As Object
            Get
                Return BoundRow(row)(col)
            End Get
            Set(value As Object)
                BoundRow(row)(col) = value
            End Set
        End Property

        Private Function BoundRow(ByVal row As Integer) As DataRowView
            Return CType(MyBase.Rows(row - Rows.Fixed).DataBoundItem, DataRowView)
        End Function

        ''' <summary>
        ''' Only the style's BackColor is shown here, unlike C1FlexGrid, which draws the cell with
        ''' the whole style.
        ''' </summary>
        Public Sub SetCellStyle(ByVal row As Integer, ByVal col As Integer, ByVal style As CellStyle)
            Dim cell = MyBase.Rows(row - Rows.Fixed).Cells(col - Cols.Fixed)
            cell.Tag = style
            cell.Style.BackColor = If(style Is Nothing, Color.Empty, style.BackColor)
        End Sub

        Public Function GetCellStyle(ByVal row As Integer, ByVal col As Integer) As CellStyle
            Return CType(MyBase.Rows(row - Rows.Fixed).Cells(col - Cols.Fixed).Tag, CellStyle)
        End Function

        ' A cell typed into is written to its row at once, as the grid it stands in for does.
        Protected Overrides Sub OnCellEndEdit(e As DataGridViewCellEventArgs)
            MyBase.OnCellEndEdit(e)
            If DataSource IsNot Nothing Then BindingContext(DataSource, DataMember).EndCurrentEdit()
        End Sub

        ' A column the user resizes keeps that width as its set width.
        Protected Overrides Sub OnColumnWidthChanged(e As DataGridViewColumnEventArgs)
            MyBase.OnColumnWidthChanged(e)
            If e.Column.AutoSizeMode <> DataGridViewAutoSizeColumnMode.Fill Then e.Column.Tag = e.Column.Width
        End Sub

        Protected Overrides Sub OnDataBindingComplete(e As DataGridViewBindingCompleteEventArgs)
            MyBase.OnDataBindingComplete(e)
            If ExtendLastCol AndAlso Columns.Count > 0 Then Columns(Columns.Count - 1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End Sub
    End Class

    Public Class RowCollection
        Private ReadOnly grid As DataGridView
        Friend Sub New(grid As DataGridView)
            Me.grid = grid
        End Sub
        ''' <summary>
        ''' Fixed is read-only and always 1 here, unlike C1FlexGrid, where the number of fixed rows
        ''' can be set; the same holds for Cols.Fixed.
        ''' </summary>
        Public ReadOnly Property Fixed As Integer = 1
        Public ReadOnly Property Count As Integer
            Get
                Return grid.Rows.Count + Fixed
            End Get
        End Property
        Public Property DefaultSize As Integer
            Get
                Return grid.RowTemplate.Height
            End Get
            Set(value As Integer)
                grid.RowTemplate.Height = value
            End Set
        End Property
    End Class

    Public Class ColumnCollection
        Private ReadOnly grid As DataGridView
        Friend Sub New(grid As DataGridView)
            Me.grid = grid
        End Sub
        Public ReadOnly Property Fixed As Integer = 1
        Public ReadOnly Property Count As Integer
            Get
                Return grid.Columns.Count + Fixed
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal index As Integer) As Column
            Get
                Return New Column(grid.Columns(index - Fixed))
            End Get
        End Property
        ' Names are matched without regard to case; Nothing when no column has the name.
        Default Public ReadOnly Property Item(ByVal name As String) As Column
            Get
                For Each c As DataGridViewColumn In grid.Columns
                    If String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase) Then Return New Column(c)
                Next
                Return Nothing
            End Get
        End Property
    End Class

    Public Class Column
        Private ReadOnly col As DataGridViewColumn
        Friend Sub New(col As DataGridViewColumn)
            Me.col = col
        End Sub
        Public ReadOnly Property Name As String
            Get
                Return col.Name
            End Get
        End Property
        Public ReadOnly Property Index As Integer
            Get
                Return col.Index + 1
            End Get
        End Property
        Public Property Caption As String
            Get
                Return col.HeaderText
            End Get
            Set(value As String)
                col.HeaderText = value
            End Set
        End Property
        Public Property Visible As Boolean
            Get
                Return col.Visible
            End Get
            Set(value As Boolean)
                col.Visible = value
            End Set
        End Property
        Public Property AllowEditing As Boolean
            Get
                Return Not col.ReadOnly
            End Get
            Set(value As Boolean)
                col.ReadOnly = Not value
            End Set
        End Property
        ' -1 until the width is set; a width under the grid's smallest shows as that smallest.
        Public Property Width As Integer
            Get
                Return If(col.Tag Is Nothing, -1, CInt(col.Tag))
            End Get
            Set(value As Integer)
                If value >= 0 Then
                    col.MinimumWidth = 2
                    col.Width = Math.Max(2, value)
                End If
                col.Tag = If(value < 0, Nothing, CType(value, Object))
            End Set
        End Property
    End Class

    Public Class CellStyle
        Public Property Name As String
        Public Property BackColor As Color
    End Class

    Public Class CellStyleCollection
        Private ReadOnly byName As New Dictionary(Of String, CellStyle)(StringComparer.OrdinalIgnoreCase)
        ' A name already added gives its style back.
        Public Function Add(ByVal name As String) As CellStyle
            If Not byName.ContainsKey(name) Then byName(name) = New CellStyle With {.Name = name}
            Return byName(name)
        End Function
    End Class
End Namespace
