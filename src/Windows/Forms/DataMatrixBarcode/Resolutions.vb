' Resolution choice for the Data Matrix control: Printer 0, Screen 1, Custom 2.
Namespace Windows.Forms.DataMatrixBarcode
    Public Enum Resolutions
        Printer = 0
        Screen = 1
        Custom = 2
    End Enum
End Namespace
