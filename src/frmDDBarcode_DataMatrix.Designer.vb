Partial Class frmDDBarcode_DataMatrix
    Inherits frmDDLinkedSubComponent

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo errorhandler
        If disposing Then
            If (components IsNot Nothing) Then components.Dispose()
            If (mBarcodeForm IsNot Nothing) Then mBarcodeForm.Dispose()
        End If
        MyBase.Dispose(disposing)
        Exit Sub
errorhandler:
        errorOut("frmDDBarcode_DataMatrix:Dispose", False, True, 0, Nothing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabControl1.SuspendLayout()
        Me.tpPosition.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Multiline = True
        '
        'nbHeight
        '
        Me.nbHeight.Enabled = False
        Me.ToolTip1.SetToolTip(Me.nbHeight, "The height of the component follows the barcode")
        '
        'nbWidth
        '
        Me.nbWidth.Enabled = False
        Me.ToolTip1.SetToolTip(Me.nbWidth, "The width of the component follows the barcode")
        '
        'frmDDBarcode_DataMatrix
        '
        Me.ClientSize = New System.Drawing.Size(412, 423)
        Me.Name = "frmDDBarcode_DataMatrix"
        Me.Text = "DataMatrix Barcode Properties"
        Me.ToolTip1.SetToolTip(Me, "Place your cursor over the text for a detailed description of the property")
        Me.TabControl1.ResumeLayout(False)
        Me.tpPosition.ResumeLayout(False)
        Me.tpPosition.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
