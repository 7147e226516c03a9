Namespace Windows.Forms.LinearBarCode.PropertyPage
    Public Delegate Sub ValueChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' cm is 0, so an unset unit field means cm.
    ''' </summary>
    Public Enum supportedUnits
        cm
        inch
        display
    End Enum

    ''' <summary>
    ''' Positive keeps a NumberBox to numbers without a sign (positiveNumbersOnly).
    ''' </summary>
    Public Enum NumberBoxStyles
        Any
        Positive
    End Enum
End Namespace
