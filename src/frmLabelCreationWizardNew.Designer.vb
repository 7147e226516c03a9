<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLabelCreationWizardNew
    Inherits frmLabelCreationWizardTemplate

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo errDisposing
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)

        Exit Sub
errDisposing:
        errorOut("frmLabelCreationWizardNew:Dispose", False, True, 0, Nothing)
        Exit Sub
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents rbOpenExistingLabel As System.Windows.Forms.RadioButton
    Friend WithEvents myHelpProvider1 As myHelpProvider
    Friend WithEvents lblOpenAnExistingLabel As System.Windows.Forms.Label
    Friend WithEvents lblCreateNewLabel As System.Windows.Forms.Label
    Friend WithEvents rbCreateNewLabel As System.Windows.Forms.RadioButton
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel5 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel4 As System.Windows.Forms.LinkLabel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.rbOpenExistingLabel = New System.Windows.Forms.RadioButton()
        Me.myHelpProvider1 = New myHelpProvider()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblCreateNewLabel = New System.Windows.Forms.Label()
        Me.lblOpenAnExistingLabel = New System.Windows.Forms.Label()
        Me.rbCreateNewLabel = New System.Windows.Forms.RadioButton()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel5 = New System.Windows.Forms.LinkLabel()
        Me.pnlForm.SuspendLayout()
        Me.SuspendLayout()
        '
        'butNext
        '
        Me.butNext.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.butNext.Location = New System.Drawing.Point(248, 240)
        Me.butNext.Size = New System.Drawing.Size(70, 24)
        '
        'butCancel
        '
        Me.butCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.butCancel.Location = New System.Drawing.Point(328, 240)
        Me.butCancel.Size = New System.Drawing.Size(70, 24)
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.LinkLabel5)
        Me.pnlForm.Controls.Add(Me.LinkLabel4)
        Me.pnlForm.Controls.Add(Me.LinkLabel3)
        Me.pnlForm.Controls.Add(Me.LinkLabel2)
        Me.pnlForm.Controls.Add(Me.LinkLabel1)
        Me.pnlForm.Controls.Add(Me.rbCreateNewLabel)
        Me.pnlForm.Controls.Add(Me.lblOpenAnExistingLabel)
        Me.pnlForm.Controls.Add(Me.lblCreateNewLabel)
        Me.pnlForm.Controls.Add(Me.rbOpenExistingLabel)
        Me.myHelpProvider1.SetShowHelp(Me.pnlForm, True)
        Me.pnlForm.Size = New System.Drawing.Size(424, 277)
        Me.pnlForm.Controls.SetChildIndex(Me.rbOpenExistingLabel, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.butCancel, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.butNext, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblCreateNewLabel, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblOpenAnExistingLabel, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.rbCreateNewLabel, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.LinkLabel1, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.LinkLabel2, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.LinkLabel3, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.LinkLabel4, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.LinkLabel5, 0)
        '
        'rbOpenExistingLabel
        '
        Me.rbOpenExistingLabel.Location = New System.Drawing.Point(32, 136)
        Me.rbOpenExistingLabel.Name = "rbOpenExistingLabel"
        Me.rbOpenExistingLabel.Size = New System.Drawing.Size(12, 12)
        Me.rbOpenExistingLabel.TabIndex = 12
        '
        'myHelpProvider1
        '
        Me.myHelpProvider1.HelpNamespace = "http://www.labelvendor.example/labelsoftware/LabelSoftwareManual.html"
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 1500
        '
        'lblCreateNewLabel
        '
        Me.lblCreateNewLabel.AutoSize = True
        Me.lblCreateNewLabel.ForeColor = System.Drawing.Color.White
        Me.lblCreateNewLabel.Location = New System.Drawing.Point(56, 102)
        Me.lblCreateNewLabel.Name = "lblCreateNewLabel"
        Me.lblCreateNewLabel.Size = New System.Drawing.Size(125, 18)
        Me.lblCreateNewLabel.TabIndex = 15
        Me.lblCreateNewLabel.Text = "Create New Label"
        '
        'lblOpenAnExistingLabel
        '
        Me.lblOpenAnExistingLabel.AutoSize = True
        Me.lblOpenAnExistingLabel.ForeColor = System.Drawing.Color.White
        Me.lblOpenAnExistingLabel.Location = New System.Drawing.Point(52, 134)
        Me.lblOpenAnExistingLabel.Name = "lblOpenAnExistingLabel"
        Me.lblOpenAnExistingLabel.Size = New System.Drawing.Size(158, 18)
        Me.lblOpenAnExistingLabel.TabIndex = 16
        Me.lblOpenAnExistingLabel.Text = "Open an Existing Label"
        '
        'rbCreateNewLabel
        '
        Me.rbCreateNewLabel.Checked = True
        Me.rbCreateNewLabel.Location = New System.Drawing.Point(32, 104)
        Me.rbCreateNewLabel.Name = "rbCreateNewLabel"
        Me.rbCreateNewLabel.Size = New System.Drawing.Size(12, 12)
        Me.rbCreateNewLabel.TabIndex = 18
        Me.rbCreateNewLabel.TabStop = True
        Me.rbCreateNewLabel.Text = vbCrLf
        Me.rbCreateNewLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.rbCreateNewLabel.UseVisualStyleBackColor = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.ActiveLinkColor = System.Drawing.Color.White
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.DisabledLinkColor = System.Drawing.Color.White
        Me.LinkLabel1.ForeColor = System.Drawing.Color.White
        Me.LinkLabel1.LinkColor = System.Drawing.Color.White
        Me.LinkLabel1.Location = New System.Drawing.Point(86, 155)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(78, 18)
        Me.LinkLabel1.TabIndex = 19
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "LinkLabel1"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.ActiveLinkColor = System.Drawing.Color.White
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.DisabledLinkColor = System.Drawing.Color.White
        Me.LinkLabel2.ForeColor = System.Drawing.Color.White
        Me.LinkLabel2.LinkColor = System.Drawing.Color.White
        Me.LinkLabel2.Location = New System.Drawing.Point(86, 171)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(78, 18)
        Me.LinkLabel2.TabIndex = 20
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "LinkLabel2"
        '
        'LinkLabel3
        '
        Me.LinkLabel3.ActiveLinkColor = System.Drawing.Color.White
        Me.LinkLabel3.AutoSize = True
        Me.LinkLabel3.DisabledLinkColor = System.Drawing.Color.White
        Me.LinkLabel3.ForeColor = System.Drawing.Color.White
        Me.LinkLabel3.LinkColor = System.Drawing.Color.White
        Me.LinkLabel3.Location = New System.Drawing.Point(86, 187)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(78, 18)
        Me.LinkLabel3.TabIndex = 21
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "LinkLabel3"
        '
        'LinkLabel4
        '
        Me.LinkLabel4.ActiveLinkColor = System.Drawing.Color.White
        Me.LinkLabel4.AutoSize = True
        Me.LinkLabel4.DisabledLinkColor = System.Drawing.Color.White
        Me.LinkLabel4.ForeColor = System.Drawing.Color.White
        Me.LinkLabel4.LinkColor = System.Drawing.Color.White
        Me.LinkLabel4.Location = New System.Drawing.Point(86, 203)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.Size = New System.Drawing.Size(78, 18)
        Me.LinkLabel4.TabIndex = 22
        Me.LinkLabel4.TabStop = True
        Me.LinkLabel4.Text = "LinkLabel4"
        '
        'LinkLabel5
        '
        Me.LinkLabel5.ActiveLinkColor = System.Drawing.Color.White
        Me.LinkLabel5.AutoSize = True
        Me.LinkLabel5.DisabledLinkColor = System.Drawing.Color.White
        Me.LinkLabel5.ForeColor = System.Drawing.Color.White
        Me.LinkLabel5.LinkColor = System.Drawing.Color.White
        Me.LinkLabel5.Location = New System.Drawing.Point(86, 219)
        Me.LinkLabel5.Name = "LinkLabel5"
        Me.LinkLabel5.Size = New System.Drawing.Size(78, 18)
        Me.LinkLabel5.TabIndex = 23
        Me.LinkLabel5.TabStop = True
        Me.LinkLabel5.Text = "LinkLabel5"
        '
        'frmLabelCreationWizardNew
        '
        Me.ClientSize = New System.Drawing.Size(416, 272)
        Me.Name = "frmLabelCreationWizardNew"
        Me.WizardDescription = "Create a new label or open an existing label"
        Me.WizardName = "New Label Creation"
        Me.pnlForm.ResumeLayout(False)
        Me.pnlForm.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
