' Runs the main window's data-set, tools, window-layout and help commands, and the index-based
' dispatch for the two classic toolbars; each command handler is wired to both a ribbon button and
' a classic menu item. Many handlers act on the active MDI child only when it is a
' frmMidaDexDocument, and reach its data through DesignSpace1.LabelComponent1 to open editors or
' dialogs. After data sets change, the handlers call updateContextDependentDataSetOptions and
' updateDB_RefreshIcon so the sync and refresh controls track whether any external data is linked.
' The rest switches the window to the classic menu-and-toolbar look, routes window messages
' through Helper while the ribbon shows, keeps menu and toolbar enabled states paired, and
' rescales control fonts.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.ComponentModel
Imports System.Drawing.Text
Imports MidaDex.Components
Imports MidaDex.Windows.Forms.LabelComponents
Partial Public Class frmMidaDexMain
	Inherits System.Windows.Forms.RibbonForm
	
    ''' <summary>
    ''' Opens the editor for one table of the active document's external data set. When no document
    ''' is active, it opens an empty editor instead. Tables are indexed from 1, and index 1 is the
    ''' default when the set holds exactly one entry.
    ''' </summary>
    Private Sub miToolsDataSetsEditExternalData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButDataSetsEdit.Click, miToolsDataSetsEditDataSet.Click
        ' Any runtime error below jumps to ErrorHandler, which reports it through
        ' Debugger.errorOut under this handler's name. The same pattern is used by most handlers
        ' in this file.
        On Error GoTo ErrorHandler
        ' Also taken when ActiveMdiChild is Nothing, because TypeOf on Nothing is False, so a
        ' blank editor opens with no document attached.
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim frmForEditor As New frmExternalDataEditor
            frmForEditor.MdiParent = Me
            frmForEditor.Show()
        Else
            Dim activeMDIDocument As frmMidaDexDocument
            activeMDIDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            With activeMDIDocument.DesignSpace1.LabelComponent1
                If .ExternalDataSet Is Nothing Then
                    Dim errFrm As New frmErrorDisplay("miToolsDataSetsEditExternalData_Click", "Attempt to edit external dataset when ExternalDataSet is Nothing.", "miToolsDataSetsEditExternalData should be hidden by miToolsDataSets_Select when ExternalDataSet is Nothing." & vbNewLine & "Contact: " & Application.CompanyName, "", "", True, False)
                    errFrm.ShowDialog(Me)
                    errFrm.Dispose()
                Else
                    ' While the ribbon is showing, the document is taken out of the maximized
                    ' state before any dialog or editor appears. Every path that continues past
                    ' this point either maximizes it again or leaves through the cancel branch
                    ' below.
                    If CType(activeMDIDocument.MdiParent, frmMidaDexMain).Ribbon1.Visible Then activeMDIDocument.WindowState = FormWindowState.Normal
                    Dim tableIndex As Integer = 1
                    ' The manager dialog only runs when the count is not exactly 1, which includes
                    ' an empty set. With a single entry the editor opens straight on index 1.
                    If .ExternalDataSet.AllLinkedData.Count <> 1 Then
                        ' The third argument is True here, and False in the manage handler. After
                        ' the dialog closes, this caller reads the chosen index back from
                        ' selectedselectedLinkedDataIndex.
                        Dim dsFrm As frmDataSetManager = New frmDataSetManager(.ExternalDataSet, activeMDIDocument, True)
                        dsFrm.ShowDialog(Me)
                        tableIndex = dsFrm.selectedselectedLinkedDataIndex
                        dsFrm.Dispose()
                        ' A result of -1 ends the command. The document is re-maximized under the
                        ' ribbon, and the editor and refresh-icon steps are skipped.
                        If tableIndex = -1 Then
                            If CType(activeMDIDocument.MdiParent, frmMidaDexMain).Ribbon1.Visible Then activeMDIDocument.WindowState = FormWindowState.Maximized
                            Exit Sub
                        End If
                    End If
                    If .ExternalDataSet(tableIndex) Is Nothing Then
                        Dim errFrm As New frmErrorDisplay("miToolsDataSetsEditExternalData_Click", "Error editing external embedded data set.", "Attempt to edit external dataset when Table(1).linkedTable is Nothing." & vbNewLine & "miToolsDataSetsEditExternalData should be hidden by miToolsDataSets_Select when Table(tableIndex).linkedTable is Nothing.." & vbNewLine & "Contact: " & Application.CompanyName, "", "", True, False)
                        errFrm.ShowDialog(Me)
                        errFrm.Dispose()
                    Else
                        If .ExternalDataSet(tableIndex).linkedDataTable Is Nothing Then
                            Dim errFrm As New frmErrorDisplay("miToolsDataSetsEditExternalData_Click", "Error editing external embedded data set.", "Attempt to edit external dataset when Table(1).linkedTable is Nothing." & vbNewLine & "miToolsDataSetsEditExternalData should be hidden by miToolsDataSets_Select when Table(tableIndex).linkedTable is Nothing.." & vbNewLine & "Contact: " & Application.CompanyName, "", "", True, False)
                            errFrm.ShowDialog(Me)
                            errFrm.Dispose()
                        Else
                            ' Non-embedded data opens read-only after a warning, and embedded data
                            ' opens editable. The ElseIf below tests the exact complement, so
                            ' exactly one of the two branches runs.
                            If .ExternalDataSet(tableIndex).ExternalDataType <> LinkedData.ExternalDataTypes.Embedded Then
                                MsgBox("The external data used by this document is not embedded into the document" & vbCr & _
                               "Linked information can not be edited and will be displayed Read-Only.", MsgBoxStyle.OkOnly, "External Data Read-Only")
                                Dim fEditor As New frmExternalDataEditor(.ExternalDataSet(tableIndex))
                            fEditor.MdiParent = Me
                            ' The grid is made read-only after construction and before Show, so
                            ' the user never gets an editable grid for linked data.
                            fEditor.DataGrid1.ReadOnly = True
                                fEditor.Show()
                                ' The editor is handed to the document through AttachASpawedForm.
                                ' The main form is still its MDI parent.
                                activeMDIDocument.AttachASpawedForm(fEditor)
                                ' Under the ribbon, the document and the new editor are both
                                ' maximized, which undoes the Normal state set at the top.
                                If CType(activeMDIDocument.MdiParent, frmMidaDexMain).Ribbon1.Visible Then
                                    activeMDIDocument.WindowState = FormWindowState.Maximized
                                    fEditor.WindowState = FormWindowState.Maximized
                                End If
                            ElseIf .ExternalDataSet(tableIndex).ExternalDataType = LinkedData.ExternalDataTypes.Embedded Then
                                Dim fEditor As New frmExternalDataEditor(.ExternalDataSet(tableIndex))
                                fEditor.MdiParent = Me
                                fEditor.Show()
                                activeMDIDocument.AttachASpawedForm(fEditor)
                                If CType(activeMDIDocument.MdiParent, frmMidaDexMain).Ribbon1.Visible Then
                                    activeMDIDocument.WindowState = FormWindowState.Maximized
                                    fEditor.WindowState = FormWindowState.Maximized
                                End If
                            End If
                        End If
                    End If
                End If
            End With
            ' The icon update runs on every document path that does not cancel, including the
            ' error-dialog paths.
            updateDB_RefreshIcon(activeMDIDocument)
        End If
        Exit Sub
ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:miToolsDataSetsEditExternalData_Click", False, True, 0, Nothing)
    End Sub
    
    ''' <summary>
    ''' Adds a new internal table to the active document's data set and opens an editor on it.
    ''' RemoveIfCanceled is given the set and the table's index before Show. When no document is
    ''' active, it opens a blank editor.
    ''' </summary>
    Private Sub miToolsDataSetCreateExternalData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButDataSetsCreate.Click, miToolsDataSetsCreateExternalData.Click
        On Error GoTo ErrorHandler
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            Dim frmForEditor As New frmExternalDataEditor
            frmForEditor.MdiParent = Me
            frmForEditor.Show()
        Else
            Dim activeMDIDocument As frmMidaDexDocument
            activeMDIDocument = CType(Me.ActiveMdiChild, frmMidaDexDocument)
            ' As in the edit handler, the document is kept non-maximized while the editor is
            ' created. Both are maximized again after the With block when the ribbon is visible.
            If CType(activeMDIDocument.MdiParent, frmMidaDexMain).Ribbon1.Visible Then activeMDIDocument.WindowState = FormWindowState.Normal
            Dim fEditor As frmExternalDataEditor

            With activeMDIDocument.DesignSpace1.LabelComponent1
                Dim tableIndex As Integer = 1

                ' With no data set yet, a new LinkedDataSet is created, and the editor is opened
                ' on its index 1.
                If .ExternalDataSet Is Nothing Then
                    .ExternalDataSet = New LinkedDataSet
                    fEditor = New frmExternalDataEditor(.ExternalDataSet(1))
                    fEditor.RemoveIfCanceled(.ExternalDataSet, 1)
                    fEditor.MdiParent = Me
                    fEditor.Show()
                Else
                    ' When the set has entries, the last one (index = Count) is reused if it has
                    ' no linkedDataTable; only otherwise is a table appended. Example: with Count
                    ' 3 and entry 3 lacking a table, makeInternalDataTable fills entry 3 and the
                    ' editor opens on 3. If entry 3 already has a table, addNewInternalDataTable
                    ' runs, Count is read again afterwards, and the editor opens on the new last
                    ' index.
                    If .ExternalDataSet.AllLinkedData.Count > 0 Then
                        ' Count is read fresh on each line, so the index used after a call to
                        ' addNewInternalDataTable is the post-append count.
                        If .ExternalDataSet(.ExternalDataSet.AllLinkedData.Count).linkedDataTable Is Nothing Then
                            .ExternalDataSet(.ExternalDataSet.AllLinkedData.Count).makeInternalDataTable()
                            fEditor = New frmExternalDataEditor(.ExternalDataSet(.ExternalDataSet.AllLinkedData.Count))
                            fEditor.RemoveIfCanceled(.ExternalDataSet, .ExternalDataSet.AllLinkedData.Count)
                            fEditor.MdiParent = Me
                            fEditor.Show()
                        Else
                            .ExternalDataSet.addNewInternalDataTable()
                            fEditor = New frmExternalDataEditor(.ExternalDataSet(.ExternalDataSet.AllLinkedData.Count))
                            fEditor.RemoveIfCanceled(.ExternalDataSet, .ExternalDataSet.AllLinkedData.Count)
                            fEditor.MdiParent = Me
                            fEditor.Show()
                        End If
                    Else
                        ' An existing but empty set takes the append path, so its first table gets
                        ' index 1 from the fresh Count.
                        .ExternalDataSet.addNewInternalDataTable()
                        fEditor = New frmExternalDataEditor(.ExternalDataSet(.ExternalDataSet.AllLinkedData.Count))
                        fEditor.RemoveIfCanceled(.ExternalDataSet, .ExternalDataSet.AllLinkedData.Count)
                        fEditor.MdiParent = Me
                        fEditor.Show()
                    End If
                End If

            End With
            ' Every branch of the With block assigns fEditor, so it is set by the time it is
            ' attached and maximized here.
            activeMDIDocument.AttachASpawedForm(fEditor)
            If CType(activeMDIDocument.MdiParent, frmMidaDexMain).Ribbon1.Visible Then
                activeMDIDocument.WindowState = FormWindowState.Maximized
                fEditor.WindowState = FormWindowState.Maximized
            End If

            ' Both refresh calls run after the editor is shown, so menus and the sync button
            ' already reflect the added table.
            updateContextDependentDataSetOptions()
            updateDB_RefreshIcon(activeMDIDocument)
        End If
        Exit Sub
ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:miToolsDataSetCreateExternalData_Click", False, True, 0, Nothing)
    End Sub
    
    ''' <summary>
    ''' Links further external data into the active document through linkMoreExternalData, then
    ''' resets the current label number to 1. That reset runs whether or not the link step added
    ''' anything.
    ''' </summary>
    Private Sub miToolsLinkExternalData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButDataSetsLink.Click, miToolsDataSetsLinkExternalData.Click
        On Error GoTo ErrorHandler
        ' The Nothing test and the TypeOf test exit the same way; TypeOf alone would also reject
        ' Nothing.
        If ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.linkMoreExternalData()
        ' Returning to label 1 starts the label view from the first record of the new data.
        CType(Me.ActiveMdiChild, frmMidaDexDocument).nudCurrentLabelNumber.Value = 1
        updateContextDependentDataSetOptions()
        updateDB_RefreshIcon(CType(Me.ActiveMdiChild, frmMidaDexDocument))
        Exit Sub
ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:miToolsLinkExternalData_Click", False, True, 0, Nothing)
    End Sub
    
    ''' <summary>
    ''' Opens the data-set manager modally for the active document's set, with False as the third
    ''' argument, then refreshes the context-dependent options and the sync icon.
    ''' </summary>
    Private Sub miToolsDataSetsManageDataSets_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButDataSetsManage.Click, miToolsDataSetsManageDataSets.Click
        On Error GoTo ErrorHandler
        If ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        With CType(Me.ActiveMdiChild, frmMidaDexDocument).designspace1.labelcomponent1
            ' ExternalDataSet is passed even when it is Nothing; this handler does not check it
            ' first.
            Dim dsFrm As frmDataSetManager = New frmDataSetManager(.ExternalDataSet, CType(Me.ActiveMdiChild, frmMidaDexDocument), False)
            dsFrm.ShowDialog()
            dsFrm.Dispose()
        End With
        updateContextDependentDataSetOptions()
        ' The active child is tested again after the modal dialog and the options update, before
        ' it is cast for the icon update.
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        updateDB_RefreshIcon(CType(Me.ActiveMdiChild, frmMidaDexDocument))
        Exit Sub
ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:miToolsDataSetsManageDataSets_Click", False, True, 0, Nothing)
    End Sub
    
    ''' <summary>
    ''' Exports the active document's label through DesignSpace1.exportImage. It does nothing when
    ''' no document window is active.
    ''' </summary>
    Private Sub miToolsExportLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButAdvancedToolsExportLabel.Click, miToolsExportLabel.Click
        On Error GoTo ErrorHandler
        If ActiveMDIChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.exportImage()
        Exit Sub
ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:miToolsLinkExternalData_Click", False, True, 0, Nothing)
    End Sub
    
    ''' <summary>
    ''' Opens the printer configuration dialog. When a document is active, the dialog starts from
    ''' that document's units and current printer name; otherwise it starts in inches with an empty
    ''' name.
    ''' </summary>
    Private Sub miToolsConfigurePrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButAdvancedToolsConfigurePrinter.Click, miToolsConfigurePrinter.Click
        On Error GoTo ErrorHandler
        Dim printerConfigurator As frmPrinterConfig

        If Not TypeOf ActiveMDIChild Is frmMidaDexDocument Then
            printerConfigurator = New frmPrinterConfig(supportedUnits.inch, "")
        Else
            With CType(ActiveMdiChild, frmMidaDexDocument).DesignSpace1
                printerConfigurator = New frmPrinterConfig(.units, .LabelComponent1.PrintingLayout.getPrintSettings.PrinterName)
            End With
        End If

        ' Only an OK result reloads the known printers. It reloads them in every open document
        ' window, not just the active one, so all documents pick up the new configuration. On any
        ' other result nothing is reloaded.
        If printerConfigurator.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then

            For Each frm As System.Windows.Forms.Form In MdiChildren

                If TypeOf frm Is frmMidaDexDocument Then
                    CType(frm, frmMidaDexDocument).DesignSpace1.LabelComponent1.PrintingLayout.KnownPrinterSpecs.loadKnownPrinters()
                End If
            Next

        End If
        ' The dialog is disposed on both the OK path and the cancel path. An error before this
        ' line skips the Dispose.
        printerConfigurator.Dispose()
        Exit Sub
ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:miToolsConfigurePrinter_Click", False, True, 0, Nothing)
    End Sub
    
    ''' <summary>
    ''' Shows the rendering options dialog. On OK, it applies the selected rendering method to the
    ''' DDCanvas1 of every open document window.
    ''' </summary>
    Private Sub miToolsAdvancedRenderingOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButAdvancedToolsRenderingOptions.Click, miToolsAdvancedRenderingOptions.Click
        On Error GoTo ErrorHandler
        ' Does nothing while the main window is hidden, so the modal dialog is never shown over an
        ' invisible owner.
        If Me.Visible = False Then Exit Sub
        Dim renderOptions As New frmRenderingOptions
        If renderOptions.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then

            For Each frm As System.Windows.Forms.Form In MdiChildren

                If TypeOf frm Is frmMidaDexDocument Then
                    CType(frm, frmMidaDexDocument).DesignSpace1.LabelComponent1.DDCanvas1.RenderingMethod = renderOptions.SelectedRenderingMethod
                End If
            Next

        End If
        renderOptions.Dispose()
        Exit Sub
ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:miToolsAdvancedRenderingOptions", False, True, 0, Nothing)

    End Sub
    
    Private Sub miWindowCascade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButWindowCascade.Click, miWindowCascade.Click
        On Error GoTo ErrorHandler
        ' LayoutMdi arranges every non-minimized MDI child. The two tile handlers below differ
        ' only in the MdiLayout value.
        LayoutMdi(System.Windows.Forms.MdiLayout.Cascade)
        Exit Sub
ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:miWindowCascade_Click", False, True, 0, Nothing)
    End Sub
    
    Private Sub miWindowTileVertically_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButWindowTileVertically.Click, miWindowTileVertically.Click
        On Error GoTo ErrorHandler
        LayoutMdi(System.Windows.Forms.MdiLayout.TileVertical)
        Exit Sub
ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:miWindowTileVertically_Click", False, True, 0, Nothing)
    End Sub
    
    Private Sub miWindowTileHorizontally_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButWindowTileHorizontally.Click, miWindowTileHoritonally.Click
        On Error GoTo ErrorHandler
        LayoutMdi(System.Windows.Forms.MdiLayout.TileHorizontal)
        Exit Sub
ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:miWindowTileHorizontally_Click", False, True, 0, Nothing)
    End Sub
    
    ''' <summary>
    ''' Opens the printable manual and tries three sources in order. First is the copy in the
    ''' startup folder. Next is a copy rebuilt from the helpfiles_bak folder and opened from the
    ''' folder named by createHelpFilesDirectoryName. Last is the online manual page.
    ''' </summary>
    Private Sub miHelpPrintableUserManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButHelpManual.Click, miHelpPrintableUserManual.Click
        If System.IO.File.Exists(Application.StartupPath & "\LabelSoftwareManual.html") Then
            Browser.Open(Application.StartupPath & "\LabelSoftwareManual.html", "for the Printable User Manual")
        ElseIf System.IO.File.Exists(Application.StartupPath & "\helpfiles_bak\LabelSoftwareManual.html") Then
            ' If rebuilding the help files or opening the rebuilt copy throws, the catch falls
            ' back to the online page, so the user always gets some manual. This handler uses Try
            ' rather than On Error.
            Try
                HelpFile.makeHelpFilesFromBackup()
                Browser.Open(Application.StartupPath & "\" & HelpFile.createHelpFilesDirectoryName & "\LabelSoftwareManual.html", "for the Printable User Manual")
            Catch ex As Exception
                Browser.Open("http://www.labelvendor.example/barcode-label-software/user-manual.html", "for the Printable User Manual")
            End Try
        Else
            Browser.Open("http://www.labelvendor.example/barcode-label-software/user-manual.html", "for the Printable User Manual")
        End If
    End Sub
    
    ''' <summary>
    ''' Opens the support section of the online manual. As with the other Browser.Open calls, the
    ''' second argument is the phrase describing what the page is for.
    ''' </summary>
    Private Sub miHelpOnlineHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButHelpOnline.Click, miHelpOnlineHelp.Click
        On Error GoTo ErrorHandler
        Browser.Open("http://www.labelvendor.example/barcode-label-software/user-manual.html#Support", "for Online Help")
        Exit Sub
ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:miHelpOnlineHelp_Click", False, True, 0, Nothing)
    End Sub
    
    Private Sub miHelpOrderCopies_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButHelpOrder.Click, miHelpOrderCopies.Click
        On Error GoTo ErrorHandler
        Browser.Open("http://www.labelvendor.example/cart/barcode-label-pro-software.aspx", "to order the professional version")
        Exit Sub
ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:miHelpOrderCopies_Click", False, True, 0, Nothing)
    End Sub
    
    ''' <summary>
    ''' The About dialog is shown modally with no owner passed and is disposed once it closes.
    ''' </summary>
    Private Sub miHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButHelpAbout.Click, miHelpAbout.Click
        On Error GoTo ErrorHandler
        Dim dialog As frmAbout
        dialog = New frmAbout
        dialog.ShowDialog()
        dialog.Dispose()
        Exit Sub
ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:miHelpAbout_Click", False, True, 0, Nothing)
    End Sub
    
    Private Sub miHelpReportABug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButHelpReportBug.Click, miHelpReportABug.Click
        On Error GoTo ErrorHandler
        Browser.Open("http://www.labelvendor.example/barcode-label-software/reportbug.html", "to report a bug")
        Exit Sub
ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:miHelpReportABug_Click", False, True, 0, Nothing)
    End Sub
    
    Private Sub miHelpRequestAFeature_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButHelpRequestFeature.Click, miHelpRequestAFeature.Click
        On Error GoTo ErrorHandler
        Browser.Open("http://www.labelvendor.example/barcode-label-software/reqfeature.html", "to request a feature")
        Exit Sub
ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:miHelpRequestAFeature_Click", False, True, 0, Nothing)
    End Sub
    
    ''' <summary>
    ''' Shows or hides the toolbar separator, the toolbar refresh button and the ribbon sync button
    ''' together, based on AnyExternalDataSets. If the document or anything in its chain down to
    ''' ExternalDataSet is Nothing, it leaves the visibility unchanged.
    ''' </summary>
    Private Sub updateDB_RefreshIcon(ByVal f As frmMidaDexDocument)
        On Error GoTo ErrorHandler
        If f Is Nothing Then Exit Sub
        If f.DesignSpace1 Is Nothing Then Exit Sub
        If f.DesignSpace1.LabelComponent1 Is Nothing Then Exit Sub
        If f.DesignSpace1.LabelComponent1.ExternalDataSet Is Nothing Then Exit Sub

        If f.DesignSpace1.LabelComponent1.ExternalDataSet.AnyExternalDataSets Then
            Me.tbSeparator7.Visible = True
            Me.tbDBRefresh.Visible = True
			Me.ribButDataSetsSync.Visible = True
        Else
            Me.tbSeparator7.Visible = False
            Me.tbDBRefresh.Visible = False
			Me.ribButDataSetsSync.Visible = False
        End If
        Exit Sub
ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:updateDB_RefreshIcon", False, True, 0, Nothing)
    End Sub
    
    ''' <summary>
    ''' Reloads every linked data source of the active document. Called by the ribbon sync button
    ''' and by the ButtonDBRefresh case of the top toolbar.
    ''' </summary>
    Private Sub toolbarDBRefesh() Handles ribButDataSetsSync.Click
        On Error GoTo ErrorHandler
        If ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        ' The wait cursor is reset both on normal exit and in the error handler, so a failed
        ' refresh does not leave it stuck.
        Me.Cursor = Cursors.WaitCursor
        ' ExternalDataSet is not checked for Nothing here. If it is Nothing, the call fails into
        ' the error handler, which restores the cursor.
        CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.ExternalDataSet.refreshAllLinkedData()
        Me.Cursor = Cursors.Default
        Exit Sub
ErrorHandler:
        Me.Cursor = Cursors.Default
        Debugger.errorOut("frmMidaDexMain:miEditProperties_Click", False, True, 0, Nothing)
    End Sub
    
    ''' <summary>
    ''' Dispatches buttons by their index on the top toolbar. Indexes without a case do nothing.
    ''' Inserting, removing or reordering a button shifts every index after it, so the values of
    ''' toolbarMainButtons must be updated to match.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbTopToolBar.ButtonClick
        On Error GoTo ErrorHandler
        ' IndexOf gives the clicked button's position in the toolbar's Buttons collection, and
        ' that position is matched against the toolbarMainButtons values.
        Select Case Me.tbTopToolBar.Buttons.IndexOf(e.Button)

            Case toolbarMainButtons.ButtonNew
                ' The toolbar's ToolBarButtonClickEventArgs is passed through as the EventArgs of
                ' the menu handlers, which accept any EventArgs.
                miFileNew_Click(sender, e)
            Case toolbarMainButtons.ButtonOpen
                miFileOpen_Click(sender, e)
            Case toolbarMainButtons.ButtonSave
                miFileSave_Click(sender, e)
            Case toolbarMainButtons.ButtonPrint
                miFilePrint_Click(sender, e)
            Case toolbarMainButtons.ButtonPrintPreview
                miFilePrintPreview_Click(sender, e)
            Case toolbarMainButtons.ButtonUndo
                miEditUndo_Click(sender, e)
            Case toolbarMainButtons.ButtonRedo
                miEditRedo_Click(sender, e)
            Case toolbarMainButtons.ButtonCopy
                miEditCopy_Click(sender, e)
            Case toolbarMainButtons.ButtonPaste
                miEditPaste_Click(sender, e)
            Case toolbarMainButtons.ButtonZoomIn
                miViewZoomIn_Click(sender, e)
            Case toolbarMainButtons.ButtonZoomOut
                miViewZoomOut_Click(sender, e)
            Case toolbarMainButtons.ButtonAddText
                miEditAddItemText_Click(sender, e)
            Case toolbarMainButtons.ButtonAddImage
                miEditAddItemImage_Click(sender, e)
            Case toolbarMainButtons.ButtonAddBarcode
                miEditAddItemBarcode_Click(sender, e)
            Case toolbarMainButtons.ButtonADDBarcode_PDF417
                miEditAddItemBarcodePDF417_Click(sender, e)
            Case toolbarMainButtons.ButtonADDBarcode_Maxicode
                miEditAddItemBarcodeMaxicode_Click(sender, e)
            Case toolbarMainButtons.ButtonADDBarcode_DataMatrix
                miEditAddItemBarcodeDataMatrix_Click(sender, e)
            Case toolbarMainButtons.ButtonADDBarcode_Aztec
                miEditAddItemBarcodeAztec_Click(sender, e)
            Case toolbarMainButtons.ButtonADDBarcode_QRCode
                miEditAddItemBarcodeQRCode_Click(sender, e)
            Case toolbarMainButtons.ButtonADDBarCode_Databar
                miEditAddItemBarcodeRSS_Click(sender, e)
            Case toolbarMainButtons.ButtonAddMICR
                miEditAddItemMICR_Click(sender, e)
            Case toolbarMainButtons.ButtonAddLine
                miEditAddItemLine_Click(sender, e)
            Case toolbarMainButtons.ButtonAddEllipse
                miEditAddItemShapeEllipse_Click(sender, e)
            Case toolbarMainButtons.ButtonAddRectangle
                miEditAddItemShapeRectangle_Click(sender, e)
            Case toolbarMainButtons.ButtonDelete
                miEditDelete_Click(sender, e)
            Case toolbarMainButtons.ButtonDBRefresh
                toolbarDBRefesh()
        End Select
        Exit Sub
ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:ToolBar1_ButtonClick", False, True, 0, Nothing)
    End Sub
    
    ''' <summary>
    ''' Dispatches buttons by their index on the left toolbar. Indexes without a case do nothing,
    ''' and any change to the button order has to be copied into toolbarAlignmentButtons.
    ''' </summary>
    Private Sub ToolBar2_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbLeftToolBar.ButtonClick
        On Error GoTo ErrorHandler
        ' Matched by position against the toolbarAlignmentButtons values, as in the top toolbar.
        Select Case Me.tbLeftToolBar.Buttons.IndexOf(e.Button)

            Case toolbarAlignmentButtons.ButtonAlignLefts
                ' Each case forwards to the Edit-menu handler for the same alignment, rotation or
                ' spacing action.
                miEditAlignVerticalLeft_Click(sender, e)
            Case toolbarAlignmentButtons.ButtonAlignCenter_VerticalMiddle
                miEditAlignVerticalMiddle_Click(sender, e)
            Case toolbarAlignmentButtons.ButtonAlignRight
                miEditAlignVerticalRight_Click(sender, e)
            Case toolbarAlignmentButtons.ButtonAlignTop
                miEditAlignHorizontalTop_Click(sender, e)
            Case toolbarAlignmentButtons.ButtonAlignMiddle_HorizontalMiddle
                miEditAlignHorizontalMiddle_Click(sender, e)
            Case toolbarAlignmentButtons.ButtonAlignBottom
                miEditAlignHorizontalBottom_Click(sender, e)
            Case toolbarAlignmentButtons.ButtonRotationClockwise90
                miEditRotateClockwise_Click(sender, e)
            Case toolbarAlignmentButtons.ButtonRotationCounterClockwise90
                miEditRotateCounterClockwise_Click(sender, e)
            Case toolbarAlignmentButtons.ButtonSpacingHorizontal
                miEditSpacingHorizontal_Click(sender, e)
            Case toolbarAlignmentButtons.ButtonSpacingVertical
                miEditSpacingVertical_Click(sender, e)
        End Select
        Exit Sub
ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:ToolBar2_ButtonClick", False, True, 0, Nothing)
    End Sub
    
    ''' <summary>
    ''' The getter reads only the toolbar button, while the setter writes both it and the menu item.
    ''' The two therefore agree as long as they are changed only through this property. The other
    ''' three properties follow the same pattern.
    ''' </summary>
    Public Property redoEnabled() As Boolean
        Get
            Return Me.tbRedo.Enabled
        End Get
        Set(ByVal Value As Boolean)
            Me.miEditRedo.Enabled = Value
            Me.tbRedo.Enabled = Value
        End Set
    End Property
    
    Public Property undoEnabled() As Boolean
        Get
            Return Me.tbUndo.Enabled
        End Get
        Set(ByVal Value As Boolean)
            Me.miEditUndo.Enabled = Value
            Me.tbUndo.Enabled = Value
        End Set
    End Property
    
    Public Property zoomInEnabled() As Boolean
        Get
            Return Me.tbZoomIn.Enabled
        End Get
        Set(ByVal Value As Boolean)
            Me.miViewZoomIn.Enabled = Value
            Me.tbZoomIn.Enabled = Value
        End Set
    End Property
    
    Public Property zoomOutEnabled() As Boolean
        Get
            Return Me.tbZoomOut.Enabled
        End Get
        Set(ByVal Value As Boolean)
            Me.miViewZoomOut.Enabled = Value
            Me.tbZoomOut.Enabled = Value
        End Set
    End Property

    ''' <summary>
    ''' Forces a full garbage collection on every tick.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        System.GC.Collect()
    End Sub

    ''' <summary>
    ''' Clicking StatusBarPanel4 opens the ordering page only while that panel shows text. An empty
    ''' panel ignores clicks.
    ''' </summary>
    Private Sub StatusBar1_PanelClick(ByVal sender As Object, ByVal e As System.Windows.Forms.StatusBarPanelClickEventArgs) Handles StatusBar1.PanelClick
        If e.StatusBarPanel Is StatusBarPanel4 And e.StatusBarPanel.Text <> "" Then
            Browser.Open("http://www.labelvendor.example/labeldesign/", "to order the standard version")
        End If
    End Sub
    
    ''' <summary>
    ''' Closes whichever MDI child is active when the preview's close button is pressed.
    ''' </summary>
    Private Sub butClosePreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butClosePreview.Click
        ActiveMDIChild.Close()
    End Sub
	
	
    ''' <summary>
    ''' While Helper exists and the ribbon is visible, messages go to Helper first. Under the ribbon
    ''' theme, the base form sees a message only when Helper.WndProc returns False. Without that
    ''' theme, Helper and the base form both see every message. In all other cases only the base
    ''' form handles messages.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        If Me.Helper Is Nothing = False And Me.Ribbon1.Visible = True Then
            If useRibbonsTheme Then
                If Not Me.Helper.WndProc(m) Then
                    MyBase.WndProc(m)
                End If
            Else
                Me.Helper.WndProc(m)
                MyBase.WndProc(m)
            End If
        Else
            MyBase.WndProc(m)
        End If
    End Sub

    ''' <summary>
    ''' Switches the window from the ribbon to the classic look: main menu, both toolbars, no ribbon
    ''' margins. Layout is suspended for the whole switch so the controls are arranged once, on
    ''' ResumeLayout.
    ''' </summary>
    Sub setClassicView()
        Me.SuspendLayout()

        ' Cleared first so that WndProc stops giving Helper the first claim on messages during the
        ' switch.
        useRibbonsTheme = False

        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, False)
        Me.Menu = Me.MainMenu1
        ' Must run after Me.Menu is set, so that maximized documents rebuild their menu bar from
        ' the classic main menu.
        dropMaximizedDocumentMenus()
        ' The ribbon look takes the status bar off the form; the classic look shows it again.
        Me.Controls.Add(StatusBar1)
        Me.Ribbon1.Visible = False
        Me.tbTopToolBar.Visible = True
        Me.tbTopToolBar.Dock = DockStyle.Top
        ' Helper's Ribbon is detached and its margins zeroed, and MarginsChecked is set so the
        ' zero margins are taken as already checked.
        Me.Helper.Ribbon = Nothing
        Me.tbLeftToolBar.Visible = True
        Me.Helper.SetMargins(New Padding(0))
        Helper.MarginsChecked = True
        Me.MaximizedBounds = Nothing

        ' A maximized window is toggled to Normal and back to Maximized. This makes it recompute
        ' its maximized size with MaximizedBounds reset and the ribbon margins removed.
        If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
            Me.WindowState = FormWindowState.Maximized
        End If

        setGlass()

        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Mono builds the menu bar of a maximized document once, from the main window's menu of that
    ''' time, and keeps it; dropping it makes Mono build it again from the menu of the view now set.
    ''' </summary>
    Private Sub dropMaximizedDocumentMenus()
        ' The WindowManager property and the maximized_menu field are non-public instance members,
        ' so they are found by reflection. When GetProperty finds no such property, the
        ' null-conditional operators make the loop do nothing for that child.
        Const flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        For Each child As Form In MdiChildren
            Dim manager As Object = GetType(Form).GetProperty("WindowManager", flags)?.GetValue(child)
            manager?.GetType().GetField("maximized_menu", flags).SetValue(manager, Nothing)
        Next
    End Sub
	
    ''' <summary>
    ''' Converts each control's font size from points to pixels at 96 per inch and sets the unit to
    ''' Pixel. Example: 9 becomes 9 * 96 / 72 = 12 pixels. The conversion is not idempotent: a
    ''' second call on the same controls turns 12 into 16.
    ''' </summary>
    Sub fixFonts(ByVal cA As System.Windows.Forms.Control)


        ' Only Panel, GroupBox, TabControl and TabPage children are descended into, and before
        ' their own font changes. Controls nested inside any other kind of container keep their
        ' fonts.
        For Each c As System.Windows.Forms.Control In cA.Controls
            If TypeOf c Is System.Windows.Forms.Panel Or TypeOf c Is System.Windows.Forms.GroupBox Or TypeOf c Is System.Windows.Forms.TabControl Or TypeOf c Is System.Windows.Forms.TabPage Then
                fixFonts(c)
            End If
            ' Every direct child is rescaled, including the containers just visited.
            c.Font = New System.Drawing.Font(c.Font.FontFamily, c.Font.Size * 96.0F / 72.0F, c.Font.Style, GraphicsUnit.Pixel)
        Next

        ' A Ribbon passed as cA is rescaled from Ribbon1's font size, but keeps its own family and
        ' style.
        If TypeOf cA Is Ribbon Then
            cA.Font = New System.Drawing.Font(cA.Font.FontFamily, Ribbon1.Font.Size * 96.0F / 72.0F, cA.Font.Style, GraphicsUnit.Pixel)
        End If
    End Sub
End Class
