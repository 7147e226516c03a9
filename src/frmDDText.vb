Imports System.Drawing.Text

''' <summary>
''' Property dialog of a text element: its value (from frmDDLinkedSubComponent), font, colour,
''' justification and the way the element sizes itself to the text.
''' </summary>
Partial Public Class frmDDText

    ''' <summary>
    ''' Colour picked in the dialog; it reaches the element only when Apply runs.
    ''' </summary>
    Private tmpFontColor As Color

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Sub New(ByVal srcControl As DDSubComponent)
        Me.New()
        On Error GoTo errlabel

        myDDSubComponent = srcControl
        ReInitializePropertyPageValues(True)

        Exit Sub
errlabel:
        errorOut("frmDDText:New", False, True, 0, Nothing)
    End Sub

    Public Overrides Sub ReInitializePropertyPageValues(ByVal ParentPagesToo As Boolean)
        If ParentPagesToo Then MyBase.ReInitializePropertyPageValues(ParentPagesToo)

        On Error GoTo errlabel
        With CType(myDDSubComponent, DDText)
            tmpFontColor = .FontColor
            FillComboBoxFontName(.mFont.Name)
            nbFontSize.Text = .mFont.Size.ToString
            ckBold.Checked = .mFont.Bold
            ckItalic.Checked = .mFont.Italic
            ckUnderline.Checked = .mFont.Underline

            Select Case .Justification
                Case TextJustificationTypes.Center
                    rbJustificationCenter.Checked = True
                Case TextJustificationTypes.Right
                    rbJustificationRight.Checked = True
                Case Else
                    rbJustificationLeft.Checked = True
            End Select

            If .AutoWordWrap Then
                rbAutoWordWrap.Checked = True
            ElseIf .AutoSizeHorizontally Then
                rbAutoSizeHorizontally.Checked = True
            Else
                rbShrinkToText.Checked = True
            End If
        End With
        updateExampleText()
        TabControl1.SelectedTab = tpValue

        Exit Sub
errlabel:
        errorOut("frmDDText:ReInitializePropertyPageValues", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' The font, colour, justification and sizing go first, then the value and the place.
    ''' </summary>
    Protected Overrides Sub applyAll()
        On Error GoTo errlabel

        applyTextTab(CType(myDDSubComponent, DDText))
        MyBase.applyAll()

        Exit Sub
errlabel:
        errorOut("frmDDText:applyAll", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' A font is built only when name, size or style changed. A size of 0 (an emptied box) keeps
    ''' the size the text has.
    ''' </summary>
    Private Sub applyTextTab(ByVal d As DDText)
        d.FontColor = tmpFontColor

        Dim fontName As String = d.mFont.Name
        If cmboFontNames.SelectedIndex <> -1 Then fontName = CStr(cmboFontNames.SelectedItem)
        Dim fontSize As Single = d.mFont.Size
        If CSng(nbFontSize.Text) > 0 Then fontSize = CSng(nbFontSize.Text)
        Dim style As FontStyle = selectedStyle()
        If fontName <> d.mFont.Name Or fontSize <> d.mFont.Size Or style <> d.mFont.Style Then
            d.mFont = New Font(fontName, fontSize, style)
            d.metaFileValid = False
        End If

        If rbJustificationCenter.Checked Then
            d.Justification = TextJustificationTypes.Center
        ElseIf rbJustificationRight.Checked Then
            d.Justification = TextJustificationTypes.Right
        Else
            d.Justification = TextJustificationTypes.Left
        End If

        ' Shrink to Text clears both modes; each other choice sets only its own.
        If rbShrinkToText.Checked Then
            d.ShrinkToText = True
        ElseIf rbAutoSizeHorizontally.Checked Then
            d.AutoWordWrap = False
            d.AutoSizeHorizontally = True
        Else
            d.AutoSizeHorizontally = False
            d.AutoWordWrap = True
        End If
        d.metaFileValid = False
    End Sub

    Private Function selectedStyle() As FontStyle
        Dim style As FontStyle = FontStyle.Regular
        If ckBold.Checked Then style = style Or FontStyle.Bold
        If ckItalic.Checked Then style = style Or FontStyle.Italic
        If ckUnderline.Checked Then style = style Or FontStyle.Underline
        Return style
    End Function

    ''' <summary>
    ''' Lists the installed font families and selects the one named; a font that is not installed
    ''' is listed too, so the text keeps it.
    ''' </summary>
    Private Sub FillComboBoxFontName(ByVal selectFontName As String)
        cmboFontNames.Items.Clear()
        For Each ffamily As FontFamily In New InstalledFontCollection().Families
            cmboFontNames.Items.Add(ffamily.GetName(0))
        Next
        If cmboFontNames.Items.IndexOf(selectFontName) = -1 Then cmboFontNames.Items.Insert(0, selectFontName)
        cmboFontNames.SelectedIndex = cmboFontNames.Items.IndexOf(selectFontName)
    End Sub

    ''' <summary>
    ''' Shows the font, colour and justification picked, in the size picked up to what fits.
    ''' </summary>
    Private Sub updateExampleText()
        Try
            Dim fontName As String = CStr(cmboFontNames.SelectedItem)
            If fontName Is Nothing Then Exit Sub
            Dim size As Single = CSng(nbFontSize.Text)
            If size <= 0 Then size = 12
            lblExampleText.Font = New Font(fontName, Math.Min(size, 24), selectedStyle())
            lblExampleText.ForeColor = tmpFontColor
            pnFontColor.BackColor = tmpFontColor
            If rbJustificationCenter.Checked Then
                lblExampleText.TextAlign = ContentAlignment.MiddleCenter
            ElseIf rbJustificationRight.Checked Then
                lblExampleText.TextAlign = ContentAlignment.MiddleRight
            Else
                lblExampleText.TextAlign = ContentAlignment.MiddleLeft
            End If
        Catch
            ' A font that cannot be built leaves the example as it was.
        End Try
    End Sub

    Private Sub fontChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmboFontNames.SelectedIndexChanged, ckBold.CheckedChanged, ckItalic.CheckedChanged, ckUnderline.CheckedChanged, rbJustificationLeft.CheckedChanged, rbJustificationCenter.CheckedChanged, rbJustificationRight.CheckedChanged
        updateExampleText()
    End Sub

    Private Sub nbFontSize_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nbFontSize.ValueChanged
        updateExampleText()
    End Sub

    Private Sub butFontColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butFontColor.Click
        ColorDialog1.Color = tmpFontColor
        If ColorDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            tmpFontColor = ColorDialog1.Color
        End If
        updateExampleText()
    End Sub
End Class
