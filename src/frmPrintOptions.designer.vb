<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintOptions
    Inherits frmRoundedDialog

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo ErrorHandler
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
        Exit Sub
ErrorHandler:
        errorOut("frmPrintOptions:Dispose", False, True, 0, Nothing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents imglstSupportedOrderings As System.Windows.Forms.ImageList
    Friend WithEvents gbRange As System.Windows.Forms.GroupBox
    Friend WithEvents lblFirstLabel As System.Windows.Forms.Label
    Friend WithEvents rbAll As System.Windows.Forms.RadioButton
    Friend WithEvents rbCurrent As System.Windows.Forms.RadioButton
    Friend WithEvents rbRange As System.Windows.Forms.RadioButton
    Friend WithEvents nudLastLabel As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudFirstLabel As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblLastLabel As System.Windows.Forms.Label
    Friend WithEvents lblDuplicates As System.Windows.Forms.Label
    Friend WithEvents nudDuplicates As System.Windows.Forms.NumericUpDown
    Friend WithEvents butPrint As System.Windows.Forms.Button
    Friend WithEvents gbPrinterSelection As System.Windows.Forms.GroupBox
    Friend WithEvents cmboPrinter As System.Windows.Forms.ComboBox
    Friend WithEvents gbCopies As System.Windows.Forms.GroupBox
    Friend WithEvents ckCollate As System.Windows.Forms.CheckBox
    Friend WithEvents nudCopies As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblCopies As System.Windows.Forms.Label
    Friend WithEvents gbOrdering As System.Windows.Forms.GroupBox
    Friend WithEvents rbVertical As System.Windows.Forms.RadioButton
    Friend WithEvents rbHorizontal As System.Windows.Forms.RadioButton
    Friend WithEvents lblPaperType As System.Windows.Forms.Label
    Friend WithEvents lblPrinterName As System.Windows.Forms.Label
    Friend WithEvents lblPaperTypeLabel As System.Windows.Forms.Label
    Friend WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents butAdvanced As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents gbAdvanced As System.Windows.Forms.GroupBox
    Friend WithEvents nudFirstLabelPositionToPrintOn As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudLabelsToPrintPerPage As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblLabelsToPrintPerPage As System.Windows.Forms.Label
    Friend WithEvents lblFirstLabelPositionToPrintOn As System.Windows.Forms.Label
    Friend WithEvents pbExample As System.Windows.Forms.PictureBox
    Friend WithEvents butPrinterProperties As System.Windows.Forms.Button
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents lblCollate As System.Windows.Forms.Label
    Friend WithEvents lblVertical As System.Windows.Forms.Label
    Friend WithEvents lblHorizontal As System.Windows.Forms.Label
    Friend WithEvents lblCurrent As System.Windows.Forms.Label
    Friend WithEvents lblRange As System.Windows.Forms.Label
    Friend WithEvents lblAll As System.Windows.Forms.Label
    Friend WithEvents lblUseSubsetOnFirstPageOnly As System.Windows.Forms.Label
    Friend WithEvents lblRememberSettings As System.Windows.Forms.Label
    Friend WithEvents ckRememberSettings As System.Windows.Forms.CheckBox
    Friend WithEvents ckUseSubsetOnFirstPageOnly As System.Windows.Forms.CheckBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrintOptions))
        Me.butPrint = New System.Windows.Forms.Button
        Me.butCancel = New System.Windows.Forms.Button
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.imglstSupportedOrderings = New System.Windows.Forms.ImageList(Me.components)
        Me.gbRange = New System.Windows.Forms.GroupBox
        Me.rbRange = New System.Windows.Forms.RadioButton
        Me.lblCurrent = New System.Windows.Forms.Label
        Me.lblRange = New System.Windows.Forms.Label
        Me.lblAll = New System.Windows.Forms.Label
        Me.nudDuplicates = New System.Windows.Forms.NumericUpDown
        Me.lblDuplicates = New System.Windows.Forms.Label
        Me.rbCurrent = New System.Windows.Forms.RadioButton
        Me.rbAll = New System.Windows.Forms.RadioButton
        Me.lblLastLabel = New System.Windows.Forms.Label
        Me.lblFirstLabel = New System.Windows.Forms.Label
        Me.nudLastLabel = New System.Windows.Forms.NumericUpDown
        Me.nudFirstLabel = New System.Windows.Forms.NumericUpDown
        Me.gbPrinterSelection = New System.Windows.Forms.GroupBox
        Me.butPrinterProperties = New System.Windows.Forms.Button
        Me.lblPaperTypeLabel = New System.Windows.Forms.Label
        Me.lblPrinterName = New System.Windows.Forms.Label
        Me.lblPaperType = New System.Windows.Forms.Label
        Me.cmboPrinter = New System.Windows.Forms.ComboBox
        Me.gbCopies = New System.Windows.Forms.GroupBox
        Me.lblCollate = New System.Windows.Forms.Label
        Me.ckCollate = New System.Windows.Forms.CheckBox
        Me.nudCopies = New System.Windows.Forms.NumericUpDown
        Me.lblCopies = New System.Windows.Forms.Label
        Me.gbOrdering = New System.Windows.Forms.GroupBox
        Me.lblVertical = New System.Windows.Forms.Label
        Me.lblHorizontal = New System.Windows.Forms.Label
        Me.rbVertical = New System.Windows.Forms.RadioButton
        Me.rbHorizontal = New System.Windows.Forms.RadioButton
        Me.butAdvanced = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ckUseSubsetOnFirstPageOnly = New System.Windows.Forms.CheckBox
        Me.lblUseSubsetOnFirstPageOnly = New System.Windows.Forms.Label
        Me.lblRememberSettings = New System.Windows.Forms.Label
        Me.ckRememberSettings = New System.Windows.Forms.CheckBox
        Me.gbAdvanced = New System.Windows.Forms.GroupBox
        Me.nudFirstLabelPositionToPrintOn = New System.Windows.Forms.NumericUpDown
        Me.nudLabelsToPrintPerPage = New System.Windows.Forms.NumericUpDown
        Me.lblLabelsToPrintPerPage = New System.Windows.Forms.Label
        Me.lblFirstLabelPositionToPrintOn = New System.Windows.Forms.Label
        Me.pbExample = New System.Windows.Forms.PictureBox
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.gbRange.SuspendLayout()
        CType(Me.nudDuplicates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLastLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFirstLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbPrinterSelection.SuspendLayout()
        Me.gbCopies.SuspendLayout()
        CType(Me.nudCopies, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbOrdering.SuspendLayout()
        Me.gbAdvanced.SuspendLayout()
        CType(Me.nudFirstLabelPositionToPrintOn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLabelsToPrintPerPage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbExample, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'butPrint
        '
        Me.butPrint.BackColor = System.Drawing.Color.White
        Me.butPrint.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.butPrint.ForeColor = System.Drawing.Color.Black
        Me.butPrint.Location = New System.Drawing.Point(248, 285)
        Me.butPrint.Name = "butPrint"
        Me.butPrint.Size = New System.Drawing.Size(96, 24)
        Me.butPrint.TabIndex = 4
        Me.butPrint.Text = "Print Preview"
        Me.butPrint.UseVisualStyleBackColor = False
        '
        'butCancel
        '
        Me.butCancel.BackColor = System.Drawing.Color.White
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.ForeColor = System.Drawing.Color.Black
        Me.butCancel.Location = New System.Drawing.Point(352, 285)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(96, 24)
        Me.butCancel.TabIndex = 3
        Me.butCancel.Text = "Cancel"
        Me.butCancel.UseVisualStyleBackColor = False
        '
        'imglstSupportedOrderings
        '
        Me.imglstSupportedOrderings.ImageStream = CType(resources.GetObject("imglstSupportedOrderings.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstSupportedOrderings.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.imglstSupportedOrderings.Images.SetKeyName(0, "")
        Me.imglstSupportedOrderings.Images.SetKeyName(1, "")
        '
        'gbRange
        '
        Me.gbRange.Controls.Add(Me.rbRange)
        Me.gbRange.Controls.Add(Me.lblCurrent)
        Me.gbRange.Controls.Add(Me.lblRange)
        Me.gbRange.Controls.Add(Me.lblAll)
        Me.gbRange.Controls.Add(Me.nudDuplicates)
        Me.gbRange.Controls.Add(Me.lblDuplicates)
        Me.gbRange.Controls.Add(Me.rbCurrent)
        Me.gbRange.Controls.Add(Me.rbAll)
        Me.gbRange.Controls.Add(Me.lblLastLabel)
        Me.gbRange.Controls.Add(Me.lblFirstLabel)
        Me.gbRange.Controls.Add(Me.nudLastLabel)
        Me.gbRange.Controls.Add(Me.nudFirstLabel)
        Me.gbRange.ForeColor = System.Drawing.Color.White
        Me.gbRange.Location = New System.Drawing.Point(8, 125)
        Me.gbRange.Name = "gbRange"
        Me.gbRange.Size = New System.Drawing.Size(232, 153)
        Me.gbRange.TabIndex = 18
        Me.gbRange.TabStop = False
        Me.gbRange.Text = "Print Range"
        '
        'rbRange
        '
        Me.rbRange.Location = New System.Drawing.Point(16, 48)
        Me.rbRange.Name = "rbRange"
        Me.rbRange.Size = New System.Drawing.Size(12, 12)
        Me.rbRange.TabIndex = 18
        '
        'lblCurrent
        '
        Me.lblCurrent.AutoSize = True
        Me.lblCurrent.Location = New System.Drawing.Point(108, 45)
        Me.lblCurrent.Name = "lblCurrent"
        Me.lblCurrent.Size = New System.Drawing.Size(106, 15)
        Me.lblCurrent.TabIndex = 30
        Me.lblCurrent.Text = "Currently Selected"
        '
        'lblRange
        '
        Me.lblRange.AutoSize = True
        Me.lblRange.Location = New System.Drawing.Point(26, 45)
        Me.lblRange.Name = "lblRange"
        Me.lblRange.Size = New System.Drawing.Size(44, 15)
        Me.lblRange.TabIndex = 29
        Me.lblRange.Text = "Range"
        '
        'lblAll
        '
        Me.lblAll.AutoSize = True
        Me.lblAll.Location = New System.Drawing.Point(28, 22)
        Me.lblAll.Name = "lblAll"
        Me.lblAll.Size = New System.Drawing.Size(153, 15)
        Me.lblAll.TabIndex = 28
        Me.lblAll.Text = "All Rows from Data Source"
        '
        'nudDuplicates
        '
        Me.nudDuplicates.Location = New System.Drawing.Point(99, 125)
        Me.nudDuplicates.Name = "nudDuplicates"
        Me.nudDuplicates.Size = New System.Drawing.Size(40, 21)
        Me.nudDuplicates.TabIndex = 20
        '
        'lblDuplicates
        '
        Me.lblDuplicates.AutoSize = True
        Me.lblDuplicates.Location = New System.Drawing.Point(34, 131)
        Me.lblDuplicates.Name = "lblDuplicates"
        Me.lblDuplicates.Size = New System.Drawing.Size(65, 15)
        Me.lblDuplicates.TabIndex = 19
        Me.lblDuplicates.Text = "Duplicates"
        '
        'rbCurrent
        '
        Me.rbCurrent.Location = New System.Drawing.Point(96, 48)
        Me.rbCurrent.Name = "rbCurrent"
        Me.rbCurrent.Size = New System.Drawing.Size(12, 12)
        Me.rbCurrent.TabIndex = 17
        '
        'rbAll
        '
        Me.rbAll.Location = New System.Drawing.Point(16, 23)
        Me.rbAll.Name = "rbAll"
        Me.rbAll.Size = New System.Drawing.Size(12, 12)
        Me.rbAll.TabIndex = 16
        '
        'lblLastLabel
        '
        Me.lblLastLabel.AutoSize = True
        Me.lblLastLabel.Location = New System.Drawing.Point(41, 103)
        Me.lblLastLabel.Name = "lblLastLabel"
        Me.lblLastLabel.Size = New System.Drawing.Size(55, 15)
        Me.lblLastLabel.TabIndex = 15
        Me.lblLastLabel.Text = "To Label"
        '
        'lblFirstLabel
        '
        Me.lblFirstLabel.AutoSize = True
        Me.lblFirstLabel.Location = New System.Drawing.Point(26, 75)
        Me.lblFirstLabel.Name = "lblFirstLabel"
        Me.lblFirstLabel.Size = New System.Drawing.Size(70, 15)
        Me.lblFirstLabel.TabIndex = 14
        Me.lblFirstLabel.Text = "From Label"
        '
        'nudLastLabel
        '
        Me.nudLastLabel.Location = New System.Drawing.Point(99, 97)
        Me.nudLastLabel.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudLastLabel.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudLastLabel.Name = "nudLastLabel"
        Me.nudLastLabel.Size = New System.Drawing.Size(72, 21)
        Me.nudLastLabel.TabIndex = 13
        Me.nudLastLabel.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'nudFirstLabel
        '
        Me.nudFirstLabel.Location = New System.Drawing.Point(99, 69)
        Me.nudFirstLabel.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudFirstLabel.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudFirstLabel.Name = "nudFirstLabel"
        Me.nudFirstLabel.Size = New System.Drawing.Size(72, 21)
        Me.nudFirstLabel.TabIndex = 12
        Me.nudFirstLabel.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'gbPrinterSelection
        '
        Me.gbPrinterSelection.Controls.Add(Me.butPrinterProperties)
        Me.gbPrinterSelection.Controls.Add(Me.lblPaperTypeLabel)
        Me.gbPrinterSelection.Controls.Add(Me.lblPrinterName)
        Me.gbPrinterSelection.Controls.Add(Me.lblPaperType)
        Me.gbPrinterSelection.Controls.Add(Me.cmboPrinter)
        Me.gbPrinterSelection.ForeColor = System.Drawing.Color.White
        Me.gbPrinterSelection.Location = New System.Drawing.Point(8, 35)
        Me.gbPrinterSelection.Name = "gbPrinterSelection"
        Me.gbPrinterSelection.Size = New System.Drawing.Size(440, 89)
        Me.gbPrinterSelection.TabIndex = 19
        Me.gbPrinterSelection.TabStop = False
        Me.gbPrinterSelection.Text = "Printer Selection"
        '
        'butPrinterProperties
        '
        Me.butPrinterProperties.AutoSize = True
        Me.butPrinterProperties.BackColor = System.Drawing.Color.White
        Me.butPrinterProperties.ForeColor = System.Drawing.Color.Black
        Me.butPrinterProperties.Location = New System.Drawing.Point(303, 56)
        Me.butPrinterProperties.Name = "butPrinterProperties"
        Me.butPrinterProperties.Size = New System.Drawing.Size(121, 25)
        Me.butPrinterProperties.TabIndex = 14
        Me.butPrinterProperties.Text = "Printer Properties"
        Me.butPrinterProperties.UseVisualStyleBackColor = False
        '
        'lblPaperTypeLabel
        '
        Me.lblPaperTypeLabel.AutoSize = True
        Me.lblPaperTypeLabel.Location = New System.Drawing.Point(14, 47)
        Me.lblPaperTypeLabel.Name = "lblPaperTypeLabel"
        Me.lblPaperTypeLabel.Size = New System.Drawing.Size(67, 15)
        Me.lblPaperTypeLabel.TabIndex = 11
        Me.lblPaperTypeLabel.Text = "Paper Size"
        '
        'lblPrinterName
        '
        Me.lblPrinterName.AutoSize = True
        Me.lblPrinterName.Location = New System.Drawing.Point(40, 29)
        Me.lblPrinterName.Name = "lblPrinterName"
        Me.lblPrinterName.Size = New System.Drawing.Size(41, 15)
        Me.lblPrinterName.TabIndex = 10
        Me.lblPrinterName.Text = "Name"
        '
        'lblPaperType
        '
        Me.lblPaperType.Location = New System.Drawing.Point(96, 47)
        Me.lblPaperType.Name = "lblPaperType"
        Me.lblPaperType.Size = New System.Drawing.Size(328, 16)
        Me.lblPaperType.TabIndex = 2
        Me.lblPaperType.Text = "lblPaperType"
        '
        'cmboPrinter
        '
        Me.cmboPrinter.Location = New System.Drawing.Point(96, 21)
        Me.cmboPrinter.Name = "cmboPrinter"
        Me.cmboPrinter.Size = New System.Drawing.Size(328, 23)
        Me.cmboPrinter.TabIndex = 1
        '
        'gbCopies
        '
        Me.gbCopies.Controls.Add(Me.lblCollate)
        Me.gbCopies.Controls.Add(Me.ckCollate)
        Me.gbCopies.Controls.Add(Me.nudCopies)
        Me.gbCopies.Controls.Add(Me.lblCopies)
        Me.gbCopies.ForeColor = System.Drawing.Color.White
        Me.gbCopies.Location = New System.Drawing.Point(248, 196)
        Me.gbCopies.Name = "gbCopies"
        Me.gbCopies.Size = New System.Drawing.Size(199, 82)
        Me.gbCopies.TabIndex = 23
        Me.gbCopies.TabStop = False
        Me.gbCopies.Text = "Copies of each Page"
        '
        'lblCollate
        '
        Me.lblCollate.AutoSize = True
        Me.lblCollate.Location = New System.Drawing.Point(21, 59)
        Me.lblCollate.Name = "lblCollate"
        Me.lblCollate.Size = New System.Drawing.Size(45, 15)
        Me.lblCollate.TabIndex = 25
        Me.lblCollate.Text = "Collate"
        '
        'ckCollate
        '
        Me.ckCollate.Location = New System.Drawing.Point(72, 60)
        Me.ckCollate.Name = "ckCollate"
        Me.ckCollate.Size = New System.Drawing.Size(14, 14)
        Me.ckCollate.TabIndex = 24
        '
        'nudCopies
        '
        Me.nudCopies.Location = New System.Drawing.Point(72, 26)
        Me.nudCopies.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudCopies.Name = "nudCopies"
        Me.nudCopies.Size = New System.Drawing.Size(40, 21)
        Me.nudCopies.TabIndex = 23
        Me.nudCopies.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblCopies
        '
        Me.lblCopies.AutoSize = True
        Me.lblCopies.Location = New System.Drawing.Point(21, 32)
        Me.lblCopies.Name = "lblCopies"
        Me.lblCopies.Size = New System.Drawing.Size(45, 15)
        Me.lblCopies.TabIndex = 22
        Me.lblCopies.Text = "Copies"
        '
        'gbOrdering
        '
        Me.gbOrdering.Controls.Add(Me.lblVertical)
        Me.gbOrdering.Controls.Add(Me.lblHorizontal)
        Me.gbOrdering.Controls.Add(Me.rbVertical)
        Me.gbOrdering.Controls.Add(Me.rbHorizontal)
        Me.gbOrdering.ForeColor = System.Drawing.Color.White
        Me.gbOrdering.Location = New System.Drawing.Point(248, 125)
        Me.gbOrdering.Name = "gbOrdering"
        Me.gbOrdering.Size = New System.Drawing.Size(199, 65)
        Me.gbOrdering.TabIndex = 24
        Me.gbOrdering.TabStop = False
        Me.gbOrdering.Text = "Ordering"
        '
        'lblVertical
        '
        Me.lblVertical.AutoSize = True
        Me.lblVertical.Location = New System.Drawing.Point(42, 43)
        Me.lblVertical.Name = "lblVertical"
        Me.lblVertical.Size = New System.Drawing.Size(47, 15)
        Me.lblVertical.TabIndex = 27
        Me.lblVertical.Text = "Vertical"
        '
        'lblHorizontal
        '
        Me.lblHorizontal.AutoSize = True
        Me.lblHorizontal.Location = New System.Drawing.Point(42, 21)
        Me.lblHorizontal.Name = "lblHorizontal"
        Me.lblHorizontal.Size = New System.Drawing.Size(63, 15)
        Me.lblHorizontal.TabIndex = 26
        Me.lblHorizontal.Text = "Horizontal"
        '
        'rbVertical
        '
        Me.rbVertical.Location = New System.Drawing.Point(24, 46)
        Me.rbVertical.Name = "rbVertical"
        Me.rbVertical.Size = New System.Drawing.Size(12, 12)
        Me.rbVertical.TabIndex = 1
        '
        'rbHorizontal
        '
        Me.rbHorizontal.Location = New System.Drawing.Point(24, 24)
        Me.rbHorizontal.Name = "rbHorizontal"
        Me.rbHorizontal.Size = New System.Drawing.Size(12, 12)
        Me.rbHorizontal.TabIndex = 0
        '
        'butAdvanced
        '
        Me.butAdvanced.BackColor = System.Drawing.Color.White
        Me.butAdvanced.ForeColor = System.Drawing.Color.Black
        Me.butAdvanced.Location = New System.Drawing.Point(8, 285)
        Me.butAdvanced.Name = "butAdvanced"
        Me.butAdvanced.Size = New System.Drawing.Size(96, 24)
        Me.butAdvanced.TabIndex = 25
        Me.butAdvanced.Text = "Advanced >>"
        Me.ToolTip1.SetToolTip(Me.butAdvanced, "Defines a subset of label to print on")
        Me.butAdvanced.UseVisualStyleBackColor = False
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 1500
        '
        'ckUseSubsetOnFirstPageOnly
        '
        Me.ckUseSubsetOnFirstPageOnly.Checked = True
        Me.ckUseSubsetOnFirstPageOnly.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckUseSubsetOnFirstPageOnly.Location = New System.Drawing.Point(204, 133)
        Me.ckUseSubsetOnFirstPageOnly.Name = "ckUseSubsetOnFirstPageOnly"
        Me.ckUseSubsetOnFirstPageOnly.Size = New System.Drawing.Size(14, 14)
        Me.ckUseSubsetOnFirstPageOnly.TabIndex = 69
        Me.ToolTip1.SetToolTip(Me.ckUseSubsetOnFirstPageOnly, "If checked all consecutive pages will assume a full label stock")
        '
        'lblUseSubsetOnFirstPageOnly
        '
        Me.lblUseSubsetOnFirstPageOnly.AutoSize = True
        Me.lblUseSubsetOnFirstPageOnly.Location = New System.Drawing.Point(50, 125)
        Me.lblUseSubsetOnFirstPageOnly.Name = "lblUseSubsetOnFirstPageOnly"
        Me.lblUseSubsetOnFirstPageOnly.Size = New System.Drawing.Size(148, 30)
        Me.lblUseSubsetOnFirstPageOnly.TabIndex = 70
        Me.lblUseSubsetOnFirstPageOnly.Text = "Use subset defined above" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "on first page only"
        Me.ToolTip1.SetToolTip(Me.lblUseSubsetOnFirstPageOnly, "If checked all consecutive pages will assume a full label stock")
        '
        'lblRememberSettings
        '
        Me.lblRememberSettings.AutoSize = True
        Me.lblRememberSettings.Location = New System.Drawing.Point(50, 161)
        Me.lblRememberSettings.Name = "lblRememberSettings"
        Me.lblRememberSettings.Size = New System.Drawing.Size(117, 15)
        Me.lblRememberSettings.TabIndex = 72
        Me.lblRememberSettings.Text = "Remember Settings"
        Me.ToolTip1.SetToolTip(Me.lblRememberSettings, "If checked all consecutive pages will assume a full label stock")
        '
        'ckRememberSettings
        '
        Me.ckRememberSettings.Location = New System.Drawing.Point(204, 161)
        Me.ckRememberSettings.Name = "ckRememberSettings"
        Me.ckRememberSettings.Size = New System.Drawing.Size(14, 14)
        Me.ckRememberSettings.TabIndex = 71
        Me.ToolTip1.SetToolTip(Me.ckRememberSettings, "If checked all consecutive pages will assume a full label stock")
        '
        'gbAdvanced
        '
        Me.gbAdvanced.Controls.Add(Me.lblRememberSettings)
        Me.gbAdvanced.Controls.Add(Me.ckRememberSettings)
        Me.gbAdvanced.Controls.Add(Me.lblUseSubsetOnFirstPageOnly)
        Me.gbAdvanced.Controls.Add(Me.ckUseSubsetOnFirstPageOnly)
        Me.gbAdvanced.Controls.Add(Me.nudFirstLabelPositionToPrintOn)
        Me.gbAdvanced.Controls.Add(Me.nudLabelsToPrintPerPage)
        Me.gbAdvanced.Controls.Add(Me.lblLabelsToPrintPerPage)
        Me.gbAdvanced.Controls.Add(Me.lblFirstLabelPositionToPrintOn)
        Me.gbAdvanced.Controls.Add(Me.pbExample)
        Me.gbAdvanced.ForeColor = System.Drawing.Color.White
        Me.gbAdvanced.Location = New System.Drawing.Point(8, 319)
        Me.gbAdvanced.Name = "gbAdvanced"
        Me.gbAdvanced.Size = New System.Drawing.Size(440, 186)
        Me.gbAdvanced.TabIndex = 64
        Me.gbAdvanced.TabStop = False
        Me.gbAdvanced.Text = "Advanced Printing Options"
        '
        'nudFirstLabelPositionToPrintOn
        '
        Me.nudFirstLabelPositionToPrintOn.Location = New System.Drawing.Point(204, 45)
        Me.nudFirstLabelPositionToPrintOn.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudFirstLabelPositionToPrintOn.Name = "nudFirstLabelPositionToPrintOn"
        Me.nudFirstLabelPositionToPrintOn.Size = New System.Drawing.Size(48, 21)
        Me.nudFirstLabelPositionToPrintOn.TabIndex = 65
        Me.nudFirstLabelPositionToPrintOn.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'nudLabelsToPrintPerPage
        '
        Me.nudLabelsToPrintPerPage.Location = New System.Drawing.Point(204, 77)
        Me.nudLabelsToPrintPerPage.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudLabelsToPrintPerPage.Name = "nudLabelsToPrintPerPage"
        Me.nudLabelsToPrintPerPage.Size = New System.Drawing.Size(48, 21)
        Me.nudLabelsToPrintPerPage.TabIndex = 66
        Me.nudLabelsToPrintPerPage.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblLabelsToPrintPerPage
        '
        Me.lblLabelsToPrintPerPage.AutoSize = True
        Me.lblLabelsToPrintPerPage.Location = New System.Drawing.Point(65, 83)
        Me.lblLabelsToPrintPerPage.Name = "lblLabelsToPrintPerPage"
        Me.lblLabelsToPrintPerPage.Size = New System.Drawing.Size(138, 15)
        Me.lblLabelsToPrintPerPage.TabIndex = 68
        Me.lblLabelsToPrintPerPage.Text = "Labels to Print per Page"
        '
        'lblFirstLabelPositionToPrintOn
        '
        Me.lblFirstLabelPositionToPrintOn.AutoSize = True
        Me.lblFirstLabelPositionToPrintOn.Location = New System.Drawing.Point(34, 51)
        Me.lblFirstLabelPositionToPrintOn.Name = "lblFirstLabelPositionToPrintOn"
        Me.lblFirstLabelPositionToPrintOn.Size = New System.Drawing.Size(169, 15)
        Me.lblFirstLabelPositionToPrintOn.TabIndex = 67
        Me.lblFirstLabelPositionToPrintOn.Text = "First Label Position to Print on"
        '
        'pbExample
        '
        Me.pbExample.BackColor = System.Drawing.Color.White
        Me.pbExample.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbExample.Location = New System.Drawing.Point(283, 21)
        Me.pbExample.Name = "pbExample"
        Me.pbExample.Size = New System.Drawing.Size(128, 160)
        Me.pbExample.TabIndex = 64
        Me.pbExample.TabStop = False
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'frmPrintOptions
        '
        Me.ClientSize = New System.Drawing.Size(465, 542)
        Me.Controls.Add(Me.gbAdvanced)
        Me.Controls.Add(Me.butAdvanced)
        Me.Controls.Add(Me.gbOrdering)
        Me.Controls.Add(Me.gbCopies)
        Me.Controls.Add(Me.gbPrinterSelection)
        Me.Controls.Add(Me.gbRange)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butPrint)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPrintOptions"
        Me.Text = "Print Range"
        Me.Controls.SetChildIndex(Me.butPrint, 0)
        Me.Controls.SetChildIndex(Me.butCancel, 0)
        Me.Controls.SetChildIndex(Me.gbRange, 0)
        Me.Controls.SetChildIndex(Me.gbPrinterSelection, 0)
        Me.Controls.SetChildIndex(Me.gbCopies, 0)
        Me.Controls.SetChildIndex(Me.gbOrdering, 0)
        Me.Controls.SetChildIndex(Me.butAdvanced, 0)
        Me.Controls.SetChildIndex(Me.gbAdvanced, 0)
        Me.gbRange.ResumeLayout(False)
        Me.gbRange.PerformLayout()
        CType(Me.nudDuplicates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLastLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFirstLabel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbPrinterSelection.ResumeLayout(False)
        Me.gbPrinterSelection.PerformLayout()
        Me.gbCopies.ResumeLayout(False)
        Me.gbCopies.PerformLayout()
        CType(Me.nudCopies, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbOrdering.ResumeLayout(False)
        Me.gbOrdering.PerformLayout()
        Me.gbAdvanced.ResumeLayout(False)
        Me.gbAdvanced.PerformLayout()
        CType(Me.nudFirstLabelPositionToPrintOn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLabelsToPrintPerPage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbExample, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
