' Puts a "DEMO" line in front of the given text, separated by a line feed followed by a carriage
' return.
Namespace Windows.Forms.QRCodeBarcode
Friend Class AppendDemo
	Friend Function appendDemo(ByVal Data As String) As String
		Return "DEMO" & Chr(10) & Chr(13) & Data
	End Function
End Class
End Namespace
