Namespace Windows.Forms.LinearBarCode
    ''' <summary>
    ''' Code 128 Character Sets
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum Code128CharacterSets

        ''' <summary>
        ''' Uses all the characters transformations needed to Auto ID unknown characters
        ''' </summary>
        ''' <remarks></remarks>
        Auto

        ''' <summary>
        ''' Uses the Code 128 A Character Set
        ''' </summary>
        ''' <remarks></remarks>
        A

        ''' <summary>
        ''' Uses the Code 128 B Character Set
        ''' </summary>
        ''' <remarks></remarks>
        B

        ''' <summary>
        ''' Uses the Code 128 C Character Set.
        ''' Converts automatically to Ascci if Numbers and Letters are combined
        ''' </summary>
        ''' <remarks></remarks>
        C

    End Enum
End Namespace
