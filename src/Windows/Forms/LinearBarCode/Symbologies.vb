''' <summary>
''' Linear Barcode Symbologies - Some vendors uses different names for the same symbology. Synonyms (names used by different vendors to designate the same symbology) are used to distinguish the symbologies variants.
''' The most common name and/or base number version are used as descriptors.
''' </summary>
''' <remarks></remarks>
Namespace Windows.Forms.LinearBarCode
    ''' <summary>
    ''' Values follow declaration order; inserting a member renumbers every later symbology.
    ''' </summary>
    Public Enum Symbologies
        Codabar
        Code11
        Code128
        Code39
        Code39Ext
        Code93
        Code93Ext
        Ean13
        Ean8
        Ind25
        Interleaved25
        Mat25
        MSI
        Postnet
        Planet
        Telepen
        [UPCa]
        [UPCe]
        IntelligentMail
    End Enum
End Namespace
