Namespace Windows.Forms.QRCodeBarcode.PropertyPage

    ''' <summary>
    ''' Property dialog of the QR Code control. It edits the barcode passed in: Apply and OK write
    ''' the page's values straight to it, Cancel and closing only hide the dialog.
    ''' </summary>
    Partial Public Class frmBarcodeProperties
        ''' <summary>
        ''' When False, the caption tabs are removed, and LoadCaptionValues and
        ''' apply_CaptionProperties are skipped.
        ''' </summary>
        Private blnShowCaptions As Boolean = True
        ''' <summary>
        ''' Set by Apply when the barcode cannot build a matrix; UpdatePictureBox then shows the
        ''' invalid-data message. Only Apply resets it, so reloading the page keeps the last result.
        ''' </summary>
        Private blnInvalidDataToEncode As Boolean = False
        Private mBarcode As QRCodeBarcode = Nothing
        ''' <summary>
        ''' Units of the last load; the apply_ methods parse the text boxes in these units.
        ''' </summary>
        Private mUnits As supportedUnits = supportedUnits.cm
        ''' <summary>
        ''' Colours chosen in the dialogs, held here until apply_ColorProperites writes them.
        ''' </summary>
        Private tmpBarColor As Color
        Private tmpBarBackColor As Color
        ' Set only once the font dialog has been used, so an untouched font keeps the barcode's.
        Private TopFont As Font = Nothing
        Private BottomFont As Font = Nothing

        Public Sub New(ByVal srcBarCode As QRCodeBarcode, ByVal Captions As Boolean)
            MyBase.New()
            InitializeComponent()
            ' The list is filled before any load, so cmboVersion can find the barcode's version by
            ' name.
            FillVersions()
            AcceptButton = butOK
            blnShowCaptions = Captions
            ' The caption pages are taken out of the tab control, not hidden.
            mBarcode = srcBarCode

            If blnShowCaptions = False Then
                TabControl1.Controls.Remove(tpBottomCaption)
                TabControl1.Controls.Remove(tpTopCaption)
            End If
        End Sub

        ''' <summary>
        ''' Leaves the barcode unset: ReInitializePropertyPageValues then stops early, and the
        ''' apply_ methods need a barcode.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            InitializeComponent()
            FillVersions()
        End Sub

        ''' <summary>
        ''' The item texts are the enum names. ReInitializePropertyPageValues searches for them and
        ''' apply_QRCode_Properties parses them back, so the list must hold exactly those names.
        ''' </summary>
        Private Sub FillVersions()
            ' Listed by value: M1 to M4, AUTO, V01 to V40.
            cmboVersion.Items.AddRange([Enum].GetNames(GetType(Versions)))
        End Sub

        Public Function get_QRCodeTabPage() As TabPage
            ' Returns the form's own tab page object, not a copy.
            Return tpQRCode
        End Function

        Public Function get_ColorTabPage() As TabPage
            Return tpColor
        End Function

        Private Function GetRotationAngleValue() As String
            ' Zero_Degrees and any unlisted value fall to Case Else and show as "0".
            Select Case mBarcode.RotationAngle
                Case RotationAngles.Ninety_Degrees : Return "90"
                Case RotationAngles.One_Hundred_Eighty_Degrees : Return "180"
                Case RotationAngles.Two_Hundred_Seventy_Degrees : Return "270"
                Case Else : Return "0"
            End Select
        End Function

        'Initializes the window's values from the control's settings
        Public Sub ReInitializePropertyPageValues(ByVal units As supportedUnits)
            Try
                mUnits = units
                If mBarcode Is Nothing Then Exit Sub

                ' Left and Top are pixels. Multiplying by 72 / 96 gives points, which are
                ' converted to the chosen units; for example, Top = 48 gives 36 points.
                nbLeft.Text = UnitConverter.PointsToUnits(mBarcode.Left * 72 / 96, units).ToString
                nbTop.Text = UnitConverter.PointsToUnits(mBarcode.Top * 72 / 96, units).ToString
                lblLeftUnits.Text = UnitConverter.UnitsName(units)
                lblTopUnits.Text = UnitConverter.UnitsName(units)
                cmbAngle.Text = GetRotationAngleValue()
                txDataToEncode.Text = mBarcode.DataToEncode

                ' The list indexes follow the enum values (Numeric 0 to Byte 2, L 0 to H 3).
                cmboEncodingMode.SelectedIndex = CInt(mBarcode.EncodingMode)
                cmboErrorCorrection.SelectedIndex = CInt(mBarcode.ErrorCorrection)
                ' Version.ToString gives the enum name, which is matched exactly against the list.
                ' A name not in the list leaves no selection, and apply then keeps the version.
                cmboVersion.SelectedIndex = cmboVersion.FindStringExact(mBarcode.Version.ToString)
                ckBestMask.Checked = mBarcode.BestMask
                ckApplyTilde.Checked = mBarcode.ApplyTilde

                ' In inches the X dimension is shown in mils, thousandths of an inch.
                If units = supportedUnits.inch Then
                    ' Example: 0.0254 cm is 0.01 inch, which is shown as 10 mils.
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

                If blnShowCaptions Then LoadCaptionValues(units)

                ' Compared by name, so only a colour named Transparent counts.
                ckTransparent.Checked = (mBarcode.BackColor.Name = Color.Transparent.Name)
                tmpBarBackColor = mBarcode.BackColor
                tmpBarColor = mBarcode.ForeColor
                UpdatePictureBox()
            Catch ex As Exception
                ' A failure is logged. Fields after it keep their old contents, and the preview is
                ' not redrawn.
                Debugger.errorOut("Error ReInitializePropertyPageValues", ex)
            End Try
        End Sub

        Private Sub LoadCaptionValues(ByVal units As supportedUnits)
            txtUpperCaption.Text = mBarcode.CaptionAbove
            txtBottomCaption.Text = mBarcode.CaptionBelow
            ' FindString matches by prefix and returns -1 when no item starts with the name, which
            ' clears the selection. AlignmentOf then receives Nothing and keeps the alignment.
            cboUpperAlignment.SelectedIndex = cboUpperAlignment.FindString(AlignmentName(mBarcode.CaptionTopAlignment))
            cboBottomAlignment.SelectedIndex = cboBottomAlignment.FindString(AlignmentName(mBarcode.CaptionBottomAlignment))
            ' ForeColor is the value apply_CaptionProperties reads back. BackColor gets the same
            ' colour so the label shows it as a swatch.
            lblUpperCaptionColor.ForeColor = mBarcode.CaptionTopColor
            lblUpperCaptionColor.BackColor = mBarcode.CaptionTopColor
            lblBottomCaptionColor.ForeColor = mBarcode.CaptionBottomColor
            lblBottomCaptionColor.BackColor = mBarcode.CaptionBottomColor
            ' Caption spaces are stored in centimetres and shown in the dialog's units.
            nbUpperSpace.Text = CMToUnits(mBarcode.CaptionTopSpace, units).ToString
            nbBottomSpace.Text = CMToUnits(mBarcode.CaptionBottomSpace, units).ToString
            lblTopCaptionSpaceUnit.Text = UnitConverter.UnitsName(units)
            lblBottomCaptionSpaceUnit.Text = UnitConverter.UnitsName(units)
            ' The tooltips reflect the barcode's fonts as loaded, not a font picked since.
            toolTip1.SetToolTip(cmdUpperCaptionFont, "Currently top caption font is " & mBarcode.CaptionFontAbove.Name & ", " & mBarcode.CaptionFontAbove.Size)
            toolTip1.SetToolTip(cmdCaptionFontBottom, "Currently bottom caption font is " & mBarcode.CaptionFontBelow.Name & ", " & mBarcode.CaptionFontBelow.Size)
        End Sub

        ''' <summary>
        ''' StringAlignment Near and Far are listed as Left and Right.
        ''' </summary>
        Private Shared Function AlignmentName(ByVal alignment As StringAlignment) As String
            If alignment = StringAlignment.Near Then Return "Left"
            If alignment = StringAlignment.Far Then Return "Right"
            Return "Center"
        End Function

        ''' <summary>
        ''' Receives SelectedItem, which is Nothing when nothing is selected. That case, and any
        ''' unknown text, keeps the current alignment.
        ''' </summary>
        Private Shared Function AlignmentOf(ByVal name As Object, ByVal current As StringAlignment) As StringAlignment
            If name Is Nothing Then Return current
            Select Case name.ToString
                Case "Left" : Return StringAlignment.Near
                Case "Right" : Return StringAlignment.Far
                Case "Center" : Return StringAlignment.Center
            End Select
            Return current
        End Function

        ''' <summary>
        ''' Draws the barcode's bitmap centred in the preview box, scaled down to fit.
        ''' </summary>
        Private Sub UpdatePictureBox()
            ' A new bitmap replaces the box's image on each call. It is cleared to white first, so
            ' the message or a smaller barcode sits on white.
            Dim tmpBm As New Bitmap(PictureBox1.Width, PictureBox1.Height)
            Dim tmpGr As Graphics = Graphics.FromImage(tmpBm)
            tmpGr.Clear(Color.White)
            Try
                ' Throwing here sends a barcode already known to be invalid to the same message as
                ' a drawing failure, without asking it for a bitmap.
                If blnInvalidDataToEncode Then Throw New ArgumentException("invalid data")
                Dim img As Image = mBarcode.BMPPicture
                ' The scale is capped at 1, so barcodes are only ever shrunk. Example: a 100 by 50
                ' barcode in a 200 by 100 box keeps scale 1 and is drawn at (50, 25), while a 400
                ' by 100 one gets 0.5 and is drawn 200 by 50 at (0, 25).
                Dim scale As Single = Math.Min(1.0F, Math.Min(CSng(PictureBox1.Width / img.Width), CSng(PictureBox1.Height / img.Height)))
                Dim w As Single = img.Width * scale, h As Single = img.Height * scale
                tmpGr.DrawImage(img, (PictureBox1.Width - w) / 2, (PictureBox1.Height - h) / 2, w, h)
            Catch
                Using invalidFont As New Font("Arial", 8)
                    tmpGr.DrawString("Invalid Data for Symbology", invalidFont, Brushes.Black, New RectangleF(0, 0, PictureBox1.Width, PictureBox1.Height))
                End Using
            End Try
            tmpGr.Dispose()
            ' The old image is disposed only after the new one is complete.
            If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
            PictureBox1.Image = tmpBm
        End Sub

        ''' <summary>
        ''' Closing is cancelled and the form hidden, so the same instance can be shown again.
        ''' </summary>
        Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
            ' Every close request is cancelled and turned into a hide, so ShowDialog returns and
            ' the same instance can be shown again.
            MyBase.OnClosing(e)
            e.Cancel = True
            Me.Hide()
        End Sub

        Public Sub showPropertyDialogBox()
            ' Centimetres are the default units.
            showPropertyDialogBox(supportedUnits.cm)
        End Sub

        ''' <summary>
        ''' Values are reloaded from the barcode on every showing, so edits left unapplied are
        ''' dropped.
        ''' </summary>
        Public Sub showPropertyDialogBox(ByVal units As supportedUnits)
            ReInitializePropertyPageValues(units)
            TabControl1.SelectedIndex = 0
            ShowDialog()
        End Sub

        Private Sub butApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butApply.Click
            ' Painting is off while the values are written one by one.
            mBarcode.DoPaint = False
            ' Order matters: an exception in one group is logged and skips the groups after it,
            ' while the groups already written stay.
            Try
                blnInvalidDataToEncode = False
                apply_ColorProperites()
                apply_PositionAndValueProperites()
                If blnShowCaptions Then apply_CaptionProperties()
                apply_SizeProperites()
                apply_QRCode_Properties()
            Catch ex As Exception
                Debugger.errorOut("Error butApply_Click", ex)
            End Try
            ' Painting is restored whether or not a group failed. Validity is checked afterwards,
            ' so the preview matches the barcode's final state.
            mBarcode.DoPaint = True
            ' EncodeMatrix returning Nothing marks the current data as not encodable.
            blnInvalidDataToEncode = (mBarcode.EncodeMatrix() Is Nothing)
            UpdatePictureBox()
        End Sub

        Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
            ' Hides even when Apply logged a failure.
            butApply_Click(Nothing, Nothing)
            Me.Hide()
        End Sub

        Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
            ' Nothing reaches the barcode until Apply, so hiding drops unapplied edits; values
            ' applied earlier stay.
            Me.Hide()
        End Sub

        Public Sub apply_PositionAndValueProperites()
            ' Units to points, then points * 96 / 72 to pixels.
            mBarcode.Location = New Point(CInt(UnitConverter.UnitsToPoints(CSng(nbLeft.Text), mUnits) * 96 / 72), CInt(UnitConverter.UnitsToPoints(CSng(nbTop.Text), mUnits) * 96 / 72))
            ' Any other text keeps the current rotation.
            Select Case cmbAngle.Text
                Case "0" : mBarcode.RotationAngle = RotationAngles.Zero_Degrees
                Case "90" : mBarcode.RotationAngle = RotationAngles.Ninety_Degrees
                Case "180" : mBarcode.RotationAngle = RotationAngles.One_Hundred_Eighty_Degrees
                Case "270" : mBarcode.RotationAngle = RotationAngles.Two_Hundred_Seventy_Degrees
            End Select
            mBarcode.DataToEncode = txDataToEncode.Text
        End Sub

        Public Sub apply_QRCode_Properties()
            ' An empty selection leaves the setting as it was.
            If cmboEncodingMode.SelectedIndex >= 0 Then mBarcode.EncodingMode = CType(cmboEncodingMode.SelectedIndex, EncodingModes)
            If cmboErrorCorrection.SelectedIndex >= 0 Then mBarcode.ErrorCorrection = CType(cmboErrorCorrection.SelectedIndex, ErrorCorrectionLevels)
            ' The selected text is parsed as an enum name, so it must match a Versions name
            ' exactly.
            If cmboVersion.SelectedIndex >= 0 Then mBarcode.Version = CType([Enum].Parse(GetType(Versions), cmboVersion.SelectedItem.ToString), Versions)
            ' The two check boxes are always written, whatever the combos held.
            mBarcode.BestMask = ckBestMask.Checked
            mBarcode.ApplyTilde = ckApplyTilde.Checked
        End Sub

        Public Sub apply_SizeProperites()
            ' A zero or negative X dimension is refused and the old value kept.
            If CSng(nbXDim.Text) > 0 Then
                ' Example in inches: 10 mils is converted as 10 inches, giving 25.4 cm, and
                ' dividing by 1000 gives 0.0254 cm. Dividing after the conversion gives the same
                ' result as dividing before it.
                If mUnits = supportedUnits.inch Then
                    mBarcode.XDimensionCM = UnitsToCM(CSng(nbXDim.Text), mUnits) / 1000
                Else
                    mBarcode.XDimensionCM = UnitsToCM(CSng(nbXDim.Text), mUnits)
                End If
            Else
                MessageBox.Show("Error: Bad input for XDimensions value: Size not changed")
            End If
            ' The margins are written even after a refused X dimension. A non-numeric entry throws
            ' here and stops the remaining groups.
            mBarcode.LeftMarginCM = UnitsToCM(CSng(nbLeftMargin.Text), mUnits)
            mBarcode.TopMarginCM = UnitsToCM(CSng(nbTopMargin.Text), mUnits)
        End Sub

        Public Sub apply_CaptionProperties()
            ' Both captions are written as typed, empty text included.
            mBarcode.CaptionAbove = txtUpperCaption.Text
            mBarcode.CaptionTopAlignment = AlignmentOf(cboUpperAlignment.SelectedItem, mBarcode.CaptionTopAlignment)
            ' Reads the label's ForeColor, the value that LoadCaptionValues and the colour button
            ' keep.
            mBarcode.CaptionTopColor = lblUpperCaptionColor.ForeColor
            If TopFont IsNot Nothing Then mBarcode.CaptionFontAbove = TopFont
            mBarcode.CaptionBelow = txtBottomCaption.Text
            mBarcode.CaptionBottomAlignment = AlignmentOf(cboBottomAlignment.SelectedItem, mBarcode.CaptionBottomAlignment)
            mBarcode.CaptionBottomColor = lblBottomCaptionColor.ForeColor
            If BottomFont IsNot Nothing Then mBarcode.CaptionFontBelow = BottomFont
            ' The spaces are converted from the page's units to centimetres, the unit the barcode
            ' stores them in.
            mBarcode.CaptionTopSpace = UnitsToCM(CSng(nbUpperSpace.Text), mUnits)
            mBarcode.CaptionBottomSpace = UnitsToCM(CSng(nbBottomSpace.Text), mUnits)
        End Sub

        Public Sub apply_ColorProperites()
            ' A transparent background is kept only while Transparent is checked.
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
            ' Both directions go through points, so the pair is symmetric for any units
            ' UnitConverter handles.
            Return UnitConverter.PointsToUnits(UnitConverter.UnitsToPoints(cmValue, supportedUnits.cm), units)
        End Function

        Private Function UnitsToCM(ByVal unitsValue As Single, ByVal units As supportedUnits) As Single
            Return UnitConverter.PointsToUnits(UnitConverter.UnitsToPoints(unitsValue, units), supportedUnits.cm)
        End Function

        Private Sub butBarCodeColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBarCodeColor.Click
            ' The dialog opens at the pending colour. Cancel leaves the colour unchanged, and
            ' nothing reaches the barcode before Apply.
            colorDialog1.Color = tmpBarColor
            If colorDialog1.ShowDialog(Me) = DialogResult.OK Then tmpBarColor = colorDialog1.Color
        End Sub

        Private Sub butBackgroundColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBackgroundColor.Click
            colorDialog1.Color = tmpBarBackColor
            If colorDialog1.ShowDialog(Me) = DialogResult.OK Then tmpBarBackColor = colorDialog1.Color
        End Sub

        Private Sub cmdSetUpperColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetUpperColor.Click
            colorDialog1.Color = lblUpperCaptionColor.ForeColor
            ' Both label colours change only on OK, which keeps the swatch and the stored value
            ' equal.
            If colorDialog1.ShowDialog(Me) = DialogResult.OK Then
                lblUpperCaptionColor.ForeColor = colorDialog1.Color
                lblUpperCaptionColor.BackColor = colorDialog1.Color
            End If
        End Sub

        Private Sub cmdSetBottomColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetBottomColor.Click
            colorDialog1.Color = lblBottomCaptionColor.ForeColor
            If colorDialog1.ShowDialog(Me) = DialogResult.OK Then
                lblBottomCaptionColor.ForeColor = colorDialog1.Color
                lblBottomCaptionColor.BackColor = colorDialog1.Color
            End If
        End Sub

        Private Sub cmdUpperCaptionFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpperCaptionFont.Click
            ' Opens at the font already picked, or else the barcode's font. Cancel keeps the
            ' earlier pick, so with no pick the barcode's font stays.
            fontDialog1.Font = If(TopFont, mBarcode.CaptionFontAbove)
            If fontDialog1.ShowDialog(Me) = DialogResult.OK Then TopFont = fontDialog1.Font
        End Sub

        Private Sub cmdCaptionFontBottom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCaptionFontBottom.Click
            ' Works like the top caption button, for the font below the barcode.
            fontDialog1.Font = If(BottomFont, mBarcode.CaptionFontBelow)
            If fontDialog1.ShowDialog(Me) = DialogResult.OK Then BottomFont = fontDialog1.Font
        End Sub
    End Class
End Namespace
