Imports MidaDex
Namespace Global.System.Windows.Forms
    ''' <summary>
    ''' Its Text as a label, then a box TextBoxWidth wide showing TextBoxText. A click anywhere on it
    ''' raises DropDownShowing and opens DropDownItems as a menu.
    ''' </summary>
    Public Class RibbonComboBox
        Inherits RibbonButton

        ''' <summary>
        ''' Both setters call Changed, so the owning ribbon repaints once the box has been measured.
        ''' </summary>
        Private _textBoxText As String = ""
        Private _textBoxWidth As Integer = 100

        Public Sub New()
            Style = RibbonButtonStyle.DropDown
        End Sub

        Public Property TextBoxText As String
            Get
                Return _textBoxText
            End Get
            Set(ByVal value As String)
                _textBoxText = value
                Changed()
            End Set
        End Property

        Public Property TextBoxWidth As Integer
            Get
                Return _textBoxWidth
            End Get
            Set(ByVal value As Integer)
                _textBoxWidth = value
                Changed()
            End Set
        End Property

        Public Overrides Function MeasureSize(ByVal sender As Object, ByVal e As RibbonElementMeasureSizeEventArgs) As Size
            Dim label As Integer = Ribbon.TextWidth(e.Graphics, Text, Owner.Font)
            ' The extra pixels are the margins and gap around the label, or 4 pixels alone when
            ' there is no label. A 50-pixel label with the default width gives 50 + 12 + 100 =
            ' 162.
            Return New Size(label + If(label > 0, 12, 4) + TextBoxWidth, Ribbon.RowHeight)
        End Function

        Public Overrides Sub OnPaint(ByVal sender As Object, ByVal e As RibbonElementPaintEventArgs)
            Dim g As Graphics = e.Graphics, r As Rectangle = Bounds, rd As RibbonProfessionalRenderer = Owner.Renderer
            ' The box sits 4 pixels in from the right, 2 pixels below the top and 3 above the
            ' bottom; the label fills the space from the left edge to the box.
            Dim box As Rectangle = Rectangle.FromLTRB(r.Right - 4 - TextBoxWidth, r.Top + 2, r.Right - 4, r.Bottom - 3)
            rd.DrawText(g, Text, Owner.Font, Rectangle.FromLTRB(r.Left + 4, r.Top, box.Left, r.Bottom), TextColor(), StringAlignment.Near)
            g.FillRectangle(Brushes.White, box)
            ' The box frame takes the button border colour while the mouse is over the item.
            Using p As New Pen(If(Selected, rd.ColorTable.ButtonBorder, rd.ColorTable.TabBorder))
                g.DrawRectangle(p, box)
            End Using
            ' TextBoxText stops ArrowWidth short of the box's right edge, leaving room for the
            ' arrow; DrawText trims longer text with an ellipsis.
            rd.DrawText(g, TextBoxText, Owner.Font, Rectangle.FromLTRB(box.Left + 2, box.Top, box.Right - ArrowWidth, box.Bottom), Color.Black, StringAlignment.Near)
            rd.DrawArrow(g, Rectangle.FromLTRB(box.Right - ArrowWidth, box.Top, box.Right, box.Bottom), RibbonArrowDirection.Down, Color.Black)
        End Sub
    End Class
End Namespace
