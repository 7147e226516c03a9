' Contract for ribbon items that scroll their content up or down within ContentBounds.
Imports MidaDex
Namespace Global.System.Windows.Forms
    Public Interface IScrollableRibbonItem
        Sub ScrollUp()
        Sub ScrollDown()
        ReadOnly Property ContentBounds As System.Drawing.Rectangle
    End Interface
End Namespace
