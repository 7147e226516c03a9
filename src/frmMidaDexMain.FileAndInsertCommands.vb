' Handles the main window's File and Insert commands and keeps its classic menus, toolbar and
' ribbon in step with the active MDI child. Handlers that act on an open document check that
' ActiveMdiChild is a frmMidaDexDocument. They then forward to that document: to
' DesignSpace1.LabelComponent1.PrintingLayout for printing and label stock, or to its DDCanvas1
' for inserting items. The File and Edit menus are rebuilt each time they open. Recent files come
' from RecentFiles.getRecentFiles, printing depends on the spooler and installed printers, and
' edit state comes from the canvas selection, clipboard, undo and redo lists and zoom.
' showMenuState then copies that state onto a menu copy when one raised the event, and most
' handlers route runtime errors through On Error to Debugger.errorOut.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Linq
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.IO
Imports System.Drawing.Printing
Imports System.Diagnostics
Partial Public Class frmMidaDexMain
    Inherits System.Windows.Forms.RibbonForm


    ''' <summary>
    ''' The menu item, orb item and quick-access button all raise this one handler, so all three
    ''' share OpenNewDocument and its checks.
    ''' </summary>
    Private Sub miFileNew_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles miFileNew.Click, _
            ribOrbMenuItemNew.Click, _
            ribButQuickAccessNew.Click
        OpenNewDocument()
    End Sub

    ''' <summary>
    ''' Builds a document form, makes it a child of this window and hands it to NewDocumentWizard.
    ''' Only a form that is visible once the wizard's constructor returns gets maximized; with the
    ''' ribbon shown, that form also has its label controls refreshed and the Home tab activated.
    ''' Any runtime error is reported through Debugger.errorOut and the method returns.
    ''' </summary>
    Public Sub OpenNewDocument()
        On Error GoTo ErrorHandler
        Dim docWizard As NewDocumentWizard
        Dim newDoc As frmMidaDexDocument
        ' childState is Maximized and is not changed here, so the new form ends up Maximized
        ' whichever branch below runs.
        Dim childState As FormWindowState = FormWindowState.Maximized

        Dim stateNeedsSettingToNormal As Boolean = True
        ' With the ribbon shown and a child already open, that child is restored to Normal before
        ' the new form is made, and the flag records that this happened; with the ribbon hidden,
        ' no existing child is touched.
        If Ribbon1.Visible = True Then
            If ActiveMdiChild Is Nothing Then

            Else
                ActiveMdiChild.WindowState = FormWindowState.Normal
                stateNeedsSettingToNormal = False
            End If
        End If
        newDoc = New frmMidaDexDocument()
        ' The parent is set before the wizard receives the form, so the form is already a child of
        ' this window whenever it becomes visible.
        newDoc.MdiParent = Me 'super important

        docWizard = New NewDocumentWizard(newDoc)

        ' Visibility is the only test of what the wizard did; a form it leaves hidden gets no
        ' further setup here.
        If newDoc.Visible = True Then
            If stateNeedsSettingToNormal = False Then
                newDoc.WindowState = childState
            End If
            newDoc.WindowState = FormWindowState.Maximized
            If Ribbon1.Visible = True Then
                newDoc.updateLabelControls()
                ribTabHome.Activate()
                Ribbon1.ActiveTab = ribTabHome

            End If
        End If
        ' Return keeps the normal path from falling into the error handler below.
        Return

ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:OpenNewDocument", False, True, 0, Nothing)
        Return
    End Sub

    Private Sub miFileOpen_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles miFileOpen.Click, _
        ribOrbMenuItemOpen.Click, _
        ribButQuickAccessOpen.Click
        OpenExistingDocument()
    End Sub

    ''' <summary>
    ''' Lets doc.open decide whether anything is opened: on True the form is shown and maximized, on
    ''' False it is closed and disposed. updateDB_RefreshIcon then runs with doc in both cases, and
    ''' errors go to Debugger.errorOut.
    ''' </summary>
    Public Sub OpenExistingDocument()
        On Error GoTo ErrorHandler
        Dim doc As New frmMidaDexDocument
        ' Set before open and Show so the form opens as a child of this window.
        doc.MdiParent = Me
        If doc.open Then
            If Ribbon1.Visible = True Then
                If Me.ActiveMdiChild Is Nothing Then

                Else
                    ' As in OpenNewDocument, with the ribbon shown the previous child is restored
                    ' to Normal before the new one appears.
                    Me.ActiveMdiChild.WindowState = FormWindowState.Normal
                End If
            End If

            doc.Show()
            If Ribbon1.Visible = True Then
                ' After Show the new form is normally the active child, so this and the next line
                ' both maximize it when the ribbon is shown; with the ribbon hidden only the next
                ' line does.
                Me.ActiveMdiChild.WindowState = FormWindowState.Maximized
            End If
            doc.WindowState = FormWindowState.Maximized
        Else
            ' On False the form that was never opened is closed and disposed, so it does not stay
            ' behind as a hidden child of this window.
            doc.Close()
            doc.Dispose()
        End If

        updateDB_RefreshIcon(doc)

        Return
ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:OpenExistingDocument", False, True, 0, Nothing)
        Return
    End Sub

    Private Sub ribOrbButExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribOrbButExit.Click
        On Error GoTo ErrorHandlerFileClose

        ' As miFileExit_Click: closing the main window closes the documents first, and a
        ' document whose save prompt is cancelled keeps both open.
        Me.Close()
        Return

ErrorHandlerFileClose:
        Debugger.errorOut("frmMidaDexMain:miFileClose_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Closes whichever child is active, of any type, including a print preview; with no child it
    ''' does nothing. Whether the close goes ahead is decided by the child's own closing handling.
    ''' </summary>
    Private Sub miFileClose_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles miFileClose.Click
        On Error GoTo ErrorHandler
        If Me.ActiveMdiChild Is Nothing Then
            Return
        Else
            Me.ActiveMdiChild.Close()
            Return
        End If

ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:miFileClose_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Only a frmMidaDexDocument child is saved; with any other child type, or none, the command is
    ''' silently ignored.
    ''' </summary>
    Private Sub miFileSave_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles miFileSave.Click, ribOrbMenuItemSave.Click, _
            ribButQuickAccessSave.Click
        On Error GoTo ErrorHandler

        If Me.ActiveMdiChild Is Nothing Then
            Return
        Else
            If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
                CType(Me.ActiveMdiChild, frmMidaDexDocument).save()
            End If
            Return
        End If

ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:miFileSave_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Same rule as Save: only a frmMidaDexDocument child gets saveAs, and other children are
    ''' ignored.
    ''' </summary>
    Private Sub miFileSaveAs_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles ribOrbMenuItemSaveAs.Click, miFileSaveAs.Click, ribButQuickAccessSaveAs.Click
        On Error GoTo ErrorHandler

        If Me.ActiveMdiChild Is Nothing Then
            Return
        Else
            If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
                CType(Me.ActiveMdiChild, frmMidaDexDocument).saveAs()
            End If
            Return
        End If

ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:miFileSaveAs_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Opens the label stock dialog of the active document's printing layout, passing inches as the
    ''' unit; it has no effect unless a frmMidaDexDocument is active.
    ''' </summary>
    Private Sub miFileLabelStockProperties_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles miFileLabelStockProperties.Click, ribOrbMenuItemLabelLayoutDropDown.Click
        On Error GoTo ErrorHandler

        If Me.ActiveMdiChild Is Nothing Then
            Return
        Else
            If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
                With CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.PrintingLayout
                    .LabelStockDefinition.ShowDialog(True, supportedUnits.inch, "")
                End With
            End If
            Return
        End If
ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:miFileLabelStockProperties_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Shows the print options of the active document's printing layout; only the classic menu item
    ''' is wired to this handler.
    ''' </summary>
    Private Sub miFilePrinterSelection_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles miFilePrinterSelection.Click
        On Error GoTo ErrorHandler

        If Me.ActiveMdiChild Is Nothing Then
            Return
        Else
            If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
                With CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.PrintingLayout
                    .showPrintOptions(False, False)
                End With
            End If
            Return
        End If
ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:miFilePrinterSelection_Click", False, True, 0, Nothing)
    End Sub


    ''' <summary>
    ''' Shows the print preview of the active document's printing layout; any other child type,
    ''' including a preview already active, is ignored.
    ''' </summary>
    Private Sub miFilePrintPreview_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles ribOrbMenuItemPrintPreview.Click, miFilePrintPreview.Click, ribButQuickAccessPrintPreview.Click
        On Error GoTo ErrorHandler

        If Me.ActiveMdiChild Is Nothing Then
            Return
        Else
            If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
                With CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.PrintingLayout
                    .showPrintPreview()
                End With
            End If
            Return
        End If

ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:miFilePrintPreview_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Shared by the orb item, the classic menu and the quick-access button, all through
    ''' PrintActiveChild.
    ''' </summary>
    Private Sub miFilePrint_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles ribOrbMenuItemPrint.Click, miFilePrint.Click, ribButQuickAccessPrint.Click
        PrintActiveChild()
    End Sub

    ''' <summary>
    ''' Prints for the active child in one of two ways. A document prints its own layout with
    ''' Print(False), while an open print preview is closed and the document it was showing prints
    ''' with Print(True). Error number 5 is shown to the user as an unavailable print server; any
    ''' other error goes to Debugger.errorOut.
    ''' </summary>
    Public Sub PrintActiveChild()
        On Error GoTo ErrorHandler

        If Me.ActiveMdiChild Is Nothing Then
            Return
        Else
            If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
                CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.PrintingLayout.Print(False)
            ElseIf TypeOf Me.ActiveMdiChild Is PrintPreviewDialog Then
                ' The label printed is the one the preview shows. Once the preview is closed, the
                ' active child may be another document.
                Dim shown As Printing.PrintDocument = CType(Me.ActiveMdiChild, PrintPreviewDialog).Document
                CType(Me.ActiveMdiChild, PrintPreviewDialog).Close()
                ' The owning document is found by comparing object references with Is, so file
                ' names play no part; every child whose PrintDocument1 is that same object prints.
                For Each doc As Form In Me.MdiChildren
                    If TypeOf doc Is frmMidaDexDocument Then
                        Dim layout As PrintOptions = CType(doc, frmMidaDexDocument).DesignSpace1.LabelComponent1.PrintingLayout
                        If layout.PrintDocument1 Is shown Then layout.Print(True)
                    End If
                Next
            End If

            Return
        End If
ErrorHandler:
        ' Only Err.Number 5 gets this message, and Err.Description is appended in brackets so the
        ' underlying error text is still shown.
        If Err.Number = 5 Then
            MsgBox("The print server is unavailable. Pick a different printer." & vbCr & _
                   "[" & Err.Description & "]", MsgBoxStyle.Critical, "ERROR - frmMidaDexMain:miFilePrint_Click")
        Else
            Debugger.errorOut("frmMidaDexMain:PrintActiveChild", False, True, 0, Nothing)
        End If
    End Sub

    Private Sub Ribbon1_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Ribbon1.MouseWheel

    End Sub

    ''' <summary>
    ''' Rebuilds the File menu each time it opens or the ribbon orb is clicked. All ten classic
    ''' recent items are hidden and all ten orb items disabled and blanked, then up to ten recent
    ''' paths are filled in order. The label layout, print and preview items are then set from the
    ''' active child and printer state, and showMenuState copies the result onto a menu copy if one
    ''' raised the event.
    ''' </summary>
    Private Sub miFile_Select(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles miFile.Select, miFile.Popup, Ribbon1.OrbClicked

        ' The classic items are only hidden here; their old Text stays until a path below
        ' overwrites it.
        miFileRecentFiles1.Visible = False
        miFileRecentFiles2.Visible = False
        miFileRecentFiles3.Visible = False
        miFileRecentFiles4.Visible = False
        miFileRecentFiles5.Visible = False
        miFileRecentFiles6.Visible = False
        miFileRecentFiles7.Visible = False
        miFileRecentFiles8.Visible = False
        miFileRecentFiles9.Visible = False
        miFileRecentFiles10.Visible = False

        ribOrbRecentItem1.Enabled = False
        ribOrbRecentItem2.Enabled = False
        ribOrbRecentItem3.Enabled = False
        ribOrbRecentItem4.Enabled = False
        ribOrbRecentItem5.Enabled = False
        ribOrbRecentItem6.Enabled = False
        ribOrbRecentItem7.Enabled = False
        ribOrbRecentItem8.Enabled = False
        ribOrbRecentItem9.Enabled = False
        ribOrbRecentItem10.Enabled = False

        ' Orb items are blanked as well as disabled, so unused slots show no text.
        ribOrbRecentItem1.Text = ""
        ribOrbRecentItem2.Text = ""
        ribOrbRecentItem3.Text = ""
        ribOrbRecentItem4.Text = ""
        ribOrbRecentItem5.Text = ""
        ribOrbRecentItem6.Text = ""
        ribOrbRecentItem7.Text = ""
        ribOrbRecentItem8.Text = ""
        ribOrbRecentItem9.Text = ""
        ribOrbRecentItem10.Text = ""

        ' A Nothing result leaves every slot hidden, disabled and blank.
        Dim recentFilesCollection As Collection = RecentFiles.getRecentFiles()

        If recentFilesCollection Is Nothing Then

        Else
            Dim orderedFileCollectionOneToTen As New Collection
            Dim index As Integer
            Dim fullPath As String
            ' Collection indexes start at 1, so entry 1 fills slot 1. For example, three recent
            ' paths fill slots 1 to 3 and leave 4 to 10 hidden and disabled.
            For index = 1 To recentFilesCollection.Count Step 1
                ' Option Strict Off lets the Object item be assigned to a String without a cast.
                fullPath = recentFilesCollection(index)

                If index = 1 Then
                    miFileRecentFiles1.Text = fullPath
                    ribOrbRecentItem1.Text = fullPath
                    ' Text and tooltip both hold the full path, and miFileRecentFilesX_Click opens
                    ' whatever path the clicked item's Text holds, so the text must stay the full
                    ' path.
                    ribOrbRecentItem1.ToolTip = fullPath
                    miFileRecentFiles1.Visible = True
                    ribOrbRecentItem1.Enabled = True

                ElseIf index = 2 Then
                    miFileRecentFiles2.Text = fullPath
                    ribOrbRecentItem2.Text = fullPath
                    ribOrbRecentItem2.ToolTip = fullPath
                    miFileRecentFiles2.Visible = True
                    ribOrbRecentItem2.Enabled = True

                ElseIf index = 3 Then
                    miFileRecentFiles3.Text = fullPath
                    ribOrbRecentItem3.Text = fullPath
                    ribOrbRecentItem3.ToolTip = fullPath
                    miFileRecentFiles3.Visible = True
                    ribOrbRecentItem3.Enabled = True

                ElseIf index = 4 Then
                    miFileRecentFiles4.Text = fullPath
                    ribOrbRecentItem4.Text = fullPath
                    ribOrbRecentItem4.ToolTip = fullPath
                    miFileRecentFiles4.Visible = True
                    ribOrbRecentItem4.Enabled = True

                ElseIf index = 5 Then
                    miFileRecentFiles5.Text = fullPath
                    ribOrbRecentItem5.Text = fullPath
                    ribOrbRecentItem5.ToolTip = fullPath
                    miFileRecentFiles5.Visible = True
                    ribOrbRecentItem5.Enabled = True

                ElseIf index = 6 Then
                    miFileRecentFiles6.Text = fullPath
                    ribOrbRecentItem6.Text = fullPath
                    ribOrbRecentItem6.ToolTip = fullPath
                    miFileRecentFiles6.Visible = True
                    ribOrbRecentItem6.Enabled = True

                ElseIf index = 7 Then
                    miFileRecentFiles7.Text = fullPath
                    ribOrbRecentItem7.Text = fullPath
                    ribOrbRecentItem7.ToolTip = fullPath
                    miFileRecentFiles7.Visible = True
                    ribOrbRecentItem7.Enabled = True

                ElseIf index = 8 Then
                    miFileRecentFiles8.Text = fullPath
                    ribOrbRecentItem8.Text = fullPath
                    ribOrbRecentItem8.ToolTip = fullPath
                    miFileRecentFiles8.Visible = True
                    ribOrbRecentItem8.Enabled = True

                ElseIf index = 9 Then
                    miFileRecentFiles9.Text = fullPath
                    ribOrbRecentItem9.Text = fullPath
                    ribOrbRecentItem9.ToolTip = fullPath
                    miFileRecentFiles9.Visible = True
                    ribOrbRecentItem9.Enabled = True

                ElseIf index = 10 Then
                    miFileRecentFiles10.Text = fullPath
                    ribOrbRecentItem10.Text = fullPath
                    ribOrbRecentItem10.ToolTip = fullPath
                    miFileRecentFiles10.Visible = True
                    ribOrbRecentItem10.Enabled = True
                ElseIf index = 11 Then
                    MsgBox("miFile_Click  does not support more than " & RecentFiles.maxSavedRecentDocuments & "key values")
                End If

            Next
        End If

        ' TypeOf on Nothing is False, so with no child the label layout item is disabled.
        If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
            ribOrbMenuItemLabelLayoutDropDown.Enabled = True
        Else
            ribOrbMenuItemLabelLayoutDropDown.Enabled = False
        End If

        ' And evaluates both operands, so installed printers are counted even when the spooler
        ' check fails; both must hold. Example: a running spooler with zero printers makes Count >
        ' 0 False, so every print item below is disabled.
        If (WMIFunctions.isSpoolerRuning() And PrinterSettings.InstalledPrinters.Count > 0) Then
            miFilePrint.Enabled = True
            miFilePrintPreview.Enabled = True
            miFilePrinterSelection.Enabled = True

            ribOrbMenuItemPrint.Enabled = True
            ribButQuickAccessPrint.Enabled = True
            ribButQuickAccessPrintPreview.Enabled = True
        Else

            miFilePrint.Enabled = False
            miFilePrintPreview.Enabled = False
            miFilePrinterSelection.Enabled = False

            ribOrbMenuItemPrint.Enabled = False
            ribButQuickAccessPrint.Enabled = False
            ribButQuickAccessPrintPreview.Enabled = False
        End If
        ' With the ribbon orb or the original miFile as sender, showMenuState returns at once.
        showMenuState(sender, miFile)
    End Sub

    ''' <summary>
    ''' Mono raises Popup, not Select, as a menu of the menu bar opens, and with a document
    ''' maximized its menu bar holds copies of the main menu's items, made once: the copy that opens
    ''' (shown) takes the text and state the handler has just set on the original item's entries.
    ''' </summary>
    Private Sub showMenuState(ByVal shown As Object, ByVal original As MenuItem)
        ' Returns for senders that are not MenuItem, such as the ribbon, and when the original
        ' menu itself is open, since nothing needs copying.
        If Not TypeOf shown Is MenuItem OrElse shown Is original Then Exit Sub
        ' The walk pairs items by position and recurses into submenus, so the copy must have at
        ' least as many items as the original at every level, in the same order.
        For i As Integer = 0 To original.MenuItems.Count - 1
            With CType(shown, MenuItem).MenuItems(i)
                .Text = original.MenuItems(i).Text
                .Visible = original.MenuItems(i).Visible
                .Enabled = original.MenuItems(i).Enabled
                .Checked = original.MenuItems(i).Checked
            End With
            showMenuState(CType(shown, MenuItem).MenuItems(i), original.MenuItems(i))
        Next
    End Sub

    ''' <summary>
    ''' Opens a recent file from the path held in the clicked item's Text, whichever menu or orb
    ''' item raised the click. A path that no longer exists gets an information message and no form
    ''' is made.
    ''' </summary>
    Private Sub miFileRecentFilesX_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles ribOrbRecentItem10.Click, ribOrbRecentItem9.Click, _
                ribOrbRecentItem8.Click, ribOrbRecentItem7.Click, _
                ribOrbRecentItem6.Click, ribOrbRecentItem5.Click, ribOrbRecentItem4.Click, ribOrbRecentItem3.Click, _
                ribOrbRecentItem2.Click, ribOrbRecentItem1.Click, _
                miFileRecentFiles10.Click, miFileRecentFiles9.Click, _
                miFileRecentFiles8.Click, miFileRecentFiles7.Click, _
                miFileRecentFiles6.Click, miFileRecentFiles5.Click, miFileRecentFiles4.Click, miFileRecentFiles3.Click, _
                miFileRecentFiles2.Click, miFileRecentFiles1.Click

        Dim strFullFilePath As String = ""

        If TypeOf sender Is MenuItem Then
            strFullFilePath = CType(sender, MenuItem).Text
        ElseIf TypeOf sender Is RibbonOrbRecentItem Then
            strFullFilePath = CType(sender, RibbonOrbRecentItem).Text
        Else
            ' Only MenuItem and RibbonOrbRecentItem senders are expected; any other type has its
            ' ToString shown and the method stops.
            MsgBox("miFileRecentFilesX_Click was called with an unknown sender type of: " & sender.ToString)
            Return
        End If

        If System.IO.File.Exists(strFullFilePath) = False Then
            MsgBox("The file previously located at '" & strFullFilePath & "' has been moved or deleted, and therefore cannot be openned.", MsgBoxStyle.Information)

        Else

            Dim docPanel As New frmMidaDexDocument()


            ' As in the other open paths, the parent is set before loading and showing so the form
            ' appears inside this window.
            docPanel.MdiParent = Me 'super important
            docPanel.openFromFile(strFullFilePath)
            docPanel.WindowState = FormWindowState.Maximized
            docPanel.Show()
            If Ribbon1.Visible Then
                ' Label controls are refreshed only when the ribbon is shown, as in
                ' OpenNewDocument.
                docPanel.updateLabelControls()
            End If


        End If
    End Sub

    ''' <summary>
    ''' Same path as the orb Exit button: only this window is asked to close.
    ''' </summary>
    Private Sub miFileExit_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles miFileExit.Click
        On Error GoTo ErrorHandler

        Me.Close()

        Return

ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:miFileExit_Click", False, True, 0, Nothing)
    End Sub


    ''' <summary>
    ''' Sets the enabled state of File and Edit menu items and toolbar buttons from one document.
    ''' With overrideAllOn False the active child decides: a frmMidaDexDocument jumps to the
    ''' enabling section, while any other child or none runs the disabling block and returns. With
    ''' overrideAllOn True the active child is skipped and aChild is read instead, so aChild must
    ''' not be Nothing in that mode.
    ''' </summary>
    Public Sub UpdateMainMenuItemsAndToolBarButtons(Optional ByVal overrideAllOn As Boolean = False, _
                                                    Optional ByVal aChild As frmMidaDexDocument = Nothing)
        If overrideAllOn = True Then
            'skip block
        Else
            ' With no active child both TypeOf tests below are False, so only the shared disabling
            ' runs and the save items keep their earlier state.
            If Me.ActiveMdiChild Is Nothing Then

            Else
                ' The close-preview button is hidden for every child and shown again below only
                ' for a print preview.
                Me.butClosePreview.Visible = False

                If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
                    ' GoTo jumps past the disabling block straight to the section that the
                    ' override mode also uses.
                    GoTo ContinueWithUserDefinedDoc
                End If
            End If

            If TypeOf Me.ActiveMdiChild Is PrintPreviewDialog Then
                'disable all save functions
                Me.miFileSave.Enabled = False
                Me.miFileSaveAs.Enabled = False
                Me.tbSave.Enabled = False

                Me.butClosePreview.Visible = True
            End If

            ' An external data editor also loses label export and both print buttons.
            If TypeOf Me.ActiveMdiChild Is frmExternalDataEditor Then
                'disable all save functions
                Me.miToolsExportLabel.Enabled = False
                Me.miFileSave.Enabled = False
                Me.miFileSaveAs.Enabled = False
                Me.tbSave.Enabled = False

                Me.tbPrint.Enabled = False
                Me.tbPrintPreview.Enabled = False


            End If
            ' Reached by every active child that is not a document, and when there is none.
            Me.miEditAddItem.Enabled = False
            Me.miEditAlign.Enabled = False
            Me.miEditSpacing.Enabled = False
            Me.miEditCopy.Enabled = False
            Me.miEditPaste.Enabled = False
            Me.miEditOrder.Enabled = False
            Me.miEditDelete.Enabled = False
            Me.miEditRotate.Enabled = False

            Me.tbPrintPreview.Enabled = False

            Me.tbUndo.Enabled = False
            Me.tbRedo.Enabled = False

            Me.tbCopy.Enabled = False
            Me.tbPaste.Enabled = False

            Me.tbZoomIn.Enabled = False
            Me.tbZoomOut.Enabled = False

            Me.tbAddText.Enabled = False
            Me.tbAddImage.Enabled = False
            Me.tbAddBarcode.Enabled = False
            Me.tbAddBarcode_Aztec.Enabled = False
            Me.tbAddBarcode_QRCode.Enabled = False
            Me.tbAddBarcode_PDF417.Enabled = False
            Me.tbAddBarcode_Maxicode.Enabled = False
            Me.tbAddBarcode_DataMatrix.Enabled = False
            Me.tbADDBarCode_Databar.Enabled = False
            Me.tbAddMicr.Enabled = False
            Me.tbAddLine.Enabled = False
            Me.tbAddShapeEllipse.Enabled = False
            Me.tbAddShapeRectangle.Enabled = False
            Me.tbDelete.Enabled = False
            ' The database refresh button is hidden rather than disabled.
            Me.tbDBRefresh.Visible = False

            Me.tbAlignBottoms.Enabled = False
            Me.tbAlignCenters.Enabled = False
            Me.tbAlignLefts.Enabled = False
            Me.tbAlignMiddles.Enabled = False
            Me.tbAlignRights.Enabled = False
            Me.tbAlignTops.Enabled = False

            Me.tbSpacingHorizontal.Enabled = False
            Me.tbSpacingVertical.Enabled = False

            Me.tbRotationRotateClockwise.Enabled = False
            Me.tbRotationRotateCounterCLockwise.Enabled = False

            ' This Return keeps non-document children out of the section below, which casts
            ' ActiveMdiChild to frmMidaDexDocument.
            Return

        End If

ContinueWithUserDefinedDoc:
        Me.miFileSave.Enabled = True
        Me.miFileSaveAs.Enabled = True
        Me.tbSave.Enabled = True
        Me.miToolsExportLabel.Enabled = True


        ' Same printer test as the File menu: the spooler must be running and at least one printer
        ' must be installed.
        If (WMIFunctions.isSpoolerRuning() And PrinterSettings.InstalledPrinters.Count > 0) Then
            Me.tbPrint.Enabled = True
            Me.tbPrintPreview.Enabled = True
        Else
            Me.tbPrint.Enabled = False
            Me.tbPrintPreview.Enabled = False
        End If

        ' All canvas, undo, redo and zoom state below is read from this one design space.
        Dim localDesignSpace As DesignSpace
        If overrideAllOn = True Then
            localDesignSpace = aChild.DesignSpace1
        Else
            localDesignSpace = CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1
        End If

        Me.miEditAddItem.Enabled = True


        With localDesignSpace

            ' Two or more selected components enable align and rotate. Order also needs more than
            ' one component on the canvas, and spacing follows canExecuteAnEvenSpacingOperation.
            If .LabelComponent1.DDCanvas1.selectedDDComponents().Count > 1 Then
                Me.miEditAlign.Enabled = True

                If .LabelComponent1.DDCanvas1.containedDDComponents().Count > 1 Then
                    Me.miEditOrder.Enabled = True
                Else
                    Me.miEditOrder.Enabled = False
                End If

                Me.tbAlignBottoms.Enabled = True
                Me.tbAlignCenters.Enabled = True
                Me.tbAlignLefts.Enabled = True
                Me.tbAlignMiddles.Enabled = True
                Me.tbAlignRights.Enabled = True
                Me.tbAlignTops.Enabled = True

                If .LabelComponent1.DDCanvas1.canExecuteAnEvenSpacingOperation() = True Then
                    Me.miEditSpacing.Enabled = True
                    Me.tbSpacingHorizontal.Enabled = True
                    Me.tbSpacingVertical.Enabled = True
                Else
                    Me.miEditSpacing.Enabled = False
                    Me.tbSpacingHorizontal.Enabled = False
                    Me.tbSpacingVertical.Enabled = False
                End If

                Me.tbRotationRotateClockwise.Enabled = True
                Me.tbRotationRotateCounterCLockwise.Enabled = True
            Else
                Me.miEditAlign.Enabled = False
                Me.miEditSpacing.Enabled = False
                Me.miEditOrder.Enabled = False

                Me.tbAlignBottoms.Enabled = False
                Me.tbAlignCenters.Enabled = False
                Me.tbAlignLefts.Enabled = False
                Me.tbAlignMiddles.Enabled = False
                Me.tbAlignRights.Enabled = False
                Me.tbAlignTops.Enabled = False

                Me.tbSpacingHorizontal.Enabled = False
                Me.tbSpacingVertical.Enabled = False

            End If

            ' This second pass refines copy, delete, rotate and spacing. One selected item whose
            ' DdSubComponent1 is not the canvas turns copy, delete and rotate on and spacing off.
            ' Three selected items leave spacing to canExecuteAnEvenSpacingOperation and turn
            ' copy, delete and rotate on, and nothing selected turns all of them off.
            If .LabelComponent1.DDCanvas1.selectedDDComponents().Count > 0 Then

                If .LabelComponent1.DDCanvas1.selectedDDComponents().Count = 1 Then
                    Me.miEditSpacing.Enabled = False
                    Me.tbSpacingHorizontal.Enabled = False
                    Me.tbSpacingVertical.Enabled = False

                    ' Index 1 is the first item, so selectedDDComponents is 1-based. If the lone
                    ' selection's DdSubComponent1 is the canvas itself, compared by reference,
                    ' copy, delete and rotate stay off.
                    If .LabelComponent1.DDCanvas1 Is CType(.LabelComponent1.DDCanvas1.selectedDDComponents()(1), DDComponent).DdSubComponent1 Then
                        Me.miEditCopy.Enabled = False
                        Me.tbCopy.Enabled = False
                        Me.miEditDelete.Enabled = False
                        Me.tbDelete.Enabled = False
                        Me.miEditRotate.Enabled = False

                        Me.tbRotationRotateClockwise.Enabled = False
                        Me.tbRotationRotateCounterCLockwise.Enabled = False
                    Else
                        Me.miEditCopy.Enabled = True
                        Me.tbCopy.Enabled = True
                        Me.miEditDelete.Enabled = True
                        Me.tbDelete.Enabled = True
                        Me.miEditRotate.Enabled = True

                        Me.tbRotationRotateClockwise.Enabled = True
                        Me.tbRotationRotateCounterCLockwise.Enabled = True
                    End If
                Else
                    If .LabelComponent1.DDCanvas1.canExecuteAnEvenSpacingOperation() = True Then
                        Me.miEditSpacing.Enabled = True
                        Me.tbSpacingHorizontal.Enabled = True
                        Me.tbSpacingVertical.Enabled = True
                    Else
                        Me.miEditSpacing.Enabled = False
                        Me.tbSpacingHorizontal.Enabled = False
                        Me.tbSpacingVertical.Enabled = False
                    End If
                    Me.miEditCopy.Enabled = True
                    Me.tbCopy.Enabled = True
                    Me.miEditDelete.Enabled = True
                    Me.tbDelete.Enabled = True
                    Me.miEditRotate.Enabled = True

                    Me.tbRotationRotateClockwise.Enabled = True
                    Me.tbRotationRotateCounterCLockwise.Enabled = True
                End If
            Else
                Me.miEditCopy.Enabled = False
                Me.tbCopy.Enabled = False
                Me.miEditDelete.Enabled = False
                Me.tbDelete.Enabled = False
                Me.miEditRotate.Enabled = False

                Me.tbRotationRotateClockwise.Enabled = False
                Me.tbRotationRotateCounterCLockwise.Enabled = False
            End If

            ' Select all needs at least one component on the canvas.
            If .LabelComponent1.DDCanvas1.containedDDComponents().Count > 0 Then
                Me.miEditSelectAll.Enabled = True
            Else
                Me.miEditSelectAll.Enabled = False
            End If

            ' Paste follows the canvas's isClipboardFull flag, for both the menu item and the
            ' toolbar button.
            If .LabelComponent1.DDCanvas1.isClipboardFull = True Then
                Me.miEditPaste.Enabled = True
                Me.tbPaste.Enabled = True
            Else
                Me.miEditPaste.Enabled = False
                Me.tbPaste.Enabled = False
            End If

            ' Zoom and every add-item button are on whenever a document is active, whatever is
            ' selected.
            Me.tbZoomIn.Enabled = True
            Me.tbZoomOut.Enabled = True

            Me.tbAddText.Enabled = True
            Me.tbAddImage.Enabled = True
            Me.tbAddBarcode.Enabled = True
            Me.tbAddBarcode_Aztec.Enabled = True
            Me.tbAddBarcode_QRCode.Enabled = True
            Me.tbAddBarcode_PDF417.Enabled = True
            Me.tbAddBarcode_Maxicode.Enabled = True
            Me.tbAddBarcode_DataMatrix.Enabled = True
            Me.tbADDBarCode_Databar.Enabled = True
            Me.tbAddMicr.Enabled = True
            Me.tbAddLine.Enabled = True
            Me.tbAddShapeEllipse.Enabled = True
            Me.tbAddShapeRectangle.Enabled = True
        End With
        ' Undo and redo follow their list counts: a count of 0 disables, and any other count, say
        ' 3, enables.
        If localDesignSpace.undoListCount = 0 Then
            undoEnabled = False
        Else
            undoEnabled = True
        End If

        If localDesignSpace.redoListCount = 0 Then
            redoEnabled = False
        Else
            redoEnabled = True
        End If

        ' Both zoom limits are exact equality tests, so a button turns off only when Zoom lands
        ' exactly on MaxZoomRatio or on MinZoomRatio.
        updateZoomEnabled(localDesignSpace.Zoom)


        ' The refresh icon is updated for the same document the state above was read from.
        If overrideAllOn = True Then
            updateDB_RefreshIcon(aChild)
        Else
            updateDB_RefreshIcon(CType(Me.ActiveMdiChild, frmMidaDexDocument))
        End If

    End Sub

    ''' <summary>
    ''' Recomputes edit state whenever the Edit menu opens, then copies it onto a menu copy if one
    ''' raised the event.
    ''' </summary>
    Private Sub miEdit_Select(ByVal sender As Object, ByVal e As System.EventArgs) Handles miEdit.Select, miEdit.Popup
        On Error GoTo ErrorHandler
        UpdateMainMenuItemsAndToolBarButtons()
        showMenuState(sender, miEdit)
        Return

ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:miEditAddItemMICR_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Each insert handler below has the same shape. It forwards to one add method on the active
    ''' document's DDCanvas1, and it does nothing when no child is active or the active child is of
    ''' another type.
    ''' </summary>
    Private Sub miEditAddItemMICR_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles ribButInsertMICR.Click, miEditAddItemMICR.Click
        On Error GoTo ErrorHandler
        If Me.ActiveMdiChild Is Nothing Then
            Return
        Else
            If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then

                CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.DDCanvas1.addMICR()

                Return

            Else


                Return
            End If

        End If
ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:miEditAddItemMICR_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miEditAddItemText_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles miEditAddItemText.Click, ribButInsertText.Click
        On Error GoTo ErrorHandler
        If Me.ActiveMdiChild Is Nothing Then
            Return
        Else
            If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
                ' Text items are added through addText on the active canvas.
                CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.DDCanvas1.addText()
                Return
            Else
                Return
            End If
        End If
ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:miEditAddItemText_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miEditAddItemImage_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles ribButInsertImage.Click, miEditAddItemImage.Click
        On Error GoTo ErrorHandler
        If Me.ActiveMdiChild Is Nothing Then
            Return
        Else
            If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
                ' Images are added through addImage on the active canvas.
                CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.DDCanvas1.addImage()
                Return
            Else
                Return
            End If
        End If
ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:miEditAddItemImage_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miEditAddItemBarcode_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles miEditAddItemBarcode.Click, ribButInsertBarcode.Click, miEditAddItemBarcodeLinear.Click
        On Error GoTo ErrorHandler
        ' While miEditAddItemBarcode is visible its own clicks do nothing; the Linear item and the
        ' ribbon button still insert a linear barcode. And evaluates both operands here.
        If sender Is miEditAddItemBarcode And miEditAddItemBarcode.Visible = True Then
            Return
        End If

        If Me.ActiveMdiChild Is Nothing Then
            Return
        Else
            If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
                CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.DDCanvas1.addBarcode_Linear()


                Return

            Else
                Return
            End If
        End If
ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:miEditAddItemBarcode_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miEditAddItemBarcodeAztec_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles miEditAddItemBarcodeAztec.Click, ribButInsertAztecBarcode.Click
        On Error GoTo ErrorHandler

        If Me.ActiveMdiChild Is Nothing Then
            Return
        Else
            If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
                ' The Aztec menu item and ribbon button share this handler and insert through
                ' addBarcode_Aztec.
                CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.DDCanvas1.addBarcode_Aztec()


                Return

            Else
                Return
            End If
        End If
ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:miEditAddItemBarcodeAztec_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miEditAddItemBarcodeQRCode_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles miEditAddItemBarcodeQRCode.Click, ribButInsertQRCodeBarcode.Click
        On Error GoTo ErrorHandler

        If Me.ActiveMdiChild Is Nothing Then
            Return
        Else
            If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
                ' The QR Code menu item and ribbon button share this handler and insert through
                ' addBarcode_QRCode.
                CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.DDCanvas1.addBarcode_QRCode()


                Return

            Else
                Return
            End If
        End If


ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:miEditAddItemBarcodeQRCode_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miEditAddItemBarcodePDF417_Click(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles miEditAddItemBarcodePDF417.Click, ribButInsertPDF417Barcode.Click
        On Error GoTo ErrorHandler

        If Me.ActiveMdiChild Is Nothing Then
            Return
        Else
            If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
                ' The PDF417 menu item and ribbon button share this handler and insert through
                ' addBarcode_PDF417.
                CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.DDCanvas1.addBarcode_PDF417()


                Return

            Else
                Return
            End If
        End If


ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:miEditAddItemBarcodePDF417_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miEditAddItemBarcodeMaxicode_Click(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles miEditAddItemBarcodeMaxicode.Click, ribButInsertMaxicodeBarcode.Click
        On Error GoTo ErrorHandler

        If Me.ActiveMdiChild Is Nothing Then
            Return
        Else
            If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
                ' The Maxicode menu item and ribbon button share this handler and insert through
                ' addBarcode_Maxicode.
                CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.DDCanvas1.addBarcode_Maxicode()


                Return

            Else
                Return
            End If
        End If


ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:miEditAddItemBarcodeMaxicode_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miEditAddItemBarcodeDataMatrix_Click(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles miEditAddItemBarcodeDataMatrix.Click, ribButInsertDatamatrixBarcode.Click
        On Error GoTo ErrorHandler

        If Me.ActiveMdiChild Is Nothing Then
            Return
        Else
            If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
                ' The Data Matrix menu item and ribbon button share this handler and insert
                ' through addBarcode_DataMatrix.
                CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.DDCanvas1.addBarcode_DataMatrix()


                Return

            Else
                Return
            End If
        End If
ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:miEditAddItemBarcode_DataMatrix_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miEditAddItemBarcodeRSS_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles miEditAddItemBarcodeRSS.Click, ribButInsertRSSBarcode.Click
        On Error GoTo ErrorHandler

        ' As with the other inserts, nothing is added unless a frmMidaDexDocument is the active
        ' child.
        If Me.ActiveMdiChild Is Nothing Then
            Return
        Else
            If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
                ' The RSS menu item and ribbon button both insert through addBarcode_Databar.
                CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.DDCanvas1.addBarcode_Databar()


                Return

            Else
                Return
            End If
        End If
ErrorHandler:
        Debugger.errorOut("frmMidaDexMain:miEditAddItemBarcodeRSS_Click", False, True, 0, Nothing)
    End Sub


End Class
