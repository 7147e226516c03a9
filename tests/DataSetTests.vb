Imports System.Data
Imports System.Data.Odbc
Imports System.Reflection

''' <summary>
''' Element values and data sets: the value rules, a label's own data set made, linked, stepped
''' through by label number, previewed, saved and opened, and removed from the main window; and
''' data linked from outside: an ODBC DSN table (.ci/run sets up the DSN MidaDexTest on a MariaDB
''' server of this machine) and a CSV file.
''' </summary>
Public Class DataSetTests

    ''' <summary>
    ''' Runs act while a timer answers what opens as a user would: message boxes get Yes or OK (No
    ''' to saving changes), error displays are closed, answer gets each other dialog or window once,
    ''' and a modal form left unanswered is closed after some seconds; returns the messages' texts.
    ''' </summary>
    Private Shared Function AsUser(ByVal act As Action, Optional ByVal answer As Action(Of Form) = Nothing) As List(Of String)
        Dim seen As New List(Of String)
        Dim answered As New HashSet(Of Form)
        Dim waiting As New Dictionary(Of Form, Integer)
        TestSupport.WhileTicking(Sub()
                                    For Each f As Form In New ArrayList(Application.OpenForms)
                                        If Not f.Visible OrElse TypeOf f Is DemoForm.frmDemo OrElse TypeOf f Is frmMidaDexMain OrElse TypeOf f Is frmMidaDexDocument Then Continue For
                                        If f.GetType().Name = "MessageBoxForm" Then
                                            Dim text As String = CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                                            seen.Add(text)
                                            Dim reply As Control = Nothing
                                            For Each c As Control In f.Controls
                                                If c.Text.Replace("&", "") = If(text.Contains("save"), "No", "Yes") Then reply = c
                                            Next
                                            If reply Is Nothing Then f.Close() Else CType(reply, Button).PerformClick()
                                        ElseIf TypeOf f Is frmErrorDisplay Then
                                            seen.Add(f.Controls.Find("txDescr", True)(0).Text)
                                            f.Close()
                                        ElseIf answer IsNot Nothing AndAlso Not answered.Contains(f) Then
                                            ' Answered after this tick, so that what the answer opens is answered too.
                                            answered.Add(f)
                                            Dim form As Form = f
                                            f.BeginInvoke(Sub() answer(form))
                                        ElseIf f.Modal Then
                                            waiting(f) = If(waiting.ContainsKey(f), waiting(f), 0) + 1
                                            If waiting(f) <= 25 Then Continue For
                                            seen.Add("unanswered " & f.Text)
                                            f.Close()
                                        Else
                                            Continue For
                                        End If
                                        Exit For
                                    Next
                                End Sub, act)
        Return seen
    End Function

    Private Shared Function Find(Of T As Control)(ByVal f As Form, ByVal name As String) As T
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>A label document in a main window, as File New gives it.</summary>
    Private Shared Function NewDocument(ByRef main As frmMidaDexMain) As frmMidaDexDocument
        Dim doc As frmMidaDexDocument = Nothing
        Dim m As frmMidaDexMain = Nothing
        AsUser(Sub()
                   MidaDexApp.registryUseRibbonsTheme = False
                   m = New frmMidaDexMain("")
                   m.Show()
                   doc = New frmMidaDexDocument With {.MdiParent = m}
                   doc.Show()
                   Application.DoEvents()
               End Sub)
        main = m
        Return doc
    End Function

    ''' <summary>Closes the documents (not saving them) and the main window.</summary>
    Private Shared Sub CloseAll(ByVal main As frmMidaDexMain)
        AsUser(Sub()
                   For Each child As Form In main.MdiChildren
                       child.Close()
                   Next
                   main.Close()
                   main.Dispose()
               End Sub)
    End Sub

    ''' <summary>The label's embedded data set, one row per name: code AB00n, name.</summary>
    Private Shared Function FillDataSet(ByVal canvas As DDCanvas, ByVal ParamArray names As String()) As LinkedData
        Dim data As LinkedData = canvas.ExternalDataSet.LinkedData(1)
        data.makeInternalDataTable()
        For i As Integer = 0 To names.Length - 1
            data.linkedDataTable.Rows.Add("AB00" & (i + 1), names(i))
        Next
        Return data
    End Function

    Private Shared Sub LinkTo(ByVal element As DDLinkedSubComponent, ByVal data As LinkedData, ByVal column As Integer, Optional ByVal fullCell As Boolean = True, Optional ByVal start As Integer = 1, Optional ByVal length As Integer = 1)
        With element.LinkedDataValues(1)
            .tableKey = data.LinkedDataID
            .mLinkedValueColumn = column
            .mLinkedValueFullCell = fullCell
            .mLinkedValueStart = start
            .mLinkedValueLength = length
            .valueType = linkedValueTypes.linked
        End With
    End Sub
    <Fact>
    Public Sub OdbcDsnTableLinksWithItsRows()
        Dim table As String = "labels_" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Using conn As New OdbcConnection("DSN=MidaDexTest")
            conn.Open()
            Using cmd As New OdbcCommand("CREATE TABLE " & table & " (code VARCHAR(20), name VARCHAR(40))", conn)
                cmd.ExecuteNonQuery()
            End Using
            For Each row As String() In {New String() {"A1", "first"}, New String() {"A2", "second"}}
                Using cmd As New OdbcCommand("INSERT INTO " & table & " VALUES (?, ?)", conn)
                    cmd.Parameters.AddWithValue("code", row(0))
                    cmd.Parameters.AddWithValue("name", row(1))
                    cmd.ExecuteNonQuery()
                End Using
            Next
            Try
                Dim data As LinkedData = (New LinkedDataSet).LinkedData(1)
                data.linkExternalODBC_DSN("MidaDexTest", table, False)
                Assert.Equal(LinkedData.ExternalDataTypes.ODBC_DSN, data.ExternalDataType)
                Assert.Equal(2, data.linkedDataTable.Rows.Count)
                Assert.Equal("A2", data.linkedDataTable.Rows(1)(0))
                Assert.Equal("second", data.linkedDataTable.Rows(1)(1))
            Finally
                Using cmd As New OdbcCommand("DROP TABLE " & table, conn)
                    cmd.ExecuteNonQuery()
                End Using
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' With a DSN table linked to the label, the ribbon's Sync reads the table again: a row added
    ''' to it since shows in the label's data set.
    ''' </summary>
    <Fact>
    Public Sub RibbonSyncReadsTheLinkedTableAgain()
        Dim table As String = "labels_" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim main As frmMidaDexMain = Nothing
        Dim doc As frmMidaDexDocument = NewDocument(main)
        Using conn As New OdbcConnection("DSN=MidaDexTest")
            conn.Open()
            Call New OdbcCommand("CREATE TABLE " & table & " (code VARCHAR(20))", conn).ExecuteNonQuery()
            Try
                Dim data As LinkedData = doc.DesignSpace1.DDCanvas1.ExternalDataSet.LinkedData(1)
                data.linkExternalODBC_DSN("MidaDexTest", table, False)
                Dim insert As New OdbcCommand("INSERT INTO " & table & " VALUES (?)", conn)
                insert.Parameters.AddWithValue("code", "A1")
                insert.ExecuteNonQuery()
                Assert.Empty(AsUser(Sub() main.ribButDataSetsSync.PerformClick({}, Nothing)))
                Assert.Equal({"A1"}, data.linkedDataTable.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))))
            Finally
                Call New OdbcCommand("DROP TABLE " & table, conn).ExecuteNonQuery()
                CloseAll(main)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub CsvFileWithoutItsOleDbProviderEndsInTheProgramsMessage()
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "midadex-" & Guid.NewGuid().ToString("N") & ".csv")
        IO.File.WriteAllText(file, "code,name" & vbCrLf & "A1,first" & vbCrLf)
        Dim data As LinkedData = (New LinkedDataSet).LinkedData(1)
        Dim shown As List(Of String) = AnsweringDialogs(Sub() data.linkExternalCSVTextFile(file, True, False))
        IO.File.Delete(file)
        Assert.Contains(shown, Function(t) t.StartsWith("Linked Data Source Error"))
        Assert.Null(data.linkedDataTable)
    End Sub

    <Theory>
    <InlineData("L# * 3 + 1 & ""MidaDex""", 2, "7MidaDex")>
    <InlineData("""No. "" & L#", 12, "No. 12")>
    <InlineData("MOD10(""12345"")", 1, "7")>
    <InlineData("BASE4(0,48)", 1, "0")>
    <InlineData("3 != 4", 1, "TRUE")>
    <InlineData("(1+2) & BASE64(""AB"")", 1, "3QUI=")>
    <InlineData("NUMBER(-1234.5,2,TRUE,FALSE)", 1, "(1234.50)")>
    Public Sub FormulaCombinesTheLabelNumberAndText(ByVal formula As String, ByVal labelNumber As Integer, ByVal expected As String)
        Dim fc As New FormulaControl()
        fc.formula = formula
        Assert.Equal(expected, fc.resolveValue(labelNumber, True))
    End Sub

    ''' <summary>
    ''' A text linked to a column of the label's data set shows the cell of the row that the
    ''' document's label number picks, whole or a part of it.
    ''' </summary>
    <Theory>
    <InlineData(2, True, 1, 1, "second")>
    <InlineData(3, True, 1, 1, "third")>
    <InlineData(1, False, 2, 3, "irs")>
    Public Sub LinkedTextShowsTheCellOfTheCurrentLabel(ByVal labelNumber As Integer, ByVal fullCell As Boolean, ByVal start As Integer, ByVal length As Integer, ByVal expected As String)
        Dim main As frmMidaDexMain = Nothing
        Dim doc As frmMidaDexDocument = NewDocument(main)
        Dim value As String = Nothing, shown As List(Of String)
        Try
            shown = AsUser(Sub()
                               Dim canvas As DDCanvas = doc.DesignSpace1.DDCanvas1
                               Dim text As DDText = canvas.addText()
                               LinkTo(text, FillDataSet(canvas, "first", "second", "third"), 1, fullCell, start, length)
                               doc.nudCurrentLabelNumber.Value = labelNumber
                               value = text.Value
                           End Sub)
        Finally
            CloseAll(main)
        End Try
        Assert.Empty(shown)
        Assert.Equal(expected, value)
    End Sub

    ''' <summary>
    ''' A row deleted in the data set editor (right-click on its header, Delete) and columns removed
    ''' in it (Remove Column) are back after Cancel, and a text linked to the row shows it, with no
    ''' error, while the editor is open.
    ''' </summary>
    <Fact>
    Public Sub RowAndColumnsDeletedInTheEditorComeBackOnCancel()
        Dim main As frmMidaDexMain = Nothing
        Dim doc As frmMidaDexDocument = NewDocument(main)
        Dim data As LinkedData = Nothing, value As String = Nothing, shown As List(Of String)
        Try
            shown = AsUser(Sub()
                               Dim canvas As DDCanvas = doc.DesignSpace1.DDCanvas1
                               Dim text As DDText = canvas.addText()
                               data = FillDataSet(canvas, "first", "second", "third")
                               data.linkedDataTable.AcceptChanges()
                               LinkTo(text, data, 1)
                               main.miToolsDataSetsEditDataSet.PerformClick()
                               Dim editor As frmExternalDataEditor = main.MdiChildren.OfType(Of frmExternalDataEditor)().Single()
                               Dim cell As Rectangle = editor.DataGrid1.GetCellBounds(0, 0)
                               GetType(frmExternalDataEditor).GetField("hti", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(editor, editor.DataGrid1.HitTest(cell.X - 5, cell.Y + cell.Height \ 2))
                               editor.miRow_Delete.PerformClick()
                               value = text.Value
                               Find(Of Button)(editor, "butRemoveColumn").PerformClick()
                               Find(Of Button)(editor, "butRemoveColumn").PerformClick()
                               Find(Of Button)(editor, "butCancel").PerformClick()
                           End Sub)
        Finally
            CloseAll(main)
        End Try
        Assert.Empty(shown)
        Assert.Equal("first", value)
        Assert.Equal(3, data.linkedDataTable.Rows.Count)
        Assert.Equal("AB003 third ", String.Join(" ", data.linkedDataTable.Rows(2).ItemArray))
    End Sub

    ''' <summary>
    ''' As a user: the main window's data set command opens the editor, whose rows and OK make the
    ''' label's data set; a text and a barcode added from the Edit menu are linked to its columns in
    ''' their dialogs; each label number shows its row, and the print preview of labels 1 to 3
    ''' draws barcodes that read back each row's code.
    ''' </summary>
    <Fact>
    Public Sub DataSetMadeInTheEditorGivesOneLabelPerRow()
        Dim main As frmMidaDexMain = Nothing
        Dim doc As frmMidaDexDocument = NewDocument(main)
        Dim values As New List(Of String), read As New List(Of String), shown As List(Of String)
        Dim link As Action(Of Form) = Sub(f)
                                          If Not TypeOf f Is frmDDSubComponent Then Return
                                          Find(Of ComboBox)(f, "cmboValueType").SelectedItem = "Linked"
                                          Find(Of NumericUpDown)(f, "nudSourceColumn").Value = If(TypeOf f Is frmDDText, 1, 0)
                                          If Not TypeOf f Is frmDDText Then Find(Of Control)(f, "nbTop").Text = "0.4"
                                          Find(Of Button)(f, "butOK").PerformClick()
                                      End Sub
        Try
            shown = AsUser(Sub()
                               main.miToolsDataSetsCreateExternalData.PerformClick()
                               Dim editor As frmExternalDataEditor = main.MdiChildren.OfType(Of frmExternalDataEditor)().Single()
                               Dim table As DataTable = CType(editor.DataGrid1.DataSource, DataTable)
                               For Each name As String In {"first", "second", "third"}
                                   table.Rows.Add("AB00" & (table.Rows.Count + 1), name)
                               Next
                               Find(Of Button)(editor, "butOK").PerformClick()
                               main.miEditAddItemText.PerformClick()
                               main.miEditProperties.PerformClick()
                               main.miEditAddItemBarcodeLinear.PerformClick()
                               main.miEditProperties.PerformClick()
                               Dim canvas As DDCanvas = doc.DesignSpace1.DDCanvas1
                               For n As Integer = 1 To 3
                                   doc.nudCurrentLabelNumber.Value = n
                                   For Each c As DDComponent In canvas.layeredDDComponents
                                       values.Add(CType(c.DdSubComponent1, DDLinkedSubComponent).Value)
                                   Next
                               Next
                               Dim layout As PrintOptions = doc.DesignSpace1.LabelComponent1.PrintingLayout
                               layout.PrintRangeDefinition.setPrintRange(1, 3)
                               Dim preview As New Printing.PreviewPrintController
                               layout.PrintDocument1.PrintController = preview
                               layout.Print(True)
                               For Each page As Printing.PreviewPageInfo In preview.GetPreviewPageInfo()
                                   read.AddRange(TestSupport.ReadBack(New Bitmap(page.Image), "Code39"))
                               Next
                           End Sub, link)
        Finally
            CloseAll(main)
        End Try
        Assert.Empty(shown)
        values.Sort()
        Assert.Equal({"AB001", "AB002", "AB003", "first", "second", "third"}, values)
        read.Sort()
        Assert.Equal({"AB001", "AB002", "AB003"}, read.Select(Function(t) t.Substring(0, 5)))
    End Sub

    ''' <summary>
    ''' The main window's Manage Data Sets lists the label's data set; Remove, confirmed, takes it
    ''' away and sets the text linked to it back to its standard value, with the program's notice.
    ''' </summary>
    <Fact>
    Public Sub DataSetManagerRemovesTheDataSet()
        Dim main As frmMidaDexMain = Nothing
        Dim doc As frmMidaDexDocument = NewDocument(main)
        Dim listed As New List(Of String), text As DDText = Nothing, shown As List(Of String)
        Dim remove As Action(Of Form) = Sub(f)
                                            If Not TypeOf f Is frmDataSetManager Then Return
                                            Dim tables As ComboBox = Find(Of ComboBox)(f, "cbdataTables")
                                            listed.AddRange(tables.Items.Cast(Of String)())
                                            tables.SelectedIndex = 0
                                            Find(Of Button)(f, "butRemove").PerformClick()
                                            f.Close()
                                        End Sub
        Try
            shown = AsUser(Sub()
                               Dim canvas As DDCanvas = doc.DesignSpace1.DDCanvas1
                               text = canvas.addText()
                               LinkTo(text, FillDataSet(canvas, "first", "second"), 1)
                               main.miToolsDataSetsManageDataSets.PerformClick()
                           End Sub, remove)
            Assert.Equal({"Embedded -1"}, listed)
            Assert.Equal(0, doc.DesignSpace1.DDCanvas1.ExternalDataSet.AllLinkedData.Count)
            Assert.Equal(linkedValueTypes.standard, text.LinkedDataValues(1).valueType)
            Assert.Equal("Text", text.Value)
        Finally
            CloseAll(main)
        End Try
        Assert.Equal({"Are you sure you want to remove Embedded -1 from this project?", "There was 1 item linked to Table 1." & vbCrLf & "It has been set back to a constant 'standard' value."}, shown)
    End Sub

    ''' <summary>
    ''' A data set saved in a document (DesignSpace.saveToFile) comes back on open (loadFromFile)
    ''' with its rows, and the text linked to it shows the row of the label number again.
    ''' </summary>
    <Fact>
    Public Sub DataSetSavedInTheDocumentComesBackOnOpen()
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "midadex-" & Guid.NewGuid().ToString("N") & ".ida")
        Dim main As frmMidaDexMain = Nothing
        Dim doc As frmMidaDexDocument = NewDocument(main)
        Dim value As String = Nothing, rows As Integer, shown As List(Of String)
        Try
            shown = AsUser(Sub()
                               Dim canvas As DDCanvas = doc.DesignSpace1.DDCanvas1
                               LinkTo(canvas.addText(), FillDataSet(canvas, "first", "second", "third"), 1)
                               GetType(DesignSpace).GetMethod("saveToFile", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(doc.DesignSpace1, New Object() {file})
                               Dim opened As New frmMidaDexDocument With {.MdiParent = main}
                               opened.Show()
                               opened.DesignSpace1.loadFromFile(file)
                               rows = opened.DesignSpace1.DDCanvas1.ExternalDataSet.LinkedData(1).linkedDataTable.Rows.Count
                               opened.nudCurrentLabelNumber.Value = 3
                               value = CType(CType(opened.DesignSpace1.DDCanvas1.layeredDDComponents(1), DDComponent).DdSubComponent1, DDText).Value
                           End Sub)
        Finally
            CloseAll(main)
            IO.File.Delete(file)
        End Try
        Assert.Empty(shown)
        Assert.Equal(3, rows)
        Assert.Equal("third", value)
    End Sub
End Class
