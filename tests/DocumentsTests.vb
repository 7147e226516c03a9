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
    ''' The wizard as a user goes through it: a predefined stock, then the Letter sheet of address
    ''' labels.
    ''' </summary>
    Private Shared Function ChooseAddressLabels(ByVal f As Form) As Boolean
        If TypeOf f Is frmLabelCreationWizardOptions Then
            CType(f, frmLabelCreationWizardOptions).rbLabelStockPredefined.Checked = True
            Click(f, "butNext")
            Return True
        ElseIf TypeOf f Is frmLabelCreationWizardLabelStockPicker Then
            With CType(f, frmLabelCreationWizardLabelStockPicker)
                .cmboLabelProducts.SelectedItem = "Sheet Labels"
                .lstLabelNames.SelectedIndex = .lstLabelNames.FindString("Address Labels")
            End With
            Click(f, "butNext")
            Return True
        End If
        Return False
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

    <Fact>
    Public Sub NewRunsTheWizardToAnEmptyLabelOfTheChosenStock()
        Dim main As frmMidaDexMain = Nothing
        Dim msgs = WithDialogsAnswered(Sub()
                                           main = NewMainWindow("")
                                           main.OpenNewDocument()
                                       End Sub, AddressOf ChooseAddressLabels)
        Try
            Assert.Empty(msgs)
            Dim doc = Assert.IsType(Of frmMidaDexDocument)(main.ActiveMdiChild)
            Dim stock As StockDefn = doc.DesignSpace1.LabelComponent1.PrintingLayout.LabelStockDefinition
            Assert.Equal(3, stock.ColsPerPage)
            Assert.Equal(10, stock.RowsPerPage)
            Assert.Equal(189.0F, doc.DesignSpace1.DDCanvas1.componentWidth, 2)
            Assert.Equal(72.0F, doc.DesignSpace1.DDCanvas1.componentHeight, 2)
            Assert.Empty(doc.DesignSpace1.DDCanvas1.layeredDDComponents)
        Finally
            CloseMainWindow(main)
        End Try
    End Sub
End Class
