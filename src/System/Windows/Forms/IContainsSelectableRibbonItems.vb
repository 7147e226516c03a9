' Contract exposing a container's ribbon items together with the rectangle bounding their content
' area.
Imports MidaDex
Namespace Global.System.Windows.Forms
    Public Interface IContainsSelectableRibbonItems
        Function GetItems() As IEnumerable(Of RibbonItem)
        Function GetContentBounds() As System.Drawing.Rectangle
    End Interface
End Namespace
