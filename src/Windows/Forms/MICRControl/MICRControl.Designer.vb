Namespace Windows.Forms.MICRControl
Partial Class MICRControl
	Inherits System.Windows.Forms.UserControl

	' Handle the Dispose 
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		us = Nothing
		If disposing Then
			FontToDraw = Nothing
			If (Not (components) Is Nothing) Then
				components.Dispose()
			End If

		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Control Designer 
	Private components As System.ComponentModel.Container

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		components = New System.ComponentModel.Container()
		Me.Name = "MICRControl"
	End Sub

End Class
End Namespace
