''' <summary>
''' Two-way orientation choice: asrHorizontal is 0 and asrVertical is 1.
''' </summary>
Public Enum asrOrientationConstants
    asrHorizontal
    asrVertical
End Enum
