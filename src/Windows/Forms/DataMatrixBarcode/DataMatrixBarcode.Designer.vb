Namespace Windows.Forms.DataMatrixBarcode

    Partial Public Class DataMatrixBarcode

        'Required by the Windows Form Designer
        Private components As System.ComponentModel.Container = Nothing

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If Not (mBmpPicture Is Nothing) Then
                    mBmpPicture.Dispose()
                    mBmpPicture = Nothing
                End If

                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
            MyBase.Dispose(disposing)
        End Sub

        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            components = New System.ComponentModel.Container()
            Me.Name = "DataMatrixBarcode"
        End Sub

    End Class

End Namespace
