' Change-notification delegate with sender and EventArgs, plus unit choices for the Databar
' property page.
Namespace Windows.Forms.Databar_Barcode.PropertyPage
    Public Delegate Sub ValueChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)

    Public Enum supportedUnits
        cm
        inch
        display
    End Enum
End Namespace
