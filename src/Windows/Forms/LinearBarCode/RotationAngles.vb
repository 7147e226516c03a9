Namespace Windows.Forms.LinearBarCode
    ''' <summary>
    ''' Rotation Angles in the Designer Properties List
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum RotationAngles

        ''' <summary>
        ''' Quarter-turn count 0 to 3, not the angle itself.
        ''' </summary>
        Zero_Degrees
        Normal = Zero_Degrees
        Ninety_Degrees
        One_Hundred_Eighty_Degrees
        Two_Hundred_Seventy_Degrees
    End Enum
End Namespace
