Namespace Windows.Forms.AztecBarcode.PropertyPage
Partial Class frmBarcodeProperties
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Dispose destructor added by user
    ''' </summary>
    ''' <param name="disposing"></param>
    ''' <remarks></remarks>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If

        mBarcode = Nothing

        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.toolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.colorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.fontDialog1 = New System.Windows.Forms.FontDialog()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tpPositionAndValue = New System.Windows.Forms.TabPage()
        Me.tbSize = New System.Windows.Forms.TabPage()
        Me.tpAZTEC = New System.Windows.Forms.TabPage()
        Me.tpColor = New System.Windows.Forms.TabPage()
        Me.tpBottomCaption = New System.Windows.Forms.TabPage()
        Me.tpTopCaption = New System.Windows.Forms.TabPage()
        Me.lblLeft = New System.Windows.Forms.Label()
        Me.nbLeft = New MidaDex.NumberBox()
        Me.lblLeftUnits = New System.Windows.Forms.Label()
        Me.lblTop = New System.Windows.Forms.Label()
        Me.nbTop = New MidaDex.NumberBox()
        Me.lblTopUnits = New System.Windows.Forms.Label()
        Me.lblAngle = New System.Windows.Forms.Label()
        Me.cmbAngle = New System.Windows.Forms.ComboBox()
        Me.lblDataToEncode = New System.Windows.Forms.Label()
        Me.txDataToEncode = New System.Windows.Forms.TextBox()
        Me.lblAztecXDim = New System.Windows.Forms.Label()
        Me.nbAztecXDim = New MidaDex.NumberBox()
        Me.lblAztecXDimUnits = New System.Windows.Forms.Label()
        Me.lblAztecTopMargin = New System.Windows.Forms.Label()
        Me.nbAztecTopMargin = New MidaDex.NumberBox()
        Me.lblAztecTopMarginUnits = New System.Windows.Forms.Label()
        Me.lblAztecLeftMargin = New System.Windows.Forms.Label()
        Me.nbAztecLeftMargin = New MidaDex.NumberBox()
        Me.lblAztecLeftMarginUnits = New System.Windows.Forms.Label()
        Me.lblAztecEncodingMode = New System.Windows.Forms.Label()
        Me.cmboAztecEncodingMode = New System.Windows.Forms.ComboBox()
        Me.lblAztecErrorCorrectionLevel = New System.Windows.Forms.Label()
        Me.cmboAztecErrorCorrectionLevel = New System.Windows.Forms.ComboBox()
        Me.lblAztecNumberOfSymbols = New System.Windows.Forms.Label()
        Me.nudAztecNumberOfSymbols = New System.Windows.Forms.NumericUpDown()
        Me.lblAztecMessageAppend = New System.Windows.Forms.Label()
        Me.txAztecMessageAppend = New System.Windows.Forms.TextBox()
        Me.lblAztecApplyTilde = New System.Windows.Forms.Label()
        Me.ckAztecApplyTilde = New System.Windows.Forms.CheckBox()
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
        Me.nbBottomSpace = New MidaDex.NumberBox()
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
        Me.nbUpperSpace = New MidaDex.NumberBox()
        Me.lblTopCaptionSpaceUnit = New System.Windows.Forms.Label()
        Me.lblUpperCaptionFont = New System.Windows.Forms.Label()
        Me.cmdUpperCaptionFont = New System.Windows.Forms.Button()
        Me.butOK = New System.Windows.Forms.Button()
        Me.butCancel = New System.Windows.Forms.Button()
        Me.butApply = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.tpPositionAndValue.SuspendLayout()
        Me.tbSize.SuspendLayout()
        Me.tpAZTEC.SuspendLayout()
        Me.tpColor.SuspendLayout()
        Me.tpBottomCaption.SuspendLayout()
        Me.tpTopCaption.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAztecNumberOfSymbols, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tpPositionAndValue)
        Me.TabControl1.Controls.Add(Me.tbSize)
        Me.TabControl1.Controls.Add(Me.tpAZTEC)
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
        Me.tbSize.Controls.Add(Me.lblAztecXDim)
        Me.tbSize.Controls.Add(Me.nbAztecXDim)
        Me.tbSize.Controls.Add(Me.lblAztecXDimUnits)
        Me.tbSize.Controls.Add(Me.lblAztecTopMargin)
        Me.tbSize.Controls.Add(Me.nbAztecTopMargin)
        Me.tbSize.Controls.Add(Me.lblAztecTopMarginUnits)
        Me.tbSize.Controls.Add(Me.lblAztecLeftMargin)
        Me.tbSize.Controls.Add(Me.nbAztecLeftMargin)
        Me.tbSize.Controls.Add(Me.lblAztecLeftMarginUnits)
        Me.tbSize.Location = New System.Drawing.Point(4, 44)
        Me.tbSize.Name = "tbSize"
        Me.tbSize.Size = New System.Drawing.Size(372, 261)
        Me.tbSize.TabIndex = 1
        Me.tbSize.Text = "Size"
        Me.tbSize.UseVisualStyleBackColor = True
        '
        'lblAztecXDim
        '
        Me.lblAztecXDim.BackColor = System.Drawing.Color.Transparent
        Me.lblAztecXDim.Text = "X Dimension:"
        Me.lblAztecXDim.Location = New System.Drawing.Point(16, 16)
        Me.lblAztecXDim.Name = "lblAztecXDim"
        Me.lblAztecXDim.Size = New System.Drawing.Size(120, 24)
        Me.lblAztecXDim.TabIndex = 0
        '
        'nbAztecXDim
        '
        Me.nbAztecXDim.positiveNumbersOnly = True
        Me.nbAztecXDim.numberOfDecimalPlaces = 4
        Me.nbAztecXDim.Location = New System.Drawing.Point(144, 16)
        Me.nbAztecXDim.Name = "nbAztecXDim"
        Me.nbAztecXDim.Size = New System.Drawing.Size(96, 22)
        Me.nbAztecXDim.TabIndex = 1
        '
        'lblAztecXDimUnits
        '
        Me.lblAztecXDimUnits.AutoSize = True
        Me.lblAztecXDimUnits.BackColor = System.Drawing.Color.Transparent
        Me.lblAztecXDimUnits.Text = "units"
        Me.lblAztecXDimUnits.Location = New System.Drawing.Point(248, 16)
        Me.lblAztecXDimUnits.Name = "lblAztecXDimUnits"
        Me.lblAztecXDimUnits.Size = New System.Drawing.Size(64, 24)
        Me.lblAztecXDimUnits.TabIndex = 2
        '
        'lblAztecTopMargin
        '
        Me.lblAztecTopMargin.BackColor = System.Drawing.Color.Transparent
        Me.lblAztecTopMargin.Text = "Top Margin:"
        Me.lblAztecTopMargin.Location = New System.Drawing.Point(16, 48)
        Me.lblAztecTopMargin.Name = "lblAztecTopMargin"
        Me.lblAztecTopMargin.Size = New System.Drawing.Size(120, 24)
        Me.lblAztecTopMargin.TabIndex = 3
        '
        'nbAztecTopMargin
        '
        Me.nbAztecTopMargin.positiveNumbersOnly = True
        Me.nbAztecTopMargin.numberOfDecimalPlaces = 4
        Me.nbAztecTopMargin.Location = New System.Drawing.Point(144, 48)
        Me.nbAztecTopMargin.Name = "nbAztecTopMargin"
        Me.nbAztecTopMargin.Size = New System.Drawing.Size(96, 22)
        Me.nbAztecTopMargin.TabIndex = 4
        '
        'lblAztecTopMarginUnits
        '
        Me.lblAztecTopMarginUnits.AutoSize = True
        Me.lblAztecTopMarginUnits.BackColor = System.Drawing.Color.Transparent
        Me.lblAztecTopMarginUnits.Text = "units"
        Me.lblAztecTopMarginUnits.Location = New System.Drawing.Point(248, 48)
        Me.lblAztecTopMarginUnits.Name = "lblAztecTopMarginUnits"
        Me.lblAztecTopMarginUnits.Size = New System.Drawing.Size(64, 24)
        Me.lblAztecTopMarginUnits.TabIndex = 5
        '
        'lblAztecLeftMargin
        '
        Me.lblAztecLeftMargin.BackColor = System.Drawing.Color.Transparent
        Me.lblAztecLeftMargin.Text = "Left Margin:"
        Me.lblAztecLeftMargin.Location = New System.Drawing.Point(16, 80)
        Me.lblAztecLeftMargin.Name = "lblAztecLeftMargin"
        Me.lblAztecLeftMargin.Size = New System.Drawing.Size(120, 24)
        Me.lblAztecLeftMargin.TabIndex = 6
        '
        'nbAztecLeftMargin
        '
        Me.nbAztecLeftMargin.positiveNumbersOnly = True
        Me.nbAztecLeftMargin.numberOfDecimalPlaces = 4
        Me.nbAztecLeftMargin.Location = New System.Drawing.Point(144, 80)
        Me.nbAztecLeftMargin.Name = "nbAztecLeftMargin"
        Me.nbAztecLeftMargin.Size = New System.Drawing.Size(96, 22)
        Me.nbAztecLeftMargin.TabIndex = 7
        '
        'lblAztecLeftMarginUnits
        '
        Me.lblAztecLeftMarginUnits.AutoSize = True
        Me.lblAztecLeftMarginUnits.BackColor = System.Drawing.Color.Transparent
        Me.lblAztecLeftMarginUnits.Text = "units"
        Me.lblAztecLeftMarginUnits.Location = New System.Drawing.Point(248, 80)
        Me.lblAztecLeftMarginUnits.Name = "lblAztecLeftMarginUnits"
        Me.lblAztecLeftMarginUnits.Size = New System.Drawing.Size(64, 24)
        Me.lblAztecLeftMarginUnits.TabIndex = 8
        '
        'tpAZTEC
        '
        Me.tpAZTEC.Controls.Add(Me.lblAztecEncodingMode)
        Me.tpAZTEC.Controls.Add(Me.cmboAztecEncodingMode)
        Me.tpAZTEC.Controls.Add(Me.lblAztecErrorCorrectionLevel)
        Me.tpAZTEC.Controls.Add(Me.cmboAztecErrorCorrectionLevel)
        Me.tpAZTEC.Controls.Add(Me.lblAztecNumberOfSymbols)
        Me.tpAZTEC.Controls.Add(Me.nudAztecNumberOfSymbols)
        Me.tpAZTEC.Controls.Add(Me.lblAztecMessageAppend)
        Me.tpAZTEC.Controls.Add(Me.txAztecMessageAppend)
        Me.tpAZTEC.Controls.Add(Me.lblAztecApplyTilde)
        Me.tpAZTEC.Controls.Add(Me.ckAztecApplyTilde)
        Me.tpAZTEC.Location = New System.Drawing.Point(4, 44)
        Me.tpAZTEC.Name = "tpAZTEC"
        Me.tpAZTEC.Size = New System.Drawing.Size(372, 261)
        Me.tpAZTEC.TabIndex = 2
        Me.tpAZTEC.Text = "Aztec"
        Me.tpAZTEC.UseVisualStyleBackColor = True
        '
        'lblAztecEncodingMode
        '
        Me.lblAztecEncodingMode.BackColor = System.Drawing.Color.Transparent
        Me.lblAztecEncodingMode.Text = "Encoding Mode:"
        Me.lblAztecEncodingMode.Location = New System.Drawing.Point(16, 16)
        Me.lblAztecEncodingMode.Name = "lblAztecEncodingMode"
        Me.lblAztecEncodingMode.Size = New System.Drawing.Size(120, 24)
        Me.lblAztecEncodingMode.TabIndex = 0
        '
        'cmboAztecEncodingMode
        '
        Me.cmboAztecEncodingMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboAztecEncodingMode.Items.AddRange(New Object() {"Auto", "Byte", "Text", "Numeric"})
        Me.cmboAztecEncodingMode.Location = New System.Drawing.Point(144, 16)
        Me.cmboAztecEncodingMode.Name = "cmboAztecEncodingMode"
        Me.cmboAztecEncodingMode.Size = New System.Drawing.Size(160, 22)
        Me.cmboAztecEncodingMode.TabIndex = 1
        '
        'lblAztecErrorCorrectionLevel
        '
        Me.lblAztecErrorCorrectionLevel.BackColor = System.Drawing.Color.Transparent
        Me.lblAztecErrorCorrectionLevel.Text = "Error Correction %:"
        Me.lblAztecErrorCorrectionLevel.Location = New System.Drawing.Point(16, 48)
        Me.lblAztecErrorCorrectionLevel.Name = "lblAztecErrorCorrectionLevel"
        Me.lblAztecErrorCorrectionLevel.Size = New System.Drawing.Size(120, 24)
        Me.lblAztecErrorCorrectionLevel.TabIndex = 2
        '
        'cmboAztecErrorCorrectionLevel
        '
        Me.cmboAztecErrorCorrectionLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboAztecErrorCorrectionLevel.Items.AddRange(New Object() {"Default", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40", "41", "42", "43", "44", "45", "46", "47", "48", "49", "50", "51", "52", "53", "54", "55", "56", "57", "58", "59", "60", "61", "62", "63", "64", "65", "66", "67", "68", "69", "70", "71", "72", "73", "74", "75", "76", "77", "78", "79", "80", "81", "82", "83", "84", "85", "86", "87", "88", "89", "90", "91", "92", "93", "94", "95", "96", "97", "98", "99"})
        Me.cmboAztecErrorCorrectionLevel.Location = New System.Drawing.Point(144, 48)
        Me.cmboAztecErrorCorrectionLevel.Name = "cmboAztecErrorCorrectionLevel"
        Me.cmboAztecErrorCorrectionLevel.Size = New System.Drawing.Size(160, 22)
        Me.cmboAztecErrorCorrectionLevel.TabIndex = 3
        '
        'lblAztecNumberOfSymbols
        '
        Me.lblAztecNumberOfSymbols.BackColor = System.Drawing.Color.Transparent
        Me.lblAztecNumberOfSymbols.Text = "Number Of Symbols:"
        Me.lblAztecNumberOfSymbols.Location = New System.Drawing.Point(16, 80)
        Me.lblAztecNumberOfSymbols.Name = "lblAztecNumberOfSymbols"
        Me.lblAztecNumberOfSymbols.Size = New System.Drawing.Size(120, 24)
        Me.lblAztecNumberOfSymbols.TabIndex = 4
        '
        'nudAztecNumberOfSymbols
        '
        Me.nudAztecNumberOfSymbols.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudAztecNumberOfSymbols.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nudAztecNumberOfSymbols.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudAztecNumberOfSymbols.Location = New System.Drawing.Point(144, 80)
        Me.nudAztecNumberOfSymbols.Name = "nudAztecNumberOfSymbols"
        Me.nudAztecNumberOfSymbols.Size = New System.Drawing.Size(64, 22)
        Me.nudAztecNumberOfSymbols.TabIndex = 5
        '
        'lblAztecMessageAppend
        '
        Me.lblAztecMessageAppend.BackColor = System.Drawing.Color.Transparent
        Me.lblAztecMessageAppend.Text = "Message Append:"
        Me.lblAztecMessageAppend.Location = New System.Drawing.Point(16, 112)
        Me.lblAztecMessageAppend.Name = "lblAztecMessageAppend"
        Me.lblAztecMessageAppend.Size = New System.Drawing.Size(120, 24)
        Me.lblAztecMessageAppend.TabIndex = 6
        '
        'txAztecMessageAppend
        '
        Me.txAztecMessageAppend.Location = New System.Drawing.Point(144, 112)
        Me.txAztecMessageAppend.Name = "txAztecMessageAppend"
        Me.txAztecMessageAppend.Size = New System.Drawing.Size(160, 22)
        Me.txAztecMessageAppend.TabIndex = 7
        '
        'lblAztecApplyTilde
        '
        Me.lblAztecApplyTilde.BackColor = System.Drawing.Color.Transparent
        Me.lblAztecApplyTilde.Text = "Apply Tilde:"
        Me.lblAztecApplyTilde.Location = New System.Drawing.Point(16, 144)
        Me.lblAztecApplyTilde.Name = "lblAztecApplyTilde"
        Me.lblAztecApplyTilde.Size = New System.Drawing.Size(120, 24)
        Me.lblAztecApplyTilde.TabIndex = 8
        '
        'ckAztecApplyTilde
        '
        Me.ckAztecApplyTilde.Location = New System.Drawing.Point(144, 144)
        Me.ckAztecApplyTilde.Name = "ckAztecApplyTilde"
        Me.ckAztecApplyTilde.Size = New System.Drawing.Size(24, 24)
        Me.ckAztecApplyTilde.TabIndex = 9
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
        Me.Text = "Aztec Barcode Properties"
        AddHandler Me.cmbAngle.SelectedIndexChanged, AddressOf cmbAngle_SelectedIndexChanged
        AddHandler Me.butBackgroundColor.Click, AddressOf butBackgroundColor_Click
        AddHandler Me.butBarCodeColor.Click, AddressOf butBarCodeColor_Click
        AddHandler Me.cmdSetUpperColor.Click, AddressOf cmdSetUpperColor_Click
        AddHandler Me.cmdUpperCaptionFont.Click, AddressOf cmdCaptionFont_Click
        AddHandler Me.cmdSetBottomColor.Click, AddressOf cmdSetLowerColor_Click
        AddHandler Me.cmdCaptionFontBottom.Click, AddressOf cmdCaptionFontBottom_Click
        AddHandler Me.butApply.Click, AddressOf butApply_Click
        AddHandler Me.butOK.Click, AddressOf butOK_Click
        AddHandler Me.butCancel.Click, AddressOf butCancel_Click
        AddHandler Me.lblAztecApplyTilde.Click, AddressOf lblAztecApplyTilde_Click
        AddHandler Me.nbLeft.Load, AddressOf nbLeft_Load
        AddHandler Me.Load, AddressOf frmBarcodeProperties_Load
        Me.tpPositionAndValue.ResumeLayout(False)
        Me.tbSize.ResumeLayout(False)
        Me.tpAZTEC.ResumeLayout(False)
        Me.tpColor.ResumeLayout(False)
        Me.tpBottomCaption.ResumeLayout(False)
        Me.tpTopCaption.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudAztecNumberOfSymbols, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Protected TabControl1 As System.Windows.Forms.TabControl
    Friend tpPositionAndValue As System.Windows.Forms.TabPage
    Private txDataToEncode As System.Windows.Forms.TextBox
    Private lblDataToEncode As System.Windows.Forms.Label
    Private tpColor As System.Windows.Forms.TabPage
    Private colorDialog1 As System.Windows.Forms.ColorDialog
    Public toolTip1 As System.Windows.Forms.ToolTip
    Protected nbTop As NumberBox
    Protected nbLeft As NumberBox
    Protected lblTopUnits As System.Windows.Forms.Label
    Protected lblLeftUnits As System.Windows.Forms.Label
    Protected lblAngle As System.Windows.Forms.Label
    Protected lblTop As System.Windows.Forms.Label
    Protected lblLeft As System.Windows.Forms.Label
    Protected butApply As System.Windows.Forms.Button
    Protected butCancel As System.Windows.Forms.Button
    Protected butOK As System.Windows.Forms.Button
    Friend ckTransparent As System.Windows.Forms.CheckBox
    Friend butBackgroundColor As System.Windows.Forms.Button
    Friend butBarCodeColor As System.Windows.Forms.Button
    Friend PictureBox1 As System.Windows.Forms.PictureBox
    Private tpBottomCaption As System.Windows.Forms.TabPage
    Protected cmbAngle As System.Windows.Forms.ComboBox
    Friend lblUpperCaptionColor As System.Windows.Forms.Label
    Friend txtUpperCaption As System.Windows.Forms.TextBox
    Friend cmdSetUpperColor As System.Windows.Forms.Button
    Friend cboUpperAlignment As System.Windows.Forms.ComboBox
    Private fontDialog1 As System.Windows.Forms.FontDialog
    Private tpTopCaption As System.Windows.Forms.TabPage
    Private txtBottomCaption As System.Windows.Forms.TextBox
    Friend cmdCaptionFontBottom As System.Windows.Forms.Button
    Friend cmdUpperCaptionFont As System.Windows.Forms.Button
    Friend lblUpperCaptionFont As System.Windows.Forms.Label
    Private lblBottomCaptionColor As System.Windows.Forms.Label
    Private cmdSetBottomColor As System.Windows.Forms.Button
    Private cboBottomAlignment As System.Windows.Forms.ComboBox
    Friend lblTopCaptionSpaceUnit As System.Windows.Forms.Label
    Friend lblBottomCaptionSpaceUnit As System.Windows.Forms.Label
    Friend lblBottomCaptFont As System.Windows.Forms.Label
    Private lblBottCaptSpace As System.Windows.Forms.Label
    Private lblBotCaptColor As System.Windows.Forms.Label
    Private lblBottomCaptionAlign As System.Windows.Forms.Label
    Private lblBottomCaption As System.Windows.Forms.Label
    Friend lblUpperCaptSpace As System.Windows.Forms.Label
    Friend lblUpperCaptColor As System.Windows.Forms.Label
    Friend lblUpperCaptAlign As System.Windows.Forms.Label
    Friend lblTopCaption As System.Windows.Forms.Label
    Protected nbUpperSpace As NumberBox
    Protected nbBottomSpace As NumberBox
    Private tpAZTEC As System.Windows.Forms.TabPage
    Friend nudAztecNumberOfSymbols As System.Windows.Forms.NumericUpDown
    Friend ckAztecApplyTilde As System.Windows.Forms.CheckBox
    Friend lblAztecNumberOfSymbols As System.Windows.Forms.Label
    Friend lblAztecMessageAppend As System.Windows.Forms.Label
    Friend lblAztecApplyTilde As System.Windows.Forms.Label
    Private txAztecMessageAppend As System.Windows.Forms.TextBox
    Friend lblAztecErrorCorrectionLevel As System.Windows.Forms.Label
    Private cmboAztecErrorCorrectionLevel As System.Windows.Forms.ComboBox
    Private tbSize As System.Windows.Forms.TabPage
    Friend nbAztecXDim As MidaDex.NumberBox
    Friend nbAztecTopMargin As MidaDex.NumberBox
    Friend nbAztecLeftMargin As MidaDex.NumberBox
    Friend lblAztecXDimUnits As System.Windows.Forms.Label
    Friend lblAztecXDim As System.Windows.Forms.Label
    Friend lblAztecLeftMarginUnits As System.Windows.Forms.Label
    Friend lblAztecTopMarginUnits As System.Windows.Forms.Label
    Friend lblAztecLeftMargin As System.Windows.Forms.Label
    Friend lblAztecTopMargin As System.Windows.Forms.Label
    Private cmboAztecEncodingMode As System.Windows.Forms.ComboBox
    Friend lblAztecEncodingMode As System.Windows.Forms.Label

End Class
End Namespace
