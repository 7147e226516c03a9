Namespace Windows.Forms.DataMatrixBarcode
    ''' <summary>
    ''' Rotation Angles in the Designer Properties List
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum RotationAngles

        ''' <summary>
        ''' Value times 90 gives degrees: Two_Hundred_Seventy_Degrees is 3.
        ''' </summary>
        Zero_Degrees
        Ninety_Degrees
        One_Hundred_Eighty_Degrees
        Two_Hundred_Seventy_Degrees
    End Enum
End Namespace
