Namespace Windows.Forms.Databar_Barcode.PropertyPage
Partial Class frmBarcodeProperties
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        'release reference
        mBarcode = Nothing
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Protected TabControl1 As System.Windows.Forms.TabControl
    Friend tpPositionAndValue As System.Windows.Forms.TabPage
    Private txDataToEncode As System.Windows.Forms.TextBox
    Private lblDataToEncode As System.Windows.Forms.Label
    Private tpSize As System.Windows.Forms.TabPage
    Private tpEncoding As System.Windows.Forms.TabPage
    Private tpText As System.Windows.Forms.TabPage
    Private tpColor As System.Windows.Forms.TabPage

    Private colorDialog1 As System.Windows.Forms.ColorDialog
    Public toolTip1 As System.Windows.Forms.ToolTip
    Protected nbTop As MidaDex.Windows.Forms.Databar_Barcode.PropertyPage.NumberBox
    Protected nbLeft As MidaDex.Windows.Forms.Databar_Barcode.PropertyPage.NumberBox
    Protected lblTopUnits As System.Windows.Forms.Label
    Protected lblLeftUnits As System.Windows.Forms.Label
    Protected lblAngle As System.Windows.Forms.Label
    Protected lblTop As System.Windows.Forms.Label
    Protected lblLeft As System.Windows.Forms.Label
    Protected butApply As System.Windows.Forms.Button
    Protected butCancel As System.Windows.Forms.Button
    Protected butOK As System.Windows.Forms.Button

    Friend lblBarCodeLeftMarginUnits As System.Windows.Forms.Label
    Friend lblBarCodeTopMarginUnits As System.Windows.Forms.Label
    Friend lblBarCodeLeftMargin As System.Windows.Forms.Label
    Friend lblBarCodeTopMargin As System.Windows.Forms.Label
    Friend lblBarCodeHeightUnits As System.Windows.Forms.Label
    Friend lblBarWidthUnits As System.Windows.Forms.Label
    Friend lblBarWidth As System.Windows.Forms.Label
    Friend lblBarCodeHeight As System.Windows.Forms.Label
    Friend ckUseCheckDigit As System.Windows.Forms.CheckBox
    Friend ckApplyCode128Tilde As System.Windows.Forms.CheckBox
    Friend lblCode128Set As System.Windows.Forms.Label
    Friend cmboCode128Set As System.Windows.Forms.ComboBox
    Friend lblUPCE As System.Windows.Forms.Label
    Friend lblBarCodeEndoding As System.Windows.Forms.Label
    Friend cmboUPCE As System.Windows.Forms.ComboBox
    Public cmboEncoding As System.Windows.Forms.ComboBox
    Friend lblTextMarginUnits As System.Windows.Forms.Label
    Friend lblTextMargins As System.Windows.Forms.Label
    Friend lblFontName As System.Windows.Forms.Label
    Friend cmboFontNames As System.Windows.Forms.ComboBox
    Friend cmboFontSize As System.Windows.Forms.ComboBox
    Friend ckShowCheckDigit As System.Windows.Forms.CheckBox
    Friend rbTextNone As System.Windows.Forms.RadioButton
    Friend lblFontSize As System.Windows.Forms.Label
    Friend ckTransparent As System.Windows.Forms.CheckBox
    Friend butBackgroundColor As System.Windows.Forms.Button
    Friend butBarCodeColor As System.Windows.Forms.Button
    Friend butTextColor As System.Windows.Forms.Button
    Friend PictureBox1 As System.Windows.Forms.PictureBox

    Private tpBottomCaption As System.Windows.Forms.TabPage
    Private tpPDF417 As System.Windows.Forms.TabPage
    Friend lblPDFColumns As System.Windows.Forms.Label
    Friend lblXtoYRatio As System.Windows.Forms.Label
    Friend chkTruncated As System.Windows.Forms.CheckBox
    Friend cboPDFMode As System.Windows.Forms.ComboBox
    Friend lblPDFMode As System.Windows.Forms.Label
    Friend lblPDFRows As System.Windows.Forms.Label
    Friend lblPDFEC As System.Windows.Forms.Label
    Protected cmbAngle As System.Windows.Forms.ComboBox
    Friend lblUpperCaptionColor As System.Windows.Forms.Label
    Friend txtUpperCaption As System.Windows.Forms.TextBox
    Friend txtUpperSpace As System.Windows.Forms.TextBox
    Friend cmdSetUpperColor As System.Windows.Forms.Button
    Friend cboUpperAlignment As System.Windows.Forms.ComboBox
    Friend Label18 As System.Windows.Forms.Label
    Friend Label17 As System.Windows.Forms.Label
    Friend Label16 As System.Windows.Forms.Label
    Friend Label15 As System.Windows.Forms.Label
    Private fontDialog1 As System.Windows.Forms.FontDialog
    Private tpTopCaption As System.Windows.Forms.TabPage
    Private label5 As System.Windows.Forms.Label
    Private label6 As System.Windows.Forms.Label
    Private label7 As System.Windows.Forms.Label
    Private label8 As System.Windows.Forms.Label
    Friend label3 As System.Windows.Forms.Label
    Private txtBottomCaption As System.Windows.Forms.TextBox

    Friend cmdCaptionFontBottom As System.Windows.Forms.Button
    Friend cmdUpperCaptionFont As System.Windows.Forms.Button
    Friend lblUpperCaptionFont As System.Windows.Forms.Label
    Private lblBottomCaptionColor As System.Windows.Forms.Label
    Private txtBottomSpace As System.Windows.Forms.TextBox
    Private cmdSetBottomColor As System.Windows.Forms.Button
    Private cboBottomAlignment As System.Windows.Forms.ComboBox
    Friend lblTopCaptionSpaceUnit As System.Windows.Forms.Label
    Friend lblBottomCaptionSpaceUnit As System.Windows.Forms.Label
    Private tpDATABARComposites As System.Windows.Forms.TabPage
    Friend Label28 As System.Windows.Forms.Label
    Friend txtCompositeData As System.Windows.Forms.TextBox
    Friend chkIncludeLinkageFlag As System.Windows.Forms.CheckBox
    Friend chkIncludeAI As System.Windows.Forms.CheckBox
    Friend chkApplyTildePDF As System.Windows.Forms.CheckBox
    Friend lblUseExpandedStackSegments As System.Windows.Forms.Label
    Private nudUseExpandedStackSegments As System.Windows.Forms.NumericUpDown
    Friend lblUseExpandedStackSegments2 As System.Windows.Forms.Label
    Friend lblShowCheckDigit As System.Windows.Forms.Label
    Friend lblTextNone As System.Windows.Forms.Label
    Friend lblUseCheckDigit As System.Windows.Forms.Label
    Friend lblApplyTilde As System.Windows.Forms.Label
    Friend label2 As System.Windows.Forms.Label
    Friend lblTruncated As System.Windows.Forms.Label
    Friend lblAppyTildePDF As System.Windows.Forms.Label
    Friend lblTextVisible As System.Windows.Forms.Label
    Friend rbTextVisible As System.Windows.Forms.RadioButton
    Friend nbXdimension As MidaDex.Windows.Forms.Databar_Barcode.PropertyPage.NumberBox
    Friend nbBarCodeHeight As MidaDex.Windows.Forms.Databar_Barcode.PropertyPage.NumberBox
    Friend nbBarCodeTopMargin As MidaDex.Windows.Forms.Databar_Barcode.PropertyPage.NumberBox
    Friend nbBarCodeLeftMargin As MidaDex.Windows.Forms.Databar_Barcode.PropertyPage.NumberBox
    Private nbXtoYRatio As MidaDex.Windows.Forms.Databar_Barcode.PropertyPage.NumberBox
    Private nbECLevel As MidaDex.Windows.Forms.Databar_Barcode.PropertyPage.NumberBox
    Private nbPDFRows As MidaDex.Windows.Forms.Databar_Barcode.PropertyPage.NumberBox
    Private nbPDFColumns As MidaDex.Windows.Forms.Databar_Barcode.PropertyPage.NumberBox
    Private nbTextMargins As MidaDex.Windows.Forms.Databar_Barcode.PropertyPage.NumberBox
    Friend lblShowTextAbove As System.Windows.Forms.Label
    Friend ckShowTextAbove As System.Windows.Forms.CheckBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tpPositionAndValue = New System.Windows.Forms.TabPage()
        Me.txDataToEncode = New System.Windows.Forms.TextBox()
        Me.lblDataToEncode = New System.Windows.Forms.Label()
        Me.tpSize = New System.Windows.Forms.TabPage()
        Me.tpEncoding = New System.Windows.Forms.TabPage()
        Me.tpText = New System.Windows.Forms.TabPage()
        Me.tpColor = New System.Windows.Forms.TabPage()
        Me.colorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.toolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.nbTop = New MidaDex.Windows.Forms.Databar_Barcode.PropertyPage.NumberBox()
        Me.nbLeft = New MidaDex.Windows.Forms.Databar_Barcode.PropertyPage.NumberBox()
        Me.lblTopUnits = New System.Windows.Forms.Label()
        Me.lblLeftUnits = New System.Windows.Forms.Label()
        Me.lblAngle = New System.Windows.Forms.Label()
        Me.lblTop = New System.Windows.Forms.Label()
        Me.lblLeft = New System.Windows.Forms.Label()
        Me.butApply = New System.Windows.Forms.Button()
        Me.butCancel = New System.Windows.Forms.Button()
        Me.butOK = New System.Windows.Forms.Button()
        Me.lblBarCodeLeftMarginUnits = New System.Windows.Forms.Label()
        Me.lblBarCodeTopMarginUnits = New System.Windows.Forms.Label()
        Me.lblBarCodeLeftMargin = New System.Windows.Forms.Label()
        Me.lblBarCodeTopMargin = New System.Windows.Forms.Label()
        Me.lblBarCodeHeightUnits = New System.Windows.Forms.Label()
        Me.lblBarWidthUnits = New System.Windows.Forms.Label()
        Me.lblBarWidth = New System.Windows.Forms.Label()
        Me.lblBarCodeHeight = New System.Windows.Forms.Label()
        Me.ckUseCheckDigit = New System.Windows.Forms.CheckBox()
        Me.ckApplyCode128Tilde = New System.Windows.Forms.CheckBox()
        Me.lblCode128Set = New System.Windows.Forms.Label()
        Me.cmboCode128Set = New System.Windows.Forms.ComboBox()
        Me.lblUPCE = New System.Windows.Forms.Label()
        Me.lblBarCodeEndoding = New System.Windows.Forms.Label()
        Me.cmboUPCE = New System.Windows.Forms.ComboBox()
        Me.cmboEncoding = New System.Windows.Forms.ComboBox()
        Me.lblTextMarginUnits = New System.Windows.Forms.Label()
        Me.lblTextMargins = New System.Windows.Forms.Label()
        Me.lblFontName = New System.Windows.Forms.Label()
        Me.cmboFontNames = New System.Windows.Forms.ComboBox()
        Me.cmboFontSize = New System.Windows.Forms.ComboBox()
        Me.ckShowCheckDigit = New System.Windows.Forms.CheckBox()
        Me.rbTextNone = New System.Windows.Forms.RadioButton()
        Me.lblFontSize = New System.Windows.Forms.Label()
        Me.ckTransparent = New System.Windows.Forms.CheckBox()
        Me.butBackgroundColor = New System.Windows.Forms.Button()
        Me.butBarCodeColor = New System.Windows.Forms.Button()
        Me.butTextColor = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.tpBottomCaption = New System.Windows.Forms.TabPage()
        Me.tpPDF417 = New System.Windows.Forms.TabPage()
        Me.lblPDFColumns = New System.Windows.Forms.Label()
        Me.lblXtoYRatio = New System.Windows.Forms.Label()
        Me.chkTruncated = New System.Windows.Forms.CheckBox()
        Me.cboPDFMode = New System.Windows.Forms.ComboBox()
        Me.lblPDFMode = New System.Windows.Forms.Label()
        Me.lblPDFRows = New System.Windows.Forms.Label()
        Me.lblPDFEC = New System.Windows.Forms.Label()
        Me.cmbAngle = New System.Windows.Forms.ComboBox()
        Me.lblUpperCaptionColor = New System.Windows.Forms.Label()
        Me.txtUpperCaption = New System.Windows.Forms.TextBox()
        Me.txtUpperSpace = New System.Windows.Forms.TextBox()
        Me.cmdSetUpperColor = New System.Windows.Forms.Button()
        Me.cboUpperAlignment = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.fontDialog1 = New System.Windows.Forms.FontDialog()
        Me.tpTopCaption = New System.Windows.Forms.TabPage()
        Me.label5 = New System.Windows.Forms.Label()
        Me.label6 = New System.Windows.Forms.Label()
        Me.label7 = New System.Windows.Forms.Label()
        Me.label8 = New System.Windows.Forms.Label()
        Me.label3 = New System.Windows.Forms.Label()
        Me.txtBottomCaption = New System.Windows.Forms.TextBox()
        Me.cmdCaptionFontBottom = New System.Windows.Forms.Button()
        Me.cmdUpperCaptionFont = New System.Windows.Forms.Button()
        Me.lblUpperCaptionFont = New System.Windows.Forms.Label()
        Me.lblBottomCaptionColor = New System.Windows.Forms.Label()
        Me.txtBottomSpace = New System.Windows.Forms.TextBox()
        Me.cmdSetBottomColor = New System.Windows.Forms.Button()
        Me.cboBottomAlignment = New System.Windows.Forms.ComboBox()
        Me.lblTopCaptionSpaceUnit = New System.Windows.Forms.Label()
        Me.lblBottomCaptionSpaceUnit = New System.Windows.Forms.Label()
        Me.tpDATABARComposites = New System.Windows.Forms.TabPage()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtCompositeData = New System.Windows.Forms.TextBox()
        Me.chkIncludeLinkageFlag = New System.Windows.Forms.CheckBox()
        Me.chkIncludeAI = New System.Windows.Forms.CheckBox()
        Me.chkApplyTildePDF = New System.Windows.Forms.CheckBox()
        Me.lblUseExpandedStackSegments = New System.Windows.Forms.Label()
        Me.nudUseExpandedStackSegments = New System.Windows.Forms.NumericUpDown()
        Me.lblUseExpandedStackSegments2 = New System.Windows.Forms.Label()
        Me.lblShowCheckDigit = New System.Windows.Forms.Label()
        Me.lblTextNone = New System.Windows.Forms.Label()
        Me.lblUseCheckDigit = New System.Windows.Forms.Label()
        Me.lblApplyTilde = New System.Windows.Forms.Label()
        Me.label2 = New System.Windows.Forms.Label()
        Me.lblTruncated = New System.Windows.Forms.Label()
        Me.lblAppyTildePDF = New System.Windows.Forms.Label()
        Me.lblTextVisible = New System.Windows.Forms.Label()
        Me.rbTextVisible = New System.Windows.Forms.RadioButton()
        Me.nbXdimension = New MidaDex.Windows.Forms.Databar_Barcode.PropertyPage.NumberBox()
        Me.nbBarCodeHeight = New MidaDex.Windows.Forms.Databar_Barcode.PropertyPage.NumberBox()
        Me.nbBarCodeTopMargin = New MidaDex.Windows.Forms.Databar_Barcode.PropertyPage.NumberBox()
        Me.nbBarCodeLeftMargin = New MidaDex.Windows.Forms.Databar_Barcode.PropertyPage.NumberBox()
        Me.nbXtoYRatio = New MidaDex.Windows.Forms.Databar_Barcode.PropertyPage.NumberBox()
        Me.nbECLevel = New MidaDex.Windows.Forms.Databar_Barcode.PropertyPage.NumberBox()
        Me.nbPDFRows = New MidaDex.Windows.Forms.Databar_Barcode.PropertyPage.NumberBox()
        Me.nbPDFColumns = New MidaDex.Windows.Forms.Databar_Barcode.PropertyPage.NumberBox()
        Me.nbTextMargins = New MidaDex.Windows.Forms.Databar_Barcode.PropertyPage.NumberBox()
        Me.lblShowTextAbove = New System.Windows.Forms.Label()
        Me.ckShowTextAbove = New System.Windows.Forms.CheckBox()
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        Me.TabControl1.Location = New System.Drawing.Point(8, 8)
        Me.TabControl1.Size = New System.Drawing.Size(460, 330)
        Me.TabControl1.Name = "TabControl1"
        '
        'tpPositionAndValue
        '
        Me.tpPositionAndValue.Name = "tpPositionAndValue"
        Me.tpPositionAndValue.Text = "Position and Value"
        Me.TabControl1.Controls.Add(Me.tpPositionAndValue)
        Me.lblDataToEncode.Location = New System.Drawing.Point(10, 12)
        Me.lblDataToEncode.Size = New System.Drawing.Size(135, 20)
        Me.lblDataToEncode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDataToEncode.Text = "Data to encode"
        Me.lblDataToEncode.Name = "lblDataToEncode"
        Me.tpPositionAndValue.Controls.Add(Me.lblDataToEncode)
        Me.txDataToEncode.Location = New System.Drawing.Point(150, 12)
        Me.txDataToEncode.Size = New System.Drawing.Size(280, 22)
        Me.txDataToEncode.Name = "txDataToEncode"
        Me.tpPositionAndValue.Controls.Add(Me.txDataToEncode)
        Me.lblLeft.Location = New System.Drawing.Point(10, 42)
        Me.lblLeft.Size = New System.Drawing.Size(135, 20)
        Me.lblLeft.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblLeft.Text = "Left"
        Me.lblLeft.Name = "lblLeft"
        Me.tpPositionAndValue.Controls.Add(Me.lblLeft)
        Me.nbLeft.Location = New System.Drawing.Point(150, 42)
        Me.nbLeft.Size = New System.Drawing.Size(130, 22)
        Me.nbLeft.Name = "nbLeft"
        Me.tpPositionAndValue.Controls.Add(Me.nbLeft)
        Me.lblLeftUnits.Location = New System.Drawing.Point(290, 42)
        Me.lblLeftUnits.Size = New System.Drawing.Size(110, 20)
        Me.lblLeftUnits.Text = "cm"
        Me.lblLeftUnits.Name = "lblLeftUnits"
        Me.tpPositionAndValue.Controls.Add(Me.lblLeftUnits)
        Me.lblTop.Location = New System.Drawing.Point(10, 72)
        Me.lblTop.Size = New System.Drawing.Size(135, 20)
        Me.lblTop.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTop.Text = "Top"
        Me.lblTop.Name = "lblTop"
        Me.tpPositionAndValue.Controls.Add(Me.lblTop)
        Me.nbTop.Location = New System.Drawing.Point(150, 72)
        Me.nbTop.Size = New System.Drawing.Size(130, 22)
        Me.nbTop.Name = "nbTop"
        Me.tpPositionAndValue.Controls.Add(Me.nbTop)
        Me.lblTopUnits.Location = New System.Drawing.Point(290, 72)
        Me.lblTopUnits.Size = New System.Drawing.Size(110, 20)
        Me.lblTopUnits.Text = "cm"
        Me.lblTopUnits.Name = "lblTopUnits"
        Me.tpPositionAndValue.Controls.Add(Me.lblTopUnits)
        Me.lblAngle.Location = New System.Drawing.Point(10, 102)
        Me.lblAngle.Size = New System.Drawing.Size(135, 20)
        Me.lblAngle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblAngle.Text = "Angle"
        Me.lblAngle.Name = "lblAngle"
        Me.tpPositionAndValue.Controls.Add(Me.lblAngle)
        Me.cmbAngle.Location = New System.Drawing.Point(150, 102)
        Me.cmbAngle.Size = New System.Drawing.Size(130, 22)
        Me.cmbAngle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAngle.Items.AddRange(New Object() {"0", "90", "180", "270"})
        Me.cmbAngle.Name = "cmbAngle"
        Me.tpPositionAndValue.Controls.Add(Me.cmbAngle)
        Me.PictureBox1.Location = New System.Drawing.Point(20, 150)
        Me.PictureBox1.Size = New System.Drawing.Size(410, 140)
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Name = "PictureBox1"
        Me.tpPositionAndValue.Controls.Add(Me.PictureBox1)
        '
        'tpSize
        '
        Me.tpSize.Name = "tpSize"
        Me.tpSize.Text = "Size"
        Me.TabControl1.Controls.Add(Me.tpSize)
        Me.lblBarCodeHeight.Location = New System.Drawing.Point(10, 12)
        Me.lblBarCodeHeight.Size = New System.Drawing.Size(135, 20)
        Me.lblBarCodeHeight.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblBarCodeHeight.Text = "Bar height"
        Me.lblBarCodeHeight.Name = "lblBarCodeHeight"
        Me.tpSize.Controls.Add(Me.lblBarCodeHeight)
        Me.nbBarCodeHeight.Location = New System.Drawing.Point(150, 12)
        Me.nbBarCodeHeight.Size = New System.Drawing.Size(130, 22)
        Me.nbBarCodeHeight.Name = "nbBarCodeHeight"
        Me.tpSize.Controls.Add(Me.nbBarCodeHeight)
        Me.lblBarCodeHeightUnits.Location = New System.Drawing.Point(290, 12)
        Me.lblBarCodeHeightUnits.Size = New System.Drawing.Size(110, 20)
        Me.lblBarCodeHeightUnits.Text = "cm"
        Me.lblBarCodeHeightUnits.Name = "lblBarCodeHeightUnits"
        Me.tpSize.Controls.Add(Me.lblBarCodeHeightUnits)
        Me.lblBarWidth.Location = New System.Drawing.Point(10, 42)
        Me.lblBarWidth.Size = New System.Drawing.Size(135, 20)
        Me.lblBarWidth.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblBarWidth.Text = "X dimension"
        Me.lblBarWidth.Name = "lblBarWidth"
        Me.tpSize.Controls.Add(Me.lblBarWidth)
        Me.nbXdimension.Location = New System.Drawing.Point(150, 42)
        Me.nbXdimension.Size = New System.Drawing.Size(130, 22)
        Me.nbXdimension.Name = "nbXdimension"
        Me.tpSize.Controls.Add(Me.nbXdimension)
        Me.lblBarWidthUnits.Location = New System.Drawing.Point(290, 42)
        Me.lblBarWidthUnits.Size = New System.Drawing.Size(110, 20)
        Me.lblBarWidthUnits.Text = "cm"
        Me.lblBarWidthUnits.Name = "lblBarWidthUnits"
        Me.tpSize.Controls.Add(Me.lblBarWidthUnits)
        Me.lblBarCodeTopMargin.Location = New System.Drawing.Point(10, 72)
        Me.lblBarCodeTopMargin.Size = New System.Drawing.Size(135, 20)
        Me.lblBarCodeTopMargin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblBarCodeTopMargin.Text = "Top margin"
        Me.lblBarCodeTopMargin.Name = "lblBarCodeTopMargin"
        Me.tpSize.Controls.Add(Me.lblBarCodeTopMargin)
        Me.nbBarCodeTopMargin.Location = New System.Drawing.Point(150, 72)
        Me.nbBarCodeTopMargin.Size = New System.Drawing.Size(130, 22)
        Me.nbBarCodeTopMargin.Name = "nbBarCodeTopMargin"
        Me.tpSize.Controls.Add(Me.nbBarCodeTopMargin)
        Me.lblBarCodeTopMarginUnits.Location = New System.Drawing.Point(290, 72)
        Me.lblBarCodeTopMarginUnits.Size = New System.Drawing.Size(110, 20)
        Me.lblBarCodeTopMarginUnits.Text = "cm"
        Me.lblBarCodeTopMarginUnits.Name = "lblBarCodeTopMarginUnits"
        Me.tpSize.Controls.Add(Me.lblBarCodeTopMarginUnits)
        Me.lblBarCodeLeftMargin.Location = New System.Drawing.Point(10, 102)
        Me.lblBarCodeLeftMargin.Size = New System.Drawing.Size(135, 20)
        Me.lblBarCodeLeftMargin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblBarCodeLeftMargin.Text = "Left margin"
        Me.lblBarCodeLeftMargin.Name = "lblBarCodeLeftMargin"
        Me.tpSize.Controls.Add(Me.lblBarCodeLeftMargin)
        Me.nbBarCodeLeftMargin.Location = New System.Drawing.Point(150, 102)
        Me.nbBarCodeLeftMargin.Size = New System.Drawing.Size(130, 22)
        Me.nbBarCodeLeftMargin.Name = "nbBarCodeLeftMargin"
        Me.tpSize.Controls.Add(Me.nbBarCodeLeftMargin)
        Me.lblBarCodeLeftMarginUnits.Location = New System.Drawing.Point(290, 102)
        Me.lblBarCodeLeftMarginUnits.Size = New System.Drawing.Size(110, 20)
        Me.lblBarCodeLeftMarginUnits.Text = "cm"
        Me.lblBarCodeLeftMarginUnits.Name = "lblBarCodeLeftMarginUnits"
        Me.tpSize.Controls.Add(Me.lblBarCodeLeftMarginUnits)
        '
        'tpEncoding
        '
        Me.tpEncoding.Name = "tpEncoding"
        Me.tpEncoding.Text = "Encoding"
        Me.TabControl1.Controls.Add(Me.tpEncoding)
        Me.lblBarCodeEndoding.Location = New System.Drawing.Point(10, 12)
        Me.lblBarCodeEndoding.Size = New System.Drawing.Size(135, 20)
        Me.lblBarCodeEndoding.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblBarCodeEndoding.Text = "Symbology"
        Me.lblBarCodeEndoding.Name = "lblBarCodeEndoding"
        Me.tpEncoding.Controls.Add(Me.lblBarCodeEndoding)
        Me.cmboEncoding.Location = New System.Drawing.Point(150, 12)
        Me.cmboEncoding.Size = New System.Drawing.Size(130, 22)
        Me.cmboEncoding.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboEncoding.Name = "cmboEncoding"
        Me.tpEncoding.Controls.Add(Me.cmboEncoding)
        Me.lblCode128Set.Location = New System.Drawing.Point(10, 42)
        Me.lblCode128Set.Size = New System.Drawing.Size(135, 20)
        Me.lblCode128Set.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCode128Set.Text = "Code 128 set"
        Me.lblCode128Set.Name = "lblCode128Set"
        Me.tpEncoding.Controls.Add(Me.lblCode128Set)
        Me.cmboCode128Set.Location = New System.Drawing.Point(150, 42)
        Me.cmboCode128Set.Size = New System.Drawing.Size(130, 22)
        Me.cmboCode128Set.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboCode128Set.Items.AddRange(New Object() {"Auto", "A", "B", "C"})
        Me.cmboCode128Set.Name = "cmboCode128Set"
        Me.tpEncoding.Controls.Add(Me.cmboCode128Set)
        Me.lblUPCE.Location = New System.Drawing.Point(10, 72)
        Me.lblUPCE.Size = New System.Drawing.Size(135, 20)
        Me.lblUPCE.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblUPCE.Text = "UPC-E system"
        Me.lblUPCE.Name = "lblUPCE"
        Me.tpEncoding.Controls.Add(Me.lblUPCE)
        Me.cmboUPCE.Location = New System.Drawing.Point(150, 72)
        Me.cmboUPCE.Size = New System.Drawing.Size(130, 22)
        Me.cmboUPCE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboUPCE.Items.AddRange(New Object() {"0", "1"})
        Me.cmboUPCE.Name = "cmboUPCE"
        Me.tpEncoding.Controls.Add(Me.cmboUPCE)
        Me.lblApplyTilde.Location = New System.Drawing.Point(10, 102)
        Me.lblApplyTilde.Size = New System.Drawing.Size(135, 20)
        Me.lblApplyTilde.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblApplyTilde.Text = "Apply tilde"
        Me.lblApplyTilde.Name = "lblApplyTilde"
        Me.tpEncoding.Controls.Add(Me.lblApplyTilde)
        Me.ckApplyCode128Tilde.Location = New System.Drawing.Point(150, 102)
        Me.ckApplyCode128Tilde.Size = New System.Drawing.Size(130, 22)
        Me.ckApplyCode128Tilde.Text = " "
        Me.ckApplyCode128Tilde.Name = "ckApplyCode128Tilde"
        Me.tpEncoding.Controls.Add(Me.ckApplyCode128Tilde)
        Me.lblUseCheckDigit.Location = New System.Drawing.Point(10, 132)
        Me.lblUseCheckDigit.Size = New System.Drawing.Size(135, 20)
        Me.lblUseCheckDigit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblUseCheckDigit.Text = "Use check digit"
        Me.lblUseCheckDigit.Name = "lblUseCheckDigit"
        Me.tpEncoding.Controls.Add(Me.lblUseCheckDigit)
        Me.ckUseCheckDigit.Location = New System.Drawing.Point(150, 132)
        Me.ckUseCheckDigit.Size = New System.Drawing.Size(130, 22)
        Me.ckUseCheckDigit.Text = " "
        Me.ckUseCheckDigit.Name = "ckUseCheckDigit"
        Me.tpEncoding.Controls.Add(Me.ckUseCheckDigit)
        Me.lblUseExpandedStackSegments2.Location = New System.Drawing.Point(10, 162)
        Me.lblUseExpandedStackSegments2.Size = New System.Drawing.Size(135, 20)
        Me.lblUseExpandedStackSegments2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblUseExpandedStackSegments2.Text = "Segments per row"
        Me.lblUseExpandedStackSegments2.Name = "lblUseExpandedStackSegments2"
        Me.tpEncoding.Controls.Add(Me.lblUseExpandedStackSegments2)
        Me.nudUseExpandedStackSegments.Location = New System.Drawing.Point(150, 162)
        Me.nudUseExpandedStackSegments.Size = New System.Drawing.Size(130, 22)
        Me.nudUseExpandedStackSegments.Maximum = New Decimal(20)
        Me.nudUseExpandedStackSegments.Increment = New Decimal(2)
        Me.nudUseExpandedStackSegments.Name = "nudUseExpandedStackSegments"
        Me.tpEncoding.Controls.Add(Me.nudUseExpandedStackSegments)
        Me.lblUseExpandedStackSegments.Location = New System.Drawing.Point(290, 162)
        Me.lblUseExpandedStackSegments.Size = New System.Drawing.Size(110, 20)
        Me.lblUseExpandedStackSegments.Text = "(0 = not stacked)"
        Me.lblUseExpandedStackSegments.Name = "lblUseExpandedStackSegments"
        Me.tpEncoding.Controls.Add(Me.lblUseExpandedStackSegments)
        '
        'tpText
        '
        Me.tpText.Name = "tpText"
        Me.tpText.Text = "Text"
        Me.TabControl1.Controls.Add(Me.tpText)
        Me.lblTextVisible.Location = New System.Drawing.Point(10, 12)
        Me.lblTextVisible.Size = New System.Drawing.Size(135, 20)
        Me.lblTextVisible.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTextVisible.Text = "Show text"
        Me.lblTextVisible.Name = "lblTextVisible"
        Me.tpText.Controls.Add(Me.lblTextVisible)
        Me.rbTextVisible.Location = New System.Drawing.Point(150, 12)
        Me.rbTextVisible.Size = New System.Drawing.Size(130, 22)
        Me.rbTextVisible.Text = " "
        Me.rbTextVisible.Name = "rbTextVisible"
        Me.tpText.Controls.Add(Me.rbTextVisible)
        Me.lblTextNone.Location = New System.Drawing.Point(10, 42)
        Me.lblTextNone.Size = New System.Drawing.Size(135, 20)
        Me.lblTextNone.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTextNone.Text = "No text"
        Me.lblTextNone.Name = "lblTextNone"
        Me.tpText.Controls.Add(Me.lblTextNone)
        Me.rbTextNone.Location = New System.Drawing.Point(150, 42)
        Me.rbTextNone.Size = New System.Drawing.Size(130, 22)
        Me.rbTextNone.Text = " "
        Me.rbTextNone.Name = "rbTextNone"
        Me.tpText.Controls.Add(Me.rbTextNone)
        Me.lblFontName.Location = New System.Drawing.Point(10, 72)
        Me.lblFontName.Size = New System.Drawing.Size(135, 20)
        Me.lblFontName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblFontName.Text = "Font"
        Me.lblFontName.Name = "lblFontName"
        Me.tpText.Controls.Add(Me.lblFontName)
        Me.cmboFontNames.Location = New System.Drawing.Point(150, 72)
        Me.cmboFontNames.Size = New System.Drawing.Size(130, 22)
        Me.cmboFontNames.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboFontNames.Name = "cmboFontNames"
        Me.tpText.Controls.Add(Me.cmboFontNames)
        Me.lblFontSize.Location = New System.Drawing.Point(10, 102)
        Me.lblFontSize.Size = New System.Drawing.Size(135, 20)
        Me.lblFontSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblFontSize.Text = "Size"
        Me.lblFontSize.Name = "lblFontSize"
        Me.tpText.Controls.Add(Me.lblFontSize)
        Me.cmboFontSize.Location = New System.Drawing.Point(150, 102)
        Me.cmboFontSize.Size = New System.Drawing.Size(130, 22)
        Me.cmboFontSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboFontSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cmboFontSize.Items.AddRange(New Object() {"6", "7", "8", "9", "10", "11", "12", "14", "16", "18", "20", "24"})
        Me.cmboFontSize.Name = "cmboFontSize"
        Me.tpText.Controls.Add(Me.cmboFontSize)
        Me.lblTextMargins.Location = New System.Drawing.Point(10, 132)
        Me.lblTextMargins.Size = New System.Drawing.Size(135, 20)
        Me.lblTextMargins.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTextMargins.Text = "Text margin"
        Me.lblTextMargins.Name = "lblTextMargins"
        Me.tpText.Controls.Add(Me.lblTextMargins)
        Me.nbTextMargins.Location = New System.Drawing.Point(150, 132)
        Me.nbTextMargins.Size = New System.Drawing.Size(130, 22)
        Me.nbTextMargins.Name = "nbTextMargins"
        Me.tpText.Controls.Add(Me.nbTextMargins)
        Me.lblTextMarginUnits.Location = New System.Drawing.Point(290, 132)
        Me.lblTextMarginUnits.Size = New System.Drawing.Size(110, 20)
        Me.lblTextMarginUnits.Text = "cm"
        Me.lblTextMarginUnits.Name = "lblTextMarginUnits"
        Me.tpText.Controls.Add(Me.lblTextMarginUnits)
        Me.lblShowCheckDigit.Location = New System.Drawing.Point(10, 162)
        Me.lblShowCheckDigit.Size = New System.Drawing.Size(135, 20)
        Me.lblShowCheckDigit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblShowCheckDigit.Text = "Show check digit"
        Me.lblShowCheckDigit.Name = "lblShowCheckDigit"
        Me.tpText.Controls.Add(Me.lblShowCheckDigit)
        Me.ckShowCheckDigit.Location = New System.Drawing.Point(150, 162)
        Me.ckShowCheckDigit.Size = New System.Drawing.Size(130, 22)
        Me.ckShowCheckDigit.Text = " "
        Me.ckShowCheckDigit.Name = "ckShowCheckDigit"
        Me.tpText.Controls.Add(Me.ckShowCheckDigit)
        Me.lblShowTextAbove.Location = New System.Drawing.Point(10, 192)
        Me.lblShowTextAbove.Size = New System.Drawing.Size(135, 20)
        Me.lblShowTextAbove.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblShowTextAbove.Text = "Text above"
        Me.lblShowTextAbove.Name = "lblShowTextAbove"
        Me.tpText.Controls.Add(Me.lblShowTextAbove)
        Me.ckShowTextAbove.Location = New System.Drawing.Point(150, 192)
        Me.ckShowTextAbove.Size = New System.Drawing.Size(130, 22)
        Me.ckShowTextAbove.Text = " "
        Me.ckShowTextAbove.Name = "ckShowTextAbove"
        Me.tpText.Controls.Add(Me.ckShowTextAbove)
        '
        'tpColor
        '
        Me.tpColor.Name = "tpColor"
        Me.tpColor.Text = "Color"
        Me.TabControl1.Controls.Add(Me.tpColor)
        Me.butBarCodeColor.Location = New System.Drawing.Point(20, 12)
        Me.butBarCodeColor.Size = New System.Drawing.Size(200, 22)
        Me.butBarCodeColor.Text = "Bar color..."
        Me.butBarCodeColor.Name = "butBarCodeColor"
        Me.tpColor.Controls.Add(Me.butBarCodeColor)
        Me.butBackgroundColor.Location = New System.Drawing.Point(20, 42)
        Me.butBackgroundColor.Size = New System.Drawing.Size(200, 22)
        Me.butBackgroundColor.Text = "Background color..."
        Me.butBackgroundColor.Name = "butBackgroundColor"
        Me.tpColor.Controls.Add(Me.butBackgroundColor)
        Me.butTextColor.Location = New System.Drawing.Point(20, 72)
        Me.butTextColor.Size = New System.Drawing.Size(200, 22)
        Me.butTextColor.Text = "Text color..."
        Me.butTextColor.Name = "butTextColor"
        Me.tpColor.Controls.Add(Me.butTextColor)
        Me.ckTransparent.Location = New System.Drawing.Point(20, 102)
        Me.ckTransparent.Size = New System.Drawing.Size(200, 22)
        Me.ckTransparent.Text = "Transparent background"
        Me.ckTransparent.Name = "ckTransparent"
        Me.tpColor.Controls.Add(Me.ckTransparent)
        Me.label2.Location = New System.Drawing.Point(10, 132)
        Me.label2.Size = New System.Drawing.Size(135, 20)
        Me.label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.label2.Text = ""
        Me.label2.Name = "label2"
        Me.tpColor.Controls.Add(Me.label2)
        Me.label3.Location = New System.Drawing.Point(10, 132)
        Me.label3.Size = New System.Drawing.Size(135, 20)
        Me.label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.label3.Text = ""
        Me.label3.Name = "label3"
        Me.tpColor.Controls.Add(Me.label3)
        '
        'tpPDF417
        '
        Me.tpPDF417.Name = "tpPDF417"
        Me.tpPDF417.Text = "PDF417"
        Me.TabControl1.Controls.Add(Me.tpPDF417)
        Me.lblPDFColumns.Location = New System.Drawing.Point(10, 12)
        Me.lblPDFColumns.Size = New System.Drawing.Size(135, 20)
        Me.lblPDFColumns.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblPDFColumns.Text = "Columns"
        Me.lblPDFColumns.Name = "lblPDFColumns"
        Me.tpPDF417.Controls.Add(Me.lblPDFColumns)
        Me.nbPDFColumns.Location = New System.Drawing.Point(150, 12)
        Me.nbPDFColumns.Size = New System.Drawing.Size(130, 22)
        Me.nbPDFColumns.Name = "nbPDFColumns"
        Me.tpPDF417.Controls.Add(Me.nbPDFColumns)
        Me.lblPDFRows.Location = New System.Drawing.Point(10, 42)
        Me.lblPDFRows.Size = New System.Drawing.Size(135, 20)
        Me.lblPDFRows.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblPDFRows.Text = "Rows"
        Me.lblPDFRows.Name = "lblPDFRows"
        Me.tpPDF417.Controls.Add(Me.lblPDFRows)
        Me.nbPDFRows.Location = New System.Drawing.Point(150, 42)
        Me.nbPDFRows.Size = New System.Drawing.Size(130, 22)
        Me.nbPDFRows.Name = "nbPDFRows"
        Me.tpPDF417.Controls.Add(Me.nbPDFRows)
        Me.lblPDFEC.Location = New System.Drawing.Point(10, 72)
        Me.lblPDFEC.Size = New System.Drawing.Size(135, 20)
        Me.lblPDFEC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblPDFEC.Text = "Error correction level"
        Me.lblPDFEC.Name = "lblPDFEC"
        Me.tpPDF417.Controls.Add(Me.lblPDFEC)
        Me.nbECLevel.Location = New System.Drawing.Point(150, 72)
        Me.nbECLevel.Size = New System.Drawing.Size(130, 22)
        Me.nbECLevel.Name = "nbECLevel"
        Me.tpPDF417.Controls.Add(Me.nbECLevel)
        Me.lblXtoYRatio.Location = New System.Drawing.Point(10, 102)
        Me.lblXtoYRatio.Size = New System.Drawing.Size(135, 20)
        Me.lblXtoYRatio.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblXtoYRatio.Text = "Row height (X)"
        Me.lblXtoYRatio.Name = "lblXtoYRatio"
        Me.tpPDF417.Controls.Add(Me.lblXtoYRatio)
        Me.nbXtoYRatio.Location = New System.Drawing.Point(150, 102)
        Me.nbXtoYRatio.Size = New System.Drawing.Size(130, 22)
        Me.nbXtoYRatio.Name = "nbXtoYRatio"
        Me.tpPDF417.Controls.Add(Me.nbXtoYRatio)
        Me.lblPDFMode.Location = New System.Drawing.Point(10, 132)
        Me.lblPDFMode.Size = New System.Drawing.Size(135, 20)
        Me.lblPDFMode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblPDFMode.Text = "Mode"
        Me.lblPDFMode.Name = "lblPDFMode"
        Me.tpPDF417.Controls.Add(Me.lblPDFMode)
        Me.cboPDFMode.Location = New System.Drawing.Point(150, 132)
        Me.cboPDFMode.Size = New System.Drawing.Size(130, 22)
        Me.cboPDFMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPDFMode.Items.AddRange(New Object() {"Text", "Binary"})
        Me.cboPDFMode.Name = "cboPDFMode"
        Me.tpPDF417.Controls.Add(Me.cboPDFMode)
        Me.lblTruncated.Location = New System.Drawing.Point(10, 162)
        Me.lblTruncated.Size = New System.Drawing.Size(135, 20)
        Me.lblTruncated.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTruncated.Text = "Truncated"
        Me.lblTruncated.Name = "lblTruncated"
        Me.tpPDF417.Controls.Add(Me.lblTruncated)
        Me.chkTruncated.Location = New System.Drawing.Point(150, 162)
        Me.chkTruncated.Size = New System.Drawing.Size(130, 22)
        Me.chkTruncated.Text = " "
        Me.chkTruncated.Name = "chkTruncated"
        Me.tpPDF417.Controls.Add(Me.chkTruncated)
        Me.lblAppyTildePDF.Location = New System.Drawing.Point(10, 192)
        Me.lblAppyTildePDF.Size = New System.Drawing.Size(135, 20)
        Me.lblAppyTildePDF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblAppyTildePDF.Text = "Apply tilde"
        Me.lblAppyTildePDF.Name = "lblAppyTildePDF"
        Me.tpPDF417.Controls.Add(Me.lblAppyTildePDF)
        Me.chkApplyTildePDF.Location = New System.Drawing.Point(150, 192)
        Me.chkApplyTildePDF.Size = New System.Drawing.Size(130, 22)
        Me.chkApplyTildePDF.Text = " "
        Me.chkApplyTildePDF.Name = "chkApplyTildePDF"
        Me.tpPDF417.Controls.Add(Me.chkApplyTildePDF)
        '
        'tpDATABARComposites
        '
        Me.tpDATABARComposites.Name = "tpDATABARComposites"
        Me.tpDATABARComposites.Text = "Composite"
        Me.TabControl1.Controls.Add(Me.tpDATABARComposites)
        Me.Label28.Location = New System.Drawing.Point(10, 12)
        Me.Label28.Size = New System.Drawing.Size(135, 20)
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label28.Text = "Composite data"
        Me.Label28.Name = "Label28"
        Me.tpDATABARComposites.Controls.Add(Me.Label28)
        Me.txtCompositeData.Location = New System.Drawing.Point(150, 12)
        Me.txtCompositeData.Size = New System.Drawing.Size(280, 22)
        Me.txtCompositeData.Name = "txtCompositeData"
        Me.tpDATABARComposites.Controls.Add(Me.txtCompositeData)
        Me.chkIncludeAI.Location = New System.Drawing.Point(20, 42)
        Me.chkIncludeAI.Size = New System.Drawing.Size(200, 22)
        Me.chkIncludeAI.Text = "Include AI in text"
        Me.chkIncludeAI.Name = "chkIncludeAI"
        Me.tpDATABARComposites.Controls.Add(Me.chkIncludeAI)
        Me.chkIncludeLinkageFlag.Location = New System.Drawing.Point(20, 72)
        Me.chkIncludeLinkageFlag.Size = New System.Drawing.Size(200, 22)
        Me.chkIncludeLinkageFlag.Text = "Include linkage flag in text"
        Me.chkIncludeLinkageFlag.Name = "chkIncludeLinkageFlag"
        Me.tpDATABARComposites.Controls.Add(Me.chkIncludeLinkageFlag)
        '
        'tpTopCaption
        '
        Me.tpTopCaption.Name = "tpTopCaption"
        Me.tpTopCaption.Text = "Top Caption"
        Me.TabControl1.Controls.Add(Me.tpTopCaption)
        Me.Label15.Location = New System.Drawing.Point(10, 12)
        Me.Label15.Size = New System.Drawing.Size(135, 20)
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label15.Text = "Caption"
        Me.Label15.Name = "Label15"
        Me.tpTopCaption.Controls.Add(Me.Label15)
        Me.txtUpperCaption.Location = New System.Drawing.Point(150, 12)
        Me.txtUpperCaption.Size = New System.Drawing.Size(130, 22)
        Me.txtUpperCaption.Name = "txtUpperCaption"
        Me.tpTopCaption.Controls.Add(Me.txtUpperCaption)
        Me.Label16.Location = New System.Drawing.Point(10, 42)
        Me.Label16.Size = New System.Drawing.Size(135, 20)
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label16.Text = "Space"
        Me.Label16.Name = "Label16"
        Me.tpTopCaption.Controls.Add(Me.Label16)
        Me.txtUpperSpace.Location = New System.Drawing.Point(150, 42)
        Me.txtUpperSpace.Size = New System.Drawing.Size(130, 22)
        Me.txtUpperSpace.Name = "txtUpperSpace"
        Me.tpTopCaption.Controls.Add(Me.txtUpperSpace)
        Me.lblTopCaptionSpaceUnit.Location = New System.Drawing.Point(290, 42)
        Me.lblTopCaptionSpaceUnit.Size = New System.Drawing.Size(110, 20)
        Me.lblTopCaptionSpaceUnit.Text = "cm"
        Me.lblTopCaptionSpaceUnit.Name = "lblTopCaptionSpaceUnit"
        Me.tpTopCaption.Controls.Add(Me.lblTopCaptionSpaceUnit)
        Me.Label17.Location = New System.Drawing.Point(10, 72)
        Me.Label17.Size = New System.Drawing.Size(135, 20)
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label17.Text = "Alignment"
        Me.Label17.Name = "Label17"
        Me.tpTopCaption.Controls.Add(Me.Label17)
        Me.cboUpperAlignment.Location = New System.Drawing.Point(150, 72)
        Me.cboUpperAlignment.Size = New System.Drawing.Size(130, 22)
        Me.cboUpperAlignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUpperAlignment.Items.AddRange(New Object() {"Left", "Center", "Right"})
        Me.cboUpperAlignment.Name = "cboUpperAlignment"
        Me.tpTopCaption.Controls.Add(Me.cboUpperAlignment)
        Me.Label18.Location = New System.Drawing.Point(10, 102)
        Me.Label18.Size = New System.Drawing.Size(135, 20)
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label18.Text = "Color"
        Me.Label18.Name = "Label18"
        Me.tpTopCaption.Controls.Add(Me.Label18)
        Me.cmdSetUpperColor.Location = New System.Drawing.Point(150, 102)
        Me.cmdSetUpperColor.Size = New System.Drawing.Size(130, 22)
        Me.cmdSetUpperColor.Text = "Color..."
        Me.cmdSetUpperColor.Name = "cmdSetUpperColor"
        Me.tpTopCaption.Controls.Add(Me.cmdSetUpperColor)
        Me.lblUpperCaptionColor.Location = New System.Drawing.Point(290, 102)
        Me.lblUpperCaptionColor.Size = New System.Drawing.Size(110, 20)
        Me.lblUpperCaptionColor.Text = " "
        Me.lblUpperCaptionColor.Name = "lblUpperCaptionColor"
        Me.tpTopCaption.Controls.Add(Me.lblUpperCaptionColor)
        Me.lblUpperCaptionFont.Location = New System.Drawing.Point(10, 132)
        Me.lblUpperCaptionFont.Size = New System.Drawing.Size(135, 20)
        Me.lblUpperCaptionFont.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblUpperCaptionFont.Text = "Font"
        Me.lblUpperCaptionFont.Name = "lblUpperCaptionFont"
        Me.tpTopCaption.Controls.Add(Me.lblUpperCaptionFont)
        Me.cmdUpperCaptionFont.Location = New System.Drawing.Point(150, 132)
        Me.cmdUpperCaptionFont.Size = New System.Drawing.Size(130, 22)
        Me.cmdUpperCaptionFont.Text = "Font..."
        Me.cmdUpperCaptionFont.Name = "cmdUpperCaptionFont"
        Me.tpTopCaption.Controls.Add(Me.cmdUpperCaptionFont)
        '
        'tpBottomCaption
        '
        Me.tpBottomCaption.Name = "tpBottomCaption"
        Me.tpBottomCaption.Text = "Bottom Caption"
        Me.TabControl1.Controls.Add(Me.tpBottomCaption)
        Me.label5.Location = New System.Drawing.Point(10, 12)
        Me.label5.Size = New System.Drawing.Size(135, 20)
        Me.label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.label5.Text = "Caption"
        Me.label5.Name = "label5"
        Me.tpBottomCaption.Controls.Add(Me.label5)
        Me.txtBottomCaption.Location = New System.Drawing.Point(150, 12)
        Me.txtBottomCaption.Size = New System.Drawing.Size(130, 22)
        Me.txtBottomCaption.Name = "txtBottomCaption"
        Me.tpBottomCaption.Controls.Add(Me.txtBottomCaption)
        Me.label6.Location = New System.Drawing.Point(10, 42)
        Me.label6.Size = New System.Drawing.Size(135, 20)
        Me.label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.label6.Text = "Space"
        Me.label6.Name = "label6"
        Me.tpBottomCaption.Controls.Add(Me.label6)
        Me.txtBottomSpace.Location = New System.Drawing.Point(150, 42)
        Me.txtBottomSpace.Size = New System.Drawing.Size(130, 22)
        Me.txtBottomSpace.Name = "txtBottomSpace"
        Me.tpBottomCaption.Controls.Add(Me.txtBottomSpace)
        Me.lblBottomCaptionSpaceUnit.Location = New System.Drawing.Point(290, 42)
        Me.lblBottomCaptionSpaceUnit.Size = New System.Drawing.Size(110, 20)
        Me.lblBottomCaptionSpaceUnit.Text = "cm"
        Me.lblBottomCaptionSpaceUnit.Name = "lblBottomCaptionSpaceUnit"
        Me.tpBottomCaption.Controls.Add(Me.lblBottomCaptionSpaceUnit)
        Me.label7.Location = New System.Drawing.Point(10, 72)
        Me.label7.Size = New System.Drawing.Size(135, 20)
        Me.label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.label7.Text = "Alignment"
        Me.label7.Name = "label7"
        Me.tpBottomCaption.Controls.Add(Me.label7)
        Me.cboBottomAlignment.Location = New System.Drawing.Point(150, 72)
        Me.cboBottomAlignment.Size = New System.Drawing.Size(130, 22)
        Me.cboBottomAlignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBottomAlignment.Items.AddRange(New Object() {"Left", "Center", "Right"})
        Me.cboBottomAlignment.Name = "cboBottomAlignment"
        Me.tpBottomCaption.Controls.Add(Me.cboBottomAlignment)
        Me.label8.Location = New System.Drawing.Point(10, 102)
        Me.label8.Size = New System.Drawing.Size(135, 20)
        Me.label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.label8.Text = "Color"
        Me.label8.Name = "label8"
        Me.tpBottomCaption.Controls.Add(Me.label8)
        Me.cmdSetBottomColor.Location = New System.Drawing.Point(150, 102)
        Me.cmdSetBottomColor.Size = New System.Drawing.Size(130, 22)
        Me.cmdSetBottomColor.Text = "Color..."
        Me.cmdSetBottomColor.Name = "cmdSetBottomColor"
        Me.tpBottomCaption.Controls.Add(Me.cmdSetBottomColor)
        Me.lblBottomCaptionColor.Location = New System.Drawing.Point(290, 102)
        Me.lblBottomCaptionColor.Size = New System.Drawing.Size(110, 20)
        Me.lblBottomCaptionColor.Text = " "
        Me.lblBottomCaptionColor.Name = "lblBottomCaptionColor"
        Me.tpBottomCaption.Controls.Add(Me.lblBottomCaptionColor)
        Me.cmdCaptionFontBottom.Location = New System.Drawing.Point(150, 132)
        Me.cmdCaptionFontBottom.Size = New System.Drawing.Size(130, 22)
        Me.cmdCaptionFontBottom.Text = "Font..."
        Me.cmdCaptionFontBottom.Name = "cmdCaptionFontBottom"
        Me.tpBottomCaption.Controls.Add(Me.cmdCaptionFontBottom)
        Me.butOK.Location = New System.Drawing.Point(220, 345)
        Me.butOK.Size = New System.Drawing.Size(78, 25)
        Me.butOK.Text = "OK"
        Me.butOK.Name = "butOK"
        Me.butCancel.Location = New System.Drawing.Point(305, 345)
        Me.butCancel.Size = New System.Drawing.Size(78, 25)
        Me.butCancel.Text = "Cancel"
        Me.butCancel.Name = "butCancel"
        Me.butApply.Location = New System.Drawing.Point(390, 345)
        Me.butApply.Size = New System.Drawing.Size(78, 25)
        Me.butApply.Text = "Apply"
        Me.butApply.Name = "butApply"
        AddHandler Me.cmbAngle.SelectedIndexChanged, AddressOf Me.cmbAngle_SelectedIndexChanged
        AddHandler Me.cmboEncoding.SelectedIndexChanged, AddressOf Me.cmboEncoding_SelectedIndexChanged
        AddHandler Me.ckUseCheckDigit.CheckedChanged, AddressOf Me.ckUseCheckDigit_CheckedChanged
        AddHandler Me.rbTextVisible.Click, AddressOf Me.showFontSizeSelection
        AddHandler Me.rbTextNone.Click, AddressOf Me.hideFontSizeSelection
        AddHandler Me.butBackgroundColor.Click, AddressOf Me.butBackgroundColor_Click
        AddHandler Me.butBarCodeColor.Click, AddressOf Me.butBarCodeColor_Click
        AddHandler Me.butTextColor.Click, AddressOf Me.butTextColor_Click
        AddHandler Me.butApply.Click, AddressOf Me.butApply_Click
        AddHandler Me.butOK.Click, AddressOf Me.butOK_Click
        AddHandler Me.butCancel.Click, AddressOf Me.butCancel_Click
        AddHandler Me.cmdSetUpperColor.Click, AddressOf Me.cmdSetUpperColor_Click
        AddHandler Me.cmdUpperCaptionFont.Click, AddressOf Me.cmdCaptionFont_Click
        AddHandler Me.cmdSetBottomColor.Click, AddressOf Me.cmdSetLowerColor_Click
        AddHandler Me.cmdCaptionFontBottom.Click, AddressOf Me.cmdCaptionFontBottom_Click
        AddHandler Me.nbPDFColumns.ValueChanged, AddressOf Me.nbPDFColumns_Change
        AddHandler Me.nbPDFRows.ValueChanged, AddressOf Me.nbPDFRows_Change
        AddHandler Me.nbECLevel.ValueChanged, AddressOf Me.nbPDFEC_Change
        AddHandler Me.nbXtoYRatio.ValueChanged, AddressOf Me.nbXtoYRatio_Change
        AddHandler Me.lblTextNone.Click, AddressOf Me.lblTextNone_Click
        AddHandler Me.lblShowCheckDigit.Click, AddressOf Me.lblShowCheckDigit_Click
        AddHandler Me.lblApplyTilde.Click, AddressOf Me.lblApplyTilde_Click
        AddHandler Me.lblUseCheckDigit.Click, AddressOf Me.lblUseCheckDigit_Click
        AddHandler Me.lblTruncated.Click, AddressOf Me.lblTruncated_Click
        AddHandler Me.lblAppyTildePDF.Click, AddressOf Me.lblAppyTildePDF_Click
        AddHandler Me.lblTextVisible.Click, AddressOf Me.lblTextVisible_Click
        '
        'frmBarcodeProperties
        '
        Me.ClientSize = New System.Drawing.Size(476, 378)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butApply)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBarcodeProperties"
        Me.Text = "GS1 DataBar Properties"
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

End Class
End Namespace
