''' <summary>
''' Pairs a clicked DDComponent with the resize or line-end handle that was hit, or None, so mouse
''' code can tell which part of the control was grabbed.
''' </summary>
Public Class ClickedVirtualControl

    Public ClickControl As DDComponent

    Public ClickHandle As HandleTypes

    Public Sub New(ByRef ddC As DDComponent, ByVal h As HandleTypes)
        ClickControl = ddC

        ClickHandle = h

    End Sub

    Public Enum HandleTypes
        TopLeftHandle
        TopHandle
        TopRightHandle
        RightHandle
        BottomRightHandle
        BottomHandle
        BottomLeftHandle
        LeftHandle
        originPointLineHandle
        endPointLineHandle
        None
    End Enum

End Class
