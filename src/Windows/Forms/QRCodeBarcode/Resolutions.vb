' Resolution choice for the QR control: Printer 0, Screen 1, Custom 2.
Namespace Windows.Forms.QRCodeBarcode
    Public Enum Resolutions
        Printer = 0
        Screen = 1
        Custom = 2
    End Enum
End Namespace
