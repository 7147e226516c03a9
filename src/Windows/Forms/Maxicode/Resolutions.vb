' Resolution choice for the Maxicode control: Printer 0, Screen 1, Custom 2.
Namespace Windows.Forms.Maxicode
    Public Enum Resolutions
        Printer = 0
        Screen = 1
        Custom = 2
    End Enum
End Namespace
