Namespace Windows.Forms.Databar_Barcode
Partial Public Class Databar

    Private components As System.ComponentModel.IContainer = Nothing

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If mPicture IsNot Nothing Then mPicture.Dispose()
            mPicture = Nothing
            If mIndependentEMF IsNot Nothing Then mIndependentEMF.Dispose()
            mIndependentEMF = Nothing
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'Databar
        '
        Me.Name = "Databar"
        Me.Size = New System.Drawing.Size(138, 66)
        Me.ResumeLayout(False)
    End Sub

End Class
End Namespace
