''' <summary>
''' Values equal the angle in degrees; angle_Other is -1, outside that set.
''' </summary>
Public Enum RotationAngles
    angle_0 = 0
    angle_90 = 90
    angle_180 = 180
    angle_270 = 270
    angle_Other = -1
End Enum
