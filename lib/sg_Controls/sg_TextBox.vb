' The maker's text box: a label and a box side by side.
Public Class sg_TextBox
    Inherits sg_LabelBox
    ''' <summary>
    ''' Fill gives the box whatever width the docked label leaves.
    ''' </summary>
    Private WithEvents txt As New TextBox With {.Dock = DockStyle.Fill}

    Public Sub New()
        ' Docking order follows the reverse of this array, so lbl claims the left edge before txt
        ' fills the remainder.
        Controls.AddRange(New Control() {txt, lbl})
    End Sub

    Public Property aaSelectAllFocus As Boolean
    Public Property aaCustomFormat As String
    Public Property aaDecimalPoint As Boolean
    Public Property aaFormatThousands As Boolean
    Public Property aaMultiline As Boolean
    Public Property aaOnlyNumber As Boolean

    Public Property aaText As String
        Get
            Return txt.Text
        End Get
        Set(value As String)
            txt.Text = value
        End Set
    End Property
    Public Property aaReadOnly As Boolean
        Get
            Return txt.ReadOnly
        End Get
        Set(value As Boolean)
            txt.ReadOnly = value
        End Set
    End Property
    Public Property aaLabelSize As Single
        Get
            Return lbl.Font.Size
        End Get
        Set(value As Single)
            ' Only the family and the size carry over, so a bold or italic label font becomes
            ' regular. The size is in points.
            lbl.Font = New Font(lbl.Font.FontFamily, value)
        End Set
    End Property
    Public Property aaFontText As Font
        Get
            Return txt.Font
        End Get
        Set(value As Font)
            txt.Font = value
        End Set
    End Property
    Public Property aaForeColor As Color
        Get
            Return txt.ForeColor
        End Get
        Set(value As Color)
            txt.ForeColor = value
        End Set
    End Property
    Public Property aaTextAlign As HorizontalAlignment
        Get
            Return txt.TextAlign
        End Get
        Set(value As HorizontalAlignment)
            txt.TextAlign = value
        End Set
    End Property
    Public Property aaVisibleText As Boolean
        Get
            Return txt.Visible
        End Get
        Set(value As Boolean)
            txt.Visible = value
        End Set
    End Property

    Private Sub txt_Enter(sender As Object, e As EventArgs) Handles txt.Enter
        ' This runs however focus arrives, by Tab, by Enter from the previous control or by click.
        If aaSelectAllFocus Then txt.SelectAll()
    End Sub

    Private Sub txt_KeyDown(sender As Object, e As KeyEventArgs) Handles txt.KeyDown
        ' With aaAcceptNextControl set, Enter is swallowed and focus goes to the next control in
        ' tab order.
        AcceptNext(e)
    End Sub
End Class
