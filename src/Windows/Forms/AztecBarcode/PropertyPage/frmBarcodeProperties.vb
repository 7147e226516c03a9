' Edits the Aztec barcode object passed to the constructor through a tabbed Windows Forms dialog.
' showPropertyDialogBox calls ReInitializePropertyPageValues, which loads the barcode's values
' into the controls and converts centimeters and 96-dpi pixels into the chosen display units. The
' dialog is then shown modally. Apply, and OK through it, writes the groups back in a fixed order
' with painting suspended: colors, position and data, captions, then Aztec options. It then
' redraws the preview. Picked colors and fonts wait in fields until Apply, and closing only hides
' the form, so every showing must reload the values first.
Imports System
Imports System.Resources
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.Math
Imports MidaDex.Windows.Forms

Namespace Windows.Forms.AztecBarcode.PropertyPage
Partial Public Class frmBarcodeProperties
    Inherits System.Windows.Forms.Form

#Region "Variables"
    ''' <summary>
    ''' Display units from the last load. The apply methods read the text boxes back in these units,
    ''' so values are read in the same units they were written in.
    ''' </summary>
    Dim mUnits As MidaDex.supportedUnits
    ''' <summary>
    ''' When False, the constructor removes both caption tabs, and both loading and applying skip
    ''' the caption controls.
    ''' </summary>
    Private blnShowCaptions As Boolean = True
    ''' <summary>
    ''' While True, both preview methods draw a text message instead of the barcode. Apply resets it
    ''' to False before writing properties.
    ''' </summary>
    Private blnInvalidDataToEncode As Boolean = False 'Set to true if data is outside of specification for this symbology

    'Holds the top caption font information from the Font Dialog
    Private TopFont As System.Drawing.Font = Nothing
    'Holds the bottom caption font information from the Font dialog
    Private BottomFont As System.Drawing.Font = Nothing
    'Holds a copy of the source barcode to modify
    Private mBarcode As AztecBarcode = Nothing

    ''' <summary>
    ''' Angle text that was present in the combo when values were last loaded.
    ''' </summary>
    Private lastAngle As String = ""

    ''' <summary>
    ''' Colors picked in the color dialogs wait here until Apply copies them onto the barcode.
    ''' Cancel therefore leaves the barcode's colors as they were.
    ''' </summary>
    Private tmpBarColor As System.Drawing.Color
    Private tmpBarBackColor As System.Drawing.Color
    Private tmpTextColor As System.Drawing.Color
#End Region

#Region "Form control"
    ''' <summary>
    ''' Initializes a new instance of the ToolboxAztecBarCode.frmBarcodeProperties class.
    ''' </summary>
    Public Sub New(ByVal srcBarCode As AztecBarcode, ByVal Captions As Boolean)
        ' Main constructor. When Captions is False, the caption tab pages are removed, which hides
        ' their controls without destroying them.
        MyBase.new()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Pressing Enter anywhere in the form runs the OK button, which applies the changes and
        ' hides the form.
        Me.AcceptButton = butOK

        ' The barcode reference is kept as passed. Every apply method writes straight to this
        ' object.
        mBarcode = srcBarCode
        blnShowCaptions = Captions

        cmbAngle.Text = cmbAngle.Text ' initializes customText value properly

        ' The caption load and apply calls check the same flag, so the controls on the removed
        ' pages are never read.
        If blnShowCaptions = False Then
            TabControl1.Controls.Remove(tpBottomCaption)
            TabControl1.Controls.Remove(tpTopCaption)
        End If
    End Sub

    ''' <summary>
    ''' Leaves mBarcode as Nothing, so a barcode must exist before the load and apply methods can do
    ''' their work.
    ''' </summary>
    Public Sub New()
        MyBase.new()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

#Region "Methods"
    ''' <summary>
    ''' Access the position and angle poperties tab page
    ''' </summary>
    ''' <returns>Tab page that holds the position and angle settings</returns>
    ''' <remarks></remarks>
    Public Function get_PositionValueTabPage() As System.Windows.Forms.TabPage
        Return tpPositionAndValue
    End Function

    ''' <summary>
    ''' Returns the Aztec options tab page, on the same pattern as the other tab page accessors.
    ''' </summary>
    Public Function get_AZTECTabPage() As System.Windows.Forms.TabPage
        Return tpAZTEC
    End Function

    ''' <summary>
    ''' Access the color properties tab page
    ''' </summary>
    ''' <returns>Tab pape that holds all the possible color settings </returns>
    Public Function get_ColorTabPage() As System.Windows.Forms.TabPage
        Return tpColor
    End Function


    ''' <summary>
    ''' Access the bottom caption color properties tab page
    ''' </summary>
    ''' <returns>Tab page that holds all the possible bottom caption settings</returns>
    Public Function get_BottomCaptionTabPage() As System.Windows.Forms.TabPage
        Return tpBottomCaption
    End Function

    ''' <summary>
    ''' Access the top caption color properties tab page
    ''' </summary>
    ''' <returns>Tab page that holds all the possible top caption settings</returns>
    Public Function get_TopCaptionTabPage() As System.Windows.Forms.TabPage
        Return tpTopCaption
    End Function

    ''' <summary>
    ''' Update the preview of the component with the selected angle, data, and top/bottom values
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub updateComponentPreviewAngle()

    End Sub

    ''' <summary>
    ''' The drawing is redrawn with the new selected angle setting
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub cmbAngle_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        updateComponentPreviewAngle()
    End Sub

    'Show the color dialog box to allow the selection of the barcode's background color
    Private Sub butBackgroundColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The dialog opens on the pending color. Only OK replaces it, and the barcode itself is
        ' untouched until Apply. Errors go to Debugger.errorOut instead of escaping the event
        ' handler.
        Try
            'Show the color dialog box
            Me.colorDialog1.Color = Me.tmpBarBackColor
            If (Me.colorDialog1.ShowDialog(Me)) = DialogResult.OK Then
                Me.tmpBarBackColor = Me.colorDialog1.Color
            End If
        Catch ex As System.Exception
            Debugger.errorOut("Error during butBackgroundColor_Click", False, True, 0, ex)
        End Try
    End Sub

    'Show the color dialog box to allow the selection of the barcode's color
    Private Sub butBarCodeColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Same pattern as the background button, but for the pending bar color.
        Try
            'Show the color dialog box
            Me.colorDialog1.Color = Me.tmpBarColor
            If (Me.colorDialog1.ShowDialog(Me)) = DialogResult.OK Then
                Me.tmpBarColor = Me.colorDialog1.Color
            End If
        Catch ex As System.Exception
            Debugger.errorOut("Error during butBarCodeColor_Click", False, True, 0, ex)
        End Try
    End Sub

    'Show the color dialog box to allow the selection of the caption's text color
    Private Sub butTextColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Same pattern as the background button, but for the pending caption text color.
        Try
            'Show the color dialog box
            Me.colorDialog1.Color = Me.tmpTextColor
            If (Me.colorDialog1.ShowDialog(Me)) = DialogResult.OK Then
                Me.tmpTextColor = Me.colorDialog1.Color
            End If
        Catch ex As System.Exception
            Debugger.errorOut("Error during butBarCodeColor_Click", False, True, 0, ex)
        End Try
    End Sub

    'Return the rotation angle setting in degrees for the barcode
    Private Function GetRotationAngleValue() As String
        ' The result must match the strings that apply_PositionAndValueProperites tests, so an
        ' angle survives a load and apply round trip. Any value other than the four known angles
        ' falls back to "0".
        Dim angleText As String = "0"

        If mBarcode.RotationAngle = RotationAngles.Zero_Degrees Then
            angleText = "0"
        ElseIf mBarcode.RotationAngle = RotationAngles.Ninety_Degrees Then
            angleText = "90"
        ElseIf mBarcode.RotationAngle = RotationAngles.One_Hundred_Eighty_Degrees Then
            angleText = "180"
        ElseIf mBarcode.RotationAngle = RotationAngles.Two_Hundred_Seventy_Degrees Then
            angleText = "270"
        End If
        Return angleText
    End Function

    'Initializes the window's public values from the control's settings in "designer view"
    Public Sub ReInitializePropertyPageValues(ByVal units As supportedUnits)
        Try
            'Update user interface values
            mUnits = units


            ' Labels are placed left of their controls using measured text widths, 4 pixels from
            ' each control.
            alignLabelLeftOfControl(Me.lblAztecEncodingMode, Me.cmboAztecEncodingMode)
            alignLabelLeftOfControl(Me.lblAztecErrorCorrectionLevel, Me.cmboAztecErrorCorrectionLevel)
            alignLabelLeftOfControl(Me.lblAztecNumberOfSymbols, Me.nudAztecNumberOfSymbols)
            alignLabelLeftOfControl(Me.lblAztecMessageAppend, Me.txAztecMessageAppend)
            alignLabelLeftOfControl(Me.lblAztecApplyTilde, Me.ckAztecApplyTilde)

            alignLabelLeftOfControl(Me.lblAztecXDim, Me.nbAztecXDim)
            alignLabelLeftOfControl(Me.lblAztecTopMargin, Me.nbAztecTopMargin)
            alignLabelLeftOfControl(Me.lblAztecLeftMargin, Me.nbAztecLeftMargin)

            ' Unit labels go just right of their numeric boxes, with a half-spare-width correction
            ' from alignLabelRightOfControl.
            alignLabelRightOfControl(Me.lblAztecXDimUnits, Me.nbAztecXDim)
            alignLabelRightOfControl(Me.lblAztecTopMarginUnits, Me.nbAztecTopMargin)
            alignLabelRightOfControl(Me.lblAztecLeftMarginUnits, Me.nbAztecLeftMargin)


            If Not mBarcode Is Nothing Then
                'Update position tab values
                Me.nbLeft.Text = UnitConverter.PointsToUnits(mBarcode.Left * 72 / 96, units).ToString
                Me.nbTop.Text = UnitConverter.PointsToUnits(mBarcode.Top * 72 / 96, units).ToString
                Me.lblLeftUnits.Text = UnitConverter.UnitsName(units)
                Me.lblTopUnits.Text = UnitConverter.UnitsName(units)
                ' The angle enum becomes combo text, "0", "90", "180" or "270".
                Me.cmbAngle.Text = GetRotationAngleValue()

                'Update value tab information
                Me.txDataToEncode.Text = mBarcode.DataToEncode

                ' In inches the X dimension is shown in mils, thousandths of an inch. Example:
                ' 0.0254 cm becomes 0.01 in, shown as 10. apply_AZTEC_Properties divides by 1000
                ' to reverse this.
                If units = MidaDex.supportedUnits.inch Then
                    Me.nbAztecXDim.Text = (CMToUnits(mBarcode.XDimensionCM, units) * 1000).ToString
                Else
                    Me.nbAztecXDim.Text = CMToUnits(mBarcode.XDimensionCM, units).ToString
                End If
                ' Margins have no mils case. They are shown in the plain display unit, and the
                ' unit labels below match.
                Me.nbAztecLeftMargin.Text = CMToUnits(mBarcode.LeftMarginCM, units).ToString
                Me.nbAztecTopMargin.Text = CMToUnits(mBarcode.TopMarginCM, units).ToString

                If units = MidaDex.supportedUnits.inch Then
                    Me.lblAztecXDimUnits.Text = "mils"
                Else
                    Me.lblAztecXDimUnits.Text = UnitConverter.UnitsName(units)
                End If
                Me.lblAztecLeftMarginUnits.Text = UnitConverter.UnitsName(units)
                Me.lblAztecTopMarginUnits.Text = UnitConverter.UnitsName(units)


            End If

            'Update caption tab values
            If blnShowCaptions = True Then LoadCaptionValues(units)

            'Update the AZTEC options
            Me.ckAztecApplyTilde.Checked = mBarcode.ApplyTilde
            ' Setting a NumericUpDown value outside its Minimum and Maximum throws. The Try then
            ' reports the error, and the remaining settings, including the colors, are not loaded.
            Me.nudAztecNumberOfSymbols.Value = CDec(mBarcode.NumberOfSymbols)
            Me.txAztecMessageAppend.Text = mBarcode.MessageAppend
            ' The numeric level is used directly as the combo index, so the item order must match
            ' the levels. apply_AZTEC_Properties stores SelectedIndex back the same way.
            Me.cmboAztecErrorCorrectionLevel.SelectedIndex = mBarcode.ErrorCorrectionLevel
            ' Modes map to fixed indexes 0 to 3, in the same order that apply_AZTEC_Properties
            ' decodes. A mode not listed leaves the current selection as it is.
            Select Case mBarcode.EncodingMode
                Case EncodingModes.Auto
                    Me.cmboAztecEncodingMode.SelectedIndex = 0
                Case EncodingModes.Byte
                    Me.cmboAztecEncodingMode.SelectedIndex = 1
                Case EncodingModes.Text
                    Me.cmboAztecEncodingMode.SelectedIndex = 2
                Case EncodingModes.Numeric
                    Me.cmboAztecEncodingMode.SelectedIndex = 3
            End Select

            'Update colors values
            If mBarcode.BackColor.Name = Color.Transparent.Name Then
                Me.ckTransparent.Checked = True
            Else
                Me.ckTransparent.Checked = False
            End If
            ' Pending colors start from the barcode. The dialogs open on the current colors, and
            ' an Apply without new picks writes the same colors back.
            tmpBarBackColor = mBarcode.BackColor
            tmpBarColor = mBarcode.ForeColor
            If Not PictureBox1 Is Nothing Then
                ' The preview is rebuilt after the values load, so it matches the barcode as it
                ' stands now.
                UpdatePictureBox()
            End If

            ' Stores the angle text just loaded into the combo.
            Me.lastAngle = Me.cmbAngle.Text
        Catch ex As Exception
            Debugger.errorOut("Error ReInitializePropertyPageValues", False, True, 0, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Update the image of the picture box to display the color and angle properties
    ''' </summary>
    ''' <remarks>The updates are applied to the image drawing of the barcode</remarks>
    Private Sub UpdatePictureBoxDataMatrix()
        ' Unlike UpdatePictureBox, this stretches the image to fill the whole box, without keeping
        ' its aspect ratio. The image is drawn on an off-screen bitmap first.
        Dim tmpPictureBoxBitmap As Bitmap = New Bitmap(PictureBox1.Width, PictureBox1.Height)
        Dim finalGraphics As Graphics = Graphics.FromImage(tmpPictureBoxBitmap)

        ' Any exception while drawing the image falls back to the same message text used for
        ' invalid data.
        If blnInvalidDataToEncode = False Then
            'draw the barcode
            Try
                finalGraphics.DrawImage(mBarcode.IndependentEMF, 0, 0, PictureBox1.Width, PictureBox1.Height)
            Catch
                Using invalidFont As New Font("Arial", 8)
                    finalGraphics.DrawString("Invalid Data for Symbology", invalidFont, Brushes.Black, New RectangleF(0, 0, PictureBox1.Width, PictureBox1.Height))
                End Using
            End Try

            finalGraphics.Dispose()

            ' The old image is disposed before being replaced, which frees its bitmap instead of
            ' leaving it for the garbage collector.
            If PictureBox1.Image Is Nothing = False Then
                PictureBox1.Image.Dispose()
            End If
            PictureBox1.Image = tmpPictureBoxBitmap
        Else
            Using invalidFont As New Font("Arial", 8)
                finalGraphics.DrawString("Invalid Data for Symbology", invalidFont, Brushes.Black, New RectangleF(0, 0, PictureBox1.Width, PictureBox1.Height))
            End Using
            finalGraphics.Dispose()
            If PictureBox1.Image Is Nothing = False Then
                PictureBox1.Image.Dispose()
            End If
            PictureBox1.Image = tmpPictureBoxBitmap
        End If

    End Sub

    ''' <summary>
    ''' Fits the barcode image into the preview box, keeping its aspect ratio and centering it on a
    ''' fresh bitmap that replaces the old one.
    ''' </summary>
    Private Sub UpdatePictureBox()
        Dim tmpWidth As Single
        Dim tmpHeight As Single
        Dim tmpPictureBoxBitmap As Bitmap
        Dim finalGraphics As Graphics

        'get width and height of displayed image
        If mBarcode.IndependentEMF.Width <= mBarcode.IndependentEMF.Height Then
            tmpHeight = PictureBox1.Height
            tmpWidth = tmpHeight * mBarcode.IndependentEMF.Width / mBarcode.IndependentEMF.Height
        Else
            tmpWidth = PictureBox1.Width
            tmpHeight = tmpWidth * mBarcode.IndependentEMF.Height / mBarcode.IndependentEMF.Width
        End If

        tmpPictureBoxBitmap = New Bitmap(PictureBox1.Width, PictureBox1.Height)
        finalGraphics = Graphics.FromImage(tmpPictureBoxBitmap)

        If blnInvalidDataToEncode = False Then
            'draw the barcode
            Try
                ' If the image cannot be drawn, the box shows the invalid-data message instead of
                ' throwing.
                finalGraphics.DrawImage(mBarcode.IndependentEMF, (PictureBox1.Width - tmpWidth) / 2, (PictureBox1.Height - tmpHeight) / 2, tmpWidth, tmpHeight)
            Catch
                Using invalidFont As New Font("Arial", 8)
                    finalGraphics.DrawString("Invalid Data for Symbology", invalidFont, Brushes.Black, New RectangleF(0, 0, PictureBox1.Width, PictureBox1.Height))
                End Using
            End Try

            finalGraphics.Dispose()

            ' The previous preview image is disposed before the new bitmap takes its place.
            If PictureBox1.Image Is Nothing = False Then PictureBox1.Image.Dispose()
            PictureBox1.Image = tmpPictureBoxBitmap
        Else
            Using invalidFont As New Font("Arial", 8)
                finalGraphics.DrawString("Invalid Data for Symbology", invalidFont, Brushes.Black, New RectangleF(0, 0, PictureBox1.Width, PictureBox1.Height))
            End Using
            finalGraphics.Dispose()
            If PictureBox1.Image Is Nothing = False Then
                PictureBox1.Image.Dispose()
            End If
            PictureBox1.Image = tmpPictureBoxBitmap
        End If

    End Sub

    'Updates the public values from the caption controls settings
    Private Sub LoadCaptionValues(ByVal units As supportedUnits)
        ' Fills the caption tabs from the barcode. It is called only when captions are shown.
        Dim tmpAlignment As String
        Dim index As Integer

        Me.txtBottomCaption.Text = mBarcode.CaptionBelow
        tmpAlignment = mBarcode.CaptionBottomAlignment.ToString()

        lblBottomCaptionSpaceUnit.Text = UnitConverter.UnitsName(units)
        lblTopCaptionSpaceUnit.Text = UnitConverter.UnitsName(units)

        If units = MidaDex.supportedUnits.inch Then
            Me.nbUpperSpace.Text = CMToUnits(mBarcode.CaptionTopSpace, units).ToString
            Me.nbBottomSpace.Text = CMToUnits(mBarcode.CaptionBottomSpace, units).ToString
        Else
            Me.nbUpperSpace.Text = mBarcode.CaptionTopSpace.ToString
            Me.nbBottomSpace.Text = mBarcode.CaptionBottomSpace.ToString
        End If

        ' StringAlignment names Near and Far are shown as Left and Right, and Center stays as it
        ' is. apply_CaptionProperties maps them back.
        If tmpAlignment = "Near" Then
            tmpAlignment = "Left"
        ElseIf tmpAlignment = "Far" Then
            tmpAlignment = "Right"
        End If

        ' FindString returns -1 when no item starts with the text, and an index of -1 clears the
        ' selection.
        index = cboBottomAlignment.FindString(tmpAlignment)
        cboBottomAlignment.SelectedIndex = index

        ' The color label acts as a swatch, with the color in both fore and back.
        ' apply_CaptionProperties reads its ForeColor.
        lblBottomCaptionColor.ForeColor = mBarcode.CaptionBottomColor
        lblBottomCaptionColor.BackColor = mBarcode.CaptionBottomColor
        Me.nbBottomSpace.Text = CMToUnits(mBarcode.CaptionBottomSpace, units).ToString
        ' The tooltip reports the barcode's current font name and point size.
        toolTip1.SetToolTip(cmdCaptionFontBottom, "Currently bottom caption font is " & mBarcode.CaptionFontBelow.Name & ", " & CStr(mBarcode.CaptionFontBelow.Size))

        Me.txtUpperCaption.Text = mBarcode.CaptionAbove
        tmpAlignment = mBarcode.CaptionTopAlignment.ToString()
        If tmpAlignment = "Near" Then
            tmpAlignment = "Left"
        ElseIf tmpAlignment = "Far" Then
            tmpAlignment = "Right"
        End If
        index = cboUpperAlignment.FindString(tmpAlignment)
        cboUpperAlignment.SelectedIndex = index
        lblUpperCaptionColor.ForeColor = mBarcode.CaptionTopColor
        lblUpperCaptionColor.BackColor = mBarcode.CaptionTopColor
        Me.nbUpperSpace.Text = CMToUnits(mBarcode.CaptionTopSpace, units).ToString
        toolTip1.SetToolTip(cmdUpperCaptionFont, "Currently upper caption font is " & mBarcode.CaptionFontAbove.Name & ", " & CStr(mBarcode.CaptionFontAbove.Size))
    End Sub

    'Hide the window when closing
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' The base call raises Closing first. Cancelling keeps the form alive so the same instance
        ' can be shown again, and edits not yet applied are dropped at the next load.
        MyBase.OnClosing(e)
        e.Cancel = True 'cancel the close
        Me.Hide() 'hides the dialog when closing
    End Sub

    'Initialize the window with the settings from the drawing and then show the window
    Public Sub showPropertyDialogBox()
        ' Without a unit argument, values are shown in centimeters.
        showPropertyDialogBox(MidaDex.supportedUnits.cm)
    End Sub

    'Initialize the window with the settings from the drawing and then show the window
    Public Sub showPropertyDialogBox(ByVal units As supportedUnits)
        ' Reloading before each showing discards pending edits from an earlier cancelled session.
        ' ShowDialog blocks until a button or close hides the form.
        ReInitializePropertyPageValues(units)
        TabControl1.SelectedIndex = 0
        Me.ShowDialog()
    End Sub

    'The changes are accepted and the window remains open
    Private Sub butApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Painting is off while the groups below are written and back on before the preview is
        ' rebuilt. Groups are written in this order. An exception in one group leaves the earlier
        ' groups already on the barcode, skips the later ones and is reported.
        mBarcode.DoPaint = False
        Try
            ' Cleared first so that the preview tries to draw the barcode again after this apply.
            blnInvalidDataToEncode = False
            apply_ColorProperites()
            apply_PositionAndValueProperites()
            If blnShowCaptions = True Then apply_CaptionProperties()
            apply_AZTEC_Properties()
            updateComponentPreviewAngle()
        Catch ex As Exception
            Debugger.errorOut("Error during butApply_Click", False, True, 0, ex)
        End Try

        ' Outside the Try, so painting is restored even when a group threw. The preview is then
        ' redrawn from the barcode's IndependentEMF.
        mBarcode.DoPaint = True
        UpdatePictureBox()

    End Sub

    'The changes are accepted and the window is closed
    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Reuses the Apply handler. Its errors are reported inside it, so the form is hidden even
        ' when applying failed.
        butApply_Click(Nothing, Nothing)
        Me.Hide()
    End Sub

    'The changes are cancelled and the window is closed
    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Only hides. Anything already applied stays on the barcode, and the next
        ' showPropertyDialogBox reloads the controls.
        Me.Hide()
    End Sub

    'The position and angle properties are set for the barcode with the settings of the control
    Public Sub apply_PositionAndValueProperites()
        ' Reverses the load: units to points, then times 96/72 to pixels, rounded by CInt.
        ' Example: 1 inch gives 72 points, then 96 pixels. Non-numeric or empty text makes CSng
        ' throw, which Apply reports.
        mBarcode.Location = New Point(CInt(UnitConverter.UnitsToPoints(CSng(nbLeft.Text), Me.mUnits) * 96 / 72), CInt(UnitConverter.UnitsToPoints(CSng(nbTop.Text), Me.mUnits) * 96 / 72))
        ' Text other than the four known angles leaves the rotation as it was.
        Dim angle As String = cmbAngle.Text
        Select Case angle
            Case "0"
                mBarcode.RotationAngle = RotationAngles.Zero_Degrees
            Case "90"
                mBarcode.RotationAngle = RotationAngles.Ninety_Degrees
            Case "180"
                mBarcode.RotationAngle = RotationAngles.One_Hundred_Eighty_Degrees
            Case "270"
                mBarcode.RotationAngle = RotationAngles.Two_Hundred_Seventy_Degrees
        End Select

        ' The data is copied as typed. No check is made here against the symbology.
        mBarcode.DataToEncode = txDataToEncode.Text

    End Sub

    Public Sub apply_AZTEC_Properties()
        'Set Aztec properties
        mBarcode.NumberOfSymbols = CInt(Fix(Me.nudAztecNumberOfSymbols.Value))
        mBarcode.ApplyTilde = Me.ckAztecApplyTilde.Checked
        ' The combo index is stored as the level, the reverse of the load.
        mBarcode.ErrorCorrectionLevel = Me.cmboAztecErrorCorrectionLevel.SelectedIndex
        mBarcode.MessageAppend = Me.txAztecMessageAppend.Text

        ' An index outside 0 to 3, such as -1 for no selection, leaves the encoding mode
        ' unchanged.
        Select Case Me.cmboAztecEncodingMode.SelectedIndex
            Case 0
                mBarcode.EncodingMode = EncodingModes.Auto
            Case 1
                mBarcode.EncodingMode = EncodingModes.Byte
            Case 2
                mBarcode.EncodingMode = EncodingModes.Text
            Case 3
                mBarcode.EncodingMode = EncodingModes.Numeric
        End Select

        ' A zero or negative X dimension is refused with a message, while the margins below are
        ' still applied. In inches the box holds mils. Example: 10 mils is taken as 10 in, giving
        ' 25.4 cm, then /1000 = 0.0254 cm.
        If CSng(Me.nbAztecXDim.Value.Value) > 0 Then
            If mUnits = MidaDex.supportedUnits.inch Then
                mBarcode.XDimensionCM = UnitsToCM(CSng(Me.nbAztecXDim.Value.Value), mUnits) / 1000
            Else
                mBarcode.XDimensionCM = UnitsToCM(CSng(Me.nbAztecXDim.Value.Value), mUnits)
            End If
        Else
            MessageBox.Show("Error: Bad input for XDimensions value: Size not changed")
        End If
        ' Margins are converted from the display units to centimeters with no lower limit.
        mBarcode.LeftMarginCM = UnitsToCM(CSng(Me.nbAztecLeftMargin.Value.Value), mUnits)
        mBarcode.TopMarginCM = UnitsToCM(CSng(Me.nbAztecTopMargin.Value.Value), mUnits)
    End Sub

    'Sets the public values from the control's properties
    Public Sub apply_CaptionProperties()
        ' With no alignment item selected, SelectedItem is Nothing and ToString throws. Apply
        ' reports it, and the later groups are skipped.
        mBarcode.CaptionAbove = txtUpperCaption.Text

        If cboUpperAlignment.SelectedItem.ToString = "Center" Then
            mBarcode.CaptionTopAlignment = StringAlignment.Center
        ElseIf cboUpperAlignment.SelectedItem.ToString = "Left" Then
            mBarcode.CaptionTopAlignment = StringAlignment.Near
        ElseIf cboUpperAlignment.SelectedItem.ToString = "Right" Then
            mBarcode.CaptionTopAlignment = StringAlignment.Far
        End If

        ' The swatch label's ForeColor holds the last color picked with the caption color buttons.
        mBarcode.CaptionTopColor = lblUpperCaptionColor.ForeColor

        ' TopFont stays Nothing until the font button is used, so the barcode's caption font is
        ' left alone otherwise.
        If TopFont Is Nothing = False Then
            mBarcode.CaptionFontAbove = TopFont
            toolTip1.SetToolTip(cmdUpperCaptionFont, "Currently top caption font is " & mBarcode.CaptionFontAbove.Name & ", " & CStr(mBarcode.CaptionFontAbove.Size))
        End If

        mBarcode.CaptionBelow = txtBottomCaption.Text

        If cboBottomAlignment.SelectedItem.ToString = "Center" Then
            mBarcode.CaptionBottomAlignment = StringAlignment.Center
        ElseIf cboBottomAlignment.SelectedItem.ToString = "Left" Then
            mBarcode.CaptionBottomAlignment = StringAlignment.Near
        ElseIf cboBottomAlignment.SelectedItem.ToString = "Right" Then
            mBarcode.CaptionBottomAlignment = StringAlignment.Far
        End If

        mBarcode.CaptionBottomColor = lblBottomCaptionColor.ForeColor
        ' Caption spaces are stored in centimeters and loaded through CMToUnits, so they
        ' round-trip in any unit.
        mBarcode.CaptionBottomSpace = UnitsToCM(CSng(nbBottomSpace.Text), mUnits)
        mBarcode.CaptionTopSpace = UnitsToCM(CSng(nbUpperSpace.Text), mUnits)

        If BottomFont Is Nothing = False Then
            mBarcode.CaptionFontBelow = BottomFont
            toolTip1.SetToolTip(cmdCaptionFontBottom, "Currently bottom caption font is " & mBarcode.CaptionFontBelow.Name & ", " & CStr(mBarcode.CaptionFontBelow.Size))
        End If

    End Sub


    'Sets the public values from the color control's settings
    Public Sub apply_ColorProperites()
        ' A transparent pending color with the box unchecked becomes white. A checked box does not
        ' itself make a non-transparent color transparent.
        If tmpBarBackColor.Name = Color.Transparent.Name AndAlso Not ckTransparent.Checked Then
            mBarcode.BackColor = Color.White
        Else
            mBarcode.BackColor = tmpBarBackColor
        End If

        mBarcode.ForeColor = tmpBarColor

    End Sub

    'Converts a value in centimeters to another unit of measure
    Private Function CMToUnits(ByVal cmValue As Single, ByVal units As supportedUnits) As Single
        ' Goes through points. Example: 2.54 cm gives 72 points, which is 1 inch.
        Return UnitConverter.PointsToUnits(UnitConverter.UnitsToPoints(cmValue, supportedUnits.cm), units)
    End Function

    'Converts any unit of measure to centimeters, rounded to 4 places: the control truncates its sizes, so 0.19999 cm would stay 0.199
    Private Function UnitsToCM(ByVal unitsValue As Single, ByVal units As supportedUnits) As Single
        ' Example: 1 inch gives 72 points, which is 2.54 cm after rounding.
        Return CSng(Math.Round(UnitConverter.PointsToUnits(UnitConverter.UnitsToPoints(unitsValue, units), MidaDex.supportedUnits.cm), 4))

    End Function

    ''' <summary>
    ''' The swatch takes the dialog's color whichever button closes it. The dialog starts from the
    ''' barcode's stored color, not from a pick not yet applied.
    ''' </summary>
    Private Sub cmdSetUpperColor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        colorDialog1.Color = mBarcode.CaptionTopColor
        colorDialog1.ShowDialog()

        lblUpperCaptionColor.ForeColor = colorDialog1.Color
        lblUpperCaptionColor.BackColor = colorDialog1.Color

    End Sub

    ''' <summary>
    ''' TopFont takes the dialog's font even on Cancel. The tooltip still names the barcode's font,
    ''' which changes only on Apply.
    ''' </summary>
    Private Sub cmdCaptionFont_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        fontDialog1.Font = mBarcode.CaptionFontAbove
        fontDialog1.ShowDialog()

        TopFont = fontDialog1.Font
        toolTip1.SetToolTip(cmdUpperCaptionFont, "Sets the font of the top caption. Currently font is " & mBarcode.CaptionFontAbove.Name & ", " & CStr(mBarcode.CaptionFontAbove.Size))
    End Sub

    ''' <summary>
    ''' Bottom-caption version of cmdSetUpperColor_Click, with the same seeding from the stored
    ''' color.
    ''' </summary>
    Private Sub cmdSetLowerColor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        colorDialog1.Color = mBarcode.CaptionBottomColor
        colorDialog1.ShowDialog()

        lblBottomCaptionColor.ForeColor = colorDialog1.Color
        lblBottomCaptionColor.BackColor = colorDialog1.Color
    End Sub

    ''' <summary>
    ''' Bottom-caption version of cmdCaptionFont_Click. BottomFont is applied on the next Apply.
    ''' </summary>
    Private Sub cmdCaptionFontBottom_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        fontDialog1.Font = mBarcode.CaptionFontBelow
        fontDialog1.ShowDialog()

        BottomFont = fontDialog1.Font
        toolTip1.SetToolTip(cmdCaptionFontBottom, "Sets the font of the bottom caption. Currently font is " & mBarcode.CaptionFontBelow.Name & ", " & CStr(mBarcode.CaptionFontBelow.Size))
    End Sub

    'Keeps the buttons in position after resizing (no effect after designer view is closed)
    Private Sub frmBarcodeProperties_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Apply is right-aligned with the tab control, then Cancel and OK are placed leftward with
        ' 5 pixel gaps. Example: tab right edge 400 and buttons 75 wide give Apply 325, Cancel 245
        ' and OK 165.
        butApply.Left = TabControl1.Left + TabControl1.Width - butApply.Width
        butCancel.Left = butApply.Left - butCancel.Width - 5
        butOK.Left = butCancel.Left - butOK.Width - 5
    End Sub

#End Region

    Private Sub nbLeft_Load(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Private Sub frmBarcodeProperties_Load(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

#Region "Sizing controls"
    ''' <summary>
    ''' Measures the text with MeasureCharacterRanges in a 1000 by 1000 layout box. It returns the
    ''' bounds' right edge plus 1, truncated, so a right edge of 37.6 returns 38. The regions and
    ''' the format are disposed before returning.
    ''' </summary>
    Private Shared Function MeasureDisplayStringWidth(ByVal graphics As System.Drawing.Graphics, ByVal text As String, ByVal font As System.Drawing.Font) As Integer

        Dim StringFormat As New StringFormat()
        Dim rectf As New System.Drawing.RectangleF(0.0F, 0.0F, 1000.0F, 1000.0F)
        Dim ranges As CharacterRange() = {New CharacterRange(0, text.Length)}
        Dim regions As Region() = New Region(0) {}

        StringFormat.SetMeasurableCharacterRanges(ranges)
        regions = graphics.MeasureCharacterRanges(text, font, rectf, StringFormat)

        rectf = regions(0).GetBounds(graphics)
        For Each measuredRegion As Region In regions
            measuredRegion.Dispose()
        Next
        StringFormat.Dispose()
        Return CInt(Fix(rectf.Right + 1.0F))

    End Function

    ''' <summary>
    ''' Gap in pixels kept between a label and its control by the "Of" alignment helpers. It is
    ''' shared by every instance.
    ''' </summary>
    Public Shared ConstantGapSizeBetweenControls As Integer = 4
    ''' <summary>
    ''' Moves the label left by the blank space before its text. Example: a 100-pixel right-aligned
    ''' label with 60-pixel text gets a gap of 40, so its text starts at the control's left edge.
    ''' Left-aligned fixed-size labels get a gap of 0.
    ''' </summary>
    Private Shared Sub alignLabelLeftWithControl(ByVal ControlToSet As Label, ByVal SetterControl As Control)
        Dim labelGap As Integer = 0
        If Not ControlToSet.AutoSize And (ControlToSet.TextAlign = ContentAlignment.BottomRight Or ControlToSet.TextAlign = ContentAlignment.TopRight Or ControlToSet.TextAlign = ContentAlignment.MiddleRight) Then
            With ControlToSet
                Dim control_Graphics As Graphics = .CreateGraphics
                labelGap = .Width - MeasureDisplayStringWidth(control_Graphics, .Text, .Font)
                control_Graphics.Dispose()
            End With
        ElseIf ControlToSet.AutoSize Or Not ControlToSet.AutoSize And (ControlToSet.TextAlign = ContentAlignment.BottomCenter Or ControlToSet.TextAlign = ContentAlignment.TopCenter Or ControlToSet.TextAlign = ContentAlignment.MiddleCenter) Then
            With ControlToSet
                Dim control_Graphics As Graphics = .CreateGraphics
                labelGap = .Width - MeasureDisplayStringWidth(control_Graphics, .Text, .Font) \ 2
                control_Graphics.Dispose()
            End With
        End If
        ControlToSet.Left = SetterControl.Left - labelGap
    End Sub

    ''' <summary>
    ''' Mirror of alignLabelLeftWithControl. The control moves right by the blank space before the
    ''' label's text, so the two start at the same x.
    ''' </summary>
    Private Shared Sub alignControlLeftWithLabel(ByVal ControlToSet As Control, ByVal SetterControl As Label)
        Dim labelGap As Integer = 0
        If Not SetterControl.AutoSize And (SetterControl.TextAlign = ContentAlignment.BottomRight Or SetterControl.TextAlign = ContentAlignment.TopRight Or SetterControl.TextAlign = ContentAlignment.MiddleRight) Then
            With SetterControl
                Dim control_Graphics As Graphics = .CreateGraphics
                labelGap = .Width - MeasureDisplayStringWidth(control_Graphics, .Text, .Font)
                control_Graphics.Dispose()
            End With
        ElseIf SetterControl.AutoSize Or Not SetterControl.AutoSize And (SetterControl.TextAlign = ContentAlignment.BottomCenter Or SetterControl.TextAlign = ContentAlignment.TopCenter Or SetterControl.TextAlign = ContentAlignment.MiddleCenter) Then
            With SetterControl
                Dim control_Graphics As Graphics = .CreateGraphics
                labelGap = .Width - MeasureDisplayStringWidth(control_Graphics, .Text, .Font) \ 2
                control_Graphics.Dispose()
            End With
        End If
        ControlToSet.Left = SetterControl.Left + labelGap
    End Sub

    ''' <summary>
    ''' Places the control to the left of the label, 4 pixels plus any blank space before
    ''' right-aligned or autosized text. Example: a label at 200, 80 wide with 50 pixels of text,
    ''' and a 60-pixel control give 200-60-(4+30) = 106.
    ''' </summary>
    Private Shared Sub alignControlLeftOfLabel(ByVal ControlToSet As Control, ByVal SetterControl As Label)
        Dim controlGap As Integer = ConstantGapSizeBetweenControls
        If SetterControl.AutoSize Or Not SetterControl.AutoSize And (SetterControl.TextAlign = ContentAlignment.BottomRight Or SetterControl.TextAlign = ContentAlignment.TopRight Or SetterControl.TextAlign = ContentAlignment.MiddleRight) Then
            With SetterControl
                Dim control_Graphics As Graphics = .CreateGraphics
                controlGap += .Width - MeasureDisplayStringWidth(control_Graphics, .Text, .Font)
                control_Graphics.Dispose()
            End With
        End If
        ControlToSet.Left = SetterControl.Left - ControlToSet.Width - controlGap
    End Sub

    ''' <summary>
    ''' For left-aligned or autosized labels, the control starts 4 pixels after the measured text.
    ''' Otherwise it starts 4 pixels after the full label width.
    ''' </summary>
    Private Shared Sub alignControlRightOfLabel(ByVal ControlToSet As Control, ByVal SetterControl As Label)
        Dim controlGap As Integer = ConstantGapSizeBetweenControls
        If SetterControl.AutoSize Or Not SetterControl.AutoSize And (SetterControl.TextAlign = ContentAlignment.BottomLeft Or SetterControl.TextAlign = ContentAlignment.TopLeft Or SetterControl.TextAlign = ContentAlignment.MiddleLeft) Then
            With SetterControl
                Dim control_Graphics As Graphics = .CreateGraphics
                controlGap += MeasureDisplayStringWidth(control_Graphics, .Text, .Font)
                control_Graphics.Dispose()
            End With
        Else
            controlGap += SetterControl.Width
        End If
        ControlToSet.Left = SetterControl.Left + controlGap
    End Sub

    ''' <summary>
    ''' A fixed-size label ends 4 pixels before the control. Example: control at 200 and label 80
    ''' wide give 200-4-80 = 116. Autosized labels add half the spare width to the text width
    ''' instead of using the full width.
    ''' </summary>
    Private Shared Sub alignLabelLeftOfControl(ByVal ControlToSet As Label, ByVal SetterControl As Control)
        Dim labelGap As Integer = ConstantGapSizeBetweenControls
        If ControlToSet.AutoSize Then
            Dim label_Graphics As Graphics = ControlToSet.CreateGraphics
            Dim text_Width As Integer = MeasureDisplayStringWidth(label_Graphics, ControlToSet.Text, ControlToSet.Font)
            labelGap += text_Width + (ControlToSet.Width - text_Width) \ 2
            label_Graphics.Dispose()
        Else
            labelGap += ControlToSet.Width
        End If
        ControlToSet.Left = SetterControl.Left - labelGap
    End Sub

    ''' <summary>
    ''' Starts the label 4 pixels after the control's right edge, less half its spare width.
    ''' Example: control at 100 and 60 wide, label 50 wide with 40 pixels of text, gives 100+60+4-5
    ''' = 159.
    ''' </summary>
    Private Shared Sub alignLabelRightOfControl(ByVal ControlToSet As Label, ByVal SetterControl As Control)
        Dim labelGap As Integer = ConstantGapSizeBetweenControls

        With ControlToSet
            Dim control_Graphics As Graphics

            control_Graphics = .CreateGraphics
            ControlToSet.Left = SetterControl.Left + SetterControl.Width + labelGap - (.Width - MeasureDisplayStringWidth(control_Graphics, .Text, .Font)) \ 2
            control_Graphics.Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Clicking the label flips the checkbox, as if the label were the checkbox's own caption.
    ''' </summary>
    Private Sub lblAztecApplyTilde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.ckAztecApplyTilde.Checked = Not Me.ckAztecApplyTilde.Checked
    End Sub
#End Region

End Class
End Namespace
