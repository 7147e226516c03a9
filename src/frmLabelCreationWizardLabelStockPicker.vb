' Lets the user pick a label stock definition on a wizard page, first by product and then by
' label. The definitions are loaded when the form loads, from a predefined definitions file and
' from a folder of custom definition files. Every loaded or newly created stock goes through
' addANewStockToKnownList, which groups stocks into one LabelCategory per product name and settles
' duplicate label names by asking the user to overwrite, rename or cancel. The product combo is
' filled from those categories, and choosing a product refills the label list with listEntry
' strings; getSelectedStock maps the two selections back to a StockDefn by matching those same
' strings. The preview panel, the details editor, the new-label button and validateData all work
' from getSelectedStock, so the list text must keep matching listEntry for any stock to be found.
Option Strict On

Imports System.IO

Public Class frmLabelCreationWizardLabelStockPicker
    Inherits frmLabelCreationWizardTemplate
#Region "Variables"
    ' this is a list of all known stock definitions
    ' the key is the product name
    Private allKnownStockDefs As Microsoft.VisualBasic.Collection

    ''' <summary>
    ''' Holds one product's stocks in a Collection keyed by LabelName. Keys of a VB Collection
    ''' compare without regard to case, as contains does, so two names that differ only in case
    ''' cannot both be held.
    ''' </summary>
    Private Class LabelCategory
        Private items As Collection
        Public Name As String
        Public ReadOnly Property stocks() As Collection
            Get
                Return items
            End Get
        End Property
        ''' <summary>
        ''' Removing only when the name is present avoids the error Collection.Remove raises for an
        ''' unknown key.
        ''' </summary>
        Public Sub [remove](ByVal LabelName As String)
            If Me.contains(LabelName) Then items.Remove(LabelName)
        End Sub
        ''' <summary>
        ''' Replaces a stock of the same name by removing it and adding the new one, so the
        ''' replacement moves to the end of the collection and so to the end of the label list.
        ''' </summary>
        Public Sub update(ByVal s As StockDefn)
            If Me.contains(s.LabelName) Then items.Remove(s.LabelName)
            items.Add(s, s.LabelName, Nothing, Nothing)
        End Sub
        ''' <summary>
        ''' Adding a name that is already a key raises an error, so addANewStockToKnownList checks
        ''' contains before calling this.
        ''' </summary>
        Public Sub add(ByVal s As StockDefn)
            items.Add(s, s.LabelName, Nothing, Nothing)
        End Sub
        ''' <summary>
        ''' A linear scan that ignores case, so "abc" matches a stock named "ABC".
        ''' </summary>
        Public Function contains(ByVal LabelName As String) As Boolean
            For Each l As StockDefn In items
                If StrComp(l.LabelName, LabelName, CompareMethod.Text) = 0 Then
                    Return True
                End If
            Next
            Return False
        End Function
        Public Sub New(ByVal productName As String)
            Name = productName
            items = New Collection
        End Sub
        Public Sub Dispose()
            Dim todo As Integer = 0
            ' Removes from the highest index down, because removing by a 1-based index shifts the
            ' later items down and a forward loop would skip them.
            For todo = items.Count To 1 Step -1
                items.Remove(todo)
            Next
            items = Nothing
        End Sub
    End Class

    Private mWizardmode As Boolean ' true if this screen is being used as part of the wizard

    Private Units As supportedUnits
    Private mPrintOptions As PrintOptions

    ''' <summary>
    ''' Shows the predefined and custom stocks in the units of the document whose print options are
    ''' given (inches without them).
    ''' </summary>
    Public Sub New(ByVal wizardMode As Boolean, ByVal options As PrintOptions)
        InitializeComponent()
        mWizardmode = wizardMode
        Me.wizardMode = wizardMode
        mPrintOptions = options
        ' Without print options, stock sizes are shown in inches.
        If options Is Nothing Then
            Units = supportedUnits.inch
        Else
            Units = options.LabelComponent1.DDCanvas1.Units
        End If
    End Sub


#End Region

#Region "Methods"

    ''' <summary>
    ''' read only property that gets the panels stock from the selected stockdefn.
    ''' </summary>
    ''' <value>the selected stock definition</value>
    Public ReadOnly Property selectedStockDefinition() As StockDefn
        Get
            ' Returns Nothing when either list has no selection or when no stock matches the
            ' selected text.
            Return getSelectedStock()
        End Get
    End Property
    ''' <summary>
    ''' The stock as lstLabelNames lists it: "LabelName", or "LabelName - Description".
    ''' </summary>
    Private Shared Function listEntry(ByVal s As StockDefn) As String
        ' LabelName "A" with Description "Big" is listed as "A - Big"; with an empty Description
        ' it is listed as just "A".
        If s.Description = "" Then Return s.LabelName
        Return s.LabelName & " - " & s.Description
    End Function
    ''' <summary>
    ''' Selects the product and refills lstLabelNames from it, also when the product was already
    ''' selected, so the label lookup runs against that product's current list.
    ''' </summary>
    Private Sub selectAStock(ByVal s As StockDefn)
        ' Setting SelectedIndex to the index it already has raises no change event, so the handler
        ' is called directly to rebuild lstLabelNames.
        If Me.cmboLabelProducts.Items.Contains(s.ProductName) Then
            Me.cmboLabelProducts.SelectedIndex = Me.cmboLabelProducts.Items.IndexOf(s.ProductName)
            Me.cmboLabelProducts_SelectedValueChanged(Nothing, Nothing)
        Else
            MsgBox("Can not select Stock Definitions " & s.LabelName & " UnKnown ProductName")
            Exit Sub
        End If
        ' Looks up the same text that listEntry produced when the list was filled. Setting
        ' SelectedIndex raises SelectedIndexChanged, which refreshes the preview.
        If Me.lstLabelNames.Items.Contains(listEntry(s)) Then
            Me.lstLabelNames.SelectedIndex = Me.lstLabelNames.Items.IndexOf(listEntry(s))
        Else
            MsgBox("Can not select Stock Definitions " & s.LabelName & " UnKnown LabelName")
            Exit Sub
        End If
    End Sub
    Private Function getSelectedStock() As StockDefn
        On Error GoTo L0
        ' Or evaluates both sides; a -1 on either side means nothing usable is selected.
        If Me.lstLabelNames.SelectedIndex = -1 Or Me.cmboLabelProducts.SelectedIndex = -1 Then
            Return Nothing
        End If
        For Each c As LabelCategory In Me.allKnownStockDefs
            ' The product match ignores case here, while the refill in
            ' cmboLabelProducts_SelectedValueChanged compares exactly. Combo entries are copied
            ' from category names, so both comparisons find the same category.
            If StrComp(Me.cmboLabelProducts.Items(Me.cmboLabelProducts.SelectedIndex).ToString, c.Name, CompareMethod.Text) = 0 Then
                For Each s As StockDefn In c.stocks
                    ' The match is case-sensitive.
                    If StrComp(Me.lstLabelNames.Items(Me.lstLabelNames.SelectedIndex).ToString, listEntry(s), CompareMethod.Binary) = 0 Then
                        Return s
                    End If
                Next
            End If
        Next
        Return Nothing
' After errorOut the function ends without a return value, so callers get Nothing, as if nothing
' were selected.
L0:
        Debugger.errorOut("frmLabelCreationWizardLabelStockPicker:getSelectedStock", False, True, 0, Nothing)
    End Function
    Private Sub loadinPredefinedLabels()
        On Error GoTo L0
        Dim tempF As New FileInfo(StockDefn.PredefinedStockDefinitionsPath)
        If tempF.Exists Then
            Dim tempC As Collection
            ' A blank StockDefn serves only to call getAllStockDefinitionssinFile. Each returned
            ' stock goes through the conflict check, so duplicate names in the file prompt the
            ' user during load.
            Dim s As StockDefn = New StockDefn(Nothing)
            tempC = s.getAllStockDefinitionssinFile(StockDefn.PredefinedStockDefinitionsPath)
            For Each predefinedStock As StockDefn In tempC
                Me.addANewStockToKnownList(predefinedStock) ' for each found predefined label definition add it to the list
            Next
        End If
        Exit Sub
L0:
        Debugger.errorOut("frmLabelCreationWizardLabelStockPicker:loadinPredefinedLabels", False, True, 0, Nothing)
    End Sub
    Private Sub loadinCustomLabels()
        On Error GoTo L0
        Dim tempD As New DirectoryInfo(StockDefn.CustomStockDefinitionsFolderName)   'the custom definitions folder
        If tempD.Exists Then
            'at this point tempD has the right a path to the right folder with the custom definitions file(s) within
            Dim tempF As FileInfo
            Dim s As StockDefn
            For Each tempF In tempD.GetFiles
                ' Only files whose extension matches StockDefn.fileExtension, compared without
                ' regard to case, are read. Each file gets a fresh StockDefn, so no state carries
                ' over between files.
                If StrComp(tempF.Extension, "." & StockDefn.fileExtension, CompareMethod.Text) = 0 Then
                    s = Nothing
                    s = New StockDefn(Nothing)
                    s.loadFromFile(tempF.FullName, 0)
                    Me.addANewStockToKnownList(s) ' for each found custom label definition add it to the list
                End If
            Next
        End If
        Exit Sub
L0:
        Debugger.errorOut("frmLabelCreationWizardLabelStockPicker:loadinCustoLabel1s", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Returns base unchanged when the product has no category or base is free. Otherwise it
    ''' returns the first free "base-i" counting up from 2; with "X" and "X-2" taken it returns
    ''' "X-3". Names are compared without regard to case.
    ''' </summary>
    Private Function uniqueName(ByVal prodname As String, ByVal base As String) As String
        For Each l As LabelCategory In allKnownStockDefs
            If StrComp(l.Name, prodname, CompareMethod.Text) = 0 Then
                If l.contains(base) Then
                    Dim i As Integer = 2
                    While l.contains(base & "-" & i)
                        i += 1
                    End While
                    Return base & "-" & CStr(i)
                Else
                    Return base
                End If
            End If
        Next
        Return base
    End Function
    ''' <summary>
    ''' Returns True when the stock ends up in the list. Product names match without regard to case,
    ''' and a product with no category gets a new LabelCategory, keyed by the product name. On an
    ''' error, errorOut runs and the function returns False.
    ''' </summary>
    Private Function addANewStockToKnownList(ByRef s As StockDefn) As Boolean
        On Error GoTo L0
        For Each l As LabelCategory In allKnownStockDefs
            If StrComp(l.Name, s.ProductName, CompareMethod.Text) = 0 Then
                If l.contains(s.LabelName) Then
                    ' Uses the same suffix search as uniqueName: with "A" and "A-2" present, i
                    ' becomes 3 and a rename gives "A-3".
                    Dim i As Integer = 2
                    While l.contains(s.LabelName & "-" & i)
                        i += 1
                    End While
                    Dim b As New frmBut1But2But3Box("There is already a label definition name " & vbCrLf & vbTab & s.ProductName & " - " & s.LabelName & vbCrLf & "Would you like to OVERWRITE that definition, choose a different name (RENAME), or CANCEL operation?" _
                                                    , "Overwrite", "Rename", "Cancel", "Label definition naming conflict")
                    Dim bResult As frmBut1But2But3Box.But1But2But3Results = b.But1But2But3Result
                    b.Dispose()
                    Select Case bResult
                        ' Overwrite replaces the entry in the in-memory list only; nothing is
                        ' saved here.
                        Case frmBut1But2But3Box.But1But2But3Results.But1
                            l.update(s)
                            Return True
                        ' Closing the dialog without pressing a button (None) is treated the same
                        ' as Rename.
                        Case frmBut1But2But3Box.But1But2But3Results.But2, frmBut1But2But3Box.But1But2But3Results.None
                            s.LabelName = s.LabelName & "-" & i
                            ' The user may change the name in the editor, so the recursive call
                            ' checks for conflicts again. The stock is saved only after it has
                            ' been accepted into the list.
                            If ((s.Edit(Me.wizardMode, Me.Units, Me.mPrintOptions.PrinterName) = System.Windows.Forms.DialogResult.Cancel) = False) Then
                                If Me.addANewStockToKnownList(s) Then
                                    s.save(True)
                                    Return True
                                Else
                                    Return False
                                End If
                            Else
                                Return False
                            End If
                        Case frmBut1But2But3Box.But1But2But3Results.But3
                            Return False
                    End Select
                    ' Reached only for a result that none of the cases handle, in which case the
                    ' function returns False.
                    Exit Function
                Else
                    l.add(s)
                    Return True
                End If
            End If
        Next
        Dim tempL As New LabelCategory(s.ProductName)
        tempL.add(s)
        allKnownStockDefs.Add(tempL, tempL.Name, Nothing, Nothing)
        Return True
L0:
        Debugger.errorOut("frmLabelCreationWizardLabelStockPicker:addANewStockToKnownList", False, True, 0, Nothing)
    End Function
    ''' <summary>
    ''' Fills the combo only while it is empty, so a second call adds no duplicates. "Custom" is
    ''' appended when no category already has that exact name, so it is offered even when no custom
    ''' stocks were loaded.
    ''' </summary>
    Private Sub populateLabelStockCombo()
        On Error GoTo L0
        If Me.cmboLabelProducts.Items.Count = 0 Then
            For Each ln As LabelCategory In allKnownStockDefs
                cmboLabelProducts.Items.Add(ln.Name)
            Next
            If Not (cmboLabelProducts.Items.Contains("Custom")) Then
                cmboLabelProducts.Items.Add("Custom")
            End If
        End If
        Exit Sub
L0:
        Debugger.errorOut("frmLabelCreationWizardLabelStockPicker:populateLabelStockCombo", False, True, 0, Nothing)
    End Sub
    Private Sub frmLabelCreationWizardLabelStockPicker_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo L0
        ' get the given list of all known stock definitions
        allKnownStockDefs = New Microsoft.VisualBasic.Collection
        loadinPredefinedLabels()
        loadinCustomLabels()

        populateLabelStockCombo()
        ' Preselects the second product when at least two exist. Setting SelectedIndex raises
        ' SelectedValueChanged, which fills the label list.
        If cmboLabelProducts.SelectedIndex = -1 And cmboLabelProducts.Items.Count > 1 Then
            cmboLabelProducts.SelectedIndex = 1
        End If
        ' No label is selected at this point, so this hides gbLabelInfo.
        Me.showPreviewDetails()
        MidaDexApp.alignLabelLeftWithControl(lblLabelNumber, lstLabelNames)
        lblManufacturer.Left = lblLabelNumber.Left
        MidaDexApp.alignControlRightOfLabel(cmboLabelProducts, lblLabelNumber)
        ' Stretches the combo so its right edge lines up with the right edge of gbLabelInfo.
        cmboLabelProducts.Width = gbLabelInfo.Left + gbLabelInfo.Width - cmboLabelProducts.Left
        Me.Visible = True
        Exit Sub
L0:
        Debugger.errorOut("frmLabelCreationWizardLabelStockPicker:frmLabelCreationWizardLabelStockPicker_Load", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Also handles Click, and selectAStock and butNewLabel_Click call it directly with Nothing
    ''' arguments, so it uses neither argument. The list is cleared first, so a product without a
    ''' category, such as "Custom" before any custom stock exists, leaves the list empty.
    ''' </summary>
    Private Sub cmboLabelProducts_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmboLabelProducts.SelectedValueChanged, cmboLabelProducts.Click
        On Error GoTo L0
        lstLabelNames.Items.Clear()

        For Each p As LabelCategory In allKnownStockDefs
            If Me.cmboLabelProducts.SelectedIndex <> -1 Then
                If StrComp(cmboLabelProducts.Items(cmboLabelProducts.SelectedIndex).ToString, p.Name, CompareMethod.Binary) = 0 Then
                    For Each s As StockDefn In p.stocks
                        lstLabelNames.Items.Add(listEntry(s))
                    Next
                    Exit Sub
                End If
            End If
        Next
        Exit Sub
L0:
        Debugger.errorOut("frmLabelCreationWizardLabelStockPicker:cmboLabelProducts_SelectedValueChanged", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Hides the whole info group when nothing is selected, and hides the description labels when
    ''' the description is empty. Height and width are held in points and converted to the document
    ''' units through RulerConverter.PointsToUnits.
    ''' </summary>
    Private Sub showPreviewDetails()
        On Error GoTo L0
        ' load stock Details
        Dim s As StockDefn = Me.getSelectedStock
        If s Is Nothing Then
            Me.gbLabelInfo.Visible = False
            Exit Sub
        Else
            Me.gbLabelInfo.Visible = True
        End If

        If s.Description = "" Then
            Me.lblLabelDescription.Visible = False
            Me.lblLabelDescriptionValue.Visible = False
        Else
            Me.lblLabelDescription.Visible = True
            Me.lblLabelDescriptionValue.Visible = True
            lblLabelDescriptionValue.Text = s.Description
        End If
        Me.lblTypeValue.Text = s.ColsPerPage & " x " & s.RowsPerPage
        Me.lblHeightValue.Text = CStr(MidaDex.RulerConverter.PointsToUnits(s.LabelHeight, Me.Units)) & " " & RulerConverter.UnitsName(Units)
        Me.lblWidthValue.Text = CStr(MidaDex.RulerConverter.PointsToUnits(s.LabelWidth, Me.Units)) & " " & RulerConverter.UnitsName(Units)
        Me.lblPageSizeValue.Text = s.PaperSize.PaperName
        Exit Sub
L0:
        Debugger.errorOut("frmLabelCreationWizardLabelStockPicker:showPreviewDetails", False, True, 0, Nothing)
    End Sub

    Private Sub lstLabelNames_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstLabelNames.SelectedIndexChanged
        Me.showPreviewDetails()
    End Sub
    ''' <summary>
    ''' Also runs when the user clicks any of the detail labels.
    ''' </summary>
    Private Sub showLabelDetails(ByVal sender As Object, ByVal e As System.EventArgs) Handles butLabelStockDetails.Click, lblHeight.Click, lblHeightValue.Click, lblLabelDescription.Click, lblLabelDescriptionValue.Click, lblPageSize.Click, lblPageSizeValue.Click, lblType.Click, lblTypeValue.Click, lblWidth.Click, lblWidthValue.Click
        On Error GoTo L0
        If getSelectedStock() Is Nothing Then
            MsgBox("Please first select a label name")
            Exit Sub
        End If

        ' s becomes an editable copy of the selected stock by taking its blueprint, so the dialog
        ' never changes the listed stock directly.
        Dim s As StockDefn = New StockDefn(Nothing)
        Dim stock As StockDefn = getSelectedStock()
        With New System.Xml.XmlDocument
            .CreateNode(System.Xml.XmlNodeType.Element, "Document", "")

            Dim a As System.Xml.XmlNode = .CreateElement("Label_Stock_Definition")
            s.blueprint = stock.bluePrint(a, True, "")

            a = Nothing
            ' Fresh elements are created for each side, so the comparison serializes the edited
            ' copy and the original from equally empty nodes.
            a = .CreateElement("Label_Stock_Definition")
            Dim b As System.Xml.XmlNode = .CreateElement("Label_Stock_Definition")

            If Not Me.mPrintOptions Is Nothing Then
                s.ShowDialog(wizardMode, Units, Me.mPrintOptions.PrinterName)
            Else
                s.ShowDialog(wizardMode, Units, "")
            End If
            ' Only a changed copy is added and selected. If the copy keeps its product and label
            ' name, addANewStockToKnownList raises its overwrite, rename or cancel prompt.
            If s.bluePrint(a, True, "").OuterXml <> stock.bluePrint(b, True, "").OuterXml Then
                Me.addANewStockToKnownList(s)
                Me.selectAStock(s)
            End If
            a = Nothing
        End With
        Exit Sub
L0:
        Debugger.errorOut("frmLabelCreationWizardLabelStockPicker:butLabelStockDetails_Click", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' if the pages step of the wizard has some required values put up a msg and return false. base classes uses the return value
    ''' in decision to go on past the current screen.
    ''' </summary>
    ''' <remarks>this procedure expected to be overridden by sub classes.</remarks>
    Public Overrides Function validateData() As Boolean
        ' The base wizard page calls this to decide whether to move on. It passes only when a
        ' stock is selected and its paper size can be set for the current printer.
        On Error GoTo L0
        If getSelectedStock() Is Nothing Then
            MsgBox("Please first select a 'Product Name' and 'Label Number'")
            Return False
        End If

        If Me.mPrintOptions.attemptToSetPageSizeForCurrentPrinter(Me.getSelectedStock.PaperSize) Then
            Return True
        Else
            Return False
        End If
L0:
        Debugger.errorOut("frmLabelCreationWizardOptions:validateData", False, True, 0, Nothing)
    End Function
    ''' <summary>
    ''' A new stock starts with a label name not yet used in its product. Nothing is added if the
    ''' editor is cancelled or addANewStockToKnownList returns False.
    ''' </summary>
    Private Sub butNewLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butNewLabel.Click
        Dim s As New StockDefn(Nothing)
        s.LabelName = uniqueName(s.ProductName, "New Custom Label Definition")
        If s.Edit(wizardMode, Units, Me.mPrintOptions.PrinterName) <> System.Windows.Forms.DialogResult.Cancel Then
            If Me.addANewStockToKnownList(s) Then
                ' The raw label name is added here, and selectAStock then rebuilds the list from
                ' the product in listEntry form. This entry stays only when the product is missing
                ' from the combo and selectAStock exits early.
                If Not lstLabelNames.Items.Contains(s.LabelName) Then
                    lstLabelNames.Items.Add(s.LabelName)
                End If
                selectAStock(s)
            End If
        End If

        ' Rebuilds the label list for the current product when no stock ended up selected, as
        ' after a cancelled editor; a stock that selectAStock selected stays selected.
        If lstLabelNames.SelectedIndex = -1 Then Me.cmboLabelProducts_SelectedValueChanged(Nothing, Nothing)
    End Sub

#End Region

End Class
