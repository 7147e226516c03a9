''' <summary>
''' The element dialogs as a user meets them: an element is added to a label's canvas, its
''' properties command opens its dialog, the dialog's controls are changed and OK or Cancel is
''' pressed.
''' </summary>
Public Class DialogsTests
    Implements IDisposable

    Private Shared host As Form
    Private Shared closer As Timer
    Private Shared pendingEdit As Action(Of Form)
    Private Shared messages As New List(Of String)
    Private Shared ReadOnly picture As String = IO.Path.Combine(IO.Path.GetTempPath(), "midadex-dialogs.png")

    ''' <summary>
    ''' While a test of this class runs, a timer answers what pops up as a user would: demo
    ''' reminders with OK, the image's file dialog with a picture, other boxes (messages, errors) by
    ''' closing them; the texts of message boxes are kept.
    ''' </summary>
    Public Sub New()
        If closer Is Nothing Then
            closer = New Timer With {.Interval = 200}
            AddHandler closer.Tick, AddressOf answerPopups
        End If
        messages.Clear()
        closer.Start()
    End Sub

    ''' <summary>
    ''' Each test's label window is closed at its end, while the timer still answers what that
    ''' brings up.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If host IsNot Nothing Then host.Close()
        host = Nothing
        Application.DoEvents()
        closer.Stop()
        pendingEdit = Nothing
    End Sub

    ''' <summary>
    ''' A label design on a shown window, as a document holds it.
    ''' </summary>
    Private Shared Function TheCanvas() As DDCanvas
        host = New Form With {.Size = New Size(1000, 800)}
        Dim ds As New DesignSpace() With {.Dock = DockStyle.Fill}
        host.Controls.Add(ds)
        host.Show()
        messages.Clear()
        Return FindCanvas(ds)
    End Function

    Private Shared Sub answerPopups(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms
            If Not f.Visible Or f Is host Then Continue For
            If TypeOf f Is DemoForm.frmDemo Then
                f.AcceptButton.PerformClick()
            ElseIf TypeOf f Is frmDDSubComponent OrElse TypeOf f Is frmDDCanvas Then
                If pendingEdit Is Nothing Then Continue For
                Dim edit As Action(Of Form) = pendingEdit
                pendingEdit = Nothing
                ' Runs after this tick, so that boxes the edit opens are answered by later ticks.
                f.BeginInvoke(edit, f)
            ElseIf f.GetType().Name = "DialogForm" Then
                Dim open As Button = FillFileDialog(f, picture)
                If open IsNot Nothing Then open.PerformClick()
            ElseIf f.Modal AndAlso f.OwnedForms.Length = 0 Then
                Dim text = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                If text IsNot Nothing Then messages.Add(CStr(text.GetValue(f)))
                f.Close()
            Else
                Continue For
            End If
            Exit For
        Next
    End Sub

    Private Shared Function FindCanvas(ByVal c As Control) As DDCanvas
        For Each child As Control In c.Controls
            If TypeOf child Is DDCanvas Then Return CType(child, DDCanvas)
            Dim found As DDCanvas = FindCanvas(child)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Opens the element's dialog through its properties command; edit runs on the dialog once it
    ''' shows and ends with OK or Cancel.
    ''' </summary>
    Private Shared Sub WithDialog(ByVal element As DDSubComponent, ByVal edit As Action(Of Form))
        pendingEdit = edit
        element.showPropertyWindow()
        Assert.Null(pendingEdit)
    End Sub

    Private Shared Function Find(Of T As Control)(ByVal f As Form, ByVal name As String) As T
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Sub SetText(ByVal f As Form, ByVal name As String, ByVal value As String)
        Find(Of Control)(f, name).Text = value
    End Sub

    Private Shared Sub Press(ByVal f As Form, ByVal name As String)
        Find(Of Button)(f, name).PerformClick()
    End Sub

    ''' <summary>
    ''' A key let go in a rounded dialog (the About box) or a wizard page (the stock picker) reaches
    ''' the handlers of the form's KeyUp, beside the dialog's own Escape and F1 keys.
    ''' </summary>
    <Fact>
    Public Sub DialogsPassTheirKeysOnToKeyUpHandlers()
        Dim heard As New List(Of String)
        For Each f As Form In New Form() {New frmAbout(), New frmLabelCreationWizardLabelStockPicker(False, Nothing)}
            AddHandler f.KeyUp, Sub(sender As Object, e As KeyEventArgs) heard.Add(sender.GetType().Name & " " & e.KeyCode.ToString())
            GetType(Form).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {New KeyEventArgs(Keys.A)})
            f.Dispose()
        Next
        Assert.Equal({"frmAbout A", "frmLabelCreationWizardLabelStockPicker A"}, heard)
    End Sub

    <Fact>
    Public Sub TextDialogShowsTheTextAndAppliesPlaceValueAndFontInOneUndoStep()
        Dim c As DDCanvas = TheCanvas()
        Dim text As DDText = c.addText()
        Dim undoBefore As Integer = c.undoListCount
        Dim shown As String = ""
        Dim loaded As String = ""
        WithDialog(text, Sub(f)
                             loaded = text.PointsToUnits(text.componentLeft).ToString & " Text"
                             shown = Find(Of Control)(f, "nbLeft").Text & " " & Find(Of Control)(f, "tx_SV_StandardValue").Text
                             SetText(f, "nbLeft", "2")
                             SetText(f, "nbTop", "1.5")
                             SetText(f, "tx_SV_StandardValue", "Hello")
                             SetText(f, "nbFontSize", "20")
                             Press(f, "butOK")
                         End Sub)
        Assert.Equal(loaded, shown)
        Assert.Equal(2.0F, text.PointsToUnits(text.componentLeft), 3)
        Assert.Equal(1.5F, text.PointsToUnits(text.componentTop), 3)
        Assert.Equal("Hello", text.Value)
        Assert.Equal(20.0F, text.mFont.Size)
        Assert.Equal(undoBefore + 1, c.undoListCount)
    End Sub

    ''' <summary>
    ''' A text that shrinks to its text (neither auto-size nor word wrap) still draws its text when
    ''' its element is made stretchable through the text's Stretchable properties.
    ''' </summary>
    <Fact>
    Public Sub StretchableTextThatShrinksToItsTextIsDrawn()
        Dim c As DDCanvas = TheCanvas()
        Dim text As DDText = c.addText()
        text(1) = "MIDADEX"
        text.StretchableHorizontally = True
        text.validateSettings()
        Dim picture As New Bitmap(CInt(text.componentWidth * 96 / 72), CInt(text.componentHeight * 96 / 72))
        Using g As Graphics = Graphics.FromImage(picture)
            g.Clear(Color.White)
            g.PageUnit = GraphicsUnit.Point
            text.drawSelf(g, 0, 0, False)
        End Using
        Dim dark As Integer = 0
        For x As Integer = 0 To picture.Width - 1
            For y As Integer = 0 To picture.Height - 1
                If picture.GetPixel(x, y).GetBrightness() < 0.5 Then dark += 1
            Next
        Next
        Assert.InRange(dark, 20, picture.Width * picture.Height \ 2)
    End Sub

    ''' <summary>
    ''' The label drawn whole onto graphics in pixels (as the debug window draws it) lands at the
    ''' offset given in pixels.
    ''' </summary>
    <Fact>
    Public Sub LabelDrawnInPixelsLandsAtItsOffset()
        Dim c As DDCanvas = TheCanvas()
        c.labelColor = Color.Blue
        Dim picture As New Bitmap(600, 300)
        Using g As Graphics = Graphics.FromImage(picture)
            g.Clear(Color.White)
            g.PageUnit = GraphicsUnit.Pixel
            c.drawSelf(g, 100, 0, False)
        End Using
        Assert.Equal({Color.White.ToArgb(), Color.Blue.ToArgb()}, {picture.GetPixel(95, 10).ToArgb(), picture.GetPixel(105, 10).ToArgb()})
    End Sub

    <Theory>
    <InlineData("Line")>
    <InlineData("Shape")>
    <InlineData("Image")>
    <InlineData("MICR")>
    <InlineData("QRCode")>
    <InlineData("PDF417")>
    <InlineData("Maxicode")>
    <InlineData("Aztec")>
    <InlineData("DataMatrix")>
    <InlineData("Linear")>
    <InlineData("Databar")>
    Public Sub EachElementsDialogMovesIt(ByVal kind As String)
        Dim c As DDCanvas = TheCanvas()
        Dim element As DDSubComponent = Add(c, kind)
        WithDialog(element, Sub(f)
                                SetText(f, "nbLeft", "1.25")
                                SetText(f, "nbTop", "0.5")
                                Press(f, "butOK")
                            End Sub)
        ' Within a screen pixel: a line's place follows its end handles.
        Assert.InRange(element.PointsToUnits(element.componentLeft), 1.24F, 1.26F)
        Assert.InRange(element.PointsToUnits(element.componentTop), 0.49F, 0.51F)
    End Sub

    Private Shared Function Add(ByVal c As DDCanvas, ByVal kind As String) As DDSubComponent
        Select Case kind
            Case "Line" : Return c.addLine(RotationAngles.angle_0)
            Case "Shape" : Return c.addShape()
            Case "Image"
                Call New Bitmap(20, 10).Save(picture)
                Return c.addImage()
            Case "MICR" : Return c.addMICR()
            Case "QRCode" : Return c.addBarcode_QRCode()
            Case "PDF417" : Return c.addBarcode_PDF417()
            Case "Maxicode" : Return c.addBarcode_Maxicode()
            Case "Aztec" : Return c.addBarcode_Aztec()
            Case "DataMatrix" : Return c.addBarcode_DataMatrix()
            Case "Linear" : Return c.addBarcode_Linear()
            Case Else : Return c.addBarcode_Databar()
        End Select
    End Function

    ''' <summary>
    ''' An element whose value turns "NULL" (drawn as nothing) and back to data takes the size of
    ''' the new data, as a new element of that value has.
    ''' </summary>
    <Theory>
    <InlineData("Linear")>
    <InlineData("Aztec")>
    <InlineData("QRCode")>
    <InlineData("DataMatrix")>
    <InlineData("PDF417")>
    <InlineData("MICR")>
    Public Sub ElementBackFromNullTakesTheSizeOfItsData(ByVal kind As String)
        Dim c As DDCanvas = TheCanvas()
        Dim data As New String("7"c, 60)
        Dim element As DDLinkedSubComponent = CType(Add(c, kind), DDLinkedSubComponent)
        Dim fresh As DDLinkedSubComponent = CType(Add(c, kind), DDLinkedSubComponent)
        For Each value As String In {"12", "NULL", data}
            element(1) = value
            element.validateSettings()
        Next
        fresh(1) = data
        fresh.validateSettings()
        Assert.Equal(fresh.componentWidth, element.componentWidth)
        Assert.Equal(fresh.componentHeight, element.componentHeight)
    End Sub

    ''' <summary>
    ''' Caption fonts in points, as the property pages' font dialog gives them, keep their sizes
    ''' through the blueprint that a saved label holds (here a copy of the element pasted).
    ''' </summary>
    <Theory>
    <InlineData("Aztec")>
    <InlineData("QRCode")>
    <InlineData("DataMatrix")>
    <InlineData("PDF417")>
    <InlineData("Maxicode")>
    <InlineData("Databar")>
    Public Sub CaptionFontsKeepTheirSizeInTheBlueprint(ByVal kind As String)
        Dim c As DDCanvas = TheCanvas()
        Dim element As Object = Add(c, kind)
        element.Barcode.CaptionFontAbove = New Font("Arial", 12)
        element.Barcode.CaptionFontBelow = New Font("Arial", 9)
        c.pasteSubComponent(element)
        Dim copy As Object = c.selectedDDComponents().Cast(Of DDComponent)().Single().DdSubComponent1
        Assert.Equal({12.0, 9.0}, {Math.Round(copy.Barcode.CaptionFontAbove.SizeInPoints, 2), Math.Round(copy.Barcode.CaptionFontBelow.SizeInPoints, 2)})
    End Sub

    ''' <summary>
    ''' Both size boxes must hold numbers above zero, as in the label dialog; an emptied box reads
    ''' 0 (the box takes no letters) and leaves the size as it was, with a message.
    ''' </summary>
    <Theory>
    <InlineData("2.5", "1", True)>
    <InlineData("", "1", False)>
    <InlineData("2.5", "0", False)>
    Public Sub SizeIsAppliedOnlyWhenBothValuesAreAboveZero(ByVal width As String, ByVal height As String, ByVal applied As Boolean)
        Dim c As DDCanvas = TheCanvas()
        Dim shape As DDShape = c.addShape()
        Dim before As exactSize = shape.componentSize
        WithDialog(shape, Sub(f)
                              SetText(f, "nbWidth", width)
                              SetText(f, "nbHeight", height)
                              Press(f, "butOK")
                          End Sub)
        If applied Then
            Assert.Equal(2.5F, shape.PointsToUnits(shape.componentWidth), 3)
            Assert.Equal(1.0F, shape.PointsToUnits(shape.componentHeight), 3)
            Assert.Empty(messages)
        Else
            Assert.Equal(before.width, shape.componentWidth)
            Assert.Equal(before.height, shape.componentHeight)
            Assert.Contains("Error: Bad input for either Width or Height value: Size not changed", messages)
        End If
    End Sub

    ''' <summary>The MICR dialog holds its sizing choices (resize horizontally or wrap).</summary>
    <Fact>
    Public Sub MicrDialogHoldsItsSizingChoices()
        Dim c As DDCanvas = TheCanvas()
        Dim found As Integer = 0
        WithDialog(c.addMICR(), Sub(f)
                                    found = f.Controls.Find("rbAutoSizeHorizontally", True).Length
                                    Press(f, "butCancel")
                                End Sub)
        Assert.Equal(1, found)
    End Sub

    ''' <summary>
    ''' The label's own properties (Properties with no element under the mouse) show its size, and a
    ''' label field made a constant there, and one made a serial typed as 1E5, reach the label's
    ''' fields on OK.
    ''' </summary>
    <Fact>
    Public Sub LabelPropertiesShowTheSizeAndApplyALabelField()
        Dim c As DDCanvas = TheCanvas()
        WithDialog(c, Sub(f)
                          Assert.Equal(CStr(c.PointsToUnits(c.componentWidth)), Find(Of Control)(f, "txWidth").Text)
                          Find(Of RadioButton)(f, "rbConstant1").Checked = True
                          SetText(f, "txLabelField1", "LOT-7")
                          Find(Of RadioButton)(f, "rbSerial2").Checked = True
                          Find(Of NumberBox)(f, "nbLabelField2").dataTextBoxField.Text = "1E5"
                          Press(f, "butOK")
                      End Sub)
        Assert.False(c.LabelFields.Item(0).isSerialNumber)
        Assert.Equal("LOT-7", c.LabelFields.Item(0).Constant_Value)
        Assert.Equal("100000", c.LabelFields.Item(1).Next_SerialNumber.Value)
        Assert.Empty(messages)
    End Sub

    <Fact>
    Public Sub CancelLeavesTheElementAsItWas()
        Dim c As DDCanvas = TheCanvas()
        Dim shape As DDShape = c.addShape()
        Dim before As String = shape.fullBluePrint().OuterXml
        Dim undoBefore As Integer = c.undoListCount
        WithDialog(shape, Sub(f)
                              SetText(f, "nbLeft", "3")
                              SetText(f, "nbWidth", "3")
                              Find(Of ComboBox)(f, "cmbAngle").SelectedItem = "90"
                              Find(Of ComboBox)(f, "cmboShapeType").SelectedItem = "Ellipse"
                              SetText(f, "nbBorderWidth", "4")
                              Press(f, "butCancel")
                          End Sub)
        Assert.Equal(before, shape.fullBluePrint().OuterXml)
        Assert.Equal(DDShapes.Rectangle, shape.shapeType)
        Assert.Equal(undoBefore, c.undoListCount)
    End Sub

    ''' <summary>
    ''' A quarter turn swaps width and height about the centre; the shape's own settings go with it.
    ''' </summary>
    <Fact>
    Public Sub AngleTurnsTheShapeAndItsSettingsApply()
        Dim c As DDCanvas = TheCanvas()
        Dim shape As DDShape = c.addShape()
        WithDialog(shape, Sub(f)
                              SetText(f, "nbWidth", "2")
                              SetText(f, "nbHeight", "1")
                              Find(Of ComboBox)(f, "cmbAngle").SelectedItem = "90"
                              Find(Of ComboBox)(f, "cmboShapeType").SelectedItem = "Ellipse"
                              SetText(f, "nbBorderWidth", "4")
                              Press(f, "butOK")
                          End Sub)
        Assert.Equal(RotationAngles.angle_90, shape.Angle)
        Assert.Equal(1.0F, shape.PointsToUnits(shape.componentWidth), 3)
        Assert.Equal(2.0F, shape.PointsToUnits(shape.componentHeight), 3)
        Assert.Equal(DDShapes.Ellipse, shape.shapeType)
        Assert.Equal(4.0F, shape.borderWidth)
    End Sub

    ''' <summary>
    ''' An incremented value starts at the start value on label 1 and grows by the step per label,
    ''' with the prefix and suffix around it.
    ''' </summary>
    <Fact>
    Public Sub IncrementedValueFollowsTheLabelNumber()
        Dim c As DDCanvas = TheCanvas()
        Dim text As DDText = c.addText()
        WithDialog(text, Sub(f)
                             Find(Of ComboBox)(f, "cmboValueType").SelectedItem = "Incremented"
                             SetText(f, "nb_fv_StartValue", "5")
                             SetText(f, "nbStepValue", "2")
                             SetText(f, "txPrefix", "N")
                             Press(f, "butOK")
                         End Sub)
        Assert.Equal("N5", text.Value)
        ' The label number is stored first; redrawing the canvas' background after it can fail
        ' under Mono's GDI+ for now, which does not concern the value.
        Try
            c.currentLabelNumber = 3
        Catch ex As Exception
        End Try
        Assert.Equal("N9", text.Value)
    End Sub

    ''' <summary>
    ''' The QR Code page's tabs are part of the element's dialog, and OK writes them to the
    ''' element's control.
    ''' </summary>
    <Fact>
    Public Sub BarcodePageTabsInTheDialogReachTheElementsControl()
        Dim c As DDCanvas = TheCanvas()
        Dim qr As DDBarCode_QRCode = c.addBarcode_QRCode()
        WithDialog(qr, Sub(f)
                           Find(Of ComboBox)(f, "cmboErrorCorrection").SelectedIndex = 3
                           Press(f, "butOK")
                       End Sub)
        Assert.Equal(Windows.Forms.QRCodeBarcode.ErrorCorrectionLevels.H, qr.Barcode.ErrorCorrection)
    End Sub
End Class
