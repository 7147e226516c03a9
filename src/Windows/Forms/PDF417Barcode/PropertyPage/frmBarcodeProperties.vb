Namespace Windows.Forms.PDF417Barcode.PropertyPage
''' <summary>
''' The property dialog of the PDF417 control. It edits the barcode passed to New directly: Apply
''' and OK write the page's values to it, Cancel only hides the dialog.
''' </summary>
Partial Public Class frmBarcodeProperties
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The units of the last load. The apply_ methods read the text boxes back in these same units,
    ''' so typed values are converted with the units that load used.
    ''' </summary>
    Private mUnits As supportedUnits = supportedUnits.cm
    ''' <summary>
    ''' When False, the two caption tab pages are removed, and captions are neither loaded nor
    ''' written back.
    ''' </summary>
    Private blnShowCaptions As Boolean = True
    ''' <summary>
    ''' The barcode that is edited in place. The parameterless constructor leaves it Nothing, and
    ''' ReInitializePropertyPageValues then returns before touching any field.
    ''' </summary>
    Private mBarcode As PDF417Barcode = Nothing
    ' Fonts picked in the font dialogs; Nothing keeps the barcode's fonts.
    Private TopFont As Font = Nothing
    Private BottomFont As Font = Nothing
    ' Colours picked in the colour dialogs, written to the barcode by apply_ColorProperites.
    Private tmpBarColor As Color
    Private tmpBarBackColor As Color

    ''' <summary>
    ''' Captions is read once, here: the caption pages are taken out of the tab control rather than
    ''' hidden.
    ''' </summary>
    Public Sub New(ByVal srcBarCode As PDF417Barcode, ByVal Captions As Boolean)
        MyBase.New()
        InitializeComponent()
        ' Pressing Enter acts as OK, which applies the values and hides the dialog.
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

    ''' <summary>
    ''' Zero_Degrees and any unlisted value show as "0". The strings must match the cases in
    ''' apply_PositionAndValueProperites for an angle to survive a load followed by an apply.
    ''' </summary>
    Private Function GetRotationAngleValue() As String
        Select Case mBarcode.RotationAngle
            Case RotationAngles.Ninety_Degrees
                Return "90"
            Case RotationAngles.One_Hundred_Eighty_Degrees
                Return "180"
            Case RotationAngles.Two_Hundred_Seventy_Degrees
                Return "270"
        End Select
        Return "0"
    End Function

    ''' <summary>
    ''' Loads every field of the page from the barcode, sizes shown in the given units (the X
    ''' dimension in mils when the units are inches).
    ''' </summary>
    Public Sub ReInitializePropertyPageValues(ByVal units As supportedUnits)
        Try
            mUnits = units
            If mBarcode Is Nothing Then Exit Sub

            ' Left and Top are taken as pixels at 96 per inch. Multiplying by 72 / 96 gives
            ' points, which UnitConverter turns into the chosen units; for example, Left = 96
            ' becomes 72 points.
            nbLeft.Text = UnitConverter.PointsToUnits(CSng(mBarcode.Left * 72 / 96), units).ToString
            nbTop.Text = UnitConverter.PointsToUnits(CSng(mBarcode.Top * 72 / 96), units).ToString
            lblLeftUnits.Text = UnitConverter.UnitsName(units)
            lblTopUnits.Text = UnitConverter.UnitsName(units)
            cmbAngle.Text = GetRotationAngleValue()
            txDataToEncode.Text = mBarcode.DataToEncode

            ' Size
            If units = supportedUnits.inch Then
                ' Example: an X dimension that converts to 0.01 inch is shown as 10.
                ' apply_SizeProperites divides by 1000 again before storing it.
                nbXDim.Text = (CMToUnits(mBarcode.XDimensionCM, units) * 1000).ToString
                lblXDimUnits.Text = "mils"
            Else
                nbXDim.Text = CMToUnits(mBarcode.XDimensionCM, units).ToString
                lblXDimUnits.Text = UnitConverter.UnitsName(units)
            End If
            nbLeftMargin.Text = CMToUnits(mBarcode.LeftMarginCM, units).ToString
            nbTopMargin.Text = CMToUnits(mBarcode.TopMarginCM, units).ToString
            lblLeftMarginUnits.Text = UnitConverter.UnitsName(units)
            lblTopMarginUnits.Text = UnitConverter.UnitsName(units)

            ' PDF417
            cmboPDFMode.SelectedIndex = CInt(mBarcode.PDFMode)
            cmboPDFErrorCorrectionLevel.SelectedIndex = mBarcode.PDFErrorCorrectionLevel
            nudPDFColumns.Value = mBarcode.PDFColumns
            nudPDFRows.Value = mBarcode.PDFRows
            nbXtoYRatio.Text = mBarcode.XtoYRatio.ToString
            ckPDFTruncated.Checked = mBarcode.Truncated
            ckPDFApplyTilde.Checked = mBarcode.ApplyTilde
            ckMacroPDFEnable.Checked = mBarcode.MacroPDFEnable
            nudMacroPDFSegmentIndex.Value = mBarcode.MacroPDFSegmentIndex
            nudMacroPDFFileID.Value = mBarcode.MacroPDFFileID
            ckMacroPDFLastSegment.Checked = mBarcode.MacroPDFLastSegment

            If blnShowCaptions Then LoadCaptionValues(units)

            ' Colours
            ckTransparent.Checked = (mBarcode.BackColor.Name = Color.Transparent.Name)
            ' The chosen colours stay in these fields until Apply, so the colour dialogs change
            ' nothing on the barcode by themselves.
            tmpBarBackColor = mBarcode.BackColor
            tmpBarColor = mBarcode.ForeColor
            UpdatePictureBox()
        Catch ex As Exception
            Debugger.errorOut("Error ReInitializePropertyPageValues", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Maps an alignment to the combo text; AlignmentOf is its inverse. Any other value shows as
    ''' Center.
    ''' </summary>
    Private Shared Function AlignmentName(ByVal a As StringAlignment) As String
        If a = StringAlignment.Near Then Return "Left"
        If a = StringAlignment.Far Then Return "Right"
        Return "Center"
    End Function

    ''' <summary>
    ''' Text that is none of the three names, such as an empty combo, keeps the current alignment
    ''' instead of falling back to a default.
    ''' </summary>
    Private Shared Function AlignmentOf(ByVal name As String, ByVal current As StringAlignment) As StringAlignment
        If name = "Left" Then Return StringAlignment.Near
        If name = "Right" Then Return StringAlignment.Far
        If name = "Center" Then Return StringAlignment.Center
        Return current
    End Function

    Private Sub LoadCaptionValues(ByVal units As supportedUnits)
        txtUpperCaption.Text = mBarcode.CaptionAbove
        ' FindStringExact returns -1 when no item matches, which leaves the combo unselected. If
        ' its Text then matches no name, AlignmentOf keeps the barcode's alignment.
        cboUpperAlignment.SelectedIndex = cboUpperAlignment.FindStringExact(AlignmentName(mBarcode.CaptionTopAlignment))
        lblUpperCaptionColor.BackColor = mBarcode.CaptionTopColor
        nbUpperSpace.Text = CMToUnits(mBarcode.CaptionTopSpace, units).ToString
        lblTopCaptionSpaceUnit.Text = UnitConverter.UnitsName(units)
        ' The tooltip shows the barcode's font as loaded; a font picked later is not reflected
        ' here.
        toolTip1.SetToolTip(cmdUpperCaptionFont, "Currently top caption font is " & mBarcode.CaptionFontAbove.Name & ", " & mBarcode.CaptionFontAbove.Size)

        txtBottomCaption.Text = mBarcode.CaptionBelow
        cboBottomAlignment.SelectedIndex = cboBottomAlignment.FindStringExact(AlignmentName(mBarcode.CaptionBottomAlignment))
        lblBottomCaptionColor.BackColor = mBarcode.CaptionBottomColor
        nbBottomSpace.Text = CMToUnits(mBarcode.CaptionBottomSpace, units).ToString
        lblBottomCaptionSpaceUnit.Text = UnitConverter.UnitsName(units)
        toolTip1.SetToolTip(cmdCaptionFontBottom, "Currently bottom caption font is " & mBarcode.CaptionFontBelow.Name & ", " & mBarcode.CaptionFontBelow.Size)
    End Sub

    ''' <summary>
    ''' Draws the barcode's bitmap into the preview, scaled to fit and keeping its aspect.
    ''' </summary>
    Private Sub UpdatePictureBox()
        ' Each call draws a fresh bitmap the size of the box. The old image is disposed only after
        ' the new one is ready.
        Dim bm As New Bitmap(PictureBox1.Width, PictureBox1.Height)
        Dim g As Graphics = Graphics.FromImage(bm)
        Try
            Dim pic As Bitmap = mBarcode.BMPPicture
            ' Example: a 400 by 100 barcode in a 200 by 100 box gives scale min(0.5, 1) = 0.5, so
            ' it is drawn 200 by 50 at (0, 25). The scale is not capped, so small barcodes are
            ' enlarged.
            Dim scale As Single = System.Math.Min(CSng(PictureBox1.Width / pic.Width), CSng(PictureBox1.Height / pic.Height))
            g.DrawImage(pic, (PictureBox1.Width - pic.Width * scale) / 2, (PictureBox1.Height - pic.Height * scale) / 2, pic.Width * scale, pic.Height * scale)
        Catch
            Using invalidFont As New Font("Arial", 8)
                g.DrawString("Invalid Data for Symbology", invalidFont, Brushes.Black, New RectangleF(0, 0, PictureBox1.Width, PictureBox1.Height))
            End Using
        End Try
        g.Dispose()
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        PictureBox1.Image = bm
    End Sub

    ''' <summary>
    ''' Closing only hides the dialog, so the same instance can be shown again.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' Cancelling after the base handler turns every close request into a hide; ShowDialog then
        ' returns and the instance stays usable.
        MyBase.OnClosing(e)
        e.Cancel = True
        Me.Hide()
    End Sub

    Public Sub showPropertyDialogBox()
        ' With no units given, the page uses centimetres.
        showPropertyDialogBox(supportedUnits.cm)
    End Sub

    ''' <summary>
    ''' Reloads the page from the barcode and shows it modally.
    ''' </summary>
    Public Sub showPropertyDialogBox(ByVal units As supportedUnits)
        ReInitializePropertyPageValues(units)
        ' Each showing starts on the first tab.
        TabControl1.SelectedIndex = 0
        Me.ShowDialog()
    End Sub

    Private Sub butApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butApply.Click
        ' The groups are written in this order. An exception, for example from text that CSng
        ' cannot convert, skips the remaining groups but keeps those already written.
        Try
            ' Painting is held while the groups are written, then the preview is redrawn.
            mBarcode.DoPaint = False
            apply_ColorProperites()
            apply_PositionAndValueProperites()
            If blnShowCaptions Then apply_CaptionProperties()
            apply_SizeProperites()
            apply_PDF_Properties()
            mBarcode.DoPaint = True
            UpdatePictureBox()
        Catch ex As Exception
            ' After a failure, painting is turned back on, but the preview keeps its previous
            ' picture.
            mBarcode.DoPaint = True
            Debugger.errorOut("Error butApply_Click", ex)
        End Try
    End Sub

    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
        ' Apply logs its own failures, so the dialog hides even when some values were not written.
        butApply_Click(Nothing, Nothing)
        Me.Hide()
    End Sub

    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        ' Nothing has been written since the last Apply, so hiding is enough. Values applied
        ' earlier stay on the barcode, and the next showing reloads from it.
        Me.Hide()
    End Sub

    Public Sub apply_PositionAndValueProperites()
        ' The reverse of the load: units to points, then times 96 / 72 to pixels, rounded by CInt.
        ' For example, 72 points become 96 pixels.
        mBarcode.Location = New Point(CInt(UnitConverter.UnitsToPoints(CSng(nbLeft.Text), mUnits) * 96 / 72), CInt(UnitConverter.UnitsToPoints(CSng(nbTop.Text), mUnits) * 96 / 72))
        ' Angle text other than these four leaves the rotation unchanged.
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

    ''' <summary>
    ''' X dimension and margins. A zero or negative X dimension is refused and the old one kept.
    ''' </summary>
    Public Sub apply_SizeProperites()
        Dim xDim As Single = CSng(nbXDim.Text)
        If xDim > 0 Then
            ' Mils go back to inches before conversion: 10 becomes 0.01.
            If mUnits = supportedUnits.inch Then xDim /= 1000
            mBarcode.XDimensionCM = UnitsToCM(xDim, mUnits)
        Else
            MessageBox.Show("Error: Bad input for XDimensions value: Size not changed")
        End If
        ' The margins are written even when the X dimension was refused.
        mBarcode.LeftMarginCM = UnitsToCM(CSng(nbLeftMargin.Text), mUnits)
        mBarcode.TopMarginCM = UnitsToCM(CSng(nbTopMargin.Text), mUnits)
    End Sub

    Public Sub apply_PDF_Properties()
        ' The list index is cast straight to the enum, so the item order must follow PDF417Modes.
        mBarcode.PDFMode = CType(cmboPDFMode.SelectedIndex, PDF417Modes)
        mBarcode.PDFErrorCorrectionLevel = cmboPDFErrorCorrectionLevel.SelectedIndex
        mBarcode.PDFColumns = CInt(nudPDFColumns.Value)
        mBarcode.PDFRows = CInt(nudPDFRows.Value)
        ' CDbl, like the CSng calls elsewhere, parses with the current culture's number format.
        mBarcode.XtoYRatio = CDbl(nbXtoYRatio.Text)
        mBarcode.Truncated = ckPDFTruncated.Checked
        mBarcode.ApplyTilde = ckPDFApplyTilde.Checked
        mBarcode.MacroPDFEnable = ckMacroPDFEnable.Checked
        mBarcode.MacroPDFSegmentIndex = CInt(nudMacroPDFSegmentIndex.Value)
        mBarcode.MacroPDFFileID = CInt(nudMacroPDFFileID.Value)
        mBarcode.MacroPDFLastSegment = ckMacroPDFLastSegment.Checked
    End Sub

    Public Sub apply_CaptionProperties()
        mBarcode.CaptionAbove = txtUpperCaption.Text
        mBarcode.CaptionTopAlignment = AlignmentOf(cboUpperAlignment.Text, mBarcode.CaptionTopAlignment)
        mBarcode.CaptionTopColor = lblUpperCaptionColor.BackColor
        mBarcode.CaptionTopSpace = UnitsToCM(CSng(nbUpperSpace.Text), mUnits)
        ' Only a font chosen in the dialog replaces the barcode's font.
        If TopFont IsNot Nothing Then mBarcode.CaptionFontAbove = TopFont

        mBarcode.CaptionBelow = txtBottomCaption.Text
        mBarcode.CaptionBottomAlignment = AlignmentOf(cboBottomAlignment.Text, mBarcode.CaptionBottomAlignment)
        mBarcode.CaptionBottomColor = lblBottomCaptionColor.BackColor
        mBarcode.CaptionBottomSpace = UnitsToCM(CSng(nbBottomSpace.Text), mUnits)
        If BottomFont IsNot Nothing Then mBarcode.CaptionFontBelow = BottomFont
    End Sub

    ''' <summary>
    ''' A transparent background stays only while Transparent is checked; otherwise it becomes
    ''' white.
    ''' </summary>
    Public Sub apply_ColorProperites()
        ' Example: a barcode loaded as transparent with the box then unchecked becomes white, even
        ' though no colour was picked. While the box is checked, any picked background colour is
        ' ignored.
        If tmpBarBackColor.Name = Color.Transparent.Name AndAlso Not ckTransparent.Checked Then
            mBarcode.BackColor = Color.White
        ElseIf ckTransparent.Checked Then
            mBarcode.BackColor = Color.Transparent
        Else
            mBarcode.BackColor = tmpBarBackColor
        End If
        mBarcode.ForeColor = tmpBarColor
    End Sub

    Private Function CMToUnits(ByVal cmValue As Single, ByVal units As supportedUnits) As Single
        ' Both helpers pass through points, so any units UnitConverter handles work, and CMToUnits
        ' and UnitsToCM are inverses.
        Return UnitConverter.PointsToUnits(UnitConverter.UnitsToPoints(cmValue, supportedUnits.cm), units)
    End Function

    Private Function UnitsToCM(ByVal unitsValue As Single, ByVal units As supportedUnits) As Single
        Return UnitConverter.PointsToUnits(UnitConverter.UnitsToPoints(unitsValue, units), supportedUnits.cm)
    End Function

    ''' <summary>
    ''' Shows the colour dialog starting at the given colour and returns the choice, or the same
    ''' colour when it is cancelled.
    ''' </summary>
    Private Function PickColor(ByVal current As Color) As Color
        colorDialog1.Color = current
        If colorDialog1.ShowDialog(Me) = DialogResult.OK Then Return colorDialog1.Color
        Return current
    End Function

    ''' <summary>
    ''' The dialog starts from the font already picked, or else the barcode's font. Cancel returns
    ''' the earlier pick, which is Nothing if none was made, so the barcode's font stays.
    ''' </summary>
    Private Function PickFont(ByVal current As Font, ByVal picked As Font) As Font
        fontDialog1.Font = If(picked, current)
        If fontDialog1.ShowDialog(Me) = DialogResult.OK Then Return fontDialog1.Font
        Return picked
    End Function

    Private Sub butBarCodeColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBarCodeColor.Click
        ' Only the field changes here; the barcode gets the colour on Apply.
        tmpBarColor = PickColor(tmpBarColor)
    End Sub

    Private Sub butBackgroundColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBackgroundColor.Click
        tmpBarBackColor = PickColor(tmpBarBackColor)
    End Sub

    Private Sub cmdSetUpperColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetUpperColor.Click
        ' The label's BackColor is both the visible swatch and the value apply_CaptionProperties
        ' writes.
        lblUpperCaptionColor.BackColor = PickColor(lblUpperCaptionColor.BackColor)
    End Sub

    Private Sub cmdSetBottomColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetBottomColor.Click
        lblBottomCaptionColor.BackColor = PickColor(lblBottomCaptionColor.BackColor)
    End Sub

    Private Sub cmdUpperCaptionFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpperCaptionFont.Click
        TopFont = PickFont(mBarcode.CaptionFontAbove, TopFont)
    End Sub

    Private Sub cmdCaptionFontBottom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCaptionFontBottom.Click
        BottomFont = PickFont(mBarcode.CaptionFontBelow, BottomFont)
    End Sub

    ''' <summary>
    ''' The Macro PDF417 fields only matter while Macro PDF417 is enabled.
    ''' </summary>
    Private Sub ckMacroPDFEnable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckMacroPDFEnable.CheckedChanged
        ' This also runs when ReInitializePropertyPageValues sets the box, as long as the value
        ' actually changes.
        nudMacroPDFSegmentIndex.Enabled = ckMacroPDFEnable.Checked
        nudMacroPDFFileID.Enabled = ckMacroPDFEnable.Checked
        ckMacroPDFLastSegment.Enabled = ckMacroPDFEnable.Checked
    End Sub
End Class
End Namespace
