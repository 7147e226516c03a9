Namespace Windows.Forms.Databar_Barcode
''' <summary>
''' MicroPDF417 symbols (ISO/IEC 24728): the CC-A and CC-B components of a composite symbol and
''' the standalone MicroPDF417 symbology of the Databar control.
''' </summary>
Public Class MicroPDF417

    Public Enum MicroPDF417_CompactionModes
        Text = 0
        Binary = 1
    End Enum

End Class
End Namespace
