Option Strict On
Option Explicit On

Partial Class DDImage
    Inherits DDLinkedSubComponent

#Region "dispose"
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo errHandler
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)

        Return
errHandler:
        errorOut("DDImage:Dispose", False, True, 0, Nothing)
    End Sub
#End Region

    Private components As System.ComponentModel.IContainer

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(112, 104)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Me
        '
        Me.componentID = 2
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.PictureBox1})
        Me.Name = "DDImage"
        Me.Size = New System.Drawing.Size(168, 128)
        Me.ToolTip1.SetToolTip(Me, "Image component")
        Me.ResumeLayout(False)

    End Sub

End Class
