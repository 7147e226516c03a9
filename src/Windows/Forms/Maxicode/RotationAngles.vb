Namespace Windows.Forms.Maxicode
    Public Enum RotationAngles
        Zero_Degrees
        ''' <summary>
        ''' None shares value 0 with Zero_Degrees, so Ninety_Degrees still gets 1.
        ''' </summary>
        None = Zero_Degrees
        Ninety_Degrees
        One_Hundred_Eighty_Degrees
        Two_Hundred_Seventy_Degrees
    End Enum
End Namespace
