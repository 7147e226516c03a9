' QR data encoding choice: Numeric is 0, Alphanumeric 1 and Byte 2.
Namespace Windows.Forms.QRCodeBarcode
    Public Enum EncodingModes
        Numeric
        Alphanumeric
        [Byte]
    End Enum
End Namespace
