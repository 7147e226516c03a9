''' <summary>
''' Ruler measurement unit: Millimeters is 0 and Inch is 1.
''' </summary>
Public Enum RulerModeConst
    Millimeters = 0
    Inch = 1
End Enum
