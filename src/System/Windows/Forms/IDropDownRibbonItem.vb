' Contract for ribbon items with a drop-down part: its item collection, the button rectangle, and
' read-only visible, selected and pressed flags.
Imports MidaDex
Namespace Global.System.Windows.Forms
    Public Interface IDropDownRibbonItem
        ReadOnly Property DropDownItems As RibbonItemCollection
        ReadOnly Property DropDownButtonBounds As System.Drawing.Rectangle
        ReadOnly Property DropDownButtonVisible As Boolean
        ReadOnly Property DropDownButtonSelected As Boolean
        ReadOnly Property DropDownButtonPressed As Boolean
    End Interface
End Namespace
