' Holds one error's number and description. Clear resets them to 0 and an empty string.
Namespace Windows.Forms.Databar_Barcode
Public Class clsDataErrors

	Property ErrorDescription() As String
		Get
			Return sErrorDescription
		End Get
		Set(ByVal Value As String)
			sErrorDescription = Value
		End Set
	End Property
	Private sErrorDescription As String

	Property ErrorNumber() As Integer
		Get
			Return iErrorNumber
		End Get
		Set(ByVal Value As Integer)
			iErrorNumber = Value
		End Set
	End Property
	Private iErrorNumber As Integer

	Overloads Sub Clear()
		iErrorNumber = 0
		sErrorDescription = ""
	End Sub

End Class
End Namespace
