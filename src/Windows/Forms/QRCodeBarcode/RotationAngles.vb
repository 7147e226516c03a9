' Quarter-turn rotations for the QR barcode, as ordinals 0 to 3, not degrees.
Namespace Windows.Forms.QRCodeBarcode
    Public Enum RotationAngles
        Zero_Degrees
        Ninety_Degrees
        One_Hundred_Eighty_Degrees
        Two_Hundred_Seventy_Degrees
    End Enum
End Namespace
