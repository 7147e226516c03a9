' Contract for elements drawn inside a Ribbon: measuring, painting, and exposing the Ribbon that
' owns them.
Imports MidaDex
Namespace Global.System.Windows.Forms
    Public Interface IRibbonElement
        Sub OnPaint(ByVal sender As Object, ByVal e As RibbonElementPaintEventArgs)
        Function MeasureSize(ByVal sender As Object, ByVal e As RibbonElementMeasureSizeEventArgs) As System.Drawing.Size
        ''' <summary>
        ''' Bounds is read-only here, so SetBounds is the only way this contract assigns it.
        ''' </summary>
        Sub SetBounds(ByVal bounds As System.Drawing.Rectangle)
        ReadOnly Property Bounds As System.Drawing.Rectangle
        ReadOnly Property Owner As Ribbon
    End Interface
End Namespace
