' Randomly prefixes the given text with a "DEMO" line, otherwise returning it unchanged.
Imports System.ComponentModel

Namespace Windows.Forms.DataMatrixBarcode
<EditorBrowsable(EditorBrowsableState.Never)> _
Friend Class AppendDemo

    Friend Function appendDemo(ByVal Data As String) As String
        ' Seeding with the current second makes all calls within one second get the same value.
        Dim Random As Double = New Random(Date.Now.Second).NextDouble
        ' About 40% of calls get the prefix.
        If Random > 0.6 Then
            Return "DEMO" & vbCrLf & Data
        Else
            Return Data
        End If
    End Function

End Class
End Namespace
