Imports MidaDex
Namespace Global.System.Windows.Forms
    ''' <summary>
    ''' A check box with its text: a click toggles Checked and raises CheckBoxCheckChanged, then
    ''' MouseUp. Setting Checked in code raises no event.
    ''' </summary>
    Public Class RibbonCheckBox
        Inherits RibbonItem

        ''' <summary>
        ''' Raised from OnCheckToggled while a click is handled, after Checked has flipped and
        ''' before MouseUp; a check box raises no Click.
        ''' </summary>
        Public Event CheckBoxCheckChanged As EventHandler

        Public Sub New()
            ' With CheckOnClick, a click toggles Checked, and checking clears the other items of
            ' the same CheckedGroup.
            CheckOnClick = True
        End Sub

        Friend Overrides Sub OnCheckToggled()
            RaiseEvent CheckBoxCheckChanged(Me, EventArgs.Empty)
        End Sub

        Public Overrides Function MeasureSize(ByVal sender As Object, ByVal e As RibbonElementMeasureSizeEventArgs) As Size
            ' The 25 extra pixels hold the box and its margins to the left of the text; the height
            ' is always one row.
            Return New Size(25 + Ribbon.TextWidth(e.Graphics, Text, Owner.Font), Ribbon.RowHeight)
        End Function

        Public Overrides Sub OnPaint(ByVal sender As Object, ByVal e As RibbonElementPaintEventArgs)
            Dim g As Graphics = e.Graphics, r As Rectangle = Bounds
            Owner.Renderer.DrawItemBackground(g, r, Selected AndAlso Enabled, False)
            ' The 12 by 12 box, plus the pixel its frame adds, is centred vertically: in a
            ' 22-pixel row its top is (22 - 13) \ 2 = 4 pixels down.
            Dim box As New Rectangle(r.X + 4, r.Y + (r.Height - 13) \ 2, 12, 12)
            g.FillRectangle(Brushes.White, box)
            Using p As New Pen(Owner.Renderer.ColorTable.TabBorder)
                g.DrawRectangle(p, box)
            End Using
            If Checked Then
                Using p As New Pen(Color.Black, 2)
                    ' The check mark is two strokes inside the box: down to the lower left point,
                    ' then up to the upper right.
                    g.DrawLines(p, {New Point(box.X + 2, box.Y + 6), New Point(box.X + 5, box.Y + 9), New Point(box.X + 10, box.Y + 3)})
                End Using
            End If
            ' The text starts 21 pixels in, just past the box.
            Owner.Renderer.DrawText(g, Text, Owner.Font, Rectangle.FromLTRB(r.Left + 21, r.Top, r.Right, r.Bottom), TextColor(), StringAlignment.Near)
        End Sub
    End Class
End Namespace
