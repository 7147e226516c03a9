' Data Matrix symbol sizes, rows by columns; Auto is -1.
Namespace Windows.Forms.DataMatrixBarcode
    Public Enum PreferredFormats
        Auto = -1
        ''' <summary>
        ''' Implicit values continue after Auto, so C10X10 is 0 and C144X144 is 23.
        ''' </summary>
        C10X10
        C12X12
        C14X14
        C16X16
        C18X18
        C20X20
        C22X22
        C24X24
        C26X26
        C32X32
        C36X36
        C40X40
        C44X44
        C48X48
        C52X52
        C64X64
        C72X72
        C80X80
        C88X88
        C96X96
        C104X104
        C120X120
        C132X132
        C144X144
        ''' <summary>
        ''' Rectangular sizes start here at 24.
        ''' </summary>
        C8X18
        C8X32
        C12X26
        C12X36
        C16X36
        C16X48
    End Enum
End Namespace
