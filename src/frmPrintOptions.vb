' Shows a print-options dialog that reads and writes one PrintOptions object handed to the
' constructor, and draws a scaled preview of the label sheet. Load fills the controls from that
' object, lists the installed printers and sets the spinner limits. Changes to the start position,
' the labels per page or the ordering all call updateExample, which draws into a cached bitmap
' that the Paint handler later copies. The Print handler checks the printer and its driver, then
' writes range, ordering, copies, duplicates and page subset back into PrintOptions, and sets
' DialogResult to Abort when a check fails.
Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32

Public Class frmPrintOptions
    Inherits MidaDex.frmRoundedDialog
    ''' <summary>
    ''' Shared with the caller: Load reads the saved choices from it and butPrint_Click writes the
    ''' new ones into it. Almost every handler dereferences it, so it must be set through the
    ''' constructor before the form loads.
    ''' </summary>
    Protected mPrintOptions As PrintOptions

    Public Sub New(ByVal options As PrintOptions)
        InitializeComponent()
        ' Assigned after InitializeComponent, so any control event raised during designer setup
        ' sees Nothing here; nudFirstLabelPositionToPrintOn_ValueChanged tests for that case.
        mPrintOptions = options
    End Sub

    ''' <summary>
    ''' Off-screen copy of the preview. updateExample creates it on its first run and reuses it
    ''' afterwards, replacing it when the size check fails. The Paint handler only copies it to the
    ''' screen.
    ''' </summary>
    Private mBackGroundBMP As Bitmap
    Private Sub pbExample_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbExample.Paint
        On Error GoTo ErrorHandler


        ' No bitmap yet means nothing has been drawn, so the preview is built now; once it exists,
        ' each repaint is a plain image copy with no layout work.
        If mBackGroundBMP Is Nothing Then
            updateExample()
        Else
            e.Graphics.DrawImage(mBackGroundBMP, 0, 0)
        End If

        Exit Sub
ErrorHandler:
        errorOut("frmLabelCreationWizardStockDefinition:pbExample_Paint", False, True, 0, Nothing)
    End Sub

    Public Sub updateExample()
        ' Resume Next lets a bad stock value or drawing error skip single steps instead of leaving
        ' the preview half-built with an error dialog. Hidden forms return at once, so changes
        ' made while Load sets the spinners draw nothing.
        On Error Resume Next
        If Me.Visible = False Then Exit Sub

        ' Pixels per paper unit on each axis. For example, a 200-pixel-wide box and a paper width
        ' of 8 give 25, so a left margin of 0.5 becomes 12.5 pixels.
        Dim ratioX = pbExample.Width / mPrintOptions.LabelStockDefinition.PaperWidth
        Dim ratioY = pbExample.Height / mPrintOptions.LabelStockDefinition.PaperHeight

        Dim marLeft As Single = mPrintOptions.LabelStockDefinition.MarginLeft * ratioX
        Dim marTop As Single = mPrintOptions.LabelStockDefinition.MarginTop * ratioY
        Dim marBot As Single = mPrintOptions.LabelStockDefinition.MarginBottom * ratioY
        Dim marRight As Single = mPrintOptions.LabelStockDefinition.MarginRight * ratioX

        Dim lblSpacingX As Single = mPrintOptions.LabelStockDefinition.horizontalSpacing * ratioX
        Dim lblSpacingY As Single = mPrintOptions.LabelStockDefinition.verticalSpacing * ratioY
        Dim lblW As Single = mPrintOptions.LabelStockDefinition.LabelWidth * ratioX
        Dim lblH As Single = mPrintOptions.LabelStockDefinition.LabelHeight * ratioY

        Dim vertLabels As Integer
        Dim horzLabels As Integer

        Dim newX As Single 'label x value
        Dim newY As Single
        Dim labelNum As Integer

        ' The bitmap is created to match the Graphics of pbExample, so it shares that surface's
        ' resolution.
        If mBackGroundBMP Is Nothing Then
            Dim gTemp As Graphics

            gTemp = Me.pbExample.CreateGraphics
            mBackGroundBMP = New Bitmap(Me.pbExample.Width, Me.pbExample.Height, gTemp)
            gTemp.Dispose()
        Else
            If mBackGroundBMP.Width <> Me.Width Or mBackGroundBMP.Height <> Me.Height Then
                If Not mBackGroundBMP Is Nothing Then mBackGroundBMP.Dispose()

                Dim gTemp As Graphics

                gTemp = Me.pbExample.CreateGraphics
                mBackGroundBMP = New Bitmap(Me.pbExample.Width, Me.pbExample.Height, gTemp)
                gTemp.Dispose()

            End If
        End If

        Dim g As Drawing.Graphics = Drawing.Graphics.FromImage(mBackGroundBMP)

        g.Clear(Color.White)

        ' The path holds two rectangles: the whole area and the print area. FillPath uses the
        ' default alternate fill mode, so only the region between them (the margins) turns gray
        ' and the print area stays white.
        Dim path As New System.Drawing.Drawing2D.GraphicsPath
        path.AddRectangle(New System.Drawing.RectangleF(0, 0, Me.Width, Me.Height))

        'print area

        Dim printAreaWidth As Single = pbExample.Width - marRight - marLeft
        Dim printAreaHeight As Single = pbExample.Height - marBot - marTop
        ' When the margins are negative or leave no room, the whole box counts as the print area.
        ' The width and height are reset to match, so the clipping below uses the full box.
        If marLeft >= 0 And marTop >= 0 And printAreaWidth >= 0 And printAreaHeight >= 0 Then
            path.AddRectangle(New RectangleF(marLeft, marTop, printAreaWidth, printAreaHeight))
        Else
            path.AddRectangle(New RectangleF(0, 0, pbExample.Width, pbExample.Height))
            printAreaWidth = pbExample.Width
            printAreaHeight = pbExample.Height
        End If

        g.FillPath(Brushes.Gainsboro, path)


        ' Horizontal ordering fills a row before moving down, so the outer loop counts rows and
        ' the inner loop counts columns. Vertical ordering swaps the two, so labels run down a
        ' column first.
        If rbHorizontal.Checked = True Then
            vertLabels = mPrintOptions.LabelStockDefinition.RowsPerPage
            horzLabels = mPrintOptions.LabelStockDefinition.ColsPerPage
        Else
            horzLabels = mPrintOptions.LabelStockDefinition.RowsPerPage
            vertLabels = mPrintOptions.LabelStockDefinition.ColsPerPage
        End If

        newY = marTop
        newX = marLeft

        Dim newH As Single 'reduced sizes for labels so that they don't print on the margins
        Dim newW As Single
        Dim numFont As New Font("Arial", 6)
        Dim numFormat As New StringFormat(StringFormatFlags.FitBlackBox)
        For rC As Single = 1 To vertLabels
            For cC As Single = 1 To horzLabels
                ' labelNum counts positions in fill order, so the numbers shown in the preview
                ' follow the chosen ordering.
                labelNum = labelNum + 1

                'reduce down label sizes if they are bigger than the Margins allow.
                If printAreaWidth + marLeft < newX + lblW Then
                    newW = printAreaWidth + marLeft - newX
                Else
                    newW = lblW
                End If

                ' Same clipping on the vertical axis, against marTop plus printAreaHeight.
                If printAreaHeight + marTop < newY + lblH Then
                    newH = printAreaHeight + marTop - newY
                Else
                    newH = lblH
                End If

                ' Only positions from the first position up to first + count - 1 get the label
                ' design. Example: first position 3 and 4 labels per page draw positions 3 to 6;
                ' every other position is shaded and numbered.
                If labelNum >= Convert.ToSingle(Me.nudFirstLabelPositionToPrintOn.Value) And labelNum <= Convert.ToSingle(Me.nudFirstLabelPositionToPrintOn.Value + Me.nudLabelsToPrintPerPage.Value - 1) Then
                    mPrintOptions.LabelComponent1.DDCanvas1.drawLabel(g, newX, newY, newW, newH)

                    ' The first printed position gets a red outline so the start position stands
                    ' out; the rest of the printed run is outlined in gray.
                    If labelNum = Convert.ToSingle(Me.nudFirstLabelPositionToPrintOn.Value) Then
                        g.DrawRectangle(Pens.Red, newX, newY, newW, newH)
                    Else
                        g.DrawRectangle(Pens.Gray, newX, newY, newW, newH)
                    End If
                Else
                    ' Skipped positions are filled light gray and show their number, so the user
                    ' can see which sheet position each spinner value means.
                    g.FillRectangle(Brushes.LightGray, newX, newY, newW, newH)
                    g.DrawString(CStr(labelNum), numFont, Brushes.Black, New System.Drawing.RectangleF(newX, newY, newW, newH), numFormat)
                    g.DrawRectangle(Pens.Black, newX, newY, newW, newH)
                End If

                ' The step uses the possibly clipped width or height, so a narrowed label shortens
                ' the advance to the next one.
                If rbHorizontal.Checked = True Then
                    newX = newX + newW + lblSpacingX
                Else
                    newY = newY + newH + lblSpacingY
                End If

            Next
            ' After each inner run, horizontal mode moves down one row and returns to the left
            ' margin. Vertical mode moves right one column and returns to the top margin.
            If rbHorizontal.Checked = True Then
                newY = newY + newH + lblSpacingY
                newX = marLeft
            Else
                newX = newX + newW + lblSpacingX
                newY = marTop
            End If
        Next
        numFormat.Dispose()
        numFont.Dispose()
        ' The bitmap is copied straight to the screen only when the form is taller than 320
        ' pixels; otherwise the new image waits for the next Paint.
        If Me.Height > 320 Then
            Dim g2 As Drawing.Graphics
            g2 = Me.pbExample.CreateGraphics

            g2.DrawImage(mBackGroundBMP, 0, 0)
            g2.Dispose()

        End If
        ' The path and the bitmap's Graphics are disposed here, but the bitmap itself stays cached
        ' in mBackGroundBMP.
        path.Dispose()
        g.Dispose()


    End Sub

    Private Sub nudFirstLabelPositionToPrintOn_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudFirstLabelPositionToPrintOn.ValueChanged
        If mPrintOptions Is Nothing Then Exit Sub
        ' The labels-per-page limit is the positions left on the sheet from the chosen start.
        ' Example: 3 rows by 10 columns with start 5 gives 30 - 5 + 1 = 26. A lower Maximum clamps
        ' the current value down, which raises its ValueChanged and redraws.
        Me.nudLabelsToPrintPerPage.Maximum = mPrintOptions.LabelStockDefinition.RowsPerPage * mPrintOptions.LabelStockDefinition.ColsPerPage - Me.nudFirstLabelPositionToPrintOn.Value + 1

        ' The test is true when the count is more than the positions left (more than 25 in the
        ' example), and the count is then set to the full remainder of 26.
        If mPrintOptions.LabelStockDefinition.RowsPerPage * mPrintOptions.LabelStockDefinition.ColsPerPage - Me.nudFirstLabelPositionToPrintOn.Value - Me.nudLabelsToPrintPerPage.Value < 0 Then
            Me.nudLabelsToPrintPerPage.Value = mPrintOptions.LabelStockDefinition.RowsPerPage * mPrintOptions.LabelStockDefinition.ColsPerPage - Me.nudFirstLabelPositionToPrintOn.Value + 1
        End If

        Me.nudLabelsToPrintPerPage.Maximum = mPrintOptions.LabelStockDefinition.RowsPerPage * mPrintOptions.LabelStockDefinition.ColsPerPage - Me.nudFirstLabelPositionToPrintOn.Value + 1

        ' Redraws once more so the preview reflects the new start position even if the count did
        ' not change.
        updateExample()
    End Sub
    ''' <summary>
    ''' Set to True when butAdvanced expands the form to show gbAdvanced and False when it
    ''' collapses.
    ''' </summary>
    Private isClosed As Boolean
    Private Sub butAdvanced_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAdvanced.Click

        ' Expands whenever the height is not the expanded height or the flag says collapsed, so
        ' the first click always opens the advanced area. It collapses only when both show the
        ' expanded state.
        If Me.ClientSize.Height <> Me.gbAdvanced.Top + gbAdvanced.Height + Me.butAdvanced.Height + 20 Or isClosed = False Then
            isClosed = True

            Me.butAdvanced.Text = "Advanced <<"
            ' The expanded height fits gbAdvanced plus room below it for the buttons; frmResize
            ' tests for this same sum to decide where the buttons go.
            Me.ClientSize = New System.Drawing.Size(Me.ClientSize.Width, Me.gbAdvanced.Top + gbAdvanced.Height + Me.butAdvanced.Height + 20)

        Else
            isClosed = False
            Me.butAdvanced.Text = "Advanced >>"
            Me.ClientSize = New System.Drawing.Size(Me.ClientSize.Width, Me.butAdvanced.Top + butAdvanced.Height + 10)
        End If
        ' Called after every height change, so it runs with the new client size.
        MAKE_Rounded(True)
    End Sub

    Private Sub nudLabelsToPrintPerPage_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLabelsToPrintPerPage.ValueChanged
        updateExample()
    End Sub

    Private Sub frmResize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        On Error GoTo ErrorHandler
        If Me.Visible = False Then Exit Sub
        ' The width is pinned to the right edge of butCancel plus 10 pixels, so any horizontal
        ' resize snaps back.
        If Me.ClientSize.Width <> Me.butCancel.Left + Me.butCancel.Width + 10 Then
            Me.ClientSize = New System.Drawing.Size(Me.butCancel.Left + Me.butCancel.Width + 10, Me.ClientSize.Height)
        End If
        ' At the expanded height, Print and Cancel move below gbAdvanced. Otherwise they sit level
        ' with butAdvanced at the bottom of the collapsed form.
        If Me.gbAdvanced.Visible = True And Me.ClientSize.Height = Me.gbAdvanced.Top + gbAdvanced.Height + Me.butAdvanced.Height + 20 Then
            Me.butPrint.Top = Me.gbAdvanced.Top + gbAdvanced.Height + 10
            Me.butCancel.Top = Me.butPrint.Top
        Else
            If Me.gbAdvanced.Visible = True Then
                Me.butCancel.Top = Me.butAdvanced.Top
                Me.butPrint.Top = Me.butAdvanced.Top
            End If

        End If

        Exit Sub
ErrorHandler:
        errorOut("frmPrintOptions:frmResize", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Returns False only when a warning dialog is shown and the user does not choose OK. Printers
    ''' with a matching stored stamp, registry read errors and drivers that match no pattern all
    ''' return True.
    ''' </summary>
    Private Function isDriverOK(ByVal printerName As String) As Boolean
        Dim w32Version As AssemblyFileVersionAttribute = CType(Attribute.GetCustomAttribute(System.Reflection.Assembly.GetExecutingAssembly(), GetType(AssemblyFileVersionAttribute)), AssemblyFileVersionAttribute)
        Dim stamp As String = w32Version.Version
        stamp = stamp.Replace(".", "")
        Dim companyName As String = "MidaDex"

        Dim regKey As RegistryKey
        Dim stampDriverOK As String

        Try
            regKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\\" & companyName & "\\Barcode Label Software\\StopWarningPrinters", False)
            If Not regKey Is Nothing Then

                ' Backslashes are removed from the printer name before it is used as the value
                ' name, so a network name like \\host\queue is stored as hostqueue. A missing
                ' value reads as an empty string and so does not match the stamp.
                stampDriverOK = regKey.GetValue(printerName.Replace("\", ""), "").ToString
                regKey.Close()

                If stampDriverOK = "" Then
                    'stamp has not been set
                ElseIf stampDriverOK <> stamp Then
                    'the stamp in the registry is from a different version
                Else
                    Return True
                End If
            End If
        Catch
            ' Any registry failure is treated as a driver that needs no warning, and printing goes
            ' on.
            Return True
        End Try

        Dim isWarnableDriver As Boolean = False
        Try
            ' Driver lookup errors are swallowed by the empty Catch, which leaves isWarnableDriver
            ' False, so no warning is shown.
            Dim driverPathUsed As String = PrinterSpecs.getDriverPathForPrinter(printerName)

            Dim driverFileName As String = Path.GetFileName(driverPathUsed)

            Dim warningStrings As New Microsoft.VisualBasic.Collection
            warningStrings.Add("ldapmntu.dll")
            warningStrings.Add("ldapmnts.dll")
            warningStrings.Add("ldapm64u.dll")
            warningStrings.Add("ldapm64s.dll")

            For Each warningString As String In warningStrings
                ' InStr with CompareMethod.Text matches the listed names anywhere in the file
                ' name, ignoring case.
                If InStr(driverFileName, warningString, CompareMethod.Text) > 0 Then
                    isWarnableDriver = True
                    Exit For
                End If
            Next

            If isWarnableDriver = False Then
                ' Second pattern: a name that starts with one of three prefixes and ends in 50.dll
                ' or 56.dll, ignoring case, e.g. "IMCX56.DLL" matches.
                If (driverFileName.StartsWith("dmx", StringComparison.OrdinalIgnoreCase) Or _
                     driverFileName.StartsWith("imc", StringComparison.OrdinalIgnoreCase) _
                      Or driverFileName.StartsWith("zeb", StringComparison.OrdinalIgnoreCase)) _
                       And (driverFileName.EndsWith("50.dll", StringComparison.OrdinalIgnoreCase) Or driverFileName.EndsWith("56.dll", StringComparison.OrdinalIgnoreCase)) Then
                    isWarnableDriver = True
                End If
            End If

        Catch
        End Try

        If isWarnableDriver Then
            Dim frm2 As New frmPrinterWarning
            If frm2.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                ' Ticking the box stores the current stamp for this printer, so the warning stays
                ' off until the version stamp changes. The key is created if it is not there yet.
                If frm2.ckDisableWarning.Checked = True Then
                    regKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\\" & companyName & "\\Barcode Label Software\\StopWarningPrinters", True)
                    If regKey Is Nothing Then
                        regKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\\" & companyName & "\\Barcode Label Software\\StopWarningPrinters")
                    End If
                    regKey.SetValue(printerName.Replace("\", ""), stamp)
                    regKey.Close()
                End If
                Return True
            Else
                Return False
            End If
        End If


        Return True
    End Function
    Private Sub butPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPrint.Click
        On Error GoTo ErrorHandler
        Me.Cursor = Cursors.WaitCursor

        ' Recorded before any check, so this flag is set on the options even when printing is then
        ' aborted.
        mPrintOptions.rememberLastUsedOptions = Me.ckRememberSettings.Checked

        If Me.cmboPrinter.SelectedIndex = -1 Then
            MsgBox("First select a valid printer.", MsgBoxStyle.Information)
            ' Setting DialogResult on a modal form closes it, so Abort hands control back to the
            ' caller with no print settings applied.
            Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            Exit Sub
        End If
        ' The printer name comes from the combo text, which populatePrinters fills with installed
        ' printer names.
        Dim printerName As String = Me.cmboPrinter.GetItemText(Me.cmboPrinter.Items(Me.cmboPrinter.SelectedIndex))
        If Not isDriverOK(printerName) Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            Exit Sub
        End If

        Dim firstLabelNumberToPrint As Integer
        Dim lastLabelNumberToPrint As Integer

        With mPrintOptions.PrintRangeDefinition
            If rbAll.Checked Then
                .printRangeType = printRangeTypes.all
                firstLabelNumberToPrint = 1
                Dim i As Integer
                'set the amount of labels to print if the data source is populated
                If .getCanvas.ExternalDataSet Is Nothing Then
                    lastLabelNumberToPrint = 1
                ElseIf .getCanvas.ExternalData(1).linkedDataTable Is Nothing Then
                    lastLabelNumberToPrint = 1
                Else
                    lastLabelNumberToPrint = 1
                    For i = 1 To .getCanvas.ExternalDataSet.AllLinkedData.Count
                        If Not IsNothing(.getCanvas.ExternalData(i).linkedDataTable) Then
                            If lastLabelNumberToPrint < .getCanvas.ExternalData(i).linkedDataTable.Rows.Count Then
                                lastLabelNumberToPrint = .getCanvas.ExternalData(i).linkedDataTable.Rows.Count
                            End If
                        End If
                    Next i
                End If
                If .setPrintRange(firstLabelNumberToPrint, lastLabelNumberToPrint) = False Then
                    Me.DialogResult = System.Windows.Forms.DialogResult.Abort
                    Exit Sub 'setPrintRange shows error
                End If
            ElseIf rbCurrent.Checked = True Then
                ' Current prints just the label the canvas is showing, as a one-label range.
                firstLabelNumberToPrint = .getCanvas.currentLabelNumber
                lastLabelNumberToPrint = .getCanvas.currentLabelNumber
                .printRangeType = printRangeTypes.current
                If .setPrintRange(firstLabelNumberToPrint, lastLabelNumberToPrint) = False Then
                    Me.DialogResult = System.Windows.Forms.DialogResult.Abort
                    Exit Sub 'setPrintRange shows error
                End If
            ElseIf rbRange.Checked Then
                .printRangeType = printRangeTypes.range
                ' Blank or non-numeric range text falls back to 1, and negatives are turned
                ' positive, so "-7" gives 7.
                If Me.nudFirstLabel.Text = "" Or IsNumeric(nudFirstLabel.Text) = False Then
                    firstLabelNumberToPrint = 1
                Else
                    firstLabelNumberToPrint = Math.Abs(CInt(nudFirstLabel.Text))
                End If

                If Me.nudLastLabel.Text = "" Or IsNumeric(nudLastLabel.Text) = False Then
                    lastLabelNumberToPrint = 1
                Else
                    lastLabelNumberToPrint = Math.Abs(CInt(nudLastLabel.Text))
                End If
                If .setPrintRange(firstLabelNumberToPrint, lastLabelNumberToPrint) = False Then
                    Me.DialogResult = System.Windows.Forms.DialogResult.Abort
                    Exit Sub 'setPrintRange shows error
                End If
            Else
                MsgBox("Unsupported Print Range")
            End If

            If rbHorizontal.Checked Then
                .printOrdering = printOrderingTypes.horizontal
            ElseIf rbVertical.Checked Then
                .printOrdering = printOrderingTypes.vertical
            Else
                MsgBox("Unsupported Ordering")
            End If
            ' Copies fall back to 1 and duplicates to 0 when their text is blank or not numeric.
            If Me.nudCopies.Text = "" Or IsNumeric(nudCopies.Text) = False Then
                .copies = 1
            Else
                .copies = Math.Abs(CShort(nudCopies.Text))
            End If
            .collate = Me.ckCollate.Checked

            If Me.nudDuplicates.Text = "" Or IsNumeric(nudDuplicates.Text) = False Then
                .duplicates = 0
            Else
                .duplicates = Math.Abs(CInt(nudDuplicates.Text))
            End If

        End With

        ' These spinner values decide which sheet positions are used on each page, matching what
        ' the preview showed.
        mPrintOptions.FirstLabelStockPosition = Convert.ToInt32(Me.nudFirstLabelPositionToPrintOn.Value)
        mPrintOptions.LabelsToPrintPerPage = Convert.ToInt32(Me.nudLabelsToPrintPerPage.Value)
        mPrintOptions.UseSubsetForFirstPageOnly = Me.ckUseSubsetOnFirstPageOnly.Checked
        mPrintOptions.PrinterName = printerName

        ' Counts the labels in the range; more than 100 (e.g. 1 to 150) stores the day before
        ' today as LastFreePopup under the user's Software key.
        If lastLabelNumberToPrint - firstLabelNumberToPrint + 1 > 100 Then
            'popup once the next day
            Dim now As Date = DateTime.Now
            Dim regKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software", True)
            regKey.CreateSubKey("MidaDex.com\\LinearFormsControl")
            regKey = Registry.CurrentUser.OpenSubKey("Software\\MidaDex.com\\LinearFormsControl", True)
            regKey.SetValue("LastFreePopup", now.Date.AddDays(-1))
        End If

        If Me.butPrint.Text = "Print Preview" Then
            ' Pages are labels divided by labels per page. Example: 30,030 labels at 30 per page
            ' is 1,001 pages, so the preview is refused.
            If ((lastLabelNumberToPrint - firstLabelNumberToPrint + 1) / mPrintOptions.LabelsToPrintPerPage) > 1000 Then
                MsgBox("The maximum pages allowed to preview is 1000.", MsgBoxStyle.Information)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End If

        Me.Cursor = Cursors.Default
        Exit Sub
ErrorHandler:
        errorOut("frmPrintOptions:butOK_Click", False, True, 0, Nothing)
    End Sub


    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        On Error GoTo ErrorHandler
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

        Exit Sub
ErrorHandler:
        errorOut("frmPrintOptions:butCancel_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Lists every installed printer, then selects the entry whose text equals the saved printer
    ''' name. If none matches, SelectedIndex stays at -1 and Print asks the user to choose one.
    ''' </summary>
    Private Sub populatePrinters(ByRef mCmboPrinter As ComboBox)
        On Error GoTo ErrorHandler
        With mCmboPrinter
            Dim i As Integer
            Dim printer As String
            For Each printer In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                .Items.Add(printer)
            Next

            For i = 0 To .Items.Count - 1
                If .GetItemText(.Items(i)) = mPrintOptions.PrinterName Then
                    .SelectedIndex = i
                End If
            Next
        End With
        Exit Sub
ErrorHandler:
        errorOut("frmPrintOptions:populatePrinters", False, False, 0, Nothing)
    End Sub

    Private Sub frmPrintOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo ErrorHandler
        ' Returns at once in the designer, where mPrintOptions is not available.
        If isDesignMode Then Exit Sub

        MidaDexApp.alignLabelRightOfControl(Me.lblVertical, Me.rbVertical)
        MidaDexApp.alignLabelRightOfControl(Me.lblHorizontal, Me.rbHorizontal)
        MidaDexApp.alignLabelRightOfControl(Me.lblAll, Me.rbAll)
        MidaDexApp.alignLabelRightOfControl(Me.lblCurrent, Me.rbCurrent)
        MidaDexApp.alignLabelRightOfControl(Me.lblRange, Me.rbRange)

        MidaDexApp.alignLabelLeftWithControl(Me.lblPaperType, Me.cmboPrinter)
        MidaDexApp.alignLabelLeftOfControl(Me.lblPrinterName, Me.cmboPrinter)
        MidaDexApp.alignLabelLeftOfControl(Me.lblPaperTypeLabel, Me.lblPaperType)

        MidaDexApp.alignLabelLeftOfControl(Me.lblFirstLabel, Me.nudFirstLabel)
        MidaDexApp.alignLabelLeftOfControl(Me.lblLastLabel, Me.nudLastLabel)
        MidaDexApp.alignLabelLeftOfControl(Me.lblDuplicates, Me.nudDuplicates)

        MidaDexApp.alignLabelLeftOfControl(Me.lblCopies, Me.nudCopies)
        MidaDexApp.alignLabelLeftOfControl(Me.lblCollate, Me.ckCollate)

        MidaDexApp.alignLabelLeftOfControl(Me.lblFirstLabelPositionToPrintOn, Me.nudFirstLabelPositionToPrintOn)
        MidaDexApp.alignLabelLeftOfControl(Me.lblLabelsToPrintPerPage, Me.nudLabelsToPrintPerPage)

        MidaDexApp.alignLabelLeftOfControl(Me.lblUseSubsetOnFirstPageOnly, Me.ckUseSubsetOnFirstPageOnly)
        MidaDexApp.alignLabelLeftOfControl(Me.lblRememberSettings, Me.ckRememberSettings)

        ' Hides the page-range, selection and print-to-file parts of the system dialog, since the
        ' range is chosen on this form.
        Me.PrintDialog1.UseEXDialog = False
        Me.PrintDialog1.AllowCurrentPage = False
        Me.PrintDialog1.AllowSelection = False
        Me.PrintDialog1.AllowSomePages = False
        Me.PrintDialog1.AllowPrintToFile = False

        populatePrinters(Me.cmboPrinter)

        ' The dialog gets a clone, so changes in it reach PrintOptions only through the OK path in
        ' butPrinterProperties_Click.
        Me.PrintDialog1.PrinterSettings = mPrintOptions.getPrintSettings.Clone


        Me.lblPaperType.Text = mPrintOptions.LabelStockDefinition.PaperName

        With mPrintOptions.PrintRangeDefinition
            Me.nudFirstLabel.Text = CStr(.firstLabelToPrint)
            Me.nudLastLabel.Text = CStr(.lastLabelToPrint)
            'Default to previous selection
            Select Case .printRangeType
                Case printRangeTypes.all
                    ' "All" needs a populated data table. Without an external data set, a first
                    ' link or its table, the option is hidden and the form falls back to Range.
                    If .getCanvas.ExternalDataSet Is Nothing Then
                        Me.rbAll.Visible = False
                        Me.lblAll.Visible = False
                        Me.rbRange.Checked = True
                    ElseIf .getCanvas.ExternalData(1) Is Nothing Then
                        Me.rbAll.Visible = False
                        Me.lblAll.Visible = False
                        Me.rbRange.Checked = True
                    ElseIf .getCanvas.ExternalData(1).linkedDataTable Is Nothing Then
                        Me.rbAll.Visible = False
                        Me.lblAll.Visible = False
                        Me.rbRange.Checked = True
                    Else
                        Me.rbAll.Checked = True
                    End If
                Case printRangeTypes.current
                    Me.rbCurrent.Checked = True
                Case printRangeTypes.range
                    Me.rbRange.Checked = True
                Case Else
                    MsgBox("Unsupported Print Range")
            End Select


            If Not .getCanvas.ExternalDataSet Is Nothing Then
                If Not .getCanvas.ExternalData(1) Is Nothing Then
                    If Not .getCanvas.ExternalData(1).linkedDataTable Is Nothing Then
                        'set the amount of labels to print if the data source is populated
                        Dim i As Integer

                        Dim maxLabels As Integer = 1
                        ' The last-label spinner is capped at the largest row count among the
                        ' linked tables, the same count the Print handler uses for "All".
                        For i = 1 To .getCanvas.ExternalDataSet.AllLinkedData.Count
                            If Not .getCanvas.ExternalData(i).linkedDataTable Is Nothing Then
                                If maxLabels < .getCanvas.ExternalData(i).linkedDataTable.Rows.Count Then
                                    maxLabels = .getCanvas.ExternalData(i).linkedDataTable.Rows.Count
                                End If
                            End If
                        Next i

                        Me.nudLastLabel.Maximum = maxLabels
                    End If
                End If
            End If
            ' Start and end boxes are shown only for Range, matching the chosen option.
            Me.nudFirstLabel.Visible = Me.rbRange.Checked
            Me.nudLastLabel.Visible = Me.rbRange.Checked
            Me.lblFirstLabel.Visible = Me.rbRange.Checked
            Me.lblLastLabel.Visible = Me.rbRange.Checked


            If .printOrdering = printOrderingTypes.horizontal Then
                Me.rbHorizontal.Checked = True
            ElseIf .printOrdering = printOrderingTypes.vertical Then
                Me.rbVertical.Checked = True
            Else
                MsgBox("Unsupported Ordering")
            End If
            Me.nudCopies.Text = CStr(.copies)
            Me.nudDuplicates.Text = CStr(.duplicates)
            Me.ckCollate.Checked = .collate

            ' Collate only matters with more than one copy, so it is disabled when copies read
            ' "1".
            If nudCopies.Text = "1" Then
                ckCollate.Enabled = False
                lblCollate.Enabled = False
            Else
                ckCollate.Enabled = True
                lblCollate.Enabled = True
            End If

            ' The start position is set before its Maximum, which raises ValueChanged; that
            ' handler then sizes the labels-per-page limit. The next lines start each page at
            ' position 1 and fill the whole sheet, e.g. 3 by 10 gives 30.
            nudFirstLabelPositionToPrintOn.Value = 1
            nudFirstLabelPositionToPrintOn.Maximum = mPrintOptions.LabelStockDefinition.RowsPerPage * mPrintOptions.LabelStockDefinition.ColsPerPage
            nudLabelsToPrintPerPage.Maximum = mPrintOptions.LabelStockDefinition.RowsPerPage * mPrintOptions.LabelStockDefinition.ColsPerPage
            nudLabelsToPrintPerPage.Value = mPrintOptions.LabelStockDefinition.RowsPerPage * mPrintOptions.LabelStockDefinition.ColsPerPage

        End With

        Exit Sub
ErrorHandler:
        errorOut("frmPrintOptions:frmPrintOptions_Load", False, True, 0, Nothing)
    End Sub

    Private Sub rangeTypeSelect(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCurrent.Click, rbAll.Click, rbRange.Click
        On Error GoTo ErrorHandler
        ' Shows the start and end boxes only while Range is checked.
        Me.lblFirstLabel.Visible = Me.rbRange.Checked
        Me.lblLastLabel.Visible = Me.rbRange.Checked

        Me.nudFirstLabel.Visible = Me.rbRange.Checked
        Me.nudLastLabel.Visible = Me.rbRange.Checked

        Exit Sub
ErrorHandler:
        errorOut("frmPrintOptions:rangeTypeSelect", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Fires for both radios when the ordering changes, so the preview redraws in the new fill
    ''' order.
    ''' </summary>
    Private Sub rbOrientation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbHorizontal.CheckedChanged, rbVertical.CheckedChanged
        updateExample()
    End Sub

    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        On Error GoTo ErrorHandler
        ' Escape cancels the dialog the same way butCancel does; F1 opens the help file.
        If e.KeyValue = Keys.Escape Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        ElseIf e.KeyCode = Keys.F1 Then
            HelpFile.Open()
        End If

        Exit Sub
ErrorHandler:
        errorOut("frmPrintOptions:OnKeyUp", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Numeric text within the Integer range becomes its rounded absolute value, anything else
    ''' fallback. Writing Text raises TextChanged once more; that second pass finds a numeric text
    ''' and leaves it unchanged, so the handlers do not loop. CInt rounds fractions, so "2.5"
    ''' becomes 2.
    ''' </summary>
    Private Shared Sub keepWholeNumber(ByVal box As Control, ByVal fallback As String)
        If IsNumeric(box.Text) AndAlso Math.Abs(CDbl(box.Text)) <= Integer.MaxValue Then
            box.Text = CStr(Math.Abs(CInt(box.Text)))
        Else
            box.Text = fallback
        End If
    End Sub

    ''' <summary>
    ''' Blank or invalid text resets to "1", so the range always has a usable bound.
    ''' </summary>
    Private Sub nudFirstLabel_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudFirstLabel.TextChanged
        keepWholeNumber(nudFirstLabel, "1")
    End Sub
    Private Sub nudLastLabel_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLastLabel.TextChanged
        keepWholeNumber(nudLastLabel, "1")
    End Sub

    ''' <summary>
    ''' Duplicates default to "0" rather than "1", because zero extra duplicates is the neutral
    ''' value.
    ''' </summary>
    Private Sub nudDuplicates_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudDuplicates.TextChanged
        keepWholeNumber(nudDuplicates, "0")
    End Sub

    Private Sub nudCopies_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudCopies.TextChanged
        keepWholeNumber(nudCopies, "1")

        ' The check runs after the text is cleaned, so "1.2" is rounded to "1" before collate is
        ' disabled.
        If nudCopies.Text = "1" Then
            ckCollate.Enabled = False
        Else
            ckCollate.Enabled = True
        End If

    End Sub

    Private Sub butPrinterProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPrinterProperties.Click
        ' The system dialog opens on the printer chosen in the combo, not the one saved in the
        ' options.
        Me.PrintDialog1.PrinterSettings.PrinterName = Me.cmboPrinter.GetItemText(Me.cmboPrinter.SelectedItem)

        If Me.PrintDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            ' On OK the chosen settings go straight into PrintOptions, and the combo is reselected
            ' to the printer picked in the dialog.
            mPrintOptions.PrintDocument1.PrinterSettings = Me.PrintDialog1.PrinterSettings
            mPrintOptions.PrinterName = Me.PrintDialog1.PrinterSettings.PrinterName
            Dim i As Integer
            With Me.cmboPrinter
                For i = 0 To .Items.Count - 1
                    If .GetItemText(.Items(i)) = mPrintOptions.PrinterName Then
                        .SelectedIndex = i
                    End If
                Next
            End With
        End If
    End Sub

    Private Sub lblAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblAll.Click
        ' Setting Checked in code does not raise the radio's Click event, so the range-box
        ' visibility from rangeTypeSelect is repeated here.
        rbAll.Checked = True
        Me.lblFirstLabel.Visible = Me.rbRange.Checked
        Me.lblLastLabel.Visible = Me.rbRange.Checked

        Me.nudFirstLabel.Visible = Me.rbRange.Checked
        Me.nudLastLabel.Visible = Me.rbRange.Checked
    End Sub

    Private Sub lblRange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblRange.Click
        ' Same reason as in lblAll_Click: checking Range in code needs its own visibility update.
        rbRange.Checked = True
        Me.lblFirstLabel.Visible = Me.rbRange.Checked
        Me.lblLastLabel.Visible = Me.rbRange.Checked

        Me.nudFirstLabel.Visible = Me.rbRange.Checked
        Me.nudLastLabel.Visible = Me.rbRange.Checked
    End Sub
    Private Sub lblCurrent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCurrent.Click
        ' Same reason as in lblAll_Click: checking Current in code needs its own visibility
        ' update.
        rbCurrent.Checked = True
        Me.lblFirstLabel.Visible = Me.rbRange.Checked
        Me.lblLastLabel.Visible = Me.rbRange.Checked

        Me.nudFirstLabel.Visible = Me.rbRange.Checked
        Me.nudLastLabel.Visible = Me.rbRange.Checked
    End Sub
    Private Sub lblHorizontal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblHorizontal.Click
        ' Checking the radio raises CheckedChanged, which redraws the preview, so nothing else is
        ' needed here.
        rbHorizontal.Checked = True
    End Sub

    Private Sub lblVertical_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblVertical.Click
        rbVertical.Checked = True
    End Sub

    Private Sub lblCollate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCollate.Click
        ' Lets a click on the caption toggle the checkbox, as if the box itself had been clicked.
        Me.ckCollate.Checked = Not Me.ckCollate.Checked
    End Sub


    Private Sub lblUseSubsetOnFirstPageOnly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblUseSubsetOnFirstPageOnly.Click
        Me.ckUseSubsetOnFirstPageOnly.Checked = Not Me.ckUseSubsetOnFirstPageOnly.Checked
    End Sub
End Class
