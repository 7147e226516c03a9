' Edits one Barcode object through a tabbed modal form covering position and value, size,
' encoding, text, colors and, optionally, captions. showPropertyDialogBox calls
' ReInitializePropertyPageValues, which lays out the labels and copies the barcode's values into
' the controls in the chosen units, then shows the form. Apply runs the apply_* methods in a fixed
' order, each reading controls back and writing straight to the barcode while painting is
' suspended, and then redraws the preview. Colors and caption fonts picked in dialogs wait in
' fields until Apply. Closing only hides the form, so the same instance and its state are reused.
Imports System.ComponentModel
Imports MidaDex.Windows.Forms.LinearBarCode

Namespace Windows.Forms.LinearBarCode.PropertyPage
Public Class frmBarcodeProperties
    Inherits Form
    ''' <summary>
    ''' Set only by the two-argument constructor; when True, ReInitializePropertyPageValues loads
    ''' the caption controls and Apply writes them back.
    ''' </summary>
    Dim blnShowCaptions As Boolean = False
    ''' <summary>
    ''' Cleared at the start of every Apply and set by apply_PositionAndValueProperites when a
    ''' numeric-only symbology is given non-numeric text; the preview methods then draw a message
    ''' instead of the barcode.
    ''' </summary>
    Dim blnInvalidDataToEncode As Boolean = False

    ''' <summary>
    ''' Stay Nothing until a caption font dialog handler stores its result; apply_CaptionProperties
    ''' replaces the barcode's caption fonts only when these are non-Nothing, so captions whose font
    ''' was never picked keep theirs. ReInitializePropertyPageValues does not reset them.
    ''' </summary>
    Dim TopFont, BottomFont As System.Drawing.Font

    ''' <summary>
    ''' Pending colors, seeded from the barcode by ReInitializePropertyPageValues, changed by the
    ''' color dialogs and written to the barcode only by apply_ColorProperites.
    ''' </summary>
    Dim tmpBarColor As Color
    Dim tmpBarBackColor As Color
    Dim tmpTextColor As Color

    ''' <summary>
    ''' Builds the controls and wires the handlers but sets no barcode, so
    ''' ReInitializePropertyPageValues loads no values until mBarcode has been assigned.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The handlers below are attached here, since the designer fields are not WithEvents.
        AddHandler butApply.Click, AddressOf butApply_Click
        AddHandler butOK.Click, AddressOf butOK_Click
        AddHandler butCancel.Click, AddressOf butCancel_Click
        AddHandler cmboEncoding.SelectedIndexChanged, AddressOf cmboEncoding_SelectedIndexChanged
        AddHandler cmbAngle.SelectedIndexChanged, AddressOf cmbAngle_SelectedIndexChanged
        AddHandler ckUseCheckDigit.CheckedChanged, AddressOf ckUseCheckDigit_CheckedChanged
        ' Font and margin visibility follows the Click event, so setting Checked from code, as
        ' ReInitializePropertyPageValues and the label handlers do, does not change which font
        ' controls are shown.
        AddHandler rbTextAbove.Click, AddressOf showFontSizeSelection
        AddHandler rbTextBelow.Click, AddressOf showFontSizeSelection
        AddHandler rbTextNone.Click, AddressOf hideFontSizeSelection
        AddHandler butBackgroundColor.Click, AddressOf butBackgroundColor_Click
        AddHandler butBarCodeColor.Click, AddressOf butBarCodeColor_Click
        AddHandler butTextColor.Click, AddressOf butTextColor_Click
        AddHandler cmdSetUpperColor.Click, AddressOf cmdSetUpperColor_Click
        AddHandler cmdCaptionFontBottom.Click, AddressOf cmdCaptionFontBottom_Click
        AddHandler TabControl1.SelectedIndexChanged, AddressOf TabControl1_SelectedIndexChanged
        AddHandler Me.Resize, AddressOf frmBarcodeProperties_Resize
        AddHandler nudNarrowtoWideRatio.Leave, AddressOf nudNarrowtoWideRatio_Leave
        ' These label handlers make a label act on the check box or radio button beside it.
        AddHandler lblShowCheckDigit.Click, AddressOf lblShowCheckDigit_Click
        AddHandler lblTextBelow.Click, AddressOf lblTextBelow_Click
        AddHandler lblTextAbove.Click, AddressOf lblTextAbove_Click
        AddHandler lblTextNone.Click, AddressOf lblTextNone_Click
        AddHandler lblApplyTilde.Click, AddressOf lblApplyTilde_Click
        AddHandler lblUseCheckDigit.Click, AddressOf lblUseCheckDigit_Click
    End Sub

    ''' <summary>
    ''' Apply writes straight to the barcode passed in; Captions also loads and applies the captions.
    ''' </summary>
    Public Sub New(ByVal srcBarCode As Barcode, ByVal Captions As Boolean)
        ' Runs first so the controls exist and their handlers are attached before the barcode is
        ' stored.
        Me.New()
        ' The form keeps the barcode reference it was given, and every apply_* method writes to
        ' that same object.
        mBarcode = srcBarCode
        blnShowCaptions = Captions
    End Sub

    ''' <summary>
    ''' The get_*TabPage functions return the tab page controls so a caller can reach single pages.
    ''' </summary>
    Public Function get_PositionValueTabPage() As System.Windows.Forms.TabPage
        Return Me.tpPositionAndValue
    End Function

    Public Function get_SizeTabPage() As System.Windows.Forms.TabPage
        Return Me.tpSize
    End Function

    Public Function get_EncodingTabPage() As System.Windows.Forms.TabPage
        Return Me.tpEncoding
    End Function

    Public Function get_TextTabPage() As System.Windows.Forms.TabPage
        Return Me.tpText
    End Function

    Public Function get_ColorTabPage() As System.Windows.Forms.TabPage
        Return Me.tpColor
    End Function

    Public Function get_BottomCaptionTabPage() As System.Windows.Forms.TabPage
        Return Me.tpBottomCaption
    End Function

    Public Function get_TopCaptionTabPage() As System.Windows.Forms.TabPage
        Return Me.tpTopCaption
    End Function

    Private Sub updateComponentPreviewAngle()

    End Sub

    ''' <summary>
    ''' The angle's body is empty, so changing the angle does not redraw the preview; the new angle
    ''' reaches the barcode only through apply_PositionAndValueProperites.
    ''' </summary>
    Private Sub cmbAngle_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        updateComponentPreviewAngle()
    End Sub

    ''' <summary>
    ''' Two independent selections run in turn: the first picks which encoding-specific options are
    ''' visible, the second whether the narrow-to-wide ratio applies. For example, Code128 shows the
    ''' character set and tilde options and hides the check digit, while Code39 takes the default
    ''' branch (check digit shown) and also shows the ratio.
    ''' </summary>
    Private Sub cmboEncoding_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Select Case cmboEncoding.Text

                Case "Code128"
                    lblCode128Set.Visible = True
                    cmboCode128Set.Visible = True
                    lblApplyTilde.Visible = True
                    ckApplyCode128Tilde.Visible = True
                    lblUseCheckDigit.Visible = False
                    ckUseCheckDigit.Visible = False
                    lblUPCE.Visible = False
                    cmboUPCE.Visible = False
                Case "UPCe"
                    lblCode128Set.Visible = False
                    cmboCode128Set.Visible = False
                    lblApplyTilde.Visible = False
                    ckApplyCode128Tilde.Visible = False
                    lblUPCE.Visible = True
                    cmboUPCE.Visible = True
                    lblUseCheckDigit.Visible = True
                    ckUseCheckDigit.Visible = True
                Case "IntelligentMail"
                    lblCode128Set.Visible = False
                    cmboCode128Set.Visible = False
                    lblApplyTilde.Visible = False
                    ckApplyCode128Tilde.Visible = False
                    lblUPCE.Visible = False
                    cmboUPCE.Visible = False
                    lblUseCheckDigit.Visible = False
                    ckUseCheckDigit.Visible = False
                Case Else
                    lblCode128Set.Visible = False
                    cmboCode128Set.Visible = False
                    lblApplyTilde.Visible = False
                    ckApplyCode128Tilde.Visible = False
                    lblUPCE.Visible = False
                    cmboUPCE.Visible = False
                    lblUseCheckDigit.Visible = True
                    ckUseCheckDigit.Visible = True
            End Select
            ' Only the listed symbologies show the narrow-to-wide ratio; every other name hides
            ' it.
            Select Case cmboEncoding.Text
                Case "Codabar", "Code39", "Code39Ext", "Code93", "Code93Ext", "Interleaved25", "MSI"
                    nudNarrowtoWideRatio.Visible = True
                    lblNarrowtoWide.Visible = True
                Case Else
                    nudNarrowtoWideRatio.Visible = False
                    lblNarrowtoWide.Visible = False
            End Select
        Catch ex As Exception
            Debugger.errorOut("Error Selecting Encoding ", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Clears before adding, so repeated calls from ReInitializePropertyPageValues do not duplicate
    ''' items. The names must line up with symbologyNamefromID because the selection is found with
    ''' FindString, a case-insensitive prefix match; "Code39" picks the Code39 item because it comes
    ''' before Code39Ext.
    ''' </summary>
    Private Sub fillEncodingListLinear()
        Try
            Me.cmboEncoding.Items.Clear()
            Me.cmboEncoding.Items.Add("Codabar")
            Me.cmboEncoding.Items.Add("Code11")
            Me.cmboEncoding.Items.Add("Code128")
            Me.cmboEncoding.Items.Add("Code39")
            Me.cmboEncoding.Items.Add("Code39Ext")
            Me.cmboEncoding.Items.Add("Code93")
            Me.cmboEncoding.Items.Add("Code93Ext")
            Me.cmboEncoding.Items.Add("Ean13")
            Me.cmboEncoding.Items.Add("Ean8")
            Me.cmboEncoding.Items.Add("Ind25")
            Me.cmboEncoding.Items.Add("Interleaved25")
            Me.cmboEncoding.Items.Add("Mat25")
            Me.cmboEncoding.Items.Add("MSI")
            Me.cmboEncoding.Items.Add("Planet")
            Me.cmboEncoding.Items.Add("Postnet")
            Me.cmboEncoding.Items.Add("Telepen")
            Me.cmboEncoding.Items.Add("UPCa")
            Me.cmboEncoding.Items.Add("UPCe")
            Me.cmboEncoding.Items.Add("IntelligentMail")
        Catch ex As Exception
            Debugger.errorOut("Error Filling Encoding List", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Appends without clearing, so items already in the combo stay and any repeated name, such as
    ''' Code128, would appear twice.
    ''' </summary>
    Private Sub fillEncodingListRSS()
        Try
            Me.cmboEncoding.Items.Add("Code128")
            Me.cmboEncoding.Items.Add("Ean13")
            Me.cmboEncoding.Items.Add("Ean8")
            Me.cmboEncoding.Items.Add("MicroPDF417")
            Me.cmboEncoding.Items.Add("PDF417")
            Me.cmboEncoding.Items.Add("RSS14")
            Me.cmboEncoding.Items.Add("RSSExpanded")
            Me.cmboEncoding.Items.Add("RSSLimited")
            Me.cmboEncoding.Items.Add("RSSStacked")
            Me.cmboEncoding.Items.Add("RSSStackedOmnidirectional")
            Me.cmboEncoding.Items.Add("RSSTruncated")
            Me.cmboEncoding.Items.Add("UPCa")
            Me.cmboEncoding.Items.Add("UPCe")
        Catch ex As Exception
            Debugger.errorOut("Error Filling Encoding List", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Ties the show-check-digit option to the use-check-digit box; showFontSizeSelection and
    ''' hideFontSizeSelection also set the same two controls, so whichever handler runs last decides
    ''' their visibility.
    ''' </summary>
    Private Sub ckUseCheckDigit_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Me.ckUseCheckDigit.Checked Then
                Me.lblShowCheckDigit.Visible = True
                Me.ckShowCheckDigit.Visible = True
            Else
                Me.lblShowCheckDigit.Visible = False
                Me.ckShowCheckDigit.Visible = False
            End If
        Catch ex As Exception
            Debugger.errorOut("Error changing check status for CheckDigit", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Used by both the text-above and text-below radio buttons, since either placement needs the
    ''' font name, size, margin and check digit options.
    ''' </summary>
    Private Sub showFontSizeSelection(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Me.lblFontSize.Visible = True
            Me.cmboFontSize.Visible = True
            Me.lblFontName.Visible = True
            Me.cmboFontNames.Visible = True
            Me.nbTextMargins.Visible = True
            Me.lblTextMargins.Visible = True
            Me.lblTextMarginUnits.Visible = True
            Me.lblShowCheckDigit.Visible = True
            Me.ckShowCheckDigit.Visible = True

        Catch ex As Exception
            Debugger.errorOut("Error during showFontSizeSelection", ex)
        End Try
    End Sub

    Private Sub hideFontSizeSelection(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Me.lblFontSize.Visible = False
            Me.cmboFontSize.Visible = False
            Me.lblFontName.Visible = False
            Me.cmboFontNames.Visible = False
            Me.nbTextMargins.Visible = False
            Me.lblTextMargins.Visible = False
            Me.lblTextMarginUnits.Visible = False
            Me.lblShowCheckDigit.Visible = False
            Me.ckShowCheckDigit.Visible = False
        Catch ex As Exception
            Debugger.errorOut("Error during hideFontSizeSelection", ex)
        End Try
    End Sub


    ''' <summary>
    ''' Lists every installed font family by its neutral-language name and selects the one matching
    ''' selectFontName. selectFont takes the item count just before the Add, which is the index the
    ''' matching item receives; with no match it stays 0 and the first font is selected. An empty
    ''' font list makes the index assignment throw, which the Catch reports.
    ''' </summary>
    Private Sub FillComboBoxFontName(ByVal selectFontName As String)
        Try

            cmboFontNames.Items.Clear()
            Dim FontList As New System.Drawing.Text.InstalledFontCollection
            Dim ffamily As System.Drawing.FontFamily
            Dim ifamily As Integer
            Dim selectFont As Integer = 0
            For ifamily = 0 To (FontList.Families.Length - 1)
                ffamily = FontList.Families(ifamily)
                If ffamily.GetName(0) = selectFontName Then
                    selectFont = cmboFontNames.Items.Count
                End If
                cmboFontNames.Items.Add(ffamily.GetName(0))
            Next

            cmboFontNames.SelectedIndex = selectFont
        Catch ex As Exception
            Debugger.errorOut("Error during hideFontSizeSelection", ex)
        End Try
    End Sub

    ''' <summary>
    ''' The three color buttons seed the dialog with the pending color and store a new one only on
    ''' OK; the barcode itself changes only when Apply runs apply_ColorProperites.
    ''' </summary>
    Private Sub butBackgroundColor_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            colorDialog1.Color = Me.tmpBarBackColor
            If colorDialog1.ShowDialog(Me) = DialogResult.OK Then
                tmpBarBackColor = colorDialog1.Color
            End If
        Catch ex As Exception
            Debugger.errorOut("Error during butBackgroundColor_Click", ex)
        End Try
    End Sub

    Private Sub butBarCodeColor_Click(ByVal sender As Object, ByVal e As EventArgs)

        Try
            colorDialog1.Color = Me.tmpBarColor
            If colorDialog1.ShowDialog(Me) = DialogResult.OK Then
                tmpBarColor = colorDialog1.Color
            End If
        Catch ex As Exception
            Debugger.errorOut("Error during butBarCodeColor_Click", ex)
        End Try

    End Sub


    Private Sub butTextColor_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            colorDialog1.Color = Me.tmpTextColor
            If colorDialog1.ShowDialog(Me) = DialogResult.OK Then
                tmpTextColor = colorDialog1.Color
            End If
        Catch ex As Exception
            Debugger.errorOut("Error during butBarCodeColor_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Angle text as last loaded, recorded at the end of ReInitializePropertyPageValues.
    ''' </summary>
    Dim lastAngle As String = ""

    ''' <summary>
    ''' Maps the barcode's rotation enum to the text used in cmbAngle; any value outside the four
    ''' cases returns "0".
    ''' </summary>
    Private Function GetRotationAngleValue() As String
        Dim Value As String = "0"
        If mBarcode.RotationAngle = RotationAngles.Zero_Degrees Then
            Value = "0"
        ElseIf mBarcode.RotationAngle = RotationAngles.Ninety_Degrees Then
            Value = "90"
        ElseIf mBarcode.RotationAngle = RotationAngles.One_Hundred_Eighty_Degrees Then
            Value = "180"
        ElseIf mBarcode.RotationAngle = RotationAngles.Two_Hundred_Seventy_Degrees Then
            Value = "270"
        End If
        Return Value
    End Function

    ''' <summary>
    ''' Barcode being edited; Nothing unless the two-argument constructor supplied one.
    ''' </summary>
    Dim mBarcode As Barcode
    ''' <summary>
    ''' Stored by ReInitializePropertyPageValues; every apply_* method converts control text back to
    ''' centimetres or points with it, so ReInitializePropertyPageValues has to run before Apply.
    ''' </summary>
    Dim mUnits As supportedUnits 'used for apply Position and Values

    ''' <summary>
    ''' Aligns the labels first, since that depends only on the controls, then, if a barcode is
    ''' present, copies its values into the controls converted to units. The encoding list is filled
    ''' before the symbology lookup, and selecting the encoding fires
    ''' cmboEncoding_SelectedIndexChanged, which resets the option visibility set earlier in this
    ''' method. Any exception is reported and leaves the remaining controls as they were.
    ''' </summary>
    Public Sub ReInitializePropertyPageValues(ByVal units As supportedUnits)
        Try
            alignLabelLeftOfControl(Me.lblBarCodeHeight, Me.nbBarCodeHeight)
            alignLabelLeftOfControl(Me.lblBarWidth, Me.nbXdimension)
            alignLabelLeftOfControl(Me.lblNarrowtoWide, Me.nudNarrowtoWideRatio)
            alignLabelLeftOfControl(Me.lblBarCodeTopMargin, Me.nbBarCodeTopMargin)
            alignLabelLeftOfControl(Me.lblBarCodeLeftMargin, Me.nbBarCodeLeftMargin)
            alignLabelLeftOfControl(Me.lblFontSize, Me.cmboFontSize)
            alignLabelLeftOfControl(Me.lblFontName, Me.cmboFontNames)
            alignLabelLeftOfControl(Me.lblTextMargins, Me.nbTextMargins)
            alignLabelLeftOfControl(Me.lblShowCheckDigit, Me.ckShowCheckDigit)
            alignLabelLeftOfControl(Me.lblBarCodeEndoding, Me.cmboEncoding)
            alignLabelLeftOfControl(Me.lblCode128Set, Me.cmboCode128Set)
            alignLabelLeftOfControl(Me.lblUPCE, Me.cmboUPCE)
            alignLabelLeftOfControl(Me.lblApplyTilde, Me.ckApplyCode128Tilde)
            alignLabelLeftOfControl(Me.lblUseCheckDigit, Me.ckUseCheckDigit)
            alignLabelLeftOfControl(Me.lblBarCodeCharacterGrouping, Me.cmboBarCodeCharacterGrouping)
            alignLabelLeftOfControl(Me.lblBearerBarsHorizontal, Me.cmboBearerBarsHorizontal)
            alignLabelLeftOfControl(Me.lblBearerBarsVertical, Me.cmboBearerBarsVertical)
            alignLabelRightOfControl(Me.lblBarCodeHeightUnits, Me.nbBarCodeHeight)
            alignLabelRightOfControl(Me.lblBarWidthUnits, Me.nbXdimension)
            alignLabelRightOfControl(Me.lblBarCodeTopMarginUnits, Me.nbBarCodeTopMargin)
            alignLabelRightOfControl(Me.lblBarCodeLeftMarginUnits, Me.nbBarCodeLeftMargin)
            alignLabelRightOfControl(Me.lblTextBelow, Me.rbTextBelow)
            alignLabelRightOfControl(Me.lblTextAbove, Me.rbTextAbove)
            alignLabelRightOfControl(Me.lblTextNone, Me.rbTextNone)
            alignLabelRightOfControl(Me.lblTextMarginUnits, Me.nbTextMargins)
            Me.lblApplyTilde.Visible = False
            Me.ckApplyCode128Tilde.Visible = False
            mUnits = units
            If mBarcode IsNot Nothing Then
                ' Converts pixels at 96 per inch to points at 72 per inch, keeping the fraction:
                ' 200 px gives 150 points, 101 px gives 75.75.
                nbLeft.Text = UnitConverter.PointsToUnits(mBarcode.Left * 72.0F / 96.0F, units).ToString
                nbTop.Text = UnitConverter.PointsToUnits(mBarcode.Top * 72.0F / 96.0F, units).ToString
                lblLeftUnits.Text = UnitConverter.UnitsName(units)
                lblTopUnits.Text = UnitConverter.UnitsName(units)
                Me.cmbAngle.Text = GetRotationAngleValue()
                Me.txDataToEncode.Text = mBarcode.DataToEncode
                ' In inches the bar width is shown in mils, thousandths of an inch, so a width of
                ' 0.0254 cm, which is 0.01 inch, shows as 10 mils; apply_SizeProperites divides by
                ' 1000 to undo this.
                If units = supportedUnits.inch Then
                    Me.nbXdimension.Text = (CMToUnits(mBarcode.XDimensionCM, units) * 1000).ToString
                Else
                    Me.nbXdimension.Text = CMToUnits(mBarcode.XDimensionCM, units).ToString
                End If
                Me.nbBarCodeLeftMargin.Text = CMToUnits(mBarcode.LeftMarginCM, units).ToString
                Me.nbBarCodeTopMargin.Text = CMToUnits(mBarcode.TopMarginCM, units).ToString
                If units = supportedUnits.inch Then
                    lblBarWidthUnits.Text = "mils"
                Else
                    lblBarWidthUnits.Text = UnitConverter.UnitsName(units)
                End If
                lblBarCodeHeightUnits.Text = UnitConverter.UnitsName(units)
                lblBarCodeLeftMarginUnits.Text = UnitConverter.UnitsName(units)
                lblBarCodeTopMarginUnits.Text = UnitConverter.UnitsName(units)


                ' Only "0" and "1" update the combo; any other system value leaves its previous
                ' text.
                Select Case mBarcode.UPCESystem
                    Case "0"
                        cmboUPCE.Text = "0"
                    Case "1"
                        cmboUPCE.Text = "1"
                End Select

                cmboBearerBarsVertical.Text = mBarcode.BearerBarVertical.ToString
                cmboBearerBarsHorizontal.Text = mBarcode.BearerBarHorizontal.ToString
                cmboBarCodeCharacterGrouping.Text = mBarcode.CharacterGrouping.ToString

                nbTextMargins.Text = CMToUnits(mBarcode.TextMarginCM, units).ToString
                rbTextNone.Checked = mBarcode.ShowText
                tmpTextColor = mBarcode.TextFontColor
                nbBarCodeHeight.Text = CMToUnits(mBarcode.BarHeightCM, units).ToString
                Me.ckApplyCode128Tilde.Checked = mBarcode.ApplyTilde
                ' Shown here for every encoding, but the encoding selection further down fires the
                ' encoding handler, which hides these again unless the encoding is Code128.
                Me.lblApplyTilde.Visible = True
                Me.ckApplyCode128Tilde.Visible = True

                lblTextMarginUnits.Text = UnitConverter.UnitsName(units)

                ' Must run before the encoding lookup below, which searches these items.
                fillEncodingListLinear()

                ' With ShowText True the location picks above or below; with it False None is
                ' selected. A location that is neither Top nor Bottom leaves the radio buttons as
                ' set above.
                If mBarcode.ShowTextLocation = HRTextPositions.Bottom Then
                    If mBarcode.ShowText Then
                        Me.rbTextBelow.Checked = True
                    Else
                        Me.rbTextNone.Checked = True
                    End If
                ElseIf mBarcode.ShowTextLocation = HRTextPositions.Top Then
                    If mBarcode.ShowText Then
                        Me.rbTextAbove.Checked = True
                    Else
                        Me.rbTextNone.Checked = True
                    End If
                End If
                ' Shown as text; nudNarrowtoWideRatio_Leave clamps it to 1.1 through 10 only once
                ' the user leaves the control.
                Me.nudNarrowtoWideRatio.Text = mBarcode.NarrowToWideRatio.ToString
                Select Case mBarcode.Code128Set
                    Case Code128CharacterSets.Auto
                        Me.cmboCode128Set.Text = "Auto"
                    Case Code128CharacterSets.A
                        Me.cmboCode128Set.Text = "A"
                    Case Code128CharacterSets.B
                        Me.cmboCode128Set.Text = "B"
                    Case Code128CharacterSets.C
                        Me.cmboCode128Set.Text = "C"

                End Select

                ' Setting ckUseCheckDigit raises its CheckedChanged handler when the value
                ' actually changes, which updates the show-check-digit visibility.
                Me.ckShowCheckDigit.Checked = mBarcode.CheckCharacterInText
                Me.ckUseCheckDigit.Checked = mBarcode.CheckCharacter
                Dim sym As String
                ' If no item starts with the symbology name, FindString returns -1, which clears
                ' the selection instead of throwing.
                Try
                    sym = mBarcode.symbologyNamefromID(mBarcode.SymbologyID)

                    Me.cmboEncoding.SelectedIndex = Me.cmboEncoding.FindString(sym)
                Catch ex As Exception
                    Debugger.errorOut("Error ReInitializePropertyPageValues -- Could not find Symbology Type " & mBarcode.SymbologyID.ToString & "(" & mBarcode.symbologyNamefromID(mBarcode.SymbologyID) & ")", ex)
                End Try
                'if include caption properties
                If blnShowCaptions Then
                    LoadCaptionValues(units)
                End If

                ' Passes the barcode font's name so FillComboBoxFontName can preselect it.
                FillComboBoxFontName(mBarcode.Font.Name)

                ' The size is shown unrounded, so a size of 8.5 shows as 8.5.
                cmboFontSize.Text = mBarcode.Font.Size.ToString
                ' Compares by color name, so only a color named Transparent checks the box.
                If mBarcode.BackColor.Name = Color.Transparent.Name Then
                    Me.ckTransparent.Checked = True
                Else
                    Me.ckTransparent.Checked = False
                End If
                Me.tmpBarBackColor = mBarcode.BackColor
                Me.tmpBarColor = mBarcode.ForeColor

                ' Redraws the preview so it matches the values just loaded.
                If Not Me.PictureBox1 Is Nothing Then UpdatePictureBox()
                lastAngle = Me.cmbAngle.Text

            End If
        Catch ex As Exception
            Debugger.errorOut("Error ReInitializePropertyPageValues", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Stretches the barcode image over the whole picture box without keeping its proportions, or
    ''' draws a message when the data was marked invalid or drawing fails. The previous image is
    ''' disposed before the new bitmap replaces it, so only one bitmap is held.
    ''' </summary>
    Private Sub UpdatePictureBoxDataMatrix()
        Dim bm As New Bitmap(PictureBox1.Width, PictureBox1.Height)
        Dim g As Graphics = Graphics.FromImage(bm)
        'redraws the page then draw the picture box to it
        If Not blnInvalidDataToEncode Then
            ' render here
            Try
                g.DrawImage(mBarcode.IndependentEMF, 0, 0, PictureBox1.Width, PictureBox1.Height)
            Catch
                Using invalidFont As New Font("Arial", 8)
                    g.DrawString("Invalid Data for Symbology", invalidFont, Brushes.Black, New RectangleF(0, 0, PictureBox1.Width, PictureBox1.Height))
                End Using
            End Try

            g.Dispose()
            If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
            PictureBox1.Image = bm
        Else
            ' draw an error message
            Using invalidFont As New Font("Arial", 8)
                g.DrawString("Invalid Data for Symbology", invalidFont, Brushes.Black, New RectangleF(0, 0, PictureBox1.Width, PictureBox1.Height))
            End Using
            g.Dispose()
            If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
            PictureBox1.Image = bm
        End If
    End Sub

    ''' <summary>
    ''' Scales the barcode image to fit the picture box and centres it. For a box of 200 by 100 and
    ''' an image 400 wide and 100 tall on a barcode 400 wide: xp = 200; since 200 is not greater
    ''' than 400, yp = 100 * 200 / 400 = 50, and the image is drawn at (0, 25) with size 200 by 50.
    ''' Taller-than-wide images follow the same steps with the axes swapped.
    ''' </summary>
    Private Sub UpdatePictureBox()
        Dim xp, yp As Single
        If mBarcode.IndependentEMF.Width > mBarcode.IndependentEMF.Height Then
            xp = PictureBox1.Width
            If xp > mBarcode.Width Then
                yp = PictureBox1.Height * mBarcode.IndependentEMF.Width / xp
            Else
                yp = PictureBox1.Height * xp / mBarcode.IndependentEMF.Width
            End If
        Else
            yp = PictureBox1.Height
            If yp > mBarcode.Height Then
                xp = PictureBox1.Width * mBarcode.IndependentEMF.Height / yp
            Else
                xp = PictureBox1.Width * yp / mBarcode.IndependentEMF.Height
            End If
        End If
        ' A fresh bitmap the size of the box is drawn on each call and becomes the picture box
        ' image.
        Dim bm As New Bitmap(PictureBox1.Width, PictureBox1.Height)
        Dim g As Graphics = Graphics.FromImage(bm)
        'redraws the page then draw the picture box to it
        If Not blnInvalidDataToEncode Then
            ' render here
            Try
                ' Any exception while drawing the image is turned into the message text so the
                ' preview still shows something.
                g.DrawImage(mBarcode.IndependentEMF, (PictureBox1.Width - xp) / 2, (PictureBox1.Height - yp) / 2, xp, yp)
            Catch
                Using msgFont As New Font("Arial", 8)
                    g.DrawString("Invalid Data for Symbology", msgFont, Brushes.Black, New RectangleF(0, 0, PictureBox1.Width, PictureBox1.Height))
                End Using
            End Try

            g.Dispose()
            ' The old image is disposed before replacement so repeated Apply clicks do not keep
            ' earlier bitmaps.
            If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
            PictureBox1.Image = bm
        Else
            ' draw an error message
            Using msgFont As New Font("Arial", 8)
                g.DrawString("Invalid Data for Symbology", msgFont, Brushes.Black, New RectangleF(0, 0, PictureBox1.Width, PictureBox1.Height))
            End Using
            g.Dispose()
            If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
            PictureBox1.Image = bm
        End If
    End Sub

    ''' <summary>
    ''' Copies caption text, alignment, color, spacing and current fonts into the caption tabs. The
    ''' space fields are assigned again further down with CMToUnits for every unit, so those later
    ''' values are what the form shows. The color labels serve as swatches, with both fore and back
    ''' color set to the caption color.
    ''' </summary>
    Private Sub LoadCaptionValues(ByVal units As supportedUnits)
        Dim i As Integer
        Me.txtBottomCaption.Text = mBarcode.CaptionBelow
        Dim tmp As String = mBarcode.CaptionBottomAlignment.ToString()
        Me.lblBottomCaptionSpaceUnit.Text = UnitConverter.UnitsName(units)
        Me.lblTopCaptionSpaceUnit.Text = UnitConverter.UnitsName(units)
        If units = supportedUnits.inch Then
            Me.nbUpperSpace.Text = CMToUnits(mBarcode.CaptionTopSpace, units).ToString
            Me.nbBottomSpace.Text = CMToUnits(mBarcode.CaptionBottomSpace, units).ToString
        Else
            Me.nbUpperSpace.Text = mBarcode.CaptionTopSpace.ToString
            Me.nbBottomSpace.Text = mBarcode.CaptionBottomSpace.ToString
        End If


        ' The combos list Left, Center and Right, so the StringAlignment names Near and Far are
        ' translated; Center passes through unchanged.
        If tmp = "Near" Then tmp = "Left" Else If tmp = "Far" Then tmp = "Right"

        ' FindString returns -1 when the text matches no item, which leaves the combo with no
        ' selection.
        i = Me.cboBottomAlignment.FindString(tmp)
        Me.cboBottomAlignment.SelectedIndex = i
        Me.lblBottomCaptionColor.ForeColor = mBarcode.CaptionBottomColor
        Me.lblBottomCaptionColor.BackColor = mBarcode.CaptionBottomColor
        Me.nbBottomSpace.Text = CMToUnits(mBarcode.CaptionBottomSpace, units).ToString
        Me.toolTip1.SetToolTip(Me.cmdCaptionFontBottom, "Currently bottom caption font is " & mBarcode.CaptionFontBelow.Name & ", " & mBarcode.CaptionFontBelow.Size)

        Me.txtUpperCaption.Text = mBarcode.CaptionAbove
        tmp = mBarcode.CaptionTopAlignment.ToString()

        If tmp = "Near" Then tmp = "Left" Else If tmp = "Far" Then tmp = "Right"

        i = Me.cboUpperAlignment.FindString(tmp)
        Me.cboUpperAlignment.SelectedIndex = i
        Me.lblUpperCaptionColor.ForeColor = mBarcode.CaptionTopColor
        Me.lblUpperCaptionColor.BackColor = mBarcode.CaptionTopColor
        Me.nbUpperSpace.Text = CMToUnits(mBarcode.CaptionTopSpace, units).ToString
        Me.toolTip1.SetToolTip(Me.cmdUpperCaptionFont, "Currently upper caption font is " & mBarcode.CaptionFontAbove.Name & ", " & mBarcode.CaptionFontAbove.Size)
    End Sub

    ''' <summary>
    ''' Cancels the close and hides instead, so ShowDialog returns while the form, its controls and
    ''' pending fields stay alive for the next showPropertyDialogBox call.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)
        e.Cancel = True
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Defaults to centimetres.
    ''' </summary>
    Public Sub showPropertyDialogBox()
        showPropertyDialogBox(supportedUnits.cm)
    End Sub

    ''' <summary>
    ''' Reloads every control from the barcode on each showing, so edits left unapplied from a
    ''' previous Cancel are dropped, then opens on the first tab.
    ''' </summary>
    Public Sub showPropertyDialogBox(ByVal units As supportedUnits)
        ReInitializePropertyPageValues(units)
        Me.TabControl1.SelectedIndex = 0
        Me.ShowDialog()
    End Sub

    ''' <summary>
    ''' Applies every tab to the barcode. DoPaint is turned off so the barcode is not repainted
    ''' after each single property change, and the Finally turns it back on even when a step throws.
    ''' Encoding is applied before position and value because the numeric-data check there reads the
    ''' SymbologyID set by apply_EncodingProperites. A failure stops the remaining steps but keeps
    ''' the changes already made, and the preview is redrawn in both cases.
    ''' </summary>
    Private Sub butApply_Click(ByVal sender As Object, ByVal e As EventArgs)
        mBarcode.DoPaint = False
        Try

            blnInvalidDataToEncode = False

            apply_SizeProperites()
            apply_EncodingProperites()
            apply_TextProperites()
            apply_ColorProperites()
            apply_PositionAndValueProperites()
            If blnShowCaptions Then apply_CaptionProperties()

            updateComponentPreviewAngle()
        Catch ex As Exception
            MessageBox.Show("Error: Bad input: " & ex.Message)
        Finally
            mBarcode.DoPaint = True
        End Try
        UpdatePictureBox()
    End Sub

    Private Sub butOK_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Runs the full Apply, including its error message, and hides the form even when Apply
        ' reported bad input.
        butApply_Click(Nothing, Nothing)
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Hides without writing anything; the pending color and font fields keep their values until
    ''' the next ReInitializePropertyPageValues reseeds the colors.
    ''' </summary>
    Private Sub butCancel_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Converts the Left and Top text from mUnits to points and then to pixels at 96 per inch, so 1
    ''' inch gives 72 points and then 96 pixels. Non-numeric text makes Convert.ToSingle throw,
    ''' which butApply_Click reports.
    ''' </summary>
    Public Sub apply_PositionAndValueProperites()
        mBarcode.Location = New System.Drawing.Point(System.Convert.ToInt32(UnitConverter.UnitsToPoints(System.Convert.ToSingle(Me.nbLeft.Text), mUnits) * 96.0F / 72.0F), System.Convert.ToInt32(UnitConverter.UnitsToPoints(System.Convert.ToSingle(Me.nbTop.Text), mUnits) * 96.0F / 72.0F))

        ' Angle text other than the four listed values leaves the rotation unchanged.
        Select Case Me.cmbAngle.Text
            Case "0"
                mBarcode.RotationAngle = RotationAngles.Zero_Degrees
            Case "90"
                mBarcode.RotationAngle = RotationAngles.Ninety_Degrees
            Case "180"
                mBarcode.RotationAngle = RotationAngles.One_Hundred_Eighty_Degrees
            Case "270"
                mBarcode.RotationAngle = RotationAngles.Two_Hundred_Seventy_Degrees
        End Select

        ' For Ean13, Ean8, UPCa and UPCe the text is first parsed as a Single purely as a check;
        ' the text itself, not the number, is stored. Anything Single accepts in the current
        ' culture, such as 1.5, passes, while letters restore the previous data and set the
        ' invalid-data flag for the preview.
        If mBarcode.SymbologyID = Symbologies.Ean13 OrElse mBarcode.SymbologyID = Symbologies.Ean8 OrElse mBarcode.SymbologyID = Symbologies.UPCa OrElse mBarcode.SymbologyID = Symbologies.UPCe Then
            Dim oldStr = mBarcode.DataToEncode

            Try
                Dim tempValue = Convert.ToSingle(txDataToEncode.Text)
                mBarcode.DataToEncode = txDataToEncode.Text
            Catch
                MessageBox.Show("Text is not supported by this symbology." & vbLf & "The follow symbologies can only except numeric values: Ean8, Ean13, UPCa and UPCe.")
                mBarcode.DataToEncode = oldStr
                blnInvalidDataToEncode = True
                If mBarcode.SymbologyID = Symbologies.Ean13 Then mBarcode.DataToEncode = oldStr Else If mBarcode.SymbologyID = Symbologies.Ean8 Then mBarcode.DataToEncode = oldStr Else If mBarcode.SymbologyID = Symbologies.UPCa Then mBarcode.DataToEncode = oldStr Else If mBarcode.SymbologyID = Symbologies.UPCe Then mBarcode.DataToEncode = oldStr Else mBarcode.DataToEncode = txDataToEncode.Text
            End Try

        Else
            mBarcode.DataToEncode = txDataToEncode.Text
        End If
    End Sub

    ''' <summary>
    ''' Width and height are applied only when both are greater than zero; otherwise a message is
    ''' shown and the margins below are still applied. In inches the width is entered in mils, so 10
    ''' becomes UnitsToCM(10, inch) = 25.4 cm divided by 1000, giving 0.0254 cm.
    ''' </summary>
    Public Sub apply_SizeProperites()
        If Convert.ToSingle(nbXdimension.Value.Value) > 0 AndAlso Convert.ToSingle(nbBarCodeHeight.Value.Value) > 0 Then
            ' Read from the control's text, so a value not yet clamped by the Leave handler is
            ' used as typed.
            mBarcode.NarrowToWideRatio = System.Convert.ToSingle(nudNarrowtoWideRatio.Text)
            mBarcode.BarHeightCM = UnitsToCM(Convert.ToSingle(nbBarCodeHeight.Value.Value), mUnits)
            If mUnits = supportedUnits.inch Then
                mBarcode.XDimensionCM = UnitsToCM(System.Convert.ToSingle(Me.nbXdimension.Value.Value), mUnits) / 1000
            Else
                mBarcode.XDimensionCM = UnitsToCM(System.Convert.ToSingle(Me.nbXdimension.Value.Value), mUnits)
            End If
        Else
            MessageBox.Show("Error: Bad input for either Bar Width or Height value: Size not changed")
        End If
        mBarcode.LeftMarginCM = UnitsToCM(System.Convert.ToSingle(Me.nbBarCodeLeftMargin.Value.Value), mUnits)
        mBarcode.TopMarginCM = UnitsToCM(System.Convert.ToSingle(Me.nbBarCodeTopMargin.Value.Value), mUnits)

    End Sub

    ''' <summary>
    ''' Writes both captions back, mapping Left to Near, Right to Far and Center to Center. The
    ''' colors come from the swatch labels' ForeColor, set by the color handlers, and the spaces are
    ''' converted back to centimetres from mUnits.
    ''' </summary>
    Public Sub apply_CaptionProperties()
        mBarcode.CaptionAbove = Me.txtUpperCaption.Text
        If Me.cboUpperAlignment.SelectedItem.ToString() = "Center" Then
            mBarcode.CaptionTopAlignment = System.Drawing.StringAlignment.Center
        ElseIf Me.cboUpperAlignment.SelectedItem.ToString() = "Left" Then
            mBarcode.CaptionTopAlignment = System.Drawing.StringAlignment.Near
        ElseIf Me.cboUpperAlignment.SelectedItem.ToString() = "Right" Then
            mBarcode.CaptionTopAlignment = System.Drawing.StringAlignment.Far
        End If
        mBarcode.CaptionTopColor = Me.lblUpperCaptionColor.ForeColor
        If TopFont IsNot Nothing Then
            mBarcode.CaptionFontAbove = TopFont
            Me.toolTip1.SetToolTip(Me.cmdUpperCaptionFont, "Currently top caption font is " & mBarcode.CaptionFontAbove.Name & ", " & mBarcode.CaptionFontAbove.Size)
        End If
        mBarcode.CaptionBelow = Me.txtBottomCaption.Text
        If Me.cboBottomAlignment.SelectedItem.ToString() = "Center" Then
            mBarcode.CaptionBottomAlignment = System.Drawing.StringAlignment.Center
        ElseIf Me.cboBottomAlignment.SelectedItem.ToString() = "Left" Then
            mBarcode.CaptionBottomAlignment = System.Drawing.StringAlignment.Near
        ElseIf Me.cboBottomAlignment.SelectedItem.ToString() = "Right" Then
            mBarcode.CaptionBottomAlignment = System.Drawing.StringAlignment.Far
        End If
        mBarcode.CaptionBottomColor = Me.lblBottomCaptionColor.ForeColor
        mBarcode.CaptionBottomSpace = UnitsToCM(System.Convert.ToSingle(nbBottomSpace.Text), mUnits)
        mBarcode.CaptionTopSpace = UnitsToCM(System.Convert.ToSingle(nbUpperSpace.Text), mUnits)
        If BottomFont IsNot Nothing Then
            mBarcode.CaptionFontBelow = BottomFont
            Me.toolTip1.SetToolTip(Me.cmdCaptionFontBottom, "Currently bottom caption font is " & mBarcode.CaptionFontBelow.Name & ", " & mBarcode.CaptionFontBelow.Size)
        End If

    End Sub

    ''' <summary>
    ''' The symbology is looked up from the encoding combo text. Any UPC-E system other than "0" is
    ''' stored as "1". The grouping and bearer bar combos must hold integer text; otherwise
    ''' Convert.ToInt32 throws and the rest of Apply is skipped.
    ''' </summary>
    Public Sub apply_EncodingProperites()
        mBarcode.SymbologyID = mBarcode.sybologyIDfromName(Me.cmboEncoding.Text)

        Select Case Me.cmboCode128Set.Text
            Case "Auto"
                mBarcode.Code128Set = Code128CharacterSets.Auto
            Case "A"
                mBarcode.Code128Set = Code128CharacterSets.A
            Case "B"
                mBarcode.Code128Set = Code128CharacterSets.B
            Case "C"
                mBarcode.Code128Set = Code128CharacterSets.C
        End Select

        If (Me.cmboUPCE.Text = "0") Then
            mBarcode.UPCESystem = "0"
        Else
            mBarcode.UPCESystem = "1"
        End If
        mBarcode.CharacterGrouping = System.Convert.ToInt32(Me.cmboBarCodeCharacterGrouping.Text)
        mBarcode.BearerBarVertical = System.Convert.ToInt32(Me.cmboBearerBarsVertical.Text)
        mBarcode.BearerBarHorizontal = System.Convert.ToInt32(Me.cmboBearerBarsHorizontal.Text)
        mBarcode.CheckCharacter = Me.ckUseCheckDigit.Checked
        mBarcode.ApplyTilde = Me.ckApplyCode128Tilde.Checked

    End Sub

    ''' <summary>
    ''' With text above or below, the font is rebuilt from the name and size combos using the first
    ''' style the family supports, in the order Regular, Italic, Bold, Underline, Strikeout. An
    ''' unknown family name or non-numeric size is caught and reported, and the location and margin
    ''' below are still applied. With None only ShowText is changed.
    ''' </summary>
    Public Sub apply_TextProperites()
        If (Me.rbTextAbove.Checked OrElse Me.rbTextBelow.Checked) Then
            mBarcode.ShowText = True
            mBarcode.CheckCharacterInText = Me.ckShowCheckDigit.Checked
            Try
                Dim sFontStyle As FontStyle = FontStyle.Regular
                Dim fontFamily As New System.Drawing.FontFamily(Me.cmboFontNames.Text)
                If fontFamily.IsStyleAvailable(FontStyle.Regular) Then
                    sFontStyle = FontStyle.Regular
                ElseIf fontFamily.IsStyleAvailable(FontStyle.Italic) Then
                    sFontStyle = FontStyle.Italic
                ElseIf fontFamily.IsStyleAvailable(FontStyle.Bold) Then
                    sFontStyle = FontStyle.Bold
                ElseIf fontFamily.IsStyleAvailable(FontStyle.Underline) Then
                    sFontStyle = FontStyle.Underline
                ElseIf fontFamily.IsStyleAvailable(FontStyle.Strikeout) Then
                    sFontStyle = FontStyle.Strikeout
                End If
                fontFamily.Dispose()
                mBarcode.Font = New System.Drawing.Font(Me.cmboFontNames.Text, System.Convert.ToSingle(Me.cmboFontSize.Text), sFontStyle)
            Catch
                MessageBox.Show("An invalid font was selected for the human readable text.  Please select another font.", "Invalid Selection")
            End Try

            If (Me.rbTextAbove.Checked) Then
                mBarcode.ShowTextLocation = HRTextPositions.Top
            Else
                mBarcode.ShowTextLocation = HRTextPositions.Bottom
            End If
            mBarcode.TextMarginCM = UnitsToCM(System.Convert.ToSingle(Me.nbTextMargins.Value.Value), mUnits)

        Else
            mBarcode.ShowText = False
        End If
    End Sub

    ''' <summary>
    ''' A pending transparent back color becomes white unless the transparent box is checked;
    ''' checking the box does not itself make the background transparent, it only keeps a
    ''' transparent pending color.
    ''' </summary>
    Public Sub apply_ColorProperites()
        If tmpBarBackColor.Name = Color.Transparent.Name AndAlso Me.ckTransparent.Checked = False Then
            mBarcode.BackColor = Color.White
        Else
            mBarcode.BackColor = Me.tmpBarBackColor
        End If
        mBarcode.ForeColor = Me.tmpBarColor
        mBarcode.TextFontColor = Me.tmpTextColor
    End Sub

    ''' <summary>
    ''' CMToUnits and UnitsToCM convert through points as the common unit, so any pair of supported
    ''' units can be converted with UnitConverter's two functions.
    ''' </summary>
    Private Function CMToUnits(ByVal cmValue As Single, ByVal units As supportedUnits) As Single
        Return UnitConverter.PointsToUnits(UnitConverter.UnitsToPoints(cmValue, supportedUnits.cm), units)
    End Function

    Private Function UnitsToCM(ByVal unitsValue As Single, ByVal units As supportedUnits) As Single
        Return UnitConverter.PointsToUnits(UnitConverter.UnitsToPoints(unitsValue, units), supportedUnits.cm)
    End Function

    ''' <summary>
    ''' The dialog result is not checked; on Cancel the dialog keeps the color it was seeded with,
    ''' so the swatch returns to the barcode's stored top color and drops an earlier pick that was
    ''' not yet applied.
    ''' </summary>
    Private Sub cmdSetUpperColor_Click(ByVal sender As Object, ByVal e As EventArgs)
        colorDialog1.Color = mBarcode.CaptionTopColor
        colorDialog1.ShowDialog()
        Me.lblUpperCaptionColor.ForeColor = colorDialog1.Color
        Me.lblUpperCaptionColor.BackColor = colorDialog1.Color
    End Sub

    ''' <summary>
    ''' Stores the dialog font in TopFont whether or not OK was pressed; the tooltip names the
    ''' barcode's current font, since the new one reaches the barcode only on Apply.
    ''' </summary>
    Private Sub cmdCaptionFont_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.fontDialog1.Font = mBarcode.CaptionFontAbove
        Me.fontDialog1.ShowDialog()
        TopFont = fontDialog1.Font
        Me.toolTip1.SetToolTip(Me.cmdUpperCaptionFont, "Sets the font of the top caption. Currently font is " & mBarcode.CaptionFontAbove.Name & ", " & mBarcode.CaptionFontAbove.Size)
    End Sub

    ''' <summary>
    ''' Like the top color handler: the result is not checked, so Cancel resets the swatch to the
    ''' barcode's stored bottom color.
    ''' </summary>
    Private Sub cmdSetLowerColor_Click(ByVal sender As Object, ByVal e As EventArgs)
        colorDialog1.Color = mBarcode.CaptionBottomColor
        colorDialog1.ShowDialog()
        Me.lblBottomCaptionColor.ForeColor = colorDialog1.Color
        Me.lblBottomCaptionColor.BackColor = colorDialog1.Color
    End Sub

    ''' <summary>
    ''' Stores the dialog font in BottomFont for apply_CaptionProperties whatever button closed the
    ''' dialog; the tooltip shows the barcode's font, not the pending one.
    ''' </summary>
    Private Sub cmdCaptionFontBottom_Click(ByVal sender As Object, ByVal e As EventArgs)

        Me.fontDialog1.Font = mBarcode.CaptionFontBelow
        Me.fontDialog1.ShowDialog()
        BottomFont = fontDialog1.Font
        Me.toolTip1.SetToolTip(Me.cmdCaptionFontBottom, "Sets the font of the bottom caption. Currently font is " & mBarcode.CaptionFontBelow.Name & ", " & mBarcode.CaptionFontBelow.Size)
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Skips tab changes made while the form is hidden, such as the reset to the first tab
        ' before ShowDialog, and SelectedIndex -1, where SelectedTab is Nothing.
        If Me.Visible Then ' handles the event when controls are shown by code
            If TabControl1.SelectedIndex = -1 Then Exit Sub
            Dim TabName As String = TabControl1.SelectedTab.Name
            If TabName = "tpRFIDDiag" Then
            End If
        End If

    End Sub

    Private Sub frmBarcodeProperties_Load(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Keeps the buttons right-aligned under the tab control with 5 pixels between them. With the
    ''' tab control at Left 8 and Width 400 and buttons 75 wide, Apply is at 333, Cancel at 253 and
    ''' OK at 173.
    ''' </summary>
    Private Sub frmBarcodeProperties_Resize(ByVal sender As Object, ByVal e As EventArgs)
        butApply.Left = TabControl1.Left + TabControl1.Width - butApply.Width
        butCancel.Left = butApply.Left - butCancel.Width - 5
        butOK.Left = butCancel.Left - butOK.Width - 5

    End Sub

    Private Sub tpRFIDDiag_Click(ByVal sender As Object, ByVal e As EventArgs)


    End Sub

    ''' <summary>
    ''' Clamps the ratio to 1.1 through 10 when focus leaves, so 0.5 becomes 1.1 and 12 becomes 10.
    ''' </summary>
    Private Sub nudNarrowtoWideRatio_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If nudNarrowtoWideRatio.Value < 1.1D Then
            nudNarrowtoWideRatio.Value = 1.1D
            Exit Sub
        End If
        If nudNarrowtoWideRatio.Value > 10D Then nudNarrowtoWideRatio.Value = 10.0D
    End Sub

    Private Sub tpText_Click(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Private Sub tpSize_Click(ByVal sender As Object, ByVal e As EventArgs)

    End Sub


#Region "Aligning Functions"

    ''' <summary>
    ''' Measures the drawn width of the text with MeasureCharacterRanges inside a 1000 by 1000 box
    ''' and returns the right edge plus one, truncated; a right edge of 37.6 gives 38. The
    ''' StringFormat and returned regions are disposed before returning.
    ''' </summary>
    Private Shared Function MeasureDisplayStringWidth(ByVal graphics As Graphics, ByVal text As String, ByVal font As Font) As Integer

        Dim format As New StringFormat
        Dim rect As New RectangleF(0, 0, 1000, 1000)

        Dim ranges As CharacterRange() = {New CharacterRange(0, text.Length)}
        Dim regions As Region() = New [Region](0) {}

        format.SetMeasurableCharacterRanges(ranges)

        regions = graphics.MeasureCharacterRanges(text, font, rect, format)
        rect = regions(0).GetBounds(graphics)
        format.Dispose()
        For Each r As Region In regions
            r.Dispose()
        Next

        Return CInt(Fix(rect.Right + 1.0F))
    End Function 'MeasureDisplayStringWidth


    ''' <summary>
    ''' Pixel gap between a label and its control; it is shared, so changing it affects every later
    ''' alignment in all instances.
    ''' </summary>
    Public Shared ConstantGapSizeBetweenControls As Integer = 4

    ''' <summary>
    ''' For a right-aligned fixed-size label the offset is the empty space before the text, so the
    ''' text starts at the control's left edge. In the centered and auto-size case the integer
    ''' division binds before the subtraction, so a width of 100 with text 40 wide gives 100 - 20 =
    ''' 80.
    ''' </summary>
    Private Shared Sub alignLabelLeftWithControl(ByVal ControlToSet As Label, ByVal SetterControl As Control)
        Dim ControlOffset As Integer = 0

        If Not ControlToSet.AutoSize And _
        (ControlToSet.TextAlign = ContentAlignment.BottomRight Or _
        ControlToSet.TextAlign = ContentAlignment.MiddleRight Or _
        ControlToSet.TextAlign = ContentAlignment.TopRight) Then

            With ControlToSet
                Dim graphicsHandle = .CreateGraphics()
                ControlOffset = .Width - MeasureDisplayStringWidth(graphicsHandle, .Text, .Font)
                graphicsHandle.Dispose()
            End With

        ElseIf ControlToSet.AutoSize Or _
        (Not ControlToSet.AutoSize And (ControlToSet.TextAlign = ContentAlignment.BottomCenter Or _
        ControlToSet.TextAlign = ContentAlignment.MiddleCenter Or _
        ControlToSet.TextAlign = ContentAlignment.TopCenter)) Then

            With ControlToSet
                Dim graphicsHandle = .CreateGraphics()
                ControlOffset = .Width - MeasureDisplayStringWidth(graphicsHandle, .Text, .Font) \ 2
                graphicsHandle.Dispose()
            End With

        End If


        ControlToSet.Left = SetterControl.Left - ControlOffset
    End Sub


    ''' <summary>
    ''' Mirrors alignLabelLeftWithControl, moving the control instead of the label by the same
    ''' measured offset.
    ''' </summary>
    Private Shared Sub alignControlLeftWithLabel(ByVal ControlToSet As Control, ByVal SetterControl As Label)
        Dim ControlOffset As Integer = 0

        If Not SetterControl.AutoSize And _
        (SetterControl.TextAlign = ContentAlignment.BottomRight Or _
        SetterControl.TextAlign = ContentAlignment.MiddleRight Or _
        SetterControl.TextAlign = ContentAlignment.TopRight) Then

            With SetterControl
                Dim graphicshandle = .CreateGraphics()
                ControlOffset = .Width - MeasureDisplayStringWidth(graphicshandle, .Text, .Font)
                graphicshandle.Dispose()
            End With

        ElseIf SetterControl.AutoSize Or _
        (Not SetterControl.AutoSize And (SetterControl.TextAlign = ContentAlignment.BottomCenter Or _
        SetterControl.TextAlign = ContentAlignment.MiddleCenter Or _
        SetterControl.TextAlign = ContentAlignment.TopCenter)) Then

            With SetterControl
                Dim graphicshandle = .CreateGraphics()
                ControlOffset = .Width - MeasureDisplayStringWidth(graphicshandle, .Text, .Font) \ 2
                graphicshandle.Dispose()
            End With

        End If

        ControlToSet.Left = SetterControl.Left + ControlOffset
    End Sub


    ''' <summary>
    ''' Places the control left of the label with the gap; for an auto-size or right-aligned label
    ''' the empty space before the text is subtracted from the gap so the distance is measured to
    ''' the text.
    ''' </summary>
    Private Shared Sub alignControlLeftOfLabel(ByVal ControlToSet As Control, ByVal SetterControl As Label)
        Dim ControlOffset As Integer = ConstantGapSizeBetweenControls

        If SetterControl.AutoSize Or _
        (Not SetterControl.AutoSize And (SetterControl.TextAlign = ContentAlignment.BottomRight Or _
        SetterControl.TextAlign = ContentAlignment.MiddleRight Or _
        SetterControl.TextAlign = ContentAlignment.TopRight)) Then

            With SetterControl
                Dim graphicsHandle = .CreateGraphics()
                ControlOffset -= .Width - MeasureDisplayStringWidth(graphicsHandle, .Text, .Font)
                graphicsHandle.Dispose()
            End With

        End If

        ControlToSet.Left = SetterControl.Left - ControlToSet.Width - ControlOffset
    End Sub


    ''' <summary>
    ''' Places the control right of the label; for a left-aligned or auto-size label the offset is
    ''' the gap plus the measured text width, otherwise the gap plus the full label width.
    ''' </summary>
    Private Shared Sub alignControlRightOfLabel(ByVal ControlToSet As Control, ByVal SetterControl As Label)
        Dim ControlOffset As Integer = ConstantGapSizeBetweenControls

        If SetterControl.AutoSize Or _
        (Not SetterControl.AutoSize And (SetterControl.TextAlign = ContentAlignment.BottomLeft Or _
        SetterControl.TextAlign = ContentAlignment.TopLeft Or _
        SetterControl.TextAlign = ContentAlignment.MiddleLeft)) Then

            With SetterControl
                Dim graphicshandle = .CreateGraphics()
                ControlOffset += MeasureDisplayStringWidth(graphicshandle, .Text, .Font)
                graphicshandle.Dispose()
            End With

        Else
            ControlOffset += SetterControl.Width
        End If

        ControlToSet.Left = SetterControl.Left + ControlOffset
    End Sub


    ''' <summary>
    ''' Places the label to the left of the control. For an auto-size label the offset is the gap
    ''' plus the text width plus half the leftover width: a Width of 60 with text 50 wide gives 4 +
    ''' 50 + 5 = 59. A fixed-size label ends exactly one gap before the control.
    ''' </summary>
    Private Shared Sub alignLabelLeftOfControl(ByVal ControlToSet As Label, ByVal SetterControl As Control)
        Dim ControlOffset As Integer = ConstantGapSizeBetweenControls

        If ControlToSet.AutoSize Then
            With ControlToSet
                Dim graphicshandle = .CreateGraphics()
                Dim width As Integer = MeasureDisplayStringWidth(graphicshandle, .Text, .Font)
                ControlOffset += width + (.Width - width) \ 2
                graphicshandle.Dispose()
            End With

        Else
            ControlOffset += ControlToSet.Width
        End If

        ControlToSet.Left = SetterControl.Left - ControlOffset
    End Sub


    ''' <summary>
    ''' Places the label one gap past the control's right edge, shifted left by half the label's
    ''' unused width: a control at 100 that is 80 wide, with a 40-wide label holding text 30 wide,
    ''' gives 100 + 80 + 4 - 5 = 179.
    ''' </summary>
    Private Shared Sub alignLabelRightOfControl(ByVal ControlToSet As Label, _
                                               ByVal SetterControl As Control)
        Dim ControlOffset As Integer = ConstantGapSizeBetweenControls

        With ControlToSet
            Dim graphicshandle = .CreateGraphics()
            ControlToSet.Left = SetterControl.Left + SetterControl.Width + ControlOffset _
            - (.Width - MeasureDisplayStringWidth(graphicshandle, .Text, .Font)) \ 2
            graphicshandle.Dispose()
        End With
    End Sub

#End Region

    ''' <summary>
    ''' Lets a click on the label toggle the check box beside it.
    ''' </summary>
    Private Sub lblShowCheckDigit_Click(ByVal sender As Object, ByVal e As EventArgs)
        ckShowCheckDigit.Checked = Not ckShowCheckDigit.Checked
    End Sub

    ''' <summary>
    ''' Setting Checked raises CheckedChanged but not Click, so these label handlers select the
    ''' radio button without running the font show or hide handlers.
    ''' </summary>
    Private Sub lblTextBelow_Click(ByVal sender As Object, ByVal e As EventArgs)
        rbTextBelow.Checked = True
    End Sub
    Private Sub lblTextAbove_Click(ByVal sender As Object, ByVal e As EventArgs)
        rbTextAbove.Checked = True
    End Sub
    Private Sub lblTextNone_Click(ByVal sender As Object, ByVal e As EventArgs)
        rbTextNone.Checked = True
    End Sub

    ''' <summary>
    ''' Toggling the check box from its label raises the box's CheckedChanged, just as a click on
    ''' the box would.
    ''' </summary>
    Private Sub lblApplyTilde_Click(ByVal sender As Object, ByVal e As EventArgs)
        ckApplyCode128Tilde.Checked = Not ckApplyCode128Tilde.Checked
    End Sub

    ''' <summary>
    ''' Through CheckedChanged this also shows or hides the show-check-digit option.
    ''' </summary>
    Private Sub lblUseCheckDigit_Click(ByVal sender As Object, ByVal e As EventArgs)
        ckUseCheckDigit.Checked = Not ckUseCheckDigit.Checked
    End Sub

    Private Sub lblNarrowtoWide_Click(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Private Sub cmboBearerBarsHorizontal_SelectedIndexChanged(sender As Object, e As EventArgs)

    End Sub
End Class
End Namespace
