Namespace Windows.Forms.DataMatrixBarcode.PropertyPage
''' <summary>
''' Property page of the DataMatrixBarcode control: data, position and angle, sizes and margins,
''' the Data Matrix options (encoding mode, preferred format, tilde, resolution), colours and the
''' two captions. Apply writes straight to the control it was given.
''' </summary>
Partial Public Class frmBarcodeProperties
    Inherits System.Windows.Forms.Form

#Region "Variables"
    Dim mUnits As supportedUnits
    Private blnShowCaptions As Boolean = True

    'Fonts picked in the font dialogs; Nothing until a dialog has been used
    Private TopFont As System.Drawing.Font = Nothing
    Private BottomFont As System.Drawing.Font = Nothing
    'The barcode this page edits
    Private mBarcode As DataMatrixBarcode = Nothing

    Private tmpBarColor As System.Drawing.Color
    Private tmpBarBackColor As System.Drawing.Color
#End Region

#Region "Form control"
    ''' <summary>
    ''' Opens the page on srcBarCode. With Captions False the two caption pages are removed and
    ''' captions are neither loaded nor applied.
    ''' </summary>
    Public Sub New(ByVal srcBarCode As DataMatrixBarcode, ByVal Captions As Boolean)
        MyBase.New()
        InitializeComponent()

        ' Enter triggers OK, which applies the changes and hides the form.
        Me.AcceptButton = butOK
        mBarcode = srcBarCode
        blnShowCaptions = Captions

        If blnShowCaptions = False Then
            TabControl1.Controls.Remove(tpBottomCaption)
            TabControl1.Controls.Remove(tpTopCaption)
        End If
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
#End Region

#Region "Tab pages"
    Public Function get_PositionValueTabPage() As System.Windows.Forms.TabPage
        Return tpPositionAndValue
    End Function

    Public Function get_SizeTabPage() As System.Windows.Forms.TabPage
        Return tbSize
    End Function

    Public Function get_DataMatrixTabPage() As System.Windows.Forms.TabPage
        Return tpDataMatrix
    End Function

    Public Function get_ColorTabPage() As System.Windows.Forms.TabPage
        Return tpColor
    End Function

    Public Function get_BottomCaptionTabPage() As System.Windows.Forms.TabPage
        Return tpBottomCaption
    End Function

    Public Function get_TopCaptionTabPage() As System.Windows.Forms.TabPage
        Return tpTopCaption
    End Function
#End Region

#Region "Methods"
    'Initializes the page's values from the barcode's settings
    Public Sub ReInitializePropertyPageValues(ByVal units As supportedUnits)
        Try
            mUnits = units

            'Position and value
            Me.nbLeft.Text = UnitConverter.PointsToUnits(mBarcode.Left * 72 / 96, units).ToString
            Me.nbTop.Text = UnitConverter.PointsToUnits(mBarcode.Top * 72 / 96, units).ToString
            Me.lblLeftUnits.Text = UnitConverter.UnitsName(units)
            Me.lblTopUnits.Text = UnitConverter.UnitsName(units)
            Me.cmbAngle.Text = CStr(CInt(mBarcode.RotationAngle) * 90)
            Me.txDataToEncode.Text = mBarcode.DataToEncode

            'Sizes: in inches the X dimension is shown in mils, as XDimensionMILS
            If units = supportedUnits.inch Then
                Me.nbDMXDim.Text = CSng(CMToUnits(mBarcode.XDimensionCM, units) * 1000).ToString
                Me.lblDMXDimUnits.Text = "mils"
            Else
                Me.nbDMXDim.Text = CMToUnits(mBarcode.XDimensionCM, units).ToString
                Me.lblDMXDimUnits.Text = UnitConverter.UnitsName(units)
            End If
            Me.nbDMLeftMargin.Text = CMToUnits(mBarcode.LeftMarginCM, units).ToString
            Me.nbDMTopMargin.Text = CMToUnits(mBarcode.TopMarginCM, units).ToString
            Me.lblDMLeftMarginUnits.Text = UnitConverter.UnitsName(units)
            Me.lblDMTopMarginUnits.Text = UnitConverter.UnitsName(units)

            'Data Matrix options: the lists hold the enum values in order, Auto (-1) first
            Me.cmboDMEncodingMode.SelectedIndex = CInt(mBarcode.EncodingMode) + 1
            Me.cmboDMPreferredFormat.SelectedIndex = CInt(mBarcode.PreferredFormat) + 1
            Me.ckDMApplyTilde.Checked = mBarcode.ApplyTilde
            Me.cmboDMResolution.SelectedIndex = CInt(mBarcode.Resolution)
            Me.nbDMCustomDPI.Text = mBarcode.ResolutionCustomDPI.ToString

            If blnShowCaptions = True Then LoadCaptionValues(units)

            'Colours
            Me.ckTransparent.Checked = (mBarcode.BackColor.Name = Color.Transparent.Name)
            tmpBarBackColor = mBarcode.BackColor
            tmpBarColor = mBarcode.ForeColor
            UpdatePictureBox()
        Catch ex As Exception
            Debugger.errorOut("Error ReInitializePropertyPageValues", ex)
        End Try
    End Sub

    'Loads the caption pages from the barcode
    Private Sub LoadCaptionValues(ByVal units As supportedUnits)
        lblBottomCaptionSpaceUnit.Text = UnitConverter.UnitsName(units)
        lblTopCaptionSpaceUnit.Text = UnitConverter.UnitsName(units)

        Me.txtBottomCaption.Text = mBarcode.CaptionBelow
        cboBottomAlignment.SelectedIndex = AlignmentIndex(mBarcode.CaptionBottomAlignment)
        lblBottomCaptionColor.ForeColor = mBarcode.CaptionBottomColor
        lblBottomCaptionColor.BackColor = mBarcode.CaptionBottomColor
        Me.nbBottomSpace.Text = CMToUnits(mBarcode.CaptionBottomSpace, units).ToString
        toolTip1.SetToolTip(cmdCaptionFontBottom, "Currently bottom caption font is " & mBarcode.CaptionFontBelow.Name & ", " & CStr(mBarcode.CaptionFontBelow.Size))

        Me.txtUpperCaption.Text = mBarcode.CaptionAbove
        cboUpperAlignment.SelectedIndex = AlignmentIndex(mBarcode.CaptionTopAlignment)
        lblUpperCaptionColor.ForeColor = mBarcode.CaptionTopColor
        lblUpperCaptionColor.BackColor = mBarcode.CaptionTopColor
        Me.nbUpperSpace.Text = CMToUnits(mBarcode.CaptionTopSpace, units).ToString
        toolTip1.SetToolTip(cmdUpperCaptionFont, "Currently upper caption font is " & mBarcode.CaptionFontAbove.Name & ", " & CStr(mBarcode.CaptionFontAbove.Size))
    End Sub

    'The alignment lists read Left, Center, Right
    Private Shared Function AlignmentIndex(ByVal alignment As StringAlignment) As Integer
        Select Case alignment
            Case StringAlignment.Near
                Return 0
            Case StringAlignment.Far
                Return 2
            Case Else
                Return 1
        End Select
    End Function

    Private Shared Function IndexAlignment(ByVal index As Integer) As StringAlignment
        Select Case index
            Case 0
                Return StringAlignment.Near
            Case 2
                Return StringAlignment.Far
            Case Else
                Return StringAlignment.Center
        End Select
    End Function

    'Draws the barcode, fitted and centred, in the preview box
    Private Sub UpdatePictureBox()
        Dim bmp As New Bitmap(PictureBox1.Width, PictureBox1.Height)
        Dim g As Graphics = Graphics.FromImage(bmp)
        Try
            Dim pic As Bitmap = mBarcode.BMPPicture
            Dim scale As Single = Math.Min(CSng(PictureBox1.Width / pic.Width), CSng(PictureBox1.Height / pic.Height))
            Dim w As Single = pic.Width * scale, h As Single = pic.Height * scale
            g.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
            g.DrawImage(pic, (PictureBox1.Width - w) / 2, (PictureBox1.Height - h) / 2, w, h)
        Catch
            Using invalidFont As New Font("Arial", 8)
                g.DrawString("Invalid Data for Symbology", invalidFont, Brushes.Black, New RectangleF(0, 0, PictureBox1.Width, PictureBox1.Height))
            End Using
        End Try
        g.Dispose()
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        PictureBox1.Image = bmp
    End Sub

    'Hide the window when closing, so the same instance can be shown again
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)
        e.Cancel = True
        Me.Hide()
    End Sub

    'Initialize the window with the settings from the barcode and then show the window
    Public Sub showPropertyDialogBox()
        showPropertyDialogBox(supportedUnits.cm)
    End Sub

    Public Sub showPropertyDialogBox(ByVal units As supportedUnits)
        ReInitializePropertyPageValues(units)
        TabControl1.SelectedIndex = 0
        Me.ShowDialog()
    End Sub

    'The changes are applied and the window remains open
    Private Sub butApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Painting is off while the groups are written, and one repaint follows.
        mBarcode.DoPaint = False
        Try
            apply_ColorProperites()
            apply_PositionAndValueProperites()
            If blnShowCaptions = True Then apply_CaptionProperties()
            apply_DataMatrix_Properties()
        Catch ex As Exception
            Debugger.errorOut("Error butApply_Click", ex)
        End Try
        mBarcode.DoPaint = True
        UpdatePictureBox()
    End Sub

    'The changes are applied and the window is closed
    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        butApply_Click(Nothing, Nothing)
        Me.Hide()
    End Sub

    'The changes are dropped and the window is closed
    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Hide()
    End Sub

    'Position (points to pixels at 96 dpi), angle and data
    Public Sub apply_PositionAndValueProperites()
        mBarcode.Location = New Point(CInt(UnitConverter.UnitsToPoints(CSng(nbLeft.Text), Me.mUnits) * 96 / 72), CInt(UnitConverter.UnitsToPoints(CSng(nbTop.Text), Me.mUnits) * 96 / 72))
        ' Only the texts 0, 90, 180 and 270 change the angle.
        Select Case cmbAngle.Text
            Case "0"
                mBarcode.RotationAngle = RotationAngles.Zero_Degrees
            Case "90"
                mBarcode.RotationAngle = RotationAngles.Ninety_Degrees
            Case "180"
                mBarcode.RotationAngle = RotationAngles.One_Hundred_Eighty_Degrees
            Case "270"
                mBarcode.RotationAngle = RotationAngles.Two_Hundred_Seventy_Degrees
        End Select
        mBarcode.DataToEncode = txDataToEncode.Text
    End Sub

    'Data Matrix options, sizes and resolution
    Public Sub apply_DataMatrix_Properties()
        If cmboDMEncodingMode.SelectedIndex >= 0 Then mBarcode.EncodingMode = CType(cmboDMEncodingMode.SelectedIndex - 1, EncodingModes)
        If cmboDMPreferredFormat.SelectedIndex >= 0 Then mBarcode.PreferredFormat = CType(cmboDMPreferredFormat.SelectedIndex - 1, PreferredFormats)
        mBarcode.ApplyTilde = ckDMApplyTilde.Checked
        ' The custom DPI counts only in Custom mode, so the mode is set first.
        If cmboDMResolution.SelectedIndex >= 0 Then mBarcode.Resolution = CType(cmboDMResolution.SelectedIndex, Resolutions)
        If CSng(nbDMCustomDPI.Text) > 0 Then mBarcode.ResolutionCustomDPI = CSng(nbDMCustomDPI.Text)

        ' A zero or negative X dimension is refused and the old value kept.
        If CSng(nbDMXDim.Text) > 0 Then
            If mUnits = supportedUnits.inch Then
                mBarcode.XDimensionCM = UnitsToCM(CSng(nbDMXDim.Text), mUnits) / 1000
            Else
                mBarcode.XDimensionCM = UnitsToCM(CSng(nbDMXDim.Text), mUnits)
            End If
        Else
            MessageBox.Show("Error: Bad input for XDimensions value: Size not changed")
        End If
        mBarcode.LeftMarginCM = UnitsToCM(CSng(nbDMLeftMargin.Text), mUnits)
        mBarcode.TopMarginCM = UnitsToCM(CSng(nbDMTopMargin.Text), mUnits)
    End Sub

    'Caption texts, alignments, colours, spaces and fonts
    Public Sub apply_CaptionProperties()
        mBarcode.CaptionAbove = txtUpperCaption.Text
        mBarcode.CaptionTopAlignment = IndexAlignment(cboUpperAlignment.SelectedIndex)
        mBarcode.CaptionTopColor = lblUpperCaptionColor.ForeColor
        mBarcode.CaptionTopSpace = UnitsToCM(CSng(nbUpperSpace.Text), mUnits)
        If TopFont IsNot Nothing Then mBarcode.CaptionFontAbove = TopFont

        mBarcode.CaptionBelow = txtBottomCaption.Text
        mBarcode.CaptionBottomAlignment = IndexAlignment(cboBottomAlignment.SelectedIndex)
        mBarcode.CaptionBottomColor = lblBottomCaptionColor.ForeColor
        mBarcode.CaptionBottomSpace = UnitsToCM(CSng(nbBottomSpace.Text), mUnits)
        If BottomFont IsNot Nothing Then mBarcode.CaptionFontBelow = BottomFont
    End Sub

    'Barcode and background colours
    Public Sub apply_ColorProperites()
        If ckTransparent.Checked Then
            mBarcode.BackColor = Color.Transparent
        ElseIf tmpBarBackColor.Name = Color.Transparent.Name Then
            mBarcode.BackColor = Color.White
        Else
            mBarcode.BackColor = tmpBarBackColor
        End If
        mBarcode.ForeColor = tmpBarColor
    End Sub

    'Converts a value in centimeters to another unit of measure
    Private Function CMToUnits(ByVal cmValue As Single, ByVal units As supportedUnits) As Single
        Return UnitConverter.PointsToUnits(UnitConverter.UnitsToPoints(cmValue, supportedUnits.cm), units)
    End Function

    'Converts any unit of measure to centimeters, rounded to 4 places: the control truncates its sizes, so 0.19999 cm would stay 0.199
    Private Function UnitsToCM(ByVal unitsValue As Single, ByVal units As supportedUnits) As Single
        Return CSng(Math.Round(UnitConverter.PointsToUnits(UnitConverter.UnitsToPoints(unitsValue, units), supportedUnits.cm), 4))
    End Function

    Private Sub butBackgroundColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.colorDialog1.Color = Me.tmpBarBackColor
        If Me.colorDialog1.ShowDialog(Me) = DialogResult.OK Then Me.tmpBarBackColor = Me.colorDialog1.Color
    End Sub

    Private Sub butBarCodeColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.colorDialog1.Color = Me.tmpBarColor
        If Me.colorDialog1.ShowDialog(Me) = DialogResult.OK Then Me.tmpBarColor = Me.colorDialog1.Color
    End Sub

    Private Sub cmdSetUpperColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        colorDialog1.Color = lblUpperCaptionColor.ForeColor
        If colorDialog1.ShowDialog(Me) = DialogResult.OK Then
            lblUpperCaptionColor.ForeColor = colorDialog1.Color
            lblUpperCaptionColor.BackColor = colorDialog1.Color
        End If
    End Sub

    Private Sub cmdSetLowerColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        colorDialog1.Color = lblBottomCaptionColor.ForeColor
        If colorDialog1.ShowDialog(Me) = DialogResult.OK Then
            lblBottomCaptionColor.ForeColor = colorDialog1.Color
            lblBottomCaptionColor.BackColor = colorDialog1.Color
        End If
    End Sub

    Private Sub cmdCaptionFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        fontDialog1.Font = If(TopFont, mBarcode.CaptionFontAbove)
        If fontDialog1.ShowDialog(Me) = DialogResult.OK Then TopFont = fontDialog1.Font
    End Sub

    Private Sub cmdCaptionFontBottom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        fontDialog1.Font = If(BottomFont, mBarcode.CaptionFontBelow)
        If fontDialog1.ShowDialog(Me) = DialogResult.OK Then BottomFont = fontDialog1.Font
    End Sub

    'Clicking the label toggles the checkbox, as if the label were part of it
    Private Sub lblDMApplyTilde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.ckDMApplyTilde.Checked = Not Me.ckDMApplyTilde.Checked
    End Sub

    'Keeps the buttons right-aligned under the tabs
    Private Sub frmBarcodeProperties_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        butApply.Left = TabControl1.Left + TabControl1.Width - butApply.Width
        butCancel.Left = butApply.Left - butCancel.Width - 5
        butOK.Left = butCancel.Left - butOK.Width - 5
    End Sub
#End Region

End Class
End Namespace
