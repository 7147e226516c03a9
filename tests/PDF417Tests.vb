Imports MidaDex.Windows.Forms.PDF417Barcode

''' <summary>
''' The PDF417 control (PDF417Barcode over PDF417Encoder) drawn and read back with ZXingReader, and
''' its property page.
''' </summary>
Public Class PDF417Tests

    Private Shared Function NewBarcode() As PDF417Barcode
        Dim b As PDF417Barcode = WithDemoReminderClosed(Function() New PDF417Barcode())
        ' Modules of 8 px and rows of 32 px keep every row readable beside the DEMO stamp.
        b.Resolution = Resolutions.Custom
        b.ResolutionCustomDPI = 96
        b.XDimensionCM = 0.2
        b.XtoYRatio = 4
        Return b
    End Function

    ''' <summary>
    ''' ZXingReader -escape writes CR and LF as &lt;CR&gt; and &lt;LF&gt;.
    ''' </summary>
    Private Shared Function Escaped(ByVal s As String) As String
        Return s.Replace(vbCr, "<CR>").Replace(vbLf, "<LF>")
    End Function

    Private Shared Function Read(ByVal b As PDF417Barcode) As List(Of String)
        Return ReadBack(b.BMPPicture, "PDF417")
    End Function

    <Fact>
    Public Sub DrawsTheDataToEncode()
        Dim b As PDF417Barcode = NewBarcode()
        b.DataToEncode = "MidaDex.com PDF417 Control"
        b.BMPPicture.Save("/tmp/pdf417-default.png")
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
    End Sub
End Class
