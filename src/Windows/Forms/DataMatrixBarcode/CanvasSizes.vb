' Holds a width and height pair as Single values, both starting at zero, with plain read-write
' properties and no checks on the values.
Option Explicit On

Namespace Windows.Forms.DataMatrixBarcode
    Friend Class CanvasSizes

        ''' <summary>
        ''' No unit is attached here; whatever unit a caller assigns comes back unchanged from Width
        ''' and Height.
        ''' </summary>
        Private mWidth As Single = 0
        Private mHeight As Single = 0

        Friend Sub New()
            'empty constructor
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
