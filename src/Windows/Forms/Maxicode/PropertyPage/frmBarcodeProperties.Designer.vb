Namespace Windows.Forms.Maxicode.PropertyPage

    Partial Class frmBarcodeProperties
        Inherits System.Windows.Forms.Form

        Protected WithEvents TabControl1 As TabControl
        Friend WithEvents tpPositionAndValue As TabPage
        Private WithEvents txDataToEncode As TextBox
        Private WithEvents lblDataToEncode As Label
        Private WithEvents tpColor As TabPage

        'Required by Win Form Designer
        Private components As System.ComponentModel.IContainer
        Private WithEvents colorDialog1 As ColorDialog
        Public WithEvents toolTip1 As ToolTip

        '-----------GUI Control------------------
        Protected WithEvents nbTop As NumberBox
        Protected WithEvents nbLeft As NumberBox
        Protected WithEvents lblTopUnits As Label
        Protected WithEvents lblLeftUnits As Label
        Protected WithEvents lblAngle As Label
        Protected WithEvents lblTop As Label
        Protected WithEvents lblLeft As Label
        Protected WithEvents butApply As Button
        Protected WithEvents butCancel As Button
        Protected WithEvents butOK As Button

        Friend WithEvents ckTransparent As CheckBox
        Friend WithEvents butBackgroundColor As Button
        Friend WithEvents butBarCodeColor As Button
        Friend WithEvents PictureBox1 As PictureBox
        Private tpBottomCaption As TabPage
        Protected WithEvents cmbAngle As ComboBox
        Friend WithEvents lblUpperCaptionColor As Label
        Friend WithEvents txtUpperCaption As TextBox
        Friend WithEvents txtUpperSpace As TextBox
        Friend WithEvents cmdSetUpperColor As Button
        Friend WithEvents cboUpperAlignment As ComboBox
        Friend WithEvents Label18 As Label
        Friend WithEvents Label17 As Label
        Friend WithEvents Label16 As Label
        Friend WithEvents Label15 As Label
        Private fontDialog1 As FontDialog

        Private tpTopCaption As TabPage
        Private label5 As Label
        Private label6 As Label
        Private label7 As Label

        Private label8 As Label

        Friend WithEvents label3 As Label
        Private txtBottomCaption As TextBox
        Friend WithEvents cmdCaptionFontBottom As Button
        Friend WithEvents cmdUpperCaptionFont As Button
        Friend WithEvents lblUpperCaptionFont As Label
        Private lblBottomCaptionColor As Label
        Private txtBottomSpace As TextBox
        Private WithEvents cmdSetBottomColor As Button
        Private cboBottomAlignment As ComboBox
        Private tpMaxicode As TabPage
        Friend WithEvents txtZipCode As TextBox
        Friend WithEvents txtServiceClass As TextBox
        Friend WithEvents lblServiceClass As Label
        Friend WithEvents txtCountryCode As TextBox
        Friend WithEvents lblCountryCode As Label
        Friend WithEvents lblMode As Label
        Friend WithEvents lblZipCode As Label
        Friend WithEvents cboMXEncodingMode As ComboBox
        Friend WithEvents chkApplyTildeMX As CheckBox
        Friend WithEvents lblTopCaptionSpaceUnit As Label
        Friend WithEvents lblBottomCaptionSpaceUnit As Label
        Friend WithEvents lblApplyTildeMX As Label
        Friend WithEvents lblMXEncodingMode As Label

        'Form overrides dispose to clean up the component list.
        Protected Overloads Overrides Sub Dispose( _
        ByVal disposing As Boolean)
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
            mBarcode = Nothing
            MyBase.Dispose(disposing)
        End Sub

        ' NOTE: The following procedure is required by the Win Form Designer
        ' It can be modified using the Win Form Designer.  
        ' Do not modify it using the code editor.
        Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container
            Me.TabControl1 = New System.Windows.Forms.TabControl
            Me.tpPositionAndValue = New System.Windows.Forms.TabPage
            Me.cmbAngle = New System.Windows.Forms.ComboBox
            Me.PictureBox1 = New System.Windows.Forms.PictureBox
            Me.nbLeft = New NumberBox
            Me.nbTop = New NumberBox
            Me.lblTopUnits = New System.Windows.Forms.Label
            Me.lblLeftUnits = New System.Windows.Forms.Label
            Me.lblAngle = New System.Windows.Forms.Label
            Me.lblTop = New System.Windows.Forms.Label
            Me.lblLeft = New System.Windows.Forms.Label
            Me.lblDataToEncode = New System.Windows.Forms.Label
            Me.txDataToEncode = New System.Windows.Forms.TextBox
            Me.tpMaxicode = New System.Windows.Forms.TabPage
            Me.lblApplyTildeMX = New System.Windows.Forms.Label
            Me.chkApplyTildeMX = New System.Windows.Forms.CheckBox
            Me.cboMXEncodingMode = New System.Windows.Forms.ComboBox
            Me.txtZipCode = New System.Windows.Forms.TextBox
            Me.lblMXEncodingMode = New System.Windows.Forms.Label
            Me.txtServiceClass = New System.Windows.Forms.TextBox
            Me.lblServiceClass = New System.Windows.Forms.Label
            Me.txtCountryCode = New System.Windows.Forms.TextBox
            Me.lblCountryCode = New System.Windows.Forms.Label
            Me.lblMode = New System.Windows.Forms.Label
            Me.lblZipCode = New System.Windows.Forms.Label
            Me.tpColor = New System.Windows.Forms.TabPage
            Me.ckTransparent = New System.Windows.Forms.CheckBox
            Me.butBackgroundColor = New System.Windows.Forms.Button
            Me.butBarCodeColor = New System.Windows.Forms.Button
            Me.tpTopCaption = New System.Windows.Forms.TabPage
            Me.lblTopCaptionSpaceUnit = New System.Windows.Forms.Label
            Me.lblUpperCaptionColor = New System.Windows.Forms.Label
            Me.txtUpperCaption = New System.Windows.Forms.TextBox
            Me.cmdUpperCaptionFont = New System.Windows.Forms.Button
            Me.txtUpperSpace = New System.Windows.Forms.TextBox
            Me.cmdSetUpperColor = New System.Windows.Forms.Button
            Me.cboUpperAlignment = New System.Windows.Forms.ComboBox
            Me.lblUpperCaptionFont = New System.Windows.Forms.Label
            Me.Label18 = New System.Windows.Forms.Label
            Me.Label17 = New System.Windows.Forms.Label
            Me.Label16 = New System.Windows.Forms.Label
            Me.Label15 = New System.Windows.Forms.Label
            Me.tpBottomCaption = New System.Windows.Forms.TabPage
            Me.lblBottomCaptionSpaceUnit = New System.Windows.Forms.Label
            Me.cmdCaptionFontBottom = New System.Windows.Forms.Button
            Me.label3 = New System.Windows.Forms.Label
            Me.lblBottomCaptionColor = New System.Windows.Forms.Label
            Me.txtBottomCaption = New System.Windows.Forms.TextBox
            Me.txtBottomSpace = New System.Windows.Forms.TextBox
            Me.cmdSetBottomColor = New System.Windows.Forms.Button
            Me.cboBottomAlignment = New System.Windows.Forms.ComboBox
            Me.label5 = New System.Windows.Forms.Label
            Me.label6 = New System.Windows.Forms.Label
            Me.label7 = New System.Windows.Forms.Label
            Me.label8 = New System.Windows.Forms.Label
            Me.colorDialog1 = New System.Windows.Forms.ColorDialog
            Me.toolTip1 = New System.Windows.Forms.ToolTip(Me.components)
            Me.butApply = New System.Windows.Forms.Button
            Me.butCancel = New System.Windows.Forms.Button
            Me.butOK = New System.Windows.Forms.Button
            Me.fontDialog1 = New System.Windows.Forms.FontDialog
            Me.TabControl1.SuspendLayout()
            Me.tpPositionAndValue.SuspendLayout()
            Me.tpMaxicode.SuspendLayout()

            Me.tpColor.SuspendLayout()
            Me.tpTopCaption.SuspendLayout()
            Me.tpBottomCaption.SuspendLayout()
            Me.SuspendLayout()
            '
            'TabControl1
            '
            Me.TabControl1.Controls.Add(Me.tpPositionAndValue)
            Me.TabControl1.Controls.Add(Me.tpMaxicode)
            Me.TabControl1.Controls.Add(Me.tpColor)
            Me.TabControl1.Controls.Add(Me.tpTopCaption)
            Me.TabControl1.Controls.Add(Me.tpBottomCaption)
            Me.TabControl1.Location = New System.Drawing.Point(8, 8)
            Me.TabControl1.Multiline = True
            Me.TabControl1.Name = "TabControl1"
            Me.TabControl1.SelectedIndex = 0
            Me.TabControl1.Size = New System.Drawing.Size(328, 328)
            Me.TabControl1.TabIndex = 0
            Me.toolTip1.SetToolTip(Me.TabControl1, "Place you cursor over the text for a detailed description of the property")
            '
            'tpPositionAndValue
            '
            Me.tpPositionAndValue.Controls.Add(Me.cmbAngle)
            Me.tpPositionAndValue.Controls.Add(Me.PictureBox1)
            Me.tpPositionAndValue.Controls.Add(Me.nbLeft)
            Me.tpPositionAndValue.Controls.Add(Me.nbTop)
            Me.tpPositionAndValue.Controls.Add(Me.lblTopUnits)
            Me.tpPositionAndValue.Controls.Add(Me.lblLeftUnits)
            Me.tpPositionAndValue.Controls.Add(Me.lblAngle)
            Me.tpPositionAndValue.Controls.Add(Me.lblTop)
            Me.tpPositionAndValue.Controls.Add(Me.lblLeft)
            Me.tpPositionAndValue.Controls.Add(Me.lblDataToEncode)
            Me.tpPositionAndValue.Controls.Add(Me.txDataToEncode)
            Me.tpPositionAndValue.Location = New System.Drawing.Point(4, 40)
            Me.tpPositionAndValue.Name = "tpPositionAndValue"
            Me.tpPositionAndValue.Size = New System.Drawing.Size(320, 284)
            Me.tpPositionAndValue.TabIndex = 0
            Me.tpPositionAndValue.Text = "Position/Value"
            Me.toolTip1.SetToolTip(Me.tpPositionAndValue, "Place you cursor over the text for a detailed description of the property")
            '
            'cmbAngle
            '
            Me.cmbAngle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cmbAngle.Items.AddRange(New Object() {"0", "90", "180", "270"})
            Me.cmbAngle.Location = New System.Drawing.Point(64, 160)
            Me.cmbAngle.Name = "cmbAngle"
            Me.cmbAngle.Size = New System.Drawing.Size(64, 23)
            Me.cmbAngle.TabIndex = 32
            Me.toolTip1.SetToolTip(Me.cmbAngle, "The angle of the component")
            '
            'PictureBox1
            '
            Me.PictureBox1.BackColor = System.Drawing.Color.White
            Me.PictureBox1.Location = New System.Drawing.Point(192, 124)
            Me.PictureBox1.Name = "PictureBox1"
            Me.PictureBox1.Size = New System.Drawing.Size(104, 104)
            Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
            Me.PictureBox1.TabIndex = 31
            Me.PictureBox1.TabStop = False
            '
            'nbLeft
            '
            Me.nbLeft.Location = New System.Drawing.Point(64, 96)
            Me.nbLeft.Name = "nbLeft"
            Me.nbLeft.numberOfDecimalPlaces = 3
            Me.nbLeft.positiveNumbersOnly = True
            Me.nbLeft.Size = New System.Drawing.Size(48, 20)
            Me.nbLeft.TabIndex = 21
            Me.nbLeft.TabStop = False
            Me.toolTip1.SetToolTip(Me.nbLeft, "The left most position of the component")
            '
            'nbTop
            '
            Me.nbTop.Location = New System.Drawing.Point(200, 96)
            Me.nbTop.Name = "nbTop"
            Me.nbTop.numberOfDecimalPlaces = 3
            Me.nbTop.positiveNumbersOnly = False
            Me.nbTop.Size = New System.Drawing.Size(48, 20)
            Me.nbTop.TabIndex = 22
            Me.toolTip1.SetToolTip(Me.nbTop, "The top most position of the component")
            '
            'lblTopUnits
            '
            Me.lblTopUnits.AutoSize = True
            Me.lblTopUnits.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblTopUnits.ForeColor = System.Drawing.Color.Black
            Me.lblTopUnits.Location = New System.Drawing.Point(248, 103)
            Me.lblTopUnits.Name = "lblTopUnits"
            Me.lblTopUnits.Size = New System.Drawing.Size(27, 16)
            Me.lblTopUnits.TabIndex = 30
            Me.lblTopUnits.Text = "units"
            Me.lblTopUnits.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            Me.toolTip1.SetToolTip(Me.lblTopUnits, "The top most position of the component")
            '
            'lblLeftUnits
            '
            Me.lblLeftUnits.AutoSize = True
            Me.lblLeftUnits.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblLeftUnits.ForeColor = System.Drawing.Color.Black
            Me.lblLeftUnits.Location = New System.Drawing.Point(112, 103)
            Me.lblLeftUnits.Name = "lblLeftUnits"
            Me.lblLeftUnits.Size = New System.Drawing.Size(27, 16)
            Me.lblLeftUnits.TabIndex = 29
            Me.lblLeftUnits.Text = "units"
            Me.lblLeftUnits.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            Me.toolTip1.SetToolTip(Me.lblLeftUnits, "The left most position of the component")
            '
            'lblAngle
            '
            Me.lblAngle.AutoSize = True
            Me.lblAngle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblAngle.ForeColor = System.Drawing.Color.Black
            Me.lblAngle.Location = New System.Drawing.Point(22, 168)
            Me.lblAngle.Name = "lblAngle"
            Me.lblAngle.Size = New System.Drawing.Size(32, 16)
            Me.lblAngle.TabIndex = 28
            Me.lblAngle.Text = "Angle"
            Me.toolTip1.SetToolTip(Me.lblAngle, "The angle of the component")
            '
            'lblTop
            '
            Me.lblTop.AutoSize = True
            Me.lblTop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblTop.ForeColor = System.Drawing.Color.Black
            Me.lblTop.Location = New System.Drawing.Point(168, 103)
            Me.lblTop.Name = "lblTop"
            Me.lblTop.Size = New System.Drawing.Size(23, 16)
            Me.lblTop.TabIndex = 25
            Me.lblTop.Text = "Top"
            Me.lblTop.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            Me.toolTip1.SetToolTip(Me.lblTop, "The top most position of the component")
            '
            'lblLeft
            '
            Me.lblLeft.AutoSize = True
            Me.lblLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblLeft.ForeColor = System.Drawing.Color.Black
            Me.lblLeft.Location = New System.Drawing.Point(32, 103)
            Me.lblLeft.Name = "lblLeft"
            Me.lblLeft.Size = New System.Drawing.Size(22, 16)
            Me.lblLeft.TabIndex = 23
            Me.lblLeft.Text = "Left"
            Me.lblLeft.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            Me.toolTip1.SetToolTip(Me.lblLeft, "The left most position of the component")
            '
            'lblDataToEncode
            '
            Me.lblDataToEncode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblDataToEncode.ForeColor = System.Drawing.Color.Black
            Me.lblDataToEncode.Location = New System.Drawing.Point(7, 15)
            Me.lblDataToEncode.Name = "lblDataToEncode"
            Me.lblDataToEncode.Size = New System.Drawing.Size(87, 14)
            Me.lblDataToEncode.TabIndex = 20
            Me.lblDataToEncode.Text = "Data To Encode"
            Me.lblDataToEncode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'txDataToEncode
            '
            Me.txDataToEncode.AcceptsReturn = True
            Me.txDataToEncode.Location = New System.Drawing.Point(7, 34)
            Me.txDataToEncode.Multiline = True
            Me.txDataToEncode.Name = "txDataToEncode"
            Me.txDataToEncode.Size = New System.Drawing.Size(305, 20)
            Me.txDataToEncode.TabIndex = 19
            Me.txDataToEncode.Text = ""
            Me.toolTip1.SetToolTip(Me.txDataToEncode, "The value of the barcode")
            '
            'tpMaxicode
            '
            Me.tpMaxicode.Controls.Add(Me.chkApplyTildeMX)
            Me.tpMaxicode.Controls.Add(Me.cboMXEncodingMode)
            Me.tpMaxicode.Controls.Add(Me.txtZipCode)
            Me.tpMaxicode.Controls.Add(Me.txtServiceClass)
            Me.tpMaxicode.Controls.Add(Me.txtCountryCode)
            Me.tpMaxicode.Controls.Add(Me.lblApplyTildeMX)
            Me.tpMaxicode.Controls.Add(Me.lblMXEncodingMode)
            Me.tpMaxicode.Controls.Add(Me.lblServiceClass)
            Me.tpMaxicode.Controls.Add(Me.lblCountryCode)
            Me.tpMaxicode.Controls.Add(Me.lblMode)
            Me.tpMaxicode.Controls.Add(Me.lblZipCode)
            Me.tpMaxicode.Location = New System.Drawing.Point(4, 44)
            Me.tpMaxicode.Name = "tpMaxicode"
            Me.tpMaxicode.Size = New System.Drawing.Size(320, 280)
            Me.tpMaxicode.TabIndex = 9
            Me.tpMaxicode.Text = "Maxicode"
            Me.toolTip1.SetToolTip(Me.tpMaxicode, "Place you cursor over the text for a detailed description of the property")
            '
            'lblApplyTildeMX
            '
            Me.lblApplyTildeMX.AutoSize = True
            Me.lblApplyTildeMX.ForeColor = System.Drawing.Color.Black
            Me.lblApplyTildeMX.Location = New System.Drawing.Point(94, 69)
            Me.lblApplyTildeMX.Name = "lblApplyTildeMX"
            Me.lblApplyTildeMX.Size = New System.Drawing.Size(66, 17)
            Me.lblApplyTildeMX.TabIndex = 22
            Me.lblApplyTildeMX.Text = "Apply Tilde"
            Me.toolTip1.SetToolTip(Me.lblApplyTildeMX, "If enabled, performs special processing routines after the tilde character is en" & _
                    "countered as described in the help file")
            '
            'chkApplyTildeMX
            '
            Me.chkApplyTildeMX.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
            Me.chkApplyTildeMX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.chkApplyTildeMX.ForeColor = System.Drawing.Color.Black
            Me.chkApplyTildeMX.Location = New System.Drawing.Point(176, 72)
            Me.chkApplyTildeMX.Name = "chkApplyTildeMX"
            Me.chkApplyTildeMX.Size = New System.Drawing.Size(14, 14)
            Me.chkApplyTildeMX.TabIndex = 21
            Me.chkApplyTildeMX.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            Me.toolTip1.SetToolTip(Me.chkApplyTildeMX, "If enabled, performs special processing routines after the tilde character is en" & _
                    "countered as described in the help file")
            '
            'cboMXEncodingMode
            '
            Me.cboMXEncodingMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cboMXEncodingMode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.cboMXEncodingMode.Items.AddRange(New Object() {"Mode2", "Mode3", "Mode4", "Mode5", "Mode6"})
            Me.cboMXEncodingMode.Location = New System.Drawing.Point(176, 24)
            Me.cboMXEncodingMode.Name = "cboMXEncodingMode"
            Me.cboMXEncodingMode.Size = New System.Drawing.Size(72, 23)
            Me.cboMXEncodingMode.TabIndex = 20
            Me.toolTip1.SetToolTip(Me.cboMXEncodingMode, "The mode used to encode data in the barcode")
            '
            'txtZipCode
            '
            Me.txtZipCode.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.txtZipCode.Location = New System.Drawing.Point(176, 224)
            Me.txtZipCode.Name = "txtZipCode"
            Me.txtZipCode.Size = New System.Drawing.Size(72, 20)
            Me.txtZipCode.TabIndex = 19
            Me.txtZipCode.Text = ""
            Me.toolTip1.SetToolTip(Me.txtZipCode, "Zip code to encode in the Maxicode barcode")
            '
            'lblMXEncodingMode
            '
            Me.lblMXEncodingMode.AutoSize = True
            Me.lblMXEncodingMode.ForeColor = System.Drawing.Color.Black
            Me.lblMXEncodingMode.Location = New System.Drawing.Point(70, 30)
            Me.lblMXEncodingMode.Name = "lblMXEncodingMode"
            Me.lblMXEncodingMode.Size = New System.Drawing.Size(90, 17)
            Me.lblMXEncodingMode.TabIndex = 16
            Me.lblMXEncodingMode.Text = "Encoding Mode"
            Me.toolTip1.SetToolTip(Me.lblMXEncodingMode, "The mode used to encode data in the barcode")
            '
            'txtServiceClass
            '
            Me.txtServiceClass.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.txtServiceClass.Location = New System.Drawing.Point(176, 180)
            Me.txtServiceClass.Name = "txtServiceClass"
            Me.txtServiceClass.Size = New System.Drawing.Size(72, 20)
            Me.txtServiceClass.TabIndex = 15
            Me.txtServiceClass.Text = ""
            Me.toolTip1.SetToolTip(Me.txtServiceClass, "Class of Service to encode in the Maxicode barcode")
            '
            'lblServiceClass
            '
            Me.lblServiceClass.AutoSize = True
            Me.lblServiceClass.ForeColor = System.Drawing.Color.Black
            Me.lblServiceClass.Location = New System.Drawing.Point(80, 183)
            Me.lblServiceClass.Name = "lblServiceClass"
            Me.lblServiceClass.Size = New System.Drawing.Size(80, 17)
            Me.lblServiceClass.TabIndex = 14
            Me.lblServiceClass.Text = "Service Class"
            Me.toolTip1.SetToolTip(Me.lblServiceClass, "Class of Service to encode in the Maxicode barcode")
            '
            'txtCountryCode
            '
            Me.txtCountryCode.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.txtCountryCode.Location = New System.Drawing.Point(176, 136)
            Me.txtCountryCode.Name = "txtCountryCode"
            Me.txtCountryCode.Size = New System.Drawing.Size(72, 20)
            Me.txtCountryCode.TabIndex = 13
            Me.txtCountryCode.Text = ""
            Me.toolTip1.SetToolTip(Me.txtCountryCode, "Country code to encode in the Maxicode barcode")
            '
            'lblCountryCode
            '
            Me.lblCountryCode.AutoSize = True
            Me.lblCountryCode.ForeColor = System.Drawing.Color.Black
            Me.lblCountryCode.Location = New System.Drawing.Point(79, 139)
            Me.lblCountryCode.Name = "lblCountryCode"
            Me.lblCountryCode.Size = New System.Drawing.Size(81, 17)
            Me.lblCountryCode.TabIndex = 12
            Me.lblCountryCode.Text = "Country Code"
            Me.toolTip1.SetToolTip(Me.lblCountryCode, "Country code to encode in the Maxicode barcode")
            '
            'lblMode
            '
            Me.lblMode.AutoSize = True
            Me.lblMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblMode.ForeColor = System.Drawing.Color.Black
            Me.lblMode.Location = New System.Drawing.Point(32, 112)
            Me.lblMode.Name = "lblMode"
            Me.lblMode.Size = New System.Drawing.Size(267, 17)
            Me.lblMode.TabIndex = 17
            Me.lblMode.Text = "The following are only used in modes 2 and 3:"
            Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'lblZipCode
            '
            Me.lblZipCode.AutoSize = True
            Me.lblZipCode.ForeColor = System.Drawing.Color.Black
            Me.lblZipCode.Location = New System.Drawing.Point(105, 227)
            Me.lblZipCode.Name = "lblZipCode"
            Me.lblZipCode.Size = New System.Drawing.Size(55, 17)
            Me.lblZipCode.TabIndex = 18
            Me.lblZipCode.Text = "Zip Code"
            Me.toolTip1.SetToolTip(Me.lblZipCode, "Zip code to encode in the Maxicode barcode")
            '
            'tpColor
            '
            Me.tpColor.Controls.Add(Me.ckTransparent)
            Me.tpColor.Controls.Add(Me.butBackgroundColor)
            Me.tpColor.Controls.Add(Me.butBarCodeColor)
            Me.tpColor.Location = New System.Drawing.Point(4, 40)
            Me.tpColor.Name = "tpColor"
            Me.tpColor.Size = New System.Drawing.Size(320, 284)
            Me.tpColor.TabIndex = 4
            Me.tpColor.Text = "Color"
            Me.toolTip1.SetToolTip(Me.tpColor, "Place you cursor over the text for a detailed description of the property")
            '
            'ckTransparent
            '
            Me.ckTransparent.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.ckTransparent.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
            Me.ckTransparent.Location = New System.Drawing.Point(112, 200)
            Me.ckTransparent.Name = "ckTransparent"
            Me.ckTransparent.Size = New System.Drawing.Size(96, 32)
            Me.ckTransparent.TabIndex = 7
            Me.ckTransparent.Text = "Transparent"
            Me.ckTransparent.Visible = False
            '
            'butBackgroundColor
            '
            Me.butBackgroundColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.butBackgroundColor.Location = New System.Drawing.Point(96, 136)
            Me.butBackgroundColor.Name = "butBackgroundColor"
            Me.butBackgroundColor.Size = New System.Drawing.Size(128, 32)
            Me.butBackgroundColor.TabIndex = 6
            Me.butBackgroundColor.Text = "Background Color"
            Me.toolTip1.SetToolTip(Me.butBackgroundColor, "Select the color of the background of the barcode component")
            '
            'butBarCodeColor
            '
            Me.butBarCodeColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.butBarCodeColor.Location = New System.Drawing.Point(96, 64)
            Me.butBarCodeColor.Name = "butBarCodeColor"
            Me.butBarCodeColor.Size = New System.Drawing.Size(128, 32)
            Me.butBarCodeColor.TabIndex = 5
            Me.butBarCodeColor.Text = "Barcode Color"
            Me.toolTip1.SetToolTip(Me.butBarCodeColor, "Select the color of the barcode")
            '
            'tpTopCaption
            '
            Me.tpTopCaption.Controls.Add(Me.lblTopCaptionSpaceUnit)
            Me.tpTopCaption.Controls.Add(Me.lblUpperCaptionColor)
            Me.tpTopCaption.Controls.Add(Me.txtUpperCaption)
            Me.tpTopCaption.Controls.Add(Me.cmdUpperCaptionFont)
            Me.tpTopCaption.Controls.Add(Me.txtUpperSpace)
            Me.tpTopCaption.Controls.Add(Me.cmdSetUpperColor)
            Me.tpTopCaption.Controls.Add(Me.cboUpperAlignment)
            Me.tpTopCaption.Controls.Add(Me.lblUpperCaptionFont)
            Me.tpTopCaption.Controls.Add(Me.Label18)
            Me.tpTopCaption.Controls.Add(Me.Label17)
            Me.tpTopCaption.Controls.Add(Me.Label16)
            Me.tpTopCaption.Controls.Add(Me.Label15)
            Me.tpTopCaption.Location = New System.Drawing.Point(4, 40)
            Me.tpTopCaption.Name = "tpTopCaption"
            Me.tpTopCaption.Size = New System.Drawing.Size(320, 284)
            Me.tpTopCaption.TabIndex = 5
            Me.tpTopCaption.Text = "Top Caption"
            Me.toolTip1.SetToolTip(Me.tpTopCaption, "Place you cursor over the text for a detailed description of the property")
            '
            'lblTopCaptionSpaceUnit
            '
            Me.lblTopCaptionSpaceUnit.AutoSize = True
            Me.lblTopCaptionSpaceUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblTopCaptionSpaceUnit.ForeColor = System.Drawing.Color.Black
            Me.lblTopCaptionSpaceUnit.Location = New System.Drawing.Point(280, 175)
            Me.lblTopCaptionSpaceUnit.Name = "lblTopCaptionSpaceUnit"
            Me.lblTopCaptionSpaceUnit.Size = New System.Drawing.Size(19, 16)
            Me.lblTopCaptionSpaceUnit.TabIndex = 22
            Me.lblTopCaptionSpaceUnit.Text = "cm"
            '
            'lblUpperCaptionColor
            '
            Me.lblUpperCaptionColor.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
            Me.lblUpperCaptionColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.lblUpperCaptionColor.Location = New System.Drawing.Point(200, 132)
            Me.lblUpperCaptionColor.Name = "lblUpperCaptionColor"
            Me.lblUpperCaptionColor.Size = New System.Drawing.Size(25, 16)
            Me.lblUpperCaptionColor.TabIndex = 16
            '
            'txtUpperCaption
            '
            Me.txtUpperCaption.AcceptsReturn = True
            Me.txtUpperCaption.Location = New System.Drawing.Point(32, 40)
            Me.txtUpperCaption.Multiline = True
            Me.txtUpperCaption.Name = "txtUpperCaption"
            Me.txtUpperCaption.Size = New System.Drawing.Size(248, 40)
            Me.txtUpperCaption.TabIndex = 12
            Me.txtUpperCaption.Text = ""
            '
            'cmdUpperCaptionFont
            '
            Me.cmdUpperCaptionFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
            Me.cmdUpperCaptionFont.ForeColor = System.Drawing.Color.Black
            Me.cmdUpperCaptionFont.Location = New System.Drawing.Point(240, 200)
            Me.cmdUpperCaptionFont.Name = "cmdUpperCaptionFont"
            Me.cmdUpperCaptionFont.Size = New System.Drawing.Size(40, 24)
            Me.cmdUpperCaptionFont.TabIndex = 21
            Me.cmdUpperCaptionFont.Text = "Set"
            '
            'txtUpperSpace
            '
            Me.txtUpperSpace.Location = New System.Drawing.Point(248, 168)
            Me.txtUpperSpace.Name = "txtUpperSpace"
            Me.txtUpperSpace.Size = New System.Drawing.Size(32, 21)
            Me.txtUpperSpace.TabIndex = 19
            Me.txtUpperSpace.Text = ""
            '
            'cmdSetUpperColor
            '
            Me.cmdSetUpperColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
            Me.cmdSetUpperColor.ForeColor = System.Drawing.Color.Black
            Me.cmdSetUpperColor.Location = New System.Drawing.Point(240, 128)
            Me.cmdSetUpperColor.Name = "cmdSetUpperColor"
            Me.cmdSetUpperColor.Size = New System.Drawing.Size(40, 24)
            Me.cmdSetUpperColor.TabIndex = 17
            Me.cmdSetUpperColor.Text = "Set"
            '
            'cboUpperAlignment
            '
            Me.cboUpperAlignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cboUpperAlignment.Items.AddRange(New Object() {"Left", "Center", "Right"})
            Me.cboUpperAlignment.Location = New System.Drawing.Point(216, 93)
            Me.cboUpperAlignment.Name = "cboUpperAlignment"
            Me.cboUpperAlignment.Size = New System.Drawing.Size(64, 21)
            Me.cboUpperAlignment.TabIndex = 14
            '
            'lblUpperCaptionFont
            '
            Me.lblUpperCaptionFont.AutoSize = True
            Me.lblUpperCaptionFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblUpperCaptionFont.ForeColor = System.Drawing.Color.Black
            Me.lblUpperCaptionFont.Location = New System.Drawing.Point(32, 211)
            Me.lblUpperCaptionFont.Name = "lblUpperCaptionFont"
            Me.lblUpperCaptionFont.Size = New System.Drawing.Size(103, 16)
            Me.lblUpperCaptionFont.TabIndex = 20
            Me.lblUpperCaptionFont.Text = "Upper Caption Font"
            '
            'Label18
            '
            Me.Label18.AutoSize = True
            Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label18.ForeColor = System.Drawing.Color.Black
            Me.Label18.Location = New System.Drawing.Point(32, 175)
            Me.Label18.Name = "Label18"
            Me.Label18.Size = New System.Drawing.Size(112, 16)
            Me.Label18.TabIndex = 18
            Me.Label18.Text = "Upper Caption Space"
            '
            'Label17
            '
            Me.Label17.AutoSize = True
            Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label17.ForeColor = System.Drawing.Color.Black
            Me.Label17.Location = New System.Drawing.Point(32, 139)
            Me.Label17.Name = "Label17"
            Me.Label17.Size = New System.Drawing.Size(107, 16)
            Me.Label17.TabIndex = 15
            Me.Label17.Text = "Upper Caption Color"
            '
            'Label16
            '
            Me.Label16.AutoSize = True
            Me.Label16.BackColor = System.Drawing.Color.Transparent
            Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label16.ForeColor = System.Drawing.Color.Black
            Me.Label16.Location = New System.Drawing.Point(32, 101)
            Me.Label16.Name = "Label16"
            Me.Label16.Size = New System.Drawing.Size(131, 16)
            Me.Label16.TabIndex = 13
            Me.Label16.Text = "Upper Caption Alignment"
            '
            'Label15
            '
            Me.Label15.AutoSize = True
            Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label15.ForeColor = System.Drawing.Color.Black
            Me.Label15.Location = New System.Drawing.Point(32, 24)
            Me.Label15.Name = "Label15"
            Me.Label15.Size = New System.Drawing.Size(77, 16)
            Me.Label15.TabIndex = 11
            Me.Label15.Text = "Upper Caption"
            '
            'tpBottomCaption
            '
            Me.tpBottomCaption.Controls.Add(Me.lblBottomCaptionSpaceUnit)
            Me.tpBottomCaption.Controls.Add(Me.cmdCaptionFontBottom)
            Me.tpBottomCaption.Controls.Add(Me.label3)
            Me.tpBottomCaption.Controls.Add(Me.lblBottomCaptionColor)
            Me.tpBottomCaption.Controls.Add(Me.txtBottomCaption)
            Me.tpBottomCaption.Controls.Add(Me.txtBottomSpace)
            Me.tpBottomCaption.Controls.Add(Me.cmdSetBottomColor)
            Me.tpBottomCaption.Controls.Add(Me.cboBottomAlignment)
            Me.tpBottomCaption.Controls.Add(Me.label5)
            Me.tpBottomCaption.Controls.Add(Me.label6)
            Me.tpBottomCaption.Controls.Add(Me.label7)
            Me.tpBottomCaption.Controls.Add(Me.label8)
            Me.tpBottomCaption.Location = New System.Drawing.Point(4, 40)
            Me.tpBottomCaption.Name = "tpBottomCaption"
            Me.tpBottomCaption.Size = New System.Drawing.Size(320, 284)
            Me.tpBottomCaption.TabIndex = 6
            Me.tpBottomCaption.Text = "Bottom Caption"
            Me.toolTip1.SetToolTip(Me.tpBottomCaption, "Place you cursor over the text for a detailed description of the property")
            '
            'lblBottomCaptionSpaceUnit
            '
            Me.lblBottomCaptionSpaceUnit.AutoSize = True
            Me.lblBottomCaptionSpaceUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblBottomCaptionSpaceUnit.ForeColor = System.Drawing.Color.Black
            Me.lblBottomCaptionSpaceUnit.Location = New System.Drawing.Point(280, 176)
            Me.lblBottomCaptionSpaceUnit.Name = "lblBottomCaptionSpaceUnit"
            Me.lblBottomCaptionSpaceUnit.Size = New System.Drawing.Size(19, 16)
            Me.lblBottomCaptionSpaceUnit.TabIndex = 32
            Me.lblBottomCaptionSpaceUnit.Text = "cm"
            '
            'cmdCaptionFontBottom
            '
            Me.cmdCaptionFontBottom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.cmdCaptionFontBottom.ForeColor = System.Drawing.Color.Black
            Me.cmdCaptionFontBottom.Location = New System.Drawing.Point(240, 200)
            Me.cmdCaptionFontBottom.Name = "cmdCaptionFontBottom"
            Me.cmdCaptionFontBottom.Size = New System.Drawing.Size(40, 24)
            Me.cmdCaptionFontBottom.TabIndex = 31
            Me.cmdCaptionFontBottom.Text = "Set"
            '
            'label3
            '
            Me.label3.AutoSize = True
            Me.label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.label3.ForeColor = System.Drawing.Color.Black
            Me.label3.Location = New System.Drawing.Point(32, 211)
            Me.label3.Name = "label3"
            Me.label3.Size = New System.Drawing.Size(108, 16)
            Me.label3.TabIndex = 30
            Me.label3.Text = "Bottom Caption Font"
            '
            'lblBottomCaptionColor
            '
            Me.lblBottomCaptionColor.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
            Me.lblBottomCaptionColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.lblBottomCaptionColor.Location = New System.Drawing.Point(200, 134)
            Me.lblBottomCaptionColor.Name = "lblBottomCaptionColor"
            Me.lblBottomCaptionColor.Size = New System.Drawing.Size(25, 16)
            Me.lblBottomCaptionColor.TabIndex = 26
            '
            'txtBottomCaption
            '
            Me.txtBottomCaption.AcceptsReturn = True
            Me.txtBottomCaption.Location = New System.Drawing.Point(32, 40)
            Me.txtBottomCaption.Multiline = True
            Me.txtBottomCaption.Name = "txtBottomCaption"
            Me.txtBottomCaption.Size = New System.Drawing.Size(248, 40)
            Me.txtBottomCaption.TabIndex = 22
            Me.txtBottomCaption.Text = ""
            '
            'txtBottomSpace
            '
            Me.txtBottomSpace.Location = New System.Drawing.Point(248, 168)
            Me.txtBottomSpace.Name = "txtBottomSpace"
            Me.txtBottomSpace.Size = New System.Drawing.Size(32, 21)
            Me.txtBottomSpace.TabIndex = 29
            Me.txtBottomSpace.Text = ""
            '
            'cmdSetBottomColor
            '
            Me.cmdSetBottomColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.cmdSetBottomColor.ForeColor = System.Drawing.Color.Black
            Me.cmdSetBottomColor.Location = New System.Drawing.Point(240, 130)
            Me.cmdSetBottomColor.Name = "cmdSetBottomColor"
            Me.cmdSetBottomColor.Size = New System.Drawing.Size(40, 24)
            Me.cmdSetBottomColor.TabIndex = 27
            Me.cmdSetBottomColor.Text = "Set"
            '
            'cboBottomAlignment
            '
            Me.cboBottomAlignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cboBottomAlignment.ItemHeight = 13
            Me.cboBottomAlignment.Items.AddRange(New Object() {"Left", "Center", "Right"})
            Me.cboBottomAlignment.Location = New System.Drawing.Point(216, 93)
            Me.cboBottomAlignment.Name = "cboBottomAlignment"
            Me.cboBottomAlignment.Size = New System.Drawing.Size(64, 21)
            Me.cboBottomAlignment.TabIndex = 24
            '
            'label5
            '
            Me.label5.AutoSize = True
            Me.label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.label5.ForeColor = System.Drawing.Color.Black
            Me.label5.Location = New System.Drawing.Point(32, 176)
            Me.label5.Name = "label5"
            Me.label5.Size = New System.Drawing.Size(117, 16)
            Me.label5.TabIndex = 28
            Me.label5.Text = "Bottom Caption Space"
            '
            'label6
            '
            Me.label6.AutoSize = True
            Me.label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.label6.ForeColor = System.Drawing.Color.Black
            Me.label6.Location = New System.Drawing.Point(32, 141)
            Me.label6.Name = "label6"
            Me.label6.Size = New System.Drawing.Size(112, 16)
            Me.label6.TabIndex = 25
            Me.label6.Text = "Bottom Caption Color"
            '
            'label7
            '
            Me.label7.AutoSize = True
            Me.label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.label7.ForeColor = System.Drawing.Color.Black
            Me.label7.Location = New System.Drawing.Point(32, 101)
            Me.label7.Name = "label7"
            Me.label7.Size = New System.Drawing.Size(136, 16)
            Me.label7.TabIndex = 23
            Me.label7.Text = "Bottom Caption Alignment"
            '
            'label8
            '
            Me.label8.AutoSize = True
            Me.label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.label8.ForeColor = System.Drawing.Color.Black
            Me.label8.Location = New System.Drawing.Point(32, 24)
            Me.label8.Name = "label8"
            Me.label8.Size = New System.Drawing.Size(82, 16)
            Me.label8.TabIndex = 21
            Me.label8.Text = "Bottom Caption"
            '
            'toolTip1
            '
            Me.toolTip1.ShowAlways = True
            '
            'butApply
            '
            Me.butApply.Location = New System.Drawing.Point(272, 344)
            Me.butApply.Name = "butApply"
            Me.butApply.Size = New System.Drawing.Size(64, 24)
            Me.butApply.TabIndex = 7
            Me.butApply.Text = "&Apply"
            Me.toolTip1.SetToolTip(Me.butApply, "Applies configuration changes")
            '
            'butCancel
            '
            Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.butCancel.Location = New System.Drawing.Point(200, 344)
            Me.butCancel.Name = "butCancel"
            Me.butCancel.Size = New System.Drawing.Size(64, 24)
            Me.butCancel.TabIndex = 6
            Me.butCancel.Text = "&Cancel"
            Me.toolTip1.SetToolTip(Me.butCancel, "Cancels configuration changes")
            '
            'butOK
            '
            Me.butOK.Location = New System.Drawing.Point(128, 344)
            Me.butOK.Name = "butOK"
            Me.butOK.Size = New System.Drawing.Size(64, 24)
            Me.butOK.TabIndex = 5
            Me.butOK.Text = "&OK"
            Me.toolTip1.SetToolTip(Me.butOK, "Applies and Closes")
            '
            'frmBarcodeProperties
            '
            Me.CancelButton = Me.butCancel
            Me.ClientSize = New System.Drawing.Size(340, 371)
            Me.Controls.Add(Me.butApply)
            Me.Controls.Add(Me.butCancel)
            Me.Controls.Add(Me.butOK)
            Me.Controls.Add(Me.TabControl1)
            Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
            Me.MaximizeBox = False
            Me.Name = "frmBarcodeProperties"
            Me.Text = "Barcode Properties"
            Me.TabControl1.ResumeLayout(False)
            Me.tpPositionAndValue.ResumeLayout(False)
            Me.tpMaxicode.ResumeLayout(False)

            Me.tpColor.ResumeLayout(False)
            Me.tpTopCaption.ResumeLayout(False)
            Me.tpBottomCaption.ResumeLayout(False)
            Me.ResumeLayout(False)

        End Sub 'InitializeComponent

    End Class

End Namespace
