''' <summary>
''' Converts a length between typographic points and inches, centimeters or display units, with one
''' fixed factor per unit, and UnitsToPoints undoes PointsToUnits. For an unsupported unit a message
''' box is shown and the function returns 0, the default Single. Runtime errors go to
''' Debugger.errorOut, which again leaves 0.
''' </summary>
Public Class UnitConverter

    ''' <summary>
    ''' Points per centimeter, from 72 points per inch over 2.54 cm per inch: 72 / 2.54 ≈ 28.346457.
    ''' </summary>
    Public Const CMtoPoints_ConversionFactor As Single = 28.346457

    Public Shared ReadOnly Property UnitsName(ByVal units As supportedUnits) As String
        Get
            Select Case units
                Case supportedUnits.inch
                    Return "inch"
                Case supportedUnits.cm
                    Return "cm"
                Case supportedUnits.display
                    Return "disp"
                Case Else
                    Return ("")
            End Select
        End Get
    End Property

    Public Shared Function PointsToUnits(ByVal value As Single, ByVal units As supportedUnits) As Single

        On Error GoTo errorHandle

        Select Case units
            Case supportedUnits.inch
                Return (value / 72)
            Case supportedUnits.cm
                Return (value / CMtoPoints_ConversionFactor)
            Case supportedUnits.display
                ' A display unit is 72/75 of a point, so 72 points gives 75 display units and 36
                ' points gives 37.5.
                Return (value * 75 / 72)
            Case Else
                MsgBox("Units Error - unsupported units type")
        End Select

        Exit Function

errorHandle:
        Debugger.errorOut("RulerConverter:PointsToUnits", False, True, 0, Nothing)
    End Function

    Public Shared Function UnitsToPoints(ByVal value As Single, ByVal units As supportedUnits) As Single

        On Error GoTo errorHandle

        Select Case units
            Case supportedUnits.inch
                Return (value * 72)
            Case supportedUnits.cm
                Return (value * CMtoPoints_ConversionFactor)
            Case supportedUnits.display
                Return (value * 72 / 75)
            Case Else
                MsgBox("Units Error - unsupported units type")
        End Select

        Exit Function
errorHandle:
        Debugger.errorOut("RulerConverter:UnitsToPoints", False, True, 0, Nothing)
    End Function

    Public Sub New()
    End Sub
End Class
