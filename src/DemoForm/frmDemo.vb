Namespace DemoForm
    ''' <summary>
    ''' The evaluation reminder that the demo build of the barcode and MICR controls shows; it
    ''' closes on OK.
    ''' </summary>
    Public Class frmDemo
        Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
            Me.Close()
        End Sub
    End Class
End Namespace
