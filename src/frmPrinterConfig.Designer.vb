<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrinterConfig
    Inherits frmRoundedDialog

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents gbPrinterSelection As System.Windows.Forms.GroupBox
    Friend WithEvents cmboPrinter As System.Windows.Forms.ComboBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrinterConfig))
        Me.gbPrinterSelection = New System.Windows.Forms.GroupBox()
        Me.cmboPrinter = New System.Windows.Forms.ComboBox()
        Me.gbMargins = New System.Windows.Forms.GroupBox()
        Me.nbBottomMargin = New MidaDex.NumberBox()
        Me.nbTopMargin = New MidaDex.NumberBox()
        Me.nbLeftMargin = New MidaDex.NumberBox()
        Me.nbRightMargin = New MidaDex.NumberBox()
        Me.lblMarginRight = New System.Windows.Forms.Label()
        Me.lblMarginBottom = New System.Windows.Forms.Label()
        Me.lblMarginLeftUnits = New System.Windows.Forms.Label()
        Me.lblMarginRightUnits = New System.Windows.Forms.Label()
        Me.lblMarginTopUnits = New System.Windows.Forms.Label()
        Me.lblMarginBottomUnits = New System.Windows.Forms.Label()
        Me.lblMarginLeft = New System.Windows.Forms.Label()
        Me.lblMarginTop = New System.Windows.Forms.Label()
        Me.butOK = New System.Windows.Forms.Button()
        Me.butCancel = New System.Windows.Forms.Button()
        Me.butLoadFromPrinter = New System.Windows.Forms.Button()
        Me.PrintableArea = New System.Windows.Forms.GroupBox()
        Me.nbPrintableAreaVertical = New MidaDex.NumberBox()
        Me.nbPrintableAreaHorizontal = New MidaDex.NumberBox()
        Me.lblPrintableAreaHorizontalUnits = New System.Windows.Forms.Label()
        Me.lblPrintableAreaVerticalUnits = New System.Windows.Forms.Label()
        Me.lblPrintableAreaHorizontal = New System.Windows.Forms.Label()
        Me.lblPrintableAreaVertical = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.gbPrinterSelection.SuspendLayout()
        Me.gbMargins.SuspendLayout()
        Me.PrintableArea.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbPrinterSelection
        '
        Me.gbPrinterSelection.Controls.Add(Me.cmboPrinter)
        Me.gbPrinterSelection.ForeColor = System.Drawing.Color.White
        Me.gbPrinterSelection.Location = New System.Drawing.Point(10, 38)
        Me.gbPrinterSelection.Name = "gbPrinterSelection"
        Me.gbPrinterSelection.Size = New System.Drawing.Size(460, 51)
        Me.gbPrinterSelection.TabIndex = 2
        Me.gbPrinterSelection.TabStop = False
        Me.gbPrinterSelection.Text = "Printer Selection"
        '
        'cmboPrinter
        '
        Me.cmboPrinter.Location = New System.Drawing.Point(10, 17)
        Me.cmboPrinter.Name = "cmboPrinter"
        Me.cmboPrinter.Size = New System.Drawing.Size(441, 23)
        Me.cmboPrinter.TabIndex = 1
        '
        'gbMargins
        '
        Me.gbMargins.Controls.Add(Me.nbBottomMargin)
        Me.gbMargins.Controls.Add(Me.nbTopMargin)
        Me.gbMargins.Controls.Add(Me.nbLeftMargin)
        Me.gbMargins.Controls.Add(Me.nbRightMargin)
        Me.gbMargins.Controls.Add(Me.lblMarginRight)
        Me.gbMargins.Controls.Add(Me.lblMarginBottom)
        Me.gbMargins.Controls.Add(Me.lblMarginLeftUnits)
        Me.gbMargins.Controls.Add(Me.lblMarginRightUnits)
        Me.gbMargins.Controls.Add(Me.lblMarginTopUnits)
        Me.gbMargins.Controls.Add(Me.lblMarginBottomUnits)
        Me.gbMargins.Controls.Add(Me.lblMarginLeft)
        Me.gbMargins.Controls.Add(Me.lblMarginTop)
        Me.gbMargins.ForeColor = System.Drawing.Color.White
        Me.gbMargins.Location = New System.Drawing.Point(154, 141)
        Me.gbMargins.Name = "gbMargins"
        Me.gbMargins.Size = New System.Drawing.Size(316, 78)
        Me.gbMargins.TabIndex = 8
        Me.gbMargins.TabStop = False
        Me.gbMargins.Text = "Hard Margins (Max Printer Capabilities)"
        '
        'nbBottomMargin
        '
        Me.nbBottomMargin.Location = New System.Drawing.Point(221, 43)
        Me.nbBottomMargin.Name = "nbBottomMargin"
        Me.nbBottomMargin.numberOfDecimalPlaces = 3
        Me.nbBottomMargin.positiveNumbersOnly = True
        Me.nbBottomMargin.Size = New System.Drawing.Size(48, 20)
        Me.nbBottomMargin.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.nbBottomMargin, "The closest the printer is capable of printing from the bottom edge of the 'Max P" & _
        "aper Size'")
        '
        'nbTopMargin
        '
        Me.nbTopMargin.Location = New System.Drawing.Point(221, 17)
        Me.nbTopMargin.Name = "nbTopMargin"
        Me.nbTopMargin.numberOfDecimalPlaces = 3
        Me.nbTopMargin.positiveNumbersOnly = True
        Me.nbTopMargin.Size = New System.Drawing.Size(48, 20)
        Me.nbTopMargin.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.nbTopMargin, "The closest the printer is capable of printing from the top edge of the 'Max Pape" & _
        "r Size'")
        '
        'nbLeftMargin
        '
        Me.nbLeftMargin.Location = New System.Drawing.Point(77, 17)
        Me.nbLeftMargin.Name = "nbLeftMargin"
        Me.nbLeftMargin.numberOfDecimalPlaces = 3
        Me.nbLeftMargin.positiveNumbersOnly = True
        Me.nbLeftMargin.Size = New System.Drawing.Size(48, 20)
        Me.nbLeftMargin.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.nbLeftMargin, "The closest the printer is capable of printing from the left edge of the 'Max Pap" & _
        "er Size'")
        '
        'nbRightMargin
        '
        Me.nbRightMargin.Location = New System.Drawing.Point(77, 43)
        Me.nbRightMargin.Name = "nbRightMargin"
        Me.nbRightMargin.numberOfDecimalPlaces = 3
        Me.nbRightMargin.positiveNumbersOnly = True
        Me.nbRightMargin.Size = New System.Drawing.Size(48, 20)
        Me.nbRightMargin.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.nbRightMargin, "The closest the printer is capable of printing from the right edge of the 'Max Pa" & _
        "per Size'")
        '
        'lblMarginRight
        '
        Me.lblMarginRight.AutoSize = True
        Me.lblMarginRight.Location = New System.Drawing.Point(35, 48)
        Me.lblMarginRight.Name = "lblMarginRight"
        Me.lblMarginRight.Size = New System.Drawing.Size(36, 15)
        Me.lblMarginRight.TabIndex = 64
        Me.lblMarginRight.Text = "Right"
        Me.ToolTip1.SetToolTip(Me.lblMarginRight, "The closest the printer is capable of printing from the right edge of the 'Max Pa" & _
        "per Size'")
        '
        'lblMarginBottom
        '
        Me.lblMarginBottom.AutoSize = True
        Me.lblMarginBottom.Location = New System.Drawing.Point(174, 49)
        Me.lblMarginBottom.Name = "lblMarginBottom"
        Me.lblMarginBottom.Size = New System.Drawing.Size(46, 15)
        Me.lblMarginBottom.TabIndex = 65
        Me.lblMarginBottom.Text = "Bottom"
        Me.ToolTip1.SetToolTip(Me.lblMarginBottom, "The closest the printer is capable of printing from the bottom edge of the 'Max P" & _
        "aper Size'")
        '
        'lblMarginLeftUnits
        '
        Me.lblMarginLeftUnits.AutoSize = True
        Me.lblMarginLeftUnits.Location = New System.Drawing.Point(125, 23)
        Me.lblMarginLeftUnits.Name = "lblMarginLeftUnits"
        Me.lblMarginLeftUnits.Size = New System.Drawing.Size(33, 15)
        Me.lblMarginLeftUnits.TabIndex = 61
        Me.lblMarginLeftUnits.Text = "units"
        Me.ToolTip1.SetToolTip(Me.lblMarginLeftUnits, "The closest the printer is capable of printing from the left edge of the 'Max Pap" & _
        "er Size'")
        '
        'lblMarginRightUnits
        '
        Me.lblMarginRightUnits.AutoSize = True
        Me.lblMarginRightUnits.Location = New System.Drawing.Point(126, 49)
        Me.lblMarginRightUnits.Name = "lblMarginRightUnits"
        Me.lblMarginRightUnits.Size = New System.Drawing.Size(33, 15)
        Me.lblMarginRightUnits.TabIndex = 66
        Me.lblMarginRightUnits.Text = "units"
        Me.ToolTip1.SetToolTip(Me.lblMarginRightUnits, "The closest the printer is capable of printing from the right edge of the 'Max Pa" & _
        "per Size'")
        '
        'lblMarginTopUnits
        '
        Me.lblMarginTopUnits.AutoSize = True
        Me.lblMarginTopUnits.Location = New System.Drawing.Point(269, 23)
        Me.lblMarginTopUnits.Name = "lblMarginTopUnits"
        Me.lblMarginTopUnits.Size = New System.Drawing.Size(33, 15)
        Me.lblMarginTopUnits.TabIndex = 60
        Me.lblMarginTopUnits.Text = "units"
        Me.ToolTip1.SetToolTip(Me.lblMarginTopUnits, "The closest the printer is capable of printing from the top edge of the 'Max Pape" & _
        "r Size'")
        '
        'lblMarginBottomUnits
        '
        Me.lblMarginBottomUnits.AutoSize = True
        Me.lblMarginBottomUnits.Location = New System.Drawing.Point(269, 49)
        Me.lblMarginBottomUnits.Name = "lblMarginBottomUnits"
        Me.lblMarginBottomUnits.Size = New System.Drawing.Size(33, 15)
        Me.lblMarginBottomUnits.TabIndex = 67
        Me.lblMarginBottomUnits.Text = "units"
        Me.ToolTip1.SetToolTip(Me.lblMarginBottomUnits, "The closest the printer is capable of printing from the bottom edge of the 'Max P" & _
        "aper Size'")
        '
        'lblMarginLeft
        '
        Me.lblMarginLeft.AutoSize = True
        Me.lblMarginLeft.Location = New System.Drawing.Point(44, 23)
        Me.lblMarginLeft.Name = "lblMarginLeft"
        Me.lblMarginLeft.Size = New System.Drawing.Size(27, 15)
        Me.lblMarginLeft.TabIndex = 59
        Me.lblMarginLeft.Text = "Left"
        Me.ToolTip1.SetToolTip(Me.lblMarginLeft, "The closest the printer is capable of printing from the left edge of the 'Max Pap" & _
        "er Size'")
        '
        'lblMarginTop
        '
        Me.lblMarginTop.AutoSize = True
        Me.lblMarginTop.Location = New System.Drawing.Point(192, 23)
        Me.lblMarginTop.Name = "lblMarginTop"
        Me.lblMarginTop.Size = New System.Drawing.Size(28, 15)
        Me.lblMarginTop.TabIndex = 58
        Me.lblMarginTop.Text = "Top"
        Me.ToolTip1.SetToolTip(Me.lblMarginTop, "The closest the printer is capable of printing from the top edge of the 'Max Pape" & _
        "r Size'")
        '
        'butOK
        '
        Me.butOK.BackColor = System.Drawing.Color.White
        Me.butOK.ForeColor = System.Drawing.Color.Black
        Me.butOK.Location = New System.Drawing.Point(298, 227)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(76, 26)
        Me.butOK.TabIndex = 11
        Me.butOK.Text = "OK"
        Me.ToolTip1.SetToolTip(Me.butOK, "Saves any changes made and Closes the form")
        Me.butOK.UseVisualStyleBackColor = False
        '
        'butCancel
        '
        Me.butCancel.BackColor = System.Drawing.Color.White
        Me.butCancel.ForeColor = System.Drawing.Color.Black
        Me.butCancel.Location = New System.Drawing.Point(393, 227)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(77, 26)
        Me.butCancel.TabIndex = 12
        Me.butCancel.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.butCancel, "Closes the form without Saving any changes")
        Me.butCancel.UseVisualStyleBackColor = False
        '
        'butLoadFromPrinter
        '
        Me.butLoadFromPrinter.BackColor = System.Drawing.Color.White
        Me.butLoadFromPrinter.ForeColor = System.Drawing.Color.Black
        Me.butLoadFromPrinter.Location = New System.Drawing.Point(10, 95)
        Me.butLoadFromPrinter.Name = "butLoadFromPrinter"
        Me.butLoadFromPrinter.Size = New System.Drawing.Size(138, 44)
        Me.butLoadFromPrinter.TabIndex = 14
        Me.butLoadFromPrinter.Text = "Load Values from Printer"
        Me.ToolTip1.SetToolTip(Me.butLoadFromPrinter, "Retrieves the specifications of the printer as reported by the respective print dr" & _
        "iver")
        Me.butLoadFromPrinter.UseVisualStyleBackColor = False
        '
        'PrintableArea
        '
        Me.PrintableArea.Controls.Add(Me.nbPrintableAreaVertical)
        Me.PrintableArea.Controls.Add(Me.nbPrintableAreaHorizontal)
        Me.PrintableArea.Controls.Add(Me.lblPrintableAreaHorizontalUnits)
        Me.PrintableArea.Controls.Add(Me.lblPrintableAreaVerticalUnits)
        Me.PrintableArea.Controls.Add(Me.lblPrintableAreaHorizontal)
        Me.PrintableArea.Controls.Add(Me.lblPrintableAreaVertical)
        Me.PrintableArea.ForeColor = System.Drawing.Color.White
        Me.PrintableArea.Location = New System.Drawing.Point(154, 89)
        Me.PrintableArea.Name = "PrintableArea"
        Me.PrintableArea.Size = New System.Drawing.Size(316, 50)
        Me.PrintableArea.TabIndex = 16
        Me.PrintableArea.TabStop = False
        Me.PrintableArea.Text = "Max Paper Size"
        '
        'nbPrintableAreaVertical
        '
        Me.nbPrintableAreaVertical.Location = New System.Drawing.Point(221, 17)
        Me.nbPrintableAreaVertical.Name = "nbPrintableAreaVertical"
        Me.nbPrintableAreaVertical.numberOfDecimalPlaces = 3
        Me.nbPrintableAreaVertical.positiveNumbersOnly = True
        Me.nbPrintableAreaVertical.Size = New System.Drawing.Size(48, 20)
        Me.nbPrintableAreaVertical.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.nbPrintableAreaVertical, "The maximum supported height of the printer")
        '
        'nbPrintableAreaHorizontal
        '
        Me.nbPrintableAreaHorizontal.Location = New System.Drawing.Point(77, 17)
        Me.nbPrintableAreaHorizontal.Name = "nbPrintableAreaHorizontal"
        Me.nbPrintableAreaHorizontal.numberOfDecimalPlaces = 3
        Me.nbPrintableAreaHorizontal.positiveNumbersOnly = True
        Me.nbPrintableAreaHorizontal.Size = New System.Drawing.Size(48, 20)
        Me.nbPrintableAreaHorizontal.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.nbPrintableAreaHorizontal, "The maximum supported width of the printer")
        '
        'lblPrintableAreaHorizontalUnits
        '
        Me.lblPrintableAreaHorizontalUnits.AutoSize = True
        Me.lblPrintableAreaHorizontalUnits.Location = New System.Drawing.Point(125, 23)
        Me.lblPrintableAreaHorizontalUnits.Name = "lblPrintableAreaHorizontalUnits"
        Me.lblPrintableAreaHorizontalUnits.Size = New System.Drawing.Size(33, 15)
        Me.lblPrintableAreaHorizontalUnits.TabIndex = 61
        Me.lblPrintableAreaHorizontalUnits.Text = "units"
        Me.ToolTip1.SetToolTip(Me.lblPrintableAreaHorizontalUnits, "The maximum supported width of the printer")
        '
        'lblPrintableAreaVerticalUnits
        '
        Me.lblPrintableAreaVerticalUnits.AutoSize = True
        Me.lblPrintableAreaVerticalUnits.Location = New System.Drawing.Point(269, 23)
        Me.lblPrintableAreaVerticalUnits.Name = "lblPrintableAreaVerticalUnits"
        Me.lblPrintableAreaVerticalUnits.Size = New System.Drawing.Size(33, 15)
        Me.lblPrintableAreaVerticalUnits.TabIndex = 60
        Me.lblPrintableAreaVerticalUnits.Text = "units"
        Me.ToolTip1.SetToolTip(Me.lblPrintableAreaVerticalUnits, "The maximum supported height of the printer")
        '
        'lblPrintableAreaHorizontal
        '
        Me.lblPrintableAreaHorizontal.AutoSize = True
        Me.lblPrintableAreaHorizontal.Location = New System.Drawing.Point(33, 22)
        Me.lblPrintableAreaHorizontal.Name = "lblPrintableAreaHorizontal"
        Me.lblPrintableAreaHorizontal.Size = New System.Drawing.Size(38, 15)
        Me.lblPrintableAreaHorizontal.TabIndex = 59
        Me.lblPrintableAreaHorizontal.Text = "Width"
        Me.ToolTip1.SetToolTip(Me.lblPrintableAreaHorizontal, "The maximum supported width of the printer")
        '
        'lblPrintableAreaVertical
        '
        Me.lblPrintableAreaVertical.AutoSize = True
        Me.lblPrintableAreaVertical.Location = New System.Drawing.Point(172, 23)
        Me.lblPrintableAreaVertical.Name = "lblPrintableAreaVertical"
        Me.lblPrintableAreaVertical.Size = New System.Drawing.Size(43, 15)
        Me.lblPrintableAreaVertical.TabIndex = 58
        Me.lblPrintableAreaVertical.Text = "Height"
        Me.ToolTip1.SetToolTip(Me.lblPrintableAreaVertical, "The maximum supported height of the printer")
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 1500
        '
        'frmPrinterConfig
        '
        Me.AutoSize = False
        Me.ClientSize = New System.Drawing.Size(484, 263)
        Me.Controls.Add(Me.PrintableArea)
        Me.Controls.Add(Me.butLoadFromPrinter)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.gbMargins)
        Me.Controls.Add(Me.gbPrinterSelection)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPrinterConfig"
        Me.Text = "Printer Details"
        Me.Controls.SetChildIndex(Me.gbPrinterSelection, 0)
        Me.Controls.SetChildIndex(Me.gbMargins, 0)
        Me.Controls.SetChildIndex(Me.butCancel, 0)
        Me.Controls.SetChildIndex(Me.butOK, 0)
        Me.Controls.SetChildIndex(Me.butLoadFromPrinter, 0)
        Me.Controls.SetChildIndex(Me.PrintableArea, 0)
        Me.gbPrinterSelection.ResumeLayout(False)
        Me.gbMargins.ResumeLayout(False)
        Me.gbMargins.PerformLayout()
        Me.PrintableArea.ResumeLayout(False)
        Me.PrintableArea.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbMargins As System.Windows.Forms.GroupBox
    Friend WithEvents lblMarginRight As System.Windows.Forms.Label
    Friend WithEvents lblMarginBottom As System.Windows.Forms.Label
    Friend WithEvents nbBottomMargin As MidaDex.NumberBox
    Friend WithEvents nbTopMargin As MidaDex.NumberBox
    Friend WithEvents lblMarginLeftUnits As System.Windows.Forms.Label
    Friend WithEvents lblMarginRightUnits As System.Windows.Forms.Label
    Friend WithEvents lblMarginTopUnits As System.Windows.Forms.Label
    Friend WithEvents lblMarginBottomUnits As System.Windows.Forms.Label
    Friend WithEvents lblMarginLeft As System.Windows.Forms.Label
    Friend WithEvents lblMarginTop As System.Windows.Forms.Label
    Friend WithEvents nbLeftMargin As MidaDex.NumberBox
    Friend WithEvents nbRightMargin As MidaDex.NumberBox
    Protected WithEvents butOK As System.Windows.Forms.Button
    Protected WithEvents butCancel As System.Windows.Forms.Button
    Protected WithEvents butLoadFromPrinter As System.Windows.Forms.Button
    Friend WithEvents PrintableArea As System.Windows.Forms.GroupBox
    Friend WithEvents nbPrintableAreaVertical As MidaDex.NumberBox
    Friend WithEvents lblPrintableAreaHorizontalUnits As System.Windows.Forms.Label
    Friend WithEvents lblPrintableAreaVerticalUnits As System.Windows.Forms.Label
    Friend WithEvents lblPrintableAreaHorizontal As System.Windows.Forms.Label
    Friend WithEvents lblPrintableAreaVertical As System.Windows.Forms.Label
    Friend WithEvents nbPrintableAreaHorizontal As MidaDex.NumberBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
