' Change-notification delegate with sender and EventArgs, plus unit choices for the Maxicode
' property page.
Namespace Windows.Forms.Maxicode.PropertyPage
    Public Delegate Sub ValueChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)

    Public Enum supportedUnits
        cm
        inch
        display
    End Enum
End Namespace
