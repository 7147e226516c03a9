' Change-notification delegate with sender and EventArgs, plus unit choices for the QR property
' page.
Namespace Windows.Forms.QRCodeBarcode.PropertyPage
    Public Delegate Sub ValueChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)

    Public Enum supportedUnits
        cm
        inch
        display
    End Enum
End Namespace
