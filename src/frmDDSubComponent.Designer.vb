Partial Class frmDDSubComponent
    Inherits frmRoundedDialog

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo errlabel
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
        Exit Sub
errlabel:
        errorOut("frmDDSubComponent:Dispose", False, True, 0, Nothing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tpPosition As System.Windows.Forms.TabPage
    Friend WithEvents tpAnchor As System.Windows.Forms.TabPage
    Friend WithEvents nbLeft As MidaDex.NumberBox
    Friend WithEvents nbTop As MidaDex.NumberBox
    Friend WithEvents nbWidth As MidaDex.NumberBox
    Friend WithEvents nbHeight As MidaDex.NumberBox
    Friend WithEvents lblLeft As System.Windows.Forms.Label
    Friend WithEvents lblTop As System.Windows.Forms.Label
    Friend WithEvents lblWidth As System.Windows.Forms.Label
    Friend WithEvents lblHeight As System.Windows.Forms.Label
    Friend WithEvents lblLeftUnits As System.Windows.Forms.Label
    Friend WithEvents lblTopUnits As System.Windows.Forms.Label
    Friend WithEvents lblWidthUnits As System.Windows.Forms.Label
    Friend WithEvents lblHeightUnits As System.Windows.Forms.Label
    Friend WithEvents lblAngle As System.Windows.Forms.Label
    Friend WithEvents cmbAngle As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblAnchor As System.Windows.Forms.Label
    Friend WithEvents butAnchorTopLeft As System.Windows.Forms.Button
    Friend WithEvents butAnchorTopCenter As System.Windows.Forms.Button
    Friend WithEvents butAnchorTopRight As System.Windows.Forms.Button
    Friend WithEvents butAnchorMiddleLeft As System.Windows.Forms.Button
    Friend WithEvents butAnchorMiddleCenter As System.Windows.Forms.Button
    Friend WithEvents butAnchorMiddleRight As System.Windows.Forms.Button
    Friend WithEvents butAnchorBottomLeft As System.Windows.Forms.Button
    Friend WithEvents butAnchorBottomCenter As System.Windows.Forms.Button
    Friend WithEvents butAnchorBottomRight As System.Windows.Forms.Button
    Friend WithEvents butOK As System.Windows.Forms.Button
    Friend WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents butApply As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tpPosition = New System.Windows.Forms.TabPage()
        Me.lblLeft = New System.Windows.Forms.Label()
        Me.nbLeft = New MidaDex.NumberBox()
        Me.lblLeftUnits = New System.Windows.Forms.Label()
        Me.lblTop = New System.Windows.Forms.Label()
        Me.nbTop = New MidaDex.NumberBox()
        Me.lblTopUnits = New System.Windows.Forms.Label()
        Me.lblWidth = New System.Windows.Forms.Label()
        Me.nbWidth = New MidaDex.NumberBox()
        Me.lblWidthUnits = New System.Windows.Forms.Label()
        Me.lblHeight = New System.Windows.Forms.Label()
        Me.nbHeight = New MidaDex.NumberBox()
        Me.lblHeightUnits = New System.Windows.Forms.Label()
        Me.lblAngle = New System.Windows.Forms.Label()
        Me.cmbAngle = New System.Windows.Forms.ComboBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.tpAnchor = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.butAnchorTopLeft = New System.Windows.Forms.Button()
        Me.butAnchorTopCenter = New System.Windows.Forms.Button()
        Me.butAnchorTopRight = New System.Windows.Forms.Button()
        Me.butAnchorMiddleLeft = New System.Windows.Forms.Button()
        Me.butAnchorMiddleCenter = New System.Windows.Forms.Button()
        Me.butAnchorMiddleRight = New System.Windows.Forms.Button()
        Me.butAnchorBottomLeft = New System.Windows.Forms.Button()
        Me.butAnchorBottomCenter = New System.Windows.Forms.Button()
        Me.butAnchorBottomRight = New System.Windows.Forms.Button()
        Me.lblAnchor = New System.Windows.Forms.Label()
        Me.butOK = New System.Windows.Forms.Button()
        Me.butCancel = New System.Windows.Forms.Button()
        Me.butApply = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.tpPosition.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpAnchor.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.tpPosition)
        Me.TabControl1.Controls.Add(Me.tpAnchor)
        Me.TabControl1.Location = New System.Drawing.Point(8, 38)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(396, 343)
        Me.TabControl1.TabIndex = 1
        '
        'tpPosition
        '
        Me.tpPosition.Controls.Add(Me.lblLeft)
        Me.tpPosition.Controls.Add(Me.nbLeft)
        Me.tpPosition.Controls.Add(Me.lblLeftUnits)
        Me.tpPosition.Controls.Add(Me.lblTop)
        Me.tpPosition.Controls.Add(Me.nbTop)
        Me.tpPosition.Controls.Add(Me.lblTopUnits)
        Me.tpPosition.Controls.Add(Me.lblWidth)
        Me.tpPosition.Controls.Add(Me.nbWidth)
        Me.tpPosition.Controls.Add(Me.lblWidthUnits)
        Me.tpPosition.Controls.Add(Me.lblHeight)
        Me.tpPosition.Controls.Add(Me.nbHeight)
        Me.tpPosition.Controls.Add(Me.lblHeightUnits)
        Me.tpPosition.Controls.Add(Me.lblAngle)
        Me.tpPosition.Controls.Add(Me.cmbAngle)
        Me.tpPosition.Controls.Add(Me.PictureBox1)
        Me.tpPosition.ForeColor = System.Drawing.Color.Black
        Me.tpPosition.Location = New System.Drawing.Point(4, 24)
        Me.tpPosition.Name = "tpPosition"
        Me.tpPosition.Size = New System.Drawing.Size(388, 315)
        Me.tpPosition.TabIndex = 0
        Me.tpPosition.Text = "Position and Size"
        Me.ToolTip1.SetToolTip(Me.tpPosition, "Place your cursor over the text for a detailed description of the property")
        Me.tpPosition.UseVisualStyleBackColor = True
        '
        'lblLeft
        '
        Me.lblLeft.AutoSize = True
        Me.lblLeft.Location = New System.Drawing.Point(51, 76)
        Me.lblLeft.Name = "lblLeft"
        Me.lblLeft.TabIndex = 0
        Me.lblLeft.Text = "Left"
        Me.ToolTip1.SetToolTip(Me.lblLeft, "The left most position of the component")
        '
        'nbLeft
        '
        Me.nbLeft.Location = New System.Drawing.Point(80, 72)
        Me.nbLeft.Name = "nbLeft"
        Me.nbLeft.numberOfDecimalPlaces = 3
        Me.nbLeft.positiveNumbersOnly = False
        Me.nbLeft.Size = New System.Drawing.Size(52, 20)
        Me.nbLeft.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.nbLeft, "The left most position of the component")
        '
        'lblLeftUnits
        '
        Me.lblLeftUnits.AutoSize = True
        Me.lblLeftUnits.Location = New System.Drawing.Point(136, 76)
        Me.lblLeftUnits.Name = "lblLeftUnits"
        Me.lblLeftUnits.TabIndex = 2
        Me.lblLeftUnits.Text = "cm"
        '
        'lblTop
        '
        Me.lblTop.AutoSize = True
        Me.lblTop.Location = New System.Drawing.Point(50, 137)
        Me.lblTop.Name = "lblTop"
        Me.lblTop.TabIndex = 3
        Me.lblTop.Text = "Top"
        Me.ToolTip1.SetToolTip(Me.lblTop, "The top most position of the component")
        '
        'nbTop
        '
        Me.nbTop.Location = New System.Drawing.Point(80, 133)
        Me.nbTop.Name = "nbTop"
        Me.nbTop.numberOfDecimalPlaces = 3
        Me.nbTop.positiveNumbersOnly = False
        Me.nbTop.Size = New System.Drawing.Size(52, 20)
        Me.nbTop.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.nbTop, "The top most position of the component")
        '
        'lblTopUnits
        '
        Me.lblTopUnits.AutoSize = True
        Me.lblTopUnits.Location = New System.Drawing.Point(136, 137)
        Me.lblTopUnits.Name = "lblTopUnits"
        Me.lblTopUnits.TabIndex = 5
        Me.lblTopUnits.Text = "cm"
        '
        'lblWidth
        '
        Me.lblWidth.AutoSize = True
        Me.lblWidth.Location = New System.Drawing.Point(210, 76)
        Me.lblWidth.Name = "lblWidth"
        Me.lblWidth.TabIndex = 6
        Me.lblWidth.Text = "Width"
        Me.ToolTip1.SetToolTip(Me.lblWidth, "The width of the component")
        '
        'nbWidth
        '
        Me.nbWidth.Location = New System.Drawing.Point(250, 72)
        Me.nbWidth.Name = "nbWidth"
        Me.nbWidth.numberOfDecimalPlaces = 3
        Me.nbWidth.positiveNumbersOnly = True
        Me.nbWidth.Size = New System.Drawing.Size(52, 20)
        Me.nbWidth.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.nbWidth, "The width of the component")
        '
        'lblWidthUnits
        '
        Me.lblWidthUnits.AutoSize = True
        Me.lblWidthUnits.Location = New System.Drawing.Point(306, 76)
        Me.lblWidthUnits.Name = "lblWidthUnits"
        Me.lblWidthUnits.TabIndex = 8
        Me.lblWidthUnits.Text = "cm"
        '
        'lblHeight
        '
        Me.lblHeight.AutoSize = True
        Me.lblHeight.Location = New System.Drawing.Point(205, 137)
        Me.lblHeight.Name = "lblHeight"
        Me.lblHeight.TabIndex = 9
        Me.lblHeight.Text = "Height"
        Me.ToolTip1.SetToolTip(Me.lblHeight, "The height of the component")
        '
        'nbHeight
        '
        Me.nbHeight.Location = New System.Drawing.Point(250, 133)
        Me.nbHeight.Name = "nbHeight"
        Me.nbHeight.numberOfDecimalPlaces = 3
        Me.nbHeight.positiveNumbersOnly = True
        Me.nbHeight.Size = New System.Drawing.Size(52, 20)
        Me.nbHeight.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.nbHeight, "The height of the component")
        '
        'lblHeightUnits
        '
        Me.lblHeightUnits.AutoSize = True
        Me.lblHeightUnits.Location = New System.Drawing.Point(306, 137)
        Me.lblHeightUnits.Name = "lblHeightUnits"
        Me.lblHeightUnits.TabIndex = 11
        Me.lblHeightUnits.Text = "cm"
        '
        'lblAngle
        '
        Me.lblAngle.AutoSize = True
        Me.lblAngle.Location = New System.Drawing.Point(40, 215)
        Me.lblAngle.Name = "lblAngle"
        Me.lblAngle.TabIndex = 12
        Me.lblAngle.Text = "Angle"
        Me.ToolTip1.SetToolTip(Me.lblAngle, "The angle of the component")
        '
        'cmbAngle
        '
        Me.cmbAngle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAngle.Items.AddRange(New Object() {"0", "90", "180", "270"})
        Me.cmbAngle.Location = New System.Drawing.Point(80, 211)
        Me.cmbAngle.Name = "cmbAngle"
        Me.cmbAngle.Size = New System.Drawing.Size(58, 23)
        Me.cmbAngle.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.cmbAngle, "The angle of the component")
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(246, 196)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(115, 92)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 14
        Me.PictureBox1.TabStop = False
        '
        'tpAnchor
        '
        Me.tpAnchor.Controls.Add(Me.GroupBox1)
        Me.tpAnchor.Controls.Add(Me.lblAnchor)
        Me.tpAnchor.ForeColor = System.Drawing.Color.Black
        Me.tpAnchor.Location = New System.Drawing.Point(4, 24)
        Me.tpAnchor.Name = "tpAnchor"
        Me.tpAnchor.Size = New System.Drawing.Size(388, 315)
        Me.tpAnchor.TabIndex = 1
        Me.tpAnchor.Text = "Anchor"
        Me.tpAnchor.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.butAnchorTopLeft)
        Me.GroupBox1.Controls.Add(Me.butAnchorTopCenter)
        Me.GroupBox1.Controls.Add(Me.butAnchorTopRight)
        Me.GroupBox1.Controls.Add(Me.butAnchorMiddleLeft)
        Me.GroupBox1.Controls.Add(Me.butAnchorMiddleCenter)
        Me.GroupBox1.Controls.Add(Me.butAnchorMiddleRight)
        Me.GroupBox1.Controls.Add(Me.butAnchorBottomLeft)
        Me.GroupBox1.Controls.Add(Me.butAnchorBottomCenter)
        Me.GroupBox1.Controls.Add(Me.butAnchorBottomRight)
        Me.GroupBox1.Location = New System.Drawing.Point(100, 16)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(188, 170)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Anchor Point"
        '
        'butAnchorTopLeft
        '
        Me.butAnchorTopLeft.Location = New System.Drawing.Point(16, 24)
        Me.butAnchorTopLeft.Name = "butAnchorTopLeft"
        Me.butAnchorTopLeft.Size = New System.Drawing.Size(48, 40)
        Me.butAnchorTopLeft.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.butAnchorTopLeft, "The top left corner stays in place")
        '
        'butAnchorTopCenter
        '
        Me.butAnchorTopCenter.Location = New System.Drawing.Point(70, 24)
        Me.butAnchorTopCenter.Name = "butAnchorTopCenter"
        Me.butAnchorTopCenter.Size = New System.Drawing.Size(48, 40)
        Me.butAnchorTopCenter.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.butAnchorTopCenter, "The middle of the top edge stays in place")
        '
        'butAnchorTopRight
        '
        Me.butAnchorTopRight.Location = New System.Drawing.Point(124, 24)
        Me.butAnchorTopRight.Name = "butAnchorTopRight"
        Me.butAnchorTopRight.Size = New System.Drawing.Size(48, 40)
        Me.butAnchorTopRight.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.butAnchorTopRight, "The top right corner stays in place")
        '
        'butAnchorMiddleLeft
        '
        Me.butAnchorMiddleLeft.Location = New System.Drawing.Point(16, 70)
        Me.butAnchorMiddleLeft.Name = "butAnchorMiddleLeft"
        Me.butAnchorMiddleLeft.Size = New System.Drawing.Size(48, 40)
        Me.butAnchorMiddleLeft.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.butAnchorMiddleLeft, "The middle of the left edge stays in place")
        '
        'butAnchorMiddleCenter
        '
        Me.butAnchorMiddleCenter.Location = New System.Drawing.Point(70, 70)
        Me.butAnchorMiddleCenter.Name = "butAnchorMiddleCenter"
        Me.butAnchorMiddleCenter.Size = New System.Drawing.Size(48, 40)
        Me.butAnchorMiddleCenter.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.butAnchorMiddleCenter, "The centre stays in place")
        '
        'butAnchorMiddleRight
        '
        Me.butAnchorMiddleRight.Location = New System.Drawing.Point(124, 70)
        Me.butAnchorMiddleRight.Name = "butAnchorMiddleRight"
        Me.butAnchorMiddleRight.Size = New System.Drawing.Size(48, 40)
        Me.butAnchorMiddleRight.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.butAnchorMiddleRight, "The middle of the right edge stays in place")
        '
        'butAnchorBottomLeft
        '
        Me.butAnchorBottomLeft.Location = New System.Drawing.Point(16, 116)
        Me.butAnchorBottomLeft.Name = "butAnchorBottomLeft"
        Me.butAnchorBottomLeft.Size = New System.Drawing.Size(48, 40)
        Me.butAnchorBottomLeft.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.butAnchorBottomLeft, "The bottom left corner stays in place")
        '
        'butAnchorBottomCenter
        '
        Me.butAnchorBottomCenter.Location = New System.Drawing.Point(70, 116)
        Me.butAnchorBottomCenter.Name = "butAnchorBottomCenter"
        Me.butAnchorBottomCenter.Size = New System.Drawing.Size(48, 40)
        Me.butAnchorBottomCenter.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.butAnchorBottomCenter, "The middle of the bottom edge stays in place")
        '
        'butAnchorBottomRight
        '
        Me.butAnchorBottomRight.Location = New System.Drawing.Point(124, 116)
        Me.butAnchorBottomRight.Name = "butAnchorBottomRight"
        Me.butAnchorBottomRight.Size = New System.Drawing.Size(48, 40)
        Me.butAnchorBottomRight.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.butAnchorBottomRight, "The bottom right corner stays in place")
        '
        'lblAnchor
        '
        Me.lblAnchor.Location = New System.Drawing.Point(10, 200)
        Me.lblAnchor.Name = "lblAnchor"
        Me.lblAnchor.Size = New System.Drawing.Size(369, 45)
        Me.lblAnchor.TabIndex = 1
        Me.lblAnchor.Text = "The anchor is the point of the component that stays in place when the component" & _
            " changes size, for example when its value changes from one label to the next."
        '
        'butOK
        '
        Me.butOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOK.BackColor = System.Drawing.Color.White
        Me.butOK.ForeColor = System.Drawing.Color.Black
        Me.butOK.Location = New System.Drawing.Point(149, 389)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(82, 25)
        Me.butOK.TabIndex = 2
        Me.butOK.Text = "OK"
        Me.ToolTip1.SetToolTip(Me.butOK, "Applies and Closes")
        Me.butOK.UseVisualStyleBackColor = False
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCancel.BackColor = System.Drawing.Color.White
        Me.butCancel.ForeColor = System.Drawing.Color.Black
        Me.butCancel.Location = New System.Drawing.Point(236, 389)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(82, 25)
        Me.butCancel.TabIndex = 3
        Me.butCancel.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.butCancel, "Cancels configuration changes")
        Me.butCancel.UseVisualStyleBackColor = False
        '
        'butApply
        '
        Me.butApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butApply.BackColor = System.Drawing.Color.White
        Me.butApply.ForeColor = System.Drawing.Color.Black
        Me.butApply.Location = New System.Drawing.Point(322, 389)
        Me.butApply.Name = "butApply"
        Me.butApply.Size = New System.Drawing.Size(82, 25)
        Me.butApply.TabIndex = 4
        Me.butApply.Text = "Apply"
        Me.ToolTip1.SetToolTip(Me.butApply, "Applies configuration changes")
        Me.butApply.UseVisualStyleBackColor = False
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 1500
        '
        'frmDDSubComponent
        '
        Me.ClientSize = New System.Drawing.Size(412, 423)
        Me.Controls.Add(Me.butApply)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "frmDDSubComponent"
        Me.Text = "Component Properties"
        Me.Controls.SetChildIndex(Me.TabControl1, 0)
        Me.Controls.SetChildIndex(Me.butOK, 0)
        Me.Controls.SetChildIndex(Me.butCancel, 0)
        Me.Controls.SetChildIndex(Me.butApply, 0)
        Me.TabControl1.ResumeLayout(False)
        Me.tpPosition.ResumeLayout(False)
        Me.tpPosition.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpAnchor.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
