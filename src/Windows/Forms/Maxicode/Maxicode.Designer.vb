Namespace Windows.Forms.Maxicode
Partial Class Maxicode

    Private components As System.ComponentModel.Container

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        'Overrides dispose to clean up the component list.
        If disposing Then

            If bmpImage IsNot Nothing Then bmpImage.Dispose()
            bmpImage = Nothing
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Me.Name = "Maxicode"
    End Sub

End Class
End Namespace
