Imports System.Reflection
Imports MidaDex.Windows.Forms.LinearBarCode

''' <summary>
''' The linear barcode control (LinearBarCode.Barcode on LinearEncoder) encodes and draws
''' every symbology. Bitmaps are drawn at 300 dpi, so a module (X 0.03 cm) is 4 pixels and, at ratio
''' 3, a wide element 12. The demo mark may cover the top 60 pixels of the bars, so patterns are read
''' lower down.
''' </summary>
Public Class LinearBarcodeTests

    ''' <summary>
    ''' The control as a user makes it (the demo reminder closed with OK), set up by "Property=value;..."
    ''' </summary>
    Private Shared Function NewBarcode(ByVal symbology As Symbologies, ByVal data As String, ByVal settings As String) As Barcode
        Dim bc As Barcode = New Barcode()
        bc.SymbologyID = symbology
        bc.Resolution = Resolutions.Custom
        bc.ResolutionCustomDPI = 300
        bc.ShowText = False
        bc.NarrowToWideRatio = 3
        For Each setting As String In settings.Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries)
            Dim p As PropertyInfo = GetType(Barcode).GetProperty(setting.Split("="c)(0))
            Dim text As String = setting.Split("="c)(1)
            p.SetValue(bc, If(p.PropertyType.IsEnum, [Enum].Parse(p.PropertyType, text), Convert.ChangeType(text, p.PropertyType)), Nothing)
        Next
        bc.DataToEncode = data
        Return bc
    End Function

    Private Shared Function IsDark(ByVal bmp As Bitmap, ByVal x As Integer, ByVal y As Integer) As Boolean
        Return bmp.GetPixel(x, y).GetBrightness() < 0.5F
    End Function

    ''' <summary>
    ''' Elements along row y from the first bar to the last, n for one module, w for wide (or, in
    ''' modules, their widths as module counts).
    ''' </summary>
    Private Shared Function WidthPattern(ByVal bmp As Bitmap, ByVal y As Integer, Optional ByVal modules As Boolean = False) As String
        Dim pattern As New System.Text.StringBuilder
        Dim x As Integer = 0
        Do While x < bmp.Width AndAlso Not IsDark(bmp, x, y)
            x += 1
        Loop
        Do While x < bmp.Width
            Dim dark As Boolean = IsDark(bmp, x, y)
            Dim width As Integer = 0
            Do While x < bmp.Width AndAlso IsDark(bmp, x, y) = dark
                width += 1
                x += 1
            Loop
            If dark OrElse x < bmp.Width Then pattern.Append(If(modules, CStr(Math.Round(width / 4.0)), If(width <= 6, "n", "w")))
        Loop
        Return pattern.ToString
    End Function

    ''' <summary>
    ''' Postal bars by height, found along row baseY, which every bar crosses: for Postnet and
    ''' Planet 1 tall and 0 short (tall bars also cross tallY); for Intelligent Mail F, A, D or T as
    ''' the bar also crosses tallY (ascender) and lowY (descender).
    ''' </summary>
    Private Shared Function HeightPattern(ByVal bmp As Bitmap, ByVal baseY As Integer, ByVal tallY As Integer, ByVal lowY As Integer) As String
        Dim pattern As New System.Text.StringBuilder
        For x As Integer = 1 To bmp.Width - 1
            If IsDark(bmp, x, baseY) AndAlso Not IsDark(bmp, x - 1, baseY) Then
                Dim up As Boolean = IsDark(bmp, x + 1, tallY)
                If lowY < 0 Then
                    pattern.Append(If(up, "1", "0"))
                Else
                    pattern.Append("TDAF"(If(IsDark(bmp, x + 1, lowY), 1, 0) + If(up, 2, 0)))
                End If
            End If
        Next
        Return pattern.ToString
    End Function

    ''' <summary>
    ''' The control paints itself (OnPaint) at screen resolution, Code 128 by default; the first
    ''' paint fits it to the symbol, and its data reads back.
    ''' </summary>
    <Fact>
    Public Sub PaintedControlReadsBack()
        Dim bc As Barcode = New Barcode()
        bc.XDimensionCM = 0.06F
        bc.DataToEncode = "MidaDex 2024"
        Dim bmp As New Bitmap(600, 200)
        bc.DrawToBitmap(bmp, New Rectangle(0, 0, 600, 200))
        bmp = New Bitmap(bc.Width, bc.Height)
        bc.DrawToBitmap(bmp, New Rectangle(0, 0, bc.Width, bc.Height))
        Assert.Equal(New String() {"MidaDex 2024"}, ReadBack(bmp, "Code128").ToArray)
    End Sub

    ''' <summary>
    ''' The property page shows the control's settings and applies them back, as the element's dialog
    ''' does (Code39Ext is found in the list although Code39 comes first).
    ''' </summary>
    <Fact>
    Public Sub PropertyPageAppliesTheSettingsItShows()
        Dim bc As Barcode = NewBarcode(Symbologies.Code39Ext, "Page", "CheckCharacter=True;Code128Set=C;UPCESystem=1")
        Dim page As New PropertyPage.frmBarcodeProperties(bc, False)
        page.ReInitializePropertyPageValues(PropertyPage.supportedUnits.cm)
        bc.SymbologyID = Symbologies.Codabar
        bc.CheckCharacter = False
        bc.Code128Set = Code128CharacterSets.Auto
        bc.UPCESystem = "0"
        page.apply_EncodingProperites()
        Assert.Equal(Symbologies.Code39Ext, bc.SymbologyID)
        Assert.True(bc.CheckCharacter)
        Assert.Equal(Code128CharacterSets.C, bc.Code128Set)
        Assert.Equal("1", bc.UPCESystem)
    End Sub

    ''' <summary>
    ''' The property page holds every input it loads and applies: the text margin, the caption
    ''' spacings and the check digit box, the text's place (above, below, none), and the labels of
    ''' the encoding tab's boxes.
    ''' </summary>
    <Fact>
    Public Sub PropertyPageHoldsEveryInput()
        Dim page As New PropertyPage.frmBarcodeProperties(NewBarcode(Symbologies.Code128, "Page", ""), True)
        For Each name As String In {"nbTextMargins", "nbUpperSpace", "nbBottomSpace", "ckShowCheckDigit", "lblShowCheckDigit", "rbTextAbove", "rbTextBelow", "rbTextNone", "lblApplyTilde", "lblUseCheckDigit"}
            Assert.Single(page.Controls.Find(name, True))
        Next
        page.Dispose()
    End Sub

    ''' <summary>
    ''' The way a label prints the control: onto its own graphics at an offset, turned as set.
    ''' </summary>
    <Theory>
    <InlineData("Zero_Degrees")>
    <InlineData("Ninety_Degrees")>
    <InlineData("One_Hundred_Eighty_Degrees")>
    <InlineData("Two_Hundred_Seventy_Degrees")>
    Public Sub PaintsOnAGraphicsAtAnOffsetTurned(ByVal angle As String)
        Dim bc As Barcode = NewBarcode(Symbologies.Code128, "Turned 128", "ShowText=True;RotationAngle=" & angle)
        Dim size As Size = bc.BMPPicture.Size
        Dim bmp As New Bitmap(size.Width + 60, size.Height + 40)
        bmp.SetResolution(300, 300)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            bc.PaintOnGraphics(g, 60, 40)
        End Using
        Assert.Equal(New String() {"Turned 128"}, ReadBack(bmp).ToArray)
        For x As Integer = 0 To bmp.Width - 1
            Assert.False(IsDark(bmp, x, 39), "nothing above the offset")
        Next
        For y As Integer = 0 To bmp.Height - 1
            Assert.False(IsDark(bmp, 59, y), "nothing left of the offset")
        Next
    End Sub

    <Theory>
    <InlineData(Symbologies.Codabar, "12345", "CheckCharacter=True", "123450")>
    <InlineData(Symbologies.Code39, "CODE 39", "CheckCharacter=True", "CODE 39R")>
    <InlineData(Symbologies.Code39Ext, "Mixed case!", "", "M+I+X+E+D +C+A+S+E/A")>
    <InlineData(Symbologies.Code93, "CODE93", "", "CODE93")>
    <InlineData(Symbologies.Code93Ext, "Code 93 ext!", "", "Code 93 ext!")>
    <InlineData(Symbologies.Code128, "Hello 123456 World", "", "Hello 123456 World")>
    <InlineData(Symbologies.Code128, "CODE" & vbTab & "A", "Code128Set=A", "CODE<HT>A")>
    <InlineData(Symbologies.Code128, "lower case b", "Code128Set=B", "lower case b")>
    <InlineData(Symbologies.Code128, "12345678", "Code128Set=C", "12345678")>
    <InlineData(Symbologies.Code128, "A~029B", "ApplyTilde=True", "A<GS>B")>
    <InlineData(Symbologies.Ean13, "590123412345", "", "5901234123457")>
    <InlineData(Symbologies.Ean8, "9638507", "", "96385074")>
    <InlineData(Symbologies.Interleaved25, "1234567", "CheckCharacter=True", "12345670")>
    <InlineData(Symbologies.UPCa, "03600029145", "", "036000291452")>
    <InlineData(Symbologies.UPCe, "123456", "UPCESystem=1", "11234562")>
    <InlineData(Symbologies.UPCe, "0123456", "UPCESystem=AUTO", "01234565")>
    Public Sub DrawnSymbolReadsBack(ByVal symbology As Symbologies, ByVal data As String, ByVal settings As String, ByVal expected As String)
        Dim bc As Barcode = NewBarcode(symbology, data, settings)
        Assert.Equal(New String() {expected}, ReadBack(bc.BMPPicture).ToArray)
    End Sub

    ''' <summary>A changed UPC-E number system is drawn at once, not the picture drawn before.</summary>
    <Fact>
    Public Sub ChangedUpcESystemIsDrawn()
        Dim bc As Barcode = NewBarcode(Symbologies.UPCe, "123456", "UPCESystem=0")
        Assert.Equal(New String() {"01234565"}, ReadBack(bc.BMPPicture).ToArray)
        bc.UPCESystem = "1"
        Assert.Equal(New String() {"11234562"}, ReadBack(bc.BMPPicture).ToArray)
    End Sub

    ''' <summary>
    ''' With a caption and the text both above, the bars end inside the picture (the caption's
    ''' height is counted once), drawn as a picture and on a graphics.
    ''' </summary>
    <Fact>
    Public Sub CaptionAndTextAboveLeaveTheBarsWhole()
        Dim bc As Barcode = NewBarcode(Symbologies.Code128, "MidaDex", "CaptionAbove=TOP CAPTION;ShowText=True;ShowTextLocation=Top")
        Dim picture As Bitmap = bc.BMPPicture
        Dim painted As New Bitmap(picture.Width, picture.Height)
        Using g As Graphics = Graphics.FromImage(painted)
            g.Clear(Color.White)
            bc.PaintOnGraphics(g, 0, 0)
        End Using
        For Each bmp As Bitmap In {picture, painted}
            Dim y As Integer = bmp.Height - 1
            Assert.False(Enumerable.Range(0, bmp.Width).Any(Function(x) IsDark(bmp, x, y)))
        Next
    End Sub

    ''' <summary>
    ''' Published encodings of known values (USPS-B-3200 examples for Intelligent Mail).
    ''' Industrial 2 of 5 carries its data in the bars; this control draws its spaces wide.
    ''' </summary>
    <Theory>
    <InlineData(Symbologies.Code11, "123-45", False, "nnwwnnwnnnwnnwnnwnwwnnnnnnwnnnnnwnwnwnwnnnnnwwn")>
    <InlineData(Symbologies.Code11, "123-45", True, "nnwwnnwnnnwnnwnnwnwwnnnnnnwnnnnnwnwnwnwnnnwnwnnnnnwwn")>
    <InlineData(Symbologies.Ind25, "123", False, "wwwwnwwwnwnwnwwwnwwwnwnwwwwwwwnwnwnwwwnww")>
    <InlineData(Symbologies.Mat25, "123", False, "wnnnnnwnnnwnnwnnwnwwnnnnwnnnn")>
    <InlineData(Symbologies.MSI, "1234", True, "wnnwnwnwwnnwnwwnnwnwnwwnwnnwwnnwnwnwwnnwnwnwn")>
    <InlineData(Symbologies.Telepen, "MidaDex", False, "nnnnnnnnnnwwnnnwnwwwnnwnnnnwnwwnnnwnnnnnnnnnwnwnnnnnnnwnnnwnwwnnwwnwnwwnnwnnnnnwnwnnnnnwnnnnwwnnnnnnnnn")>
    <InlineData(Symbologies.Postnet, "12345", False, "10001100101001100100101010010101")>
    <InlineData(Symbologies.Planet, "12345678901", False, "11110011010110011011010101100110111001101010110011111100101101")>
    <InlineData(Symbologies.IntelligentMail, "01234567094987654321", False, "ATTFATTDTTADTAATTDTDTATTDAFDDFADFDFTFFFFFTATFAAAATDFFTDAADFTFDTDT")>
    <InlineData(Symbologies.IntelligentMail, "01234567094987654321-01234567891", False, "AADTFFDFTDADTAADAATFDTDDAAADDTDTTDAFADADDDTFFFDDTTTADFAAADFTDAADA")>
    Public Sub DrawsPublishedPattern(ByVal symbology As Symbologies, ByVal data As String, ByVal check As Boolean, ByVal expected As String)
        Dim bc As Barcode = NewBarcode(symbology, data, "CheckCharacter=" & check)
        ' Bars start at the 0.2 cm top margin (24 pixels); postal bars are made tall enough to
        ' read below the demo mark: tall 177 pixels, short (Intelligent Mail: a third) 59 or 118.
        bc.PostnetHeightTall = 1.5F
        bc.PostnetHeightShort = If(symbology = Symbologies.IntelligentMail, 1.0F, 0.5F)
        Dim bmp As Bitmap = bc.BMPPicture
        Select Case symbology
            Case Symbologies.Postnet, Symbologies.Planet
                Assert.Equal(expected, HeightPattern(bmp, 190, 110, -1))
            Case Symbologies.IntelligentMail
                Assert.Equal(expected, HeightPattern(bmp, 200, 124, 324))
            Case Else
                Assert.Equal(expected, WidthPattern(bmp, 130))
        End Select
    End Sub

    ''' <summary>
    ''' EAN/UPC add-ons (which ZXingReader does not read) end the symbol with their published
    ''' pattern, in modules: the parity of 34 is even-odd (34 mod 4 = 2), that of 52495 even-odd-even-
    ''' odd-odd (checksum 1). Read below the demo mark, which stays over the main symbol.
    ''' </summary>
    <Theory>
    <InlineData(Symbologies.Ean8, "9638507+34", "1121141111132")>
    <InlineData(Symbologies.UPCa, "03600029145+52495", "1121321112122112311113112111231")>
    Public Sub AddOnsEndWithTheirPublishedPattern(ByVal symbology As Symbologies, ByVal data As String, ByVal expected As String)
        Dim bc As Barcode = NewBarcode(symbology, data, "")
        Assert.EndsWith(expected, WidthPattern(bc.BMPPicture, 100, True))
    End Sub

    <Theory>
    <InlineData(Symbologies.Ean13, "", "12345", "Ean13 takes 12 digits, or 13 with the check digit, not 5.")>
    <InlineData(Symbologies.Ean13, "", "5901234123458", "The check digit of 5901234123458 should be 7.")>
    <InlineData(Symbologies.UPCa, "", "03600029145+123", "The add-on after the UPCa digits must have 2 or 5 digits.")>
    <InlineData(Symbologies.UPCe, "UPCESystem=1", "0123456", "The UPC-E data starts with number system 0, but the UPC-E system is 1.")>
    <InlineData(Symbologies.Code39, "", "Code", "Code39 cannot encode the character 'o' (code 111).")>
    <InlineData(Symbologies.Code128, "Code128Set=C", "123", "Code 128 set C encodes pairs of digits: give an even number of digits, or use the Auto set.")>
    <InlineData(Symbologies.Codabar, "CODABARStartChar=E", "12345", "The Codabar start and stop characters must be A, B, C or D.")>
    <InlineData(Symbologies.Telepen, "", "€", "Telepen cannot encode the character '€' (code 8364).")>
    <InlineData(Symbologies.Postnet, "", "1234", "Postnet takes 5, 9, 11 digits, with or without the check digit.")>
    <InlineData(Symbologies.IntelligentMail, "", "05234567094987654321", "The second digit of the Intelligent Mail barcode identifier must be 0 to 4.")>
    <InlineData(Symbologies.MSI, "", "", "There is no data to encode.")>
    Public Sub BadDataGivesItsErrorDescription(ByVal symbology As Symbologies, ByVal settings As String, ByVal data As String, ByVal description As String)
        Dim bc As Barcode = NewBarcode(symbology, data, settings)
        Assert.NotNull(bc.BMPPicture)
        Assert.Equal(description, bc.DataErrors.ErrorDescription)
    End Sub
End Class
