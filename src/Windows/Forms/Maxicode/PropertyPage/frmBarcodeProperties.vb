' A modal dialog that edits a Maxicode barcode object. showPropertyDialogBox calls
' ReInitializePropertyPageValues to copy the barcode's position, angle, data, encoding mode,
' Maxicode fields, colors and (optionally) captions into the controls, then shows the form.
' butApply_Click writes the controls back through the apply_* methods while barcode painting is
' switched off, then redraws the preview. Colors and caption fonts picked in dialogs wait in
' fields until Apply, and closing the form only hides it, so one instance is reused. Shared
' helpers place labels beside controls by measuring the rendered width of the label text.
Imports MidaDex.Windows.Forms.Maxicode

Namespace Windows.Forms.Maxicode.PropertyPage

    Public Class frmBarcodeProperties
        ''' <summary>
        ''' Base gap in pixels used by the four "LeftOf"/"RightOf" alignment helpers. It is Shared,
        ''' so changing it moves labels on every instance of the form.
        ''' </summary>
        Public Shared ConstantGapSizeBetweenControls As Integer = 4
        ''' <summary>
        ''' blnShowCaptions is fixed by the constructor and decides whether caption tabs are kept,
        ''' loaded and applied. blnInvalidDataToEncode is reset to False at the start of Apply; the
        ''' preview painters draw a text message instead of the symbol while it is True.
        ''' </summary>
        Private blnShowCaptions As Boolean, _
                blnInvalidDataToEncode As Boolean
        ''' <summary>
        ''' Holds the angle combo text as it stood at the end of the last
        ''' ReInitializePropertyPageValues.
        ''' </summary>
        Private lastAngle As String = ""
        Private mBarcode As Maxicode
        ''' <summary>
        ''' Pending colors from the color dialogs. They reach the barcode only in
        ''' apply_ColorProperites, so Cancel leaves the barcode unchanged; the next load overwrites
        ''' them from the barcode.
        ''' </summary>
        Private tmpBarColor As Color
        Private tmpBarBackColor As Color
        ''' <summary>
        ''' Nothing until a font dialog sets them. apply_CaptionProperties replaces a caption font
        ''' only when its field is not Nothing. A load does not clear them, so a font picked before
        ''' Cancel is still applied by a later Apply.
        ''' </summary>
        Private TopFont As Font
        Private BottomFont As Font
        ''' <summary>
        ''' Text color picked through butTextColor_Click.
        ''' </summary>
        Private tmpTextColor As Color
        ''' <summary>
        ''' Unit chosen at load time. apply_PositionAndValueProperites and apply_CaptionProperties
        ''' use it to convert text-box values back, so Apply gives correct values only after a load
        ''' with the same unit.
        ''' </summary>
        Private mUnits As supportedUnits


        ''' <summary>
        ''' Keeps a reference to srcBarCode rather than a copy, so Apply edits the caller's barcode
        ''' directly. Because AcceptButton is set, Enter runs butOK_Click, which applies and hides.
        ''' </summary>
        Public Sub New(ByVal srcBarCode As Maxicode, ByVal Captions As Boolean)
            MyBase.New()

            'This call is required by Win Form Designer.
            InitializeComponent()
            AcceptButton = Me.butOK
            blnShowCaptions = Captions
            mBarcode = srcBarCode
            cmbAngle.Text = cmbAngle.Text

            ' Removing the caption pages lasts for the life of the instance. The
            ' get_*CaptionTabPage accessors still return the detached page objects.
            If blnShowCaptions = False Then
                TabControl1.Controls.Remove(Me.tpBottomCaption)
                TabControl1.Controls.Remove(Me.tpTopCaption)
            End If
            'Add any initialization after the InitializeComponent() call

        End Sub

        ''' <summary>
        ''' Leaves mBarcode as Nothing, so ReInitializePropertyPageValues stops after aligning the
        ''' labels.
        ''' </summary>
        Public Sub New()
            MyBase.New()

            'This call is required by Win Form Designer.
            InitializeComponent()

            'Add any initialization after the InitializeComponent() call

        End Sub

        ''' <summary>
        ''' Give callers the designer-built tab pages. These accessors return the page objects even
        ''' when the constructor has removed them from TabControl1.
        ''' </summary>
        Public Function get_PositionValueTabPage() As TabPage
            Return Me.tpPositionAndValue
        End Function

        Public Function get_ColorTabPage() As TabPage
            Return Me.tpColor
        End Function

        Public Function get_MaxicodeTabPage() As TabPage
            Return Me.tpMaxicode
        End Function

        Public Function get_BottomCaptionTabPage() As System.Windows.Forms.TabPage
            Return Me.tpBottomCaption
        End Function

        Public Function get_TopCaptionTabPage() As System.Windows.Forms.TabPage
            Return Me.tpTopCaption
        End Function

        Private Sub updateComponentPreviewAngle()

        End Sub
        Private Sub cmbAngle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
            updateComponentPreviewAngle()
        End Sub

        ''' <summary>
        ''' Seeds the dialog with the pending color and replaces it only when the user chooses OK.
        ''' Errors are logged through Debugger.errorOut instead of being passed to the caller.
        ''' </summary>
        Private Sub butBackgroundColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBackgroundColor.Click
            Try
                colorDialog1.Color = tmpBarBackColor
                If colorDialog1.ShowDialog(Me.ParentForm) = DialogResult.OK Then
                    tmpBarBackColor = colorDialog1.Color
                End If
            Catch ex As System.Exception
                Debugger.errorOut("Error during butBackgroundColor_Click", ex)
            End Try

        End Sub

        ''' <summary>
        ''' Same pattern as the background button, for the bar (fore) color.
        ''' </summary>
        Private Sub butBarCodeColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBarCodeColor.Click
            Try
                colorDialog1.Color = tmpBarColor
                If colorDialog1.ShowDialog(Me.ParentForm) = DialogResult.OK Then
                    tmpBarColor = colorDialog1.Color
                End If
            Catch ex As System.Exception
                Debugger.errorOut("Error during butBarCodeColor_Click", ex)
            End Try
        End Sub

        ''' <summary>
        ''' Same pattern again; the pending value goes to tmpTextColor.
        ''' </summary>
        Private Sub butTextColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            Try
                colorDialog1.Color = tmpTextColor
                If colorDialog1.ShowDialog(Me.ParentForm) = DialogResult.OK Then
                    tmpTextColor = colorDialog1.Color
                End If
            Catch ex As System.Exception
                Debugger.errorOut("Error during butBarCodeColor_Click", ex)
            End Try

        End Sub

        ''' <summary>
        ''' Maps the rotation enum to the combo's item text, for example Ninety_Degrees to "90". Any
        ''' other value gives "", which leaves the angle combo blank. The Select Case in
        ''' apply_PositionAndValueProperites is the reverse mapping.
        ''' </summary>
        Private Function GetRotationAngleValue() As String
            Dim RotationAngleValue As String = ""
            If mBarcode.RotationAngle = RotationAngles.Zero_Degrees Then
                RotationAngleValue = "0"
            ElseIf mBarcode.RotationAngle = RotationAngles.Ninety_Degrees Then
                RotationAngleValue = "90"
            ElseIf mBarcode.RotationAngle = RotationAngles.One_Hundred_Eighty_Degrees Then
                RotationAngleValue = "180"
            ElseIf mBarcode.RotationAngle = RotationAngles.Two_Hundred_Seventy_Degrees Then
                RotationAngleValue = "270"
            End If
            Return RotationAngleValue
        End Function

        ''' <summary>
        ''' Labels are aligned first and mUnits is stored before the Nothing check, so both happen
        ''' even when there is no barcode. After that, every control is filled from the barcode, the
        ''' pending colors are reset and the preview is redrawn.
        ''' </summary>
        Public Sub ReInitializePropertyPageValues(ByVal units As supportedUnits)
            Try
                'Align items with extra width below side by side
                alignLabelLeftOfControl(Me.lblMXEncodingMode, cboMXEncodingMode)
                alignLabelLeftOfControl(Me.lblApplyTildeMX, Me.chkApplyTildeMX)
                alignLabelLeftOfControl(Me.lblCountryCode, txtCountryCode)
                alignLabelLeftOfControl(Me.lblServiceClass, txtServiceClass)
                alignLabelLeftOfControl(Me.lblZipCode, txtZipCode)

                mUnits = units

                If mBarcode Is Nothing Then Exit Sub

                ' -----------------Write UI values based on the current barcode-------------------
                nbLeft.Text = UnitConverter.PointsToUnits(CSng(mBarcode.Left * 72 / 96), units).ToString
                nbTop.Text = UnitConverter.PointsToUnits(CSng(mBarcode.Top * 72 / 96), units).ToString
                lblLeftUnits.Text = UnitConverter.UnitsName(units)
                lblTopUnits.Text = UnitConverter.UnitsName(units)

                cmbAngle.Text = GetRotationAngleValue()
                txDataToEncode.Text = mBarcode.DataToEncode

                Dim strMXEncodingMode As String = mBarcode.EncodingMode.ToString
                ' FindString does a prefix match and returns -1 when no item matches. Assigning -1
                ' to SelectedIndex clears the selection.
                Dim EncodingModeIndex As Integer = cboMXEncodingMode.FindString(strMXEncodingMode)
                cboMXEncodingMode.SelectedIndex = EncodingModeIndex
                chkApplyTildeMX.Checked = mBarcode.ApplyTilde
                txtCountryCode.Text = mBarcode.CountryCode
                txtServiceClass.Text = mBarcode.ServiceClass
                txtZipCode.Text = mBarcode.ZipCode

                If blnShowCaptions = True Then
                    LoadCaptionValues(units)
                End If

                ' Compares colors by Name, so only a back color named like Transparent ticks the
                ' box.
                If mBarcode.BackColor.Name = Color.Transparent.Name Then
                    ckTransparent.Checked = True
                Else
                    ckTransparent.Checked = False
                End If

                'set temp colors

                tmpBarBackColor = mBarcode.BackColor
                tmpBarColor = mBarcode.ForeColor

                ' lastAngle is recorded after cmbAngle has been refilled and the preview redrawn.
                If Not PictureBox1 Is Nothing Then
                    UpdatePictureBoxDataMatrix()
                End If
                lastAngle = cmbAngle.Text
            Catch ex As System.Exception
                Debugger.errorOut("Error ReInitializePropertyPageValues", ex)
            End Try
        End Sub

        ''' <summary>
        ''' Redraws the preview by stretching the barcode's IndependentEMF over the whole picture
        ''' box, without keeping its aspect ratio. If drawing throws, or blnInvalidDataToEncode is
        ''' True, the bitmap shows an "Invalid Data" message instead.
        ''' </summary>
        Private Sub UpdatePictureBoxDataMatrix()

            Dim tmpBm As New Bitmap(PictureBox1.Width, PictureBox1.Height)
            Dim tmpGr As Graphics = Graphics.FromImage(tmpBm)

            If blnInvalidDataToEncode = False Then

                Try 'Attempt to draw image
                    tmpGr.DrawImage(mBarcode.IndependentEMF, 0, 0, PictureBox1.Width, PictureBox1.Height)
                Catch

                    Using invalidFont As New Font("Arial", 8)
                        tmpGr.DrawString("Invalid Data for Symbology", invalidFont, Brushes.Black, New RectangleF(0, 0, PictureBox1.Width, PictureBox1.Height))
                    End Using
                    'If error occurs, draw invalid data
                End Try
                ' The Graphics is disposed before the bitmap is handed over. The old image is
                ' disposed only after the new one is fully drawn, and then replaced.
                tmpGr.Dispose()
                If Not PictureBox1.Image Is Nothing Then
                    PictureBox1.Image.Dispose()
                End If
                PictureBox1.Image = tmpBm


            Else
                Using invalidFont As New Font("Arial", 8)
                    tmpGr.DrawString("Invalid Data for Symbology", invalidFont, Brushes.Black, New RectangleF(0, 0, PictureBox1.Width, PictureBox1.Height))
                End Using
                tmpGr.Dispose()
                If Not PictureBox1.Image Is Nothing Then
                    PictureBox1.Image.Dispose()
                End If
                'If no image, draw data invaid message
                PictureBox1.Image = tmpBm
            End If
        End Sub
        ''' <summary>
        ''' Aspect-fitting preview that centers the symbol. Example: with a 200x100 box, a 400x200
        ''' EMF and mBarcode.Width 300, TmpWidth is 200; since 200 is not greater than 300,
        ''' TmpHeight = 100*200/400 = 50, and the image is drawn at (0, 25) with size 200x50.
        ''' </summary>
        Private Sub UpdatePictureBox()
            Try
                Dim TmpWidth As Single
                Dim TmpHeight As Single

                ' Reading IndependentEMF may throw; that case is treated like having no image, and
                ' no preview is drawn.
                Try
                    If mBarcode.IndependentEMF Is Nothing Then Exit Sub
                Catch
                    Exit Sub
                End Try

                'Check if EMF inside barcode has a valid size
                If mBarcode.IndependentEMF.Height = 0 OrElse mBarcode.IndependentEMF.Width = 0 Then Exit Sub

                ' calculate preview height and width
                If mBarcode.IndependentEMF.Width > mBarcode.IndependentEMF.Height Then
                    TmpWidth = PictureBox1.Width
                    If TmpWidth > mBarcode.Width Then
                        TmpHeight = PictureBox1.Height * mBarcode.IndependentEMF.Width / TmpWidth
                    Else
                        TmpHeight = PictureBox1.Height * TmpWidth / mBarcode.IndependentEMF.Width
                    End If
                Else
                    TmpHeight = PictureBox1.Height
                    If TmpHeight > mBarcode.Height Then
                        TmpWidth = PictureBox1.Width * mBarcode.IndependentEMF.Height / TmpHeight
                    Else
                        TmpWidth = PictureBox1.Width * TmpHeight / mBarcode.IndependentEMF.Height
                    End If
                End If

                Dim tmpBm As New Bitmap(PictureBox1.Width, PictureBox1.Height)
                Dim tmpGr As Graphics = Graphics.FromImage(tmpBm)
                ' Both branches replace the picture box image the same way as
                ' UpdatePictureBoxDataMatrix does, disposing the old image first.
                If blnInvalidDataToEncode = False Then

                    Try 'Attempt to draw image
                        tmpGr.DrawImage(mBarcode.IndependentEMF, (PictureBox1.Width - TmpWidth) / 2, (PictureBox1.Height - TmpHeight) / 2, TmpWidth, TmpHeight)
                    Catch

                        Using invalidFont As New Font("Arial", 8)
                            tmpGr.DrawString("Invalid Data for Symbology", invalidFont, Brushes.Black, New RectangleF(0, 0, PictureBox1.Width, PictureBox1.Height))
                        End Using
                        'If error occurs, draw invalid data
                    End Try
                    tmpGr.Dispose()
                    If Not PictureBox1.Image Is Nothing Then
                        PictureBox1.Image.Dispose()
                    End If
                    PictureBox1.Image = tmpBm

                Else
                    Using invalidFont As New Font("Arial", 8)
                        tmpGr.DrawString("Invalid Data for Symbology", invalidFont, Brushes.Black, New RectangleF(0, 0, PictureBox1.Width, PictureBox1.Height))
                    End Using
                    tmpGr.Dispose()
                    If Not PictureBox1.Image Is Nothing Then
                        PictureBox1.Image.Dispose()
                    End If
                    PictureBox1.Image = tmpBm
                End If
            Catch ex As System.Exception
                Debugger.errorOut("Error UpdatePictureBox", ex)
            End Try
        End Sub

        ''' <summary>
        ''' Caption spaces are kept on the barcode in centimetres. Alignment enums use Near/Far,
        ''' while the combos show Left/Right, so the names are translated before FindString.
        ''' </summary>
        Private Sub LoadCaptionValues(ByVal units As supportedUnits)

            txtBottomCaption.Text = mBarcode.CaptionBelow
            Dim strAlignment As String = mBarcode.CaptionBottomAlignment.ToString
            lblBottomCaptionSpaceUnit.Text = UnitConverter.UnitsName(units)
            lblTopCaptionSpaceUnit.Text = UnitConverter.UnitsName(units)

            ' Whichever branch runs, the space boxes are set again further down with CMToUnits, so
            ' the final text is the space in the chosen unit.
            If units = supportedUnits.inch Then
                txtUpperSpace.Text = Me.CMToUnits(mBarcode.CaptionTopSpace, units).ToString
                txtBottomSpace.Text = Me.CMToUnits(mBarcode.CaptionBottomSpace, units).ToString
            Else
                txtUpperSpace.Text = mBarcode.CaptionTopSpace.ToString
                txtBottomSpace.Text = mBarcode.CaptionBottomSpace.ToString
            End If

            If strAlignment = "Near" Then
                strAlignment = "Left"
            ElseIf strAlignment = "Far" Then
                strAlignment = "Right"
            End If

            Dim tmpIndex As Integer = cboBottomAlignment.FindString(strAlignment)
            cboBottomAlignment.SelectedIndex = tmpIndex

            ' Setting both colors makes the label a solid swatch. apply_CaptionProperties reads
            ' the ForeColor back.
            lblBottomCaptionColor.ForeColor = mBarcode.CaptionBottomColor
            lblBottomCaptionColor.BackColor = mBarcode.CaptionBottomColor


            txtBottomSpace.Text = Me.CMToUnits(mBarcode.CaptionBottomSpace, units).ToString
            ' The tooltip shows the barcode's current bottom caption font name and size.
            toolTip1.SetToolTip(cmdCaptionFontBottom, "Currently bottom caption font is " & mBarcode.CaptionFontBelow.Name & ", " & mBarcode.CaptionFontBelow.Size)

            txtUpperCaption.Text = mBarcode.CaptionAbove
            strAlignment = mBarcode.CaptionTopAlignment.ToString
            If strAlignment = "Near" Then
                strAlignment = "Left"
            ElseIf strAlignment = "Far" Then
                strAlignment = "Right"
            End If
            tmpIndex = cboUpperAlignment.FindString(strAlignment)
            cboUpperAlignment.SelectedIndex = tmpIndex

            lblUpperCaptionColor.ForeColor = mBarcode.CaptionTopColor
            lblUpperCaptionColor.BackColor = mBarcode.CaptionTopColor

            txtUpperSpace.Text = Me.CMToUnits(mBarcode.CaptionTopSpace, units).ToString
            toolTip1.SetToolTip(cmdUpperCaptionFont, "Currently upper caption font is " & mBarcode.CaptionFontAbove.Name & ", " & mBarcode.CaptionFontAbove.Size)
        End Sub

        ''' <summary>
        ''' Cancelling the close and hiding the form keeps the instance and its fields alive for the
        ''' next showPropertyDialogBox. The base method is called first, so Closing handlers still
        ''' run.
        ''' </summary>
        Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
            MyBase.OnClosing(e)
            e.Cancel = True
            Me.Hide()
        End Sub

        ''' <summary>
        ''' With no unit given, the dialog works in centimetres.
        ''' </summary>
        Public Sub showPropertyDialogBox()
            showPropertyDialogBox(supportedUnits.cm)
        End Sub

        ''' <summary>
        ''' The controls are reloaded from the barcode before the modal ShowDialog, and the first
        ''' tab is selected, so every showing starts from the barcode's current state.
        ''' </summary>
        Public Sub showPropertyDialogBox(ByVal units As supportedUnits)
            ReInitializePropertyPageValues(units)
            TabControl1.SelectedIndex = 0
            ShowDialog()
        End Sub

        ''' <summary>
        ''' Painting is turned off while many properties change one by one, and turned back on
        ''' outside the Try, so it is restored even after an error. An exception stops the remaining
        ''' apply steps, but steps that already ran stay applied.
        ''' </summary>
        Private Sub butApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butApply.Click
            mBarcode.DoPaint = False
            Try
                blnInvalidDataToEncode = False 'Assume data is valid
                apply_SizeProperites()
                apply_EncodingProperites()
                apply_TextProperites()
                apply_ColorProperites()
                apply_PositionAndValueProperites()

                If blnShowCaptions = True Then
                    apply_CaptionProperties()
                End If

                apply_MX_Properties()
                updateComponentPreviewAngle()
            Catch ex As System.Exception
                Debugger.errorOut("Error during butApply_Click", ex)
            End Try
            mBarcode.DoPaint = True
            UpdatePictureBoxDataMatrix()
        End Sub

        Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
            ' Reuses the Apply handler, which ignores its sender and event arguments, and then
            ' hides the form.
            butApply_Click(Nothing, Nothing)
            Me.Hide()
        End Sub

        Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
            ' Hides the form without applying anything. Pending colors are reset on the next load;
            ' pending fonts are not.
            Me.Hide()
        End Sub

        ''' <summary>
        ''' Matches the combo text exactly. Text other than Mode2 to Mode6 leaves EncodingMode
        ''' unchanged. The combo must have a selected item, because SelectedItem.ToString is called
        ''' on it.
        ''' </summary>
        Public Sub apply_MX_Properties()
            If cboMXEncodingMode.SelectedItem.ToString = "Mode2" Then
                mBarcode.EncodingMode = EncodingModes.Mode2
            ElseIf cboMXEncodingMode.SelectedItem.ToString = "Mode3" Then
                mBarcode.EncodingMode = EncodingModes.Mode3
            ElseIf cboMXEncodingMode.SelectedItem.ToString = "Mode4" Then
                mBarcode.EncodingMode = EncodingModes.Mode4
            ElseIf cboMXEncodingMode.SelectedItem.ToString = "Mode5" Then
                mBarcode.EncodingMode = EncodingModes.Mode5
            ElseIf cboMXEncodingMode.SelectedItem.ToString = "Mode6" Then
                mBarcode.EncodingMode = EncodingModes.Mode6
            End If
            mBarcode.ApplyTilde = chkApplyTildeMX.Checked
            mBarcode.CountryCode = txtCountryCode.Text
            mBarcode.ServiceClass = txtServiceClass.Text
            mBarcode.ZipCode = txtZipCode.Text
        End Sub

        Public Sub apply_PositionAndValueProperites()

            ' Reverse of the load conversion: unit text to points, then points*96/72 to pixels.
            ' For example, 54 points becomes 72 px, and Convert.ToInt32 rounds halves to the
            ' nearest even number. Non-numeric text makes Convert.ToSingle throw, which
            ' butApply_Click catches, and the later steps are skipped.
            mBarcode.Location = New Point(Convert.ToInt32(UnitConverter.UnitsToPoints(Convert.ToSingle(nbLeft.Text), mUnits) * 96 / 72), Convert.ToInt32(UnitConverter.UnitsToPoints(Convert.ToSingle(nbTop.Text), mUnits) * 96 / 72))
            ' Angle text that is not 0, 90, 180 or 270 leaves RotationAngle unchanged.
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
        Public Sub apply_SizeProperites()

        End Sub
        ''' <summary>
        ''' Mirrors LoadCaptionValues: Left/Right become Near/Far, colors come from the swatch
        ''' labels' ForeColor, spaces go back to centimetres through UnitsToCM, and fonts are
        ''' replaced only if one was picked. Both alignment combos need a selected item.
        ''' </summary>
        Public Sub apply_CaptionProperties()

            mBarcode.CaptionAbove = txtUpperCaption.Text


            If cboUpperAlignment.SelectedItem.ToString = "Center" Then
                mBarcode.CaptionTopAlignment = StringAlignment.Center
            ElseIf cboUpperAlignment.SelectedItem.ToString = "Left" Then
                mBarcode.CaptionTopAlignment = StringAlignment.Near
            ElseIf cboUpperAlignment.SelectedItem.ToString = "Right" Then
                mBarcode.CaptionTopAlignment = StringAlignment.Far
            End If

            mBarcode.CaptionTopColor = lblUpperCaptionColor.ForeColor
            If Not TopFont Is Nothing Then
                mBarcode.CaptionFontAbove = TopFont
                toolTip1.SetToolTip(cmdUpperCaptionFont, "Currently top caption font is " & mBarcode.CaptionFontAbove.Name & ", " & mBarcode.CaptionFontAbove.Size)
            End If

            mBarcode.CaptionBelow = txtBottomCaption.Text

            If Me.cboBottomAlignment.SelectedItem.ToString = "Center" Then
                mBarcode.CaptionBottomAlignment = StringAlignment.Center
            ElseIf Me.cboBottomAlignment.SelectedItem.ToString = "Left" Then
                mBarcode.CaptionBottomAlignment = StringAlignment.Near
            ElseIf Me.cboBottomAlignment.SelectedItem.ToString = "Right" Then
                mBarcode.CaptionBottomAlignment = StringAlignment.Far
            End If

            mBarcode.CaptionBottomColor = Me.lblBottomCaptionColor.ForeColor

            ' The space boxes hold values in mUnits. Non-numeric text throws here after the
            ' caption texts, alignments and colors above have already been applied.
            mBarcode.CaptionBottomSpace = Me.UnitsToCM(Convert.ToSingle(Me.txtBottomSpace.Text), mUnits)
            mBarcode.CaptionTopSpace = Me.UnitsToCM(Convert.ToSingle(Me.txtUpperSpace.Text), mUnits)
            If Not BottomFont Is Nothing Then

                mBarcode.CaptionFontBelow = BottomFont
                toolTip1.SetToolTip(cmdCaptionFontBottom, "Currently bottom caption font is " & mBarcode.CaptionFontBelow.Name & ", " & mBarcode.CaptionFontBelow.Size)
            End If
        End Sub
        Public Sub apply_EncodingProperites()

        End Sub
        Public Sub apply_TextProperites()

        End Sub
        ''' <summary>
        ''' A pending transparent back color with the box unticked becomes White. Otherwise the
        ''' pending color is used as it is, so ticking the box alone does not make a non-transparent
        ''' color transparent.
        ''' </summary>
        Public Sub apply_ColorProperites()

            If tmpBarBackColor.Name = Color.Transparent.Name And ckTransparent.Checked = False Then
                mBarcode.BackColor = Color.White
            Else
                mBarcode.BackColor = tmpBarBackColor
            End If

            mBarcode.ForeColor = tmpBarColor
        End Sub

        ''' <summary>
        ''' Converts through points: the value is read as centimetres, turned into points, then into
        ''' the target unit. UnitsToCM below runs the same chain in reverse.
        ''' </summary>
        Private Function CMToUnits(ByVal cmValue As Single, ByVal units As supportedUnits) As Single
            Dim pointsValue As Single = UnitConverter.UnitsToPoints(cmValue, supportedUnits.cm)
            Return UnitConverter.PointsToUnits(pointsValue, units)
        End Function

        Private Function UnitsToCM(ByVal unitsValue As Single, ByVal units As supportedUnits) As Single
            Dim points As Single = UnitConverter.UnitsToPoints(unitsValue, units)
            Return UnitConverter.PointsToUnits(points, supportedUnits.cm)
        End Function

        ''' <summary>
        ''' The dialog result is not checked, so the swatch takes whatever color the dialog holds
        ''' when it closes, which starts as the barcode's current top caption color.
        ''' </summary>
        Private Sub cmdSetUpperColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetUpperColor.Click
            colorDialog1.Color = mBarcode.CaptionTopColor
            colorDialog1.ShowDialog()
            lblUpperCaptionColor.ForeColor = colorDialog1.Color
            lblUpperCaptionColor.BackColor = colorDialog1.Color
        End Sub

        ''' <summary>
        ''' TopFont is set whatever the dialog result is. The tooltip still names the barcode's
        ''' current font; the new font reaches the barcode only on Apply.
        ''' </summary>
        Private Sub cmdCaptionFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpperCaptionFont.Click
            fontDialog1.Font = mBarcode.CaptionFontAbove
            fontDialog1.ShowDialog()
            TopFont = fontDialog1.Font
            toolTip1.SetToolTip(cmdUpperCaptionFont, "Sets the font of the top caption. Currently font is " & mBarcode.CaptionFontAbove.Name & ", " & mBarcode.CaptionFontAbove.Size)

        End Sub

        ''' <summary>
        ''' Same as the top color button, for the bottom caption swatch.
        ''' </summary>
        Private Sub cmdSetLowerColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetBottomColor.Click
            colorDialog1.Color = mBarcode.CaptionBottomColor
            colorDialog1.ShowDialog()
            lblBottomCaptionColor.ForeColor = colorDialog1.Color
            lblBottomCaptionColor.BackColor = colorDialog1.Color
        End Sub

        ''' <summary>
        ''' Same as the top font button; the choice waits in BottomFont until Apply.
        ''' </summary>
        Private Sub cmdCaptionFontBottom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCaptionFontBottom.Click
            fontDialog1.Font = mBarcode.CaptionFontBelow
            fontDialog1.ShowDialog()
            BottomFont = fontDialog1.Font
            toolTip1.SetToolTip(cmdCaptionFontBottom, "Sets the font of the bottom caption. Currently font is " & mBarcode.CaptionFontBelow.Name & ", " & mBarcode.CaptionFontBelow.Size)
        End Sub

        ''' <summary>
        ''' If the link cannot be opened, a message box owned by the barcode's parent shows the
        ''' address instead.
        ''' </summary>
        Private Sub linkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
            Dim strURL As String = "http://www.labelvendor.example/labeldesign/"
            Try
                System.Diagnostics.Process.Start(strURL)
            Catch
                MessageBox.Show(mBarcode.Parent, "Please open " & strURL & " to order the standard version.", "NOTE:")

            End Try
        End Sub

        ''' <summary>
        ''' MeasureCharacterRanges over a single range that covers the whole text gives the bounds
        ''' of the drawn glyphs inside a 1000x1000 layout box. The right edge plus one is truncated,
        ''' so a right edge of 37.6 gives 38. The regions and the StringFormat are disposed before
        ''' returning.
        ''' </summary>
        Private Shared Function MeasureDisplayStringWidth(ByVal graphics As System.Drawing.Graphics, ByVal text As String, ByVal font As Font) As Integer
            Dim format As StringFormat = New StringFormat()
            Dim rect As New RectangleF(0, 0, 1000, 1000)
            Dim ranges(0) As CharacterRange
            Dim regions(0) As Region
            ranges(0) = New CharacterRange(0, text.Length)
            format.SetMeasurableCharacterRanges(ranges)

            regions = graphics.MeasureCharacterRanges(text, font, rect, format)
            rect = regions(0).GetBounds(graphics)
            For Each rgn As Region In regions
                rgn.Dispose()
            Next
            format.Dispose()

            Return CInt(Fix(rect.Right + 1))
        End Function

        ''' <summary>
        ''' Moves the label so that its visible text starts at SetterControl.Left. For a fixed-size,
        ''' right-aligned label 100 wide with 60 px of text, the gap is 40, so Left = control.Left -
        ''' 40. In the centered or auto-size case, \ binds tighter than -, so the gap is Width -
        ''' (text \ 2). Any other alignment gives a gap of 0.
        ''' </summary>
        Private Shared Sub alignLabelLeftWithControl(ByVal ControlToSet As Label, ByVal SetterControl As Control)
            Dim constantGapSize As Integer = 0

            'Only account for trailing spaces if text is right or top align and fixed size
            If Not ControlToSet.AutoSize And (ControlToSet.TextAlign = ContentAlignment.BottomRight Or ControlToSet.TextAlign = ContentAlignment.TopRight Or ControlToSet.TextAlign = ContentAlignment.MiddleRight) Then
                Dim tmpLabel As Label = ControlToSet
                Dim tmpGraphics As System.Drawing.Graphics = tmpLabel.CreateGraphics
                constantGapSize = tmpLabel.Width - frmBarcodeProperties.MeasureDisplayStringWidth(tmpGraphics, tmpLabel.Text, tmpLabel.Font)
                tmpGraphics.Dispose()
            ElseIf ControlToSet.AutoSize Or (Not ControlToSet.AutoSize And (ControlToSet.TextAlign = ContentAlignment.BottomCenter Or ControlToSet.TextAlign = ContentAlignment.TopCenter Or ControlToSet.TextAlign = ContentAlignment.MiddleCenter)) Then
                Dim tmpLabel As Label = ControlToSet
                Dim tmpGraphics As System.Drawing.Graphics = tmpLabel.CreateGraphics
                constantGapSize = tmpLabel.Width - frmBarcodeProperties.MeasureDisplayStringWidth(tmpGraphics, tmpLabel.Text, tmpLabel.Font) \ 2
                tmpGraphics.Dispose()
            End If

            ControlToSet.Left = SetterControl.Left - constantGapSize
        End Sub

        ''' <summary>
        ''' Reverse of alignLabelLeftWithControl: places the control where the label's text begins,
        ''' using the same gap rules. Here the halving is written with explicit parentheses.
        ''' </summary>
        Private Shared Sub alignControlLeftWithLabel(ByVal ControlToSet As Control, ByVal SetterControl As Label)
            Dim constantGapSize As Integer = 0

            'Only account for trailing spaces if text is right or top align and fixed size
            If Not SetterControl.AutoSize And (SetterControl.TextAlign = ContentAlignment.BottomRight Or SetterControl.TextAlign = ContentAlignment.TopRight Or SetterControl.TextAlign = ContentAlignment.MiddleRight) Then
                Dim tmpLabel As Label = SetterControl
                Dim tmpGraphics As System.Drawing.Graphics = tmpLabel.CreateGraphics
                constantGapSize = tmpLabel.Width - frmBarcodeProperties.MeasureDisplayStringWidth(tmpGraphics, tmpLabel.Text, tmpLabel.Font)
                tmpGraphics.Dispose()
            ElseIf SetterControl.AutoSize Or (Not SetterControl.AutoSize And (SetterControl.TextAlign = ContentAlignment.BottomCenter Or SetterControl.TextAlign = ContentAlignment.TopCenter Or SetterControl.TextAlign = ContentAlignment.MiddleCenter)) Then
                Dim tmpLabel As Label = SetterControl
                Dim tmpGraphics As System.Drawing.Graphics = tmpLabel.CreateGraphics
                constantGapSize = tmpLabel.Width - (frmBarcodeProperties.MeasureDisplayStringWidth(tmpGraphics, tmpLabel.Text, tmpLabel.Font) \ 2)
                tmpGraphics.Dispose()
            End If

            ControlToSet.Left = SetterControl.Left + constantGapSize
        End Sub

        ''' <summary>
        ''' Puts the control's right edge 4 px, plus any blank area before the label's text, to the
        ''' left of the label. Example: an auto-size label 80 wide with 50 px of text gives a gap of
        ''' 4+30=34, so Left = label.Left - control.Width - 34.
        ''' </summary>
        Private Shared Sub alignControlLeftOfLabel(ByVal ControlToSet As Control, ByVal SetterControl As Label)
            Dim constantGapSize As Integer = frmBarcodeProperties.ConstantGapSizeBetweenControls

            'Only account for trailing spaces if text is right or top align and fixed size
            If SetterControl.AutoSize Or (Not SetterControl.AutoSize And (SetterControl.TextAlign = ContentAlignment.BottomRight Or SetterControl.TextAlign = ContentAlignment.TopRight Or SetterControl.TextAlign = ContentAlignment.MiddleRight)) Then
                Dim tmpLabel As Label = SetterControl
                Dim tmpGraphics As System.Drawing.Graphics = tmpLabel.CreateGraphics
                constantGapSize = constantGapSize + tmpLabel.Width - frmBarcodeProperties.MeasureDisplayStringWidth(tmpGraphics, tmpLabel.Text, tmpLabel.Font)
                tmpGraphics.Dispose()
            End If

            ControlToSet.Left = SetterControl.Left - ControlToSet.Width - constantGapSize
        End Sub

        ''' <summary>
        ''' Starts the control 4 px after the label's text when the label is auto-size or
        ''' left-aligned, using the measured width. Otherwise it starts 4 px after the label's full
        ''' width.
        ''' </summary>
        Private Shared Sub alignControlRightOfLabel(ByVal ControlToSet As Control, ByVal SetterControl As Label)
            Dim constantGapSize As Integer = frmBarcodeProperties.ConstantGapSizeBetweenControls

            'Only account for trailing spaces if text is right or top align and fixed size
            If SetterControl.AutoSize Or (Not SetterControl.AutoSize And (SetterControl.TextAlign = ContentAlignment.BottomLeft Or SetterControl.TextAlign = ContentAlignment.TopLeft Or SetterControl.TextAlign = ContentAlignment.MiddleLeft)) Then
                Dim tmpLabel As Label = SetterControl
                Dim tmpGraphics As System.Drawing.Graphics = tmpLabel.CreateGraphics
                constantGapSize = constantGapSize + frmBarcodeProperties.MeasureDisplayStringWidth(tmpGraphics, tmpLabel.Text, tmpLabel.Font)
                tmpGraphics.Dispose()
            Else
                constantGapSize = constantGapSize + SetterControl.Width
            End If

            ControlToSet.Left = SetterControl.Left + constantGapSize
        End Sub

        ''' <summary>
        ''' Used by ReInitializePropertyPageValues. For a fixed-size label the gap is 4 + Width, so
        ''' a label 80 wide beside a control at 200 gets Left 116 and a right edge at 196. For an
        ''' auto-size label, the text width plus half of the blank width is used in place of Width.
        ''' </summary>
        Private Shared Sub alignLabelLeftOfControl(ByVal ControlToSet As Label, ByVal SetterControl As Control)
            Dim constantGapSize As Integer = frmBarcodeProperties.ConstantGapSizeBetweenControls

            'Take trailing spaces in label into account if auto-size
            If ControlToSet.AutoSize Then
                Dim tmpLabel As Label = ControlToSet
                Dim tmpGraphics As System.Drawing.Graphics = tmpLabel.CreateGraphics
                Dim tmpWidth As Integer = frmBarcodeProperties.MeasureDisplayStringWidth(tmpGraphics, tmpLabel.Text, tmpLabel.Font)
                constantGapSize = constantGapSize + tmpWidth + (tmpLabel.Width - tmpWidth) \ 2
                tmpGraphics.Dispose()
            Else
                constantGapSize = constantGapSize + ControlToSet.Width
            End If

            ControlToSet.Left = SetterControl.Left - constantGapSize
        End Sub

        ''' <summary>
        ''' Starts the label 4 px past the control's right edge, pulled left by half of the label's
        ''' blank width so the text sits nearer the control.
        ''' </summary>
        Private Shared Sub alignLabelRightOfControl(ByVal ControlToSet As Label, ByVal SetterControl As Control)
            Dim constantGapSize As Integer = frmBarcodeProperties.ConstantGapSizeBetweenControls

            Dim tmpLabel As Label = ControlToSet
            Dim tmpGraphics As System.Drawing.Graphics = tmpLabel.CreateGraphics
            ControlToSet.Left = SetterControl.Left + SetterControl.Width + constantGapSize - (tmpLabel.Width - frmBarcodeProperties.MeasureDisplayStringWidth(tmpGraphics, tmpLabel.Text, tmpLabel.Font)) \ 2
            tmpGraphics.Dispose()
        End Sub

        ''' <summary>
        ''' Clicking the label toggles the check box, as if the label were its caption.
        ''' </summary>
        Private Sub lblApplyTildeMX_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblApplyTildeMX.Click
            chkApplyTildeMX.Checked = Not chkApplyTildeMX.Checked
        End Sub
    End Class

End Namespace
