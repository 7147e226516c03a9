Imports MidaDex.Windows.Forms.AztecBarcode
Imports MidaDex.Windows.Forms.DataMatrixBarcode
Imports DM = MidaDex.Windows.Forms.DataMatrixBarcode
Imports AZ = MidaDex.Windows.Forms.AztecBarcode

Public Class AztecDataMatrixTests

    ''' <summary>
    ''' Draws and reads back. In some seconds (never two running) the demo adds DEMO and a line
    ''' break to the data and marks the symbol: the mark often makes it unreadable, so such a
    ''' drawing is redrawn in the next second, and a prefix read through the mark is dropped.
    ''' </summary>
    Private Shared Function DrawAndRead(ByVal draw As Func(Of Bitmap), ByVal format As String) As List(Of String)
        Dim texts As List(Of String) = Nothing
        For attempt As Integer = 1 To 3
            texts = ReadBack(draw(), format)
            If texts.Count > 0 Then Exit For
            Threading.Thread.Sleep(1001 - Date.Now.Millisecond)
        Next
        Return texts.Select(Function(t) If(t.StartsWith("DEMO<CR><LF>"), t.Substring(12), t)).ToList()
    End Function

    Private Shared Function Find(Of T As Control)(ByVal f As Form, ByVal name As String) As T
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>
    ''' Every encoding mode, a square and a rectangular format. The C40/Text cases end in the ways
    ''' those modes must close (one char alone, a shifted char after a full triple, a shifted char
    ''' that would split) and hold the shift 2 punctuation.
    ''' </summary>
    <Theory>
    <InlineData(DM.EncodingModes.Auto, PreferredFormats.Auto, "MidaDex 2026")>
    <InlineData(DM.EncodingModes.Base256, PreferredFormats.Auto, "MidaDex 2026")>
    <InlineData(DM.EncodingModes.Ascii, PreferredFormats.Auto, "MidaDex 2026")>
    <InlineData(DM.EncodingModes.C40, PreferredFormats.Auto, "X")>
    <InlineData(DM.EncodingModes.C40, PreferredFormats.Auto, "a^_d")>
    <InlineData(DM.EncodingModes.C40, PreferredFormats.Auto, "brqlx")>
    <InlineData(DM.EncodingModes.Text, PreferredFormats.Auto, "A^_D")>
    <InlineData(DM.EncodingModes.Text, PreferredFormats.Auto, "BRQLX")>
    <InlineData(DM.EncodingModes.Auto, PreferredFormats.C144X144, "MidaDex 2026")>
    <InlineData(DM.EncodingModes.C40, PreferredFormats.C16X48, "MIDADEX 2026")>
    Public Sub DataMatrixReadsBack(ByVal mode As DM.EncodingModes, ByVal format As PreferredFormats, ByVal data As String)
        Dim bc As DataMatrixBarcode = New DataMatrixBarcode()
        bc.EncodingMode = mode
        bc.PreferredFormat = format
        Dim texts As List(Of String) = DrawAndRead(Function()
                                                       bc.DataToEncode = data
                                                       Return bc.BMPPicture
                                                   End Function, "DataMatrix")
        Assert.Equal(New String() {data}, texts)
        If format <> PreferredFormats.Auto Then Assert.Equal(format, bc.CurrentFormat)
    End Sub

    ''' <summary>
    ''' Short and long texts read back, also at a high error correction level, which takes many
    ''' check words (0 is the control's own default).
    ''' </summary>
    <Theory>
    <InlineData(12, 0)>
    <InlineData(700, 0)>
    <InlineData(300, 90)>
    Public Sub AztecReadsBack(ByVal length As Integer, ByVal level As Integer)
        Dim data As String = String.Join("", Enumerable.Range(0, length).Select(Function(i) Chr(32 + i Mod 95)))
        Dim bc As AztecBarcode = New AztecBarcode() With {.ErrorCorrectionLevel = level}
        Dim texts As List(Of String) = DrawAndRead(Function()
                                                       bc.DataToEncode = data
                                                       Return bc.BMPPicture
                                                   End Function, "Aztec")
        Assert.Equal(New String() {data}, texts)
    End Sub

    ''' <summary>
    ''' The page's number boxes clear a negative in a box for positive numbers only (as the sizes
    ''' are) and text with an exponent, which is no number to them.
    ''' </summary>
    <Theory>
    <InlineData(True, "-5")>
    <InlineData(False, "1e3")>
    Public Sub DataMatrixPageNumberBoxClearsWhatItDoesNotTake(ByVal positiveOnly As Boolean, ByVal typed As String)
        Using box As New DM.PropertyPage.NumberBox With {.numberOfDecimalPlaces = 3, .positiveNumbersOnly = positiveOnly}
            Dim text As TextBox = box.Controls.OfType(Of TextBox)().First()
            text.Text = typed
            Assert.Equal("", text.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DataMatrixPageChangesReachTheControl()
        Dim bc As DataMatrixBarcode = New DataMatrixBarcode()
        bc.DataToEncode = "before"
        Dim shown As String = Nothing
        OnPropertyPage(Sub(f)
                           shown = Find(Of TextBox)(f, "txDataToEncode").Text
                           Find(Of TextBox)(f, "txDataToEncode").Text = "AFTER 42"
                           Find(Of ComboBox)(f, "cmboDMEncodingMode").SelectedItem = "C40"
                           Find(Of ComboBox)(f, "cmboDMPreferredFormat").SelectedItem = "12x36"
                           Find(Of TextBox)(f, "txtUpperCaption").Text = "top"
                           Find(Of Button)(f, "butOK").PerformClick()
                       End Sub)
        bc.ShowPropertiesDialogBox()
        Assert.Equal("before", shown)
        Assert.Equal("AFTER 42", bc.DataToEncode)
        Assert.Equal(DM.EncodingModes.C40, bc.EncodingMode)
        Assert.Equal(PreferredFormats.C12X36, bc.PreferredFormat)
        Assert.Equal("top", bc.CaptionAbove)
    End Sub

    <Fact>
    Public Sub AztecPageChangesReachTheControl()
        Dim bc As AztecBarcode = New AztecBarcode()
        OnPropertyPage(Sub(f)
                           Find(Of TextBox)(f, "txDataToEncode").Text = "after"
                           Find(Of ComboBox)(f, "cmboAztecEncodingMode").SelectedItem = "Text"
                           Find(Of ComboBox)(f, "cmboAztecErrorCorrectionLevel").SelectedIndex = 40
                           Find(Of Button)(f, "butOK").PerformClick()
                       End Sub)
        bc.ShowPropertiesDialogBox()
        Assert.Equal("after", bc.DataToEncode)
        Assert.Equal(AZ.EncodingModes.Text, bc.EncodingMode)
        Assert.Equal(40, bc.ErrorCorrectionLevel)
    End Sub

    ''' <summary>
    ''' OK with nothing edited leaves the sizes as they were, in every unit (inches show the X
    ''' dimension in mils).
    ''' </summary>
    <Theory>
    <InlineData(False, DM.PropertyPage.supportedUnits.cm)>
    <InlineData(False, DM.PropertyPage.supportedUnits.inch)>
    <InlineData(False, DM.PropertyPage.supportedUnits.display)>
    <InlineData(True, DM.PropertyPage.supportedUnits.cm)>
    <InlineData(True, DM.PropertyPage.supportedUnits.inch)>
    Public Sub PageKeepsSizesUnedited(ByVal aztec As Boolean, ByVal units As DM.PropertyPage.supportedUnits)
        OnPropertyPage(Sub(f) Find(Of Button)(f, "butOK").PerformClick())
        Dim sizes As Single()
        If aztec Then
            Dim bc As AztecBarcode = New AztecBarcode()
            bc.XDimensionCM = 0.06 : bc.LeftMarginCM = 0.2 : bc.TopMarginCM = 0.3 : bc.CaptionTopSpace = 0.1
            bc.ShowPropertiesDialogBox(CType(units, AZ.PropertyPage.supportedUnits))
            sizes = {bc.XDimensionCM, bc.LeftMarginCM, bc.TopMarginCM, bc.CaptionTopSpace}
        Else
            Dim bc As DataMatrixBarcode = New DataMatrixBarcode()
            bc.XDimensionCM = 0.06 : bc.LeftMarginCM = 0.2 : bc.TopMarginCM = 0.3 : bc.CaptionTopSpace = 0.1
            bc.ShowPropertiesDialogBox(units)
            sizes = {bc.XDimensionCM, bc.LeftMarginCM, bc.TopMarginCM, bc.CaptionTopSpace}
        End If
        Assert.Equal({0.06F, 0.2F, 0.3F, 0.1F}, sizes.Select(Function(s) CSng(Math.Round(s, 3))))
    End Sub

    ''' <summary>
    ''' A new control shows the reminder when its hour is up (or the clock went back) and goes on
    ''' once OK closes it; within the hour it shows none.
    ''' </summary>
    <Fact>
    Public Sub DemoReminderShowsOnItsHourAndClosesOnOK()
        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\MidaDex.com\FormsControl")
        Dim last As Date = Date.FromFileTime(If(key Is Nothing, 0L, CLng(Fix(Convert.ToDouble(key.GetValue("Demo Version"))))))
        Dim due As Boolean = last.AddHours(1) <= Date.Now OrElse last >= Date.Now
        Dim shown As Boolean = False
        Dim bc As DataMatrixBarcode = Nothing
        WhileTicking(Sub()
                         For Each f As Form In Application.OpenForms
                             If TypeOf f Is DemoForm.frmDemo Then
                                 shown = True
                                 CType(f, DemoForm.frmDemo).butOK.PerformClick()
                                 Exit For
                             End If
                         Next
                     End Sub, Sub() bc = New DataMatrixBarcode())
        Assert.Equal(due, shown)
        Assert.True(bc.IsDemo)
    End Sub
End Class
