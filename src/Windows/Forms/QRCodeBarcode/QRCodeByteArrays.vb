' Declares an empty user control that the ToolboxItem(False) attribute keeps out of the designer
' toolbox.
Namespace Windows.Forms.QRCodeBarcode
<System.ComponentModel.ToolboxItem(False)>
Public Class QRCodeByteArrays
	Inherits System.Windows.Forms.UserControl

End Class
End Namespace
