Imports MidaDex.Windows.Forms.Databar_Barcode
Imports S = MidaDex.Windows.Forms.Databar_Barcode.Databar.Symbologies

''' <summary>
''' GS1 DataBar and composite symbols of the Databar control, read back with ZXingReader or checked
''' module by module against published examples.
''' </summary>
Public Class DatabarTests

    Private Shared Function Make(ByVal kind As S, ByVal data As String, Optional ByVal composite As String = "", Optional ByVal segments As Integer = 0) As Databar
        Return New Databar With {.SymbologyID = kind, .DataToEncode = data, .CompositeData = composite,
                                 .IsComposite = composite <> "", .ExpandedStackedSegments = segments,
                                 .DataBarSuggestedHeight = True, .XDimensionCM = 0.08F}
    End Function

    ''' <summary>Draws the control as the elements do, through PaintOnGraphics, at 96 dpi (X = 3 px).</summary>
    Private Shared Function Draw(ByVal bc As Databar) As Bitmap
        Dim bmp As New Bitmap(1400, 900)
        bmp.SetResolution(96, 96)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            bc.PaintOnGraphics(g, 10, 10)
        End Using
        Return bmp
    End Function

    ''' <summary>
    ''' ZXingReader reads the stacked forms only as pure symbols, so only the symbol's rows are
    ''' given, from the top margin (8 px) to the white row before the text; with bottomX, only
    ''' that many X (3 px) at the bottom, the linear part of a composite symbol.
    ''' </summary>
    Private Shared Function Read(ByVal bc As Databar, Optional ByVal formats As String = "DataBar,DataBarExpanded,PDF417", Optional ByVal bottomX As Integer = 0) As String
        Dim bmp As Bitmap = Draw(bc)
        Dim bottom As Integer = 18
        While bottom < bmp.Height AndAlso ModulesAt(bmp, bottom) <> ""
            bottom += 1
        End While
        Dim top As Integer = If(bottomX > 0, bottom - 3 * bottomX, 18)
        Dim symbol As Bitmap = bmp.Clone(New Rectangle(0, top, bmp.Width, bottom - top), bmp.PixelFormat)
        Return String.Join("|", ReadBack(symbol, formats & " -ispure"))
    End Function

    ''' <summary>The modules of pixel row y, from its first dark module to its last.</summary>
    Private Shared Function ModulesAt(ByVal bmp As Bitmap, ByVal y As Integer) As String
        Dim first As Integer = -1, last As Integer = -1
        For x As Integer = 0 To bmp.Width - 1
            If bmp.GetPixel(x, y).R < 128 Then
                If first < 0 Then first = x
                last = x
            End If
        Next
        Dim sb As New System.Text.StringBuilder
        If first < 0 Then Return ""
        For x As Integer = first + 1 To last Step 3
            sb.Append(If(bmp.GetPixel(x, y).R < 128, "1"c, "0"c))
        Next
        Return sb.ToString
    End Function

    <Theory>
    <InlineData(S.Databar, "0952123454321", "09521234543213")>
    <InlineData(S.DatabarTruncated, "(01)09521234543213", "09521234543213")>
    <InlineData(S.DatabarStacked, "2401234567890", "24012345678905")>
    <InlineData(S.DatabarStackedOmnidirectional, "(01)00012345678905", "00012345678905")>
    <InlineData(S.DatabarExpanded, "(01)09521234543213(15)991231", "(01)09521234543213(15)991231")>
    <InlineData(S.DatabarExpanded, "(01)09521234543213(3103)000123(10)ABC-12/x", "(01)09521234543213(3103)000123(10)ABC-12/x")>
    <InlineData(S.DatabarExpanded, "(10)12345678(21)abc%(17)231231", "(10)12345678(21)abc%(17)231231")>
    <InlineData(S.PDF417, "PDF417 symbol", "PDF417 symbol")>
    <InlineData(S.PDF417, "Lot: 12/ab-C;x {Q} a?B", "Lot: 12/ab-C;x {Q} a?B")>
    Public Sub DataBarIsReadBack(ByVal kind As S, ByVal data As String, ByVal expected As String)
        Assert.Equal(expected, Read(Make(kind, data)))
    End Sub

    <Theory>
    <InlineData(2, "(01)09521234543213(10)ABC123(17)231231")>
    <InlineData(4, "(01)09521234543213(10)ABC123(17)231231(21)XYZ")>
    <InlineData(6, "(01)09521234543213(10)ABC123(17)231231(21)XYZ98765")>
    Public Sub ExpandedStackedIsReadBack(ByVal segments As Integer, ByVal data As String)
        Assert.Equal(data, Read(Make(S.DatabarExpanded, data, segments:=segments)))
    End Sub

    ''' <summary>ZXingReader has no DataBar Limited; the ISO/IEC 24724 example (01)15012345678907.</summary>
    <Fact>
    Public Sub LimitedMatchesPublishedExample()
        Assert.Equal("1000110011000110110101001110100101011010011010010010110001101110011001101",
                     ModulesAt(Draw(Make(S.DatabarLimited, "(01)15012345678907")), 18 + 15))
    End Sub

    ''' <summary>The three 2X-high rows of an EAN-13's CC-A component, above its separator.</summary>
    Private Shared Sub CcaRowsAre(ByVal bmp As Bitmap, ByVal ParamArray rows() As String)
        For r As Integer = 0 To 2
            Assert.Equal(rows(r), ModulesAt(bmp, 18 + 6 * r + 3))
        Next
    End Sub

    ''' <summary>
    ''' ISO/IEC 24723 Figure 1: EAN-13 331234567890 with the CC-A component (21)1234-123, a
    ''' 4-column MicroPDF417 of 3 rows (2X high) above its separator.
    ''' </summary>
    <Fact>
    Public Sub CompositeMatchesISO24723Figure1()
        Dim bc As Databar = Make(S.Ean13, "331234567890", "(21)1234-123")
        CcaRowsAre(Draw(bc), "110110111011010000100000110100110011101100001001110100100001011001100001000010000010001011011000101",
                             "110110110011011111010011110100000100011110101001100100110100000011101001001011111100111011001000101",
                             "110110100010001110100110000100011111001101001001100110100011100101100001011001001110000011101000101")
        Assert.Equal("3312345678903", Read(bc, "EAN-13", 60))
    End Sub

    ''' <summary>
    ''' A composite whose AI 11 or 17 does not lead the data, (21)A11B(10)X, is not encoded by
    ''' the date method (10): its CC-A rows are those of the general method.
    ''' </summary>
    <Fact>
    Public Sub CompositeWithoutALeadingDateKeepsItsData()
        CcaRowsAre(Draw(Make(S.Ean13, "331234567890", "(21)A11B(10)X")),
                   "110110111011010000100000110110101111011111001001110100110100011100111101110111001000100011011000101",
                   "110110110011111011001100110101001111101100001001100100100110001111101001110101100100000011001000101",
                   "110110100010000011010001110111101000111101001001100110111110010111000101001111101100001011101000101")
    End Sub

    ''' <summary>The linear parts carry the linkage (ZXingReader shows it as DataBar's leading 1).</summary>
    <Theory>
    <InlineData(S.Databar, "(01)03612345678904", "(11)990102", "DataBar", 33, "103612345678903")>
    <InlineData(S.Databar, "(01)03612345678904", "(11)ABCDEF", "DataBar", 33, "103612345678903")>
    <InlineData(S.DatabarExpanded, "(01)93712345678904(3103)001234", "(91)1A2B3C4D5E", "DataBarExpanded", 34, "(01)93712345678904(3103)001234")>
    <InlineData(S.UPCa, "41600033610", "(21)ABC123", "UPC-A", 60, "416000336108")>
    <InlineData(S.Code128, "(00)030123456789012340", "(02)13012345678909(37)24(10)1234567ABCDEFG", "Code128", 30, "00030123456789012340")>
    Public Sub CompositeLinearPartIsReadBack(ByVal kind As S, ByVal data As String, ByVal composite As String, ByVal format As String, ByVal heightX As Integer, ByVal expected As String)
        Assert.Equal(expected, Read(Make(kind, data, composite), format, heightX))
    End Sub

    ''' <summary>Past CC-B's capacity a GS1-128 composite takes a CC-C component, a PDF417 symbol.</summary>
    <Fact>
    Public Sub LargeGS1128CompositeHasReadablePDF417()
        Dim a As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789abcdefghijABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789abcdefgh"
        Dim texts As List(Of String) = ReadBack(Draw(Make(S.Code128, "(01)03812345678908", "(91)" & a & "(92)" & a & "(93)" & a)), "PDF417")
        Assert.Single(texts)
    End Sub

    ''' <summary>
    ''' The property page loads the control in inches and applies it back unchanged; a message box
    ''' (the page's error report) is closed and counted as a failure.
    ''' </summary>
    <Fact>
    Public Sub PropertyPageAppliesValuesBack()
        Dim bc As Databar = Make(S.DatabarExpanded, "(01)09521234543213(10)AB", "(21)X1")
        Dim boxes As Integer = 0
        WhileTicking(Sub()
                         For Each f As Form In Application.OpenForms
                             If Not TypeOf f Is PropertyPage.frmBarcodeProperties Then boxes += 1 : f.Close() : Exit For
                         Next
                     End Sub,
                     Sub()
                         Dim page As New PropertyPage.frmBarcodeProperties(bc, True)
                         page.ReInitializePropertyPageValues(PropertyPage.supportedUnits.inch)
                         page.apply_SizeProperites() : page.apply_EncodingProperites() : page.apply_TextProperites()
                         page.apply_PositionAndValueProperites() : page.apply_CaptionProperties() : page.apply_PDF_Properties()
                     End Sub)
        Assert.Equal(0, boxes)
        Assert.Equal(S.DatabarExpanded, bc.SymbologyID)
        Assert.Equal(0.08F, bc.XDimensionCM, 3)
        Assert.Equal("(01)09521234543213(10)AB", Read(bc, bottomX:=34))
    End Sub

    ''' <summary>
    ''' A DataBar added from the Edit menu takes its value in its dialog, and the Composites
    ''' tab's data when the user gives some; Copy and Paste (the blueprint a saved label holds) keep
    ''' them. The copy draws its DataBar, linked (ZXingReader's leading 1) when composite.
    ''' </summary>
    <Theory>
    <InlineData("", "01234567890128")>
    <InlineData("(10)ABC123", "101234567890127")>
    Public Sub ElementDialogGivesTheDataBarAndItsComposite(ByVal composite As String, ByVal expected As String)
        Dim main As New frmMidaDexMain("")
        main.Show()
        Dim doc As New frmMidaDexDocument With {.MdiParent = main}
        doc.Show()
        Dim seen As New List(Of String), texts As New List(Of String)
        Try
            WhileTicking(Sub()
                             For Each f As Form In Application.OpenForms
                                 If Not f.Modal OrElse Not f.Visible OrElse TypeOf f Is DemoForm.frmDemo OrElse f.Tag IsNot Nothing Then Continue For
                                 f.Tag = "answered"
                                 If TypeOf f Is frmDDBarCode_Databar Then
                                     f.Controls.Find("tx_SV_StandardValue", True)(0).Text = "0123456789012"
                                     f.Controls.Find("cmboEncoding", True)(0).Text = "DataBar"
                                     If composite <> "" Then f.Controls.Find("txtCompositeData", True)(0).Text = composite
                                     f.BeginInvoke(New MethodInvoker(AddressOf CType(f.Controls.Find("butOK", True)(0), Button).PerformClick))
                                 Else
                                     seen.Add(f.Text) : f.Close()
                                 End If
                                 Exit For
                             Next
                         End Sub, Sub()
                                      main.miEditAddItemBarcodeRSS.PerformClick()
                                      main.miEditProperties.PerformClick()
                                      main.miEditCopy.PerformClick()
                                      main.miEditPaste.PerformClick()
                                  End Sub)
            Dim copy As DDSubComponent = CType(doc.DesignSpace1.DDCanvas1.containedDDComponents()(2), DDComponent).DdSubComponent1
            texts = ReadElementBack(copy, "DataBar")
        Finally
            doc.bAllDesignChangesSaved = True
            AnsweringDialogs(Sub() main.Dispose())
        End Try
        Assert.Empty(seen)
        Assert.Equal(expected, String.Join("|", texts))
    End Sub

    <Theory>
    <InlineData(S.Databar, "12345", "", "GS1 DataBar needs a GTIN of 13 digits, or 14 digits with its check digit.")>
    <InlineData(S.DatabarTruncated, "09521234543214", "", "Invalid check digit: the GTIN's check digit should be 3.")>
    <InlineData(S.DatabarLimited, "2401234567890", "", "GS1 DataBar Limited encodes only GTINs that start with 0 or 1.")>
    <InlineData(S.DatabarExpanded, "(10ABC", "", "An application identifier is not closed by "")"".")>
    <InlineData(S.DatabarExpanded, "(10)AB€", "", "The character '€' cannot be encoded.")>
    <InlineData(S.Ean13, "331234567890", "21)ABC", "Composite data must be AI element strings such as (10)ABC123.")>
    <InlineData(S.Code128, "ABC", "(21)1", "The linear component of a composite symbol needs AI element strings such as (01)09521234543213.")>
    Public Sub BadDataGivesItsErrorDescription(ByVal kind As S, ByVal data As String, ByVal composite As String, ByVal description As String)
        Assert.Equal(description, Make(kind, data, composite).DataErrors.ErrorDescription)
    End Sub

End Class
