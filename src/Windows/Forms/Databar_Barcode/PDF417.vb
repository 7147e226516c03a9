Namespace Windows.Forms.Databar_Barcode
''' <summary>
''' PDF417 symbols (ISO/IEC 15438): the CC-C component of a composite symbol and the standalone
''' PDF417 symbology of the Databar control.
''' </summary>
Public Class PDF417

    Public Enum ErrorCorrectionLevels
        Zero = 0
        One = 1
        Two = 2
        Three = 3
        Four = 4
        Five = 5
        Six = 6
        Seven = 7
        Eight = 8
    End Enum

End Class
End Namespace
