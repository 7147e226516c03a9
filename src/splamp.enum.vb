''' <summary>
''' Specifies the printing order
''' </summary>
''' <remarks></remarks>
Public Enum printOrderingTypes
    ''' <summary>
    ''' Specifies that the print order will be horizontal,
    ''' </summary>
    ''' <remarks></remarks>
    horizontal

    ''' <summary>
    ''' Specifies that the print order will be vertical.
    ''' </summary>
    ''' <remarks></remarks>
    vertical
End Enum

''' <summary>
''' This enumeration represents all the possible units to be used in the Volumes
''' </summary>
''' <remarks></remarks>
Public Enum supportedUnits
    ''' <summary>
    ''' Same members as each PropertyPage supportedUnits enum, but a separate type;
    ''' converting needs a cast and relies on matching order.
    ''' </summary>
    cm
    inch
    display
End Enum

''' <summary>
''' This enumeration represents all the possible linkedValueTypes
''' </summary>
''' <remarks></remarks>
Public Enum linkedValueTypes
    ''' <summary>
    ''' standard is 0, so an unset value is standard.
    ''' </summary>
    standard
    formula
    linked
    incremented
End Enum

''' <summary>
''' Print Range: printRangeType
''' </summary>
''' <remarks></remarks>
Public Enum printRangeTypes
    ''' <summary>
    ''' [all] is 0, so an unset printRangeTypes value is all.
    ''' </summary>
    [all]
    [current]
    range
End Enum
