Imports MidaDex.Windows.Forms.QRCodeBarcode

''' <summary>
''' The QR Code control draws symbols that a reader decodes, and its property page edits it.
''' </summary>
Public Class QRCodeTests

    ''' <summary>
    ''' Every test starts from this control; the pixel arithmetic in DrawsTheIsoMicroQRExample (20 +
    ''' col * 10 + 5) relies on the sizes set here, so changing the DPI or the X-dimension moves
    ''' every sampled point.
    ''' </summary>
    Private Shared Function NewBarcode(ByVal data As String) As QRCodeBarcode
        Dim bc As QRCodeBarcode = New QRCodeBarcode()
        bc.Resolution = Resolutions.Custom
        bc.ResolutionCustomDPI = 254 ' 100 pixels per cm: 10 px modules, 20 px margins
        bc.XDimensionCM = 0.1
        bc.DataToEncode = data
        Return bc
    End Function

    <Fact>
    Public Sub DrawsAQRCodeThatReadsBack()
        Dim bc As QRCodeBarcode = NewBarcode("MidaDex QR Code")
        bc.ErrorCorrection = ErrorCorrectionLevels.H
        ' ReadBack is limited to the QRCode format, and the assertion needs exactly one decoded
        ' text equal to the input, so a second or missing symbol fails too.
        Assert.Equal({"MidaDex QR Code"}, ReadBack(bc.BMPPicture, "QRCode"))
    End Sub

    ' Each mode, versions from 1 to 40 (a preferred version too small grows), every level, the
    ' tilde escape, and a fixed mask. The DEMO mark may cover the middle of the symbol.
    <Theory>
    <InlineData("31415926535", EncodingModes.Numeric, Versions.AUTO, ErrorCorrectionLevels.H, False, True, "31415926535")>
    <InlineData("HELLO WORLD $%*+-./:", EncodingModes.Alphanumeric, Versions.V03, ErrorCorrectionLevels.Q, False, True, "HELLO WORLD $%*+-./:")>
    <InlineData("12345", EncodingModes.Byte, Versions.V04, ErrorCorrectionLevels.H, False, True, "12345")>
    <InlineData("mixed Case & 7-bit text, numbers 0123456789", EncodingModes.Numeric, Versions.V01, ErrorCorrectionLevels.M, False, True, "mixed Case & 7-bit text, numbers 0123456789")>
    <InlineData("Grüße aus Köln", EncodingModes.Byte, Versions.V07, ErrorCorrectionLevels.H, False, True, "Gr<U+FC><U+DF>e aus K<U+F6>ln")>
    <InlineData("Ωmega 日本", EncodingModes.Byte, Versions.AUTO, ErrorCorrectionLevels.H, False, True, "<U+03A9>mega <U+65E5><U+672C>")>
    <InlineData("~d065~d066C ~x", EncodingModes.Byte, Versions.V02, ErrorCorrectionLevels.H, True, False, "ABC ~x")>
    <InlineData("Version 40 at level L", EncodingModes.Byte, Versions.V40, ErrorCorrectionLevels.L, False, True, "Version 40 at level L")>
    Public Sub EncodesModesVersionsAndLevels(ByVal data As String, ByVal mode As EncodingModes, ByVal version As Versions, ByVal level As ErrorCorrectionLevels, ByVal tilde As Boolean, ByVal bestMask As Boolean, ByVal expected As String)
        ' The expected text differs from data only where ReadBack escapes characters it prints as
        ' <U+..>, so "Grüße" reads back as "Gr<U+FC><U+DF>e". The Numeric row given letters still
        ' expects its full text back.
        Dim bc As QRCodeBarcode = NewBarcode(data)
        bc.EncodingMode = mode
        bc.Version = version
        bc.ErrorCorrection = level
        ' With the tilde escape on, "~d065" and "~d066" become "A" and "B", while "~x" reads back
        ' unchanged, giving "ABC ~x".
        bc.ApplyTilde = tilde
        bc.BestMask = bestMask
        Assert.Equal({expected}, ReadBack(bc.BMPPicture, "QRCode"))
    End Sub

    <Fact>
    Public Sub DataBeyondVersion40DrawsNoSymbol()
        ' The data is one digit past the capacity of version 40, and level L is the largest of the
        ' four levels, so no version and level can hold it.
        Dim bc As QRCodeBarcode = NewBarcode(New String("7"c, 7090)) ' V40-L holds 7089 digits
        bc.ErrorCorrection = ErrorCorrectionLevels.L
        ' An empty list means ZXingReader printed no quoted content, so nothing readable was
        ' drawn.
        Assert.Empty(ReadBack(bc.BMPPicture, "QRCode"))
    End Sub

    ' ISO/IEC 18004 Annex I: "01234567" as Micro QR M2-L (mask 01). ZXingReader reads no Micro
    ' QR, so the drawn modules are compared, leaving out those near the DEMO mark when it shows.
    Private Shared ReadOnly IsoM2L As String() = {
        "#######.#.#.#", "#.....#.###.#", "#.###.#..##.#", "#.###.#..####", "#.###.#.###..",
        "#.....#.#...#", "#######..####", ".........##..", "##.#....#...#", ".##.#.#.#.#.#",
        "###..#######.", "...#.#....##.", "###.#..##.###"}

    <Fact>
    Public Sub DrawsTheIsoMicroQRExample()
        Dim bc As QRCodeBarcode = NewBarcode("01234567")
        bc.Version = Versions.M2
        bc.ErrorCorrection = ErrorCorrectionLevels.L
        Dim bmp As Bitmap = bc.BMPPicture
        ' M2 is 13 modules wide: 20 px of margin on each side plus 13 × 10 px gives 170 px.
        Assert.Equal(20 * 2 + 13 * 10, bmp.Width)

        ' Anti-aliased DEMO text is the only grey; modules are pure black or white.
        Dim markLeft As Integer = bmp.Width, markTop As Integer = bmp.Height, markRight As Integer = -1, markBottom As Integer = -1
        ' This builds the bounding box of every pixel that is not pure black or pure white. If
        ' there is none, markRight stays at -1, so the skip test below needs px <= 19 and skips
        ' nothing, since centres start at 25.
        For y As Integer = 0 To bmp.Height - 1
            For x As Integer = 0 To bmp.Width - 1
                Dim c As Color = bmp.GetPixel(x, y)
                If c.ToArgb() <> Color.Black.ToArgb() AndAlso c.ToArgb() <> Color.White.ToArgb() Then
                    markLeft = Math.Min(markLeft, x) : markRight = Math.Max(markRight, x)
                    markTop = Math.Min(markTop, y) : markBottom = Math.Max(markBottom, y)
                End If
            Next
        Next

        Dim compared As Integer = 0
        For row As Integer = 0 To 12
            For col As Integer = 0 To 12
                ' Module (col, row) covers 10 px starting at 20 + col * 10, so +5 hits its middle;
                ' col 12 gives px 145.
                Dim px As Integer = 20 + col * 10 + 5, py As Integer = 20 + row * 10 + 5
                ' This skips any module whose centre lies within 20 px of the mark's box.
                If px >= markLeft - 20 AndAlso px <= markRight + 20 AndAlso py >= markTop - 20 AndAlso py <= markBottom + 20 Then Continue For
                ' A brightness below 0.5 counts as dark, and it must match a '#' at that place in
                ' IsoM2L.
                Assert.True((bmp.GetPixel(px, py).GetBrightness() < 0.5) = (IsoM2L(row)(col) = "#"c), "module " & col & "," & row)
                compared += 1
            Next
        Next
        ' At least 60 of the 169 modules must be checked, so the mark cannot hide most of the
        ' symbol.
        Assert.True(compared >= 60, compared & " modules compared")
    End Sub

    <Fact>
    Public Sub PropertyPageChangeReachesTheControl()
        Dim bc As QRCodeBarcode = NewBarcode("before")
        bc.ErrorCorrection = ErrorCorrectionLevels.L
        bc.Version = Versions.AUTO
        ' The timer is armed before the modal page opens. Its handler then edits the page and
        ' presses OK, which lets ShowPropertiesDialogBox return.
        OnPropertyPage(Sub(f)
                           ' The assertion below relies on index 3 of this list mapping to level
                           ' H.
                           CType(f.Controls.Find("cmboErrorCorrection", True)(0), ComboBox).SelectedIndex = 3
                           CType(f.Controls.Find("cmboVersion", True)(0), ComboBox).SelectedItem = "V05"
                           f.Controls.Find("txDataToEncode", True)(0).Text = "after"
                           CType(f.Controls.Find("butOK", True)(0), Button).PerformClick()
                       End Sub)
        bc.ShowPropertiesDialogBox()

        Assert.Equal(ErrorCorrectionLevels.H, bc.ErrorCorrection)
        Assert.Equal(Versions.V05, bc.Version)
        Assert.Equal({"after"}, ReadBack(bc.BMPPicture, "QRCode"))
    End Sub
End Class
