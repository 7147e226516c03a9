Namespace Windows.Forms.DataMatrixBarcode.PropertyPage
Partial Class frmBarcodeProperties
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        mBarcode = Nothing
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Protected TabControl1 As System.Windows.Forms.TabControl
    Public toolTip1 As System.Windows.Forms.ToolTip
    Private colorDialog1 As System.Windows.Forms.ColorDialog
    Private fontDialog1 As System.Windows.Forms.FontDialog
    Friend tpPositionAndValue As System.Windows.Forms.TabPage
    Friend tbSize As System.Windows.Forms.TabPage
    Friend tpDataMatrix As System.Windows.Forms.TabPage
    Friend tpColor As System.Windows.Forms.TabPage
    Friend tpBottomCaption As System.Windows.Forms.TabPage
    Friend tpTopCaption As System.Windows.Forms.TabPage
    Friend lblLeft As System.Windows.Forms.Label
    Friend nbLeft As NumberBox
    Friend lblLeftUnits As System.Windows.Forms.Label
    Friend lblTop As System.Windows.Forms.Label
    Friend nbTop As NumberBox
    Friend lblTopUnits As System.Windows.Forms.Label
    Friend lblAngle As System.Windows.Forms.Label
    Friend cmbAngle As System.Windows.Forms.ComboBox
    Friend lblDataToEncode As System.Windows.Forms.Label
    Friend txDataToEncode As System.Windows.Forms.TextBox
    Friend lblDMXDim As System.Windows.Forms.Label
    Friend nbDMXDim As NumberBox
    Friend lblDMXDimUnits As System.Windows.Forms.Label
    Friend lblDMTopMargin As System.Windows.Forms.Label
    Friend nbDMTopMargin As NumberBox
    Friend lblDMTopMarginUnits As System.Windows.Forms.Label
    Friend lblDMLeftMargin As System.Windows.Forms.Label
    Friend nbDMLeftMargin As NumberBox
    Friend lblDMLeftMarginUnits As System.Windows.Forms.Label
    Friend lblDMEncodingMode As System.Windows.Forms.Label
    Friend cmboDMEncodingMode As System.Windows.Forms.ComboBox
    Friend lblDMPreferredFormat As System.Windows.Forms.Label
    Friend cmboDMPreferredFormat As System.Windows.Forms.ComboBox
    Friend lblDMApplyTilde As System.Windows.Forms.Label
    Friend ckDMApplyTilde As System.Windows.Forms.CheckBox
    Friend lblDMResolution As System.Windows.Forms.Label
    Friend cmboDMResolution As System.Windows.Forms.ComboBox
    Friend lblDMCustomDPI As System.Windows.Forms.Label
    Friend nbDMCustomDPI As NumberBox
    Friend butBarCodeColor As System.Windows.Forms.Button
    Friend butBackgroundColor As System.Windows.Forms.Button
    Friend ckTransparent As System.Windows.Forms.CheckBox
    Friend PictureBox1 As System.Windows.Forms.PictureBox
    Friend lblBottomCaption As System.Windows.Forms.Label
    Friend txtBottomCaption As System.Windows.Forms.TextBox
    Friend lblBottomCaptionAlign As System.Windows.Forms.Label
    Friend cboBottomAlignment As System.Windows.Forms.ComboBox
    Friend lblBotCaptColor As System.Windows.Forms.Label
    Friend lblBottomCaptionColor As System.Windows.Forms.Label
    Friend cmdSetBottomColor As System.Windows.Forms.Button
    Friend lblBottCaptSpace As System.Windows.Forms.Label
    Friend nbBottomSpace As NumberBox
    Friend lblBottomCaptionSpaceUnit As System.Windows.Forms.Label
    Friend lblBottomCaptFont As System.Windows.Forms.Label
    Friend cmdCaptionFontBottom As System.Windows.Forms.Button
    Friend lblTopCaption As System.Windows.Forms.Label
    Friend txtUpperCaption As System.Windows.Forms.TextBox
    Friend lblUpperCaptAlign As System.Windows.Forms.Label
    Friend cboUpperAlignment As System.Windows.Forms.ComboBox
    Friend lblUpperCaptColor As System.Windows.Forms.Label
    Friend lblUpperCaptionColor As System.Windows.Forms.Label
    Friend cmdSetUpperColor As System.Windows.Forms.Button
    Friend lblUpperCaptSpace As System.Windows.Forms.Label
    Friend nbUpperSpace As NumberBox
    Friend lblTopCaptionSpaceUnit As System.Windows.Forms.Label
    Friend lblUpperCaptionFont As System.Windows.Forms.Label
    Friend cmdUpperCaptionFont As System.Windows.Forms.Button
    Protected butOK As System.Windows.Forms.Button
    Protected butCancel As System.Windows.Forms.Button
    Protected butApply As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.toolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.colorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.fontDialog1 = New System.Windows.Forms.FontDialog()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tpPositionAndValue = New System.Windows.Forms.TabPage()
        Me.tbSize = New System.Windows.Forms.TabPage()
        Me.tpDataMatrix = New System.Windows.Forms.TabPage()
        Me.tpColor = New System.Windows.Forms.TabPage()
        Me.tpBottomCaption = New System.Windows.Forms.TabPage()
        Me.tpTopCaption = New System.Windows.Forms.TabPage()
        Me.lblLeft = New System.Windows.Forms.Label()
        Me.nbLeft = New NumberBox()
        Me.lblLeftUnits = New System.Windows.Forms.Label()
        Me.lblTop = New System.Windows.Forms.Label()
        Me.nbTop = New NumberBox()
        Me.lblTopUnits = New System.Windows.Forms.Label()
        Me.lblAngle = New System.Windows.Forms.Label()
        Me.cmbAngle = New System.Windows.Forms.ComboBox()
        Me.lblDataToEncode = New System.Windows.Forms.Label()
        Me.txDataToEncode = New System.Windows.Forms.TextBox()
        Me.lblDMXDim = New System.Windows.Forms.Label()
        Me.nbDMXDim = New NumberBox()
        Me.lblDMXDimUnits = New System.Windows.Forms.Label()
        Me.lblDMTopMargin = New System.Windows.Forms.Label()
        Me.nbDMTopMargin = New NumberBox()
        Me.lblDMTopMarginUnits = New System.Windows.Forms.Label()
        Me.lblDMLeftMargin = New System.Windows.Forms.Label()
        Me.nbDMLeftMargin = New NumberBox()
        Me.lblDMLeftMarginUnits = New System.Windows.Forms.Label()
        Me.lblDMEncodingMode = New System.Windows.Forms.Label()
        Me.cmboDMEncodingMode = New System.Windows.Forms.ComboBox()
        Me.lblDMPreferredFormat = New System.Windows.Forms.Label()
        Me.cmboDMPreferredFormat = New System.Windows.Forms.ComboBox()
        Me.lblDMApplyTilde = New System.Windows.Forms.Label()
        Me.ckDMApplyTilde = New System.Windows.Forms.CheckBox()
        Me.lblDMResolution = New System.Windows.Forms.Label()
        Me.cmboDMResolution = New System.Windows.Forms.ComboBox()
        Me.lblDMCustomDPI = New System.Windows.Forms.Label()
        Me.nbDMCustomDPI = New NumberBox()
        Me.butBarCodeColor = New System.Windows.Forms.Button()
        Me.butBackgroundColor = New System.Windows.Forms.Button()
        Me.ckTransparent = New System.Windows.Forms.CheckBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblBottomCaption = New System.Windows.Forms.Label()
        Me.txtBottomCaption = New System.Windows.Forms.TextBox()
        Me.lblBottomCaptionAlign = New System.Windows.Forms.Label()
        Me.cboBottomAlignment = New System.Windows.Forms.ComboBox()
        Me.lblBotCaptColor = New System.Windows.Forms.Label()
        Me.lblBottomCaptionColor = New System.Windows.Forms.Label()
        Me.cmdSetBottomColor = New System.Windows.Forms.Button()
        Me.lblBottCaptSpace = New System.Windows.Forms.Label()
        Me.nbBottomSpace = New NumberBox()
        Me.lblBottomCaptionSpaceUnit = New System.Windows.Forms.Label()
        Me.lblBottomCaptFont = New System.Windows.Forms.Label()
        Me.cmdCaptionFontBottom = New System.Windows.Forms.Button()
        Me.lblTopCaption = New System.Windows.Forms.Label()
        Me.txtUpperCaption = New System.Windows.Forms.TextBox()
        Me.lblUpperCaptAlign = New System.Windows.Forms.Label()
        Me.cboUpperAlignment = New System.Windows.Forms.ComboBox()
        Me.lblUpperCaptColor = New System.Windows.Forms.Label()
        Me.lblUpperCaptionColor = New System.Windows.Forms.Label()
        Me.cmdSetUpperColor = New System.Windows.Forms.Button()
        Me.lblUpperCaptSpace = New System.Windows.Forms.Label()
        Me.nbUpperSpace = New NumberBox()
        Me.lblTopCaptionSpaceUnit = New System.Windows.Forms.Label()
        Me.lblUpperCaptionFont = New System.Windows.Forms.Label()
        Me.cmdUpperCaptionFont = New System.Windows.Forms.Button()
        Me.butOK = New System.Windows.Forms.Button()
        Me.butCancel = New System.Windows.Forms.Button()
        Me.butApply = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.tpPositionAndValue.SuspendLayout()
        Me.tbSize.SuspendLayout()
        Me.tpDataMatrix.SuspendLayout()
        Me.tpColor.SuspendLayout()
        Me.tpBottomCaption.SuspendLayout()
        Me.tpTopCaption.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tpPositionAndValue)
        Me.TabControl1.Controls.Add(Me.tbSize)
        Me.TabControl1.Controls.Add(Me.tpDataMatrix)
        Me.TabControl1.Controls.Add(Me.tpColor)
        Me.TabControl1.Controls.Add(Me.tpBottomCaption)
        Me.TabControl1.Controls.Add(Me.tpTopCaption)
        Me.TabControl1.Location = New System.Drawing.Point(13, 13)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(380, 309)
        Me.TabControl1.TabIndex = 0
        '
        'tpPositionAndValue
        '
        Me.tpPositionAndValue.Controls.Add(Me.lblLeft)
        Me.tpPositionAndValue.Controls.Add(Me.nbLeft)
        Me.tpPositionAndValue.Controls.Add(Me.lblLeftUnits)
        Me.tpPositionAndValue.Controls.Add(Me.lblTop)
        Me.tpPositionAndValue.Controls.Add(Me.nbTop)
        Me.tpPositionAndValue.Controls.Add(Me.lblTopUnits)
        Me.tpPositionAndValue.Controls.Add(Me.lblAngle)
        Me.tpPositionAndValue.Controls.Add(Me.cmbAngle)
        Me.tpPositionAndValue.Controls.Add(Me.lblDataToEncode)
        Me.tpPositionAndValue.Controls.Add(Me.txDataToEncode)
        Me.tpPositionAndValue.Location = New System.Drawing.Point(4, 44)
        Me.tpPositionAndValue.Name = "tpPositionAndValue"
        Me.tpPositionAndValue.Size = New System.Drawing.Size(372, 261)
        Me.tpPositionAndValue.TabIndex = 0
        Me.tpPositionAndValue.Text = "Position and Value"
        Me.tpPositionAndValue.UseVisualStyleBackColor = True
        '
        'lblLeft
        '
        Me.lblLeft.BackColor = System.Drawing.Color.Transparent
        Me.lblLeft.Text = "Left:"
        Me.lblLeft.Location = New System.Drawing.Point(16, 8)
        Me.lblLeft.Name = "lblLeft"
        Me.lblLeft.Size = New System.Drawing.Size(80, 24)
        Me.lblLeft.TabIndex = 0
        '
        'nbLeft
        '
        Me.nbLeft.positiveNumbersOnly = True
        Me.nbLeft.numberOfDecimalPlaces = 4
        Me.nbLeft.Location = New System.Drawing.Point(104, 8)
        Me.nbLeft.Name = "nbLeft"
        Me.nbLeft.Size = New System.Drawing.Size(136, 22)
        Me.nbLeft.TabIndex = 1
        '
        'lblLeftUnits
        '
        Me.lblLeftUnits.AutoSize = True
        Me.lblLeftUnits.BackColor = System.Drawing.Color.Transparent
        Me.lblLeftUnits.Text = "units"
        Me.lblLeftUnits.Location = New System.Drawing.Point(248, 8)
        Me.lblLeftUnits.Name = "lblLeftUnits"
        Me.lblLeftUnits.Size = New System.Drawing.Size(64, 24)
        Me.lblLeftUnits.TabIndex = 2
        '
        'lblTop
        '
        Me.lblTop.BackColor = System.Drawing.Color.Transparent
        Me.lblTop.Text = "Top:"
        Me.lblTop.Location = New System.Drawing.Point(16, 40)
        Me.lblTop.Name = "lblTop"
        Me.lblTop.Size = New System.Drawing.Size(80, 24)
        Me.lblTop.TabIndex = 3
        '
        'nbTop
        '
        Me.nbTop.positiveNumbersOnly = True
        Me.nbTop.numberOfDecimalPlaces = 4
        Me.nbTop.Location = New System.Drawing.Point(104, 40)
        Me.nbTop.Name = "nbTop"
        Me.nbTop.Size = New System.Drawing.Size(136, 22)
        Me.nbTop.TabIndex = 4
        '
        'lblTopUnits
        '
        Me.lblTopUnits.AutoSize = True
        Me.lblTopUnits.BackColor = System.Drawing.Color.Transparent
        Me.lblTopUnits.Text = "units"
        Me.lblTopUnits.Location = New System.Drawing.Point(248, 40)
        Me.lblTopUnits.Name = "lblTopUnits"
        Me.lblTopUnits.Size = New System.Drawing.Size(64, 24)
        Me.lblTopUnits.TabIndex = 5
        '
        'lblAngle
        '
        Me.lblAngle.BackColor = System.Drawing.Color.Transparent
        Me.lblAngle.Text = "Angle:"
        Me.lblAngle.Location = New System.Drawing.Point(16, 72)
        Me.lblAngle.Name = "lblAngle"
        Me.lblAngle.Size = New System.Drawing.Size(80, 24)
        Me.lblAngle.TabIndex = 6
        '
        'cmbAngle
        '
        Me.cmbAngle.Items.AddRange(New Object() {"0", "90", "180", "270"})
        Me.cmbAngle.Location = New System.Drawing.Point(104, 72)
        Me.cmbAngle.Name = "cmbAngle"
        Me.cmbAngle.Size = New System.Drawing.Size(136, 22)
        Me.cmbAngle.TabIndex = 7
        '
        'lblDataToEncode
        '
        Me.lblDataToEncode.BackColor = System.Drawing.Color.Transparent
        Me.lblDataToEncode.Text = "Text Value To Encode:"
        Me.lblDataToEncode.Location = New System.Drawing.Point(16, 104)
        Me.lblDataToEncode.Name = "lblDataToEncode"
        Me.lblDataToEncode.Size = New System.Drawing.Size(80, 32)
        Me.lblDataToEncode.TabIndex = 8
        '
        'txDataToEncode
        '
        Me.txDataToEncode.Location = New System.Drawing.Point(104, 104)
        Me.txDataToEncode.Name = "txDataToEncode"
        Me.txDataToEncode.Size = New System.Drawing.Size(200, 22)
        Me.txDataToEncode.TabIndex = 9
        '
        'tbSize
        '
        Me.tbSize.Controls.Add(Me.lblDMXDim)
        Me.tbSize.Controls.Add(Me.nbDMXDim)
        Me.tbSize.Controls.Add(Me.lblDMXDimUnits)
        Me.tbSize.Controls.Add(Me.lblDMTopMargin)
        Me.tbSize.Controls.Add(Me.nbDMTopMargin)
        Me.tbSize.Controls.Add(Me.lblDMTopMarginUnits)
        Me.tbSize.Controls.Add(Me.lblDMLeftMargin)
        Me.tbSize.Controls.Add(Me.nbDMLeftMargin)
        Me.tbSize.Controls.Add(Me.lblDMLeftMarginUnits)
        Me.tbSize.Location = New System.Drawing.Point(4, 44)
        Me.tbSize.Name = "tbSize"
        Me.tbSize.Size = New System.Drawing.Size(372, 261)
        Me.tbSize.TabIndex = 1
        Me.tbSize.Text = "Size"
        Me.tbSize.UseVisualStyleBackColor = True
        '
        'lblDMXDim
        '
        Me.lblDMXDim.BackColor = System.Drawing.Color.Transparent
        Me.lblDMXDim.Text = "X Dimension:"
        Me.lblDMXDim.Location = New System.Drawing.Point(16, 16)
        Me.lblDMXDim.Name = "lblDMXDim"
        Me.lblDMXDim.Size = New System.Drawing.Size(120, 24)
        Me.lblDMXDim.TabIndex = 0
        '
        'nbDMXDim
        '
        Me.nbDMXDim.positiveNumbersOnly = True
        Me.nbDMXDim.numberOfDecimalPlaces = 4
        Me.nbDMXDim.Location = New System.Drawing.Point(144, 16)
        Me.nbDMXDim.Name = "nbDMXDim"
        Me.nbDMXDim.Size = New System.Drawing.Size(96, 22)
        Me.nbDMXDim.TabIndex = 1
        '
        'lblDMXDimUnits
        '
        Me.lblDMXDimUnits.AutoSize = True
        Me.lblDMXDimUnits.BackColor = System.Drawing.Color.Transparent
        Me.lblDMXDimUnits.Text = "units"
        Me.lblDMXDimUnits.Location = New System.Drawing.Point(248, 16)
        Me.lblDMXDimUnits.Name = "lblDMXDimUnits"
        Me.lblDMXDimUnits.Size = New System.Drawing.Size(64, 24)
        Me.lblDMXDimUnits.TabIndex = 2
        '
        'lblDMTopMargin
        '
        Me.lblDMTopMargin.BackColor = System.Drawing.Color.Transparent
        Me.lblDMTopMargin.Text = "Top Margin:"
        Me.lblDMTopMargin.Location = New System.Drawing.Point(16, 48)
        Me.lblDMTopMargin.Name = "lblDMTopMargin"
        Me.lblDMTopMargin.Size = New System.Drawing.Size(120, 24)
        Me.lblDMTopMargin.TabIndex = 3
        '
        'nbDMTopMargin
        '
        Me.nbDMTopMargin.positiveNumbersOnly = True
        Me.nbDMTopMargin.numberOfDecimalPlaces = 4
        Me.nbDMTopMargin.Location = New System.Drawing.Point(144, 48)
        Me.nbDMTopMargin.Name = "nbDMTopMargin"
        Me.nbDMTopMargin.Size = New System.Drawing.Size(96, 22)
        Me.nbDMTopMargin.TabIndex = 4
        '
        'lblDMTopMarginUnits
        '
        Me.lblDMTopMarginUnits.AutoSize = True
        Me.lblDMTopMarginUnits.BackColor = System.Drawing.Color.Transparent
        Me.lblDMTopMarginUnits.Text = "units"
        Me.lblDMTopMarginUnits.Location = New System.Drawing.Point(248, 48)
        Me.lblDMTopMarginUnits.Name = "lblDMTopMarginUnits"
        Me.lblDMTopMarginUnits.Size = New System.Drawing.Size(64, 24)
        Me.lblDMTopMarginUnits.TabIndex = 5
        '
        'lblDMLeftMargin
        '
        Me.lblDMLeftMargin.BackColor = System.Drawing.Color.Transparent
        Me.lblDMLeftMargin.Text = "Left Margin:"
        Me.lblDMLeftMargin.Location = New System.Drawing.Point(16, 80)
        Me.lblDMLeftMargin.Name = "lblDMLeftMargin"
        Me.lblDMLeftMargin.Size = New System.Drawing.Size(120, 24)
        Me.lblDMLeftMargin.TabIndex = 6
        '
        'nbDMLeftMargin
        '
        Me.nbDMLeftMargin.positiveNumbersOnly = True
        Me.nbDMLeftMargin.numberOfDecimalPlaces = 4
        Me.nbDMLeftMargin.Location = New System.Drawing.Point(144, 80)
        Me.nbDMLeftMargin.Name = "nbDMLeftMargin"
        Me.nbDMLeftMargin.Size = New System.Drawing.Size(96, 22)
        Me.nbDMLeftMargin.TabIndex = 7
        '
        'lblDMLeftMarginUnits
        '
        Me.lblDMLeftMarginUnits.AutoSize = True
        Me.lblDMLeftMarginUnits.BackColor = System.Drawing.Color.Transparent
        Me.lblDMLeftMarginUnits.Text = "units"
        Me.lblDMLeftMarginUnits.Location = New System.Drawing.Point(248, 80)
        Me.lblDMLeftMarginUnits.Name = "lblDMLeftMarginUnits"
        Me.lblDMLeftMarginUnits.Size = New System.Drawing.Size(64, 24)
        Me.lblDMLeftMarginUnits.TabIndex = 8
        '
        'tpDataMatrix
        '
        Me.tpDataMatrix.Controls.Add(Me.lblDMEncodingMode)
        Me.tpDataMatrix.Controls.Add(Me.cmboDMEncodingMode)
        Me.tpDataMatrix.Controls.Add(Me.lblDMPreferredFormat)
        Me.tpDataMatrix.Controls.Add(Me.cmboDMPreferredFormat)
        Me.tpDataMatrix.Controls.Add(Me.lblDMApplyTilde)
        Me.tpDataMatrix.Controls.Add(Me.ckDMApplyTilde)
        Me.tpDataMatrix.Controls.Add(Me.lblDMResolution)
        Me.tpDataMatrix.Controls.Add(Me.cmboDMResolution)
        Me.tpDataMatrix.Controls.Add(Me.lblDMCustomDPI)
        Me.tpDataMatrix.Controls.Add(Me.nbDMCustomDPI)
        Me.tpDataMatrix.Location = New System.Drawing.Point(4, 44)
        Me.tpDataMatrix.Name = "tpDataMatrix"
        Me.tpDataMatrix.Size = New System.Drawing.Size(372, 261)
        Me.tpDataMatrix.TabIndex = 2
        Me.tpDataMatrix.Text = "Data Matrix"
        Me.tpDataMatrix.UseVisualStyleBackColor = True
        '
        'lblDMEncodingMode
        '
        Me.lblDMEncodingMode.BackColor = System.Drawing.Color.Transparent
        Me.lblDMEncodingMode.Text = "Encoding Mode:"
        Me.lblDMEncodingMode.Location = New System.Drawing.Point(16, 16)
        Me.lblDMEncodingMode.Name = "lblDMEncodingMode"
        Me.lblDMEncodingMode.Size = New System.Drawing.Size(120, 24)
        Me.lblDMEncodingMode.TabIndex = 0
        '
        'cmboDMEncodingMode
        '
        Me.cmboDMEncodingMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboDMEncodingMode.Items.AddRange(New Object() {"Auto", "Base256", "C40", "Text", "Ascii"})
        Me.cmboDMEncodingMode.Location = New System.Drawing.Point(144, 16)
        Me.cmboDMEncodingMode.Name = "cmboDMEncodingMode"
        Me.cmboDMEncodingMode.Size = New System.Drawing.Size(160, 22)
        Me.cmboDMEncodingMode.TabIndex = 1
        '
        'lblDMPreferredFormat
        '
        Me.lblDMPreferredFormat.BackColor = System.Drawing.Color.Transparent
        Me.lblDMPreferredFormat.Text = "Preferred Format:"
        Me.lblDMPreferredFormat.Location = New System.Drawing.Point(16, 48)
        Me.lblDMPreferredFormat.Name = "lblDMPreferredFormat"
        Me.lblDMPreferredFormat.Size = New System.Drawing.Size(120, 24)
        Me.lblDMPreferredFormat.TabIndex = 2
        '
        'cmboDMPreferredFormat
        '
        Me.cmboDMPreferredFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboDMPreferredFormat.Items.AddRange(New Object() {"Auto", "10x10", "12x12", "14x14", "16x16", "18x18", "20x20", "22x22", "24x24", "26x26", "32x32", "36x36", "40x40", "44x44", "48x48", "52x52", "64x64", "72x72", "80x80", "88x88", "96x96", "104x104", "120x120", "132x132", "144x144", "8x18", "8x32", "12x26", "12x36", "16x36", "16x48"})
        Me.cmboDMPreferredFormat.Location = New System.Drawing.Point(144, 48)
        Me.cmboDMPreferredFormat.Name = "cmboDMPreferredFormat"
        Me.cmboDMPreferredFormat.Size = New System.Drawing.Size(160, 22)
        Me.cmboDMPreferredFormat.TabIndex = 3
        '
        'lblDMApplyTilde
        '
        Me.lblDMApplyTilde.BackColor = System.Drawing.Color.Transparent
        Me.lblDMApplyTilde.Text = "Apply Tilde:"
        Me.lblDMApplyTilde.Location = New System.Drawing.Point(16, 80)
        Me.lblDMApplyTilde.Name = "lblDMApplyTilde"
        Me.lblDMApplyTilde.Size = New System.Drawing.Size(120, 24)
        Me.lblDMApplyTilde.TabIndex = 4
        '
        'ckDMApplyTilde
        '
        Me.ckDMApplyTilde.Location = New System.Drawing.Point(144, 80)
        Me.ckDMApplyTilde.Name = "ckDMApplyTilde"
        Me.ckDMApplyTilde.Size = New System.Drawing.Size(24, 24)
        Me.ckDMApplyTilde.TabIndex = 5
        '
        'lblDMResolution
        '
        Me.lblDMResolution.BackColor = System.Drawing.Color.Transparent
        Me.lblDMResolution.Text = "Resolution:"
        Me.lblDMResolution.Location = New System.Drawing.Point(16, 112)
        Me.lblDMResolution.Name = "lblDMResolution"
        Me.lblDMResolution.Size = New System.Drawing.Size(120, 24)
        Me.lblDMResolution.TabIndex = 6
        '
        'cmboDMResolution
        '
        Me.cmboDMResolution.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboDMResolution.Items.AddRange(New Object() {"Printer", "Screen", "Custom"})
        Me.cmboDMResolution.Location = New System.Drawing.Point(144, 112)
        Me.cmboDMResolution.Name = "cmboDMResolution"
        Me.cmboDMResolution.Size = New System.Drawing.Size(160, 22)
        Me.cmboDMResolution.TabIndex = 7
        '
        'lblDMCustomDPI
        '
        Me.lblDMCustomDPI.BackColor = System.Drawing.Color.Transparent
        Me.lblDMCustomDPI.Text = "Custom DPI:"
        Me.lblDMCustomDPI.Location = New System.Drawing.Point(16, 144)
        Me.lblDMCustomDPI.Name = "lblDMCustomDPI"
        Me.lblDMCustomDPI.Size = New System.Drawing.Size(120, 24)
        Me.lblDMCustomDPI.TabIndex = 8
        '
        'nbDMCustomDPI
        '
        Me.nbDMCustomDPI.positiveNumbersOnly = True
        Me.nbDMCustomDPI.numberOfDecimalPlaces = 2
        Me.nbDMCustomDPI.Location = New System.Drawing.Point(144, 144)
        Me.nbDMCustomDPI.Name = "nbDMCustomDPI"
        Me.nbDMCustomDPI.Size = New System.Drawing.Size(96, 22)
        Me.nbDMCustomDPI.TabIndex = 9
        '
        'tpColor
        '
        Me.tpColor.Controls.Add(Me.butBarCodeColor)
        Me.tpColor.Controls.Add(Me.butBackgroundColor)
        Me.tpColor.Controls.Add(Me.ckTransparent)
        Me.tpColor.Controls.Add(Me.PictureBox1)
        Me.tpColor.Location = New System.Drawing.Point(4, 44)
        Me.tpColor.Name = "tpColor"
        Me.tpColor.Size = New System.Drawing.Size(372, 261)
        Me.tpColor.TabIndex = 3
        Me.tpColor.Text = "Color"
        Me.tpColor.UseVisualStyleBackColor = True
        '
        'butBarCodeColor
        '
        Me.butBarCodeColor.Text = "Barcode Color..."
        Me.butBarCodeColor.Location = New System.Drawing.Point(16, 16)
        Me.butBarCodeColor.Name = "butBarCodeColor"
        Me.butBarCodeColor.Size = New System.Drawing.Size(140, 24)
        Me.butBarCodeColor.TabIndex = 0
        '
        'butBackgroundColor
        '
        Me.butBackgroundColor.Text = "Background Color..."
        Me.butBackgroundColor.Location = New System.Drawing.Point(16, 48)
        Me.butBackgroundColor.Name = "butBackgroundColor"
        Me.butBackgroundColor.Size = New System.Drawing.Size(140, 24)
        Me.butBackgroundColor.TabIndex = 1
        '
        'ckTransparent
        '
        Me.ckTransparent.Text = "Transparent Background"
        Me.ckTransparent.Location = New System.Drawing.Point(16, 80)
        Me.ckTransparent.Name = "ckTransparent"
        Me.ckTransparent.Size = New System.Drawing.Size(150, 24)
        Me.ckTransparent.TabIndex = 2
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(176, 16)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(128, 128)
        Me.PictureBox1.TabIndex = 3
        '
        'tpBottomCaption
        '
        Me.tpBottomCaption.Controls.Add(Me.lblBottomCaption)
        Me.tpBottomCaption.Controls.Add(Me.txtBottomCaption)
        Me.tpBottomCaption.Controls.Add(Me.lblBottomCaptionAlign)
        Me.tpBottomCaption.Controls.Add(Me.cboBottomAlignment)
        Me.tpBottomCaption.Controls.Add(Me.lblBotCaptColor)
        Me.tpBottomCaption.Controls.Add(Me.lblBottomCaptionColor)
        Me.tpBottomCaption.Controls.Add(Me.cmdSetBottomColor)
        Me.tpBottomCaption.Controls.Add(Me.lblBottCaptSpace)
        Me.tpBottomCaption.Controls.Add(Me.nbBottomSpace)
        Me.tpBottomCaption.Controls.Add(Me.lblBottomCaptionSpaceUnit)
        Me.tpBottomCaption.Controls.Add(Me.lblBottomCaptFont)
        Me.tpBottomCaption.Controls.Add(Me.cmdCaptionFontBottom)
        Me.tpBottomCaption.Location = New System.Drawing.Point(4, 44)
        Me.tpBottomCaption.Name = "tpBottomCaption"
        Me.tpBottomCaption.Size = New System.Drawing.Size(372, 261)
        Me.tpBottomCaption.TabIndex = 4
        Me.tpBottomCaption.Text = "Bottom Caption"
        Me.tpBottomCaption.UseVisualStyleBackColor = True
        '
        'lblBottomCaption
        '
        Me.lblBottomCaption.BackColor = System.Drawing.Color.Transparent
        Me.lblBottomCaption.Text = "Caption:"
        Me.lblBottomCaption.Location = New System.Drawing.Point(16, 16)
        Me.lblBottomCaption.Name = "lblBottomCaption"
        Me.lblBottomCaption.Size = New System.Drawing.Size(80, 24)
        Me.lblBottomCaption.TabIndex = 0
        '
        'txtBottomCaption
        '
        Me.txtBottomCaption.Location = New System.Drawing.Point(104, 16)
        Me.txtBottomCaption.Name = "txtBottomCaption"
        Me.txtBottomCaption.Size = New System.Drawing.Size(200, 22)
        Me.txtBottomCaption.TabIndex = 1
        '
        'lblBottomCaptionAlign
        '
        Me.lblBottomCaptionAlign.BackColor = System.Drawing.Color.Transparent
        Me.lblBottomCaptionAlign.Text = "Alignment:"
        Me.lblBottomCaptionAlign.Location = New System.Drawing.Point(16, 48)
        Me.lblBottomCaptionAlign.Name = "lblBottomCaptionAlign"
        Me.lblBottomCaptionAlign.Size = New System.Drawing.Size(80, 24)
        Me.lblBottomCaptionAlign.TabIndex = 2
        '
        'cboBottomAlignment
        '
        Me.cboBottomAlignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBottomAlignment.Items.AddRange(New Object() {"Left", "Center", "Right"})
        Me.cboBottomAlignment.Location = New System.Drawing.Point(104, 48)
        Me.cboBottomAlignment.Name = "cboBottomAlignment"
        Me.cboBottomAlignment.Size = New System.Drawing.Size(120, 22)
        Me.cboBottomAlignment.TabIndex = 3
        '
        'lblBotCaptColor
        '
        Me.lblBotCaptColor.BackColor = System.Drawing.Color.Transparent
        Me.lblBotCaptColor.Text = "Color:"
        Me.lblBotCaptColor.Location = New System.Drawing.Point(16, 80)
        Me.lblBotCaptColor.Name = "lblBotCaptColor"
        Me.lblBotCaptColor.Size = New System.Drawing.Size(80, 24)
        Me.lblBotCaptColor.TabIndex = 4
        '
        'lblBottomCaptionColor
        '
        Me.lblBottomCaptionColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBottomCaptionColor.Location = New System.Drawing.Point(104, 80)
        Me.lblBottomCaptionColor.Name = "lblBottomCaptionColor"
        Me.lblBottomCaptionColor.Size = New System.Drawing.Size(40, 22)
        Me.lblBottomCaptionColor.TabIndex = 5
        '
        'cmdSetBottomColor
        '
        Me.cmdSetBottomColor.Text = "Color..."
        Me.cmdSetBottomColor.Location = New System.Drawing.Point(152, 80)
        Me.cmdSetBottomColor.Name = "cmdSetBottomColor"
        Me.cmdSetBottomColor.Size = New System.Drawing.Size(80, 24)
        Me.cmdSetBottomColor.TabIndex = 6
        '
        'lblBottCaptSpace
        '
        Me.lblBottCaptSpace.BackColor = System.Drawing.Color.Transparent
        Me.lblBottCaptSpace.Text = "Space:"
        Me.lblBottCaptSpace.Location = New System.Drawing.Point(16, 112)
        Me.lblBottCaptSpace.Name = "lblBottCaptSpace"
        Me.lblBottCaptSpace.Size = New System.Drawing.Size(80, 24)
        Me.lblBottCaptSpace.TabIndex = 7
        '
        'nbBottomSpace
        '
        Me.nbBottomSpace.positiveNumbersOnly = True
        Me.nbBottomSpace.numberOfDecimalPlaces = 4
        Me.nbBottomSpace.Location = New System.Drawing.Point(104, 112)
        Me.nbBottomSpace.Name = "nbBottomSpace"
        Me.nbBottomSpace.Size = New System.Drawing.Size(96, 22)
        Me.nbBottomSpace.TabIndex = 8
        '
        'lblBottomCaptionSpaceUnit
        '
        Me.lblBottomCaptionSpaceUnit.BackColor = System.Drawing.Color.Transparent
        Me.lblBottomCaptionSpaceUnit.Text = "units"
        Me.lblBottomCaptionSpaceUnit.Location = New System.Drawing.Point(208, 112)
        Me.lblBottomCaptionSpaceUnit.Name = "lblBottomCaptionSpaceUnit"
        Me.lblBottomCaptionSpaceUnit.Size = New System.Drawing.Size(64, 24)
        Me.lblBottomCaptionSpaceUnit.TabIndex = 9
        '
        'lblBottomCaptFont
        '
        Me.lblBottomCaptFont.BackColor = System.Drawing.Color.Transparent
        Me.lblBottomCaptFont.Text = "Font:"
        Me.lblBottomCaptFont.Location = New System.Drawing.Point(16, 144)
        Me.lblBottomCaptFont.Name = "lblBottomCaptFont"
        Me.lblBottomCaptFont.Size = New System.Drawing.Size(80, 24)
        Me.lblBottomCaptFont.TabIndex = 10
        '
        'cmdCaptionFontBottom
        '
        Me.cmdCaptionFontBottom.Text = "Font..."
        Me.cmdCaptionFontBottom.Location = New System.Drawing.Point(104, 144)
        Me.cmdCaptionFontBottom.Name = "cmdCaptionFontBottom"
        Me.cmdCaptionFontBottom.Size = New System.Drawing.Size(80, 24)
        Me.cmdCaptionFontBottom.TabIndex = 11
        '
        'tpTopCaption
        '
        Me.tpTopCaption.Controls.Add(Me.lblTopCaption)
        Me.tpTopCaption.Controls.Add(Me.txtUpperCaption)
        Me.tpTopCaption.Controls.Add(Me.lblUpperCaptAlign)
        Me.tpTopCaption.Controls.Add(Me.cboUpperAlignment)
        Me.tpTopCaption.Controls.Add(Me.lblUpperCaptColor)
        Me.tpTopCaption.Controls.Add(Me.lblUpperCaptionColor)
        Me.tpTopCaption.Controls.Add(Me.cmdSetUpperColor)
        Me.tpTopCaption.Controls.Add(Me.lblUpperCaptSpace)
        Me.tpTopCaption.Controls.Add(Me.nbUpperSpace)
        Me.tpTopCaption.Controls.Add(Me.lblTopCaptionSpaceUnit)
        Me.tpTopCaption.Controls.Add(Me.lblUpperCaptionFont)
        Me.tpTopCaption.Controls.Add(Me.cmdUpperCaptionFont)
        Me.tpTopCaption.Location = New System.Drawing.Point(4, 44)
        Me.tpTopCaption.Name = "tpTopCaption"
        Me.tpTopCaption.Size = New System.Drawing.Size(372, 261)
        Me.tpTopCaption.TabIndex = 5
        Me.tpTopCaption.Text = "Top Caption"
        Me.tpTopCaption.UseVisualStyleBackColor = True
        '
        'lblTopCaption
        '
        Me.lblTopCaption.BackColor = System.Drawing.Color.Transparent
        Me.lblTopCaption.Text = "Caption:"
        Me.lblTopCaption.Location = New System.Drawing.Point(16, 16)
        Me.lblTopCaption.Name = "lblTopCaption"
        Me.lblTopCaption.Size = New System.Drawing.Size(80, 24)
        Me.lblTopCaption.TabIndex = 0
        '
        'txtUpperCaption
        '
        Me.txtUpperCaption.Location = New System.Drawing.Point(104, 16)
        Me.txtUpperCaption.Name = "txtUpperCaption"
        Me.txtUpperCaption.Size = New System.Drawing.Size(200, 22)
        Me.txtUpperCaption.TabIndex = 1
        '
        'lblUpperCaptAlign
        '
        Me.lblUpperCaptAlign.BackColor = System.Drawing.Color.Transparent
        Me.lblUpperCaptAlign.Text = "Alignment:"
        Me.lblUpperCaptAlign.Location = New System.Drawing.Point(16, 48)
        Me.lblUpperCaptAlign.Name = "lblUpperCaptAlign"
        Me.lblUpperCaptAlign.Size = New System.Drawing.Size(80, 24)
        Me.lblUpperCaptAlign.TabIndex = 2
        '
        'cboUpperAlignment
        '
        Me.cboUpperAlignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUpperAlignment.Items.AddRange(New Object() {"Left", "Center", "Right"})
        Me.cboUpperAlignment.Location = New System.Drawing.Point(104, 48)
        Me.cboUpperAlignment.Name = "cboUpperAlignment"
        Me.cboUpperAlignment.Size = New System.Drawing.Size(120, 22)
        Me.cboUpperAlignment.TabIndex = 3
        '
        'lblUpperCaptColor
        '
        Me.lblUpperCaptColor.BackColor = System.Drawing.Color.Transparent
        Me.lblUpperCaptColor.Text = "Color:"
        Me.lblUpperCaptColor.Location = New System.Drawing.Point(16, 80)
        Me.lblUpperCaptColor.Name = "lblUpperCaptColor"
        Me.lblUpperCaptColor.Size = New System.Drawing.Size(80, 24)
        Me.lblUpperCaptColor.TabIndex = 4
        '
        'lblUpperCaptionColor
        '
        Me.lblUpperCaptionColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUpperCaptionColor.Location = New System.Drawing.Point(104, 80)
        Me.lblUpperCaptionColor.Name = "lblUpperCaptionColor"
        Me.lblUpperCaptionColor.Size = New System.Drawing.Size(40, 22)
        Me.lblUpperCaptionColor.TabIndex = 5
        '
        'cmdSetUpperColor
        '
        Me.cmdSetUpperColor.Text = "Color..."
        Me.cmdSetUpperColor.Location = New System.Drawing.Point(152, 80)
        Me.cmdSetUpperColor.Name = "cmdSetUpperColor"
        Me.cmdSetUpperColor.Size = New System.Drawing.Size(80, 24)
        Me.cmdSetUpperColor.TabIndex = 6
        '
        'lblUpperCaptSpace
        '
        Me.lblUpperCaptSpace.BackColor = System.Drawing.Color.Transparent
        Me.lblUpperCaptSpace.Text = "Space:"
        Me.lblUpperCaptSpace.Location = New System.Drawing.Point(16, 112)
        Me.lblUpperCaptSpace.Name = "lblUpperCaptSpace"
        Me.lblUpperCaptSpace.Size = New System.Drawing.Size(80, 24)
        Me.lblUpperCaptSpace.TabIndex = 7
        '
        'nbUpperSpace
        '
        Me.nbUpperSpace.positiveNumbersOnly = True
        Me.nbUpperSpace.numberOfDecimalPlaces = 4
        Me.nbUpperSpace.Location = New System.Drawing.Point(104, 112)
        Me.nbUpperSpace.Name = "nbUpperSpace"
        Me.nbUpperSpace.Size = New System.Drawing.Size(96, 22)
        Me.nbUpperSpace.TabIndex = 8
        '
        'lblTopCaptionSpaceUnit
        '
        Me.lblTopCaptionSpaceUnit.BackColor = System.Drawing.Color.Transparent
        Me.lblTopCaptionSpaceUnit.Text = "units"
        Me.lblTopCaptionSpaceUnit.Location = New System.Drawing.Point(208, 112)
        Me.lblTopCaptionSpaceUnit.Name = "lblTopCaptionSpaceUnit"
        Me.lblTopCaptionSpaceUnit.Size = New System.Drawing.Size(64, 24)
        Me.lblTopCaptionSpaceUnit.TabIndex = 9
        '
        'lblUpperCaptionFont
        '
        Me.lblUpperCaptionFont.BackColor = System.Drawing.Color.Transparent
        Me.lblUpperCaptionFont.Text = "Font:"
        Me.lblUpperCaptionFont.Location = New System.Drawing.Point(16, 144)
        Me.lblUpperCaptionFont.Name = "lblUpperCaptionFont"
        Me.lblUpperCaptionFont.Size = New System.Drawing.Size(80, 24)
        Me.lblUpperCaptionFont.TabIndex = 10
        '
        'cmdUpperCaptionFont
        '
        Me.cmdUpperCaptionFont.Text = "Font..."
        Me.cmdUpperCaptionFont.Location = New System.Drawing.Point(104, 144)
        Me.cmdUpperCaptionFont.Name = "cmdUpperCaptionFont"
        Me.cmdUpperCaptionFont.Size = New System.Drawing.Size(80, 24)
        Me.cmdUpperCaptionFont.TabIndex = 11
        '
        'butOK
        '
        Me.butOK.Location = New System.Drawing.Point(158, 330)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(75, 23)
        Me.butOK.TabIndex = 1
        Me.butOK.Text = "OK"
        '
        'butCancel
        '
        Me.butCancel.Location = New System.Drawing.Point(238, 330)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(75, 23)
        Me.butCancel.TabIndex = 2
        Me.butCancel.Text = "Cancel"
        '
        'butApply
        '
        Me.butApply.Location = New System.Drawing.Point(318, 330)
        Me.butApply.Name = "butApply"
        Me.butApply.Size = New System.Drawing.Size(75, 23)
        Me.butApply.TabIndex = 3
        Me.butApply.Text = "Apply"
        '
        'frmBarcodeProperties
        '
        Me.ClientSize = New System.Drawing.Size(406, 366)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butApply)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBarcodeProperties"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Data Matrix Barcode Properties"
        AddHandler Me.butBackgroundColor.Click, AddressOf butBackgroundColor_Click
        AddHandler Me.butBarCodeColor.Click, AddressOf butBarCodeColor_Click
        AddHandler Me.cmdSetUpperColor.Click, AddressOf cmdSetUpperColor_Click
        AddHandler Me.cmdUpperCaptionFont.Click, AddressOf cmdCaptionFont_Click
        AddHandler Me.cmdSetBottomColor.Click, AddressOf cmdSetLowerColor_Click
        AddHandler Me.cmdCaptionFontBottom.Click, AddressOf cmdCaptionFontBottom_Click
        AddHandler Me.butApply.Click, AddressOf butApply_Click
        AddHandler Me.butOK.Click, AddressOf butOK_Click
        AddHandler Me.butCancel.Click, AddressOf butCancel_Click
        AddHandler Me.lblDMApplyTilde.Click, AddressOf lblDMApplyTilde_Click
        Me.tpPositionAndValue.ResumeLayout(False)
        Me.tbSize.ResumeLayout(False)
        Me.tpDataMatrix.ResumeLayout(False)
        Me.tpColor.ResumeLayout(False)
        Me.tpBottomCaption.ResumeLayout(False)
        Me.tpTopCaption.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
