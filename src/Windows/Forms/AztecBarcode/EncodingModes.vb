' Aztec encoding choice: Auto, or a forced Byte, Text or Numeric mode.
Namespace Windows.Forms.AztecBarcode
    Public Enum EncodingModes
        Auto
        [Byte]
        [Text]
        [Numeric]
    End Enum
End Namespace
