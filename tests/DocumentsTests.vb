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
        Dim closer As New Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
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
                                End Sub
        closer.Start()
        Try
            TestSupport.WithDemoReminderClosed(Function()
                                                   act()
                                                   Return True
                                               End Function)
        Finally
            closer.Stop()
            closer.Dispose()
        End Try
        Return seen
    End Function

    Private Shared Sub Click(ByVal f As Form, ByVal buttonName As String)
        CType(f.Controls.Find(buttonName, True)(0), Button).PerformClick()
    End Sub

    ''' <summary>
    ''' The wizard as a user goes through it: a custom stock with the definition page's values.
    ''' </summary>
    Private Shared Function ChooseCustomStock(ByVal f As Form) As Boolean
        If TypeOf f Is frmLabelCreationWizardOptions OrElse TypeOf f Is frmLabelCreationWizardStockDefinition Then
            Click(f, "butNext")
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Answers Mono's open or save file dialog (the form it shows) with fileName.
    ''' </summary>
    Private Shared Function FileDialogAnswer(ByVal fileName As String) As Func(Of Form, Boolean)
        Return Function(f As Form)
                   If f.GetType().Name <> "DialogForm" Then Return False
                   Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
                   Dim dialog As FileDialog = Nothing
                   For Each field As FieldInfo In f.GetType().GetFields(flags)
                       If TypeOf field.GetValue(f) Is FileDialog Then dialog = CType(field.GetValue(f), FileDialog)
                   Next
                   CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(dialog), ComboBox).Text = fileName
                   CType(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(dialog), Button).PerformClick()
                   Return True
               End Function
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
    Public Sub NewRunsTheWizardToAnEmptyLabelOfTheChosenStock()
        Dim main As frmMidaDexMain = Nothing
        Dim msgs = WithDialogsAnswered(Sub()
                                           main = NewMainWindow("")
                                           main.OpenNewDocument()
                                       End Sub, AddressOf ChooseCustomStock)
        Try
            Assert.True(main.MdiChildren.Length = 1, String.Join(vbLf, msgs))
            Dim doc = Assert.IsType(Of frmMidaDexDocument)(main.MdiChildren(0))
            Dim stock As StockDefn = doc.DesignSpace1.LabelComponent1.PrintingLayout.LabelStockDefinition
            Assert.Equal("New Custom Label Definition", stock.LabelName)
            Assert.Equal(stock.LabelWidth, doc.DesignSpace1.DDCanvas1.componentWidth)
            Assert.True(doc.DesignSpace1.DDCanvas1.componentWidth > 0)
            Assert.Empty(doc.DesignSpace1.DDCanvas1.layeredDDComponents)
        Finally
            CloseMainWindow(main)
        End Try
    End Sub

    <Fact>
    Public Sub ShippedStocksOfferAPlainLabelAndASheet()
        Dim stocks As Collection = New StockDefn().getAllStockDefinitionssinFile(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PredefinedLabelDefinitions.ids"))
        Dim layouts As New List(Of String)
        For Each s As StockDefn In stocks
            layouts.Add(s.ColsPerPage & "x" & s.RowsPerPage & " " & s.PaperName)
        Next
        Assert.Contains("1x1 Thermal (4 x 6 in.)", layouts)
        Assert.Contains("3x10 Letter (8.5 x 11 in.)", layouts)
    End Sub

    <Fact>
    Public Sub TextAndBarcodeSurviveSaveCloseAndOpen()
        Dim file As String = Path.Combine(Path.GetTempPath(), "midadex-" & Guid.NewGuid().ToString("N") & ".ida")
        Dim main As frmMidaDexMain = Nothing
        Dim before As List(Of String) = Nothing
        WithDialogsAnswered(Sub()
                                main = NewMainWindow("")
                                main.OpenNewDocument()
                            End Sub, AddressOf ChooseCustomStock)
        Try
            Dim doc As frmMidaDexDocument = CType(main.MdiChildren(0), frmMidaDexDocument)
            WithDialogsAnswered(Sub()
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
            Assert.True(IO.File.Exists(file))
            WithDialogsAnswered(Sub() doc.Close())
            Assert.Empty(main.MdiChildren)
            WithDialogsAnswered(Sub() main.OpenExistingDocument(), FileDialogAnswer(file))
            Assert.Equal(before, Elements(CType(main.MdiChildren(0), frmMidaDexDocument)))
        Finally
            CloseMainWindow(main)
        End Try
        IO.File.Delete(file)
    End Sub
End Class
