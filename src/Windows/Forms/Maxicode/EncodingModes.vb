' Maxicode mode choices; Mode2 through Mode6 get implicit values 0 to 4.
Namespace Windows.Forms.Maxicode
    Public Enum EncodingModes
        Mode2
        Mode3
        Mode4
        Mode5
        Mode6
    End Enum
End Namespace
