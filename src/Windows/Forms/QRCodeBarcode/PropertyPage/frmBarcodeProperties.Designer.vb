Namespace Windows.Forms.QRCodeBarcode.PropertyPage
    Partial Class frmBarcodeProperties
        Inherits System.Windows.Forms.Form

        'Required by the Windows Form Designer
        Private components As System.ComponentModel.IContainer

        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
            mBarcode = Nothing
            MyBase.Dispose(disposing)
        End Sub

        Friend TabControl1 As System.Windows.Forms.TabControl
        Friend tpPositionAndValue As System.Windows.Forms.TabPage
        Friend tpQRCode As System.Windows.Forms.TabPage
        Friend tbSize As System.Windows.Forms.TabPage
        Friend tpColor As System.Windows.Forms.TabPage
        Friend tpTopCaption As System.Windows.Forms.TabPage
        Friend tpBottomCaption As System.Windows.Forms.TabPage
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
        Friend lblEncodingMode As System.Windows.Forms.Label
        Friend cmboEncodingMode As System.Windows.Forms.ComboBox
        Friend lblErrorCorrection As System.Windows.Forms.Label
        Friend cmboErrorCorrection As System.Windows.Forms.ComboBox
        Friend lblVersion As System.Windows.Forms.Label
        Friend cmboVersion As System.Windows.Forms.ComboBox
        Friend ckBestMask As System.Windows.Forms.CheckBox
        Friend ckApplyTilde As System.Windows.Forms.CheckBox
        Friend lblXDim As System.Windows.Forms.Label
        Friend nbXDim As NumberBox
        Friend lblXDimUnits As System.Windows.Forms.Label
        Friend lblTopMargin As System.Windows.Forms.Label
        Friend nbTopMargin As NumberBox
        Friend lblTopMarginUnits As System.Windows.Forms.Label
        Friend lblLeftMargin As System.Windows.Forms.Label
        Friend nbLeftMargin As NumberBox
        Friend lblLeftMarginUnits As System.Windows.Forms.Label
        Friend WithEvents butBarCodeColor As System.Windows.Forms.Button
        Friend WithEvents butBackgroundColor As System.Windows.Forms.Button
        Friend ckTransparent As System.Windows.Forms.CheckBox
        Friend PictureBox1 As System.Windows.Forms.PictureBox
        Friend lblUpperCaptionText As System.Windows.Forms.Label
        Friend txtUpperCaption As System.Windows.Forms.TextBox
        Friend lblUpperCaptionAlign As System.Windows.Forms.Label
        Friend cboUpperAlignment As System.Windows.Forms.ComboBox
        Friend lblUpperCaptionColorText As System.Windows.Forms.Label
        Friend lblUpperCaptionColor As System.Windows.Forms.Label
        Friend WithEvents cmdSetUpperColor As System.Windows.Forms.Button
        Friend lblUpperCaptionSpace As System.Windows.Forms.Label
        Friend nbUpperSpace As NumberBox
        Friend lblTopCaptionSpaceUnit As System.Windows.Forms.Label
        Friend WithEvents cmdUpperCaptionFont As System.Windows.Forms.Button
        Friend lblBottomCaptionText As System.Windows.Forms.Label
        Friend txtBottomCaption As System.Windows.Forms.TextBox
        Friend lblBottomCaptionAlign As System.Windows.Forms.Label
        Friend cboBottomAlignment As System.Windows.Forms.ComboBox
        Friend lblBottomCaptionColorText As System.Windows.Forms.Label
        Friend lblBottomCaptionColor As System.Windows.Forms.Label
        Friend WithEvents cmdSetBottomColor As System.Windows.Forms.Button
        Friend lblBottomCaptionSpace As System.Windows.Forms.Label
        Friend nbBottomSpace As NumberBox
        Friend lblBottomCaptionSpaceUnit As System.Windows.Forms.Label
        Friend WithEvents cmdCaptionFontBottom As System.Windows.Forms.Button
        Friend WithEvents butOK As System.Windows.Forms.Button
        Friend WithEvents butCancel As System.Windows.Forms.Button
        Friend WithEvents butApply As System.Windows.Forms.Button
        Friend colorDialog1 As System.Windows.Forms.ColorDialog
        Friend fontDialog1 As System.Windows.Forms.FontDialog
        Friend toolTip1 As System.Windows.Forms.ToolTip

        <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container()
            Me.TabControl1 = New System.Windows.Forms.TabControl()
            Me.tpPositionAndValue = New System.Windows.Forms.TabPage()
            Me.tpQRCode = New System.Windows.Forms.TabPage()
            Me.tbSize = New System.Windows.Forms.TabPage()
            Me.tpColor = New System.Windows.Forms.TabPage()
            Me.tpTopCaption = New System.Windows.Forms.TabPage()
            Me.tpBottomCaption = New System.Windows.Forms.TabPage()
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
            Me.lblEncodingMode = New System.Windows.Forms.Label()
            Me.cmboEncodingMode = New System.Windows.Forms.ComboBox()
            Me.lblErrorCorrection = New System.Windows.Forms.Label()
            Me.cmboErrorCorrection = New System.Windows.Forms.ComboBox()
            Me.lblVersion = New System.Windows.Forms.Label()
            Me.cmboVersion = New System.Windows.Forms.ComboBox()
            Me.ckBestMask = New System.Windows.Forms.CheckBox()
            Me.ckApplyTilde = New System.Windows.Forms.CheckBox()
            Me.lblXDim = New System.Windows.Forms.Label()
            Me.nbXDim = New NumberBox()
            Me.lblXDimUnits = New System.Windows.Forms.Label()
            Me.lblTopMargin = New System.Windows.Forms.Label()
            Me.nbTopMargin = New NumberBox()
            Me.lblTopMarginUnits = New System.Windows.Forms.Label()
            Me.lblLeftMargin = New System.Windows.Forms.Label()
            Me.nbLeftMargin = New NumberBox()
            Me.lblLeftMarginUnits = New System.Windows.Forms.Label()
            Me.butBarCodeColor = New System.Windows.Forms.Button()
            Me.butBackgroundColor = New System.Windows.Forms.Button()
            Me.ckTransparent = New System.Windows.Forms.CheckBox()
            Me.PictureBox1 = New System.Windows.Forms.PictureBox()
            Me.lblUpperCaptionText = New System.Windows.Forms.Label()
            Me.txtUpperCaption = New System.Windows.Forms.TextBox()
            Me.lblUpperCaptionAlign = New System.Windows.Forms.Label()
            Me.cboUpperAlignment = New System.Windows.Forms.ComboBox()
            Me.lblUpperCaptionColorText = New System.Windows.Forms.Label()
            Me.lblUpperCaptionColor = New System.Windows.Forms.Label()
            Me.cmdSetUpperColor = New System.Windows.Forms.Button()
            Me.lblUpperCaptionSpace = New System.Windows.Forms.Label()
            Me.nbUpperSpace = New NumberBox()
            Me.lblTopCaptionSpaceUnit = New System.Windows.Forms.Label()
            Me.cmdUpperCaptionFont = New System.Windows.Forms.Button()
            Me.lblBottomCaptionText = New System.Windows.Forms.Label()
            Me.txtBottomCaption = New System.Windows.Forms.TextBox()
            Me.lblBottomCaptionAlign = New System.Windows.Forms.Label()
            Me.cboBottomAlignment = New System.Windows.Forms.ComboBox()
            Me.lblBottomCaptionColorText = New System.Windows.Forms.Label()
            Me.lblBottomCaptionColor = New System.Windows.Forms.Label()
            Me.cmdSetBottomColor = New System.Windows.Forms.Button()
            Me.lblBottomCaptionSpace = New System.Windows.Forms.Label()
            Me.nbBottomSpace = New NumberBox()
            Me.lblBottomCaptionSpaceUnit = New System.Windows.Forms.Label()
            Me.cmdCaptionFontBottom = New System.Windows.Forms.Button()
            Me.butOK = New System.Windows.Forms.Button()
            Me.butCancel = New System.Windows.Forms.Button()
            Me.butApply = New System.Windows.Forms.Button()
            Me.colorDialog1 = New System.Windows.Forms.ColorDialog()
            Me.fontDialog1 = New System.Windows.Forms.FontDialog()
            Me.toolTip1 = New System.Windows.Forms.ToolTip(Me.components)
            Me.TabControl1.SuspendLayout()
            Me.SuspendLayout()
            '
            'TabControl1
            '
            Me.TabControl1.Name = "TabControl1"
            Me.TabControl1.Location = New System.Drawing.Point(8, 8)
            Me.TabControl1.Size = New System.Drawing.Size(450, 318)
            Me.TabControl1.TabIndex = 0
            '
            'tpPositionAndValue
            '
            Me.tpPositionAndValue.Name = "tpPositionAndValue"
            Me.tpPositionAndValue.Text = "Position and Value"
            Me.tpPositionAndValue.TabIndex = 0
            Me.tpPositionAndValue.Size = New System.Drawing.Size(442, 292)
            Me.tpPositionAndValue.Location = New System.Drawing.Point(4, 22)
            Me.TabControl1.Controls.Add(Me.tpPositionAndValue)
            '
            'tpQRCode
            '
            Me.tpQRCode.Name = "tpQRCode"
            Me.tpQRCode.Text = "QR Code"
            Me.tpQRCode.TabIndex = 1
            Me.tpQRCode.Size = New System.Drawing.Size(442, 292)
            Me.tpQRCode.Location = New System.Drawing.Point(4, 22)
            Me.TabControl1.Controls.Add(Me.tpQRCode)
            '
            'tbSize
            '
            Me.tbSize.Name = "tbSize"
            Me.tbSize.Text = "Size"
            Me.tbSize.TabIndex = 2
            Me.tbSize.Size = New System.Drawing.Size(442, 292)
            Me.tbSize.Location = New System.Drawing.Point(4, 22)
            Me.TabControl1.Controls.Add(Me.tbSize)
            '
            'tpColor
            '
            Me.tpColor.Name = "tpColor"
            Me.tpColor.Text = "Color"
            Me.tpColor.TabIndex = 3
            Me.tpColor.Size = New System.Drawing.Size(442, 292)
            Me.tpColor.Location = New System.Drawing.Point(4, 22)
            Me.TabControl1.Controls.Add(Me.tpColor)
            '
            'tpTopCaption
            '
            Me.tpTopCaption.Name = "tpTopCaption"
            Me.tpTopCaption.Text = "Top Caption"
            Me.tpTopCaption.TabIndex = 4
            Me.tpTopCaption.Size = New System.Drawing.Size(442, 292)
            Me.tpTopCaption.Location = New System.Drawing.Point(4, 22)
            Me.TabControl1.Controls.Add(Me.tpTopCaption)
            '
            'tpBottomCaption
            '
            Me.tpBottomCaption.Name = "tpBottomCaption"
            Me.tpBottomCaption.Text = "Bottom Caption"
            Me.tpBottomCaption.TabIndex = 5
            Me.tpBottomCaption.Size = New System.Drawing.Size(442, 292)
            Me.tpBottomCaption.Location = New System.Drawing.Point(4, 22)
            Me.TabControl1.Controls.Add(Me.tpBottomCaption)
            '
            'lblLeft
            '
            Me.lblLeft.Name = "lblLeft"
            Me.lblLeft.Text = "Left:"
            Me.lblLeft.Location = New System.Drawing.Point(12, 15)
            Me.lblLeft.Size = New System.Drawing.Size(130, 16)
            Me.lblLeft.TabIndex = 0
            Me.lblLeft.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            Me.tpPositionAndValue.Controls.Add(Me.lblLeft)
            '
            'nbLeft
            '
            Me.nbLeft.Name = "nbLeft"
            Me.nbLeft.Location = New System.Drawing.Point(148, 12)
            Me.nbLeft.Size = New System.Drawing.Size(80, 21)
            Me.nbLeft.TabIndex = 1
            Me.tpPositionAndValue.Controls.Add(Me.nbLeft)
            '
            'lblLeftUnits
            '
            Me.lblLeftUnits.Name = "lblLeftUnits"
            Me.lblLeftUnits.Text = "cm"
            Me.lblLeftUnits.Location = New System.Drawing.Point(232, 15)
            Me.lblLeftUnits.Size = New System.Drawing.Size(40, 16)
            Me.lblLeftUnits.TabIndex = 2
            Me.tpPositionAndValue.Controls.Add(Me.lblLeftUnits)
            '
            'lblTop
            '
            Me.lblTop.Name = "lblTop"
            Me.lblTop.Text = "Top:"
            Me.lblTop.Location = New System.Drawing.Point(12, 43)
            Me.lblTop.Size = New System.Drawing.Size(130, 16)
            Me.lblTop.TabIndex = 3
            Me.lblTop.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            Me.tpPositionAndValue.Controls.Add(Me.lblTop)
            '
            'nbTop
            '
            Me.nbTop.Name = "nbTop"
            Me.nbTop.Location = New System.Drawing.Point(148, 40)
            Me.nbTop.Size = New System.Drawing.Size(80, 21)
            Me.nbTop.TabIndex = 4
            Me.tpPositionAndValue.Controls.Add(Me.nbTop)
            '
            'lblTopUnits
            '
            Me.lblTopUnits.Name = "lblTopUnits"
            Me.lblTopUnits.Text = "cm"
            Me.lblTopUnits.Location = New System.Drawing.Point(232, 43)
            Me.lblTopUnits.Size = New System.Drawing.Size(40, 16)
            Me.lblTopUnits.TabIndex = 5
            Me.tpPositionAndValue.Controls.Add(Me.lblTopUnits)
            '
            'lblAngle
            '
            Me.lblAngle.Name = "lblAngle"
            Me.lblAngle.Text = "Angle:"
            Me.lblAngle.Location = New System.Drawing.Point(12, 71)
            Me.lblAngle.Size = New System.Drawing.Size(130, 16)
            Me.lblAngle.TabIndex = 6
            Me.lblAngle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            Me.tpPositionAndValue.Controls.Add(Me.lblAngle)
            '
            'cmbAngle
            '
            Me.cmbAngle.Name = "cmbAngle"
            Me.cmbAngle.Location = New System.Drawing.Point(148, 68)
            Me.cmbAngle.Size = New System.Drawing.Size(80, 21)
            Me.cmbAngle.TabIndex = 7
            Me.cmbAngle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cmbAngle.Items.AddRange(New Object() {"0", "90", "180", "270"})
            Me.tpPositionAndValue.Controls.Add(Me.cmbAngle)
            '
            'lblDataToEncode
            '
            Me.lblDataToEncode.Name = "lblDataToEncode"
            Me.lblDataToEncode.Text = "Data to encode:"
            Me.lblDataToEncode.Location = New System.Drawing.Point(12, 100)
            Me.lblDataToEncode.Size = New System.Drawing.Size(130, 16)
            Me.lblDataToEncode.TabIndex = 8
            Me.tpPositionAndValue.Controls.Add(Me.lblDataToEncode)
            '
            'txDataToEncode
            '
            Me.txDataToEncode.Name = "txDataToEncode"
            Me.txDataToEncode.Location = New System.Drawing.Point(12, 120)
            Me.txDataToEncode.Size = New System.Drawing.Size(418, 150)
            Me.txDataToEncode.TabIndex = 9
            Me.txDataToEncode.Multiline = True
            Me.txDataToEncode.AcceptsReturn = True
            Me.txDataToEncode.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
            Me.tpPositionAndValue.Controls.Add(Me.txDataToEncode)
            '
            'lblEncodingMode
            '
            Me.lblEncodingMode.Name = "lblEncodingMode"
            Me.lblEncodingMode.Text = "Encoding mode:"
            Me.lblEncodingMode.Location = New System.Drawing.Point(12, 15)
            Me.lblEncodingMode.Size = New System.Drawing.Size(130, 16)
            Me.lblEncodingMode.TabIndex = 0
            Me.lblEncodingMode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            Me.tpQRCode.Controls.Add(Me.lblEncodingMode)
            '
            'cmboEncodingMode
            '
            Me.cmboEncodingMode.Name = "cmboEncodingMode"
            Me.cmboEncodingMode.Location = New System.Drawing.Point(148, 12)
            Me.cmboEncodingMode.Size = New System.Drawing.Size(140, 21)
            Me.cmboEncodingMode.TabIndex = 1
            Me.cmboEncodingMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cmboEncodingMode.Items.AddRange(New Object() {"Numeric", "Alphanumeric", "Byte"})
            Me.tpQRCode.Controls.Add(Me.cmboEncodingMode)
            '
            'lblErrorCorrection
            '
            Me.lblErrorCorrection.Name = "lblErrorCorrection"
            Me.lblErrorCorrection.Text = "Error correction:"
            Me.lblErrorCorrection.Location = New System.Drawing.Point(12, 43)
            Me.lblErrorCorrection.Size = New System.Drawing.Size(130, 16)
            Me.lblErrorCorrection.TabIndex = 2
            Me.lblErrorCorrection.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            Me.tpQRCode.Controls.Add(Me.lblErrorCorrection)
            '
            'cmboErrorCorrection
            '
            Me.cmboErrorCorrection.Name = "cmboErrorCorrection"
            Me.cmboErrorCorrection.Location = New System.Drawing.Point(148, 40)
            Me.cmboErrorCorrection.Size = New System.Drawing.Size(140, 21)
            Me.cmboErrorCorrection.TabIndex = 3
            Me.cmboErrorCorrection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cmboErrorCorrection.Items.AddRange(New Object() {"L", "M", "Q", "H"})
            Me.tpQRCode.Controls.Add(Me.cmboErrorCorrection)
            '
            'lblVersion
            '
            Me.lblVersion.Name = "lblVersion"
            Me.lblVersion.Text = "Version:"
            Me.lblVersion.Location = New System.Drawing.Point(12, 71)
            Me.lblVersion.Size = New System.Drawing.Size(130, 16)
            Me.lblVersion.TabIndex = 4
            Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            Me.tpQRCode.Controls.Add(Me.lblVersion)
            '
            'cmboVersion
            '
            Me.cmboVersion.Name = "cmboVersion"
            Me.cmboVersion.Location = New System.Drawing.Point(148, 68)
            Me.cmboVersion.Size = New System.Drawing.Size(140, 21)
            Me.cmboVersion.TabIndex = 5
            Me.cmboVersion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.tpQRCode.Controls.Add(Me.cmboVersion)
            '
            'ckBestMask
            '
            Me.ckBestMask.Name = "ckBestMask"
            Me.ckBestMask.Text = "Best mask pattern"
            Me.ckBestMask.Location = New System.Drawing.Point(148, 98)
            Me.ckBestMask.Size = New System.Drawing.Size(200, 20)
            Me.ckBestMask.TabIndex = 6
            Me.tpQRCode.Controls.Add(Me.ckBestMask)
            '
            'ckApplyTilde
            '
            Me.ckApplyTilde.Name = "ckApplyTilde"
            Me.ckApplyTilde.Text = "Apply tilde (~dNNN)"
            Me.ckApplyTilde.Location = New System.Drawing.Point(148, 124)
            Me.ckApplyTilde.Size = New System.Drawing.Size(200, 20)
            Me.ckApplyTilde.TabIndex = 7
            Me.tpQRCode.Controls.Add(Me.ckApplyTilde)
            '
            'lblXDim
            '
            Me.lblXDim.Name = "lblXDim"
            Me.lblXDim.Text = "X dimension:"
            Me.lblXDim.Location = New System.Drawing.Point(12, 15)
            Me.lblXDim.Size = New System.Drawing.Size(130, 16)
            Me.lblXDim.TabIndex = 0
            Me.lblXDim.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            Me.tbSize.Controls.Add(Me.lblXDim)
            '
            'nbXDim
            '
            Me.nbXDim.Name = "nbXDim"
            Me.nbXDim.Location = New System.Drawing.Point(148, 12)
            Me.nbXDim.Size = New System.Drawing.Size(80, 21)
            Me.nbXDim.TabIndex = 1
            Me.tbSize.Controls.Add(Me.nbXDim)
            '
            'lblXDimUnits
            '
            Me.lblXDimUnits.Name = "lblXDimUnits"
            Me.lblXDimUnits.Text = "cm"
            Me.lblXDimUnits.Location = New System.Drawing.Point(232, 15)
            Me.lblXDimUnits.Size = New System.Drawing.Size(40, 16)
            Me.lblXDimUnits.TabIndex = 2
            Me.tbSize.Controls.Add(Me.lblXDimUnits)
            '
            'lblTopMargin
            '
            Me.lblTopMargin.Name = "lblTopMargin"
            Me.lblTopMargin.Text = "Top margin:"
            Me.lblTopMargin.Location = New System.Drawing.Point(12, 43)
            Me.lblTopMargin.Size = New System.Drawing.Size(130, 16)
            Me.lblTopMargin.TabIndex = 3
            Me.lblTopMargin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            Me.tbSize.Controls.Add(Me.lblTopMargin)
            '
            'nbTopMargin
            '
            Me.nbTopMargin.Name = "nbTopMargin"
            Me.nbTopMargin.Location = New System.Drawing.Point(148, 40)
            Me.nbTopMargin.Size = New System.Drawing.Size(80, 21)
            Me.nbTopMargin.TabIndex = 4
            Me.tbSize.Controls.Add(Me.nbTopMargin)
            '
            'lblTopMarginUnits
            '
            Me.lblTopMarginUnits.Name = "lblTopMarginUnits"
            Me.lblTopMarginUnits.Text = "cm"
            Me.lblTopMarginUnits.Location = New System.Drawing.Point(232, 43)
            Me.lblTopMarginUnits.Size = New System.Drawing.Size(40, 16)
            Me.lblTopMarginUnits.TabIndex = 5
            Me.tbSize.Controls.Add(Me.lblTopMarginUnits)
            '
            'lblLeftMargin
            '
            Me.lblLeftMargin.Name = "lblLeftMargin"
            Me.lblLeftMargin.Text = "Left margin:"
            Me.lblLeftMargin.Location = New System.Drawing.Point(12, 71)
            Me.lblLeftMargin.Size = New System.Drawing.Size(130, 16)
            Me.lblLeftMargin.TabIndex = 6
            Me.lblLeftMargin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            Me.tbSize.Controls.Add(Me.lblLeftMargin)
            '
            'nbLeftMargin
            '
            Me.nbLeftMargin.Name = "nbLeftMargin"
            Me.nbLeftMargin.Location = New System.Drawing.Point(148, 68)
            Me.nbLeftMargin.Size = New System.Drawing.Size(80, 21)
            Me.nbLeftMargin.TabIndex = 7
            Me.tbSize.Controls.Add(Me.nbLeftMargin)
            '
            'lblLeftMarginUnits
            '
            Me.lblLeftMarginUnits.Name = "lblLeftMarginUnits"
            Me.lblLeftMarginUnits.Text = "cm"
            Me.lblLeftMarginUnits.Location = New System.Drawing.Point(232, 71)
            Me.lblLeftMarginUnits.Size = New System.Drawing.Size(40, 16)
            Me.lblLeftMarginUnits.TabIndex = 8
            Me.tbSize.Controls.Add(Me.lblLeftMarginUnits)
            '
            'butBarCodeColor
            '
            Me.butBarCodeColor.Name = "butBarCodeColor"
            Me.butBarCodeColor.Text = "Barcode Color..."
            Me.butBarCodeColor.Location = New System.Drawing.Point(12, 12)
            Me.butBarCodeColor.Size = New System.Drawing.Size(130, 24)
            Me.butBarCodeColor.TabIndex = 0
            Me.tpColor.Controls.Add(Me.butBarCodeColor)
            '
            'butBackgroundColor
            '
            Me.butBackgroundColor.Name = "butBackgroundColor"
            Me.butBackgroundColor.Text = "Background Color..."
            Me.butBackgroundColor.Location = New System.Drawing.Point(12, 42)
            Me.butBackgroundColor.Size = New System.Drawing.Size(130, 24)
            Me.butBackgroundColor.TabIndex = 1
            Me.tpColor.Controls.Add(Me.butBackgroundColor)
            '
            'ckTransparent
            '
            Me.ckTransparent.Name = "ckTransparent"
            Me.ckTransparent.Text = "Transparent"
            Me.ckTransparent.Location = New System.Drawing.Point(12, 72)
            Me.ckTransparent.Size = New System.Drawing.Size(130, 20)
            Me.ckTransparent.TabIndex = 2
            Me.tpColor.Controls.Add(Me.ckTransparent)
            '
            'PictureBox1
            '
            Me.PictureBox1.Name = "PictureBox1"
            Me.PictureBox1.Location = New System.Drawing.Point(156, 12)
            Me.PictureBox1.Size = New System.Drawing.Size(216, 216)
            Me.PictureBox1.TabIndex = 3
            Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.tpColor.Controls.Add(Me.PictureBox1)
            '
            'lblUpperCaptionText
            '
            Me.lblUpperCaptionText.Name = "lblUpperCaptionText"
            Me.lblUpperCaptionText.Text = "Caption:"
            Me.lblUpperCaptionText.Location = New System.Drawing.Point(12, 15)
            Me.lblUpperCaptionText.Size = New System.Drawing.Size(130, 16)
            Me.lblUpperCaptionText.TabIndex = 0
            Me.lblUpperCaptionText.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            Me.tpTopCaption.Controls.Add(Me.lblUpperCaptionText)
            '
            'txtUpperCaption
            '
            Me.txtUpperCaption.Name = "txtUpperCaption"
            Me.txtUpperCaption.Location = New System.Drawing.Point(148, 12)
            Me.txtUpperCaption.Size = New System.Drawing.Size(220, 21)
            Me.txtUpperCaption.TabIndex = 1
            Me.tpTopCaption.Controls.Add(Me.txtUpperCaption)
            '
            'lblUpperCaptionAlign
            '
            Me.lblUpperCaptionAlign.Name = "lblUpperCaptionAlign"
            Me.lblUpperCaptionAlign.Text = "Alignment:"
            Me.lblUpperCaptionAlign.Location = New System.Drawing.Point(12, 43)
            Me.lblUpperCaptionAlign.Size = New System.Drawing.Size(130, 16)
            Me.lblUpperCaptionAlign.TabIndex = 2
            Me.lblUpperCaptionAlign.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            Me.tpTopCaption.Controls.Add(Me.lblUpperCaptionAlign)
            '
            'cboUpperAlignment
            '
            Me.cboUpperAlignment.Name = "cboUpperAlignment"
            Me.cboUpperAlignment.Location = New System.Drawing.Point(148, 40)
            Me.cboUpperAlignment.Size = New System.Drawing.Size(100, 21)
            Me.cboUpperAlignment.TabIndex = 3
            Me.cboUpperAlignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cboUpperAlignment.Items.AddRange(New Object() {"Left", "Center", "Right"})
            Me.tpTopCaption.Controls.Add(Me.cboUpperAlignment)
            '
            'lblUpperCaptionColorText
            '
            Me.lblUpperCaptionColorText.Name = "lblUpperCaptionColorText"
            Me.lblUpperCaptionColorText.Text = "Color:"
            Me.lblUpperCaptionColorText.Location = New System.Drawing.Point(12, 71)
            Me.lblUpperCaptionColorText.Size = New System.Drawing.Size(130, 16)
            Me.lblUpperCaptionColorText.TabIndex = 4
            Me.lblUpperCaptionColorText.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            Me.tpTopCaption.Controls.Add(Me.lblUpperCaptionColorText)
            '
            'lblUpperCaptionColor
            '
            Me.lblUpperCaptionColor.Name = "lblUpperCaptionColor"
            Me.lblUpperCaptionColor.Location = New System.Drawing.Point(148, 68)
            Me.lblUpperCaptionColor.Size = New System.Drawing.Size(40, 21)
            Me.lblUpperCaptionColor.TabIndex = 5
            Me.lblUpperCaptionColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.tpTopCaption.Controls.Add(Me.lblUpperCaptionColor)
            '
            'cmdSetUpperColor
            '
            Me.cmdSetUpperColor.Name = "cmdSetUpperColor"
            Me.cmdSetUpperColor.Text = "Color..."
            Me.cmdSetUpperColor.Location = New System.Drawing.Point(196, 67)
            Me.cmdSetUpperColor.Size = New System.Drawing.Size(80, 24)
            Me.cmdSetUpperColor.TabIndex = 6
            Me.tpTopCaption.Controls.Add(Me.cmdSetUpperColor)
            '
            'lblUpperCaptionSpace
            '
            Me.lblUpperCaptionSpace.Name = "lblUpperCaptionSpace"
            Me.lblUpperCaptionSpace.Text = "Space:"
            Me.lblUpperCaptionSpace.Location = New System.Drawing.Point(12, 103)
            Me.lblUpperCaptionSpace.Size = New System.Drawing.Size(130, 16)
            Me.lblUpperCaptionSpace.TabIndex = 7
            Me.lblUpperCaptionSpace.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            Me.tpTopCaption.Controls.Add(Me.lblUpperCaptionSpace)
            '
            'nbUpperSpace
            '
            Me.nbUpperSpace.Name = "nbUpperSpace"
            Me.nbUpperSpace.Location = New System.Drawing.Point(148, 100)
            Me.nbUpperSpace.Size = New System.Drawing.Size(80, 21)
            Me.nbUpperSpace.TabIndex = 8
            Me.tpTopCaption.Controls.Add(Me.nbUpperSpace)
            '
            'lblTopCaptionSpaceUnit
            '
            Me.lblTopCaptionSpaceUnit.Name = "lblTopCaptionSpaceUnit"
            Me.lblTopCaptionSpaceUnit.Text = "cm"
            Me.lblTopCaptionSpaceUnit.Location = New System.Drawing.Point(232, 103)
            Me.lblTopCaptionSpaceUnit.Size = New System.Drawing.Size(40, 16)
            Me.lblTopCaptionSpaceUnit.TabIndex = 9
            Me.tpTopCaption.Controls.Add(Me.lblTopCaptionSpaceUnit)
            '
            'cmdUpperCaptionFont
            '
            Me.cmdUpperCaptionFont.Name = "cmdUpperCaptionFont"
            Me.cmdUpperCaptionFont.Text = "Font..."
            Me.cmdUpperCaptionFont.Location = New System.Drawing.Point(148, 130)
            Me.cmdUpperCaptionFont.Size = New System.Drawing.Size(80, 24)
            Me.cmdUpperCaptionFont.TabIndex = 10
            Me.tpTopCaption.Controls.Add(Me.cmdUpperCaptionFont)
            '
            'lblBottomCaptionText
            '
            Me.lblBottomCaptionText.Name = "lblBottomCaptionText"
            Me.lblBottomCaptionText.Text = "Caption:"
            Me.lblBottomCaptionText.Location = New System.Drawing.Point(12, 15)
            Me.lblBottomCaptionText.Size = New System.Drawing.Size(130, 16)
            Me.lblBottomCaptionText.TabIndex = 0
            Me.lblBottomCaptionText.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            Me.tpBottomCaption.Controls.Add(Me.lblBottomCaptionText)
            '
            'txtBottomCaption
            '
            Me.txtBottomCaption.Name = "txtBottomCaption"
            Me.txtBottomCaption.Location = New System.Drawing.Point(148, 12)
            Me.txtBottomCaption.Size = New System.Drawing.Size(220, 21)
            Me.txtBottomCaption.TabIndex = 1
            Me.tpBottomCaption.Controls.Add(Me.txtBottomCaption)
            '
            'lblBottomCaptionAlign
            '
            Me.lblBottomCaptionAlign.Name = "lblBottomCaptionAlign"
            Me.lblBottomCaptionAlign.Text = "Alignment:"
            Me.lblBottomCaptionAlign.Location = New System.Drawing.Point(12, 43)
            Me.lblBottomCaptionAlign.Size = New System.Drawing.Size(130, 16)
            Me.lblBottomCaptionAlign.TabIndex = 2
            Me.lblBottomCaptionAlign.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            Me.tpBottomCaption.Controls.Add(Me.lblBottomCaptionAlign)
            '
            'cboBottomAlignment
            '
            Me.cboBottomAlignment.Name = "cboBottomAlignment"
            Me.cboBottomAlignment.Location = New System.Drawing.Point(148, 40)
            Me.cboBottomAlignment.Size = New System.Drawing.Size(100, 21)
            Me.cboBottomAlignment.TabIndex = 3
            Me.cboBottomAlignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cboBottomAlignment.Items.AddRange(New Object() {"Left", "Center", "Right"})
            Me.tpBottomCaption.Controls.Add(Me.cboBottomAlignment)
            '
            'lblBottomCaptionColorText
            '
            Me.lblBottomCaptionColorText.Name = "lblBottomCaptionColorText"
            Me.lblBottomCaptionColorText.Text = "Color:"
            Me.lblBottomCaptionColorText.Location = New System.Drawing.Point(12, 71)
            Me.lblBottomCaptionColorText.Size = New System.Drawing.Size(130, 16)
            Me.lblBottomCaptionColorText.TabIndex = 4
            Me.lblBottomCaptionColorText.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            Me.tpBottomCaption.Controls.Add(Me.lblBottomCaptionColorText)
            '
            'lblBottomCaptionColor
            '
            Me.lblBottomCaptionColor.Name = "lblBottomCaptionColor"
            Me.lblBottomCaptionColor.Location = New System.Drawing.Point(148, 68)
            Me.lblBottomCaptionColor.Size = New System.Drawing.Size(40, 21)
            Me.lblBottomCaptionColor.TabIndex = 5
            Me.lblBottomCaptionColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.tpBottomCaption.Controls.Add(Me.lblBottomCaptionColor)
            '
            'cmdSetBottomColor
            '
            Me.cmdSetBottomColor.Name = "cmdSetBottomColor"
            Me.cmdSetBottomColor.Text = "Color..."
            Me.cmdSetBottomColor.Location = New System.Drawing.Point(196, 67)
            Me.cmdSetBottomColor.Size = New System.Drawing.Size(80, 24)
            Me.cmdSetBottomColor.TabIndex = 6
            Me.tpBottomCaption.Controls.Add(Me.cmdSetBottomColor)
            '
            'lblBottomCaptionSpace
            '
            Me.lblBottomCaptionSpace.Name = "lblBottomCaptionSpace"
            Me.lblBottomCaptionSpace.Text = "Space:"
            Me.lblBottomCaptionSpace.Location = New System.Drawing.Point(12, 103)
            Me.lblBottomCaptionSpace.Size = New System.Drawing.Size(130, 16)
            Me.lblBottomCaptionSpace.TabIndex = 7
            Me.lblBottomCaptionSpace.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            Me.tpBottomCaption.Controls.Add(Me.lblBottomCaptionSpace)
            '
            'nbBottomSpace
            '
            Me.nbBottomSpace.Name = "nbBottomSpace"
            Me.nbBottomSpace.Location = New System.Drawing.Point(148, 100)
            Me.nbBottomSpace.Size = New System.Drawing.Size(80, 21)
            Me.nbBottomSpace.TabIndex = 8
            Me.tpBottomCaption.Controls.Add(Me.nbBottomSpace)
            '
            'lblBottomCaptionSpaceUnit
            '
            Me.lblBottomCaptionSpaceUnit.Name = "lblBottomCaptionSpaceUnit"
            Me.lblBottomCaptionSpaceUnit.Text = "cm"
            Me.lblBottomCaptionSpaceUnit.Location = New System.Drawing.Point(232, 103)
            Me.lblBottomCaptionSpaceUnit.Size = New System.Drawing.Size(40, 16)
            Me.lblBottomCaptionSpaceUnit.TabIndex = 9
            Me.tpBottomCaption.Controls.Add(Me.lblBottomCaptionSpaceUnit)
            '
            'cmdCaptionFontBottom
            '
            Me.cmdCaptionFontBottom.Name = "cmdCaptionFontBottom"
            Me.cmdCaptionFontBottom.Text = "Font..."
            Me.cmdCaptionFontBottom.Location = New System.Drawing.Point(148, 130)
            Me.cmdCaptionFontBottom.Size = New System.Drawing.Size(80, 24)
            Me.cmdCaptionFontBottom.TabIndex = 10
            Me.tpBottomCaption.Controls.Add(Me.cmdCaptionFontBottom)
            '
            'butOK
            '
            Me.butOK.Name = "butOK"
            Me.butOK.Text = "OK"
            Me.butOK.Location = New System.Drawing.Point(222, 334)
            Me.butOK.Size = New System.Drawing.Size(75, 24)
            Me.butOK.TabIndex = 1
            '
            'butCancel
            '
            Me.butCancel.Name = "butCancel"
            Me.butCancel.Text = "Cancel"
            Me.butCancel.Location = New System.Drawing.Point(303, 334)
            Me.butCancel.Size = New System.Drawing.Size(75, 24)
            Me.butCancel.TabIndex = 2
            '
            'butApply
            '
            Me.butApply.Name = "butApply"
            Me.butApply.Text = "Apply"
            Me.butApply.Location = New System.Drawing.Point(383, 334)
            Me.butApply.Size = New System.Drawing.Size(75, 24)
            Me.butApply.TabIndex = 3
            '
            'frmBarcodeProperties
            '
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
            Me.ClientSize = New System.Drawing.Size(466, 366)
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
            Me.Text = "QR Code Properties"
            Me.TabControl1.ResumeLayout(False)
            Me.ResumeLayout(False)
        End Sub
    End Class
End Namespace
