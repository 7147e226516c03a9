Imports System.IO
Imports System.Reflection

''' <summary>
''' The program's start and label documents: the start arguments through MidaDexApp and
''' frmMidaDexMain, the new label wizard, and a label document saved, closed and opened again.
''' </summary>
Public Class DocumentsTests

    ''' <summary>
    ''' Runs act while a timer answers what opens as a user would: message boxes and error displays
    ''' are closed (their texts are returned), answer gets each other form first, and a modal form
    ''' nobody answers is closed after a few seconds so that a test cannot hang.
    ''' </summary>
    Private Shared Function WithDialogsAnswered(ByVal act As Action, Optional ByVal answer As Func(Of Form, Boolean) = Nothing) As List(Of String)
        Dim seen As New List(Of String)
        Dim waiting As New Dictionary(Of Form, Integer)
        Dim answered As New HashSet(Of Form)
        TestSupport.WhileTicking(Sub()
                                    For Each f As Form In Application.OpenForms
                                        If Not f.Visible Then Continue For
                                        If f.GetType().Name = "MessageBoxForm" Then
                                            seen.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                                            ' "No" to a question such as saving changes, OK otherwise.
                                            Dim no As Control = Nothing
                                            For Each c As Control In f.Controls
                                                If c.Text.Replace("&", "") = "No" Then no = c
                                            Next
                                            If no Is Nothing Then f.Close() Else CType(no, Button).PerformClick()
                                            Exit For
                                        ElseIf TypeOf f Is frmErrorDisplay Then
                                            seen.Add(f.Controls.Find("txDescr", True)(0).Text & " | " & f.Controls.Find("txDetails", True)(0).Text)
                                            f.Close()
                                            Exit For
                                        ElseIf answer IsNot Nothing AndAlso Not answered.Contains(f) Then
                                            ' Answered outside the tick, which a modal dialog opened by the answer would block.
                                            answered.Add(f)
                                            Dim form As Form = f
                                            f.BeginInvoke(Sub() answer(form))
                                            Exit For
                                        ElseIf f.Modal AndAlso Not TypeOf f Is DemoForm.frmDemo Then
                                            waiting(f) = If(waiting.ContainsKey(f), waiting(f), 0) + 1
                                            If waiting(f) > 25 Then
                                                seen.Add("unanswered " & f.GetType().Name)
                                                f.Close()
                                                Exit For
                                            End If
                                        End If
                                    Next
                                End Sub, act)
        Return seen
    End Function

    Private Shared Sub Click(ByVal f As Form, ByVal buttonName As String)
        CType(f.Controls.Find(buttonName, True)(0), Button).PerformClick()
    End Sub

    ''' <summary>
    ''' Answers Mono's open or save file dialog (the form it shows) with fileName.
    ''' </summary>
    Private Shared Function FileDialogAnswer(ByVal fileName As String) As Func(Of Form, Boolean)
        Dim answer As Func(Of Form, Boolean) = Nothing
        answer = Function(f As Form)
                     If f.GetType().Name <> "DialogForm" Then Return False
                     Dim openOrSave As Button = TestSupport.FillFileDialog(f, fileName)
                     ' Not ready yet: asked again after what waits on the dialog's thread has run.
                     If openOrSave Is Nothing Then
                         f.BeginInvoke(Sub() answer(f))
                         Return False
                     End If
                     openOrSave.PerformClick()
                     Return True
                 End Function
        Return answer
    End Function

    ''' <summary>
    ''' File > New from a new main window (main): fill sets each form that opens as the user does,
    ''' and each page of the wizard then goes on with Next. Returns the messages shown.
    ''' </summary>
    Private Shared Function NewThroughTheWizard(ByRef main As frmMidaDexMain, ByVal fill As Action(Of Form)) As List(Of String)
        Dim made As frmMidaDexMain = Nothing
        Dim msgs = WithDialogsAnswered(Sub()
                                           made = NewMainWindow("")
                                           made.OpenNewDocument()
                                       End Sub,
                                       Function(f As Form)
                                           fill(f)
                                           If Not TypeOf f Is frmLabelCreationWizardTemplate Then Return False
                                           Click(f, "butNext")
                                           Return True
                                       End Function)
        main = made
        Return msgs
    End Function

    Private Shared Function NewMainWindow(ByVal fileName As String) As frmMidaDexMain
        MidaDexApp.registryUseRibbonsTheme = False
        Dim main As New frmMidaDexMain(fileName)
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    Private Shared Sub CloseMainWindow(ByVal main As frmMidaDexMain)
        WithDialogsAnswered(Sub()
                                main.Close()
                                main.Dispose()
                            End Sub)
    End Sub

    ''' <summary>
    ''' The elements of the label with their values, as a user sees them.
    ''' </summary>
    Private Shared Function Elements(ByVal doc As frmMidaDexDocument) As List(Of String)
        Dim found As New List(Of String)
        For Each c As DDComponent In doc.DesignSpace1.DDCanvas1.layeredDDComponents
            Dim sc As DDSubComponent = c.DdSubComponent1
            Dim text As String = TypeName(sc) & " " & CType(sc, DDLinkedSubComponent)(1) & " " & sc.componentLeft.ToString("0.0") & "," & sc.componentTop.ToString("0.0") & " " & sc.componentWidth.ToString("0.0")
            If TypeOf sc Is DDText Then text &= " " & CType(sc, DDText).mFont.Name & " " & CType(sc, DDText).mFont.Size
            If TypeOf sc Is DDBarcode_Linear Then text &= " " & CType(sc, DDBarcode_Linear).SymbologyID
            found.Add(text)
        Next
        found.Sort()
        Return found
    End Function

    <Fact>
    Public Sub ShippedStocksOfferAPlainLabelAndASheet()
        Dim stocks As Collection = New StockDefn().getAllStockDefinitionssinFile(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PredefinedLabelDefinitions.ids"))
        Dim layouts As New List(Of String)
        For Each s As StockDefn In stocks
            layouts.Add(s.ColsPerPage & "x" & s.RowsPerPage & " " & s.PaperName)
        Next
        Assert.Contains("1x1 Thermal (4 x 6 in.)", layouts)
        Assert.Contains("3x10 Letter", layouts)
    End Sub

    ''' <summary>
    ''' A label with a text and a barcode saved (Save As) and closed, then opened again from File Open,
    ''' from the File menu's recent files or as the start argument: the same elements with the same values.
    ''' At the start the splash closes once the window is up, also after the controls' reminder.
    ''' </summary>
    <Theory>
    <InlineData("Open")>
    <InlineData("Recent")>
    <InlineData("Start")>
    Public Sub TextAndBarcodeSurviveSaveCloseAndOpen(ByVal openWith As String)
        ' A folder of its own: Mono's file dialog lists the folder, and a crowded temp folder can fail it.
        Dim file As String = Path.Combine(Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "midadex-documents")).FullName, Guid.NewGuid().ToString("N") & ".ida")
        Dim main As frmMidaDexMain = Nothing
        Dim before As List(Of String) = Nothing
        Dim doc As frmMidaDexDocument = Nothing
        WithDialogsAnswered(Sub()
                                main = NewMainWindow("")
                                doc = New frmMidaDexDocument
                                doc.MdiParent = main
                                doc.Show()
                                Dim canvas As DDCanvas = doc.DesignSpace1.DDCanvas1
                                Dim t As DDText = canvas.addText()
                                t(1) = "Hello label"
                                t.mFont = New Font("Arial", 14)
                                t.componentLocation(False) = New exactPoint(20, 30)
                                Dim b As DDBarcode_Linear = canvas.addBarcode_Linear()
                                b(1) = "12345678"
                                b.componentLocation(False) = New exactPoint(20, 80)
                                before = Elements(doc)
                                doc.saveAs()
                            End Sub, FileDialogAnswer(file))
        Try
            Assert.Equal(2, before.Count)
            Assert.True(IO.File.Exists(file))
            WithDialogsAnswered(Sub() doc.Close())
            Assert.Empty(main.MdiChildren)
            Select Case openWith
                Case "Open" : WithDialogsAnswered(Sub() main.OpenExistingDocument(), FileDialogAnswer(file))
                Case "Recent"
                    WithDialogsAnswered(Sub()
                                            main.miFile.PerformSelect()
                                            Assert.Equal(file, main.miFileRecentFiles1.Text)
                                            main.miFileRecentFiles1.PerformClick()
                                        End Sub)
                Case Else
                    CloseMainWindow(main)
                    ' As the program starts: the splash shows, and the controls' reminder is due as
                    ' the document's barcode loads; the splash must close once the window is up.
                    Dim splash As New frmSplash
                    splash.Show()
                    ' Its close timer ticks often, so that a tick comes while the reminder is up.
                    splash.tmrClose.Interval = 10
                    Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\MidaDex.com\FormsControl").SetValue("Demo Version", 0)
                    main = NewMainWindow(file)
                    Dim waited As Date = Date.Now
                    While Not splash.IsDisposed AndAlso Date.Now < waited.AddSeconds(5)
                        Application.DoEvents() : Threading.Thread.Sleep(20)
                    End While
                    Dim closed As Boolean = splash.IsDisposed
                    splash.Dispose()
                    Assert.True(closed, "The splash stayed")
            End Select
            Assert.Equal(before, Elements(CType(main.MdiChildren.Single(), frmMidaDexDocument)))
        Finally
            CloseMainWindow(main)
        End Try
        IO.File.Delete(file)
    End Sub

    ''' <summary>
    ''' New runs the wizard: its options (a custom stock, inches) and the stock definition (2.5 x 1 in.
    ''' labels, 3 across and 10 down) make an empty label document of that stock, which the File menu's
    ''' Label Stock Properties show and keep on OK.
    ''' </summary>
    <Fact>
    Public Sub NewRunsTheWizardToAnEmptyLabelOfTheChosenStock()
        Dim main As frmMidaDexMain = Nothing
        NewThroughTheWizard(main, Sub(f As Form)
                                      If TypeOf f Is frmLabelCreationWizardStockDefinition Then
                                          CType(f.Controls.Find("ckLabelSizeAutomatic", True)(0), CheckBox).Checked = False
                                          f.Controls.Find("nudColsPerPage", True)(0).Text = "3"
                                          f.Controls.Find("nudRowsPerPage", True)(0).Text = "10"
                                          f.Controls.Find("nbLabelWidth", True)(0).Text = "2.5"
                                          f.Controls.Find("nbLabelHeight", True)(0).Text = "1"
                                      End If
                                  End Sub)
        Try
            Dim doc As frmMidaDexDocument = CType(main.MdiChildren.Single(), frmMidaDexDocument)
            Dim stock As StockDefn = doc.DesignSpace1.LabelComponent1.PrintingLayout.LabelStockDefinition
            Assert.Equal("180x72 3x10", stock.LabelWidth & "x" & stock.LabelHeight & " " & stock.ColsPerPage & "x" & stock.RowsPerPage)
            Assert.Empty(doc.DesignSpace1.DDCanvas1.layeredDDComponents)
            WithDialogsAnswered(Sub() main.miFileLabelStockProperties.PerformClick(),
                                Function(f As Form)
                                    If Not TypeOf f Is frmLabelCreationWizardStockDefinition Then Return False
                                    Click(f, "butNext")
                                    Return True
                                End Function)
            stock = doc.DesignSpace1.LabelComponent1.PrintingLayout.LabelStockDefinition
            Assert.Equal("180x72 3x10", stock.LabelWidth & "x" & stock.LabelHeight & " " & stock.ColsPerPage & "x" & stock.RowsPerPage)
        Finally
            CloseMainWindow(main)
        End Try
    End Sub

    ''' <summary>
    ''' The shipped stock labelName, as shipped, offered as the user's stock template (the picker
    ''' reads the shipped stocks beside the running program, which here is the test host); returns
    ''' the template's file.
    ''' </summary>
    Private Shared Function OfferedAsUserStock(ByVal labelName As String) As String
        Dim shipped As New Xml.XmlDocument
        shipped.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PredefinedLabelDefinitions.ids"))
        For Each other As Xml.XmlNode In shipped.SelectNodes("//StockDefn[@LabelName!='" & labelName & "']").Cast(Of Xml.XmlNode)().ToList()
            other.ParentNode.RemoveChild(other)
        Next
        Directory.CreateDirectory(StockDefn.CustomStockDefinitionsFolderName)
        Dim template As String = StockDefn.CustomStockDefinitionsFolderName & "midadex-test.ids"
        shipped.Save(template)
        Return template
    End Function

    ''' <summary>
    ''' New with the printer PDF and the shipped stock "A4 Labels 70 x 37 mm": the printer knows the
    ''' stock's A4 paper, so the wizard makes a label of that stock on it.
    ''' </summary>
    <Fact>
    Public Sub NewMakesALabelOnTheShippedA4Stock()
        Dim template As String = OfferedAsUserStock("A4 Labels 70 x 37 mm")
        Dim main As frmMidaDexMain = Nothing
        Dim msgs = NewThroughTheWizard(main, Sub(f As Form)
                                                 If TypeOf f Is frmLabelCreationWizardOptions Then
                                                     CType(f, frmLabelCreationWizardOptions).rbLabelStockPredefined.Checked = True
                                                     CType(f, frmLabelCreationWizardOptions).cmboPrinter.SelectedItem = "PDF"
                                                 ElseIf TypeOf f Is frmLabelCreationWizardLabelStockPicker Then
                                                     Dim picker = CType(f, frmLabelCreationWizardLabelStockPicker)
                                                     picker.cmboLabelProducts.SelectedItem = "Sheet Labels"
                                                     picker.lstLabelNames.SelectedIndex = picker.lstLabelNames.FindString("A4 Labels 70 x 37 mm")
                                                 End If
                                             End Sub)
        Try
            Assert.Empty(msgs)
            Dim layout As PrintOptions = CType(main.MdiChildren.Single(), frmMidaDexDocument).DesignSpace1.LabelComponent1.PrintingLayout
            Assert.Equal("A4 Labels 70 x 37 mm on A4 by PDF", layout.LabelStockDefinition.LabelName & " on " & layout.PrintDocument1.DefaultPageSettings.PaperSize.PaperName & " by " & layout.PrinterName)
        Finally
            CloseMainWindow(main)
            IO.File.Delete(template)
        End Try
    End Sub

    ' The program's start asks for the print spooler: while CUPS runs, the stand-in for WMI finds it
    ' running, and the start shows no spooler message before the main window (which the user closes).
    ' Run by an administrator (root here), it lets the help viewer show pages up to the local
    ' intranet zone (1), not from restricted or internet sites.
    <Fact>
    Public Sub TheStartFindsThePrintSpoolerRunning()
        Dim started As Boolean = False
        Dim msgs = WithDialogsAnswered(Sub() MidaDexApp.Main(New String() {}),
                                       Function(f As Form)
                                           If Not TypeOf f Is frmMidaDexMain Then Return False
                                           started = True
                                           f.Close()
                                           Return True
                                       End Function)
        Assert.True(started)
        Assert.DoesNotContain(msgs, Function(m) m.Contains("Print Spooler"))
        Assert.Equal(1, CInt(Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\HTMLHelp\1.x\ItssRestrictions").GetValue("MaxAllowedZone")))
    End Sub

    ''' <summary>
    ''' Edit > Properties with nothing selected opens Label Properties; its Change Label Size >
    ''' Browse picks Address Labels 2.625 x 1 in: the label takes that stock, and Label Properties,
    ''' usable again, closes on OK.
    ''' </summary>
    <Fact>
    Public Sub LabelPropertiesBrowseToAPredefinedStock()
        Dim template As String = OfferedAsUserStock("Address Labels 2.625 x 1 in")
        Dim main As frmMidaDexMain = NewMainWindow("")
        Dim doc As New frmMidaDexDocument With {.MdiParent = main}
        doc.Show()
        Dim disabled As Boolean = False
        Try
            WithDialogsAnswered(Sub() main.miEditProperties.PerformClick(),
                                Function(f As Form)
                                    If TypeOf f Is frmDDCanvas Then
                                        Click(f, "butChangeLabelSize")
                                        ' Enabled again by the test if the stock dialog left it disabled, so that it closes.
                                        disabled = Not f.Enabled
                                        f.Enabled = True
                                        Click(f, "butOK")
                                    ElseIf TypeOf f Is frmLabelCreationWizardStockDefinition Then
                                        Click(f, "butPickAPredefinedLabel")
                                    ElseIf TypeOf f Is frmLabelCreationWizardLabelStockPicker Then
                                        CType(f.Controls.Find("cmboLabelProducts", True)(0), ComboBox).SelectedItem = "Sheet Labels"
                                        CType(f.Controls.Find("lstLabelNames", True)(0), ListBox).SelectedItem = "Address Labels 2.625 x 1 in - 30 per Letter sheet, 3 across 10 down"
                                        Click(f, "butNext")
                                    Else
                                        Return False
                                    End If
                                    Return True
                                End Function)
            Dim stock As StockDefn = doc.DesignSpace1.LabelComponent1.PrintingLayout.LabelStockDefinition
            Assert.False(disabled, "Label Properties stayed disabled after Browse")
            Assert.Equal("189x72 3x10", stock.LabelWidth & "x" & stock.LabelHeight & " " & stock.ColsPerPage & "x" & stock.RowsPerPage)
        Finally
            CloseMainWindow(main)
            File.Delete(template)
        End Try
    End Sub

    ''' <summary>
    ''' In the stock picker, the selected stock's details changed and renamed at the name clash are
    ''' added to the product shown and saved, and the list selects the stock; so does a stock made
    ''' with New Label.
    ''' </summary>
    <Fact>
    Public Sub AStockChangedInItsDetailsIsSelected()
        Dim template As String = OfferedAsUserStock("A4 Labels 70 x 37 mm")
        File.WriteAllText(template, File.ReadAllText(template).Replace("ProductName=""Sheet Labels""", "ProductName=""Custom"""))
        Dim renamed As String = StockDefn.CustomStockDefinitionsFolderName & "A4 Labels 70 x 37 mm-2.ids"
        Dim main As frmMidaDexMain = NewMainWindow("")
        Dim doc As New frmMidaDexDocument With {.MdiParent = main}
        doc.Show()
        Dim picker As New frmLabelCreationWizardLabelStockPicker(False, doc.DesignSpace1.LabelComponent1.PrintingLayout)
        Dim details As Integer = 0
        Try
            Dim msgs = WithDialogsAnswered(Sub()
                                               picker.Show()
                                               picker.cmboLabelProducts.SelectedItem = "Custom"
                                               picker.lstLabelNames.SelectedIndex = picker.lstLabelNames.FindString("A4 Labels 70 x 37 mm")
                                               Click(picker, "butLabelStockDetails")
                                           End Sub,
                                           Function(f As Form)
                                               If TypeOf f Is frmLabelCreationWizardStockDefinition Then
                                                   details += 1
                                                   ' Seven rows instead of eight, which fit A4 where eight with the margins don't.
                                                   If details = 1 Then f.Controls.Find("nudRowsPerPage", True)(0).Text = "7"
                                                   Click(f, "butNext")
                                               ElseIf TypeOf f Is frmBut1But2But3Box Then
                                                   f.Controls.OfType(Of Button)().Single(Function(b) b.Text = "Rename").PerformClick()
                                               Else
                                                   Return False
                                               End If
                                               Return True
                                           End Function)
            Assert.Empty(msgs)
            Assert.Equal("A4 Labels 70 x 37 mm-2", picker.lstLabelNames.SelectedItem)
            Assert.True(File.Exists(renamed))
            ' A new label made with New Label is selected too.
            msgs = WithDialogsAnswered(Sub() Click(picker, "butNewLabel"),
                                       Function(f As Form)
                                           If Not TypeOf f Is frmLabelCreationWizardStockDefinition Then Return False
                                           Click(f, "butNext")
                                           Return True
                                       End Function)
            Assert.Empty(msgs)
            Assert.Equal("New Custom Label Definition", picker.lstLabelNames.SelectedItem)
        Finally
            picker.Dispose()
            CloseMainWindow(main)
            File.Delete(template)
            File.Delete(renamed)
        End Try
    End Sub

    <Fact>
    Public Sub AMissingStartFileIsReportedNotOpened()
        Dim main As frmMidaDexMain = Nothing
        Dim msgs = WithDialogsAnswered(Sub() main = NewMainWindow("/nowhere/missing.ida"))
        Try
            Assert.Contains(msgs, Function(m) m.Contains("/nowhere/missing.ida") AndAlso m.Contains("moved or deleted"))
            Assert.Empty(main.MdiChildren)
        Finally
            CloseMainWindow(main)
        End Try
    End Sub

    <Theory>
    <InlineData("/X", "", "/X - unknown")>
    <InlineData("/D=", "", "Usage")>
    <InlineData("/D=3 label.ida", "label.ida", "DebugLevel Set to 3")>
    <InlineData("My Labels/a label.ida", "My Labels/a label.ida", Nothing)>
    Public Sub StartArguments(ByVal args As String, ByVal fileName As String, ByVal message As String)
        Dim result As String = Nothing
        Dim msgs = WithDialogsAnswered(Sub() result = MidaDexApp.readArguments(args.Split(" "c)))
        Assert.Equal(fileName, result)
        If message Is Nothing Then
            Assert.Empty(msgs)
        Else
            Assert.Contains(msgs, Function(m) m.Contains(message))
        End If
        Debugger.debugThreshHold = 0
    End Sub
End Class
