' Converts lengths between points and the supported units at 72 points per inch, 72 / 2.54 points
' per centimetre and 75 display units per inch. Caught exceptions go to Debugger.errorOut, which
' writes them to a file and shows them in a message box.
Imports System.IO
Namespace Windows.Forms.LinearBarCode.PropertyPage
Public Class UnitConverter
    ''' <summary>
    ''' Short unit labels; any other supportedUnits value gets an empty string.
    ''' </summary>
    Public Shared Function UnitsName(ByVal units As supportedUnits) As String
        If units = units.inch Then
            Return "inch"
        ElseIf units = units.cm Then
            Return "cm"
        ElseIf units = units.display Then
            Return "disp"
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Points per centimetre, 72 / 2.54.
    ''' </summary>
    Public Const CMtoPoints_ConversionFactor As Single = 28.34646!
    ''' <summary>
    ''' Example: 144 points gives 2 inch, about 5.08 cm or 150 display units; an unsupported unit
    ''' shows a message box and returns 0, as does any caught exception.
    ''' </summary>
    Public Shared Function PointsToUnits(ByVal value As Single, ByVal units As supportedUnits) As Single
        Try
            Dim dValue As Single
            If units = units.inch Then
                dValue = value / 72
            ElseIf units = units.cm Then
                dValue = value / CMtoPoints_ConversionFactor   'cm
            ElseIf units = units.display Then
                dValue = value * 75 / 72
            Else
                MessageBox.Show("Units Error - unsupported units type")
                Return 0
            End If
            Return dValue
        Catch ex As Exception
            Debugger.errorOut("UnitConverter:PointsToUnits", ex)
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' The inverse of PointsToUnits with the same factors, so 2 inch gives 144 points.
    ''' </summary>
    Public Shared Function UnitsToPoints(ByVal value As Single, ByVal units As supportedUnits) As Single
        Try
            Dim dValue As Single
            If units = units.inch Then
                dValue = value * 72
            ElseIf units = units.cm Then
                dValue = value * CMtoPoints_ConversionFactor  'cm
            ElseIf units = units.display Then
                dValue = value * 72 / 75
            Else
                MessageBox.Show("Units Error - unsupported units type")
                Return 0
            End If
            Return dValue
        Catch ex As Exception
            Debugger.errorOut("UnitConverter:UnitsToPoints", ex)
            Return 0
        End Try
    End Function

End Class

Public Class Debugger
    ''' <summary>
    ''' File.CreateText overwrites PropertyPageError.txt in the startup folder on each call, so the
    ''' file only holds the latest error.
    ''' </summary>
    Public Shared Sub errorOut(ByVal headerMesg As String, ByVal ex As Exception)
        Dim stackTrace As String = ""
        Dim messageData As String = ""
        Try
            ' With ex Nothing both strings stay empty, and the TargetSite use below fails into the
            ' fallback message box.
            If Not ex Is Nothing Then
                stackTrace = ex.StackTrace.ToString
                messageData = String.Concat(ex.Source, " - ", ex.Message, " ", ex.InnerException)
            End If
        Catch
            messageData = headerMesg
        End Try
        Try
            Dim w As StreamWriter = File.CreateText(Application.StartupPath & "\" & "PropertyPageError.txt")
            w.WriteLine(headerMesg & ex.TargetSite.ToString)
            w.WriteLine("-------------------------------------------------------------")
            w.WriteLine(messageData)
            w.WriteLine(stackTrace)
            w.WriteLine("-------------------------------------------------------------")
            w.Close()
            MessageBox.Show(headerMesg & " unhandled error in (" & ex.TargetSite.ToString & ")" & vbLf & messageData, "ERROR - " & headerMesg)
        Catch ex_inner As Exception
            MessageBox.Show("Error reporting error: " & messageData & vbLf & "in" & ex_inner.Source & " - " & ex_inner.Message & vbLf & ex_inner.StackTrace.ToString)
        End Try
    End Sub
End Class
End Namespace
