Option Explicit

Public Class RulerConverter

    ''' <summary>
    ''' PostScript points to centimeters conversion factor
    ''' </summary>
    ''' <remarks></remarks>
    Public Const CMtoPoints_ConversionFactor As Single = 28.346456527709961F

#Region "Properties"
   
    ''' <summary>
    ''' Get the text name used for supportedUnits enumeration.
    ''' </summary>
    ''' <value></value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property UnitsName(ByVal units As supportedUnits) As String
        Get
            ' Any value outside the three handled members gives an empty name rather than an
            ' error.
            Select Case units
                Case supportedUnits.inch : UnitsName = "inch"
                Case supportedUnits.cm : UnitsName = "cm"
                Case supportedUnits.display : UnitsName = "disp"
                Case Else : UnitsName = ""
            End Select
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Convert PostScript points to specified measurement (inches or centimeters or display pixels).
    ''' </summary>
    ''' <param name="value">The value to be converted</param>
    ''' <param name="units">A supportedUnits enumeration value specifying the unit of measure to convert into.</param>
    ''' <returns>Single</returns>
    ''' <remarks></remarks>
    Public Shared Function PointsToUnits(ByVal value As Single, ByVal units As supportedUnits) As Single
        ' Any runtime error is reported through Debugger.errorOut, and the function then returns
        ' its current value, which is 0 unless a case already assigned it.
        On Error GoTo Err_Error

        ' 72 points make one inch, so 144 points is 2 inches, or about 5.08 cm using the
        ' points-per-centimeter constant.
        Select Case units
            Case supportedUnits.inch : PointsToUnits = value / 72
            Case supportedUnits.cm : PointsToUnits = value / CMtoPoints_ConversionFactor
            ' Display units assume 75 pixels per inch, so 144 points gives 150 pixels.
            Case supportedUnits.display : PointsToUnits = value * 75 / 72
            ' The user sees a message box and the function returns 0, so callers get zero instead
            ' of an exception.
            Case Else : MsgBox("Units Error - unsupported units type")
        End Select

ExitHere:
        Exit Function

Err_Error:
        Debugger.errorOut("RulerConverter:PointsToUnits", False, True, 0, Nothing)
        Resume ExitHere

    End Function

    ''' <summary>
    ''' Convert PostScript points to specified measurement (inches or centimeters or display pixels).
    ''' </summary>
    ''' <param name="value">The value to be converted</param>
    ''' <param name="units">A supportedUnits enumeration value specifying the unit of measure to convert into.</param>
    ''' <returns>Double</returns>
    ''' <remarks></remarks>
    Public Shared Function PointsToUnitsDbl(ByVal value As Double, ByVal units As supportedUnits) As Double
        On Error GoTo Err_Error

        ' Same factors as PointsToUnits, kept in Double; the cm literal has the same value as the
        ' Single constant.
        Select Case units
            Case supportedUnits.inch : PointsToUnitsDbl = value / 72.0R
            Case supportedUnits.cm : PointsToUnitsDbl = value / 28.346456527709961R
            Case supportedUnits.display : PointsToUnitsDbl = value * 75.0R / 72.0R
            Case Else : MsgBox("Units Error - unsupported units type")
        End Select

ExitHere:
        Exit Function

Err_Error:
        Debugger.errorOut("RulerConverter:PointsToUnits", False, True, 0, Nothing)
        Resume ExitHere

    End Function

    ''' <summary>
    ''' Convert specified measurement to PostScript points (inches or centimeters or display pixels)
    ''' </summary>
    ''' <param name="value">The value to be converted</param>
    ''' <param name="units">A supportedUnits enumeration value specifying the unit of measure to convert into.</param>
    ''' <returns>Single</returns>
    ''' <remarks></remarks>
    Public Shared Function UnitsToPoints(ByVal value As Single, ByVal units As supportedUnits) As Single
        On Error GoTo Err_Error

        ' Inverse of PointsToUnits: 2 inches gives 144 points, and 150 display pixels give 144
        ' points.
        Select Case units
            Case supportedUnits.inch : UnitsToPoints = value * 72
            Case supportedUnits.cm : UnitsToPoints = value * CMtoPoints_ConversionFactor
            Case supportedUnits.display : UnitsToPoints = value * 72 / 75
            ' Unsupported units show the message and return 0, not the input value.
            Case Else : MsgBox("Units Error - unsupported units type")
        End Select

ExitHere:
        Exit Function

Err_Error:
        Debugger.errorOut("RulerConverter:UnitsToPoints", False, True, 0, Nothing)
        Resume ExitHere

    End Function

    ''' <summary>
    ''' Convert specified measurement to PostScript points (inches or centimeters or display pixels)
    ''' </summary>
    ''' <param name="value">The value to be converted</param>
    ''' <param name="units">A supportedUnits enumeration value specifying the unit of measure to convert into.</param>
    ''' <returns>Double</returns>
    ''' <remarks></remarks>
    Public Shared Function UnitsToPointsDbl(ByVal value As Double, ByVal units As supportedUnits) As Double
        On Error GoTo Err_Error

        Select Case units
            Case supportedUnits.inch : UnitsToPointsDbl = value * 72R
            Case supportedUnits.cm : UnitsToPointsDbl = value * 28.346456527709961R
            Case supportedUnits.display : UnitsToPointsDbl = value * 72R / 75R
            ' Unsupported units also return 0 here after the message box.
            Case Else : MsgBox("Units Error - unsupported units type")
        End Select

ExitHere:
        Exit Function

Err_Error:
        Debugger.errorOut("RulerConverter:UnitsToPoints", False, True, 0, Nothing)
        Resume ExitHere

    End Function

#End Region

End Class
