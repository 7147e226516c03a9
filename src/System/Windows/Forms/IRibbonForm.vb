' Contract for forms that expose a RibbonFormHelper through a read-only Helper property.
Imports MidaDex
Namespace Global.System.Windows.Forms
    Public Interface IRibbonForm
        ReadOnly Property Helper As RibbonFormHelper
    End Interface
End Namespace
