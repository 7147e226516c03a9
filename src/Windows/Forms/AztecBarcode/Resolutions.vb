' Resolution choice for the Aztec control: Printer 0, Screen 1, Custom 2.
Namespace Windows.Forms.AztecBarcode
    Public Enum Resolutions
        Printer = 0
        Screen = 1
        Custom = 2
    End Enum
End Namespace
