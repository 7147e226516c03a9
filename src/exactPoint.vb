''' <summary>
''' A location in points, kept as Single so that it survives zooming and unit changes exactly.
''' </summary>
Public Class exactPoint
    Public x, y As Single
    Public Sub New(ByVal x As Single, ByVal y As Single)
        Me.x = x
        Me.y = y
    End Sub
End Class

''' <summary>
''' A size in points, kept as Single like exactPoint.
''' </summary>
Public Class exactSize
    Public width, height As Single
    Public Sub New(ByVal width As Single, ByVal height As Single)
        Me.width = width
        Me.height = height
    End Sub
End Class
