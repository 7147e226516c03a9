' Edits a MICR sub-component on a property page. ReInitializePropertyPageValues copies the
' component's colour, justification, font, spacing, intensity and sizing into the controls, and
' applyTextTab writes them back when applyAll runs. The font list offers a built-in E-13B drawing
' plus matching installed fonts. updateExampleText shows one set of controls or the other for that
' choice, refreshes either the font preview label or the drawn MICR preview, and then re-lays out
' through the resize handler. The chosen colour waits in tmpFontColor, so the component changes
' only when applyTextTab runs.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports MidaDex.Windows.Forms.LinearBarCode
Imports System.Drawing.Text

Partial Public Class frmDDMicr
    Inherits frmDDLinkedSubComponent

    ''' <summary>
    ''' Colour picked in the dialog, held here until applyTextTab copies it to the component; it is
    ''' reloaded from the component on each reinitialise.
    ''' </summary>
    Private tmpFontColor As Color
	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
        On Error GoTo L0
		' Errors raised while building the designer controls go to debugger.errorOut instead of
		' escaping the constructor.
		debugger.traceOut("IN-frmDDText:New")
		InitializeComponent()
		Exit Sub
L0:
        debugger.errorOut("frmDDText:New", False, True, 0, Nothing)
        debugger.traceOut("OUT-frmDDText:New")
	End Sub

    Public Sub New(ByVal srcControl As DDSubComponent)
        Me.New()
        On Error GoTo L0

        ' srcControl must be a DDMicr, since the load and apply methods cast it to that type; the
        ' values are then loaded into this page and the parent pages.
        myDDSubComponent = srcControl
        ReInitializePropertyPageValues(True)

        Exit Sub
L0:
        debugger.errorOut("frmDDMicr:New", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Lists the built-in E-13B drawing first, then the installed MICR fonts, and selects the
    ''' font named, or the built-in drawing when the name is empty or not installed.
    ''' </summary>
    Private Sub FillComboBoxFontName(ByVal selectFontName As String)
        cmboFontNames.Items.Clear()
        cmboFontNames.Items.Add("MICR: E-13B")
        ' Index 0 is always the built-in entry, so keeping this default of 0 selects it when no
        ' listed font matches.
        Dim selectFont As Integer = 0
        For Each ffamily As FontFamily In New InstalledFontCollection().Families
            Dim name As String = ffamily.GetName(0)
            ' Families are listed only when their uppercased name starts with one of two fixed
            ' prefixes, but the selection check below compares the exact name.
            If UCase(name).StartsWith("MIDADEXMIC") Or UCase(name).StartsWith("MIDADEXSMIC") Then
                ' Items.Count before the Add is the index the name is about to take, e.g. the
                ' first matching font lands at index 1, after the built-in entry at 0.
                If name = selectFontName Then selectFont = cmboFontNames.Items.Count
                cmboFontNames.Items.Add(name)
            End If
        Next
        cmboFontNames.SelectedIndex = selectFont
    End Sub

    ''' <summary>
    ''' Reads the DDMicr back into every control; passing False reloads only this page and skips the
    ''' base pages.
    ''' </summary>
    Public Overrides Sub ReInitializePropertyPageValues(ByVal ParentPagesToo As Boolean)
        If ParentPagesToo Then MyBase.ReInitializePropertyPageValues(ParentPagesToo)

        With DirectCast(myDDSubComponent, DDMicr)
            tmpFontColor = .FontColor

            ' A justification outside these three cases leaves the radio buttons as they were.
            Select Case .Justification
                Case TextJustificationTypes.Left
                    rbJustificationLeft.Checked = True
                Case TextJustificationTypes.Center
                    rbJustificationCenter.Checked = True
                Case TextJustificationTypes.Right
                    rbJustificationRight.Checked = True
            End Select

            ' With fonts turned off, an empty name makes the list fall back to the built-in
            ' drawing.
            If .UseFonts Then
                FillComboBoxFontName(.mFont.Name)
            Else
                FillComboBoxFontName("")
            End If

            nbCharacterSpacing.Text = .MICRControl1.CharacterSpacing.ToString()

            ' Any intensity other than Maximum or Minimum shows as Nominal; applyTextTab and
            ' updateExampleText map the text back the same way.
            If .MICRControl1.PrintIntensity = PrintCharacterIntensities.Maximum Then
                cmboIntensity.Text = "Maximum"
            ElseIf .MICRControl1.PrintIntensity = PrintCharacterIntensities.Minimum Then
                cmboIntensity.Text = "Minimum"
            Else
                cmboIntensity.Text = "Nominal"
            End If

            ' This runs before the size controls below are loaded; frmDDMicr_VisibleChanged
            ' refreshes the preview again when the page is shown.
            updateExampleText()

            If .AutoSizeHorizontally Then
                rbAutoSizeHorizontally.Checked = True
            Else
                rbShrinkToText.Checked = True
            End If

            ' The track bar holds the size in hundredths of a point, e.g. 12.5 pt becomes 1250,
            ' and applyTextTab divides by 100 to get it back.
            TrackBarSize.Value = CInt(.mFont.Size * 100)
            nbFontSize.Text = CStr(.mFont.Size)

            hidePreviewWindowIfTextIsTooBig()

            ' Called directly so the alignment group's visibility matches the sizing mode even
            ' when Checked did not change and no event fired.
            rbAutoSizeHorizontally_CheckedChanged(Nothing, Nothing)
        End With
    End Sub

	Public ReadOnly Property get_TextTabPage() As TabPage
		Get
			Return tpFont_Color
		End Get
	End Property

    ''' <summary>
    ''' Writes the page into d. The built-in entry sets only intensity and spacing. An installed
    ''' font replaces d.mFont and resets justification and the sizing flags. Colour is written in
    ''' both cases.
    ''' </summary>
    Public Sub applyTextTab(ByRef d As DDMicr, Optional ByVal ApplyLinkedDDBarcodeDataToo As Boolean = False)
        ''''''''''''''''''' Text Tab
        ''''''''''''''''''''''''''''''
        d.FontColor = tmpFontColor
        Dim fontName As String = ""
        ' With nothing selected, fontName stays empty, does not start with "MICR:", and so takes
        ' the installed-font branch.
        If cmboFontNames.SelectedIndex <> -1 Then fontName = CStr(cmboFontNames.Items(cmboFontNames.SelectedIndex))
        Dim fontSize As Single 

        If fontName.StartsWith("MICR:") Then
            d.UseFonts = False
            If cmboIntensity.Text = "Maximum" Then
                d.MICRControl1.PrintIntensity = PrintCharacterIntensities.Maximum
            ElseIf cmboIntensity.Text = "Minimum" Then
                d.MICRControl1.PrintIntensity = PrintCharacterIntensities.Minimum
            Else
                d.MICRControl1.PrintIntensity = PrintCharacterIntensities.Nominal
            End If

            ' Non-numeric text makes CSng throw; applyAll's handler then reports it.
            d.MICRControl1.CharacterSpacing = CSng(nbCharacterSpacing.Text)
        Else
            d.UseFonts = True

            fontSize = TrackBarSize.Value / 100
            ' The old font is disposed before it is replaced, so nothing else should still hold
            ' d.mFont.
            d.mFont.Dispose()
            ' Face and style come from lblExampleText, which updateExampleText built from the
            ' selected font, so the applied font matches the preview.
            d.mFont = New System.Drawing.Font(lblExampleText.Font.Name, fontSize, lblExampleText.Font.Style)
            If rbJustificationCenter.Checked Then
                d.Justification = TextJustificationTypes.Center
            ElseIf rbJustificationLeft.Checked Then
                d.Justification = TextJustificationTypes.Left
            ElseIf rbJustificationRight.Checked Then
                d.Justification = TextJustificationTypes.Right
            End If

            ' Stretch and wrap flags are cleared, then the radio choice sets either
            ' AutoSizeHorizontally or ShrinkToText.
            d.AutoSizeHorizontally = False
            d.AutoWordWrap = False
            d.StretchableVertically = False
            d.StretchableHorizontally = False
            If rbAutoSizeHorizontally.Checked Then
                d.AutoSizeHorizontally = True
            Else
                d.ShrinkToText = True
            End If
        End If


        ' Linked-data values are copied only when the caller asks; applyAll does not pass the
        ' flag.
        If ApplyLinkedDDBarcodeDataToo Then applyDDLinkedSubComponentHelper(d)
    End Sub


    Protected Overrides Sub applyAll()
        On Error GoTo L0

        ' This page is written into the bound component before the base class applies its own
        ' pages.
        applyTextTab(CType(myDDSubComponent, DDMicr))

        MyBase.applyAll()
        Exit Sub
L0:
        debugger.errorOut("frmDDText:applyAll", False, True, 0, Nothing)
    End Sub

    Private Sub butFontColor_Click(ByVal sender As Object, ByVal e As EventArgs)
        On Error GoTo L0
        debugger.traceOut("IN-frmDDText:butFontColor_Click")
        ' The dialog opens on the pending colour; cancelling keeps that colour unchanged.
        ColorDialog1.Color = tmpFontColor
        If ColorDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            tmpFontColor = ColorDialog1.Color
        End If
        Exit Sub
L0:
        debugger.errorOut("frmDDText:butFontColor_Click", False, True, 0, Nothing)
        debugger.traceOut("OUT-frmDDText:butFontColor_Click")
    End Sub

    Public Sub getFonts(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Browser.Open("http://www.vendor.example/micr-fonts/e13b/", "")
        ' The clicked control's parent must be a Form, because that form is closed after the page
        ' opens.
        Debug.Assert(TypeOf DirectCast(sender, Control).Parent Is Form)
        DirectCast(DirectCast(sender, Control).Parent, Form).Close()
    End Sub

    Private Sub cmboFontNames_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmboFontNames.SelectedIndexChanged
        On Error GoTo L0
        debugger.traceOut("IN-frmDDText:cmboFontNames_SelectedIndexChanged")
        updateExampleText()
        Exit Sub
L0:
        debugger.errorOut("frmDDText:cmboFontNames_SelectedIndexChanged", False, True, 0, Nothing)
        debugger.traceOut("OUT-frmDDText:cmboFontNames_SelectedIndexChanged")
    End Sub

#Region "MICR Specific stuff..."
    ''' <summary>
    ''' Central refresh. It switches the two control sets between the built-in drawing and an
    ''' installed font, updates the matching preview, then re-lays out. It returns early when
    ''' nothing is selected.
    ''' </summary>
    Private Sub updateExampleText()
        On Error GoTo L0
        debugger.traceOut("IN-frmDDText:updateExampleText")

        If cmboFontNames.SelectedIndex = -1 Then Exit Sub

        ' Spacing is capped at 1, e.g. 1.5 is replaced by 1.000 before the preview uses it.
        If CSng(nbCharacterSpacing.Text) > 1 Then nbCharacterSpacing.Text = "1.000"

        Dim fontName As String
        fontName = CStr(cmboFontNames.Items(cmboFontNames.SelectedIndex))
        ' Any list entry without the "MICR:" prefix is treated as an installed font.
        Dim installedFontSelected As Boolean = Not fontName.StartsWith("MICR:")

        lblExampleText.Visible = installedFontSelected
        TrackBarSize.Visible = installedFontSelected
        GroupBox2.Visible = installedFontSelected
        gbTextAlignment.Visible = installedFontSelected

        nbFontSize.Visible = installedFontSelected
        lblFontSize.Visible = installedFontSelected
        lbl11.Visible = installedFontSelected
        lbl13.Visible = installedFontSelected

        cmboIntensity.Visible = Not installedFontSelected
        lblPrintIntensity.Visible = Not installedFontSelected
        lblCharacterSpacing.Visible = Not installedFontSelected
        nbCharacterSpacing.Visible = Not installedFontSelected
        pbExampleMicr.Visible = Not installedFontSelected

        ' With the intensity combo hidden, the size box and its label move up by their gap to the
        ' font combo; e.g. the combo at 10 and the box at 60 give a shift of 50.
        If Not cmboIntensity.Visible Then
            Dim shift As Integer = nbFontSize.Top - cmboFontNames.Top
            nbFontSize.Top -= shift
            lblFontSize.Top -= shift
        End If

        With lblExampleText
            If installedFontSelected Then
                ' The unit is kept from the label's current font.
                lblExampleText.Font = New Font(fontName, TrackBarSize.Value / 100, FontStyle.Regular, .Font.Unit)
            Else
                ' Same text-to-intensity mapping as applyTextTab, so the drawn preview matches
                ' what apply will set.
                If cmboIntensity.Text = "Maximum" Then
                    myMICRControl1.PrintIntensity = PrintCharacterIntensities.Maximum
                ElseIf cmboIntensity.Text = "Minimum" Then
                    myMICRControl1.PrintIntensity = PrintCharacterIntensities.Minimum
                Else
                    myMICRControl1.PrintIntensity = PrintCharacterIntensities.Nominal
                End If

                myMICRControl1.CharacterSpacing = CSng(nbCharacterSpacing.Text)
                ' Refresh repaints pbExampleMicr, whose Paint handler draws the control's current
                ' image.
                pbExampleMicr.Refresh()
            End If
        End With

        ' Layout runs again because the set of visible controls may have changed.
        frmDDMicr_Resize(Nothing, Nothing)
        Exit Sub
L0:
        debugger.errorOut("frmDDText:updateExampleText", False, True, 0, Nothing)
        debugger.traceOut("OUT-frmDDText:updateExampleText")
    End Sub

    Private Sub pbExampleMicr_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbExampleMicr.Paint
        ' The MICR image is stretched to the picture box's full width and height.
        e.Graphics.DrawImage(myMICRControl1.MICRImage, 0, 0, pbExampleMicr.Width, pbExampleMicr.Height)
    End Sub
#End Region

    Private Sub rbAutoSizeHorizontally_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbAutoSizeHorizontally.CheckedChanged
        On Error GoTo L0
        debugger.traceOut("IN-frmDDText:ckAutoSizeText_CheckedChanged")
        ' Alignment options are shown only in auto-size mode; shrink-to-text hides them.
        gbTextAlignment.Visible = rbAutoSizeHorizontally.Checked

        Exit Sub
L0:
        debugger.errorOut("frmDDText:ckAutoSizeText_CheckedChanged", False, True, 0, Nothing)
        debugger.traceOut("OUT-frmDDText:ckAutoSizeText_CheckedChanged")
    End Sub

    Private Sub hidePreviewWindowIfTextIsTooBig()
        On Error GoTo L0

        ' Hides PictureBox1 when the component's default-indexed value at 1 is longer than 20
        ' characters; nothing here shows it again.
        If Len(CType(myDDSubComponent, DDText)(1)) > 20 Then
            PictureBox1.Visible = False
        End If

        Exit Sub
L0:
        debugger.errorOut("frmDDText:hidePreviewWindowIfTextIsTooBig", False, True, 0, Nothing)
    End Sub

    Private Sub TrackBarSize_Scroll(ByVal sender As Object, ByVal e As EventArgs) Handles TrackBarSize.Scroll
        ' The tooltip shows the size in points, e.g. a value of 1050 shows 10.5 pts, and the
        ' preview follows while dragging.
        ToolTip1.SetToolTip(TrackBarSize, (CType(TrackBarSize.Value / 100, String)) + " pts")
        updateExampleText()
    End Sub

    Private Sub TrackBarSize_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TrackBarSize.MouseUp
        ' The size text box is updated only when the mouse is released, not on each scroll step.
        nbFontSize.Text = CType(TrackBarSize.Value / 100, String)
    End Sub

    Private Sub cmboIntensity_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmboIntensity.SelectedIndexChanged
        updateExampleText()
    End Sub

    Private Sub nbCharacterSpacing_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles nbCharacterSpacing.ValueChanged
        updateExampleText()
    End Sub

    Private Sub frmDDMicr_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        ' The preview sits 10 pixels under the track bar, and the font label takes the same
        ' bounds, so whichever one is visible fills that spot.
        pbExampleMicr.Top = TrackBarSize.Top + TrackBarSize.Height + 10

        lblExampleText.Location = pbExampleMicr.Location
        lblExampleText.Size = pbExampleMicr.Size

        ' In design mode only the preview positions are set; label alignment runs at run time.
        If isDesignMode Then
            'do nothing
        Else
            If TrackBarSize.Visible Then
                ' The font list is stretched to end 10 pixels above the track bar.
                cmboFontNames.Height = TrackBarSize.Top - cmboFontNames.Top - 10
            End If

            MidaDexApp.alignLabelLeftWithControl(lblFontName, cmboFontNames)
            MidaDexApp.alignLabelLeftWithControl(lbl11, TrackBarSize)
            ' lbl11 is nudged 6 pixels right after alignment.
            lbl11.Left = lbl11.Left + 6

            MidaDexApp.alignLabelRightOfControl(lblShrinkToText, rbShrinkToText)
            MidaDexApp.alignLabelRightOfControl(lblResizeHorizontally, rbAutoSizeHorizontally)
            MidaDexApp.alignLabelRightOfControl(lblJustificationLeft, rbJustificationLeft)
            MidaDexApp.alignLabelRightOfControl(lblJustificationCenter, rbJustificationCenter)
            MidaDexApp.alignLabelRightOfControl(lblJustificationRight, rbJustificationRight)

            MidaDexApp.alignLabelLeftOfControl(lblCharacterSpacing, nbCharacterSpacing)
            MidaDexApp.alignLabelLeftOfControl(lblPrintIntensity, cmboIntensity)
            MidaDexApp.alignLabelLeftOfControl(lblFontSize, nbFontSize)
            MidaDexApp.alignLabelLeftWithControl(lblFontName, cmboFontNames)
        End If
    End Sub

    ''' <summary>
    ''' These labels act as click targets for their radio buttons, and each one checks its radio.
    ''' </summary>
    Private Sub lblJustificationLeft_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblJustificationLeft.Click
        rbJustificationLeft.Checked = True
    End Sub
    Private Sub lblJustificationCenter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblJustificationCenter.Click
        rbJustificationCenter.Checked = True
    End Sub
    Private Sub lblJustificationRight_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblJustificationRight.Click
        rbJustificationRight.Checked = True
    End Sub
    Private Sub lblResizeHorizontally_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblResizeHorizontally.Click
        rbAutoSizeHorizontally.Checked = True
    End Sub
    Private Sub lblShrinkToText_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblShrinkToText.Click
        rbShrinkToText.Checked = True
    End Sub

    Private promptedToGetFonts As Boolean = False
    Private Sub frmDDMicr_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        ' Each show or hide refreshes the preview and layout, so values loaded while the page was
        ' hidden appear.
        promptedToGetFonts = False
        updateExampleText()
        frmDDMicr_Resize(Nothing, Nothing)
    End Sub
End Class
