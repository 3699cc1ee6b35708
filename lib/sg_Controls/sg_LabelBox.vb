' What the maker's label-and-box controls share: a label on the left of the box, and Enter moving on
' to the next control when aaAcceptNextControl is set.
Public MustInherit Class sg_LabelBox
    Inherits UserControl
    Protected ReadOnly lbl As New Label With {.Dock = DockStyle.Left, .TextAlign = ContentAlignment.MiddleLeft}

    Public Property aaAcceptNextControl As Boolean
    Public Property aaBorderLine As Boolean

    Public Property aaLabel As String
        Get
            Return lbl.Text
        End Get
        Set(value As String)
            lbl.Text = value
        End Set
    End Property
    Public Property aaLabelWidth As Integer
        Get
            Return lbl.Width
        End Get
        Set(value As Integer)
            lbl.Width = value
        End Set
    End Property
    Public Property aaForeColorLabel As Color
        Get
            Return lbl.ForeColor
        End Get
        Set(value As Color)
            lbl.ForeColor = value
        End Set
    End Property

    ' Called with the box's KeyDown.
    Protected Sub AcceptNext(ByVal e As KeyEventArgs)
        If aaAcceptNextControl AndAlso e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            FindForm()?.SelectNextControl(Me, True, True, True, True)
        End If
    End Sub
End Class
