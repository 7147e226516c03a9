Partial Class DDBarCode_QRCode
    Inherits MidaDex.DDLinkedSubComponent

    'Component overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo ErrorHandler
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If

            If propertyWindow_DDSubComponent IsNot Nothing Then
                propertyWindow_DDSubComponent.Dispose()
                propertyWindow_DDSubComponent = Nothing
            End If
        End If
        MyBase.Dispose(disposing)
        Exit Sub
ErrorHandler:
        Call Debugger.errorOut("DDBarcode_QRCode:Dispose", False, True, 0, Nothing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Barcode1 As MidaDex.Windows.Forms.QRCodeBarcode.QRCodeBarcode
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.   
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Barcode1 = New Windows.Forms.QRCodeBarcode.QRCodeBarcode()
        Me.SuspendLayout()
        ' 
        ' DDBarcode_QRCode
        ' 
        Me.componentID = 1
        Me.Controls.Add(Me.Barcode1)
        Me.Name = "DDBarcode_QRCode"
        Me.Size = New System.Drawing.Size(136, 120)
        Me.ToolTip1.SetToolTip(Me, "Barcode component")
        Me.ResumeLayout(False)

	End Sub
End Class
