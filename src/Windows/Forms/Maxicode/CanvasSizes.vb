' Holds a width and height as Single values that can be changed freely; the setters accept any
' value, including zero or negative sizes, without checks.
Option Strict On
Option Explicit On 

Namespace Windows.Forms.Maxicode
Class CanvasSizes
    Dim mWidth As Single
    Dim mHeight As Single

    ''' <summary>
    ''' Both dimensions start at zero until the properties are assigned.
    ''' </summary>
    Friend Sub New()
    End Sub

    Friend Property Width() As Single
        Get
            Return mWidth
        End Get
        Set(ByVal Value As Single)
            mWidth = Value
        End Set
    End Property

    Friend Property Height() As Single
        Get
            Return mHeight
        End Get
        Set(ByVal Value As Single)
            mHeight = Value
        End Set
    End Property

End Class
End Namespace
