<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRenderingOptions
    Inherits MidaDex.frmRoundedDialog

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents TextBoxDescription As System.Windows.Forms.TextBox
    Friend WithEvents rbDirectX As System.Windows.Forms.RadioButton
    Friend WithEvents rbDirectX_Vista As System.Windows.Forms.RadioButton
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents rbStandard_GDIOnly As System.Windows.Forms.RadioButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.OK_Button = New System.Windows.Forms.Button
        Me.TextBoxDescription = New System.Windows.Forms.TextBox
        Me.rbDirectX = New System.Windows.Forms.RadioButton
        Me.rbDirectX_Vista = New System.Windows.Forms.RadioButton
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.rbStandard_GDIOnly = New System.Windows.Forms.RadioButton
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.BackColor = System.Drawing.Color.White
        Me.OK_Button.ForeColor = System.Drawing.Color.Black
        Me.OK_Button.Location = New System.Drawing.Point(315, 211)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(81, 26)
        Me.OK_Button.TabIndex = 5
        Me.OK_Button.Text = "OK"
        Me.OK_Button.UseVisualStyleBackColor = False
        '
        'TextBoxDescription
        '
        Me.TextBoxDescription.Location = New System.Drawing.Point(202, 43)
        Me.TextBoxDescription.Multiline = True
        Me.TextBoxDescription.Name = "TextBoxDescription"
        Me.TextBoxDescription.ReadOnly = True
        Me.TextBoxDescription.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBoxDescription.Size = New System.Drawing.Size(288, 157)
        Me.TextBoxDescription.TabIndex = 10
        Me.TextBoxDescription.TabStop = False
        '
        'rbDirectX
        '
        Me.rbDirectX.ForeColor = System.Drawing.Color.White
        Me.rbDirectX.Location = New System.Drawing.Point(16, 103)
        Me.rbDirectX.Name = "rbDirectX"
        Me.rbDirectX.Size = New System.Drawing.Size(184, 19)
        Me.rbDirectX.TabIndex = 9
        Me.rbDirectX.TabStop = True
        Me.rbDirectX.Text = "DirectX acceleration"
        '
        'rbDirectX_Vista
        '
        Me.rbDirectX_Vista.ForeColor = System.Drawing.Color.White
        Me.rbDirectX_Vista.Location = New System.Drawing.Point(16, 172)
        Me.rbDirectX_Vista.Name = "rbDirectX_Vista"
        Me.rbDirectX_Vista.Size = New System.Drawing.Size(201, 19)
        Me.rbDirectX_Vista.TabIndex = 8
        Me.rbDirectX_Vista.TabStop = True
        Me.rbDirectX_Vista.Text = "DirectX acceleration (Vista)"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.BackColor = System.Drawing.Color.White
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.ForeColor = System.Drawing.Color.Black
        Me.Cancel_Button.Location = New System.Drawing.Point(411, 211)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(81, 26)
        Me.Cancel_Button.TabIndex = 6
        Me.Cancel_Button.Text = "Cancel"
        Me.Cancel_Button.UseVisualStyleBackColor = False
        '
        'rbStandard_GDIOnly
        '
        Me.rbStandard_GDIOnly.ForeColor = System.Drawing.Color.White
        Me.rbStandard_GDIOnly.Location = New System.Drawing.Point(16, 43)
        Me.rbStandard_GDIOnly.Name = "rbStandard_GDIOnly"
        Me.rbStandard_GDIOnly.Size = New System.Drawing.Size(81, 18)
        Me.rbStandard_GDIOnly.TabIndex = 7
        Me.rbStandard_GDIOnly.TabStop = True
        Me.rbStandard_GDIOnly.Text = "Standard"
        '
        'frmRenderingOptions
        '
        Me.ClientSize = New System.Drawing.Size(519, 243)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.TextBoxDescription)
        Me.Controls.Add(Me.rbDirectX)
        Me.Controls.Add(Me.rbDirectX_Vista)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.rbStandard_GDIOnly)
        Me.Name = "frmRenderingOptions"
        Me.Text = "Advanced Rendering Options"
        Me.Controls.SetChildIndex(Me.rbStandard_GDIOnly, 0)
        Me.Controls.SetChildIndex(Me.Cancel_Button, 0)
        Me.Controls.SetChildIndex(Me.rbDirectX_Vista, 0)
        Me.Controls.SetChildIndex(Me.rbDirectX, 0)
        Me.Controls.SetChildIndex(Me.TextBoxDescription, 0)
        Me.Controls.SetChildIndex(Me.OK_Button, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
