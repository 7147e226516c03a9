Namespace Windows.Forms.DataMatrixBarcode
    Public Enum EncodingModes
        ''' <summary>
        ''' Auto is -1, so an unset field holds 0, Base256, not Auto.
        ''' </summary>
        Auto = -1           'Start Auto detect ecoding
        Base256 = 0         'Start at mode base 256 - binary
        C40 = 1         'Start at mode 1 - uppercase alphanumeric
        Text = 2         'Start at mode 2 - lowercase alphanumeric
        Ascii = 3         'Start at mode 3 - ASCII
    End Enum
End Namespace
