Imports System.Diagnostics
Imports System.IO
Imports System.Reflection

''' <summary>
''' Printing: the range rules, where the labels land on a sheet (3 columns by 4 rows of 2.5 x 2 in
''' labels on Letter, margins 0.25 / 0.5 in, gaps 0.25 / 0.5 in) and a real print to the CUPS queue
''' PDF (cups-pdf writes each job as a PDF into ~/PDF). Labels are filled blue so their places show.
''' </summary>
Public Class PrintingTests
    Implements IDisposable

    ''' <summary>The main windows a test opened close at its end (their labels unsaved), so later tests meet none.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        AsUser(Sub()
                   For Each main As Form In Application.OpenForms.OfType(Of frmMidaDexMain)().ToList()
                       main.Close()
                       main.Dispose()
                   Next
               End Sub)
    End Sub

    ''' <summary>Reads a Friend field or property (DesignSpace1, LabelComponent1, PrintingLayout, DDCanvas1).</summary>
    Private Shared Function Inner(ByVal o As Object, ByVal name As String) As Object
        Const flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly
        Dim t As Type = o.GetType()
        While t IsNot Nothing
            Dim p As PropertyInfo = t.GetProperty(name, flags)
            If p IsNot Nothing Then Return p.GetValue(o, Nothing)
            Dim f As FieldInfo = t.GetField(name, flags)
            If f IsNot Nothing Then Return f.GetValue(o)
            t = t.BaseType
        End While
        Throw New MissingMemberException(o.GetType().Name, name)
    End Function

    ''' <summary>
    ''' Runs act as a user meets the dialogs: message boxes and error displays are read and closed,
    ''' the demo reminder is left to the assembly-wide watcher, and each print options dialog that
    ''' opens is handed to fillOptions where one is given (the n-th dialog gets n), a file dialog is
    ''' given saveAs. Returns the texts of the messages.
    ''' </summary>
    Private Shared Function AsUser(ByVal act As Action, Optional ByVal fillOptions As Action(Of Form, Integer) = Nothing, Optional ByVal saveAs As String = Nothing) As List(Of String)
        Dim seen As New List(Of String)
        Dim handled As New List(Of Form)
        TestSupport.WhileTicking(Sub()
                                    For Each f As Form In Application.OpenForms
                                        If f.GetType().Name = "MessageBoxForm" Then
                                            seen.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                                            Dim no As Button = f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = "No")
                                            If no Is Nothing Then f.Close() Else no.PerformClick() ' not saving a test's label
                                            Exit For
                                        ElseIf TypeOf f Is frmErrorDisplay Then
                                            seen.Add(f.Controls.Find("txDescr", True)(0).Text)
                                            f.Close()
                                            Exit For
                                        ElseIf fillOptions IsNot Nothing AndAlso TypeOf f Is frmPrintOptions AndAlso f.Visible AndAlso Not handled.Contains(f) Then
                                            handled.Add(f)
                                            Dim n As Integer = handled.Count, dialog As Form = f
                                            ' After this tick, so the timer goes on answering what the dialog opens.
                                            f.BeginInvoke(New MethodInvoker(Sub() fillOptions(dialog, n)))
                                            Exit For
                                        ElseIf f.GetType().Name = "DialogForm" AndAlso f.Visible AndAlso Not handled.Contains(f) Then
                                            Dim save As Button = TestSupport.FillFileDialog(f, saveAs)
                                            If save Is Nothing Then Exit For
                                            handled.Add(f)
                                            f.BeginInvoke(New MethodInvoker(AddressOf save.PerformClick))
                                            Exit For
                                        End If
                                    Next
                                End Sub, act)
        Return seen
    End Function

    Private Shared Function Find(ByVal f As Form, ByVal name As String) As Control
        Return f.Controls.Find(name, True)(0)
    End Function

    ''' <summary>A label document in the main window on the sheet stock above, its labels blue.</summary>
    Private Shared Function NewDocument() As PrintOptions
        Dim layout As PrintOptions = Nothing
        AsUser(Sub()
                   Dim main As New frmMidaDexMain("")
                   main.Show()
                   Dim doc As New frmMidaDexDocument()
                   doc.MdiParent = main
                   doc.Show()
                   Application.DoEvents()
                   layout = Inner(Inner(Inner(doc, "DesignSpace1"), "LabelComponent1"), "PrintingLayout")
                   Assert.True(layout.LabelStockDefinition.setDimensions(3, 4, 2.5, 2, 0.25, 0.5, 0.25, 0.5, 0.5, 0.25, 8.5, 11, "Letter", supportedUnits.inch, False))
                   Assert.True(layout.attemptToSetPageSizeForCurrentPrinter(layout.LabelStockDefinition.PaperSize))
                   layout.LabelComponent1.DDCanvas1.labelColor = Color.Blue
               End Sub)
        Return layout
    End Function

    ''' <summary>
    ''' Fills the print options as a user: range first to last, copies, first position, duplicates,
    ''' ordering; beforePrint, where given, runs just before Print is pressed.
    ''' </summary>
    Private Shared Function Options(ByVal first As String, ByVal last As String, Optional ByVal copies As Integer = 1, Optional ByVal position As Integer = 1, Optional ByVal duplicates As Integer = 0, Optional ByVal vertical As Boolean = False, Optional ByVal beforePrint As Action(Of Form) = Nothing) As Action(Of Form, Integer)
        Return Sub(f, n)
                   If n > 1 Then ' the dialog came back after a refused range: the user gives up
                       CType(Find(f, "butCancel"), Button).PerformClick()
                       Return
                   End If
                   CType(Find(f, "rbRange"), RadioButton).Checked = True
                   Find(f, "nudFirstLabel").Text = first
                   Find(f, "nudLastLabel").Text = last
                   Find(f, "nudCopies").Text = CStr(copies)
                   Find(f, "nudDuplicates").Text = CStr(duplicates)
                   CType(Find(f, If(vertical, "rbVertical", "rbHorizontal")), RadioButton).Checked = True
                   CType(Find(f, "nudFirstLabelPositionToPrintOn"), NumericUpDown).Value = position
                   If beforePrint IsNot Nothing Then beforePrint(f)
                   CType(Find(f, "butPrint"), Button).PerformClick()
               End Sub
    End Function

    ''' <summary>Pages as the print preview draws them (PreviewPrintController, as PrintPreviewDialog uses).</summary>
    Private Shared Function PreviewPages(ByVal layout As PrintOptions) As List(Of Bitmap)
        Dim controller As New Printing.PreviewPrintController
        Dim saved As Printing.PrintController = layout.PrintDocument1.PrintController
        layout.PrintDocument1.PrintController = controller
        AsUser(Sub() layout.PrintDocument1.Print())
        layout.PrintDocument1.PrintController = saved
        Return controller.GetPreviewPageInfo().Select(Function(p) New Bitmap(p.Image)).ToList()
    End Function

    ''' <summary>Which of the 12 places (row by row) hold a label: "1" where the place is mostly blue.</summary>
    Private Shared Function Places(ByVal page As Bitmap) As String
        Dim dpi As Double = page.Width / 8.5
        Dim s As String = ""
        For r As Integer = 0 To 3
            For c As Integer = 0 To 2
                Dim blue As Integer = 0
                For i As Integer = 1 To 9
                    For j As Integer = 1 To 9
                        Dim p As Color = page.GetPixel(CInt((0.25 + c * 2.75 + 2.5 * i / 10) * dpi), CInt((0.5 + r * 2.5 + 2 * j / 10) * dpi))
                        If p.B > 180 And p.R < 90 And p.G < 90 Then blue += 1
                    Next
                Next
                s &= If(blue > 40, "1", "0")
            Next
        Next
        Return s
    End Function

    ' The print options' sheet preview draws the label's design in each place to print and marks
    ' the first place red (a design drawn through Mono's empty metafile left it blank).
    <Fact>
    Public Sub ThePrintOptionsPreviewShowsTheDesignInItsPlaces()
        Dim layout As PrintOptions = NewDocument()
        Dim sheet As Bitmap = Nothing
        AsUser(Sub()
                   layout.LabelComponent1.DDCanvas1.addText().Value = "WWWWWWWW"
                   Dim dialog As New frmPrintOptions(layout)
                   dialog.Show()
                   Application.DoEvents()
                   dialog.updateExample()
                   sheet = New Bitmap(CType(Inner(dialog, "mBackGroundBMP"), Bitmap))
                   dialog.Close()
               End Sub)
        Dim ratio As Double = sheet.Width / 8.5
        Dim dark As Integer = 0
        For x As Integer = CInt(0.3 * ratio) To CInt(2.7 * ratio)
            For y As Integer = CInt(0.55 * ratio) To CInt(2.45 * ratio)
                If sheet.GetPixel(x, y).GetBrightness() < 0.6 Then dark += 1
            Next
        Next
        Assert.True(dark > 0)
        Assert.Equal(Color.Red.ToArgb(), sheet.GetPixel(CInt(ratio), CInt(0.5 * sheet.Height / 11)).ToArgb())
    End Sub

    ' setPrintRange refuses a reversed range before a start below 1, and this demo copy more than 10
    ' labels at a time; a refused range leaves the stored one as it was.
    <Theory>
    <InlineData(5, 2, "Error: first label number must proceed last label number")>
    <InlineData(0, 3, "Error: first label number can not be less than 1")>
    <InlineData(0, -1, "Error: first label number must proceed last label number")>
    <InlineData(3, 13, "Error: This Demo version of the application will only allow a max of 10 labels to be printed at one time")>
    <InlineData(3, 12, Nothing)>
    Public Sub SetPrintRangeKeepsOnlyAValidRange(ByVal first As Integer, ByVal last As Integer, ByVal message As String)
        Dim range As PrintRangeDefn = NewDocument().PrintRangeDefinition
        Dim stored As Boolean
        Dim seen = AsUser(Sub() stored = range.setPrintRange(first, last))
        Assert.Equal(message Is Nothing, stored)
        Assert.Equal(If(message Is Nothing, New List(Of String), New List(Of String) From {message}), seen)
        Assert.Equal(If(stored, {first, last}, {1, 1}), {range.firstLabelToPrint, range.lastLabelToPrint})
    End Sub

    ' In the print options a range of 5 to 2, or 5 to nothing (the box falls back to 1), gets
    ' setPrintRange's message and the dialog comes back; the user then cancels and nothing prints.
    <Theory>
    <InlineData("2")>
    <InlineData("")>
    Public Sub ThePrintOptionsReportAReversedRange(ByVal last As String)
        Dim layout As PrintOptions = NewDocument()
        Dim printed As Integer = 0
        AddHandler layout.PrintDocument1.PrintPage, Sub() printed += 1
        Dim seen = AsUser(Sub() layout.Print(False), Options("5", last))
        Assert.Equal({"Error: first label number must proceed last label number"}, seen)
        Assert.Equal(0, printed)
    End Sub

    ' A first label beyond the integer range falls back to 1, and Print with no printer chosen (a
    ' saved printer that is gone) asks for one and the dialog comes back; the user cancels.
    <Fact>
    Public Sub ThePrintOptionsAskForAPrinter()
        Dim layout As PrintOptions = NewDocument()
        Dim printed As Integer = 0
        Dim first As String = Nothing
        AddHandler layout.PrintDocument1.PrintPage, Sub() printed += 1
        Dim seen = AsUser(Sub() layout.Print(False), Options("99999999999", "1", beforePrint:=Sub(f)
                                                                                                    first = Find(f, "nudFirstLabel").Text
                                                                                                    CType(Find(f, "cmboPrinter"), ComboBox).SelectedIndex = -1
                                                                                                End Sub))
        Assert.Equal("1", first)
        Assert.Equal({"First select a valid printer."}, seen)
        Assert.Equal(0, printed)
    End Sub

    ' Labels fill the places from the first position on, in the chosen order, each label number
    ' duplicates + 1 times; later pages start again at place 1.
    <Theory>
    <InlineData(1, 5, 2, 0, False, "011111000000")>
    <InlineData(1, 10, 4, 0, False, "000111111111,100000000000")>
    <InlineData(2, 4, 1, 1, False, "111111000000")>
    <InlineData(1, 5, 2, 0, True, "010110100100")>
    Public Sub LabelsLandInTheirPlacesOnTheSheet(ByVal first As Integer, ByVal last As Integer, ByVal position As Integer, ByVal duplicates As Integer, ByVal vertical As Boolean, ByVal pages As String)
        Dim layout As PrintOptions = NewDocument()
        Dim result As DialogResult
        AsUser(Sub() result = layout.showPrintOptions(True, False), Options(CStr(first), CStr(last), 1, position, duplicates, vertical))
        Assert.Equal(DialogResult.OK, result)
        Assert.Equal(pages, String.Join(",", PreviewPages(layout).Select(Function(b) Places(b))))
    End Sub

    ' Print Preview from the main window's orb menu:
    ' after the options, the preview window shows labels 1 to 5 from place 2 on, as they print.
    <Fact>
    Public Sub ThePreviewFromTheOrbMenuShowsThePages()
        Dim layout As PrintOptions = NewDocument()
        Dim preview As PrintPreviewDialog = CType(Inner(layout, "PrintPreviewDialog1"), PrintPreviewDialog)
        Dim pages As New List(Of String)
        Dim seen = AsUser(Sub()
                              Dim item As RibbonButton = CType(Inner(layout.LabelComponent1.DDCanvas1.ParentForm.MdiParent, "ribOrbMenuItemPrintPreview"), RibbonButton)
                              item.PerformClick(New RibbonItem() {}, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                              Dim control As PrintPreviewControl = preview.Controls.OfType(Of PrintPreviewControl)().Single()
                              Dim infos As Reflection.FieldInfo = GetType(PrintPreviewControl).GetFields(BindingFlags.Instance Or BindingFlags.NonPublic).Single(Function(f) f.FieldType Is GetType(Printing.PreviewPageInfo()))
                              For i As Integer = 1 To 50
                                  Application.DoEvents()
                                  If infos.GetValue(control) IsNot Nothing Then Exit For
                                  Threading.Thread.Sleep(100)
                              Next
                              For Each page As Printing.PreviewPageInfo In CType(infos.GetValue(control), Printing.PreviewPageInfo())
                                  pages.Add(Places(New Bitmap(page.Image)))
                              Next
                              preview.Close()
                          End Sub, Options("1", "5", 1, 2))
        Assert.Empty(seen)
        Assert.Equal({"011111000000"}, pages)
        Assert.Equal(1, layout.LabelComponent1.DDCanvas1.currentLabelNumber)
    End Sub

    ''' <summary>
    ''' Prints from main's File > Print (enabled, as are the toolbar's and the orb's Print, while CUPS
    ''' runs) through the options fill gives, to the PDF queue; returns cups-pdf's single page at dpi
    ''' and the job's number (job_N in the PDF's name).
    ''' </summary>
    Private Shared Function PrintedPage(ByVal main As frmMidaDexMain, ByVal fill As Action(Of Form, Integer), ByVal dpi As Integer, ByRef job As String) As Bitmap
        Dim folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Dim before As String() = If(Directory.Exists(folder), Directory.GetFiles(folder, "*.pdf"), New String() {})
        AsUser(Sub()
                   main.miFile.PerformSelect()
                   Assert.True(main.miFilePrint.Enabled And main.tbPrint.Enabled And main.ribOrbMenuItemPrint.Enabled)
                   main.miFilePrint.PerformClick()
               End Sub, fill)
        Dim pdf As String = Nothing
        For i As Integer = 1 To 60
            pdf = If(Directory.Exists(folder), Directory.GetFiles(folder, "*.pdf").Except(before).FirstOrDefault(), Nothing)
            If pdf IsNot Nothing AndAlso New FileInfo(pdf).Length > 0 Then Exit For
            Threading.Thread.Sleep(500)
        Next
        Assert.NotNull(pdf)
        Threading.Thread.Sleep(1000)
        job = Text.RegularExpressions.Regex.Match(pdf, "job_(\d+)\.pdf$").Groups(1).Value
        Dim prefix As String = Path.Combine(Path.GetTempPath(), "midadex-print-" & job)
        Run("pdftoppm", "-r " & dpi & " -png """ & pdf & """ """ & prefix & """")
        Dim pages As String() = Directory.GetFiles(Path.GetTempPath(), "midadex-print-" & job & "-*.png")
        Assert.Single(pages)
        Dim page As New Bitmap(New MemoryStream(IO.File.ReadAllBytes(pages(0))))
        IO.File.Delete(pages(0))
        Return page
    End Function

    ' Printed from the main window's File > Print (enabled, as are the toolbar's and the orb's Print,
    ' while CUPS runs), through its options dialog, to the PDF queue: the job carries the copies,
    ' the PDF page shows labels 1 to 5 from place 2 on, as the preview does, and the QR code on them
    ' reads back.
    <Fact>
    Public Sub PrintsToThePdfQueue()
        Dim layout As PrintOptions = NewDocument()
        Dim main As frmMidaDexMain = CType(layout.LabelComponent1.DDCanvas1.ParentForm.MdiParent, frmMidaDexMain)
        AsUser(Sub()
                   Dim qr As DDBarCode_QRCode = layout.LabelComponent1.DDCanvas1.addBarcode_QRCode()
                   qr.Barcode.ErrorCorrection = Windows.Forms.QRCodeBarcode.ErrorCorrectionLevels.H
                   qr.Value = "MIDADEX-PRINT"
               End Sub)
        ' The QR control's DEMO mark covers its symbol in some seconds (never two in a row), so a
        ' print whose codes don't read is printed again.
        Dim read As New List(Of String)
        For attempt As Integer = 1 To 3
            Dim job As String = Nothing
            Dim page As Bitmap = PrintedPage(main, Options("1", "5", 2, 2), 200, job)

            ' cups-pdf writes one copy; the copies are the job's, as CUPS holds them.
            Dim query As String = Path.GetTempFileName()
            File.WriteAllText(query, "{ OPERATION Get-Job-Attributes GROUP operation-attributes-tag ATTR charset attributes-charset utf-8 ATTR naturalLanguage attributes-natural-language en ATTR uri printer-uri $uri ATTR integer job-id $job ATTR keyword requested-attributes copies DISPLAY copies }")
            Assert.Equal("2", Run("ipptool", "-d job=" & job & " ipp://localhost/printers/PDF " & query).Split({ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries).Last().Trim())
            IO.File.Delete(query)

            Assert.Equal(1700, page.Width) ' Letter, as the stock says
            Assert.Equal("011111000000", Places(page))
            Assert.Equal({"011111000000"}, PreviewPages(layout).Select(Function(b) Places(b)))

            ' The QR codes sit at each label's top left corner.
            For Each c As Integer In {1, 2}
                Using label As Bitmap = page.Clone(New Rectangle(CInt((0.25 + c * 2.75) * 200), CInt(0.5 * 200), 200, 200), page.PixelFormat)
                    read.AddRange(TestSupport.ReadBack(label, "QRCode"))
                End Using
            Next
            If read.Contains("MIDADEX-PRINT") Then Exit For
        Next
        Assert.Contains("MIDADEX-PRINT", read)
    End Sub

    ' Labels that hold only matrix symbols print as drawn: labels 1 and 2 of an A4 sheet of 70 x 37 mm
    ' labels, two symbols side by side on each, printed from File > Print at least three times, are
    ' never black, and each symbol reads back from one of the PDF pages (the controls and the
    ' printed label mark some drawings DEMO, which a symbol need not survive). Under Mono a label
    ' whose colour left a strip of its picture transparent printed as a black rectangle.
    <Theory>
    <InlineData("Aztec", "Aztec")>
    <InlineData("Maxicode", "MaxiCode -ispure")>
    <InlineData("DataMatrix", "DataMatrix")>
    Public Sub MatrixSymbolsPrintAsDrawn(ByVal kind As String, ByVal format As String)
        Dim layout As PrintOptions = NewDocument()
        Dim canvas As DDCanvas = layout.LabelComponent1.DDCanvas1
        Dim main As frmMidaDexMain = CType(canvas.ParentForm.MdiParent, frmMidaDexMain)
        Dim symbols As New List(Of DDSubComponent)
        AsUser(Sub()
                   Assert.True(layout.LabelStockDefinition.setDimensions(3, 8, 7, 3.7, 0, 0.04, 0, 0.04, 0, 0, 21, 29.7, "A4", supportedUnits.cm, False))
                   Assert.True(layout.attemptToSetPageSizeForCurrentPrinter(layout.LabelStockDefinition.PaperSize))
                   canvas.labelColor = Color.White
                   For Each half As String In {"left", "right"}
                       CType(Inner(main, "miEditAddItemBarcode" & kind), MenuItem).PerformClick()
                       Dim symbol As DDSubComponent = canvas.getPrimarySelectedComponent().DdSubComponent1
                       CType(symbol, DDLinkedSubComponent)(1) = kind & " " & half
                       If half = "right" Then symbol.componentLocation(False) = New exactPoint(canvas.componentWidth / 2, 0)
                       symbols.Add(symbol)
                   Next
               End Sub)
        Dim unread As New HashSet(Of String)
        For Each label As Integer In {0, 1}
            For Each symbol As DDSubComponent In symbols
                unread.Add(label & " " & CType(symbol, DDLinkedSubComponent)(1))
            Next
        Next
        For attempt As Integer = 1 To 6
            Dim page As Bitmap = PrintedPage(main, Options("1", "2"), 300, Nothing)
            For Each label As Integer In {0, 1}
                Dim dark As Integer = 0
                For i As Integer = 1 To 19
                    For j As Integer = 1 To 9
                        If page.GetPixel(CInt((label * 7 + 7 * i / 20) / 2.54 * 300), CInt((0.04 + 3.7 * j / 10) / 2.54 * 300)).GetBrightness() < 0.5 Then dark += 1
                    Next
                Next
                Assert.True(dark < 150, "label " & (label + 1) & " of print " & attempt & " is black")
                For Each symbol As DDSubComponent In symbols
                    ' The element's place and 20 px more: the controls draw a little right of and below its corner.
                    Dim place As New Rectangle(CInt((label * 7 / 2.54 + symbol.componentLeft / 72) * 300), CInt((0.04 / 2.54 + symbol.componentTop / 72) * 300), CInt(symbol.componentWidth / 72 * 300) + 20, CInt(symbol.componentHeight / 72 * 300) + 20)
                    Using picture As Bitmap = page.Clone(place, page.PixelFormat)
                        Dim text As String = TestSupport.ReadBack(picture, format).FirstOrDefault()
                        If text IsNot Nothing Then unread.Remove(label & " " & text.Substring(text.LastIndexOf(kind)))
                    End Using
                Next
            Next
            If unread.Count = 0 AndAlso attempt >= 3 Then Exit For
            ' The next print in another second.
            Threading.Thread.Sleep(1001 - Date.Now.Millisecond)
        Next
        Assert.Empty(unread)
    End Sub

    ' A text prints at its size: its ink on the page (here the preview's) is about as wide as the
    ' element (Mono's GDI+ sized a font in points for 96 dpi whatever the page's dpi, so the
    ' printer's 300 dpi printed it at a third, and the preview drew it a third too large).
    <Fact>
    Public Sub TextPrintsAtItsSize()
        Dim layout As PrintOptions = NewDocument()
        Dim text As DDText = Nothing
        AsUser(Sub()
                   text = layout.LabelComponent1.DDCanvas1.addText()
                   text(1) = "MMMMMMMM"
                   text.validateSettings()
               End Sub)
        Dim page As Bitmap = PreviewPages(layout)(0)
        Dim dpi As Double = page.Width / 8.5, left As Integer = page.Width, right As Integer = 0
        For x As Integer = CInt(0.25 * dpi) To CInt(2.75 * dpi)
            For y As Integer = CInt(0.5 * dpi) To CInt((0.5 + text.componentHeight / 72) * dpi)
                Dim p As Color = page.GetPixel(x, y)
                If p.R < 60 And p.G < 60 And p.B < 60 Then left = Math.Min(left, x) : right = Math.Max(right, x)
            Next
        Next
        Assert.InRange((right - left) / dpi * 72, 0.85 * text.componentWidth, text.componentWidth)
    End Sub

    ' In the classic view the print preview is a window of the main window. File > Print while it is
    ' the active window closes it and prints the label it shows to the PDF queue, also when another
    ' document was active in between (closing the preview then activates that one).
    <Fact>
    Public Sub PrintFromTheClassicViewsPreviewPrintsItsLabel()
        MidaDexApp.registryUseRibbonsTheme = False
        Dim layout As PrintOptions = NewDocument()
        Dim main As frmMidaDexMain = CType(layout.LabelComponent1.DDCanvas1.ParentForm.MdiParent, frmMidaDexMain)
        Dim other As New frmMidaDexDocument With {.MdiParent = main}
        AsUser(Sub()
                   other.Show()
                   layout.LabelComponent1.DDCanvas1.ParentForm.Activate()
                   main.miFilePrintPreview.PerformClick()
               End Sub, Options("1", "1"))
        Dim preview As Form = main.ActiveMdiChild
        Assert.IsType(Of PrintPreviewDialog)(preview)
        other.Activate()
        preview.Activate()
        Application.DoEvents()
        Assert.Same(preview, main.ActiveMdiChild)
        Dim job As String = Nothing
        Assert.Equal("100000000000", Places(PrintedPage(main, Options("1", "1"), 50, job)))
    End Sub

    ' File > Printer Selection opens the print options as the printer dialog, on the queue PDF.
    <Fact>
    Public Sub PrinterSelectionOpensThePrinterDialog()
        Dim main As frmMidaDexMain = CType(NewDocument().LabelComponent1.DDCanvas1.ParentForm.MdiParent, frmMidaDexMain)
        Dim shown As String = Nothing
        AsUser(Sub()
                   main.miFile.PerformSelect()
                   Assert.True(main.miFilePrinterSelection.Enabled)
                   main.miFilePrinterSelection.PerformClick()
               End Sub, Sub(f, n)
                            shown = f.Text & ": " & CType(f, frmPrintOptions).cmboPrinter.Text
                            CType(f, frmPrintOptions).butCancel.PerformClick()
                        End Sub)
        Assert.Equal("Printer Selection: PDF", shown)
    End Sub

    ' Export Label (Tools menu) writes the label, blue, with its QR code at the corner, as the image
    ' file named in its save dialog, at the screen's resolution. The control marks some seconds'
    ' drawings DEMO, never two seconds running, so the user exports again until one reads.
    <Fact>
    Public Sub ExportLabelWritesTheLabelAsAnImage()
        Dim layout As PrintOptions = NewDocument()
        Dim file As String = Path.Combine(Path.GetTempPath(), "midadex-export-" & Guid.NewGuid().ToString("N") & ".png")
        Dim read As New List(Of String)
        For i As Integer = 1 To 6
            Dim first As Boolean = i = 1
            Dim seen = AsUser(Sub()
                                  If first Then
                                      Dim qr As DDBarCode_QRCode = layout.LabelComponent1.DDCanvas1.addBarcode_QRCode()
                                      qr.Barcode.ErrorCorrection = Windows.Forms.QRCodeBarcode.ErrorCorrectionLevels.H
                                      qr.Value = "MIDADEX-EXPORT"
                                  End If
                                  CType(Inner(layout.LabelComponent1.DDCanvas1.ParentForm.MdiParent, "miToolsExportLabel"), MenuItem).PerformClick()
                              End Sub, saveAs:=file)
            Assert.Empty(seen)
            Dim image As New Bitmap(New MemoryStream(IO.File.ReadAllBytes(file)))
            IO.File.Delete(file)
            Assert.Equal({240, 192}, {image.Width, image.Height})
            Assert.Equal(Color.Blue.ToArgb(), image.GetPixel(200, 150).ToArgb())
            read.AddRange(TestSupport.ReadBack(image.Clone(New Rectangle(0, 0, 120, 120), image.PixelFormat), "QRCode"))
            If read.Count > 0 Then Exit For
            Threading.Thread.Sleep(400)
        Next
        Assert.Contains("MIDADEX-EXPORT", read)
    End Sub

    ' Export Label named as an icon or an Exif image writes an icon, or a JPEG (which an Exif
    ' image is), not PNG under that name.
    <Theory>
    <InlineData(".ico", "0-0-1-0")>
    <InlineData(".xif", "255-216-255")>
    Public Sub ExportLabelWritesTheFormatItsNameAsksFor(ByVal extension As String, ByVal start As String)
        Dim layout As PrintOptions = NewDocument()
        Dim file As String = Path.Combine(Path.GetTempPath(), "midadex-export-" & Guid.NewGuid().ToString("N") & extension)
        Dim seen = AsUser(Sub() CType(Inner(layout.LabelComponent1.DDCanvas1.ParentForm.MdiParent, "miToolsExportLabel"), MenuItem).PerformClick(), saveAs:=file)
        Dim written As Byte() = IO.File.ReadAllBytes(file)
        IO.File.Delete(file)
        Assert.Empty(seen)
        Assert.Equal(start, String.Join("-", written.Take(start.Split("-"c).Length)))
    End Sub

    Private Shared Function Run(ByVal file As String, ByVal args As String) As String
        Using p As Process = Process.Start(New ProcessStartInfo(file, args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output
        End Using
    End Function

    ' The printer configuration dialog stores the hard margins in printerInfo.xml; a fresh cache
    ' reads them back.
    <Fact>
    Public Sub ThePrinterConfigurationIsSavedAndReadBack()
        Dim file As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "MidaDex Labels", "printerInfo.xml")
        Dim before As String = If(IO.File.Exists(file), IO.File.ReadAllText(file), Nothing)
        Dim margins As Integer() = Nothing
        Try
            AsUser(Sub()
                       Dim dialog As New frmPrinterConfig(supportedUnits.inch, "PDF")
                       dialog.Show()
                       Application.DoEvents()
                       Find(dialog, "nbLeftMargin").Text = "0.125"
                       Find(dialog, "nbTopMargin").Text = "0.375"
                       CType(Find(dialog, "butOK"), Button).PerformClick()
                       PrinterSpecs.knownPrinters = Nothing
                       Dim specs As New PrinterSpecs(New Printing.PrintDocument With {.PrinterSettings = New Printing.PrinterSettings With {.PrinterName = "PDF"}})
                       margins = {specs.minLeftMargin, specs.minTopMargin}
                   End Sub)
        Finally
            If before Is Nothing Then IO.File.Delete(file) Else IO.File.WriteAllText(file, before)
            PrinterSpecs.knownPrinters = Nothing
        End Try
        Assert.Equal({125, 375}, margins)
    End Sub
End Class
