Namespace DemoForm
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class frmDemo
        Inherits System.Windows.Forms.Form

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub
        Friend WithEvents lblMessage As System.Windows.Forms.Label
        Friend WithEvents butOK As System.Windows.Forms.Button
        Private components As System.ComponentModel.IContainer

        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.lblMessage = New System.Windows.Forms.Label()
            Me.butOK = New System.Windows.Forms.Button()
            Me.SuspendLayout()
            Me.lblMessage.Location = New System.Drawing.Point(12, 12)
            Me.lblMessage.Name = "lblMessage"
            Me.lblMessage.Size = New System.Drawing.Size(370, 60)
            Me.lblMessage.TabIndex = 0
            Me.lblMessage.Text = "This is an evaluation version of the MidaDex.com barcode controls. Barcodes drawn by it may carry a DEMO mark. Please purchase a license to use the controls without this reminder."
            Me.butOK.BackColor = System.Drawing.Color.White
            Me.butOK.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.butOK.Location = New System.Drawing.Point(160, 80)
            Me.butOK.Name = "butOK"
            Me.butOK.Size = New System.Drawing.Size(75, 25)
            Me.butOK.TabIndex = 1
            Me.butOK.Text = "OK"
            Me.butOK.UseVisualStyleBackColor = False
            Me.AcceptButton = Me.butOK
            Me.ClientSize = New System.Drawing.Size(394, 117)
            Me.Controls.Add(Me.butOK)
            Me.Controls.Add(Me.lblMessage)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "frmDemo"
            Me.ShowInTaskbar = False
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = "Evaluation version"
            Me.ResumeLayout(False)
        End Sub
    End Class
End Namespace
