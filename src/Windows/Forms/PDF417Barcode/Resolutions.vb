' Resolution choice for the PDF417 control: Printer 0, Screen 1, Custom 2.
Namespace Windows.Forms.PDF417Barcode
    Public Enum Resolutions
        Printer = 0
        Screen = 1
        Custom = 2
    End Enum
End Namespace
