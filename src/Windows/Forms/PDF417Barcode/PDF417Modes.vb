' PDF417 data mode choice: Text is 0 and Binary is 1.
Namespace Windows.Forms.PDF417Barcode
    Public Enum PDF417Modes
        Text
        Binary
    End Enum
End Namespace
