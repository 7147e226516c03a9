' QR error correction levels ranked L, M, Q, H as 0 to 3, unlike declaration order.
Namespace Windows.Forms.QRCodeBarcode
    Public Enum ErrorCorrectionLevels
        M = 1
        L = 0
        H = 3
        Q = 2
    End Enum
End Namespace
