Imports MidaDex.Windows.Forms.PDF417Barcode
Imports Angles = MidaDex.Windows.Forms.PDF417Barcode.RotationAngles

''' <summary>
''' The PDF417 control (PDF417Barcode over PDF417Encoder) drawn and read back with ZXingReader, and
''' its property page.
''' </summary>
Public Class PDF417Tests

    Private Shared Function NewBarcode() As PDF417Barcode
        Dim b As PDF417Barcode = New PDF417Barcode()
        ' Modules of 8 px and rows of 32 px keep every row readable beside the DEMO stamp.
        b.Resolution = Resolutions.Custom
        b.ResolutionCustomDPI = 96
        b.XDimensionCM = 0.2
        b.XtoYRatio = 4
        Return b
    End Function

    ''' <summary>
    ''' The text as ZXingReader -escape writes it: CR, LF and characters past ASCII in angle brackets.
    ''' </summary>
    Private Shared Function Escaped(ByVal s As String) As String
        Dim sb As New System.Text.StringBuilder
        For Each c As Char In s
            If c = vbCr Then
                sb.Append("<CR>")
            ElseIf c = vbLf Then
                sb.Append("<LF>")
            ElseIf AscW(c) > 126 Then
                sb.Append("<U+" & Hex(AscW(c)) & ">")
            Else
                sb.Append(c)
            End If
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' ZXingReader's full report of the picture (EC level, Structured Append and so on).
    ''' </summary>
    Private Shared Function Describe(ByVal b As PDF417Barcode) As String
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "midadex-pdf417-" & Guid.NewGuid().ToString("N") & ".png")
        b.BMPPicture.Save(file, Imaging.ImageFormat.Png)
        Dim info As New ProcessStartInfo("ZXingReader", "-escape -format PDF417 """ & file & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(info)
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            IO.File.Delete(file)
            Return output
        End Using
    End Function

    Private Shared Function Read(ByVal b As PDF417Barcode) As List(Of String)
        Return ReadBack(b.BMPPicture, "PDF417")
    End Function

    ''' <summary>
    ''' The PDF417 control draws its data as a symbol that reads back.
    ''' </summary>
    <Fact>
    Public Sub DrawsTheDataToEncode()
        Dim b As PDF417Barcode = NewBarcode()
        b.DataToEncode = "MidaDex.com PDF417 Control"
        Assert.Equal({"MidaDex.com PDF417 Control"}, Read(b))
    End Sub

    <Theory>
    <InlineData(PDF417Modes.Text, 0, 0, "Order 42: 3 x ""boxes"" @ $7.50/each; ship to O'Brien & Co. [rush]!")>
    <InlineData(PDF417Modes.Text, 2, 3, "lower UPPER lower 123 a-b_c" & vbCr & vbLf & "next line ~ {x|y}")>
    <InlineData(PDF417Modes.Text, 5, 8, "Caf" & ChrW(233) & " na" & ChrW(239) & "ve " & ChrW(169) & ChrW(174) & " ok")>
    <InlineData(PDF417Modes.Binary, 1, 4, "Binary 6-byte groups: ABCDEFGHIJKL")>
    <InlineData(PDF417Modes.Binary, 4, 0, "odd length 1234567")>
    <InlineData(PDF417Modes.Binary, 8, 12, "level 8 in twelve columns")>
    Public Sub DrawsEachModeLevelAndColumnCount(ByVal mode As PDF417Modes, ByVal level As Integer, ByVal columns As Integer, ByVal data As String)
        Dim b As PDF417Barcode = NewBarcode()
        b.PDFMode = mode
        b.PDFErrorCorrectionLevel = level
        b.PDFColumns = columns
        b.DataToEncode = data
        Assert.Equal({Escaped(data)}, Read(b))
        Assert.Contains("EC Level:   " & level, Describe(b))
    End Sub

    ''' <summary>
    ''' Columns and rows as set, and the truncated form without right row indicator and stop
    ''' pattern: 17 modules a column plus 69 (37 truncated) of 8 px, rows of 32 px, margins 8 px. Too
    ''' few rows for the 18 codewords (9 of text, 8 of level 2, the length) grow to fit.
    ''' </summary>
    <Theory>
    <InlineData(3, 10, False, 10)>
    <InlineData(2, 6, True, 9)>
    <InlineData(6, 3, False, 3)>
    Public Sub DrawsTheColumnsAndRowsAsSet(ByVal columns As Integer, ByVal rows As Integer, ByVal truncated As Boolean, ByVal expectedRows As Integer)
        Dim b As PDF417Barcode = NewBarcode()
        b.PDFColumns = columns
        b.PDFRows = rows
        b.Truncated = truncated
        b.DataToEncode = "rows and columns"
        Assert.Equal(New Size((columns * 17 + If(truncated, 37, 69)) * 8 + 16, expectedRows * 32 + 16), b.BMPPicture.Size)
        Assert.Equal({"rows and columns"}, Read(b))
    End Sub

    ''' <summary>
    ''' The way a label draws the element: onto its own graphics at an offset, turned as set.
    ''' </summary>
    <Theory>
    <InlineData(Angles.Zero_Degrees)>
    <InlineData(Angles.Ninety_Degrees)>
    <InlineData(Angles.Two_Hundred_Seventy_Degrees)>
    Public Sub PaintsOnAGraphicsAtAnOffset(ByVal angle As Angles)
        Dim b As PDF417Barcode = NewBarcode()
        b.RotationAngle = angle
        b.DataToEncode = "on the label"
        Using page As New Bitmap(1000, 1000)
            Using g As Graphics = Graphics.FromImage(page)
                g.Clear(Color.White)
                b.PaintOnGraphics(g, 60, 40)
            End Using
            Assert.Equal({"on the label"}, ReadBack(page, "PDF417"))
        End Using
    End Sub

    <Theory>
    <InlineData(1, 17, True, "Structured Append: symbol 2 of 2 (parity/id: '017')")>
    <InlineData(3, 899, False, "Structured Append: symbol 4 of 0 (parity/id: '899')")>
    Public Sub DrawsMacroPDF417Segments(ByVal segment As Integer, ByVal fileID As Integer, ByVal last As Boolean, ByVal expected As String)
        Dim b As PDF417Barcode = NewBarcode()
        b.DataToEncode = "one segment of a file"
        b.MacroPDFEnable = True
        b.MacroPDFSegmentIndex = segment
        b.MacroPDFFileID = fileID
        b.MacroPDFLastSegment = last
        Dim report As String = Describe(b)
        Assert.Contains("Text:       ""one segment of a file""", report)
        Assert.Contains(expected, report)
    End Sub

    <Theory>
    <InlineData(True, "A~d066C~~D~x")>
    <InlineData(False, "A~d066C~~D~x")>
    Public Sub AppliesTheTildeEscapesOnlyWhenAsked(ByVal applyTilde As Boolean, ByVal data As String)
        Dim b As PDF417Barcode = NewBarcode()
        b.ApplyTilde = applyTilde
        b.DataToEncode = data
        Assert.Equal({If(applyTilde, "ABC~D~x", data)}, Read(b))
    End Sub

    <Fact>
    Public Sub DataTooLongForTheColumnsDrawsNoSymbolUntilItFits()
        Dim b As PDF417Barcode = NewBarcode()
        b.PDFColumns = 3
        b.DataToEncode = New String("x"c, 1200)
        Assert.Empty(Read(b))
        b.DataToEncode = "fits again"
        Assert.Equal({"fits again"}, Read(b))
    End Sub

    ''' <summary>
    ''' The page opens from the control showing its settings, and what is changed there reaches
    ''' the control on OK.
    ''' </summary>
    <Fact>
    Public Sub PropertyPageEditsTheControl()
        Dim b As PDF417Barcode = NewBarcode()
        b.PDFErrorCorrectionLevel = 3
        Dim shown As String = Nothing
        OnPropertyPage(Sub(f)
                           Dim level As ComboBox = CType(f.Controls.Find("cmboPDFErrorCorrectionLevel", True)(0), ComboBox)
                           shown = level.Text
                           level.SelectedIndex = 6
                           f.Controls.Find("txDataToEncode", True)(0).Text = "Changed in the property page"
                           CType(f.Controls.Find("butOK", True)(0), Button).PerformClick()
                       End Sub)
        b.ShowPropertiesDialogBox()
        Assert.Equal("3", shown)
        Assert.Equal(6, b.PDFErrorCorrectionLevel)
        Assert.Equal({"Changed in the property page"}, Read(b))
    End Sub
End Class
