''' <summary>
''' Drag And Drop components shapes
''' </summary>
''' <remarks></remarks>
Public Enum DDShapes
    ''' <summary>
    ''' Rectangle is 0, so it is the default of an unset field.
    ''' </summary>
    Rectangle
    Ellipse
End Enum
