Option Strict Off
Option Explicit On
Namespace Windows.Forms.PDF417Barcode
Partial Public Class PDF417Barcode

    Private components As System.ComponentModel.Container

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not privBmpPicture Is Nothing Then
                privBmpPicture.Dispose()
            End If
            privBmpPicture = Nothing
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Me.Name = "PDF417Barcode"
    End Sub

End Class
End Namespace
