''' <summary>
''' Horizontal text alignment: Left is 0, Center 1 and Right 2.
''' </summary>
Public Enum TextJustificationTypes
    Left
    Center
    Right
End Enum
