' Converts lengths between points and the supportedUnits inch, cm and display units, using 72
' points per inch, CMtoPoints_ConversionFactor points per cm and 72 points per 75 display units.
Namespace Windows.Forms.QRCodeBarcode.PropertyPage

    Public Class UnitConverter
        Public Const CMtoPoints_ConversionFactor As Single = 28.34646F

        ''' <summary>
        ''' Gives the short label for a unit; a units value not listed here gives an empty string.
        ''' </summary>
        Public Shared Function UnitsName(ByVal units As supportedUnits) As String
            If units = supportedUnits.inch Then Return "inch"
            If units = supportedUnits.cm Then Return "cm"
            If units = supportedUnits.display Then Return "disp"

            Return ""
        End Function

        Public Shared Function PointsToUnits(ByVal value As Single, ByVal units As supportedUnits) As Single
            Try
                ' Example: 144 points gives 144 / 72 = 2 inches, 144 / 28.34646 ≈ 5.08 cm and 144
                ' × 75 / 72 = 150 display units; UnitsToPoints reverses each step.
                If units = supportedUnits.inch Then Return value / 72
                If units = supportedUnits.cm Then Return value / CMtoPoints_ConversionFactor
                If units = supportedUnits.display Then Return value * 75 / 72

                ' Any other units value shows a message and yields 0; after errorOut in the Catch,
                ' the function also ends returning 0, the Single default.
                MessageBox.Show("Units Error - unsupported units type")
                Return 0
            Catch ex As Exception
                Debugger.errorOut("UnitConverter:PointsToUnits", ex)
            End Try
        End Function

        Public Shared Function UnitsToPoints(ByVal value As Single, ByVal units As supportedUnits) As Single
            Try
                If units = supportedUnits.inch Then Return value * 72
                If units = supportedUnits.cm Then Return value * CMtoPoints_ConversionFactor
                If units = supportedUnits.display Then Return value * 72 / 75

                MessageBox.Show("Units Error - unsupported units type")
                Return 0
            Catch ex As Exception
                Debugger.errorOut("UnitConverter:UnitsToPoints", ex)
            End Try
        End Function
    End Class
End Namespace
