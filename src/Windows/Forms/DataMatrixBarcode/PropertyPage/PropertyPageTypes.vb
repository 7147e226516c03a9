' Change-notification delegate with sender and EventArgs, plus unit choices for the Data Matrix
' property page.
Namespace Windows.Forms.DataMatrixBarcode.PropertyPage
    Public Delegate Sub ValueChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)

    Public Enum supportedUnits
        cm
        inch
        display
    End Enum
End Namespace
