''' <summary>
''' Values are not ordered by intensity: Nominal is 2, after Minimum, so don't compare them
''' numerically.
''' </summary>
Public Enum PrintCharacterIntensities
    ''' <summary>
    ''' Prints Labels using the maximum intensity capabilities of the printer.
    ''' </summary>
    ''' <remarks></remarks>
    Maximum = 0

    ''' <summary>
    ''' Prints Labels using the minimum intensity capabilities of the printer.
    ''' </summary>
    ''' <remarks></remarks>
    Minimum = 1

    ''' <summary>
    ''' Prints Labels using the nominal intensity capabilities of the printer.
    ''' Does not override the laser printer's default print intensity.
    ''' </summary>
    ''' <remarks></remarks>
    Nominal = 2
End Enum
