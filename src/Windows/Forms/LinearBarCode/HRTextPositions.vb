' Position of the HR text: Above aliases Top (0), so Bottom is 1.
Namespace Windows.Forms.LinearBarCode
    Public Enum HRTextPositions
        Top
        Above = Top
        Bottom
    End Enum
End Namespace
