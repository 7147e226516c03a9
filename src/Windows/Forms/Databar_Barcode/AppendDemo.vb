' Prefixes a "DEMO" line to label data on roughly four calls in ten, and otherwise returns the
' data unchanged.
Namespace Windows.Forms.Databar_Barcode
<System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
Class AppendDemo

    Friend Function appendDemo(ByVal Data As String) As String
        ' Seeding by the current second makes calls within the same second draw the same number
        ' and get the same result.
        Dim rnd_gen As New System.Random(System.DateTime.Now.Second)
        Dim random_number As Double = rnd_gen.NextDouble
        If random_number > 0.6 Then
            appendDemo = "DEMO" & vbCrLf & Data
        Else
            appendDemo = Data
        End If
    End Function

End Class
End Namespace
