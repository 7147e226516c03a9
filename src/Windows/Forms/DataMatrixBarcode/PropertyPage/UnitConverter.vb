Namespace Windows.Forms.DataMatrixBarcode.PropertyPage

    ''' <summary>
    '''  A class that manages what units will be displayed in 
    ''' </summary>
    ''' <remarks>A class that manages what units will be displayed in </remarks>
    Public Class UnitConverter
        ''' <summary>
        '''  a constant which stores the conversion factor from cm to points.
        ''' </summary>
        ''' <remarks>a constant which stores the conversion factor from cm to points.</remarks>
        Public Const CMtoPoints_ConversionFactor As Single = 28.34646F

        ''' <summary>
        '''  Used to make sure all units are converted to points and that only one unit is used throughout the barcode elements.
        '''  that way, when switching between units, we only have to change measurement of points to appropriate display unit, 
        '''  where we won't ever have to worry about a conversion factor that would not work across-the-board).
        ''' </summary>
        ''' <param name="value">number to be converted into points, converted to display units</param>
        ''' <param name="units"> a supportedUnit type </param>
        ''' <returns>float representing a value a specified number of points have been converted (to the current visible units</returns>
        ''' <remarks>Used to make sure all units are converted to points and that only one unit is used throughout the barcode elements.
        ''' that way, when switching between units, we only have to change measurement of points to appropriate display unit, 
        ''' where we won't ever have to worry about a conversion factor that would not work across-the-board). </remarks>
        Public Shared Function PointsToUnits(ByVal value As Single, ByVal units As supportedUnits) As Single
            ' Points are the stored unit. There are 72 points per inch and 28.34646 per cm, which
            ' is 72 / 2.54, and 72 points equal 75 display units. For example, 144 points gives 2
            ' inches or 150 display units.
            Try
                If units = supportedUnits.inch Then
                    Return value / 72
                ElseIf units = supportedUnits.cm Then
                    Return value / CMtoPoints_ConversionFactor
                ElseIf units = supportedUnits.display Then
                    Return value * 75 / 72
                Else
                    ' An unknown unit shows a message and returns 0 rather than throwing, so
                    ' callers receive 0 as a length.
                    MessageBox.Show("Units Error - unsupported units type")
                    Return 0
                End If
            Catch ex As Exception
                Debugger.errorOut("UnitConverter:PointsToUnits", ex)
                Return 0
            End Try
        End Function

        ''' <summary>
        '''  Used to make sure all units are converted to points and that only one unit is used throughout the barcode elements.
        '''  that way, when switching between units, we only have to change measurement of points to appropriate display unit, 
        '''  where we won't ever have to worry about a conversion factor that would not work across-the-board).
        ''' </summary>
        ''' <param name="value">number to be converted into points, converted to internal storage units</param>
        ''' <param name="units"> a supportedUnit type </param>
        ''' <returns>float representing a value a specified number of points have been converted to internal storage units</returns>
        ''' <remarks>Used to make sure all units are converted to points and that only one unit is used throughout the barcode elements.
        ''' that way, when switching between units, we only have to change measurement of points to appropriate display unit, 
        ''' where we won't ever have to worry about a conversion factor that would not work across-the-board). </remarks>
        Public Shared Function UnitsToPoints(ByVal value As Single, ByVal units As supportedUnits) As Single
            ' This is the inverse of PointsToUnits. For example, 2 inches gives 144 points and 75
            ' display units gives 72. Values are Single, so converting there and back can differ
            ' in the last digits.
            Try
                If units = supportedUnits.inch Then
                    Return value * 72
                ElseIf units = supportedUnits.cm Then
                    Return value * CMtoPoints_ConversionFactor
                ElseIf units = supportedUnits.display Then
                    Return value * 72 / 75
                Else
                    ' As in PointsToUnits, an unknown unit yields 0 after a message.
                    MessageBox.Show("Units Error - unsupported units type")
                    Return 0
                End If
            Catch ex As Exception
                Debugger.errorOut("UnitConverter:UnitsToPoints", ex)
                Return 0
            End Try
        End Function

        ''' <summary>
        '''  gets the text that is displayed in the visible units selection box based on the units type passed to the function.
        ''' </summary>
        ''' <param name="units">a supportedUnit type</param>
        ''' <returns>string - the String value of the units.</returns>
        ''' <remarks>gets the text that is displayed in the visible units selection box based on the units type passed to the function.</remarks>
        Public Shared Function UnitsName(ByVal units As supportedUnits) As String
            If units = supportedUnits.inch Then
                Return "inch"
            ElseIf units = supportedUnits.cm Then
                Return "cm"
            ElseIf units = supportedUnits.display Then
                Return "disp"
            Else
                ' An unknown unit gives an empty label.
                Return ""
            End If
        End Function
    End Class
End Namespace
