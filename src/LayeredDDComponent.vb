''' <summary>
''' Holds one node of the canvas's z-order list: a component and a link to the next node forward,
''' which is Nothing at the front.
''' </summary>
Public Class LayeredDDComponent

    Public component As DDComponent

    Public nextComponentForward As LayeredDDComponent

    Public Sub New(ByRef item As DDComponent)
        On Error GoTo ErrorHandler

        component = item
        nextComponentForward = Nothing
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:LayeredDDComponent:New", False, True, 0, Nothing)
    End Sub

End Class
