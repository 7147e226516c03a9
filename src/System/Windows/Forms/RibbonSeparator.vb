Imports MidaDex
Namespace Global.System.Windows.Forms
    ''' <summary>A vertical line between the items of a panel; a separator line in a menu.</summary>
    Public Class RibbonSeparator
        Inherits RibbonItem

        Public Overrides Function MeasureSize(ByVal sender As Object, ByVal e As RibbonElementMeasureSizeEventArgs) As Size
            Return New Size(6, Ribbon.LargeHeight)
        End Function

        Public Overrides Sub OnPaint(ByVal sender As Object, ByVal e As RibbonElementPaintEventArgs)
            Using p As New Pen(Owner.Renderer.ColorTable.TabBorder)
                e.Graphics.DrawLine(p, Bounds.X + 3, Bounds.Top + 2, Bounds.X + 3, Bounds.Bottom - 2)
            End Using
        End Sub
    End Class
End Namespace
