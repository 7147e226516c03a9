' Resolution choice for the linear barcode control: Printer 0, Screen 1, Custom 2.
Namespace Windows.Forms.LinearBarCode
    Public Enum Resolutions
        Printer = 0
        Screen = 1
        Custom = 2
    End Enum
End Namespace
