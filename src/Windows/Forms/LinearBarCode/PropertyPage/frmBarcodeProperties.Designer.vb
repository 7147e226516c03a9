Namespace Windows.Forms.LinearBarCode.PropertyPage
Partial Class frmBarcodeProperties

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (Me.components Is Nothing) Then
                Me.components.Dispose()
            End If

        End If
        mBarcode = Nothing
        MyBase.Dispose(disposing)
    End Sub

    Protected TabControl1 As System.Windows.Forms.TabControl
    Friend tpPositionAndValue As System.Windows.Forms.TabPage
    Private txDataToEncode As System.Windows.Forms.TextBox
    Private lblDataToEncode As System.Windows.Forms.Label
    Private tpSize As System.Windows.Forms.TabPage
    Private tpEncoding As System.Windows.Forms.TabPage
    Private tpText As System.Windows.Forms.TabPage
    Private tpColor As System.Windows.Forms.TabPage
    Private components As System.ComponentModel.IContainer
    Private colorDialog1 As System.Windows.Forms.ColorDialog
    Public toolTip1 As System.Windows.Forms.ToolTip
    Protected nbTop As MidaDex.Windows.Forms.LinearBarCode.PropertyPage.NumberBox
    Protected nbLeft As MidaDex.Windows.Forms.LinearBarCode.PropertyPage.NumberBox
    Protected lblTopUnits As System.Windows.Forms.Label
    Protected lblLeftUnits As System.Windows.Forms.Label
    Protected lblAngle As System.Windows.Forms.Label
    Protected lblTop As System.Windows.Forms.Label
    Protected lblLeft As System.Windows.Forms.Label
    Protected butApply As System.Windows.Forms.Button
    Protected butCancel As System.Windows.Forms.Button
    Friend nbBarCodeLeftMargin As NumberBox
    Friend nbBarCodeTopMargin As NumberBox
    Friend nbXdimension As NumberBox
    Friend nbBarCodeHeight As NumberBox
    Private nbTextMargins As NumberBox
    Protected butOK As System.Windows.Forms.Button
    Friend lblBarCodeLeftMarginUnits As System.Windows.Forms.Label
    Friend lblBarCodeTopMarginUnits As System.Windows.Forms.Label
    Friend lblBarCodeLeftMargin As System.Windows.Forms.Label
    Friend lblBarCodeTopMargin As System.Windows.Forms.Label
    Friend nudNarrowtoWideRatio As System.Windows.Forms.NumericUpDown
    Friend lblBarCodeHeightUnits As System.Windows.Forms.Label
    Friend lblBarWidthUnits As System.Windows.Forms.Label
    Friend lblNarrowtoWide As System.Windows.Forms.Label
    Friend lblBarWidth As System.Windows.Forms.Label
    Friend lblBarCodeHeight As System.Windows.Forms.Label
    Friend ckUseCheckDigit As System.Windows.Forms.CheckBox
    Friend ckApplyCode128Tilde As System.Windows.Forms.CheckBox
    Friend lblCode128Set As System.Windows.Forms.Label
    Friend cmboCode128Set As System.Windows.Forms.ComboBox
    Friend lblUPCE As System.Windows.Forms.Label
    Friend lblBarCodeEndoding As System.Windows.Forms.Label
    Friend cmboUPCE As System.Windows.Forms.ComboBox
    Friend cmboEncoding As System.Windows.Forms.ComboBox
    Friend lblTextMarginUnits As System.Windows.Forms.Label
    Friend lblTextMargins As System.Windows.Forms.Label
    Friend lblFontName As System.Windows.Forms.Label
    Friend cmboFontNames As System.Windows.Forms.ComboBox
    Friend cmboFontSize As System.Windows.Forms.ComboBox
    Friend ckShowCheckDigit As System.Windows.Forms.CheckBox
    Friend rbTextNone As System.Windows.Forms.RadioButton
    Friend rbTextAbove As System.Windows.Forms.RadioButton
    Friend rbTextBelow As System.Windows.Forms.RadioButton
    Friend lblFontSize As System.Windows.Forms.Label
    Friend ckTransparent As System.Windows.Forms.CheckBox
    Friend butBackgroundColor As System.Windows.Forms.Button
    Friend butBarCodeColor As System.Windows.Forms.Button
    Friend butTextColor As System.Windows.Forms.Button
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
    Friend cmboBarCodeCharacterGrouping As System.Windows.Forms.ComboBox
    Friend cmboBearerBarsHorizontal As System.Windows.Forms.ComboBox
    Friend cmboBearerBarsVertical As System.Windows.Forms.ComboBox
    Friend lblShowCheckDigit As System.Windows.Forms.Label
    Friend lblTextBelow As System.Windows.Forms.Label
    Friend lblTextAbove As System.Windows.Forms.Label
    Friend lblTextNone As System.Windows.Forms.Label
    Friend lblApplyTilde As System.Windows.Forms.Label
    Friend lblUseCheckDigit As System.Windows.Forms.Label
    Friend lblBearerBarsVertical As System.Windows.Forms.Label
    Friend lblBearerBarsHorizontal As System.Windows.Forms.Label
    Friend lblBarCodeCharacterGrouping As System.Windows.Forms.Label


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBarcodeProperties))
        Me.toolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tpPositionAndValue = New System.Windows.Forms.TabPage()
        Me.txDataToEncode = New System.Windows.Forms.TextBox()
        Me.lblDataToEncode = New System.Windows.Forms.Label()
        Me.cmbAngle = New System.Windows.Forms.ComboBox()
        Me.nbTop = New MidaDex.Windows.Forms.LinearBarCode.PropertyPage.NumberBox()
        Me.nbLeft = New MidaDex.Windows.Forms.LinearBarCode.PropertyPage.NumberBox()
        Me.lblTopUnits = New System.Windows.Forms.Label()
        Me.lblLeftUnits = New System.Windows.Forms.Label()
        Me.lblAngle = New System.Windows.Forms.Label()
        Me.lblTop = New System.Windows.Forms.Label()
        Me.lblLeft = New System.Windows.Forms.Label()
        Me.tpSize = New System.Windows.Forms.TabPage()
        Me.nbBarCodeLeftMargin = New MidaDex.Windows.Forms.LinearBarCode.PropertyPage.NumberBox()
        Me.nbBarCodeTopMargin = New MidaDex.Windows.Forms.LinearBarCode.PropertyPage.NumberBox()
        Me.nbXdimension = New MidaDex.Windows.Forms.LinearBarCode.PropertyPage.NumberBox()
        Me.nbBarCodeHeight = New MidaDex.Windows.Forms.LinearBarCode.PropertyPage.NumberBox()
        Me.lblBarCodeLeftMarginUnits = New System.Windows.Forms.Label()
        Me.lblBarCodeTopMarginUnits = New System.Windows.Forms.Label()
        Me.lblBarCodeLeftMargin = New System.Windows.Forms.Label()
        Me.lblBarCodeTopMargin = New System.Windows.Forms.Label()
        Me.nudNarrowtoWideRatio = New System.Windows.Forms.NumericUpDown()
        Me.lblBarCodeHeightUnits = New System.Windows.Forms.Label()
        Me.lblBarWidthUnits = New System.Windows.Forms.Label()
        Me.lblNarrowtoWide = New System.Windows.Forms.Label()
        Me.lblBarWidth = New System.Windows.Forms.Label()
        Me.lblBarCodeHeight = New System.Windows.Forms.Label()
        Me.tpEncoding = New System.Windows.Forms.TabPage()
        Me.ckApplyCode128Tilde = New System.Windows.Forms.CheckBox()
        Me.ckUseCheckDigit = New System.Windows.Forms.CheckBox()
        Me.lblCode128Set = New System.Windows.Forms.Label()
        Me.cmboCode128Set = New System.Windows.Forms.ComboBox()
        Me.cmboUPCE = New System.Windows.Forms.ComboBox()
        Me.lblUPCE = New System.Windows.Forms.Label()
        Me.lblBarCodeEndoding = New System.Windows.Forms.Label()
        Me.cmboEncoding = New System.Windows.Forms.ComboBox()
        Me.tpText = New System.Windows.Forms.TabPage()
        Me.lblTextMarginUnits = New System.Windows.Forms.Label()
        Me.lblTextMargins = New System.Windows.Forms.Label()
        Me.lblFontName = New System.Windows.Forms.Label()
        Me.cmboFontNames = New System.Windows.Forms.ComboBox()
        Me.cmboFontSize = New System.Windows.Forms.ComboBox()
        Me.lblFontSize = New System.Windows.Forms.Label()
        Me.tpColor = New System.Windows.Forms.TabPage()
        Me.ckTransparent = New System.Windows.Forms.CheckBox()
        Me.butBackgroundColor = New System.Windows.Forms.Button()
        Me.butBarCodeColor = New System.Windows.Forms.Button()
        Me.butTextColor = New System.Windows.Forms.Button()
        Me.ckShowCheckDigit = New System.Windows.Forms.CheckBox()
        Me.lblApplyTilde = New System.Windows.Forms.Label()
        Me.lblUseCheckDigit = New System.Windows.Forms.Label()
        Me.lblNarrowtoWide = New System.Windows.Forms.Label()
        Me.lblShowCheckDigit = New System.Windows.Forms.Label()
        Me.rbTextBelow = New System.Windows.Forms.RadioButton()
        Me.rbTextAbove = New System.Windows.Forms.RadioButton()
        Me.rbTextNone = New System.Windows.Forms.RadioButton()
        Me.lblTextNone = New System.Windows.Forms.Label()
        Me.lblTextBelow = New System.Windows.Forms.Label()
        Me.lblTextAbove = New System.Windows.Forms.Label()
        Me.tpBottomCaption = New System.Windows.Forms.TabPage()
        Me.lblBottomCaptionSpaceUnit = New System.Windows.Forms.Label()
        Me.cmdCaptionFontBottom = New System.Windows.Forms.Button()
        Me.lblBottomCaptFont = New System.Windows.Forms.Label()
        Me.lblBottCaptSpace = New System.Windows.Forms.Label()
        Me.cboBottomAlignment = New System.Windows.Forms.ComboBox()
        Me.cmdSetBottomColor = New System.Windows.Forms.Button()
        Me.lblBotCaptColor = New System.Windows.Forms.Label()
        Me.lblBottomCaptionColor = New System.Windows.Forms.Label()
        Me.lblBottomCaptionAlign = New System.Windows.Forms.Label()
        Me.txtBottomCaption = New System.Windows.Forms.TextBox()
        Me.lblBottomCaption = New System.Windows.Forms.Label()
        Me.tpTopCaption = New System.Windows.Forms.TabPage()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblTopCaptionSpaceUnit = New System.Windows.Forms.Label()
        Me.cmdUpperCaptionFont = New System.Windows.Forms.Button()
        Me.lblUpperCaptSpace = New System.Windows.Forms.Label()
        Me.cboUpperAlignment = New System.Windows.Forms.ComboBox()
        Me.cmdSetUpperColor = New System.Windows.Forms.Button()
        Me.lblUpperCaptColor = New System.Windows.Forms.Label()
        Me.lblUpperCaptionColor = New System.Windows.Forms.Label()
        Me.lblUpperCaptionFont = New System.Windows.Forms.Label()
        Me.lblUpperCaptAlign = New System.Windows.Forms.Label()
        Me.txtUpperCaption = New System.Windows.Forms.TextBox()
        Me.lblTopCaption = New System.Windows.Forms.Label()
        Me.butApply = New System.Windows.Forms.Button()
        Me.butCancel = New System.Windows.Forms.Button()
        Me.nbTextMargins = New MidaDex.Windows.Forms.LinearBarCode.PropertyPage.NumberBox()
        Me.nbUpperSpace = New MidaDex.Windows.Forms.LinearBarCode.PropertyPage.NumberBox()
        Me.nbBottomSpace = New MidaDex.Windows.Forms.LinearBarCode.PropertyPage.NumberBox()
        Me.colorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.fontDialog1 = New System.Windows.Forms.FontDialog()
        Me.butOK = New System.Windows.Forms.Button()
        Me.cmboBarCodeCharacterGrouping = New System.Windows.Forms.ComboBox()
        Me.lblBarCodeCharacterGrouping = New System.Windows.Forms.Label()
        Me.cmboBearerBarsHorizontal = New System.Windows.Forms.ComboBox()
        Me.cmboBearerBarsVertical = New System.Windows.Forms.ComboBox()
        Me.lblBearerBarsHorizontal = New System.Windows.Forms.Label()
        Me.lblBearerBarsVertical = New System.Windows.Forms.Label()
        Me.TabControl1.SuspendLayout()
        Me.tpPositionAndValue.SuspendLayout()
        Me.tpSize.SuspendLayout()
        CType(Me.nudNarrowtoWideRatio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpEncoding.SuspendLayout()
        Me.tpText.SuspendLayout()
        Me.tpColor.SuspendLayout()
        Me.tpBottomCaption.SuspendLayout()
        Me.tpTopCaption.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.tpPositionAndValue)
        Me.TabControl1.Controls.Add(Me.tpSize)
        Me.TabControl1.Controls.Add(Me.tpEncoding)
        Me.TabControl1.Controls.Add(Me.tpText)
        Me.TabControl1.Controls.Add(Me.tpColor)
        Me.TabControl1.Controls.Add(Me.tpBottomCaption)
        Me.TabControl1.Controls.Add(Me.tpTopCaption)
        Me.TabControl1.Location = New System.Drawing.Point(13, 13)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(328, 309)
        Me.TabControl1.TabIndex = 0
        '
        'tpPositionAndValue
        '
        Me.tpPositionAndValue.Controls.Add(Me.txDataToEncode)
        Me.tpPositionAndValue.Controls.Add(Me.lblDataToEncode)
        Me.tpPositionAndValue.Controls.Add(Me.cmbAngle)
        Me.tpPositionAndValue.Controls.Add(Me.nbTop)
        Me.tpPositionAndValue.Controls.Add(Me.nbLeft)
        Me.tpPositionAndValue.Controls.Add(Me.lblTopUnits)
        Me.tpPositionAndValue.Controls.Add(Me.lblLeftUnits)
        Me.tpPositionAndValue.Controls.Add(Me.lblAngle)
        Me.tpPositionAndValue.Controls.Add(Me.lblTop)
        Me.tpPositionAndValue.Controls.Add(Me.lblLeft)
        Me.tpPositionAndValue.Location = New System.Drawing.Point(4, 25)
        Me.tpPositionAndValue.Name = "tpPositionAndValue"
        Me.tpPositionAndValue.Size = New System.Drawing.Size(320, 280)
        Me.tpPositionAndValue.TabIndex = 0
        Me.tpPositionAndValue.Text = "Position and Value"
        '
        'txDataToEncode
        '
        Me.txDataToEncode.Location = New System.Drawing.Point(104, 104)
        Me.txDataToEncode.Name = "txDataToEncode"
        Me.txDataToEncode.Size = New System.Drawing.Size(168, 22)
        Me.txDataToEncode.TabIndex = 7
        '
        'lblDataToEncode
        '
        Me.lblDataToEncode.BackColor = System.Drawing.Color.Transparent
        Me.lblDataToEncode.Location = New System.Drawing.Point(16, 104)
        Me.lblDataToEncode.Name = "lblDataToEncode"
        Me.lblDataToEncode.Size = New System.Drawing.Size(80, 32)
        Me.lblDataToEncode.TabIndex = 6
        Me.lblDataToEncode.Text = "Text Value To Encode:"
        '
        'cmbAngle
        '
        Me.cmbAngle.Items.AddRange(New Object() {"0", "90", "180", "270"})
        Me.cmbAngle.Location = New System.Drawing.Point(104, 72)
        Me.cmbAngle.Name = "cmbAngle"
        Me.cmbAngle.Size = New System.Drawing.Size(168, 22)
        Me.cmbAngle.TabIndex = 5
        '
        'nbTop
        '
        Me.nbTop.Location = New System.Drawing.Point(104, 40)
        Me.nbTop.Name = "nbTop"
        Me.nbTop.NumberBoxStyle = MidaDex.Windows.Forms.LinearBarCode.PropertyPage.NumberBoxStyles.Positive
        Me.nbTop.Size = New System.Drawing.Size(136, 28)
        Me.nbTop.TabIndex = 3
        Me.nbTop.Value = Nothing
        '
        'nbLeft
        '
        Me.nbLeft.Location = New System.Drawing.Point(104, 8)
        Me.nbLeft.Name = "nbLeft"
        Me.nbLeft.NumberBoxStyle = MidaDex.Windows.Forms.LinearBarCode.PropertyPage.NumberBoxStyles.Positive
        Me.nbLeft.Size = New System.Drawing.Size(136, 28)
        Me.nbLeft.TabIndex = 1
        Me.nbLeft.Value = Nothing
        '
        'lblTopUnits
        '
        Me.lblTopUnits.BackColor = System.Drawing.Color.Transparent
        Me.lblTopUnits.Location = New System.Drawing.Point(248, 40)
        Me.lblTopUnits.Name = "lblTopUnits"
        Me.lblTopUnits.Size = New System.Drawing.Size(64, 24)
        Me.lblTopUnits.TabIndex = 4
        Me.lblTopUnits.Text = "units"
        '
        'lblLeftUnits
        '
        Me.lblLeftUnits.BackColor = System.Drawing.Color.Transparent
        Me.lblLeftUnits.Location = New System.Drawing.Point(248, 8)
        Me.lblLeftUnits.Name = "lblLeftUnits"
        Me.lblLeftUnits.Size = New System.Drawing.Size(64, 24)
        Me.lblLeftUnits.TabIndex = 2
        Me.lblLeftUnits.Text = "units"
        '
        'lblAngle
        '
        Me.lblAngle.BackColor = System.Drawing.Color.Transparent
        Me.lblAngle.Location = New System.Drawing.Point(48, 72)
        Me.lblAngle.Name = "lblAngle"
        Me.lblAngle.Size = New System.Drawing.Size(48, 24)
        Me.lblAngle.TabIndex = 4
        Me.lblAngle.Text = "Angle:"
        '
        'lblTop
        '
        Me.lblTop.BackColor = System.Drawing.Color.Transparent
        Me.lblTop.Location = New System.Drawing.Point(64, 40)
        Me.lblTop.Name = "lblTop"
        Me.lblTop.Size = New System.Drawing.Size(32, 24)
        Me.lblTop.TabIndex = 2
        Me.lblTop.Text = "Top:"
        '
        'lblLeft
        '
        Me.lblLeft.BackColor = System.Drawing.Color.Transparent
        Me.lblLeft.Location = New System.Drawing.Point(64, 8)
        Me.lblLeft.Name = "lblLeft"
        Me.lblLeft.Size = New System.Drawing.Size(32, 24)
        Me.lblLeft.TabIndex = 0
        Me.lblLeft.Text = "Left:"
        '
        'tpSize
        '
        Me.tpSize.Controls.Add(Me.lblBearerBarsVertical)
        Me.tpSize.Controls.Add(Me.lblBearerBarsHorizontal)
        Me.tpSize.Controls.Add(Me.cmboBearerBarsVertical)
        Me.tpSize.Controls.Add(Me.cmboBearerBarsHorizontal)
        Me.tpSize.Controls.Add(Me.lblBarCodeCharacterGrouping)
        Me.tpSize.Controls.Add(Me.cmboBarCodeCharacterGrouping)
        Me.tpSize.Controls.Add(Me.nbBarCodeLeftMargin)
        Me.tpSize.Controls.Add(Me.nbBarCodeTopMargin)
        Me.tpSize.Controls.Add(Me.nbXdimension)
        Me.tpSize.Controls.Add(Me.nbBarCodeHeight)
        Me.tpSize.Controls.Add(Me.lblBarCodeLeftMarginUnits)
        Me.tpSize.Controls.Add(Me.lblBarCodeTopMarginUnits)
        Me.tpSize.Controls.Add(Me.lblBarCodeLeftMargin)
        Me.tpSize.Controls.Add(Me.lblBarCodeTopMargin)
        Me.tpSize.Controls.Add(Me.nudNarrowtoWideRatio)
        Me.tpSize.Controls.Add(Me.lblBarCodeHeightUnits)
        Me.tpSize.Controls.Add(Me.lblBarWidthUnits)
        Me.tpSize.Controls.Add(Me.lblNarrowtoWide)
        Me.tpSize.Controls.Add(Me.lblBarWidth)
        Me.tpSize.Controls.Add(Me.lblBarCodeHeight)
        Me.tpSize.Location = New System.Drawing.Point(4, 25)
        Me.tpSize.Name = "tpSize"
        Me.tpSize.Size = New System.Drawing.Size(320, 280)
        Me.tpSize.TabIndex = 1
        Me.tpSize.Text = "Size"
        '
        'nbBarCodeLeftMargin
        '
        Me.nbBarCodeLeftMargin.Location = New System.Drawing.Point(80, 222)
        Me.nbBarCodeLeftMargin.Name = "nbBarCodeLeftMargin"
        Me.nbBarCodeLeftMargin.NumberBoxStyle = MidaDex.Windows.Forms.LinearBarCode.PropertyPage.NumberBoxStyles.Positive
        Me.nbBarCodeLeftMargin.Size = New System.Drawing.Size(132, 28)
        Me.nbBarCodeLeftMargin.TabIndex = 17
        Me.nbBarCodeLeftMargin.Value = Nothing
        '
        'nbBarCodeTopMargin
        '
        Me.nbBarCodeTopMargin.Location = New System.Drawing.Point(80, 190)
        Me.nbBarCodeTopMargin.Name = "nbBarCodeTopMargin"
        Me.nbBarCodeTopMargin.NumberBoxStyle = MidaDex.Windows.Forms.LinearBarCode.PropertyPage.NumberBoxStyles.Positive
        Me.nbBarCodeTopMargin.Size = New System.Drawing.Size(132, 28)
        Me.nbBarCodeTopMargin.TabIndex = 14
        Me.nbBarCodeTopMargin.Value = Nothing
        '
        'nbXdimension
        '
        Me.nbXdimension.Location = New System.Drawing.Point(88, 8)
        Me.nbXdimension.Name = "nbXdimension"
        Me.nbXdimension.NumberBoxStyle = MidaDex.Windows.Forms.LinearBarCode.PropertyPage.NumberBoxStyles.Positive
        Me.nbXdimension.Size = New System.Drawing.Size(128, 28)
        Me.nbXdimension.TabIndex = 1
        Me.nbXdimension.Value = Nothing
        '
        'nbBarCodeHeight
        '
        Me.nbBarCodeHeight.Location = New System.Drawing.Point(88, 40)
        Me.nbBarCodeHeight.Name = "nbBarCodeHeight"
        Me.nbBarCodeHeight.NumberBoxStyle = MidaDex.Windows.Forms.LinearBarCode.PropertyPage.NumberBoxStyles.Positive
        Me.nbBarCodeHeight.Size = New System.Drawing.Size(128, 28)
        Me.nbBarCodeHeight.TabIndex = 4
        Me.nbBarCodeHeight.Value = Nothing
        '
        'lblBarCodeLeftMarginUnits
        '
        Me.lblBarCodeLeftMarginUnits.BackColor = System.Drawing.Color.Transparent
        Me.lblBarCodeLeftMarginUnits.Location = New System.Drawing.Point(216, 222)
        Me.lblBarCodeLeftMarginUnits.Name = "lblBarCodeLeftMarginUnits"
        Me.lblBarCodeLeftMarginUnits.Size = New System.Drawing.Size(48, 24)
        Me.lblBarCodeLeftMarginUnits.TabIndex = 18
        Me.lblBarCodeLeftMarginUnits.Text = "units"
        '
        'lblBarCodeTopMarginUnits
        '
        Me.lblBarCodeTopMarginUnits.BackColor = System.Drawing.Color.Transparent
        Me.lblBarCodeTopMarginUnits.Location = New System.Drawing.Point(216, 190)
        Me.lblBarCodeTopMarginUnits.Name = "lblBarCodeTopMarginUnits"
        Me.lblBarCodeTopMarginUnits.Size = New System.Drawing.Size(48, 24)
        Me.lblBarCodeTopMarginUnits.TabIndex = 15
        Me.lblBarCodeTopMarginUnits.Text = "units"
        '
        'lblBarCodeLeftMargin
        '
        Me.lblBarCodeLeftMargin.BackColor = System.Drawing.Color.Transparent
        Me.lblBarCodeLeftMargin.Location = New System.Drawing.Point(24, 222)
        Me.lblBarCodeLeftMargin.Name = "lblBarCodeLeftMargin"
        Me.lblBarCodeLeftMargin.Size = New System.Drawing.Size(48, 24)
        Me.lblBarCodeLeftMargin.TabIndex = 16
        Me.lblBarCodeLeftMargin.Text = "Left:"
        Me.lblBarCodeLeftMargin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBarCodeTopMargin
        '
        Me.lblBarCodeTopMargin.BackColor = System.Drawing.Color.Transparent
        Me.lblBarCodeTopMargin.Location = New System.Drawing.Point(24, 190)
        Me.lblBarCodeTopMargin.Name = "lblBarCodeTopMargin"
        Me.lblBarCodeTopMargin.Size = New System.Drawing.Size(48, 24)
        Me.lblBarCodeTopMargin.TabIndex = 13
        Me.lblBarCodeTopMargin.Text = "Top:"
        Me.lblBarCodeTopMargin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudNarrowtoWideRatio
        '
        Me.nudNarrowtoWideRatio.DecimalPlaces = 1
        Me.nudNarrowtoWideRatio.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudNarrowtoWideRatio.Location = New System.Drawing.Point(88, 72)
        Me.nudNarrowtoWideRatio.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudNarrowtoWideRatio.Minimum = New Decimal(New Integer() {11, 0, 0, 65536})
        Me.nudNarrowtoWideRatio.Name = "nudNarrowtoWideRatio"
        Me.nudNarrowtoWideRatio.Size = New System.Drawing.Size(128, 22)
        Me.nudNarrowtoWideRatio.TabIndex = 6
        Me.nudNarrowtoWideRatio.Value = New Decimal(New Integer() {30, 0, 0, 65536})
        '
        'lblBarCodeHeightUnits
        '
        Me.lblBarCodeHeightUnits.BackColor = System.Drawing.Color.Transparent
        Me.lblBarCodeHeightUnits.Location = New System.Drawing.Point(216, 40)
        Me.lblBarCodeHeightUnits.Name = "lblBarCodeHeightUnits"
        Me.lblBarCodeHeightUnits.Size = New System.Drawing.Size(48, 24)
        Me.lblBarCodeHeightUnits.TabIndex = 5
        Me.lblBarCodeHeightUnits.Text = "units"
        '
        'lblBarWidthUnits
        '
        Me.lblBarWidthUnits.BackColor = System.Drawing.Color.Transparent
        Me.lblBarWidthUnits.Location = New System.Drawing.Point(216, 8)
        Me.lblBarWidthUnits.Name = "lblBarWidthUnits"
        Me.lblBarWidthUnits.Size = New System.Drawing.Size(48, 24)
        Me.lblBarWidthUnits.TabIndex = 2
        Me.lblBarWidthUnits.Text = "units"
        '
        'lblNarrowtoWide
        '
        Me.lblNarrowtoWide.BackColor = System.Drawing.Color.Transparent
        Me.lblNarrowtoWide.Location = New System.Drawing.Point(-11, 72)
        Me.lblNarrowtoWide.Name = "lblNarrowtoWide"
        Me.lblNarrowtoWide.Size = New System.Drawing.Size(83, 32)
        Me.lblNarrowtoWide.TabIndex = 7
        Me.lblNarrowtoWide.Text = "Narrow to Wide Ratio: 3.0 to 1"
        Me.lblNarrowtoWide.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBarWidth
        '
        Me.lblBarWidth.BackColor = System.Drawing.Color.Transparent
        Me.lblBarWidth.Location = New System.Drawing.Point(11, 8)
        Me.lblBarWidth.Name = "lblBarWidth"
        Me.lblBarWidth.Size = New System.Drawing.Size(70, 32)
        Me.lblBarWidth.TabIndex = 0
        Me.lblBarWidth.Text = "Bar Width (X dimension):"
        Me.lblBarWidth.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBarCodeHeight
        '
        Me.lblBarCodeHeight.BackColor = System.Drawing.Color.Transparent
        Me.lblBarCodeHeight.Location = New System.Drawing.Point(11, 40)
        Me.lblBarCodeHeight.Name = "lblBarCodeHeight"
        Me.lblBarCodeHeight.Size = New System.Drawing.Size(70, 32)
        Me.lblBarCodeHeight.TabIndex = 3
        Me.lblBarCodeHeight.Text = "Bar Height:"
        Me.lblBarCodeHeight.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tpEncoding
        '
        Me.tpEncoding.Controls.Add(Me.ckApplyCode128Tilde)
        Me.tpEncoding.Controls.Add(Me.ckUseCheckDigit)
        Me.tpEncoding.Controls.Add(Me.lblCode128Set)
        Me.tpEncoding.Controls.Add(Me.cmboCode128Set)
        Me.tpEncoding.Controls.Add(Me.cmboUPCE)
        Me.tpEncoding.Controls.Add(Me.lblUPCE)
        Me.tpEncoding.Controls.Add(Me.lblBarCodeEndoding)
        Me.tpEncoding.Controls.Add(Me.cmboEncoding)
        Me.tpEncoding.Controls.Add(Me.lblApplyTilde)
        Me.tpEncoding.Controls.Add(Me.lblUseCheckDigit)
        Me.tpEncoding.Location = New System.Drawing.Point(4, 25)
        Me.tpEncoding.Name = "tpEncoding"
        Me.tpEncoding.Size = New System.Drawing.Size(320, 280)
        Me.tpEncoding.TabIndex = 2
        Me.tpEncoding.Text = "Encoding"
        '
        'ckApplyCode128Tilde
        '
        Me.ckApplyCode128Tilde.Location = New System.Drawing.Point(64, 69)
        Me.ckApplyCode128Tilde.Name = "ckApplyCode128Tilde"
        Me.ckApplyCode128Tilde.Size = New System.Drawing.Size(24, 24)
        Me.ckApplyCode128Tilde.TabIndex = 6
        '
        'ckUseCheckDigit
        '
        Me.ckUseCheckDigit.Location = New System.Drawing.Point(64, 101)
        Me.ckUseCheckDigit.Name = "ckUseCheckDigit"
        Me.ckUseCheckDigit.Size = New System.Drawing.Size(24, 24)
        Me.ckUseCheckDigit.TabIndex = 8
        '
        'lblCode128Set
        '
        Me.lblCode128Set.Location = New System.Drawing.Point(81, 37)
        Me.lblCode128Set.Name = "lblCode128Set"
        Me.lblCode128Set.Size = New System.Drawing.Size(83, 20)
        Me.lblCode128Set.TabIndex = 2
        Me.lblCode128Set.Text = "Code128 Set:"
        Me.lblCode128Set.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmboCode128Set
        '
        Me.cmboCode128Set.Items.AddRange(New Object() {"Auto", "A", "B", "C"})
        Me.cmboCode128Set.Location = New System.Drawing.Point(167, 37)
        Me.cmboCode128Set.Name = "cmboCode128Set"
        Me.cmboCode128Set.Size = New System.Drawing.Size(112, 22)
        Me.cmboCode128Set.TabIndex = 3
        '
        'cmboUPCE
        '
        Me.cmboUPCE.Location = New System.Drawing.Point(167, 133)
        Me.cmboUPCE.Name = "cmboUPCE"
        Me.cmboUPCE.Size = New System.Drawing.Size(112, 22)
        Me.cmboUPCE.TabIndex = 11
        '
        'lblUPCE
        '
        Me.lblUPCE.Location = New System.Drawing.Point(101, 133)
        Me.lblUPCE.Name = "lblUPCE"
        Me.lblUPCE.Size = New System.Drawing.Size(63, 20)
        Me.lblUPCE.TabIndex = 10
        Me.lblUPCE.Text = "UPCE:"
        Me.lblUPCE.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBarCodeEndoding
        '
        Me.lblBarCodeEndoding.Location = New System.Drawing.Point(109, 5)
        Me.lblBarCodeEndoding.Name = "lblBarCodeEndoding"
        Me.lblBarCodeEndoding.Size = New System.Drawing.Size(53, 20)
        Me.lblBarCodeEndoding.TabIndex = 0
        Me.lblBarCodeEndoding.Text = "Encoding:"
        Me.lblBarCodeEndoding.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmboEncoding
        '
        Me.cmboEncoding.Location = New System.Drawing.Point(167, 5)
        Me.cmboEncoding.Name = "cmboEncoding"
        Me.cmboEncoding.Size = New System.Drawing.Size(112, 22)
        Me.cmboEncoding.TabIndex = 1
        '
        'tpText
        '
        Me.tpText.Controls.Add(Me.lblTextMarginUnits)
        Me.tpText.Controls.Add(Me.lblTextMargins)
        Me.tpText.Controls.Add(Me.lblFontName)
        Me.tpText.Controls.Add(Me.cmboFontNames)
        Me.tpText.Controls.Add(Me.cmboFontSize)
        Me.tpText.Controls.Add(Me.lblFontSize)
        Me.tpText.Controls.Add(Me.nbTextMargins)
        Me.tpText.Controls.Add(Me.ckShowCheckDigit)
        Me.tpText.Controls.Add(Me.lblShowCheckDigit)
        Me.tpText.Controls.Add(Me.rbTextAbove)
        Me.tpText.Controls.Add(Me.lblTextAbove)
        Me.tpText.Controls.Add(Me.rbTextBelow)
        Me.tpText.Controls.Add(Me.lblTextBelow)
        Me.tpText.Controls.Add(Me.rbTextNone)
        Me.tpText.Controls.Add(Me.lblTextNone)
        Me.tpText.Location = New System.Drawing.Point(4, 25)
        Me.tpText.Name = "tpText"
        Me.tpText.Size = New System.Drawing.Size(320, 280)
        Me.tpText.TabIndex = 3
        Me.tpText.Text = "Text"
        '
        'lblTextMarginUnits
        '
        Me.lblTextMarginUnits.Location = New System.Drawing.Point(236, 176)
        Me.lblTextMarginUnits.Name = "lblTextMarginUnits"
        Me.lblTextMarginUnits.Size = New System.Drawing.Size(65, 20)
        Me.lblTextMarginUnits.TabIndex = 13
        Me.lblTextMarginUnits.Text = "mm"
        '
        'lblTextMargins
        '
        Me.lblTextMargins.Location = New System.Drawing.Point(61, 176)
        Me.lblTextMargins.Name = "lblTextMargins"
        Me.lblTextMargins.Size = New System.Drawing.Size(89, 20)
        Me.lblTextMargins.TabIndex = 12
        Me.lblTextMargins.Text = "Text Margins:"
        Me.lblTextMargins.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFontName
        '
        Me.lblFontName.Location = New System.Drawing.Point(61, 153)
        Me.lblFontName.Name = "lblFontName"
        Me.lblFontName.Size = New System.Drawing.Size(89, 20)
        Me.lblFontName.TabIndex = 0
        Me.lblFontName.Text = "Font Name:"
        Me.lblFontName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmboFontNames
        '
        Me.cmboFontNames.Location = New System.Drawing.Point(152, 150)
        Me.cmboFontNames.Name = "cmboFontNames"
        Me.cmboFontNames.Size = New System.Drawing.Size(144, 22)
        Me.cmboFontNames.TabIndex = 1
        '
        'cmboFontSize
        '
        Me.cmboFontSize.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.cmboFontSize.Location = New System.Drawing.Point(152, 126)
        Me.cmboFontSize.Name = "cmboFontSize"
        Me.cmboFontSize.Size = New System.Drawing.Size(32, 22)
        Me.cmboFontSize.TabIndex = 3
        '
        'lblFontSize
        '
        Me.lblFontSize.Location = New System.Drawing.Point(61, 126)
        Me.lblFontSize.Name = "lblFontSize"
        Me.lblFontSize.Size = New System.Drawing.Size(89, 20)
        Me.lblFontSize.TabIndex = 2
        Me.lblFontSize.Text = "Font Size:"
        Me.lblFontSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tpColor
        '
        Me.tpColor.Controls.Add(Me.ckTransparent)
        Me.tpColor.Controls.Add(Me.butBackgroundColor)
        Me.tpColor.Controls.Add(Me.butBarCodeColor)
        Me.tpColor.Controls.Add(Me.butTextColor)
        Me.tpColor.Location = New System.Drawing.Point(4, 25)
        Me.tpColor.Name = "tpColor"
        Me.tpColor.Size = New System.Drawing.Size(320, 280)
        Me.tpColor.TabIndex = 4
        Me.tpColor.Text = "Color"
        '
        'ckTransparent
        '
        Me.ckTransparent.Location = New System.Drawing.Point(29, 104)
        Me.ckTransparent.Name = "ckTransparent"
        Me.ckTransparent.Size = New System.Drawing.Size(243, 24)
        Me.ckTransparent.TabIndex = 3
        Me.ckTransparent.Text = "Background"
        '
        'butBackgroundColor
        '
        Me.butBackgroundColor.BackColor = System.Drawing.Color.White
        Me.butBackgroundColor.Location = New System.Drawing.Point(276, 104)
        Me.butBackgroundColor.Name = "butBackgroundColor"
        Me.butBackgroundColor.Size = New System.Drawing.Size(40, 24)
        Me.butBackgroundColor.TabIndex = 5
        Me.butBackgroundColor.Text = "..."
        Me.butBackgroundColor.UseVisualStyleBackColor = False
        '
        'butBarCodeColor
        '
        Me.butBarCodeColor.BackColor = System.Drawing.Color.White
        Me.butBarCodeColor.Location = New System.Drawing.Point(276, 8)
        Me.butBarCodeColor.Name = "butBarCodeColor"
        Me.butBarCodeColor.Size = New System.Drawing.Size(40, 24)
        Me.butBarCodeColor.TabIndex = 0
        Me.butBarCodeColor.Text = "..."
        Me.butBarCodeColor.UseVisualStyleBackColor = False
        '
        'butTextColor
        '
        Me.butTextColor.BackColor = System.Drawing.Color.White
        Me.butTextColor.Location = New System.Drawing.Point(276, 40)
        Me.butTextColor.Name = "butTextColor"
        Me.butTextColor.Size = New System.Drawing.Size(40, 24)
        Me.butTextColor.TabIndex = 2
        Me.butTextColor.Text = "..."
        Me.butTextColor.UseVisualStyleBackColor = False
        '
        'ckShowCheckDigit
        '
        Me.ckShowCheckDigit.Location = New System.Drawing.Point(64, 101)
        Me.ckShowCheckDigit.Name = "ckShowCheckDigit"
        Me.ckShowCheckDigit.Size = New System.Drawing.Size(24, 24)
        Me.ckShowCheckDigit.TabIndex = 18
        '
        'lblApplyTilde
        '
        Me.lblApplyTilde.Location = New System.Drawing.Point(-18, 64)
        Me.lblApplyTilde.Name = "lblApplyTilde"
        Me.lblApplyTilde.Size = New System.Drawing.Size(83, 32)
        Me.lblApplyTilde.TabIndex = 5
        Me.lblApplyTilde.Text = "Apply Tilde Offset Values:"
        Me.lblApplyTilde.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUseCheckDigit
        '
        Me.lblUseCheckDigit.Location = New System.Drawing.Point(-16, 96)
        Me.lblUseCheckDigit.Name = "lblUseCheckDigit"
        Me.lblUseCheckDigit.Size = New System.Drawing.Size(83, 32)
        Me.lblUseCheckDigit.TabIndex = 7
        Me.lblUseCheckDigit.Text = "Use Check Digit:"
        Me.lblUseCheckDigit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblNarrowtoWide
        '
        Me.lblNarrowtoWide.Location = New System.Drawing.Point(-11, 72)
        Me.lblNarrowtoWide.Name = "lblNarrowtoWide"
        Me.lblNarrowtoWide.Size = New System.Drawing.Size(83, 32)
        Me.lblNarrowtoWide.TabIndex = 9
        Me.lblNarrowtoWide.Text = "Narrow to Wide Ratio:"
        Me.lblNarrowtoWide.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblShowCheckDigit
        '
        Me.lblShowCheckDigit.Location = New System.Drawing.Point(-16, 96)
        Me.lblShowCheckDigit.Name = "lblShowCheckDigit"
        Me.lblShowCheckDigit.Size = New System.Drawing.Size(83, 32)
        Me.lblShowCheckDigit.TabIndex = 9
        Me.lblShowCheckDigit.Text = "Show Check Digit:"
        Me.lblShowCheckDigit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'rbTextBelow
        '
        Me.rbTextBelow.Location = New System.Drawing.Point(173, 40)
        Me.rbTextBelow.Name = "rbTextBelow"
        Me.rbTextBelow.Size = New System.Drawing.Size(24, 24)
        Me.rbTextBelow.TabIndex = 4
        '
        'rbTextAbove
        '
        Me.rbTextAbove.Location = New System.Drawing.Point(173, 8)
        Me.rbTextAbove.Name = "rbTextAbove"
        Me.rbTextAbove.Size = New System.Drawing.Size(24, 24)
        Me.rbTextAbove.TabIndex = 2
        '
        'rbTextNone
        '
        Me.rbTextNone.Location = New System.Drawing.Point(173, 72)
        Me.rbTextNone.Name = "rbTextNone"
        Me.rbTextNone.Size = New System.Drawing.Size(24, 24)
        Me.rbTextNone.TabIndex = 6
        '
        'lblTextNone
        '
        Me.lblTextNone.Location = New System.Drawing.Point(53, 71)
        Me.lblTextNone.Name = "lblTextNone"
        Me.lblTextNone.Size = New System.Drawing.Size(119, 24)
        Me.lblTextNone.TabIndex = 5
        Me.lblTextNone.Text = "None"
        Me.lblTextNone.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTextBelow
        '
        Me.lblTextBelow.Location = New System.Drawing.Point(53, 39)
        Me.lblTextBelow.Name = "lblTextBelow"
        Me.lblTextBelow.Size = New System.Drawing.Size(119, 24)
        Me.lblTextBelow.TabIndex = 3
        Me.lblTextBelow.Text = "Below Bar Code"
        Me.lblTextBelow.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTextAbove
        '
        Me.lblTextAbove.Location = New System.Drawing.Point(53, 7)
        Me.lblTextAbove.Name = "lblTextAbove"
        Me.lblTextAbove.Size = New System.Drawing.Size(119, 24)
        Me.lblTextAbove.TabIndex = 1
        Me.lblTextAbove.Text = "Above Bar Code"
        Me.lblTextAbove.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tpBottomCaption
        '
        Me.tpBottomCaption.Controls.Add(Me.lblBottomCaptionSpaceUnit)
        Me.tpBottomCaption.Controls.Add(Me.cmdCaptionFontBottom)
        Me.tpBottomCaption.Controls.Add(Me.lblBottomCaptFont)
        Me.tpBottomCaption.Controls.Add(Me.lblBottCaptSpace)
        Me.tpBottomCaption.Controls.Add(Me.cboBottomAlignment)
        Me.tpBottomCaption.Controls.Add(Me.cmdSetBottomColor)
        Me.tpBottomCaption.Controls.Add(Me.lblBotCaptColor)
        Me.tpBottomCaption.Controls.Add(Me.lblBottomCaptionColor)
        Me.tpBottomCaption.Controls.Add(Me.lblBottomCaptionAlign)
        Me.tpBottomCaption.Controls.Add(Me.txtBottomCaption)
        Me.tpBottomCaption.Controls.Add(Me.lblBottomCaption)
        Me.tpBottomCaption.Controls.Add(Me.nbBottomSpace)
        Me.tpBottomCaption.Location = New System.Drawing.Point(4, 25)
        Me.tpBottomCaption.Name = "tpBottomCaption"
        Me.tpBottomCaption.Size = New System.Drawing.Size(320, 280)
        Me.tpBottomCaption.TabIndex = 5
        Me.tpBottomCaption.Text = "Bottom Caption"
        '
        'lblBottomCaptionSpaceUnit
        '
        Me.lblBottomCaptionSpaceUnit.BackColor = System.Drawing.Color.Transparent
        Me.lblBottomCaptionSpaceUnit.Location = New System.Drawing.Point(256, 38)
        Me.lblBottomCaptionSpaceUnit.Name = "lblBottomCaptionSpaceUnit"
        Me.lblBottomCaptionSpaceUnit.Size = New System.Drawing.Size(32, 16)
        Me.lblBottomCaptionSpaceUnit.TabIndex = 3
        Me.lblBottomCaptionSpaceUnit.Text = "units"
        '
        'cmdCaptionFontBottom
        '
        Me.cmdCaptionFontBottom.Location = New System.Drawing.Point(144, 70)
        Me.cmdCaptionFontBottom.Name = "cmdCaptionFontBottom"
        Me.cmdCaptionFontBottom.Size = New System.Drawing.Size(32, 21)
        Me.cmdCaptionFontBottom.TabIndex = 7
        Me.cmdCaptionFontBottom.Text = "...."
        '
        'lblBottomCaptFont
        '
        Me.lblBottomCaptFont.Location = New System.Drawing.Point(80, 70)
        Me.lblBottomCaptFont.Name = "lblBottomCaptFont"
        Me.lblBottomCaptFont.Size = New System.Drawing.Size(56, 21)
        Me.lblBottomCaptFont.TabIndex = 6
        Me.lblBottomCaptFont.Text = "Font:"
        Me.lblBottomCaptFont.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBottCaptSpace
        '
        Me.lblBottCaptSpace.BackColor = System.Drawing.Color.Transparent
        Me.lblBottCaptSpace.Location = New System.Drawing.Point(12, 38)
        Me.lblBottCaptSpace.Name = "lblBottCaptSpace"
        Me.lblBottCaptSpace.Size = New System.Drawing.Size(120, 16)
        Me.lblBottCaptSpace.TabIndex = 2
        Me.lblBottCaptSpace.Text = "Space:"
        Me.lblBottCaptSpace.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboBottomAlignment
        '
        Me.cboBottomAlignment.Items.AddRange(New Object() {"Left", "Right", "Center"})
        Me.cboBottomAlignment.Location = New System.Drawing.Point(144, 102)
        Me.cboBottomAlignment.Name = "cboBottomAlignment"
        Me.cboBottomAlignment.Size = New System.Drawing.Size(80, 22)
        Me.cboBottomAlignment.TabIndex = 10
        '
        'cmdSetBottomColor
        '
        Me.cmdSetBottomColor.BackColor = System.Drawing.Color.White
        Me.cmdSetBottomColor.Location = New System.Drawing.Point(272, 134)
        Me.cmdSetBottomColor.Name = "cmdSetBottomColor"
        Me.cmdSetBottomColor.Size = New System.Drawing.Size(40, 24)
        Me.cmdSetBottomColor.TabIndex = 9
        '
        'lblBotCaptColor
        '
        Me.lblBotCaptColor.Location = New System.Drawing.Point(8, 134)
        Me.lblBotCaptColor.Name = "lblBotCaptColor"
        Me.lblBotCaptColor.Size = New System.Drawing.Size(126, 22)
        Me.lblBotCaptColor.TabIndex = 8
        Me.lblBotCaptColor.Text = "Color:"
        Me.lblBotCaptColor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBottomCaptionColor
        '
        Me.lblBottomCaptionColor.BackColor = System.Drawing.Color.White
        Me.lblBottomCaptionColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBottomCaptionColor.Location = New System.Drawing.Point(144, 134)
        Me.lblBottomCaptionColor.Name = "lblBottomCaptionColor"
        Me.lblBottomCaptionColor.Size = New System.Drawing.Size(121, 24)
        Me.lblBottomCaptionColor.TabIndex = 11
        '
        'lblBottomCaptionAlign
        '
        Me.lblBottomCaptionAlign.Location = New System.Drawing.Point(8, 102)
        Me.lblBottomCaptionAlign.Name = "lblBottomCaptionAlign"
        Me.lblBottomCaptionAlign.Size = New System.Drawing.Size(126, 22)
        Me.lblBottomCaptionAlign.TabIndex = 13
        Me.lblBottomCaptionAlign.Text = "Caption Alignment:"
        Me.lblBottomCaptionAlign.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBottomCaption
        '
        Me.txtBottomCaption.Location = New System.Drawing.Point(144, 6)
        Me.txtBottomCaption.Name = "txtBottomCaption"
        Me.txtBottomCaption.Size = New System.Drawing.Size(168, 22)
        Me.txtBottomCaption.TabIndex = 1
        '
        'lblBottomCaption
        '
        Me.lblBottomCaption.Location = New System.Drawing.Point(8, 6)
        Me.lblBottomCaption.Name = "lblBottomCaption"
        Me.lblBottomCaption.Size = New System.Drawing.Size(126, 22)
        Me.lblBottomCaption.TabIndex = 0
        Me.lblBottomCaption.Text = "Caption Text:"
        Me.lblBottomCaption.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tpTopCaption
        '
        Me.tpTopCaption.Controls.Add(Me.PictureBox1)
        Me.tpTopCaption.Controls.Add(Me.lblTopCaptionSpaceUnit)
        Me.tpTopCaption.Controls.Add(Me.cmdUpperCaptionFont)
        Me.tpTopCaption.Controls.Add(Me.lblUpperCaptSpace)
        Me.tpTopCaption.Controls.Add(Me.cboUpperAlignment)
        Me.tpTopCaption.Controls.Add(Me.cmdSetUpperColor)
        Me.tpTopCaption.Controls.Add(Me.lblUpperCaptColor)
        Me.tpTopCaption.Controls.Add(Me.lblUpperCaptionColor)
        Me.tpTopCaption.Controls.Add(Me.lblUpperCaptionFont)
        Me.tpTopCaption.Controls.Add(Me.lblUpperCaptAlign)
        Me.tpTopCaption.Controls.Add(Me.txtUpperCaption)
        Me.tpTopCaption.Controls.Add(Me.lblTopCaption)
        Me.tpTopCaption.Controls.Add(Me.nbUpperSpace)
        Me.tpTopCaption.Location = New System.Drawing.Point(4, 25)
        Me.tpTopCaption.Name = "tpTopCaption"
        Me.tpTopCaption.Size = New System.Drawing.Size(320, 280)
        Me.tpTopCaption.TabIndex = 6
        Me.tpTopCaption.Text = "Top Caption"
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.Window
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(28, 166)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(264, 96)
        Me.PictureBox1.TabIndex = 100
        Me.PictureBox1.TabStop = False
        '
        'lblTopCaptionSpaceUnit
        '
        Me.lblTopCaptionSpaceUnit.BackColor = System.Drawing.Color.Transparent
        Me.lblTopCaptionSpaceUnit.Location = New System.Drawing.Point(254, 35)
        Me.lblTopCaptionSpaceUnit.Name = "lblTopCaptionSpaceUnit"
        Me.lblTopCaptionSpaceUnit.Size = New System.Drawing.Size(34, 10)
        Me.lblTopCaptionSpaceUnit.TabIndex = 3
        Me.lblTopCaptionSpaceUnit.Text = "units"
        '
        'cmdUpperCaptionFont
        '
        Me.cmdUpperCaptionFont.Location = New System.Drawing.Point(144, 70)
        Me.cmdUpperCaptionFont.Name = "cmdUpperCaptionFont"
        Me.cmdUpperCaptionFont.Size = New System.Drawing.Size(32, 21)
        Me.cmdUpperCaptionFont.TabIndex = 7
        Me.cmdUpperCaptionFont.Text = "...."
        '
        'lblUpperCaptSpace
        '
        Me.lblUpperCaptSpace.BackColor = System.Drawing.Color.Transparent
        Me.lblUpperCaptSpace.Location = New System.Drawing.Point(12, 35)
        Me.lblUpperCaptSpace.Name = "lblUpperCaptSpace"
        Me.lblUpperCaptSpace.Size = New System.Drawing.Size(120, 16)
        Me.lblUpperCaptSpace.TabIndex = 2
        Me.lblUpperCaptSpace.Text = "Space:"
        Me.lblUpperCaptSpace.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboUpperAlignment
        '
        Me.cboUpperAlignment.Items.AddRange(New Object() {"Left", "Right", "Center"})
        Me.cboUpperAlignment.Location = New System.Drawing.Point(144, 102)
        Me.cboUpperAlignment.Name = "cboUpperAlignment"
        Me.cboUpperAlignment.Size = New System.Drawing.Size(80, 22)
        Me.cboUpperAlignment.TabIndex = 10
        '
        'cmdSetUpperColor
        '
        Me.cmdSetUpperColor.BackColor = System.Drawing.Color.White
        Me.cmdSetUpperColor.Location = New System.Drawing.Point(272, 134)
        Me.cmdSetUpperColor.Name = "cmdSetUpperColor"
        Me.cmdSetUpperColor.Size = New System.Drawing.Size(40, 24)
        Me.cmdSetUpperColor.TabIndex = 9
        '
        'lblUpperCaptColor
        '
        Me.lblUpperCaptColor.Location = New System.Drawing.Point(8, 134)
        Me.lblUpperCaptColor.Name = "lblUpperCaptColor"
        Me.lblUpperCaptColor.Size = New System.Drawing.Size(126, 22)
        Me.lblUpperCaptColor.TabIndex = 8
        Me.lblUpperCaptColor.Text = "Color:"
        Me.lblUpperCaptColor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUpperCaptionColor
        '
        Me.lblUpperCaptionColor.BackColor = System.Drawing.Color.White
        Me.lblUpperCaptionColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUpperCaptionColor.Location = New System.Drawing.Point(144, 134)
        Me.lblUpperCaptionColor.Name = "lblUpperCaptionColor"
        Me.lblUpperCaptionColor.Size = New System.Drawing.Size(121, 24)
        Me.lblUpperCaptionColor.TabIndex = 11
        '
        'lblUpperCaptionFont
        '
        Me.lblUpperCaptionFont.Location = New System.Drawing.Point(6, 70)
        Me.lblUpperCaptionFont.Name = "lblUpperCaptionFont"
        Me.lblUpperCaptionFont.Size = New System.Drawing.Size(127, 21)
        Me.lblUpperCaptionFont.TabIndex = 100
        '
        'lblUpperCaptAlign
        '
        Me.lblUpperCaptAlign.Location = New System.Drawing.Point(8, 102)
        Me.lblUpperCaptAlign.Name = "lblUpperCaptAlign"
        Me.lblUpperCaptAlign.Size = New System.Drawing.Size(126, 22)
        Me.lblUpperCaptAlign.TabIndex = 13
        Me.lblUpperCaptAlign.Text = "Caption Alignment:"
        Me.lblUpperCaptAlign.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtUpperCaption
        '
        Me.txtUpperCaption.Location = New System.Drawing.Point(144, 6)
        Me.txtUpperCaption.Name = "txtUpperCaption"
        Me.txtUpperCaption.Size = New System.Drawing.Size(168, 22)
        Me.txtUpperCaption.TabIndex = 1
        '
        'lblTopCaption
        '
        Me.lblTopCaption.Location = New System.Drawing.Point(8, 6)
        Me.lblTopCaption.Name = "lblTopCaption"
        Me.lblTopCaption.Size = New System.Drawing.Size(126, 22)
        Me.lblTopCaption.TabIndex = 0
        Me.lblTopCaption.Text = "Caption Text:"
        Me.lblTopCaption.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'butApply
        '
        Me.butApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butApply.Location = New System.Drawing.Point(282, 330)
        Me.butApply.Name = "butApply"
        Me.butApply.Size = New System.Drawing.Size(64, 24)
        Me.butApply.TabIndex = 3
        Me.butApply.Text = "Apply"
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCancel.Location = New System.Drawing.Point(211, 330)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(64, 24)
        Me.butCancel.TabIndex = 2
        Me.butCancel.Text = "Cancel"
        '
        'nbTextMargins
        '
        Me.nbTextMargins.Location = New System.Drawing.Point(152, 174)
        Me.nbTextMargins.Name = "nbTextMargins"
        Me.nbTextMargins.NumberBoxStyle = MidaDex.Windows.Forms.LinearBarCode.PropertyPage.NumberBoxStyles.Positive
        Me.nbTextMargins.Size = New System.Drawing.Size(80, 28)
        Me.nbTextMargins.TabIndex = 14
        Me.nbTextMargins.Value = Nothing
        '
        'nbUpperSpace
        '
        Me.nbUpperSpace.Location = New System.Drawing.Point(144, 32)
        Me.nbUpperSpace.Name = "nbUpperSpace"
        Me.nbUpperSpace.NumberBoxStyle = MidaDex.Windows.Forms.LinearBarCode.PropertyPage.NumberBoxStyles.Positive
        Me.nbUpperSpace.Size = New System.Drawing.Size(108, 25)
        Me.nbUpperSpace.TabIndex = 2
        Me.nbUpperSpace.Value = Nothing
        '
        'nbBottomSpace
        '
        Me.nbBottomSpace.Location = New System.Drawing.Point(144, 34)
        Me.nbBottomSpace.Name = "nbBottomSpace"
        Me.nbBottomSpace.NumberBoxStyle = MidaDex.Windows.Forms.LinearBarCode.PropertyPage.NumberBoxStyles.Positive
        Me.nbBottomSpace.Size = New System.Drawing.Size(108, 25)
        Me.nbBottomSpace.TabIndex = 4
        Me.nbBottomSpace.Value = Nothing
        '
        'fontDialog1
        '
        Me.fontDialog1.FontMustExist = True
        Me.fontDialog1.ShowColor = True
        '
        'butOK
        '
        Me.butOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOK.Location = New System.Drawing.Point(139, 330)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(64, 24)
        Me.butOK.TabIndex = 6
        Me.butOK.Text = "OK"
        '
        'cmboBarCodeCharacterGrouping
        '
        Me.cmboBarCodeCharacterGrouping.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", ""})
        Me.cmboBarCodeCharacterGrouping.Location = New System.Drawing.Point(156, 159)
        Me.cmboBarCodeCharacterGrouping.Name = "cmboBarCodeCharacterGrouping"
        Me.cmboBarCodeCharacterGrouping.Size = New System.Drawing.Size(60, 22)
        Me.cmboBarCodeCharacterGrouping.TabIndex = 20
        '
        'lblBarCodeCharacterGrouping
        '
        Me.lblBarCodeCharacterGrouping.Location = New System.Drawing.Point(51, 159)
        Me.lblBarCodeCharacterGrouping.Name = "lblBarCodeCharacterGrouping"
        Me.lblBarCodeCharacterGrouping.Size = New System.Drawing.Size(108, 32)
        Me.lblBarCodeCharacterGrouping.TabIndex = 19
        Me.lblBarCodeCharacterGrouping.Text = "Character Grouping:"
        Me.lblBarCodeCharacterGrouping.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmboBearerBarsHorizontal
        '
        Me.cmboBearerBarsHorizontal.Items.AddRange(New Object() {"off", "Top", "Bottom", "Both"})
        Me.cmboBearerBarsHorizontal.Location = New System.Drawing.Point(156, 189)
        Me.cmboBearerBarsHorizontal.Name = "cmboBearerBarsHorizontal"
        Me.cmboBearerBarsHorizontal.Size = New System.Drawing.Size(60, 22)
        Me.cmboBearerBarsHorizontal.TabIndex = 21
        '
        'cmboBearerBarsVertical
        '
        Me.cmboBearerBarsVertical.Items.AddRange(New Object() {"off", "Left", "Right", "Both"})
        Me.cmboBearerBarsVertical.Location = New System.Drawing.Point(156, 219)
        Me.cmboBearerBarsVertical.Name = "cmboBearerBarsVertical"
        Me.cmboBearerBarsVertical.Size = New System.Drawing.Size(60, 22)
        Me.cmboBearerBarsVertical.TabIndex = 22
        '
        'lblBearerBarsHorizontal
        '
        Me.lblBearerBarsHorizontal.Location = New System.Drawing.Point(51, 189)
        Me.lblBearerBarsHorizontal.Name = "lblBearerBarsHorizontal"
        Me.lblBearerBarsHorizontal.Size = New System.Drawing.Size(108, 32)
        Me.lblBearerBarsHorizontal.TabIndex = 23
        Me.lblBearerBarsHorizontal.Text = "Bearer Bars Horizontal:"
        Me.lblBearerBarsHorizontal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBearerBarsVertical
        '
        Me.lblBearerBarsVertical.Location = New System.Drawing.Point(51, 219)
        Me.lblBearerBarsVertical.Name = "lblBearerBarsVertical"
        Me.lblBearerBarsVertical.Size = New System.Drawing.Size(108, 32)
        Me.lblBearerBarsVertical.TabIndex = 24
        Me.lblBearerBarsVertical.Text = "Bearer Bars Vertical:"
        Me.lblBearerBarsVertical.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmBarcodeProperties
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.ClientSize = New System.Drawing.Size(351, 367)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butApply)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(358, 384)
        Me.Name = "frmBarcodeProperties"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Barcode Properties"
        Me.TabControl1.ResumeLayout(False)
        Me.tpPositionAndValue.ResumeLayout(False)
        Me.tpPositionAndValue.PerformLayout()
        Me.tpSize.ResumeLayout(False)
        Me.tpSize.PerformLayout()
        CType(Me.nudNarrowtoWideRatio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpEncoding.ResumeLayout(False)
        Me.tpText.ResumeLayout(False)
        Me.tpColor.ResumeLayout(False)
        Me.tpBottomCaption.ResumeLayout(False)
        Me.tpBottomCaption.PerformLayout()
        Me.tpTopCaption.ResumeLayout(False)
        Me.tpTopCaption.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub


End Class
End Namespace
