Imports MidaDex.Windows.Forms.Maxicode

Public Class MaxicodeTests

    ''' <summary>
    ''' Sets 300 dpi and country code 840 with service class 001; these two values appear between
    ''' the group separators in the Mode 2 and Mode 3 results below.
    ''' </summary>
    Private Shared Function NewMaxicode() As Maxicode
        Dim m As Maxicode = New Maxicode()
        m.Resolution = Resolutions.Custom
        m.ResolutionCustomDPI = 300
        m.CountryCode = "840"
        m.ServiceClass = "001"
        Return m
    End Function

    ''' <summary>
    ''' The DEMO stamp, drawn in about every other second, can hide the primary message round the
    ''' bullseye; then the symbol drawn a second later is read.
    ''' </summary>
    Private Shared Function ReadDrawn(ByVal m As Maxicode) As String
        ' Makes up to three reads, one second apart, and returns Nothing if none succeeds, so the
        ' test's comparison then fails.
        For attempt As Integer = 1 To 3
            ' ZXingReader reads MaxiCode only from pure images.
            Dim texts As List(Of String) = ReadBack(m.BMPPicture, "MaxiCode -ispure")
            If texts.Count > 0 Then Return texts(0)
            Threading.Thread.Sleep(1000)
            m.DoPaint = True
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Mode 3's postcode "b1050" reads back upper-cased and padded to six characters, and in Mode 4
    ''' "~" with three digits gives that control character, so ~001 comes back as SOH and ~027 as
    ''' ESC.
    ''' </summary>
    <Theory>
    <InlineData(EncodingModes.Mode2, "152382802", "Parcel 7", "152382802<GS>840<GS>001<GS>Parcel 7")>
    <InlineData(EncodingModes.Mode3, "b1050", "Parcel 7", "B1050 <GS>840<GS>001<GS>Parcel 7")>
    <InlineData(EncodingModes.Mode4, "", "Parcel 7", "Parcel 7")>
    <InlineData(EncodingModes.Mode4, "", "ÀÁÂxyzàáâ!@#", "<U+C0><U+C1><U+C2>xyz<U+E0><U+E1><U+E2>!@#")>
    <InlineData(EncodingModes.Mode4, "", "ab~001~002~003cd~027~028ÿ", "ab<SOH><STX><ETX>cd<ESC><FS><U+FF>")>
    <InlineData(EncodingModes.Mode6, "", "lower 12345678901234567890", "lower 12345678901234567890")>
    <InlineData(EncodingModes.Mode4, "", "ÀÁÂ", "<U+C0><U+C1><U+C2>")>
    Public Sub DrawnSymbolReadsBack(ByVal mode As EncodingModes, ByVal zip As String, ByVal data As String, ByVal expected As String)
        Using m As Maxicode = NewMaxicode()
            m.EncodingMode = mode
            m.ZipCode = zip
            m.DataToEncode = data
            Assert.Equal(expected, ReadDrawn(m))
        End Using
    End Sub

    ''' <summary>
    ''' 120 characters are given, more than either mode holds; the read-back text is cut to 92 in
    ''' Mode 4 and 76 in Mode 5.
    ''' </summary>
    <Theory>
    <InlineData(EncodingModes.Mode4, 92)>
    <InlineData(EncodingModes.Mode5, 76)>
    Public Sub LongTextIsCutAtCapacity(ByVal mode As EncodingModes, ByVal kept As Integer)
        Using m As Maxicode = NewMaxicode()
            m.EncodingMode = mode
            m.DataToEncode = New String("x"c, 120)
            Assert.Equal(New String("x"c, kept), ReadDrawn(m))
        End Using
    End Sub

    <Fact>
    Public Sub PropertyPageChangeReachesControl()
        Using m As Maxicode = NewMaxicode()
            m.EncodingMode = EncodingModes.Mode4
            m.DataToEncode = "Parcel 7"
            ' The page action is registered before ShowPropertiesDialogBox is called, since the
            ' test can reach the page only through that action.
            OnPropertyPage(Sub(page)
                               ' Mode 3 with postcode B1050 is chosen so that the result matches
                               ' the Mode 3 row read back in DrawnSymbolReadsBack.
                               CType(page.Controls.Find("cboMXEncodingMode", True)(0), ComboBox).SelectedItem = "Mode3"
                               page.Controls.Find("txtZipCode", True)(0).Text = "B1050"
                               page.AcceptButton.PerformClick()
                           End Sub)
            m.ShowPropertiesDialogBox()
            Assert.Equal("B1050 <GS>840<GS>001<GS>Parcel 7", ReadDrawn(m))
        End Using
    End Sub

    ''' <summary>OK on the property page leaves the control where it was.</summary>
    <Fact>
    Public Sub PropertyPageOkKeepsThePlace()
        Using m As Maxicode = NewMaxicode()
            ' A location other than the origin, so the test can tell whether OK moved the control.
            m.Left = 10
            m.Top = 5
            OnPropertyPage(Sub(page) page.AcceptButton.PerformClick())
            m.ShowPropertiesDialogBox()
            Assert.Equal(New Point(10, 5), m.Location)
        End Using
    End Sub
End Class
