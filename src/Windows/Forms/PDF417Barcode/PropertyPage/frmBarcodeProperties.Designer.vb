Namespace Windows.Forms.PDF417Barcode.PropertyPage
Partial Class frmBarcodeProperties
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        mBarcode = Nothing
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tpPositionAndValue As System.Windows.Forms.TabPage
    Friend WithEvents tpPDF417 As System.Windows.Forms.TabPage
    Friend WithEvents tpSize As System.Windows.Forms.TabPage
    Friend WithEvents tpColor As System.Windows.Forms.TabPage
    Friend WithEvents tpTopCaption As System.Windows.Forms.TabPage
    Friend WithEvents tpBottomCaption As System.Windows.Forms.TabPage
    Friend WithEvents lblLeft As System.Windows.Forms.Label
    Friend WithEvents nbLeft As NumberBox
    Friend WithEvents lblLeftUnits As System.Windows.Forms.Label
    Friend WithEvents lblTop As System.Windows.Forms.Label
    Friend WithEvents nbTop As NumberBox
    Friend WithEvents lblTopUnits As System.Windows.Forms.Label
    Friend WithEvents lblAngle As System.Windows.Forms.Label
    Friend WithEvents cmbAngle As System.Windows.Forms.ComboBox
    Friend WithEvents lblDataToEncode As System.Windows.Forms.Label
    Friend WithEvents txDataToEncode As System.Windows.Forms.TextBox
    Friend WithEvents lblPDFMode As System.Windows.Forms.Label
    Friend WithEvents cmboPDFMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblPDFErrorCorrectionLevel As System.Windows.Forms.Label
    Friend WithEvents cmboPDFErrorCorrectionLevel As System.Windows.Forms.ComboBox
    Friend WithEvents lblPDFColumns As System.Windows.Forms.Label
    Friend WithEvents nudPDFColumns As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblPDFRows As System.Windows.Forms.Label
    Friend WithEvents nudPDFRows As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblXtoYRatio As System.Windows.Forms.Label
    Friend WithEvents nbXtoYRatio As NumberBox
    Friend WithEvents lblPDFTruncated As System.Windows.Forms.Label
    Friend WithEvents ckPDFTruncated As System.Windows.Forms.CheckBox
    Friend WithEvents lblPDFApplyTilde As System.Windows.Forms.Label
    Friend WithEvents ckPDFApplyTilde As System.Windows.Forms.CheckBox
    Friend WithEvents lblMacroPDFEnable As System.Windows.Forms.Label
    Friend WithEvents ckMacroPDFEnable As System.Windows.Forms.CheckBox
    Friend WithEvents lblMacroPDFSegmentIndex As System.Windows.Forms.Label
    Friend WithEvents nudMacroPDFSegmentIndex As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblMacroPDFFileID As System.Windows.Forms.Label
    Friend WithEvents nudMacroPDFFileID As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblMacroPDFLastSegment As System.Windows.Forms.Label
    Friend WithEvents ckMacroPDFLastSegment As System.Windows.Forms.CheckBox
    Friend WithEvents lblXDim As System.Windows.Forms.Label
    Friend WithEvents nbXDim As NumberBox
    Friend WithEvents lblXDimUnits As System.Windows.Forms.Label
    Friend WithEvents lblLeftMargin As System.Windows.Forms.Label
    Friend WithEvents nbLeftMargin As NumberBox
    Friend WithEvents lblLeftMarginUnits As System.Windows.Forms.Label
    Friend WithEvents lblTopMargin As System.Windows.Forms.Label
    Friend WithEvents nbTopMargin As NumberBox
    Friend WithEvents lblTopMarginUnits As System.Windows.Forms.Label
    Friend WithEvents butBarCodeColor As System.Windows.Forms.Button
    Friend WithEvents butBackgroundColor As System.Windows.Forms.Button
    Friend WithEvents ckTransparent As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblTopCaption As System.Windows.Forms.Label
    Friend WithEvents txtUpperCaption As System.Windows.Forms.TextBox
    Friend WithEvents lblTopCaptionAlign As System.Windows.Forms.Label
    Friend WithEvents cboUpperAlignment As System.Windows.Forms.ComboBox
    Friend WithEvents lblTopCaptionColorText As System.Windows.Forms.Label
    Friend WithEvents lblUpperCaptionColor As System.Windows.Forms.Label
    Friend WithEvents cmdSetUpperColor As System.Windows.Forms.Button
    Friend WithEvents lblTopCaptionSpace As System.Windows.Forms.Label
    Friend WithEvents nbUpperSpace As NumberBox
    Friend WithEvents lblTopCaptionSpaceUnit As System.Windows.Forms.Label
    Friend WithEvents cmdUpperCaptionFont As System.Windows.Forms.Button
    Friend WithEvents lblBottomCaption As System.Windows.Forms.Label
    Friend WithEvents txtBottomCaption As System.Windows.Forms.TextBox
    Friend WithEvents lblBottomCaptionAlign As System.Windows.Forms.Label
    Friend WithEvents cboBottomAlignment As System.Windows.Forms.ComboBox
    Friend WithEvents lblBottomCaptionColorText As System.Windows.Forms.Label
    Friend WithEvents lblBottomCaptionColor As System.Windows.Forms.Label
    Friend WithEvents cmdSetBottomColor As System.Windows.Forms.Button
    Friend WithEvents lblBottomCaptionSpace As System.Windows.Forms.Label
    Friend WithEvents nbBottomSpace As NumberBox
    Friend WithEvents lblBottomCaptionSpaceUnit As System.Windows.Forms.Label
    Friend WithEvents cmdCaptionFontBottom As System.Windows.Forms.Button
    Friend WithEvents butOK As System.Windows.Forms.Button
    Friend WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents butApply As System.Windows.Forms.Button
    Friend WithEvents colorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents fontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents toolTip1 As System.Windows.Forms.ToolTip

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tpPositionAndValue = New System.Windows.Forms.TabPage()
        Me.tpPDF417 = New System.Windows.Forms.TabPage()
        Me.tpSize = New System.Windows.Forms.TabPage()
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
        Me.lblPDFMode = New System.Windows.Forms.Label()
        Me.cmboPDFMode = New System.Windows.Forms.ComboBox()
        Me.lblPDFErrorCorrectionLevel = New System.Windows.Forms.Label()
        Me.cmboPDFErrorCorrectionLevel = New System.Windows.Forms.ComboBox()
        Me.lblPDFColumns = New System.Windows.Forms.Label()
        Me.nudPDFColumns = New System.Windows.Forms.NumericUpDown()
        Me.lblPDFRows = New System.Windows.Forms.Label()
        Me.nudPDFRows = New System.Windows.Forms.NumericUpDown()
        Me.lblXtoYRatio = New System.Windows.Forms.Label()
        Me.nbXtoYRatio = New NumberBox()
        Me.lblPDFTruncated = New System.Windows.Forms.Label()
        Me.ckPDFTruncated = New System.Windows.Forms.CheckBox()
        Me.lblPDFApplyTilde = New System.Windows.Forms.Label()
        Me.ckPDFApplyTilde = New System.Windows.Forms.CheckBox()
        Me.lblMacroPDFEnable = New System.Windows.Forms.Label()
        Me.ckMacroPDFEnable = New System.Windows.Forms.CheckBox()
        Me.lblMacroPDFSegmentIndex = New System.Windows.Forms.Label()
        Me.nudMacroPDFSegmentIndex = New System.Windows.Forms.NumericUpDown()
        Me.lblMacroPDFFileID = New System.Windows.Forms.Label()
        Me.nudMacroPDFFileID = New System.Windows.Forms.NumericUpDown()
        Me.lblMacroPDFLastSegment = New System.Windows.Forms.Label()
        Me.ckMacroPDFLastSegment = New System.Windows.Forms.CheckBox()
        Me.lblXDim = New System.Windows.Forms.Label()
        Me.nbXDim = New NumberBox()
        Me.lblXDimUnits = New System.Windows.Forms.Label()
        Me.lblLeftMargin = New System.Windows.Forms.Label()
        Me.nbLeftMargin = New NumberBox()
        Me.lblLeftMarginUnits = New System.Windows.Forms.Label()
        Me.lblTopMargin = New System.Windows.Forms.Label()
        Me.nbTopMargin = New NumberBox()
        Me.lblTopMarginUnits = New System.Windows.Forms.Label()
        Me.butBarCodeColor = New System.Windows.Forms.Button()
        Me.butBackgroundColor = New System.Windows.Forms.Button()
        Me.ckTransparent = New System.Windows.Forms.CheckBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblTopCaption = New System.Windows.Forms.Label()
        Me.txtUpperCaption = New System.Windows.Forms.TextBox()
        Me.lblTopCaptionAlign = New System.Windows.Forms.Label()
        Me.cboUpperAlignment = New System.Windows.Forms.ComboBox()
        Me.lblTopCaptionColorText = New System.Windows.Forms.Label()
        Me.lblUpperCaptionColor = New System.Windows.Forms.Label()
        Me.cmdSetUpperColor = New System.Windows.Forms.Button()
        Me.lblTopCaptionSpace = New System.Windows.Forms.Label()
        Me.nbUpperSpace = New NumberBox()
        Me.lblTopCaptionSpaceUnit = New System.Windows.Forms.Label()
        Me.cmdUpperCaptionFont = New System.Windows.Forms.Button()
        Me.lblBottomCaption = New System.Windows.Forms.Label()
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
        'lblLeft
        '
        Me.lblLeft.Location = New System.Drawing.Point(8, 15)
        Me.lblLeft.Name = "lblLeft"
        Me.lblLeft.Size = New System.Drawing.Size(130, 16)
        Me.lblLeft.Text = "Left:"
        Me.lblLeft.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nbLeft
        '
        Me.nbLeft.Location = New System.Drawing.Point(144, 12)
        Me.nbLeft.Name = "nbLeft"
        Me.nbLeft.Size = New System.Drawing.Size(80, 20)
        '
        'lblLeftUnits
        '
        Me.lblLeftUnits.Location = New System.Drawing.Point(228, 15)
        Me.lblLeftUnits.Name = "lblLeftUnits"
        Me.lblLeftUnits.Size = New System.Drawing.Size(40, 16)
        Me.lblLeftUnits.Text = "cm"
        Me.lblLeftUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTop
        '
        Me.lblTop.Location = New System.Drawing.Point(8, 43)
        Me.lblTop.Name = "lblTop"
        Me.lblTop.Size = New System.Drawing.Size(130, 16)
        Me.lblTop.Text = "Top:"
        Me.lblTop.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nbTop
        '
        Me.nbTop.Location = New System.Drawing.Point(144, 40)
        Me.nbTop.Name = "nbTop"
        Me.nbTop.Size = New System.Drawing.Size(80, 20)
        '
        'lblTopUnits
        '
        Me.lblTopUnits.Location = New System.Drawing.Point(228, 43)
        Me.lblTopUnits.Name = "lblTopUnits"
        Me.lblTopUnits.Size = New System.Drawing.Size(40, 16)
        Me.lblTopUnits.Text = "cm"
        Me.lblTopUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAngle
        '
        Me.lblAngle.Location = New System.Drawing.Point(8, 71)
        Me.lblAngle.Name = "lblAngle"
        Me.lblAngle.Size = New System.Drawing.Size(130, 16)
        Me.lblAngle.Text = "Angle:"
        Me.lblAngle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbAngle
        '
        Me.cmbAngle.Location = New System.Drawing.Point(144, 68)
        Me.cmbAngle.Name = "cmbAngle"
        Me.cmbAngle.Size = New System.Drawing.Size(80, 20)
        Me.cmbAngle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAngle.Items.AddRange(New Object() {"0", "90", "180", "270"})
        '
        'lblDataToEncode
        '
        Me.lblDataToEncode.Location = New System.Drawing.Point(8, 100)
        Me.lblDataToEncode.Name = "lblDataToEncode"
        Me.lblDataToEncode.Size = New System.Drawing.Size(200, 16)
        Me.lblDataToEncode.Text = "Data to encode:"
        Me.lblDataToEncode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txDataToEncode
        '
        Me.txDataToEncode.Location = New System.Drawing.Point(8, 120)
        Me.txDataToEncode.Name = "txDataToEncode"
        Me.txDataToEncode.Size = New System.Drawing.Size(370, 150)
        Me.txDataToEncode.Multiline = True
        Me.txDataToEncode.AcceptsReturn = True
        Me.txDataToEncode.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        '
        'lblPDFMode
        '
        Me.lblPDFMode.Location = New System.Drawing.Point(8, 13)
        Me.lblPDFMode.Name = "lblPDFMode"
        Me.lblPDFMode.Size = New System.Drawing.Size(130, 16)
        Me.lblPDFMode.Text = "Mode:"
        Me.lblPDFMode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmboPDFMode
        '
        Me.cmboPDFMode.Location = New System.Drawing.Point(144, 10)
        Me.cmboPDFMode.Name = "cmboPDFMode"
        Me.cmboPDFMode.Size = New System.Drawing.Size(120, 20)
        Me.cmboPDFMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboPDFMode.Items.AddRange(New Object() {"Text", "Binary"})
        '
        'lblPDFErrorCorrectionLevel
        '
        Me.lblPDFErrorCorrectionLevel.Location = New System.Drawing.Point(8, 39)
        Me.lblPDFErrorCorrectionLevel.Name = "lblPDFErrorCorrectionLevel"
        Me.lblPDFErrorCorrectionLevel.Size = New System.Drawing.Size(130, 16)
        Me.lblPDFErrorCorrectionLevel.Text = "Error correction:"
        Me.lblPDFErrorCorrectionLevel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmboPDFErrorCorrectionLevel
        '
        Me.cmboPDFErrorCorrectionLevel.Location = New System.Drawing.Point(144, 36)
        Me.cmboPDFErrorCorrectionLevel.Name = "cmboPDFErrorCorrectionLevel"
        Me.cmboPDFErrorCorrectionLevel.Size = New System.Drawing.Size(120, 20)
        Me.cmboPDFErrorCorrectionLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboPDFErrorCorrectionLevel.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8"})
        '
        'lblPDFColumns
        '
        Me.lblPDFColumns.Location = New System.Drawing.Point(8, 65)
        Me.lblPDFColumns.Name = "lblPDFColumns"
        Me.lblPDFColumns.Size = New System.Drawing.Size(130, 16)
        Me.lblPDFColumns.Text = "Columns (0 = auto):"
        Me.lblPDFColumns.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudPDFColumns
        '
        Me.nudPDFColumns.Location = New System.Drawing.Point(144, 62)
        Me.nudPDFColumns.Name = "nudPDFColumns"
        Me.nudPDFColumns.Size = New System.Drawing.Size(60, 20)
        Me.nudPDFColumns.Maximum = New Decimal(30)
        '
        'lblPDFRows
        '
        Me.lblPDFRows.Location = New System.Drawing.Point(8, 91)
        Me.lblPDFRows.Name = "lblPDFRows"
        Me.lblPDFRows.Size = New System.Drawing.Size(130, 16)
        Me.lblPDFRows.Text = "Rows (0 = auto):"
        Me.lblPDFRows.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudPDFRows
        '
        Me.nudPDFRows.Location = New System.Drawing.Point(144, 88)
        Me.nudPDFRows.Name = "nudPDFRows"
        Me.nudPDFRows.Size = New System.Drawing.Size(60, 20)
        Me.nudPDFRows.Maximum = New Decimal(90)
        '
        'lblXtoYRatio
        '
        Me.lblXtoYRatio.Location = New System.Drawing.Point(8, 117)
        Me.lblXtoYRatio.Name = "lblXtoYRatio"
        Me.lblXtoYRatio.Size = New System.Drawing.Size(130, 16)
        Me.lblXtoYRatio.Text = "Row height / X:"
        Me.lblXtoYRatio.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nbXtoYRatio
        '
        Me.nbXtoYRatio.Location = New System.Drawing.Point(144, 114)
        Me.nbXtoYRatio.Name = "nbXtoYRatio"
        Me.nbXtoYRatio.Size = New System.Drawing.Size(60, 20)
        '
        'lblPDFTruncated
        '
        Me.lblPDFTruncated.Location = New System.Drawing.Point(8, 143)
        Me.lblPDFTruncated.Name = "lblPDFTruncated"
        Me.lblPDFTruncated.Size = New System.Drawing.Size(130, 16)
        Me.lblPDFTruncated.Text = "Truncated:"
        Me.lblPDFTruncated.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ckPDFTruncated
        '
        Me.ckPDFTruncated.Location = New System.Drawing.Point(144, 140)
        Me.ckPDFTruncated.Name = "ckPDFTruncated"
        Me.ckPDFTruncated.Size = New System.Drawing.Size(20, 20)
        '
        'lblPDFApplyTilde
        '
        Me.lblPDFApplyTilde.Location = New System.Drawing.Point(8, 167)
        Me.lblPDFApplyTilde.Name = "lblPDFApplyTilde"
        Me.lblPDFApplyTilde.Size = New System.Drawing.Size(130, 16)
        Me.lblPDFApplyTilde.Text = "Apply tilde:"
        Me.lblPDFApplyTilde.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ckPDFApplyTilde
        '
        Me.ckPDFApplyTilde.Location = New System.Drawing.Point(144, 164)
        Me.ckPDFApplyTilde.Name = "ckPDFApplyTilde"
        Me.ckPDFApplyTilde.Size = New System.Drawing.Size(20, 20)
        '
        'lblMacroPDFEnable
        '
        Me.lblMacroPDFEnable.Location = New System.Drawing.Point(8, 191)
        Me.lblMacroPDFEnable.Name = "lblMacroPDFEnable"
        Me.lblMacroPDFEnable.Size = New System.Drawing.Size(130, 16)
        Me.lblMacroPDFEnable.Text = "Macro PDF417:"
        Me.lblMacroPDFEnable.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ckMacroPDFEnable
        '
        Me.ckMacroPDFEnable.Location = New System.Drawing.Point(144, 188)
        Me.ckMacroPDFEnable.Name = "ckMacroPDFEnable"
        Me.ckMacroPDFEnable.Size = New System.Drawing.Size(20, 20)
        '
        'lblMacroPDFSegmentIndex
        '
        Me.lblMacroPDFSegmentIndex.Location = New System.Drawing.Point(8, 215)
        Me.lblMacroPDFSegmentIndex.Name = "lblMacroPDFSegmentIndex"
        Me.lblMacroPDFSegmentIndex.Size = New System.Drawing.Size(130, 16)
        Me.lblMacroPDFSegmentIndex.Text = "Segment index:"
        Me.lblMacroPDFSegmentIndex.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudMacroPDFSegmentIndex
        '
        Me.nudMacroPDFSegmentIndex.Location = New System.Drawing.Point(144, 212)
        Me.nudMacroPDFSegmentIndex.Name = "nudMacroPDFSegmentIndex"
        Me.nudMacroPDFSegmentIndex.Size = New System.Drawing.Size(80, 20)
        Me.nudMacroPDFSegmentIndex.Maximum = New Decimal(99998)
        '
        'lblMacroPDFFileID
        '
        Me.lblMacroPDFFileID.Location = New System.Drawing.Point(8, 241)
        Me.lblMacroPDFFileID.Name = "lblMacroPDFFileID"
        Me.lblMacroPDFFileID.Size = New System.Drawing.Size(130, 16)
        Me.lblMacroPDFFileID.Text = "File ID:"
        Me.lblMacroPDFFileID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudMacroPDFFileID
        '
        Me.nudMacroPDFFileID.Location = New System.Drawing.Point(144, 238)
        Me.nudMacroPDFFileID.Name = "nudMacroPDFFileID"
        Me.nudMacroPDFFileID.Size = New System.Drawing.Size(80, 20)
        Me.nudMacroPDFFileID.Maximum = New Decimal(899)
        '
        'lblMacroPDFLastSegment
        '
        Me.lblMacroPDFLastSegment.Location = New System.Drawing.Point(8, 267)
        Me.lblMacroPDFLastSegment.Name = "lblMacroPDFLastSegment"
        Me.lblMacroPDFLastSegment.Size = New System.Drawing.Size(130, 16)
        Me.lblMacroPDFLastSegment.Text = "Last segment:"
        Me.lblMacroPDFLastSegment.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ckMacroPDFLastSegment
        '
        Me.ckMacroPDFLastSegment.Location = New System.Drawing.Point(144, 264)
        Me.ckMacroPDFLastSegment.Name = "ckMacroPDFLastSegment"
        Me.ckMacroPDFLastSegment.Size = New System.Drawing.Size(20, 20)
        '
        'lblXDim
        '
        Me.lblXDim.Location = New System.Drawing.Point(8, 15)
        Me.lblXDim.Name = "lblXDim"
        Me.lblXDim.Size = New System.Drawing.Size(130, 16)
        Me.lblXDim.Text = "X dimension:"
        Me.lblXDim.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nbXDim
        '
        Me.nbXDim.Location = New System.Drawing.Point(144, 12)
        Me.nbXDim.Name = "nbXDim"
        Me.nbXDim.Size = New System.Drawing.Size(80, 20)
        '
        'lblXDimUnits
        '
        Me.lblXDimUnits.Location = New System.Drawing.Point(228, 15)
        Me.lblXDimUnits.Name = "lblXDimUnits"
        Me.lblXDimUnits.Size = New System.Drawing.Size(40, 16)
        Me.lblXDimUnits.Text = "cm"
        Me.lblXDimUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLeftMargin
        '
        Me.lblLeftMargin.Location = New System.Drawing.Point(8, 43)
        Me.lblLeftMargin.Name = "lblLeftMargin"
        Me.lblLeftMargin.Size = New System.Drawing.Size(130, 16)
        Me.lblLeftMargin.Text = "Left margin:"
        Me.lblLeftMargin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nbLeftMargin
        '
        Me.nbLeftMargin.Location = New System.Drawing.Point(144, 40)
        Me.nbLeftMargin.Name = "nbLeftMargin"
        Me.nbLeftMargin.Size = New System.Drawing.Size(80, 20)
        '
        'lblLeftMarginUnits
        '
        Me.lblLeftMarginUnits.Location = New System.Drawing.Point(228, 43)
        Me.lblLeftMarginUnits.Name = "lblLeftMarginUnits"
        Me.lblLeftMarginUnits.Size = New System.Drawing.Size(40, 16)
        Me.lblLeftMarginUnits.Text = "cm"
        Me.lblLeftMarginUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTopMargin
        '
        Me.lblTopMargin.Location = New System.Drawing.Point(8, 71)
        Me.lblTopMargin.Name = "lblTopMargin"
        Me.lblTopMargin.Size = New System.Drawing.Size(130, 16)
        Me.lblTopMargin.Text = "Top margin:"
        Me.lblTopMargin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nbTopMargin
        '
        Me.nbTopMargin.Location = New System.Drawing.Point(144, 68)
        Me.nbTopMargin.Name = "nbTopMargin"
        Me.nbTopMargin.Size = New System.Drawing.Size(80, 20)
        '
        'lblTopMarginUnits
        '
        Me.lblTopMarginUnits.Location = New System.Drawing.Point(228, 71)
        Me.lblTopMarginUnits.Name = "lblTopMarginUnits"
        Me.lblTopMarginUnits.Size = New System.Drawing.Size(40, 16)
        Me.lblTopMarginUnits.Text = "cm"
        Me.lblTopMarginUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'butBarCodeColor
        '
        Me.butBarCodeColor.Location = New System.Drawing.Point(12, 12)
        Me.butBarCodeColor.Name = "butBarCodeColor"
        Me.butBarCodeColor.Size = New System.Drawing.Size(140, 24)
        Me.butBarCodeColor.Text = "Barcode Color..."
        '
        'butBackgroundColor
        '
        Me.butBackgroundColor.Location = New System.Drawing.Point(12, 42)
        Me.butBackgroundColor.Name = "butBackgroundColor"
        Me.butBackgroundColor.Size = New System.Drawing.Size(140, 24)
        Me.butBackgroundColor.Text = "Background Color..."
        '
        'ckTransparent
        '
        Me.ckTransparent.Location = New System.Drawing.Point(12, 72)
        Me.ckTransparent.Name = "ckTransparent"
        Me.ckTransparent.Size = New System.Drawing.Size(140, 20)
        Me.ckTransparent.Text = "Transparent"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(170, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(200, 200)
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lblTopCaption
        '
        Me.lblTopCaption.Location = New System.Drawing.Point(8, 10)
        Me.lblTopCaption.Name = "lblTopCaption"
        Me.lblTopCaption.Size = New System.Drawing.Size(200, 16)
        Me.lblTopCaption.Text = "Top caption:"
        Me.lblTopCaption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtUpperCaption
        '
        Me.txtUpperCaption.Location = New System.Drawing.Point(8, 30)
        Me.txtUpperCaption.Name = "txtUpperCaption"
        Me.txtUpperCaption.Size = New System.Drawing.Size(370, 60)
        Me.txtUpperCaption.Multiline = True
        Me.txtUpperCaption.AcceptsReturn = True
        '
        'lblTopCaptionAlign
        '
        Me.lblTopCaptionAlign.Location = New System.Drawing.Point(8, 103)
        Me.lblTopCaptionAlign.Name = "lblTopCaptionAlign"
        Me.lblTopCaptionAlign.Size = New System.Drawing.Size(130, 16)
        Me.lblTopCaptionAlign.Text = "Alignment:"
        Me.lblTopCaptionAlign.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboUpperAlignment
        '
        Me.cboUpperAlignment.Location = New System.Drawing.Point(144, 100)
        Me.cboUpperAlignment.Name = "cboUpperAlignment"
        Me.cboUpperAlignment.Size = New System.Drawing.Size(100, 20)
        Me.cboUpperAlignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUpperAlignment.Items.AddRange(New Object() {"Left", "Center", "Right"})
        '
        'lblTopCaptionColorText
        '
        Me.lblTopCaptionColorText.Location = New System.Drawing.Point(8, 131)
        Me.lblTopCaptionColorText.Name = "lblTopCaptionColorText"
        Me.lblTopCaptionColorText.Size = New System.Drawing.Size(130, 16)
        Me.lblTopCaptionColorText.Text = "Color:"
        Me.lblTopCaptionColorText.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUpperCaptionColor
        '
        Me.lblUpperCaptionColor.Location = New System.Drawing.Point(144, 128)
        Me.lblUpperCaptionColor.Name = "lblUpperCaptionColor"
        Me.lblUpperCaptionColor.Size = New System.Drawing.Size(40, 20)
        Me.lblUpperCaptionColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'cmdSetUpperColor
        '
        Me.cmdSetUpperColor.Location = New System.Drawing.Point(190, 126)
        Me.cmdSetUpperColor.Name = "cmdSetUpperColor"
        Me.cmdSetUpperColor.Size = New System.Drawing.Size(80, 24)
        Me.cmdSetUpperColor.Text = "Set..."
        '
        'lblTopCaptionSpace
        '
        Me.lblTopCaptionSpace.Location = New System.Drawing.Point(8, 161)
        Me.lblTopCaptionSpace.Name = "lblTopCaptionSpace"
        Me.lblTopCaptionSpace.Size = New System.Drawing.Size(130, 16)
        Me.lblTopCaptionSpace.Text = "Space:"
        Me.lblTopCaptionSpace.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nbUpperSpace
        '
        Me.nbUpperSpace.Location = New System.Drawing.Point(144, 158)
        Me.nbUpperSpace.Name = "nbUpperSpace"
        Me.nbUpperSpace.Size = New System.Drawing.Size(80, 20)
        '
        'lblTopCaptionSpaceUnit
        '
        Me.lblTopCaptionSpaceUnit.Location = New System.Drawing.Point(228, 161)
        Me.lblTopCaptionSpaceUnit.Name = "lblTopCaptionSpaceUnit"
        Me.lblTopCaptionSpaceUnit.Size = New System.Drawing.Size(40, 16)
        Me.lblTopCaptionSpaceUnit.Text = "cm"
        Me.lblTopCaptionSpaceUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdUpperCaptionFont
        '
        Me.cmdUpperCaptionFont.Location = New System.Drawing.Point(144, 188)
        Me.cmdUpperCaptionFont.Name = "cmdUpperCaptionFont"
        Me.cmdUpperCaptionFont.Size = New System.Drawing.Size(80, 24)
        Me.cmdUpperCaptionFont.Text = "Font..."
        '
        'lblBottomCaption
        '
        Me.lblBottomCaption.Location = New System.Drawing.Point(8, 10)
        Me.lblBottomCaption.Name = "lblBottomCaption"
        Me.lblBottomCaption.Size = New System.Drawing.Size(200, 16)
        Me.lblBottomCaption.Text = "Bottom caption:"
        Me.lblBottomCaption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBottomCaption
        '
        Me.txtBottomCaption.Location = New System.Drawing.Point(8, 30)
        Me.txtBottomCaption.Name = "txtBottomCaption"
        Me.txtBottomCaption.Size = New System.Drawing.Size(370, 60)
        Me.txtBottomCaption.Multiline = True
        Me.txtBottomCaption.AcceptsReturn = True
        '
        'lblBottomCaptionAlign
        '
        Me.lblBottomCaptionAlign.Location = New System.Drawing.Point(8, 103)
        Me.lblBottomCaptionAlign.Name = "lblBottomCaptionAlign"
        Me.lblBottomCaptionAlign.Size = New System.Drawing.Size(130, 16)
        Me.lblBottomCaptionAlign.Text = "Alignment:"
        Me.lblBottomCaptionAlign.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboBottomAlignment
        '
        Me.cboBottomAlignment.Location = New System.Drawing.Point(144, 100)
        Me.cboBottomAlignment.Name = "cboBottomAlignment"
        Me.cboBottomAlignment.Size = New System.Drawing.Size(100, 20)
        Me.cboBottomAlignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBottomAlignment.Items.AddRange(New Object() {"Left", "Center", "Right"})
        '
        'lblBottomCaptionColorText
        '
        Me.lblBottomCaptionColorText.Location = New System.Drawing.Point(8, 131)
        Me.lblBottomCaptionColorText.Name = "lblBottomCaptionColorText"
        Me.lblBottomCaptionColorText.Size = New System.Drawing.Size(130, 16)
        Me.lblBottomCaptionColorText.Text = "Color:"
        Me.lblBottomCaptionColorText.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBottomCaptionColor
        '
        Me.lblBottomCaptionColor.Location = New System.Drawing.Point(144, 128)
        Me.lblBottomCaptionColor.Name = "lblBottomCaptionColor"
        Me.lblBottomCaptionColor.Size = New System.Drawing.Size(40, 20)
        Me.lblBottomCaptionColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'cmdSetBottomColor
        '
        Me.cmdSetBottomColor.Location = New System.Drawing.Point(190, 126)
        Me.cmdSetBottomColor.Name = "cmdSetBottomColor"
        Me.cmdSetBottomColor.Size = New System.Drawing.Size(80, 24)
        Me.cmdSetBottomColor.Text = "Set..."
        '
        'lblBottomCaptionSpace
        '
        Me.lblBottomCaptionSpace.Location = New System.Drawing.Point(8, 161)
        Me.lblBottomCaptionSpace.Name = "lblBottomCaptionSpace"
        Me.lblBottomCaptionSpace.Size = New System.Drawing.Size(130, 16)
        Me.lblBottomCaptionSpace.Text = "Space:"
        Me.lblBottomCaptionSpace.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nbBottomSpace
        '
        Me.nbBottomSpace.Location = New System.Drawing.Point(144, 158)
        Me.nbBottomSpace.Name = "nbBottomSpace"
        Me.nbBottomSpace.Size = New System.Drawing.Size(80, 20)
        '
        'lblBottomCaptionSpaceUnit
        '
        Me.lblBottomCaptionSpaceUnit.Location = New System.Drawing.Point(228, 161)
        Me.lblBottomCaptionSpaceUnit.Name = "lblBottomCaptionSpaceUnit"
        Me.lblBottomCaptionSpaceUnit.Size = New System.Drawing.Size(40, 16)
        Me.lblBottomCaptionSpaceUnit.Text = "cm"
        Me.lblBottomCaptionSpaceUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdCaptionFontBottom
        '
        Me.cmdCaptionFontBottom.Location = New System.Drawing.Point(144, 188)
        Me.cmdCaptionFontBottom.Name = "cmdCaptionFontBottom"
        Me.cmdCaptionFontBottom.Size = New System.Drawing.Size(80, 24)
        Me.cmdCaptionFontBottom.Text = "Font..."
        '
        'tpPositionAndValue
        '
        Me.tpPositionAndValue.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblLeft, Me.nbLeft, Me.lblLeftUnits, Me.lblTop, Me.nbTop, Me.lblTopUnits, Me.lblAngle, Me.cmbAngle, Me.lblDataToEncode, Me.txDataToEncode})
        Me.tpPositionAndValue.Name = "tpPositionAndValue"
        Me.tpPositionAndValue.Text = "Position and Value"
        '
        'tpPDF417
        '
        Me.tpPDF417.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblPDFMode, Me.cmboPDFMode, Me.lblPDFErrorCorrectionLevel, Me.cmboPDFErrorCorrectionLevel, Me.lblPDFColumns, Me.nudPDFColumns, Me.lblPDFRows, Me.nudPDFRows, Me.lblXtoYRatio, Me.nbXtoYRatio, Me.lblPDFTruncated, Me.ckPDFTruncated, Me.lblPDFApplyTilde, Me.ckPDFApplyTilde, Me.lblMacroPDFEnable, Me.ckMacroPDFEnable, Me.lblMacroPDFSegmentIndex, Me.nudMacroPDFSegmentIndex, Me.lblMacroPDFFileID, Me.nudMacroPDFFileID, Me.lblMacroPDFLastSegment, Me.ckMacroPDFLastSegment})
        Me.tpPDF417.Name = "tpPDF417"
        Me.tpPDF417.Text = "PDF417"
        '
        'tpSize
        '
        Me.tpSize.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblXDim, Me.nbXDim, Me.lblXDimUnits, Me.lblLeftMargin, Me.nbLeftMargin, Me.lblLeftMarginUnits, Me.lblTopMargin, Me.nbTopMargin, Me.lblTopMarginUnits})
        Me.tpSize.Name = "tpSize"
        Me.tpSize.Text = "Size"
        '
        'tpColor
        '
        Me.tpColor.Controls.AddRange(New System.Windows.Forms.Control() {Me.butBarCodeColor, Me.butBackgroundColor, Me.ckTransparent, Me.PictureBox1})
        Me.tpColor.Name = "tpColor"
        Me.tpColor.Text = "Color"
        '
        'tpTopCaption
        '
        Me.tpTopCaption.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblTopCaption, Me.txtUpperCaption, Me.lblTopCaptionAlign, Me.cboUpperAlignment, Me.lblTopCaptionColorText, Me.lblUpperCaptionColor, Me.cmdSetUpperColor, Me.lblTopCaptionSpace, Me.nbUpperSpace, Me.lblTopCaptionSpaceUnit, Me.cmdUpperCaptionFont})
        Me.tpTopCaption.Name = "tpTopCaption"
        Me.tpTopCaption.Text = "Top Caption"
        '
        'tpBottomCaption
        '
        Me.tpBottomCaption.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblBottomCaption, Me.txtBottomCaption, Me.lblBottomCaptionAlign, Me.cboBottomAlignment, Me.lblBottomCaptionColorText, Me.lblBottomCaptionColor, Me.cmdSetBottomColor, Me.lblBottomCaptionSpace, Me.nbBottomSpace, Me.lblBottomCaptionSpaceUnit, Me.cmdCaptionFontBottom})
        Me.tpBottomCaption.Name = "tpBottomCaption"
        Me.tpBottomCaption.Text = "Bottom Caption"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.AddRange(New System.Windows.Forms.Control() {Me.tpPositionAndValue, Me.tpPDF417, Me.tpSize, Me.tpColor, Me.tpTopCaption, Me.tpBottomCaption})
        Me.TabControl1.Location = New System.Drawing.Point(8, 8)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(400, 330)
        '
        'butOK
        '
        Me.butOK.Location = New System.Drawing.Point(168, 346)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(76, 26)
        Me.butOK.Text = "OK"
        '
        'butCancel
        '
        Me.butCancel.Location = New System.Drawing.Point(250, 346)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(76, 26)
        Me.butCancel.Text = "Cancel"
        '
        'butApply
        '
        Me.butApply.Location = New System.Drawing.Point(332, 346)
        Me.butApply.Name = "butApply"
        Me.butApply.Size = New System.Drawing.Size(76, 26)
        Me.butApply.Text = "Apply"
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        '
        'frmBarcodeProperties
        '
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(416, 380)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.TabControl1, Me.butOK, Me.butCancel, Me.butApply})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBarcodeProperties"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "PDF417 Barcode Properties"
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

End Class
End Namespace
