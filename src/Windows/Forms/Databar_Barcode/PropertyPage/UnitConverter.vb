' Converts lengths between points, at 72 per inch, and the inch, centimetre and display units used
' by the property pages, with display units at 75 per inch. Units outside those three show a
' message box and yield 0. Any exception is reported through Debugger and also yields 0.
Imports System
Imports System.Windows.Forms

Namespace Windows.Forms.Databar_Barcode.PropertyPage
Public Class UnitConverter

    ''' <summary>
    ''' Points per centimetre, that is 72 divided by 2.54.
    ''' </summary>
    Public Const CMtoPoints_ConversionFactor As Single = 28.34646F
    ''' <summary>
    ''' Short label for a unit; any other unit gives an empty string.
    ''' </summary>
    Public Shared Function UnitsName(ByVal units As supportedUnits) As String
        If units = supportedUnits.inch Then
            Return "inch"
        ElseIf units = supportedUnits.cm Then
            Return "cm"
        ElseIf units = supportedUnits.display Then
            Return "disp"
        Else
            Return ""
        End If
    End Function

    'this function is used by the property pages to convert points (the way the barcode generators uses the coordinate system) to the real world
    Public Shared Function PointsToUnits(ByVal value As Single, ByVal units As supportedUnits) As Single
        Try
            ' For 144 points: 2 inches, about 5.08 cm, or 150 display units.
            If units = supportedUnits.inch Then
                Return value / 72
            ElseIf units = supportedUnits.cm Then
                Return value / CMtoPoints_ConversionFactor
            ElseIf units = supportedUnits.display Then
                Return value * 75 / 72 '1.0416666666666666666666666666667
            Else
                MessageBox.Show("Units Error - unsupported units type")
                Return 0
            End If
        Catch ex As Exception
            Debugger.errorOut("UnitConverter:PointsToUnits", ex)
            Return 0
        End Try
    End Function

    Public Shared Function UnitsToPoints(ByVal value As Single, ByVal units As supportedUnits) As Single
        Try
            If units = supportedUnits.inch Then
                ' The reverse direction: 2 inches is 144 points, and 150 display units are also
                ' 144 points.
                Return value * 72
            ElseIf units = supportedUnits.cm Then
                Return value * CMtoPoints_ConversionFactor
            ElseIf units = supportedUnits.display Then
                'display is 75 dots per inch
                'value * (72 dp_inch / 75 dp_inch)

                Return value * 72 / 75  '0.96
            Else
                MessageBox.Show("Units Error - unsupported units type")
                Return 0
            End If
        Catch ex As Exception
            Debugger.errorOut("UnitConverter:UnitsToPoints", ex)
            Return 0
        End Try
    End Function

    Public Sub New()

    End Sub

End Class
End Namespace
