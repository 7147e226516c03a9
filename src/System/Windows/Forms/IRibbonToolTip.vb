' Contract for ribbon elements carrying tooltip text, title, image and icon, plus an event raised
' when the tooltip pops up.
Imports MidaDex
Namespace Global.System.Windows.Forms
    Public Interface IRibbonToolTip
        Property ToolTip As String
        Property ToolTipTitle As String
        Property ToolTipImage As System.Drawing.Image
        Property ToolTipIcon As ToolTipIcon
        Event ToolTipPopUp As RibbonElementPopupEventHandler
    End Interface
End Namespace
