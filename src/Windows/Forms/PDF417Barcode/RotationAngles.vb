' Quarter-turn rotations as ordinals 0 to 3; No_Rotation aliases Zero_Degrees, so Ninety_Degrees
' is 1.
Namespace Windows.Forms.PDF417Barcode
    Public Enum RotationAngles
        Zero_Degrees
        No_Rotation = Zero_Degrees
        Ninety_Degrees
        One_Hundred_Eighty_Degrees
        Two_Hundred_Seventy_Degrees
    End Enum
End Namespace
