Partial Class frmDDLine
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
        errorOut("frmDDLine:Dispose", False, True, 0, Nothing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tpLine As System.Windows.Forms.TabPage
    Friend WithEvents lblThickness As System.Windows.Forms.Label
    Friend WithEvents nbThickness As MidaDex.NumberBox
    Friend WithEvents lblThicknessUnits As System.Windows.Forms.Label
    Friend WithEvents lblLineColor As System.Windows.Forms.Label
    Friend WithEvents pnLineColor As System.Windows.Forms.Label
    Friend WithEvents butLineColor As System.Windows.Forms.Button
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tpLine = New System.Windows.Forms.TabPage()
        Me.lblThickness = New System.Windows.Forms.Label()
        Me.nbThickness = New MidaDex.NumberBox()
        Me.lblThicknessUnits = New System.Windows.Forms.Label()
        Me.lblLineColor = New System.Windows.Forms.Label()
        Me.pnLineColor = New System.Windows.Forms.Label()
        Me.butLineColor = New System.Windows.Forms.Button()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.tpLine.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tpLine
        '
        Me.tpLine.Controls.Add(Me.lblThickness)
        Me.tpLine.Controls.Add(Me.nbThickness)
        Me.tpLine.Controls.Add(Me.lblThicknessUnits)
        Me.tpLine.Controls.Add(Me.lblLineColor)
        Me.tpLine.Controls.Add(Me.pnLineColor)
        Me.tpLine.Controls.Add(Me.butLineColor)
        Me.tpLine.ForeColor = System.Drawing.Color.Black
        Me.tpLine.Location = New System.Drawing.Point(4, 24)
        Me.tpLine.Name = "tpLine"
        Me.tpLine.Size = New System.Drawing.Size(388, 315)
        Me.tpLine.TabIndex = 2
        Me.tpLine.Text = "Line Properties"
        Me.ToolTip1.SetToolTip(Me.tpLine, "Place your cursor over the text for a detailed description of the property")
        Me.tpLine.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tpLine)
        Me.TabControl1.Controls.SetChildIndex(Me.tpLine, 0)
        '
        'lblThickness
        '
        Me.lblThickness.AutoSize = True
        Me.lblThickness.Location = New System.Drawing.Point(40, 40)
        Me.lblThickness.Name = "lblThickness"
        Me.lblThickness.Text = "Thickness"
        Me.ToolTip1.SetToolTip(Me.lblThickness, "The thickness of the line (in points)")
        '
        'nbThickness
        '
        Me.nbThickness.Location = New System.Drawing.Point(120, 36)
        Me.nbThickness.Name = "nbThickness"
        Me.nbThickness.numberOfDecimalPlaces = 2
        Me.nbThickness.positiveNumbersOnly = True
        Me.nbThickness.Size = New System.Drawing.Size(60, 20)
        Me.ToolTip1.SetToolTip(Me.nbThickness, "The thickness of the line (in points)")
        '
        'lblThicknessUnits
        '
        Me.lblThicknessUnits.AutoSize = True
        Me.lblThicknessUnits.Location = New System.Drawing.Point(186, 40)
        Me.lblThicknessUnits.Name = "lblThicknessUnits"
        Me.lblThicknessUnits.Text = "pt"
        Me.ToolTip1.SetToolTip(Me.lblThicknessUnits, "The thickness of the line (in points)")
        '
        'lblLineColor
        '
        Me.lblLineColor.AutoSize = True
        Me.lblLineColor.Location = New System.Drawing.Point(40, 84)
        Me.lblLineColor.Name = "lblLineColor"
        Me.lblLineColor.Text = "Colour"
        Me.ToolTip1.SetToolTip(Me.lblLineColor, "The colour of the line")
        '
        'pnLineColor
        '
        Me.pnLineColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnLineColor.Location = New System.Drawing.Point(120, 80)
        Me.pnLineColor.Name = "pnLineColor"
        Me.pnLineColor.Size = New System.Drawing.Size(40, 23)
        Me.ToolTip1.SetToolTip(Me.pnLineColor, "The colour of the line")
        '
        'butLineColor
        '
        Me.butLineColor.BackColor = System.Drawing.Color.White
        Me.butLineColor.ForeColor = System.Drawing.Color.Black
        Me.butLineColor.Location = New System.Drawing.Point(170, 79)
        Me.butLineColor.Name = "butLineColor"
        Me.butLineColor.Size = New System.Drawing.Size(82, 25)
        Me.butLineColor.Text = "Change..."
        Me.butLineColor.UseVisualStyleBackColor = False
        Me.ToolTip1.SetToolTip(Me.butLineColor, "Picks the colour of the line")
        '
        'frmDDLine
        '
        Me.ClientSize = New System.Drawing.Size(412, 423)
        Me.Name = "frmDDLine"
        Me.Text = "Line Properties"
        Me.ToolTip1.SetToolTip(Me, "Place your cursor over the text for a detailed description of the property")
        Me.tpLine.ResumeLayout(False)
        Me.tpLine.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
