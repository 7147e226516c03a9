Namespace Windows.Forms.QRCodeBarcode

Partial Class QRCodeBarcode
    Inherits CalculateSizePaint

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not mBmpPicture Is Nothing Then
                mBmpPicture.Dispose()
                mBmpPicture = Nothing
            End If

            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.Container = Nothing

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

End Class

End Namespace
