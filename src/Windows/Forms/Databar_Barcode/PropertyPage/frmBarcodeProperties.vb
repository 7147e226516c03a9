' Edits one barcode object through a tabbed dialog. ReInitializePropertyPageValues lays out
' labels, then reads the barcode's properties into the controls, converting centimetre lengths and
' pixel positions into the display units it stores in mUnits. The Apply, OK and Cancel handlers
' write back, or just hide. Apply calls the apply_* methods in a fixed order with DoPaint off,
' then redraws the preview. Colours and caption fonts chosen in dialogs wait in fields until
' Apply. Closing is cancelled and turned into Hide, so one instance is reused by each
' showPropertyDialogBox call.
Namespace Windows.Forms.Databar_Barcode.PropertyPage
Public Class frmBarcodeProperties

    ''' <summary>
    ''' Set only by the two-argument constructor; when False, caption values are neither loaded by
    ''' ReInitializePropertyPageValues nor written by butApply_Click.
    ''' </summary>
    Private blnShowCaptions As Boolean
    ''' <summary>
    ''' Cleared at the start of each Apply and set by apply_PositionAndValueProperites when
    ''' numeric-only data fails to parse; while True the preview shows a message instead of the
    ''' barcode image.
    ''' </summary>
    Private blnInvalidDataToEncode As Boolean

    ''' <summary>
    ''' The barcode being edited; every apply_* method writes to it directly. The parameterless
    ''' constructor leaves it Nothing.
    ''' </summary>
    Private mBarcode As Databar
    ''' <summary>
    ''' Pending bar and background colours from the colour dialogs. ReInitializePropertyPageValues
    ''' seeds them from the barcode, and apply_ColorProperites copies them back.
    ''' </summary>
    Private tmpBarColor, tmpBarBackColor As System.Drawing.Color
    ''' <summary>
    ''' Pending text colour, seeded inside the barcode block of ReInitializePropertyPageValues and
    ''' written back by apply_ColorProperites.
    ''' </summary>
    Private tmpTextColor As System.Drawing.Color

    ''' <summary>
    ''' Leaves mBarcode Nothing and blnShowCaptions False but keeps both caption tab pages, since
    ''' only the other constructor removes them.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub
    ''' <summary>
    ''' Edits srcBarCode directly; without Captions the two caption pages are removed and their
    ''' values neither loaded nor applied.
    ''' </summary>
    Public Sub New(ByVal srcBarCode As Databar, ByVal Captions As Boolean)
        MyBase.New()
        InitializeComponent()
        ' Makes Enter run butOK's handler, so Enter applies and hides like the OK button.
        Me.AcceptButton = butOK
        mBarcode = srcBarCode
        blnShowCaptions = Captions
        If blnShowCaptions = False Then
            ' Removing the pages only takes them off the tab strip; the page objects remain and
            ' get_BottomCaptionTabPage and get_TopCaptionTabPage still return them.
            TabControl1.Controls.Remove(tpBottomCaption)
            TabControl1.Controls.Remove(tpTopCaption)
        End If
    End Sub
    ''' <summary>
    ''' Each get_ method returns a designer-created tab page object, whether or not that page is
    ''' still inside TabControl1.
    ''' </summary>
    Public Function get_PositionValueTabPage() As System.Windows.Forms.TabPage
        Return tpPositionAndValue
    End Function
    Public Function get_SizeTabPage() As System.Windows.Forms.TabPage
        Return tpSize
    End Function
    Public Function get_EncodingTabPage() As System.Windows.Forms.TabPage
        Return tpEncoding
    End Function
    Public Function get_TextTabPage() As System.Windows.Forms.TabPage
        Return tpText
    End Function
    Public Function get_ColorTabPage() As System.Windows.Forms.TabPage
        Return tpColor
    End Function
    Public Function get_PDF417TabPage() As System.Windows.Forms.TabPage
        Return tpPDF417
    End Function
    Public Function get_DATABARCompositeTabPage() As System.Windows.Forms.TabPage
        Return tpDATABARComposites
    End Function

    Public Function get_BottomCaptionTabPage() As System.Windows.Forms.TabPage
        Return tpBottomCaption
    End Function
    Public Function get_TopCaptionTabPage() As System.Windows.Forms.TabPage
        Return tpTopCaption
    End Function

    ''' <summary>
    ''' The body is empty, so both the angle selection handler and the end of butApply_Click get no
    ''' extra effect from this call.
    ''' </summary>
    Private Sub updateComponentPreviewAngle()
    End Sub
    Private Sub cmbAngle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        updateComponentPreviewAngle()
    End Sub
    'this routine determines which Encoding symbology has been selected and adjusts the user interface to hide or show low level options such as the ability to set the Code128 character set A/B/C.
    Private Sub cmboEncoding_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' The three stack-segment controls are hidden first and turned back on only in the
            ' "DataBar Expanded" case, so every other choice ends with them hidden.
            nudUseExpandedStackSegments.Visible = False
            lblUseExpandedStackSegments.Visible = False
            lblUseExpandedStackSegments2.Visible = False
            ' The exact combo text is compared, so these names must match the items added by the
            ' fill methods. For example, "DataBar Limited" falls to Case Else and hides the check
            ' digit but shows tilde, while "Ean13" shows the check digit and hides tilde.
            Select Case Me.cmboEncoding.Text
                Case "Code128"
                    lblCode128Set.Visible = True
                    cmboCode128Set.Visible = True
                    ckApplyCode128Tilde.Visible = True
                    lblApplyTilde.Visible = True
                    ckUseCheckDigit.Visible = False
                    lblUseCheckDigit.Visible = False
                    lblUPCE.Visible = False
                    cmboUPCE.Visible = False
                Case "Code39"
                    lblCode128Set.Visible = False
                    cmboCode128Set.Visible = False
                    ckApplyCode128Tilde.Visible = False
                    lblApplyTilde.Visible = False
                    lblUPCE.Visible = False
                    cmboUPCE.Visible = False
                    ckUseCheckDigit.Visible = True
                    lblUseCheckDigit.Visible = True
                Case "UPCe"
                    lblCode128Set.Visible = False
                    cmboCode128Set.Visible = False
                    ckApplyCode128Tilde.Visible = False
                    lblApplyTilde.Visible = False
                    lblUPCE.Visible = True
                    cmboUPCE.Visible = True
                    ckUseCheckDigit.Visible = True
                    lblUseCheckDigit.Visible = True
                Case "DataBar Expanded"
                    ckUseCheckDigit.Visible = False
                    lblUseCheckDigit.Visible = False
                    nudUseExpandedStackSegments.Visible = True
                    lblUseExpandedStackSegments.Visible = True
                    lblUseExpandedStackSegments2.Visible = True
                    lblCode128Set.Visible = False
                    cmboCode128Set.Visible = False
                    ckApplyCode128Tilde.Visible = True
                    lblApplyTilde.Visible = True
                    lblUPCE.Visible = False
                    cmboUPCE.Visible = False
                Case Else
                    ' Both capitalisations are accepted, so item text and enum-style names both
                    ' count as DataBar variants.
                    If Me.cmboEncoding.Text.StartsWith("Databar") OrElse Me.cmboEncoding.Text.StartsWith("DataBar") Then
                        ckUseCheckDigit.Visible = False
                        lblUseCheckDigit.Visible = False

                        ckApplyCode128Tilde.Visible = True
                        lblApplyTilde.Visible = True
                    Else
                        ckUseCheckDigit.Visible = True
                        lblUseCheckDigit.Visible = True

                        ckApplyCode128Tilde.Visible = False
                        lblApplyTilde.Visible = False
                    End If
                    cmboCode128Set.Visible = False
                    lblCode128Set.Visible = False
                    lblUPCE.Visible = False
                    cmboUPCE.Visible = False
            End Select
        Catch ex As Exception
            Debugger.errorOut("Error Selecting Encoding ", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Clears first, so calling it again replaces the list rather than appending duplicate names.
    ''' </summary>
    Private Sub fillEncodingListLinear()
        Try
            cmboEncoding.Items.Clear()
            cmboEncoding.Items.Add("Codabar")
            cmboEncoding.Items.Add("Code11")
            cmboEncoding.Items.Add("Code128")
            cmboEncoding.Items.Add("Code39")
            cmboEncoding.Items.Add("Code39Ext")
            cmboEncoding.Items.Add("Code93")
            cmboEncoding.Items.Add("Code93Ext")
            cmboEncoding.Items.Add("Ean13")
            cmboEncoding.Items.Add("Ean8")
            cmboEncoding.Items.Add("Ind25")
            cmboEncoding.Items.Add("Interleaved25")
            cmboEncoding.Items.Add("Mat25")
            cmboEncoding.Items.Add("MSI")
            cmboEncoding.Items.Add("Planet")
            cmboEncoding.Items.Add("Postnet")
            cmboEncoding.Items.Add("Telepen")
            cmboEncoding.Items.Add("UPCa")
            cmboEncoding.Items.Add("UPCe")
        Catch ex As Exception
            Debugger.errorOut("Error Filling Encoding List", ex)
        End Try
    End Sub
    ''' <summary>
    ''' These item texts must equal the strings tested in apply_EncodingProperites and the names
    ''' that ReInitializePropertyPageValues builds from SymbologyID; for example,
    ''' DatabarStackedOmnidirectional must appear as "DataBar Stacked Omnidirectional".
    ''' </summary>
    Private Sub fillEncodingListDATABAR()
        Try
            cmboEncoding.Items.Clear()
            cmboEncoding.Items.Add(("Code128"))
            cmboEncoding.Items.Add(("Ean13"))
            cmboEncoding.Items.Add(("Ean8"))
            cmboEncoding.Items.Add(("MicroPDF417"))
            cmboEncoding.Items.Add(("PDF417"))
            cmboEncoding.Items.Add(("DataBar"))
            cmboEncoding.Items.Add(("DataBar Expanded"))
            cmboEncoding.Items.Add(("DataBar Limited"))
            cmboEncoding.Items.Add(("DataBar Stacked"))
            cmboEncoding.Items.Add(("DataBar Stacked Omnidirectional"))
            cmboEncoding.Items.Add(("DataBar Truncated"))

            cmboEncoding.Items.Add(("UPCa"))
            cmboEncoding.Items.Add(("UPCe"))

        Catch ex As Exception
            Debugger.errorOut("Error Filling Encoding List", ex)
        End Try
    End Sub
    ''' <summary>
    ''' The show-check-digit controls follow the use-check-digit box, so they appear only while a
    ''' check digit is enabled.
    ''' </summary>
    Private Sub ckUseCheckDigit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Me.ckUseCheckDigit.Checked = True Then
                Me.ckShowCheckDigit.Visible = True
                lblShowCheckDigit.Visible = True
            Else
                Me.ckShowCheckDigit.Visible = False
                lblShowCheckDigit.Visible = False
            End If
        Catch ex As Exception
            Debugger.errorOut("Error changing check status for CheckDigit", ex)
        End Try
    End Sub


    ''' <summary>
    ''' Shows the font name, size and text margin controls together, but leaves ckShowCheckDigit as
    ''' it is.
    ''' </summary>
    Private Sub showFontSizeSelection(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            lblFontSize.Visible = True
            cmboFontSize.Visible = True
            cmboFontNames.Visible = True
            lblFontName.Visible = True
            nbTextMargins.Visible = True
            lblTextMargins.Visible = True
            lblTextMarginUnits.Visible = True
        Catch ex As Exception
            Debugger.errorOut("Error during showFontSizeSelection", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Hides the same group as showFontSizeSelection and also ckShowCheckDigit, which
    ''' showFontSizeSelection does not restore.
    ''' </summary>
    Private Sub hideFontSizeSelection(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            lblFontSize.Visible = False
            cmboFontSize.Visible = False
            cmboFontNames.Visible = False
            lblFontName.Visible = False
            nbTextMargins.Visible = False
            lblTextMargins.Visible = False
            lblTextMarginUnits.Visible = False
            ckShowCheckDigit.Visible = False
        Catch ex As Exception
            Debugger.errorOut("Error during hideFontSizeSelection", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the font list from installed families using GetName(0) and preselects
    ''' selectFontName. If nothing matches, index 0 (the first family) is selected; if several
    ''' match, the last one wins.
    ''' </summary>
    Private Sub FillComboBoxFontName(ByVal selectFontName As String)


        Try
            cmboFontNames.Items.Clear()
            Dim tmpCollection As New System.Drawing.Text.InstalledFontCollection
            Dim count As Integer = 0
            Dim selectedIndex As Integer = 0
            While count < tmpCollection.Families.Length
                If tmpCollection.Families(count).GetName(0) = selectFontName Then
                    ' Items.Count before the Add equals the index the matching family is about to
                    ' receive.
                    selectedIndex = cmboFontNames.Items.Count
                End If
                cmboFontNames.Items.Add(tmpCollection.Families(count).GetName(0))
                count = count + 1
            End While
            ' With no installed families this index is out of range on an empty list, and the
            ' Catch below takes the exception.
            cmboFontNames.SelectedIndex = selectedIndex
        Catch ex As Exception
            Debugger.errorOut("Error during hideFontSizeSelection", ex)
        End Try

    End Sub
    ''' <summary>
    ''' Opens the colour dialog seeded with the pending background colour. The choice is kept only
    ''' on OK, so Cancel leaves the pending value as it was.
    ''' </summary>
    Private Sub butBackgroundColor_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            colorDialog1.Color = tmpBarBackColor
            If Me.colorDialog1.ShowDialog(Me.ParentForm) = DialogResult.OK Then
                tmpBarBackColor = colorDialog1.Color
            End If
        Catch ex As Exception
            Debugger.errorOut("Error during butBackgroundColor_Click", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern for the bar colour: seed with the pending value, keep only on OK.
    ''' </summary>
    Private Sub butBarCodeColor_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            colorDialog1.Color = tmpBarColor
            If colorDialog1.ShowDialog(Me.ParentForm) = DialogResult.OK Then
                tmpBarColor = colorDialog1.Color
            End If
        Catch ex As Exception
            Debugger.errorOut("Error during butBarCodeColor_Click", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern for the human-readable text colour, stored in tmpTextColor until
    ''' apply_ColorProperites.
    ''' </summary>
    Private Sub butTextColor_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            colorDialog1.Color = tmpTextColor
            If colorDialog1.ShowDialog(Me.ParentForm) = DialogResult.OK Then
                tmpTextColor = colorDialog1.Color
            End If
        Catch ex As Exception
            Debugger.errorOut("Error during butBarCodeColor_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Turns the barcode's RotationAngle enum into the combo text that
    ''' apply_PositionAndValueProperites maps back to the enum.
    ''' </summary>
    Private Function GetRotationAngleValue() As String
        Dim retValue As String = ""
        ' Any value other than the four angles gives "". That matches no Case in
        ' apply_PositionAndValueProperites, so the angle is left unchanged.
        If mBarcode.RotationAngle = Databar.RotationAngles.Zero_Degrees Then
            retValue = "0"
        ElseIf mBarcode.RotationAngle = Databar.RotationAngles.Ninety_Degrees Then
            retValue = "90"
        ElseIf mBarcode.RotationAngle = Databar.RotationAngles.One_Hundred_Eighty_Degrees Then
            retValue = "180"
        ElseIf mBarcode.RotationAngle = Databar.RotationAngles.Two_Hundred_Seventy_Degrees Then
            retValue = "270"
        End If
        Return retValue
    End Function

    ''' <summary>
    ''' Written with the angle combo text at the end of ReInitializePropertyPageValues.
    ''' </summary>
    Private lastAngle As String = ""

    ''' <summary>
    ''' Loads every control from mBarcode in the given units and records those units in mUnits for
    ''' the apply_* methods. Label alignment runs first so it uses the label widths and texts
    ''' present at that moment. Any exception ends the load at that point and is passed to
    ''' Debugger.errorOut.
    ''' </summary>
    Sub ReInitializePropertyPageValues(ByVal units As supportedUnits)
        Dim tmpSymbology As String
        Dim symbology As String
        Dim count As Integer
        Dim indexCount As Integer
        Try
            'setup auto-alignment of components for different languages (or easy customization)
            alignLabelLeftOfControl(lblBarCodeHeight, nbBarCodeHeight)
            alignLabelLeftOfControl(lblBarWidth, nbXdimension)
            alignLabelLeftOfControl(lblBarCodeTopMargin, nbBarCodeTopMargin)
            alignLabelLeftOfControl(lblBarCodeLeftMargin, nbBarCodeLeftMargin)

            alignLabelRightOfControl(lblBarCodeHeightUnits, nbBarCodeHeight)
            alignLabelRightOfControl(lblBarWidthUnits, nbXdimension)
            alignLabelRightOfControl(lblBarCodeTopMarginUnits, nbBarCodeTopMargin)
            alignLabelRightOfControl(lblBarCodeLeftMarginUnits, nbBarCodeLeftMargin)

            alignLabelLeftOfControl(lblUseExpandedStackSegments2, nudUseExpandedStackSegments)
            ' The first stack-segment label takes the same left edge as the second one, which was
            ' just aligned against the numeric box.
            lblUseExpandedStackSegments.Left = lblUseExpandedStackSegments2.Left


            alignLabelLeftOfControl(lblPDFColumns, nbPDFColumns)
            alignLabelLeftOfControl(lblPDFRows, nbPDFRows)
            alignLabelLeftOfControl(lblPDFEC, nbECLevel)
            alignLabelLeftOfControl(lblXtoYRatio, nbXtoYRatio)
            alignLabelLeftOfControl(lblPDFMode, cboPDFMode)
            alignLabelLeftOfControl(lblTruncated, chkTruncated)
            alignLabelLeftOfControl(lblAppyTildePDF, chkApplyTildePDF)

            alignLabelLeftOfControl(lblBarCodeHeight, nbBarCodeHeight)
            alignLabelLeftOfControl(lblBarWidth, nbXdimension)
            alignLabelLeftOfControl(lblBarCodeTopMargin, nbBarCodeTopMargin)
            alignLabelLeftOfControl(lblBarCodeLeftMargin, nbBarCodeLeftMargin)

            alignLabelLeftOfControl(lblFontSize, cmboFontSize)
            alignLabelLeftOfControl(lblFontName, cmboFontNames)
            alignLabelLeftOfControl(lblTextMargins, nbTextMargins)
            alignLabelLeftOfControl(lblShowCheckDigit, ckShowCheckDigit)

            alignLabelLeftOfControl(lblBarCodeEndoding, cmboEncoding)
            alignLabelLeftOfControl(lblCode128Set, cmboCode128Set)
            alignLabelLeftOfControl(lblUPCE, cmboUPCE)
            alignLabelLeftOfControl(lblApplyTilde, ckApplyCode128Tilde)
            alignLabelLeftOfControl(lblUseCheckDigit, ckUseCheckDigit)

            alignLabelRightOfControl(lblBarCodeHeightUnits, nbBarCodeHeight)
            alignLabelRightOfControl(lblBarWidthUnits, nbXdimension)
            alignLabelRightOfControl(lblBarCodeTopMarginUnits, nbBarCodeTopMargin)
            alignLabelRightOfControl(lblBarCodeLeftMarginUnits, nbBarCodeLeftMargin)
            alignLabelRightOfControl(lblTextVisible, rbTextVisible)
            alignLabelRightOfControl(lblTextNone, rbTextNone)
            alignLabelRightOfControl(lblTextMarginUnits, nbTextMargins)

            ' The apply_* methods convert entries back using mUnits, so it must equal the units
            ' used for display here.
            mUnits = units
            ' Barcode values are read into the controls only when a barcode is attached.
            If Not mBarcode Is Nothing Then
                ' Left is in pixels at 96 per inch, converted to points keeping the fraction. 192 px
                ' becomes 144 pt (2 inches); 101 px gives 75.75 pt.
                Me.nbLeft.Text = UnitConverter.PointsToUnits(mBarcode.Left * 72 / 96, units).ToString
                ' Same pixel-to-point conversion as Left: 96 px becomes 72 pt before
                ' PointsToUnits.
                Me.nbTop.Text = UnitConverter.PointsToUnits(mBarcode.Top * 72 / 96, units).ToString
                Me.lblLeftUnits.Text = UnitConverter.UnitsName(units)
                Me.lblTopUnits.Text = UnitConverter.UnitsName(units)
                'the following adds the angle to the rotation angle property setter for the comboBox
                Me.cmbAngle.Text = GetRotationAngleValue()

                Me.txDataToEncode.Text = mBarcode.DataToEncode


                If units = supportedUnits.inch Then
                    ' In inches the X dimension is shown in mils by multiplying by 1000. If
                    ' CMToUnits gives 0.01 inch, the box shows 10 and the unit label reads "mils";
                    ' apply_SizeProperites divides by 1000 to reverse this.
                    Me.nbXdimension.Text = (CMToUnits(mBarcode.XDimensionCM, units) * 1000).ToString
                Else
                    Me.nbXdimension.Text = CMToUnits(mBarcode.XDimensionCM, units).ToString
                End If
                Me.nbBarCodeLeftMargin.Text = CMToUnits(mBarcode.LeftMarginCM, units).ToString
                Me.nbBarCodeTopMargin.Text = CMToUnits(mBarcode.TopMarginCM, units).ToString
                If units = supportedUnits.inch Then
                    Me.lblBarWidthUnits.Text = "mils"
                Else
                    Me.lblBarWidthUnits.Text = UnitConverter.UnitsName(units)
                End If
                Me.lblBarCodeHeightUnits.Text = UnitConverter.UnitsName(units)
                Me.lblBarCodeLeftMarginUnits.Text = UnitConverter.UnitsName(units)
                Me.lblBarCodeTopMarginUnits.Text = UnitConverter.UnitsName(units)

                'if we specifically set the UPCE Encoding then set the 0/1 based on the previous used 
                'symbology and the value stored in UPCESystem 
                Select Case mBarcode.UPCESystem
                    ' Only "0" and "1" are mapped; any other UPCESystem value leaves cmboUPCE's
                    ' text unchanged.
                    Case "0"
                        cmboUPCE.Text = "0"
                    Case "1"
                        cmboUPCE.Text = "1"
                End Select
                Me.nbTextMargins.Text = CMToUnits(mBarcode.TextMarginCM, units).ToString
                ' rbTextNone is set from ShowText in both directions, but rbTextVisible is only
                ' ever checked here, never unchecked.
                Me.rbTextNone.Checked = Not mBarcode.ShowText
                If mBarcode.ShowText Then
                    rbTextVisible.Checked = True
                End If
                Me.tmpTextColor = mBarcode.TextFontColor
                Me.nbBarCodeHeight.Text = CMToUnits(mBarcode.BarHeightCM, units).ToString()
                ' The same ApplyTilde value also drives chkApplyTildePDF further down, so both
                ' tilde boxes start in agreement.
                Me.ckApplyCode128Tilde.Checked = mBarcode.ApplyTilde
                Me.ckApplyCode128Tilde.Visible = True
                Me.lblApplyTilde.Visible = True

                Me.lblTextMarginUnits.Text = UnitConverter.UnitsName(units)

                'Fill Composite Data
                Me.txtCompositeData.Text = mBarcode.CompositeData
                Me.chkIncludeAI.Checked = mBarcode.IncludeAIinHRText
                Me.chkIncludeLinkageFlag.Checked = mBarcode.IncludeLinkageFlaginHRText

                ' Produces exactly the texts "Auto", "A", "B" and "C" that
                ' apply_EncodingProperites maps back to the enum.
                Select Case mBarcode.Code128Set
                    Case Databar.Code128CharacterSets.Auto
                        cmboCode128Set.Text = "Auto"
                    Case Databar.Code128CharacterSets.A
                        cmboCode128Set.Text = "A"
                    Case Databar.Code128CharacterSets.B
                        cmboCode128Set.Text = "B"
                    Case Databar.Code128CharacterSets.C
                        cmboCode128Set.Text = "C"

                End Select

                Me.ckUseCheckDigit.Visible = False
                Me.lblUseCheckDigit.Visible = False

                ' The list must exist before FindString below, which searches these items.
                fillEncodingListDATABAR()

                'take the string version of the symbolbody, 
                'set it to a human readable string recognized by the CMBOEncoding ComboBox
                symbology = mBarcode.SymbologyID.ToString()
                tmpSymbology = ""
                ' Rebuilds a display name from the enum name by putting a space before each
                ' capital after the 7-character prefix. "DatabarStackedOmnidirectional" becomes
                ' "DataBar Stacked Omnidirectional", and plain "Databar" skips the loop and
                ' becomes "DataBar".
                If symbology.StartsWith("Databar") OrElse symbology.StartsWith("DataBar") Then
                    tmpSymbology = "DataBar"
                    count = 7
                    While count < symbology.Length
                        If Char.IsUpper(symbology, count) Then
                            tmpSymbology = tmpSymbology & " "
                        End If
                        tmpSymbology = tmpSymbology & symbology.Substring(count, 1)
                        count = count + 1
                    End While
                Else
                    tmpSymbology = symbology
                End If
                ' FindString returns the first item whose text starts with the given string,
                ' ignoring case. "DataBar" therefore matches the plain "DataBar" item, which is
                ' listed before its longer variants. A name not in the list gives -1, which clears
                ' the selection.
                Me.cmboEncoding.SelectedIndex = Me.cmboEncoding.FindString(tmpSymbology)

                'PDF417 Properties
                Me.nbPDFColumns.Text = mBarcode.PDFColumns.ToString()
                Me.nbPDFRows.Text = mBarcode.PDFRows.ToString()
                ' Turns the enum names Zero through Eight into the digits that
                ' apply_PDF_Properties parses back; any other name leaves nbECLevel unchanged.
                Select Case mBarcode.PDFErrorCorrectionLevel.ToString()
                    Case "Zero"
                        nbECLevel.Text = "0"
                    Case "One"
                        nbECLevel.Text = "1"
                    Case "Two"
                        nbECLevel.Text = "2"
                    Case "Three"
                        nbECLevel.Text = "3"
                    Case "Four"
                        nbECLevel.Text = "4"
                    Case "Five"
                        nbECLevel.Text = "5"
                    Case "Six"
                        nbECLevel.Text = "6"
                    Case "Seven"
                        nbECLevel.Text = "7"
                    Case "Eight"
                        nbECLevel.Text = "8"
                End Select
                Me.nbXtoYRatio.Text = mBarcode.XtoYRatio.ToString()

                Dim mode As String
                mode = mBarcode.PDFMode.ToString()
                ' Selects the first mode item starting with the enum name; if none starts with it,
                ' -1 leaves no item selected.
                indexCount = cboPDFMode.FindString(mode)
                cboPDFMode.SelectedIndex = indexCount
                chkTruncated.Checked = mBarcode.TruncatePDF417
                chkApplyTildePDF.Checked = mBarcode.ApplyTilde
            End If

            Me.nudUseExpandedStackSegments.Value = mBarcode.ExpandedStackedSegments

            ' Caption controls are loaded only when their tab pages were kept by the constructor.
            If Me.blnShowCaptions Then
                LoadCaptionValues(units)
            End If
            ' The font list is rebuilt on every load so the barcode's current family is
            ' preselected.
            FillComboBoxFontName(mBarcode.Font.Name)
            ' The size is shown unrounded, so a size of 10.5 shows as 10.5.
            cmboFontSize.Text = mBarcode.Font.Size.ToString
            ckShowCheckDigit.Visible = False
            lblShowCheckDigit.Visible = False

            ' Transparency is tested by colour name. A colour built from ARGB values with zero
            ' alpha has a hex name rather than "Transparent", so it does not tick the box.
            If mBarcode.BackColor.Name = Color.Transparent.Name Then
                ckTransparent.Checked = True
            Else
                ckTransparent.Checked = False

            End If
            ' Seeding the pending colours on each load drops any colour picked in a dialog session
            ' that was then cancelled.
            tmpBarBackColor = mBarcode.BackColor
            tmpBarColor = mBarcode.ForeColor

            ' The preview is redrawn only when the picture box exists.
            If Not PictureBox1 Is Nothing Then
                UpdatePictureBox()
            End If
            lastAngle = Me.cmbAngle.Text
        Catch ex As Exception
            Debugger.errorOut("Error ReInitializePropertyPageValues", ex)
        End Try

    End Sub
    ''' <summary>
    ''' Stretches the barcode image over the whole picture box without keeping its aspect ratio.
    ''' Drawing errors and the invalid-data flag both give a text message in place of the image.
    ''' </summary>
    Private Sub UpdatePictureBoxDataMatrix()
        Dim FinalImage As New System.Drawing.Bitmap(PictureBox1.Width, PictureBox1.Height)
        Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(FinalImage)

        If blnInvalidDataToEncode = False Then
            Try
                g.DrawImage(mBarcode.IndependentEMF, 0, 0, PictureBox1.Width, PictureBox1.Height)
            Catch
                Using invalidFont As New Font("Arial", 8)
                    g.DrawString("Invalid Data for Symbology", invalidFont, Brushes.Black, New RectangleF(0, 0, PictureBox1.Width, PictureBox1.Height))
                End Using
            End Try

            g.Dispose()
            ' The previous preview bitmap is disposed before it is replaced, so each redraw
            ' releases the old image.
            If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
            PictureBox1.Image = FinalImage
        Else
            Using invalidFont As New Font("Arial", 8)
                g.DrawString("Invalid Data for Symbology", invalidFont, Brushes.Black, New RectangleF(0, 0, PictureBox1.Width, PictureBox1.Height))
            End Using
            g.Dispose()
            If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
            PictureBox1.Image = FinalImage
        End If
    End Sub
    ''' <summary>
    ''' Scales the barcode image into the picture box and centres it, or shows a message when data
    ''' was rejected. It returns without changing the preview when the image is missing, cannot be
    ''' read, or has a zero dimension.
    ''' </summary>
    Private Sub UpdatePictureBox()
        Try
            'draw image in PictureBox1
            Try
                ' Reading IndependentEMF is wrapped because any exception from the getter should
                ' just end the redraw.
                If mBarcode.IndependentEMF Is Nothing Then Exit Sub
            Catch : Exit Sub
            End Try
            If mBarcode.IndependentEMF.Height = 0 OrElse mBarcode.IndependentEMF.Width = 0 Then Exit Sub

            Dim fitHeight As Single
            Dim fitWidth As Single
            ' Example: a 200x100 box, a 400x100 image and a barcode Width of 300 give fitWidth
            ' 200, which is not above 300, so fitHeight = 100*200/400 = 50.
            If mBarcode.IndependentEMF.Width > mBarcode.IndependentEMF.Height Then
                fitWidth = PictureBox1.Width
                If fitWidth > mBarcode.Width Then
                    fitHeight = (PictureBox1.Height * mBarcode.IndependentEMF.Width) / fitWidth
                Else
                    fitHeight = PictureBox1.Height * fitWidth / mBarcode.IndependentEMF.Width
                End If
            Else
                fitHeight = PictureBox1.Height
                If fitHeight > mBarcode.Height Then
                    fitWidth = (PictureBox1.Width * mBarcode.IndependentEMF.Height) / fitHeight
                Else
                    fitWidth = PictureBox1.Width * fitHeight / mBarcode.IndependentEMF.Height
                End If

            End If

            Dim FinalImage As New System.Drawing.Bitmap(PictureBox1.Width, PictureBox1.Height)
            Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(FinalImage)

            If blnInvalidDataToEncode = False Then
                Try
                    ' Centres the scaled image by offsetting half the leftover space; with the
                    ' 200x100 box and a 200x50 image it is drawn at (0, 25).
                    g.DrawImage(mBarcode.IndependentEMF, (PictureBox1.Width - fitWidth) / 2, (PictureBox1.Height - fitHeight) / 2, fitWidth, fitHeight)
                Catch
                    Using invalidFont As New Font("Arial", 8)
                        g.DrawString("Invalid Data for Symbology", invalidFont, Brushes.Black, New RectangleF(0, 0, PictureBox1.Width, PictureBox1.Height))
                    End Using
                End Try

                g.Dispose()
                ' The old preview is disposed before the new bitmap takes its place, so the
                ' picture box owns only the newest image.
                If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
                PictureBox1.Image = FinalImage
            Else
                Using invalidFont As New Font("Arial", 8)
                    g.DrawString("Invalid Data for Symbology", invalidFont, Brushes.Black, New RectangleF(0, 0, PictureBox1.Width, PictureBox1.Height))
                End Using
                g.Dispose()
                If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
                PictureBox1.Image = FinalImage
            End If
        Catch ex As Exception
            Debugger.errorOut("Error UpdatePictureBox", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills both caption tabs from the barcode: texts, spaces, alignments, colour swatches and
    ''' font tooltips.
    ''' </summary>
    Private Sub LoadCaptionValues(ByVal units As supportedUnits)
        Me.txtBottomCaption.Text = mBarcode.CaptionBelow
        Dim alignment As String
        alignment = mBarcode.CaptionBottomAlignment.ToString
        Me.lblBottomCaptionSpaceUnit.Text = UnitConverter.UnitsName(units)
        Me.lblTopCaptionSpaceUnit.Text = UnitConverter.UnitsName(units)
        If units = supportedUnits.inch Then
            Me.txtUpperSpace.Text = CMToUnits(mBarcode.CaptionTopSpace, units).ToString
            Me.txtBottomSpace.Text = CMToUnits(mBarcode.CaptionBottomSpace, units).ToString()
        Else
            Me.txtUpperSpace.Text = mBarcode.CaptionTopSpace.ToString
            Me.txtBottomSpace.Text = mBarcode.CaptionBottomSpace.ToString()
        End If

        'for translation - currently we assume English version does text name match the property name
        If alignment = "Near" Then
            alignment = "Left"
        ElseIf alignment = "Far" Then
            alignment = "Right"
        End If

        Dim indexCount As Integer = Me.cboBottomAlignment.FindString(alignment)
        Me.cboBottomAlignment.SelectedIndex = indexCount

        ' Setting both fore and back colour turns the label into a solid swatch;
        ' apply_CaptionProperties reads only ForeColor.
        Me.lblBottomCaptionColor.ForeColor = mBarcode.CaptionBottomColor
        Me.lblBottomCaptionColor.BackColor = mBarcode.CaptionBottomColor

        ' Whatever the units branch above wrote, the bottom space ends as the CMToUnits value,
        ' matching the UnitsToCM conversion in apply_CaptionProperties.
        Me.txtBottomSpace.Text = CMToUnits(mBarcode.CaptionBottomSpace, units).ToString()

        Me.toolTip1.SetToolTip(Me.cmdCaptionFontBottom, "Currently bottom caption font is " & mBarcode.CaptionFontBelow.Name & ", " & (mBarcode.CaptionFontBelow.Size))

        Me.txtUpperCaption.Text = mBarcode.CaptionAbove

        alignment = mBarcode.CaptionTopAlignment.ToString
        If alignment = "Near" Then
            alignment = "Left"
        ElseIf alignment = "Far" Then
            alignment = "Right"
        End If
        indexCount = Me.cboUpperAlignment.FindString(alignment)

        Me.cboUpperAlignment.SelectedIndex = indexCount
        Me.lblUpperCaptionColor.ForeColor = mBarcode.CaptionTopColor
        Me.lblUpperCaptionColor.BackColor = mBarcode.CaptionTopColor

        ' Same final conversion for the upper space, replacing the value written by the units
        ' branch.
        Me.txtUpperSpace.Text = CMToUnits(mBarcode.CaptionTopSpace, units).ToString
        Me.toolTip1.SetToolTip(Me.cmdUpperCaptionFont, "Currently upper caption font is " & mBarcode.CaptionFontAbove.Name & ", " & (mBarcode.CaptionFontAbove.Size))

    End Sub
    'Convenience methods

    ' don't close this form!!!!
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' The base handler runs first, then the close is cancelled and the form hidden. The
        ' instance and its barcode reference stay alive for the next showPropertyDialogBox, and
        ' nothing is applied.
        MyBase.OnClosing(e)
        e.Cancel = True
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Uses centimetres as the default display unit.
    ''' </summary>
    Public Sub showPropertyDialogBox()
        showPropertyDialogBox(supportedUnits.cm)
    End Sub

    ''' <summary>
    ''' Reloads all controls on every show, so edits left unapplied from an earlier session are
    ''' discarded. It then opens the first tab and blocks in ShowDialog until the form is hidden.
    ''' </summary>
    Public Sub showPropertyDialogBox(ByVal units As supportedUnits)
        ReInitializePropertyPageValues(units)
        TabControl1.SelectedIndex = 0
        Me.ShowDialog()
    End Sub

    ''' <summary>
    ''' Writes every tab back to the barcode with painting suspended. Order matters:
    ''' apply_EncodingProperites sets SymbologyID before apply_PositionAndValueProperites checks it
    ''' for numeric-only data. An exception skips the remaining steps, but painting is re-enabled
    ''' and the preview redrawn either way.
    ''' </summary>
    Private Sub butApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mBarcode.DoPaint = False
        Try
            blnInvalidDataToEncode = False
            apply_SizeProperites()
            apply_EncodingProperites()
            apply_TextProperites()
            apply_ColorProperites()
            apply_PositionAndValueProperites()
            If blnShowCaptions Then
                apply_CaptionProperties()
            End If
            apply_PDF_Properties()
            apply_DATABAR_Properties()

            updateComponentPreviewAngle()
        Catch ex As Exception
            Debugger.errorOut("Error butApply_Click", ex)
        End Try
        mBarcode.DoPaint = True
        UpdatePictureBox()
    End Sub
    ''' <summary>
    ''' Repeats the composite-data writes also done in apply_EncodingProperites; IsComposite is set
    ''' only there.
    ''' </summary>
    Public Sub apply_DATABAR_Properties()
        mBarcode.CompositeData = Me.txtCompositeData.Text
        mBarcode.IncludeAIinHRText = Me.chkIncludeAI.Checked
        mBarcode.IncludeLinkageFlaginHRText = Me.chkIncludeLinkageFlag.Checked
    End Sub

    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' butApply_Click ignores its arguments, so Nothing is passed for both.
        butApply_Click(Nothing, Nothing)
        Me.Hide()
    End Sub

    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Hides without applying; pending colours and control edits are overwritten by the next
        ' showPropertyDialogBox reload.
        Me.Hide()

    End Sub
    ''' <summary>
    ''' Writes the PDF417 settings; empty boxes leave their property unchanged. A non-numeric entry
    ''' makes Convert.ToInt32 throw, which skips every later step in this method with no message.
    ''' </summary>
    Public Sub apply_PDF_Properties()
        'Apply PDF 417 properties
        Try

            If Me.nbPDFColumns.Text <> "" Then
                mBarcode.PDFColumns = Convert.ToInt32(nbPDFColumns.Text)
            End If
            If Me.nbPDFRows.Text <> "" Then
                mBarcode.PDFRows = Convert.ToInt32(nbPDFRows.Text)
            End If

            If Me.nbECLevel.Text <> "" Then
                ' Only "0" through "8" are mapped; any other text leaves the error correction
                ' level unchanged.
                If nbECLevel.Text = "0" Then
                    mBarcode.PDFErrorCorrectionLevel = PDF417.ErrorCorrectionLevels.Zero
                ElseIf nbECLevel.Text = "1" Then
                    mBarcode.PDFErrorCorrectionLevel = PDF417.ErrorCorrectionLevels.One
                ElseIf nbECLevel.Text = "2" Then
                    mBarcode.PDFErrorCorrectionLevel = PDF417.ErrorCorrectionLevels.Two
                ElseIf nbECLevel.Text = "3" Then
                    mBarcode.PDFErrorCorrectionLevel = PDF417.ErrorCorrectionLevels.Three
                ElseIf nbECLevel.Text = "4" Then
                    mBarcode.PDFErrorCorrectionLevel = PDF417.ErrorCorrectionLevels.Four
                ElseIf nbECLevel.Text = "5" Then
                    mBarcode.PDFErrorCorrectionLevel = PDF417.ErrorCorrectionLevels.Five
                ElseIf nbECLevel.Text = "6" Then
                    mBarcode.PDFErrorCorrectionLevel = PDF417.ErrorCorrectionLevels.Six
                ElseIf nbECLevel.Text = "7" Then
                    mBarcode.PDFErrorCorrectionLevel = PDF417.ErrorCorrectionLevels.Seven
                ElseIf nbECLevel.Text = "8" Then
                    mBarcode.PDFErrorCorrectionLevel = PDF417.ErrorCorrectionLevels.Eight
                End If
            End If
            If Me.nbXtoYRatio.Text <> "" Then
                mBarcode.XtoYRatio = Convert.ToInt32(nbXtoYRatio.Text)
            End If
            ' A ticked PDF tilde box sets ApplyTilde and ticks the Code128 box too. An unticked
            ' one does not clear ApplyTilde, so the value set by apply_EncodingProperites remains.
            If chkApplyTildePDF.Checked Then
                mBarcode.ApplyTilde = True
                chkApplyTildePDF.Checked = True
                ckApplyCode128Tilde.Checked = True
            Else
                chkApplyTildePDF.Checked = False
                Select Case mBarcode.SymbologyID
                    Case Databar.Symbologies.MicroPDF417


                    Case Databar.Symbologies.PDF417


                End Select
            End If
            mBarcode.TruncatePDF417 = chkTruncated.Checked
            ' Any selected item other than "Binary" means Text mode. With no selection,
            ' SelectedItem is Nothing and the Catch ends this method.
            If cboPDFMode.SelectedItem.ToString = "Binary" Then
                mBarcode.PDFMode = MicroPDF417.MicroPDF417_CompactionModes.Binary
            Else
                mBarcode.PDFMode = MicroPDF417.MicroPDF417_CompactionModes.Text
            End If
        Catch
            'PDF417 Properties cannot be applied
        End Try
    End Sub
    ''' <summary>
    ''' Moves the barcode and sets its angle and data from the first tab. Position converts display
    ''' units to points, then to pixels at 96 per inch: 2 inches becomes 144 pt and then 192 px.
    ''' Convert.ToInt32 rounds to the nearest whole number, with halves going to the even one.
    ''' </summary>
    Public Sub apply_PositionAndValueProperites()

        mBarcode.Location = New Point(Convert.ToInt32(UnitConverter.UnitsToPoints(Convert.ToSingle(nbLeft.Text), mUnits) * 96 / 72), Convert.ToInt32(UnitConverter.UnitsToPoints(Convert.ToSingle(nbTop.Text), mUnits) * 96 / 72))

        ' An empty or unknown angle text matches no Case, so the barcode keeps its current angle.
        Select Case Me.cmbAngle.Text
            Case "0"
                mBarcode.RotationAngle = Databar.RotationAngles.Zero_Degrees
            Case "90"
                mBarcode.RotationAngle = Databar.RotationAngles.Ninety_Degrees
            Case "180"
                mBarcode.RotationAngle = Databar.RotationAngles.One_Hundred_Eighty_Degrees
            Case "270"
                mBarcode.RotationAngle = Databar.RotationAngles.Two_Hundred_Seventy_Degrees
        End Select

        'limit text input to Ean symbologies which can only be numeric
        If mBarcode.SymbologyID = Databar.Symbologies.Ean13 OrElse _
           mBarcode.SymbologyID = Databar.Symbologies.Ean8 OrElse _
           mBarcode.SymbologyID = Databar.Symbologies.UPCa OrElse _
           mBarcode.SymbologyID = Databar.Symbologies.UPCe Then

            Dim tmpString As String
            tmpString = mBarcode.DataToEncode
            Try
                Dim tmpVal As Single

                ' The parse only checks that the text is a number: "1.5" or "1e3" pass, while
                ' empty or alphabetic text fails and leads to the message.
                tmpVal = Convert.ToSingle(txDataToEncode.Text)
                mBarcode.DataToEncode = txDataToEncode.Text
            Catch
                MessageBox.Show(mBarcode.Parent, "Text is not supported by this symbology." & vbLf & "The follow symbologies can only except numeric values: Ean8, Ean13, UPCa and UPCe.")
                ' On failure the barcode keeps its previous data. Only the text box is reset to a
                ' placeholder of the symbology's length, and the flag makes the preview show the
                ' invalid-data message.
                mBarcode.DataToEncode = tmpString

                blnInvalidDataToEncode = True
                If mBarcode.SymbologyID = Databar.Symbologies.Ean13 Then
                    txDataToEncode.Text = "0000000000000"
                ElseIf mBarcode.SymbologyID = Databar.Symbologies.Ean8 Then
                    txDataToEncode.Text = "00000000"
                ElseIf mBarcode.SymbologyID = Databar.Symbologies.UPCa Then
                    txDataToEncode.Text = "999999999999"
                ElseIf mBarcode.SymbologyID = Databar.Symbologies.UPCe Then
                    txDataToEncode.Text = "999999999999"
                Else
                    mBarcode.DataToEncode = txDataToEncode.Text
                End If
            End Try

        Else
            mBarcode.DataToEncode = txDataToEncode.Text
        End If

    End Sub

    ''' <summary>
    ''' Bar height and X dimension are applied only when both are above zero; otherwise a message is
    ''' shown and both stay unchanged. Margins are applied either way. Because And does not
    ''' short-circuit, both values are always read.
    ''' </summary>
    Public Sub apply_SizeProperites()

        If Convert.ToSingle(nbXdimension.Value.Value) > 0 And Convert.ToSingle(nbBarCodeHeight.Value.Value) > 0 Then
            mBarcode.BarHeightCM = UnitsToCM(Convert.ToSingle(nbBarCodeHeight.Value.Value), mUnits)
            If mUnits = supportedUnits.inch Then
                ' Divides by 1000 to undo the mils display used for inches in
                ' ReInitializePropertyPageValues.
                mBarcode.XDimensionCM = UnitsToCM(Convert.ToSingle(nbXdimension.Value.Value), mUnits) / 1000
            Else
                mBarcode.XDimensionCM = UnitsToCM(Convert.ToSingle(nbXdimension.Value.Value), mUnits)
            End If
        Else
            MessageBox.Show(mBarcode.Parent, "Error: Bad input for either Bar Width or Height value: Size not changed")
        End If
        mBarcode.LeftMarginCM = UnitsToCM(Convert.ToSingle(nbBarCodeLeftMargin.Value.Value), mUnits)
        mBarcode.TopMarginCM = UnitsToCM(Convert.ToSingle(nbBarCodeTopMargin.Value.Value), mUnits)
    End Sub

    ''' <summary>
    ''' Writes both captions. A font is applied only after the caption font dialog has set TopFont
    ''' or BottomFont. A space box that fails to parse throws out to butApply_Click and skips the
    ''' PDF and DataBar steps.
    ''' </summary>
    Public Sub apply_CaptionProperties()

        mBarcode.CaptionAbove = Me.txtUpperCaption.Text

        ' If nothing is selected, SelectedItem is Nothing and the ToString call throws.
        If Me.cboUpperAlignment.SelectedItem.ToString() = "Center" Then
            mBarcode.CaptionTopAlignment = StringAlignment.Center
        ElseIf Me.cboUpperAlignment.SelectedItem.ToString() = "Left" Then
            mBarcode.CaptionTopAlignment = StringAlignment.Near
        ElseIf Me.cboUpperAlignment.SelectedItem.ToString() = "Right" Then
            mBarcode.CaptionTopAlignment = StringAlignment.Far
        End If

        mBarcode.CaptionTopColor = Me.lblUpperCaptionColor.ForeColor

        If Not TopFont Is Nothing Then
            mBarcode.CaptionFontAbove = TopFont
            Me.toolTip1.SetToolTip(Me.cmdUpperCaptionFont, "Currently top caption font is " & mBarcode.CaptionFontAbove.Name & ", " & (mBarcode.CaptionFontAbove.Size))
        End If

        mBarcode.CaptionBelow = Me.txtBottomCaption.Text

        If Me.cboBottomAlignment.SelectedItem.ToString() = "Center" Then
            mBarcode.CaptionBottomAlignment = StringAlignment.Center
        ElseIf Me.cboBottomAlignment.SelectedItem.ToString() = "Left" Then
            mBarcode.CaptionBottomAlignment = StringAlignment.Near
        ElseIf Me.cboBottomAlignment.SelectedItem.ToString() = "Right" Then
            mBarcode.CaptionBottomAlignment = StringAlignment.Far
        End If

        mBarcode.CaptionBottomColor = Me.lblBottomCaptionColor.ForeColor
        mBarcode.CaptionBottomSpace = Me.UnitsToCM(Convert.ToSingle(txtBottomSpace.Text), mUnits)

        mBarcode.CaptionTopSpace = Me.UnitsToCM(Convert.ToSingle(txtUpperSpace.Text), mUnits)
        If Not BottomFont Is Nothing Then
            mBarcode.CaptionFontBelow = BottomFont

            Me.toolTip1.SetToolTip(Me.cmdCaptionFontBottom, "Currently bottom caption font is " & mBarcode.CaptionFontBelow.Name & ", " & (mBarcode.CaptionFontBelow.Size))
        End If

    End Sub

    ''' <summary>
    ''' Applies segments, Code128 set, composite settings and symbology. IsComposite is true exactly
    ''' when the composite text is non-empty. A symbology text not listed below leaves SymbologyID
    ''' unchanged.
    ''' </summary>
    Public Sub apply_EncodingProperites()

        mBarcode.ExpandedStackedSegments = Decimal.ToInt32(Me.nudUseExpandedStackSegments.Value)


        Select Case Me.cmboCode128Set.Text
            Case "Auto"
                mBarcode.Code128Set = Databar.Code128CharacterSets.Auto
            Case "A"
                mBarcode.Code128Set = Databar.Code128CharacterSets.A
            Case "B"
                mBarcode.Code128Set = Databar.Code128CharacterSets.B
            Case "C"
                mBarcode.Code128Set = Databar.Code128CharacterSets.C
        End Select

        If Me.txtCompositeData.Text <> "" Then
            mBarcode.IsComposite = True
        Else
            mBarcode.IsComposite = False
        End If
        mBarcode.CompositeData = Me.txtCompositeData.Text
        mBarcode.IncludeAIinHRText = Me.chkIncludeAI.Checked
        mBarcode.IncludeLinkageFlaginHRText = Me.chkIncludeLinkageFlag.Checked
        Try
            If Me.cmboEncoding.Text = "Code128" Then
                mBarcode.SymbologyID = Databar.Symbologies.Code128

            ElseIf Me.cmboEncoding.Text = "Ean13" Then
                mBarcode.SymbologyID = Databar.Symbologies.Ean13
            ElseIf Me.cmboEncoding.Text = "Ean8" Then
                mBarcode.SymbologyID = Databar.Symbologies.Ean8
            ElseIf Me.cmboEncoding.Text = "MicroPDF417" Then
                mBarcode.SymbologyID = Databar.Symbologies.MicroPDF417

            ElseIf Me.cmboEncoding.Text = "PDF417" Then
                mBarcode.SymbologyID = Databar.Symbologies.PDF417

            ElseIf Me.cmboEncoding.Text = "DataBar" Then
                mBarcode.SymbologyID = Databar.Symbologies.Databar
            ElseIf Me.cmboEncoding.Text = "DataBar Expanded" Then
                mBarcode.SymbologyID = Databar.Symbologies.DatabarExpanded
            ElseIf Me.cmboEncoding.Text = "DataBar Limited" Then
                mBarcode.SymbologyID = Databar.Symbologies.DatabarLimited
            ElseIf Me.cmboEncoding.Text = "DataBar Stacked" Then
                mBarcode.SymbologyID = Databar.Symbologies.DatabarStacked
            ElseIf Me.cmboEncoding.Text = "DataBar Stacked Omnidirectional" Then
                mBarcode.SymbologyID = Databar.Symbologies.DatabarStackedOmnidirectional
            ElseIf Me.cmboEncoding.Text = "DataBar Truncated" Then
                mBarcode.SymbologyID = Databar.Symbologies.DatabarTruncated

            ElseIf Me.cmboEncoding.Text = "UPCa" Then
                mBarcode.SymbologyID = Databar.Symbologies.UPCa
            ElseIf Me.cmboEncoding.Text = "UPCe" Then
                mBarcode.SymbologyID = Databar.Symbologies.UPCe
            End If
            ' ApplyTilde follows the Code128 tilde box for every symbology; apply_PDF_Properties,
            ' which runs later, may then set it to True.
            mBarcode.ApplyTilde = ckApplyCode128Tilde.Checked
        Catch ex As Exception
            Debugger.errorOut("Error setting encoding symbology ", ex)
        End Try

    End Sub

    ''' <summary>
    ''' When text is visible, builds the font from the chosen family in the first available style,
    ''' in the order Regular, Italic, Bold, Strikeout, Underline. An unknown family or a non-numeric
    ''' size shows a message and keeps the old font. Hidden text resets any non-regular font to
    ''' Arial.
    ''' </summary>
    Public Sub apply_TextProperites()
        If Me.rbTextVisible.Checked Then
            mBarcode.ShowText = True
            Try
                ' The FontFamily constructor throws for a name that is not an installed family,
                ' which sends control to the message below.
                Dim tmpFontFamily As New FontFamily(cmboFontNames.Text)
                Dim tmpFontStyle As FontStyle = FontStyle.Regular
                If Not tmpFontFamily.IsStyleAvailable(FontStyle.Regular) Then
                    If tmpFontFamily.IsStyleAvailable(FontStyle.Italic) Then
                        tmpFontStyle = FontStyle.Italic
                    ElseIf tmpFontFamily.IsStyleAvailable(FontStyle.Bold) Then
                        tmpFontStyle = FontStyle.Bold
                    ElseIf tmpFontFamily.IsStyleAvailable(FontStyle.Strikeout) Then
                        tmpFontStyle = FontStyle.Strikeout
                    ElseIf tmpFontFamily.IsStyleAvailable(FontStyle.Underline) Then
                        tmpFontStyle = FontStyle.Underline
                    End If
                End If
                mBarcode.Font = New Font(cmboFontNames.Text, Convert.ToSingle(cmboFontSize.Text), tmpFontStyle)
            Catch
                MessageBox.Show(Me.mBarcode.Parent, "An unsupportable font was selected for the human readable text.  Please select another font.", "Invalid Selection")
            End Try
        Else
            mBarcode.ShowText = False
            ' A size that fails to parse throws here outside any local Try, ending the whole Apply
            ' in butApply_Click's handler.
            If mBarcode.Font.Style <> FontStyle.Regular Then mBarcode.Font = New Font("Arial", Convert.ToSingle(cmboFontSize.Text))
        End If

        mBarcode.TextMarginCM = UnitsToCM(Convert.ToSingle(nbTextMargins.Value.Value), mUnits)

        If Me.ckShowTextAbove.Checked Then
            mBarcode.ShowTextLocation = Databar.HRTextPositions.Top
        Else
            mBarcode.ShowTextLocation = Databar.HRTextPositions.Bottom
        End If

    End Sub
    ''' <summary>
    ''' A pending Transparent background with the box unticked becomes White. A ticked box keeps the
    ''' pending colour as it is, so it does not by itself make the background transparent.
    ''' </summary>
    Public Sub apply_ColorProperites()
        If tmpBarBackColor.Name = Color.Transparent.Name And ckTransparent.Checked = False Then
            mBarcode.BackColor = Color.White
        Else
            mBarcode.BackColor = tmpBarBackColor
        End If
        mBarcode.ForeColor = tmpBarColor
        mBarcode.TextFontColor = Me.tmpTextColor
    End Sub
    ''' <summary>
    ''' Units chosen at the last ReInitializePropertyPageValues, used to convert every entry back to
    ''' centimetres or pixels.
    ''' </summary>
    Private mUnits As supportedUnits
    ''' <summary>
    ''' Converts centimetres to the target units by going through points.
    ''' </summary>
    Private Function CMToUnits(ByVal cmValue As Single, ByVal units As supportedUnits) As Single
        Return UnitConverter.PointsToUnits(UnitConverter.UnitsToPoints(cmValue, supportedUnits.cm), units)
    End Function
    ''' <summary>
    ''' Inverse of CMToUnits: target units to points, then to centimetres.
    ''' </summary>
    Private Function UnitsToCM(ByVal unitsValue As Single, ByVal units As supportedUnits) As Single
        Return UnitConverter.PointsToUnits(UnitConverter.UnitsToPoints(unitsValue, units), supportedUnits.cm)
    End Function


#Region "uppercase"
    ''' <summary>
    ''' The dialog result is ignored. On Cancel the dialog still holds the barcode colour set just
    ''' above, so the swatch shows that colour.
    ''' </summary>
    Private Sub cmdSetUpperColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.colorDialog1.Color = mBarcode.CaptionTopColor
        Me.colorDialog1.ShowDialog()
        Me.lblUpperCaptionColor.ForeColor = Me.colorDialog1.Color
        Me.lblUpperCaptionColor.BackColor = Me.colorDialog1.Color

    End Sub
    ''' <summary>
    ''' Caption fonts picked in the font dialogs; Nothing until a dialog is used, and never cleared,
    ''' so a pick carries into later sessions.
    ''' </summary>
    Dim TopFont As Font
    Dim BottomFont As Font
    ''' <summary>
    ''' The dialog is seeded with the barcode's top font, so Cancel yields that same font. The
    ''' tooltip still names the barcode's current font, since the new one is applied only on Apply.
    ''' </summary>
    Private Sub cmdCaptionFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.fontDialog1.Font = mBarcode.CaptionFontAbove
        Me.fontDialog1.ShowDialog()
        TopFont = Me.fontDialog1.Font

        Me.toolTip1.SetToolTip(Me.cmdUpperCaptionFont, "Sets the font of the top caption. Currently font is " & mBarcode.CaptionFontAbove.Name & ", " & (mBarcode.CaptionFontAbove.Size))

    End Sub
    Private Sub cmdSetLowerColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.colorDialog1.Color = mBarcode.CaptionBottomColor
        colorDialog1.ShowDialog()

        Me.lblBottomCaptionColor.ForeColor = colorDialog1.Color
        Me.lblBottomCaptionColor.BackColor = colorDialog1.Color
    End Sub
    ''' <summary>
    ''' Same as the top caption font button, for the bottom caption font and BottomFont.
    ''' </summary>
    Private Sub cmdCaptionFontBottom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.fontDialog1.Font = mBarcode.CaptionFontBelow
        Me.fontDialog1.ShowDialog()

        BottomFont = Me.fontDialog1.Font

        Me.toolTip1.SetToolTip(Me.cmdCaptionFontBottom, "Sets the font of the bottom caption. Currently font is " & mBarcode.CaptionFontBelow.Name & ", " & (mBarcode.CaptionFontBelow.Size))

    End Sub
#End Region
    ''' <summary>
    ''' Opens the address through the shell; if that fails, a message asks the user to open it by
    ''' hand.
    ''' </summary>
    Private Sub linkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Dim tmpString As String
        tmpString = "http://www.vendor.example/labeldesign/"
        Try
            System.Diagnostics.Process.Start(tmpString)
        Catch
            MessageBox.Show(mBarcode.Parent, "Please open " & tmpString & " to order the standard version.", "NOTE:")

        End Try

    End Sub

    Private Sub NumberCheck(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Keeps rows times columns at or below 928 and columns at or below 30. Rows 40 and columns 30
    ''' give 1200, so columns become 927\40 = 23. Rows 10 and columns 100 give 927\10 = 92, which
    ''' caps to 30. Unparseable input or an overflowing product zeroes both boxes.
    ''' </summary>
    Private Sub nbPDFColumns_Change(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If 928 < Convert.ToInt32(nbPDFRows.Text) * Convert.ToInt32(nbPDFColumns.Text) Then
                If 927 \ Convert.ToInt32(nbPDFRows.Text) > 30 Then
                    nbPDFColumns.Text = "30"
                Else
                    nbPDFColumns.Text = (927 \ Convert.ToInt32(nbPDFRows.Text)).ToString()
                End If
            Else
                If Convert.ToInt32(nbPDFColumns.Text) > 30 Then
                    nbPDFColumns.Text = "30"
                End If
            End If
        Catch : nbPDFColumns.Text = "0" : nbPDFRows.Text = "0"
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of the columns handler with a row cap of 90. Columns 20 and rows 60 give 1200, so
    ''' rows become 927\20 = 46.
    ''' </summary>
    Private Sub nbPDFRows_Change(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If 928 < Convert.ToInt32(nbPDFColumns.Text) * Convert.ToInt32(nbPDFRows.Text) Then
                If 927 \ Convert.ToInt32(nbPDFColumns.Text) > 90 Then
                    nbPDFRows.Text = "90"
                Else
                    nbPDFRows.Text = (927 \ Convert.ToInt32(nbPDFColumns.Text)).ToString()
                End If
            Else
                If Convert.ToInt32(nbPDFRows.Text) > 90 Then
                    nbPDFRows.Text = "90"
                End If
            End If
        Catch : nbPDFColumns.Text = "0" : nbPDFRows.Text = "0"
        End Try
    End Sub
    ''' <summary>
    ''' Caps the level at 8; text that does not parse resets it to 0. Negative values are left as
    ''' typed.
    ''' </summary>
    Private Sub nbPDFEC_Change(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If 8 < Convert.ToInt32(nbECLevel.Text) Then
                nbECLevel.Text = "8"
            End If
        Catch : nbECLevel.Text = "0"
        End Try
    End Sub
    ''' <summary>
    ''' Caps the ratio at 100; text that does not parse also becomes 100.
    ''' </summary>
    Private Sub nbXtoYRatio_Change(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If 100 < Convert.ToInt32(nbXtoYRatio.Text) Then
                nbXtoYRatio.Text = "100"
            End If
        Catch : nbXtoYRatio.Text = "100"
        End Try
    End Sub
    ''' <summary>
    ''' Clicking the label selects its radio button, the same as clicking the button.
    ''' </summary>
    Private Sub lblTextNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        rbTextNone.Checked = True
    End Sub
    Private Sub lblShowCheckDigit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ckShowCheckDigit.Checked = Not ckShowCheckDigit.Checked
    End Sub
    ''' <summary>
    ''' Measures the rendered width of text as the right edge of its character range in a 1000x1000
    ''' layout box, plus 1 and truncated. A right edge of 37.6 gives 38. The StringFormat and
    ''' regions are disposed before returning.
    ''' </summary>
    Private Shared Function MeasureDisplayStringWidth(ByVal graphics As System.Drawing.Graphics, ByVal text As String, ByVal font As System.Drawing.Font) As Integer
        Dim format As New System.Drawing.StringFormat()
        Dim rect As New System.Drawing.RectangleF(0, 0, 1000, 1000)
        Dim ranges(0) As System.Drawing.CharacterRange
        ranges(0) = New System.Drawing.CharacterRange(0, text.Length)
        Dim regions(0) As System.Drawing.Region


        format.SetMeasurableCharacterRanges(ranges)

        regions = graphics.MeasureCharacterRanges(text, font, rect, format)
        rect = regions(0).GetBounds(graphics)
        format.Dispose()
        For Each r As System.Drawing.Region In regions
            r.Dispose()
        Next
        Return CInt(Fix(rect.Right + 1.0F))
    End Function
    ''' <summary>
    ''' For a fixed-width, right-aligned label, the gap is the unused width, so moving the label
    ''' left by that amount lines its text start up with SetterControl.Left. For example, width 80
    ''' and text 50 gives a gap of 30.
    ''' </summary>
    Private Shared Sub alignLabelLeftWithControl(ByVal ControlToSet As System.Windows.Forms.Label, ByVal SetterControl As System.Windows.Forms.Control)
        Dim constantGapSize As Integer = 0
        If ControlToSet.AutoSize = False And (ControlToSet.TextAlign = System.Drawing.ContentAlignment.BottomRight Or ControlToSet.TextAlign = System.Drawing.ContentAlignment.MiddleRight Or ControlToSet.TextAlign = System.Drawing.ContentAlignment.TopRight) Then
            'extra width in label without autosize=true
            With ControlToSet
                Dim graphics As System.Drawing.Graphics = .CreateGraphics
                constantGapSize = .Width - MeasureDisplayStringWidth(graphics, .Text, .Font)
                graphics.Dispose()
            End With
        ElseIf ControlToSet.AutoSize Or (ControlToSet.AutoSize = False And (ControlToSet.TextAlign = System.Drawing.ContentAlignment.BottomCenter Or ControlToSet.TextAlign = System.Drawing.ContentAlignment.MiddleCenter Or ControlToSet.TextAlign = System.Drawing.ContentAlignment.TopCenter)) Then
            With ControlToSet
                Dim graphics As System.Drawing.Graphics = .CreateGraphics
                constantGapSize = .Width - (MeasureDisplayStringWidth(graphics, .Text, .Font) \ 2)
                graphics.Dispose()
            End With
        End If
        ControlToSet.Left = SetterControl.Left - constantGapSize

    End Sub
    ''' <summary>
    ''' Places the control at the label's left plus the same gap measure, so for a right-aligned
    ''' fixed label the control starts where the label's text starts.
    ''' </summary>
    Private Shared Sub alignControlLeftWithLabel(ByVal ControlToSet As System.Windows.Forms.Control, ByVal SetterControl As System.Windows.Forms.Label)
        Dim constantGapSize As Integer = 0
        If SetterControl.AutoSize = False And (SetterControl.TextAlign = System.Drawing.ContentAlignment.BottomRight Or SetterControl.TextAlign = System.Drawing.ContentAlignment.MiddleRight Or SetterControl.TextAlign = System.Drawing.ContentAlignment.TopRight) Then
            'extra width in label without autosize=true
            With SetterControl
                Dim graphics As System.Drawing.Graphics = .CreateGraphics
                constantGapSize = .Width - MeasureDisplayStringWidth(graphics, .Text, .Font)
                graphics.Dispose()
            End With
        ElseIf SetterControl.AutoSize Or (SetterControl.AutoSize = False And (SetterControl.TextAlign = System.Drawing.ContentAlignment.BottomCenter Or SetterControl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter Or SetterControl.TextAlign = System.Drawing.ContentAlignment.TopCenter)) Then
            With SetterControl
                Dim graphics As System.Drawing.Graphics = .CreateGraphics
                constantGapSize = .Width - (MeasureDisplayStringWidth(graphics, .Text, .Font) \ 2)
                graphics.Dispose()
            End With
        End If
        ControlToSet.Left = SetterControl.Left + constantGapSize

    End Sub
    ''' <summary>
    ''' Places the control so its right edge sits the standard gap before the label's text. For a
    ''' right-aligned label that text starts width minus text width into the label.
    ''' </summary>
    Private Shared Sub alignControlLeftOfLabel(ByVal ControlToSet As System.Windows.Forms.Control, ByVal SetterControl As System.Windows.Forms.Label)
        Dim constantGapSize As Integer = ConstantGapSizeBetweenControls
        If SetterControl.AutoSize Or (SetterControl.AutoSize = False And (SetterControl.TextAlign = System.Drawing.ContentAlignment.BottomRight Or SetterControl.TextAlign = System.Drawing.ContentAlignment.MiddleRight Or SetterControl.TextAlign = System.Drawing.ContentAlignment.TopRight)) Then
            'extra width in label without autosize=true
            With SetterControl
                Dim graphics As System.Drawing.Graphics = .CreateGraphics
                constantGapSize = constantGapSize + .Width - MeasureDisplayStringWidth(graphics, .Text, .Font)
                graphics.Dispose()

            End With
        End If
        ControlToSet.Left = SetterControl.Left - ControlToSet.Width - constantGapSize

    End Sub
    ''' <summary>
    ''' Places the control the standard gap after the end of the label's text for left-aligned or
    ''' auto-size labels, and after the label's full width otherwise.
    ''' </summary>
    Private Shared Sub alignControlRightOfLabel(ByVal ControlToSet As System.Windows.Forms.Control, ByVal SetterControl As System.Windows.Forms.Label)
        Dim constantGapSize As Integer = ConstantGapSizeBetweenControls
        If SetterControl.AutoSize Or (SetterControl.AutoSize = False And (SetterControl.TextAlign = System.Drawing.ContentAlignment.BottomLeft Or SetterControl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft Or SetterControl.TextAlign = System.Drawing.ContentAlignment.TopLeft)) Then
            'extra width in label without autosize=true
            With SetterControl
                Dim graphics As System.Drawing.Graphics = .CreateGraphics
                constantGapSize = constantGapSize + MeasureDisplayStringWidth(graphics, .Text, .Font)
                graphics.Dispose()
            End With
        Else
            constantGapSize = constantGapSize + SetterControl.Width
        End If
        ControlToSet.Left = SetterControl.Left + constantGapSize

    End Sub
    ''' <summary>
    ''' Places the label so its text ends the standard gap before the control. Example for a fixed
    ''' label of width 80 against a control at 200: the left becomes 200-84 = 116, so the right edge
    ''' is at 196.
    ''' </summary>
    Private Shared Sub alignLabelLeftOfControl(ByVal ControlToSet As System.Windows.Forms.Label, ByVal SetterControl As System.Windows.Forms.Control)
        Dim constantGapSize As Integer = ConstantGapSizeBetweenControls
        If ControlToSet.AutoSize Then
            With ControlToSet
                Dim graphics As System.Drawing.Graphics = .CreateGraphics
                Dim textWidth As Integer = MeasureDisplayStringWidth(graphics, .Text, .Font)
                constantGapSize = constantGapSize + textWidth + (.Width - textWidth) \ 2
                graphics.Dispose()
            End With
        Else
            constantGapSize = constantGapSize + ControlToSet.Width
        End If
        ControlToSet.Left = SetterControl.Left - constantGapSize

    End Sub
    ''' <summary>
    ''' Places the label after the control's right edge plus the gap, pulled back by half its unused
    ''' width. Control at 100 with width 60 and a label 50 wide holding 30 px of text: the left
    ''' becomes 100+60+4-10 = 154.
    ''' </summary>
    Private Shared Sub alignLabelRightOfControl(ByVal ControlToSet As System.Windows.Forms.Label, ByVal SetterControl As System.Windows.Forms.Control)
        Dim constantGapSize As Integer = ConstantGapSizeBetweenControls

        With ControlToSet
            Dim graphics As System.Drawing.Graphics = .CreateGraphics
            ControlToSet.Left = SetterControl.Left + SetterControl.Width + constantGapSize - ((.Width - MeasureDisplayStringWidth(graphics, .Text, .Font)) \ 2)
            graphics.Dispose()
        End With

    End Sub
    ''' <summary>
    ''' Shared and public, so changing it affects the alignment of every instance the next time
    ''' ReInitializePropertyPageValues runs.
    ''' </summary>
    Public Shared ConstantGapSizeBetweenControls As Integer = 4
    ''' <summary>
    ''' Clicking the label toggles its checkbox, so the label works as part of the check control.
    ''' </summary>
    Private Sub lblApplyTilde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.ckApplyCode128Tilde.Checked = Not Me.ckApplyCode128Tilde.Checked
    End Sub

    Private Sub lblUseCheckDigit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.ckUseCheckDigit.Checked = Not Me.ckUseCheckDigit.Checked
    End Sub

    Private Sub lblTruncated_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.chkTruncated.Checked = Not Me.chkTruncated.Checked
    End Sub

    Private Sub lblAppyTildePDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.chkApplyTildePDF.Checked = Not Me.chkApplyTildePDF.Checked
    End Sub
    Private Sub lblTextVisible_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.rbTextVisible.Checked = True
    End Sub

End Class
End Namespace
