Option Explicit On

Namespace Windows.Forms.AztecBarcode

' AppendDemo Class
' 
' Sub to append data displaying DEMO

#Region " Internal "

    ''' <summary>
    ''' Framework Internal Class for DEMO Append. 
    ''' This functionality cannot be disabled, get an unlock code to remove AppendDemo from the output!
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> Friend Class AppendDemo


        Friend Function appendDemo(ByVal Data As String) As String
            ' Seeded with the current second (0-59), so calls within the same second get the same
            ' outcome.
            Dim rnd As New Random(System.DateTime.Now.Second)
      
            Dim percentage As Double = rnd.NextDouble()
            ' About 40% of calls prefix "DEMO" and a CR LF line break.
            If percentage > 0.6 Then
                Return "DEMO" & ControlChars.Cr & ControlChars.Lf & Data
            Else
                Return Data
            End If

        End Function

    End Class

#End Region


End Namespace
