Partial Class frmDDShape
    Inherits frmDDSubComponent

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
        errorOut("frmDDShape:Dispose", False, True, 0, Nothing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tpShape As System.Windows.Forms.TabPage
    Friend WithEvents lblShapeType As System.Windows.Forms.Label
    Friend WithEvents cmboShapeType As System.Windows.Forms.ComboBox
    Friend WithEvents lblBorderWidth As System.Windows.Forms.Label
    Friend WithEvents nbBorderWidth As MidaDex.NumberBox
    Friend WithEvents lblBorderWidthUnits As System.Windows.Forms.Label
    Friend WithEvents lblBorderColor As System.Windows.Forms.Label
    Friend WithEvents pnBorderColor As System.Windows.Forms.Label
    Friend WithEvents butBorderColor As System.Windows.Forms.Button
    Friend WithEvents lblFillColor As System.Windows.Forms.Label
    Friend WithEvents pnFillColor As System.Windows.Forms.Label
    Friend WithEvents butFillColor As System.Windows.Forms.Button
    Friend WithEvents ckNoFill As System.Windows.Forms.CheckBox
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tpShape = New System.Windows.Forms.TabPage()
        Me.lblShapeType = New System.Windows.Forms.Label()
        Me.cmboShapeType = New System.Windows.Forms.ComboBox()
        Me.lblBorderWidth = New System.Windows.Forms.Label()
        Me.nbBorderWidth = New MidaDex.NumberBox()
        Me.lblBorderWidthUnits = New System.Windows.Forms.Label()
        Me.lblBorderColor = New System.Windows.Forms.Label()
        Me.pnBorderColor = New System.Windows.Forms.Label()
        Me.butBorderColor = New System.Windows.Forms.Button()
        Me.lblFillColor = New System.Windows.Forms.Label()
        Me.pnFillColor = New System.Windows.Forms.Label()
        Me.butFillColor = New System.Windows.Forms.Button()
        Me.ckNoFill = New System.Windows.Forms.CheckBox()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.tpShape.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tpShape
        '
        Me.tpShape.Controls.Add(Me.lblShapeType)
        Me.tpShape.Controls.Add(Me.cmboShapeType)
        Me.tpShape.Controls.Add(Me.lblBorderWidth)
        Me.tpShape.Controls.Add(Me.nbBorderWidth)
        Me.tpShape.Controls.Add(Me.lblBorderWidthUnits)
        Me.tpShape.Controls.Add(Me.lblBorderColor)
        Me.tpShape.Controls.Add(Me.pnBorderColor)
        Me.tpShape.Controls.Add(Me.butBorderColor)
        Me.tpShape.Controls.Add(Me.lblFillColor)
        Me.tpShape.Controls.Add(Me.pnFillColor)
        Me.tpShape.Controls.Add(Me.butFillColor)
        Me.tpShape.Controls.Add(Me.ckNoFill)
        Me.tpShape.ForeColor = System.Drawing.Color.Black
        Me.tpShape.Location = New System.Drawing.Point(4, 24)
        Me.tpShape.Name = "tpShape"
        Me.tpShape.Size = New System.Drawing.Size(388, 315)
        Me.tpShape.TabIndex = 2
        Me.tpShape.Text = "Shape Properties"
        Me.ToolTip1.SetToolTip(Me.tpShape, "Place your cursor over the text for a detailed description of the property")
        Me.tpShape.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tpShape)
        Me.TabControl1.Controls.SetChildIndex(Me.tpShape, 0)
        '
        'lblShapeType
        '
        Me.lblShapeType.AutoSize = True
        Me.lblShapeType.Location = New System.Drawing.Point(40, 40)
        Me.lblShapeType.Name = "lblShapeType"
        Me.lblShapeType.Text = "Shape"
        Me.ToolTip1.SetToolTip(Me.lblShapeType, "The kind of shape")
        '
        'cmboShapeType
        '
        Me.cmboShapeType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboShapeType.Items.AddRange(New Object() {"Rectangle", "Ellipse"})
        Me.cmboShapeType.Location = New System.Drawing.Point(130, 36)
        Me.cmboShapeType.Name = "cmboShapeType"
        Me.cmboShapeType.Size = New System.Drawing.Size(120, 23)
        Me.ToolTip1.SetToolTip(Me.cmboShapeType, "The kind of shape")
        '
        'lblBorderWidth
        '
        Me.lblBorderWidth.AutoSize = True
        Me.lblBorderWidth.Location = New System.Drawing.Point(40, 84)
        Me.lblBorderWidth.Name = "lblBorderWidth"
        Me.lblBorderWidth.Text = "Border"
        Me.ToolTip1.SetToolTip(Me.lblBorderWidth, "The width of the border (in points); 0 draws no border")
        '
        'nbBorderWidth
        '
        Me.nbBorderWidth.Location = New System.Drawing.Point(130, 80)
        Me.nbBorderWidth.Name = "nbBorderWidth"
        Me.nbBorderWidth.numberOfDecimalPlaces = 2
        Me.nbBorderWidth.positiveNumbersOnly = True
        Me.nbBorderWidth.Size = New System.Drawing.Size(60, 20)
        Me.ToolTip1.SetToolTip(Me.nbBorderWidth, "The width of the border (in points); 0 draws no border")
        '
        'lblBorderWidthUnits
        '
        Me.lblBorderWidthUnits.AutoSize = True
        Me.lblBorderWidthUnits.Location = New System.Drawing.Point(196, 84)
        Me.lblBorderWidthUnits.Name = "lblBorderWidthUnits"
        Me.lblBorderWidthUnits.Text = "pt"
        Me.ToolTip1.SetToolTip(Me.lblBorderWidthUnits, "The width of the border (in points); 0 draws no border")
        '
        'lblBorderColor
        '
        Me.lblBorderColor.AutoSize = True
        Me.lblBorderColor.Location = New System.Drawing.Point(40, 128)
        Me.lblBorderColor.Name = "lblBorderColor"
        Me.lblBorderColor.Text = "Border Colour"
        Me.ToolTip1.SetToolTip(Me.lblBorderColor, "The colour of the border")
        '
        'pnBorderColor
        '
        Me.pnBorderColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnBorderColor.Location = New System.Drawing.Point(130, 124)
        Me.pnBorderColor.Name = "pnBorderColor"
        Me.pnBorderColor.Size = New System.Drawing.Size(40, 23)
        Me.ToolTip1.SetToolTip(Me.pnBorderColor, "The colour of the border")
        '
        'butBorderColor
        '
        Me.butBorderColor.BackColor = System.Drawing.Color.White
        Me.butBorderColor.ForeColor = System.Drawing.Color.Black
        Me.butBorderColor.Location = New System.Drawing.Point(180, 123)
        Me.butBorderColor.Name = "butBorderColor"
        Me.butBorderColor.Size = New System.Drawing.Size(82, 25)
        Me.butBorderColor.Text = "Change..."
        Me.butBorderColor.UseVisualStyleBackColor = False
        Me.ToolTip1.SetToolTip(Me.butBorderColor, "Picks the colour of the border")
        '
        'lblFillColor
        '
        Me.lblFillColor.AutoSize = True
        Me.lblFillColor.Location = New System.Drawing.Point(40, 172)
        Me.lblFillColor.Name = "lblFillColor"
        Me.lblFillColor.Text = "Fill Colour"
        Me.ToolTip1.SetToolTip(Me.lblFillColor, "The colour inside the shape")
        '
        'pnFillColor
        '
        Me.pnFillColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnFillColor.Location = New System.Drawing.Point(130, 168)
        Me.pnFillColor.Name = "pnFillColor"
        Me.pnFillColor.Size = New System.Drawing.Size(40, 23)
        Me.ToolTip1.SetToolTip(Me.pnFillColor, "The colour inside the shape")
        '
        'butFillColor
        '
        Me.butFillColor.BackColor = System.Drawing.Color.White
        Me.butFillColor.ForeColor = System.Drawing.Color.Black
        Me.butFillColor.Location = New System.Drawing.Point(180, 167)
        Me.butFillColor.Name = "butFillColor"
        Me.butFillColor.Size = New System.Drawing.Size(82, 25)
        Me.butFillColor.Text = "Change..."
        Me.butFillColor.UseVisualStyleBackColor = False
        Me.ToolTip1.SetToolTip(Me.butFillColor, "Picks the colour inside the shape")
        '
        'ckNoFill
        '
        Me.ckNoFill.AutoSize = True
        Me.ckNoFill.Location = New System.Drawing.Point(130, 206)
        Me.ckNoFill.Name = "ckNoFill"
        Me.ckNoFill.Text = "No fill (transparent)"
        Me.ToolTip1.SetToolTip(Me.ckNoFill, "The inside of the shape is not filled")
        '
        'frmDDShape
        '
        Me.ClientSize = New System.Drawing.Size(412, 423)
        Me.Name = "frmDDShape"
        Me.Text = "Shape Properties"
        Me.ToolTip1.SetToolTip(Me, "Place your cursor over the text for a detailed description of the property")
        Me.tpShape.ResumeLayout(False)
        Me.tpShape.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
