''' <summary>
''' Editing a label from the main window's menus: each command reaches the active document's canvas,
''' Undo takes each kind of change back and Redo brings it again.
''' </summary>
Public Class EditingTests
    Implements IDisposable

    Private ReadOnly main As frmMidaDexMain
    Private ReadOnly doc As frmMidaDexDocument

    Public Sub New()
        MidaDexApp.registryUseRibbonsTheme = False
        main = New frmMidaDexMain("")
        main.Show()
        doc = New frmMidaDexDocument()
        doc.MdiParent = main
        doc.Show()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        doc.bAllDesignChangesSaved = True
        AnsweringDialogs(Sub() main.Dispose())
    End Sub

    Private ReadOnly Property Canvas As DDCanvas
        Get
            Return doc.DesignSpace1.LabelComponent1.DDCanvas1
        End Get
    End Property

    ''' <summary>Left, top, width, height and angle of each element, bottom to front (or sorted).</summary>
    Private Function Layout(Optional ByVal sorted As Boolean = False) As String
        Dim parts As New List(Of String)
        For Each dd As DDComponent In Canvas.containedDDComponents()
            With dd.DdSubComponent1
                parts.Add(.NodeName & "@" & .componentLeft & "," & .componentTop & " " & .componentWidth & "x" & .componentHeight & " " & CInt(.Angle))
            End With
        Next
        If sorted Then parts.Sort()
        Return String.Join("; ", parts)
    End Function

    ''' <summary>A text, a rectangle and an ellipse placed apart, all three selected.</summary>
    Private Sub ThreeElements()
        main.miEditAddItemText.PerformClick()
        Canvas.getPrimarySelectedComponent().DdSubComponent1.componentLocation = New exactPoint(10, 20)
        main.miEditAddItemShapeRectangle.PerformClick()
        Canvas.getPrimarySelectedComponent().DdSubComponent1.componentLocation = New exactPoint(60, 50)
        main.miEditAddItemShapeEllipse.PerformClick()
        Canvas.getPrimarySelectedComponent().DdSubComponent1.componentLocation = New exactPoint(200, 90)
        main.miEditSelectAll.PerformClick()
    End Sub

    <Fact>
    Public Sub AddedElementsGoWithUndoAndComeBackWithRedo()
        ' Any error report or message box is answered as a user would, and must not come.
        Assert.Empty(AnsweringDialogs(Sub()
            ThreeElements()
            Assert.Equal(3, Canvas.containedDDComponents().Count)
            main.miEditUndo.PerformClick()
            Assert.Equal(2, Canvas.containedDDComponents().Count)
            main.miEditUndo.PerformClick()
            Assert.Equal(1, Canvas.containedDDComponents().Count)
            Assert.Equal("Undo Add Item", doc.ParentMidaDexMain.StatusBar1.Panels(0).Text)
            main.miEditRedo.PerformClick()
            main.miEditRedo.PerformClick()
            Assert.Equal(3, Canvas.containedDDComponents().Count)
            Assert.Equal("Nothing to Redo", Canvas.redo())
                                      End Sub))
    End Sub

    <Theory>
    <InlineData("delete")>
    <InlineData("move")>
    <InlineData("rotate")>
    <InlineData("alignLeft")>
    <InlineData("alignBottom")>
    <InlineData("spaceHorizontal")>
    <InlineData("spaceVertical")>
    <InlineData("toFront")>
    <InlineData("toBack")>
    Public Sub EachChangeIsUndoneAndRedone(ByVal command As String)
        ' Any error report or message box is answered as a user would, and must not come.
        Assert.Empty(AnsweringDialogs(Sub()
            ThreeElements()
            ' Undoing a delete brings the elements back in front, in the order they were selected.
            Dim sorted As Boolean = command = "delete"
            Dim before As String = Layout(sorted)
            Select Case command
                Case "delete" : main.miEditDelete.PerformClick()
                Case "move" : Canvas.dropSelected(15, -5)
                Case "rotate" : main.miEditRotateClockwise.PerformClick()
                Case "alignLeft" : main.miEditAlignVerticalLeft.PerformClick()
                Case "alignBottom" : main.miEditAlignHorizontalBottom.PerformClick()
                Case "spaceHorizontal" : main.miEditSpacingHorizontal.PerformClick()
                Case "spaceVertical" : main.miEditSpacingVertical.PerformClick()
                Case "toFront" : Canvas.unSelectAll() : CType(Canvas.containedDDComponents()(1), DDComponent).Selected = True : main.miOrderBringFront.PerformClick()
                Case "toBack" : Canvas.unSelectAll() : CType(Canvas.containedDDComponents()(3), DDComponent).Selected = True : main.miEditOrderSendBack.PerformClick()
            End Select
            Dim after As String = Layout(sorted)
            Assert.NotEqual(before, after)
            main.miEditUndo.PerformClick()
            Assert.Equal(before, Layout(sorted))
            main.miEditRedo.PerformClick()
            Assert.Equal(after, Layout(sorted))
                                      End Sub))
    End Sub

    <Fact>
    Public Sub CopyAndPastePlaceACopyThatUndoTakesAway()
        ' Any error report or message box is answered as a user would, and must not come.
        Assert.Empty(AnsweringDialogs(Sub()
            ThreeElements()
            Canvas.unSelectAll()
            CType(Canvas.containedDDComponents()(2), DDComponent).Selected = True
            main.miEditCopy.PerformClick()
            main.miEditPaste.PerformClick()
            Assert.Equal(4, Canvas.containedDDComponents().Count)
            Dim copy As DDSubComponent = CType(Canvas.containedDDComponents()(4), DDComponent).DdSubComponent1
            Assert.Equal("Shape@70,60 96x48 0", copy.NodeName & "@" & copy.componentLeft & "," & copy.componentTop & " " & copy.componentWidth & "x" & copy.componentHeight & " " & CInt(copy.Angle))
            main.miEditUndo.PerformClick()
            Assert.Equal(3, Canvas.containedDDComponents().Count)
                                      End Sub))
    End Sub

    ''' <summary>With nothing selected the commands change nothing and record nothing.</summary>
    <Fact>
    Public Sub CommandsWithNothingSelectedDoNothing()
        ' Any error report or message box is answered as a user would, and must not come.
        Assert.Empty(AnsweringDialogs(Sub()
            ThreeElements()
            Canvas.unSelectAll()
            Dim before As String = Layout(), steps As Integer = Canvas.undoListCount
            For Each command As MenuItem In {main.miEditDelete, main.miEditRotateClockwise, main.miEditRotateFlip, main.miEditAlignVerticalLeft, main.miEditAlignCenter,
                                             main.miEditSpacingHorizontal, main.miOrderBringFront, main.miEditOrderSendBack, main.miEditCopy}
                command.PerformClick()
            Next
            Assert.Equal(before, Layout())
            Assert.Equal(steps, Canvas.undoListCount)
                                      End Sub))
    End Sub

    ''' <summary>
    ''' Bring to Front on the front element and Send Back on the bottom one move nothing and leave
    ''' the canvas with the arrow cursor.
    ''' </summary>
    <Fact>
    Public Sub OrderingWithNothingToMoveLeavesTheArrowCursor()
        Dim shown As New List(Of Cursor)
        Assert.Empty(AnsweringDialogs(Sub()
                                          main.miEditAddItemShapeRectangle.PerformClick()
                                          main.miEditAddItemShapeEllipse.PerformClick()
                                          main.miOrderBringFront.PerformClick()
                                          shown.Add(Canvas.Cursor)
                                          Canvas.unSelectAll()
                                          CType(Canvas.containedDDComponents()(1), DDComponent).Selected = True
                                          main.miEditOrderSendBack.PerformClick()
                                          shown.Add(Canvas.Cursor)
                                      End Sub))
        Assert.Equal({Cursors.Default, Cursors.Default}, shown)
    End Sub

    <Fact>
    Public Sub ZoomAndUnitsReachTheCanvasAndTheRulers()
        ' Any error report or message box is answered as a user would, and must not come.
        Assert.Empty(AnsweringDialogs(Sub()
            ThreeElements()
            Dim rect As DDComponent = CType(Canvas.containedDDComponents()(2), DDComponent)
            Dim left As Integer = rect.Left
            main.miViewZoomIn.PerformClick()
            Assert.Equal(2.0F, Canvas.Zoom)
            Assert.Equal(2.0F, doc.DesignSpace1.rulerHorizontal.Zoom)
            Assert.Equal("Zoom: 200%", doc.sbPnlZoom.Text)
            Assert.InRange(rect.Left, 2 * left, 2 * left + 10)
            main.miViewZoomOut.PerformClick()
            Assert.Equal(1.0F, Canvas.Zoom)
            main.miViewUnitsInInches.PerformClick()
            Assert.Equal(supportedUnits.inch, Canvas.Units)
            Assert.Equal(supportedUnits.inch, doc.DesignSpace1.rulerVertical.RulerMode)
            main.miViewUnitsInCentimeters.PerformClick()
            Assert.Equal(supportedUnits.cm, Canvas.Units)
            Assert.Equal(supportedUnits.cm, doc.DesignSpace1.rulerHorizontal.RulerMode)
                                      End Sub))
    End Sub

    ''' <summary>
    ''' The classic menus opened from the menu bar of the maximized document show its state: Edit
    ''' the commands for the three elements selected, View the label's units and grid lines.
    ''' </summary>
    <Fact>
    Public Sub MenusShowTheDocumentAsTheyOpen()
        doc.WindowState = FormWindowState.Maximized
        MenuBar(main) ' shown as the document is maximized
        ThreeElements()
        main.miViewUnitsInCentimeters.PerformClick()
        Canvas.showGridLines = False
        Dim edit As Dictionary(Of String, MenuItem) = OpenMenu(main, "&Edit")
        Dim view As Dictionary(Of String, MenuItem) = OpenMenu(main, "&View")
        Assert.All({"Copy", "&Delete", "Rotate", "Order", "Align", "Spacing"}, Sub(t) Assert.True(edit(t).Enabled, t))
        Assert.Equal({False, True, False}, {view("Units in Inches").Checked, view("Units in Centimeters").Checked, view("Show Gridlines").Checked})
    End Sub

    ''' <summary>
    ''' Each barcode inserted from the Edit menu gets the size of its symbol and draws it as the
    ''' canvas does (under Mono, DDCanvas.DrawingAndState.vb has each part draw itself); zxing reads it back.
    ''' The linear default (Code 39) can't take the lower case of the default value and draws its
    ''' message instead. A symbol the demo marks is drawn again in the next second.
    ''' </summary>
    <Theory>
    <InlineData("Aztec", "Text")>
    <InlineData("QRCode", "Text")>
    <InlineData("PDF417", "Text")>
    <InlineData("Maxicode", "Text")>
    <InlineData("DataMatrix", "Text")>
    <InlineData("DataBar", "Text")>
    <InlineData("Linear", Nothing)>
    Public Sub InsertedBarcodeHasItsSizeAndIsDrawn(ByVal kind As String, ByVal expected As String)
        Dim items As New Dictionary(Of String, MenuItem) From {{"Aztec", main.miEditAddItemBarcodeAztec}, {"QRCode", main.miEditAddItemBarcodeQRCode},
            {"PDF417", main.miEditAddItemBarcodePDF417}, {"Maxicode", main.miEditAddItemBarcodeMaxicode}, {"DataMatrix", main.miEditAddItemBarcodeDataMatrix},
            {"DataBar", main.miEditAddItemBarcodeRSS}, {"Linear", main.miEditAddItemBarcodeLinear}}
        Dim texts As New List(Of String)
        ' Any error report or message box is answered as a user would, and must not come.
        Assert.Empty(AnsweringDialogs(Sub()
            items(kind).PerformClick()
            Dim element As DDSubComponent = Canvas.getPrimarySelectedComponent().DdSubComponent1
            Assert.True(element.componentWidth > 0 And element.componentHeight > 0, element.componentWidth & "x" & element.componentHeight)
            Assert.False(element.doNotDrawMe)
            texts = ReadElementBack(element, once:=expected Is Nothing)
                                      End Sub))
        If expected Is Nothing Then Assert.Empty(texts) Else Assert.EndsWith(expected, Assert.Single(texts))
    End Sub

    ''' <summary>
    ''' Runs act while each dialog that opens is handed to answer, after the tick that found it
    ''' (again only once answer has returned: the image's file dialog is shown again).
    ''' </summary>
    Private Shared Sub WithDialog(ByVal answer As Action(Of Form), ByVal act As Action)
        Dim answering As New HashSet(Of Form)
        WhileTicking(Sub()
                         For Each f As Form In New ArrayList(Application.OpenForms)
                             If f.Visible AndAlso f.Modal AndAlso Not TypeOf f Is DemoForm.frmDemo AndAlso answering.Add(f) Then
                                 f.BeginInvoke(New MethodInvoker(Sub()
                                                                     answer(f)
                                                                     answering.Remove(f)
                                                                 End Sub))
                             End If
                         Next
                     End Sub, act)
    End Sub

    ''' <summary>
    ''' Resize Horizontally fits the text's width to its text, and the canvas paints it (under Mono
    ''' the width was Infinity, and the paint of its handles ended the program).
    ''' </summary>
    <Fact>
    Public Sub TextResizedHorizontallyFitsItsText()
        WithDialog(Sub(f)
                       CType(f.Controls.Find("rbAutoSizeHorizontally", True)(0), RadioButton).Checked = True
                       CType(f.Controls.Find("butOK", True)(0), Button).PerformClick()
                   End Sub, Sub()
                                main.miEditAddItemText.PerformClick()
                                main.miEditProperties.PerformClick()
                                doc.Refresh()
                                Application.DoEvents()
                            End Sub)
        Dim text As DDSubComponent = Canvas.getPrimarySelectedComponent().DdSubComponent1
        Assert.InRange(text.componentWidth, 10, 100)
    End Sub

    ''' <summary>A double click of the left button at x, y on the canvas, as the window system sends it.</summary>
    Private Sub DoubleClickCanvas(ByVal x As Integer, ByVal y As Integer)
        Dim wndProc As Reflection.MethodInfo = GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        For Each msg As Integer In {&H201, &H202, &H203, &H202}
            wndProc.Invoke(Canvas, {Message.Create(Canvas.Handle, msg, New IntPtr(If(msg = &H202, 0, 1)), New IntPtr(y << 16 Or x))})
        Next
    End Sub

    ''' <summary>A double click opens the dialog of the element under the mouse, or else the label's.</summary>
    <Fact>
    Public Sub DoubleClickOpensTheDialogOfTheElementUnderTheMouse()
        Dim shown As New List(Of String)
        WithDialog(Sub(f)
                       shown.Add(f.GetType().Name)
                       f.Close()
                   End Sub, Sub()
                                main.miEditAddItemShapeRectangle.PerformClick()
                                Dim element As DDComponent = Canvas.getPrimarySelectedComponent()
                                DoubleClickCanvas(element.Left + element.Width \ 2, element.Top + element.Height \ 2)
                                DoubleClickCanvas(element.Left + element.Width + 30, element.Top + element.Height + 30)
                            End Sub)
        Assert.Equal({"frmDDShape", "frmDDCanvas"}, shown)
    End Sub

    ''' <summary>
    ''' Edit > Add Item > Image asks for the picture's file and takes the picture's proportions; a
    ''' cancelled one is removed again.
    ''' </summary>
    <Fact>
    Public Sub InsertedImageAsksForItsFileAndGoesWhenCancelled()
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "midadex-" & Guid.NewGuid().ToString("N") & ".png")
        Using picture As New Bitmap(200, 100)
            picture.Save(file, Imaging.ImageFormat.Png)
        End Using
        ' The first file dialog gets the picture, the second is cancelled.
        Dim answers As New Queue(Of String)({file, Nothing})
        WithDialog(Sub(f)
                       If answers.Peek() Is Nothing Then
                           If Not StopThumbnails(f) Then Return
                           answers.Dequeue()
                           f.Close()
                       Else
                           Dim open As Button = FillFileDialog(f, answers.Peek())
                           If open Is Nothing Then Return
                           answers.Dequeue()
                           open.PerformClick()
                       End If
                   End Sub, Sub()
                                main.miEditAddItemImage.PerformClick()
                                main.miEditAddItemImage.PerformClick()
                            End Sub)
        IO.File.Delete(file)
        Assert.Equal(1, Canvas.containedDDComponents().Count)
        Dim image As DDImage = CType(CType(Canvas.containedDDComponents()(1), DDComponent).DdSubComponent1, DDImage)
        Assert.Equal(file, image.imagePath)
        Assert.Equal(2 * image.componentHeight, image.componentWidth)
    End Sub

    ''' <summary>The canvas's drawing, as the screen shows it.</summary>
    Private Function CanvasShown() As Bitmap
        Dim shown As New Bitmap(Canvas.Width, Canvas.Height)
        Canvas.DrawToBitmap(shown, Canvas.ClientRectangle)
        Return shown
    End Function

    ''' <summary>
    ''' After the dialog's OK the canvas shows the new symbol, not the first drawing (Code 39 can't
    ''' take the default value's lower case).
    ''' </summary>
    <Fact>
    Public Sub CanvasShowsTheBarcodeAsItsDialogLeftIt()
        Dim texts As New List(Of String)
        WithDialog(Sub(f)
                       f.Controls.Find("tx_SV_StandardValue", True)(0).Text = "AB12"
                       CType(f.Controls.Find("butOK", True)(0), Button).PerformClick()
                   End Sub, Sub()
                                main.miEditAddItemBarcodeLinear.PerformClick()
                                main.miEditProperties.PerformClick()
                                texts = ReadBack(CanvasShown(), "Code39")
                            End Sub)
        Assert.StartsWith("AB12", Assert.Single(texts))
    End Sub

    ''' <summary>
    ''' A DataBar in the label's lower right corner shows on the canvas scrolled to it, at 100 % and
    ''' 200 % (under Mono the canvas cut the label at three quarters of its width and height once a
    ''' part changed the transform).
    ''' </summary>
    <Fact>
    Public Sub CanvasShowsTheLabelsLowerRightCorner()
        main.miEditAddItemBarcodeRSS.PerformClick()
        Dim b As DDSubComponent = Canvas.getPrimarySelectedComponent().DdSubComponent1
        b.componentLocation(False) = New exactPoint(Canvas.componentWidth - b.componentWidth, Canvas.componentHeight - b.componentHeight)
        For Each zoomed As Boolean In {False, True}
            If zoomed Then main.miViewZoomIn.PerformClick()
            ' Scrolled to the end as a user drags each scroll bar there.
            For Each bar As ScrollBar In {doc.DesignSpace1.HScrollBar1, doc.DesignSpace1.VScrollBar1}
                bar.Value = bar.Maximum - bar.LargeChange + 1
                GetType(ScrollBar).GetMethod("OnScroll", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(bar, {New ScrollEventArgs(ScrollEventType.EndScroll, bar.Value)})
            Next
            Assert.EndsWith("Text", Assert.Single(ReadDrawnBack(Function()
                                                                    Canvas.updateBackground(True)
                                                                    Return CanvasShown()
                                                                End Function)))
        Next
    End Sub
End Class
