Namespace Windows.Forms.AztecBarcode
Partial Public Class AztecBarcode

    Private components As System.ComponentModel.Container = Nothing

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' Dispose of the Assigned Images
            If mBmpPicture IsNot Nothing Then
                mBmpPicture.Dispose()
            End If
            mBmpPicture = Nothing

            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Me.Name = "AztecBarcode"
    End Sub

End Class
End Namespace
