' Holds a width and a height as two Single values, read and written through Friend properties with
' no checks or conversion.
Namespace Windows.Forms.LinearBarCode
Class CanvasSizes
    Private mWidth As Single
    Private mHeight As Single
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
