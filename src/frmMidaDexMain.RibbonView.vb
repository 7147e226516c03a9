' Switches the main MDI window between a ribbon look and a classic look, and manages the pieces
' that exist only in ribbon mode. setRibbonTheme hides the classic menu, toolbars and status bar,
' recolours the ribbon and extends the glass frame through setGlass, which reads useRibbonsTheme
' to choose its margins. The ribbon's Window tab lists the open MDI children, rebuilt each time
' the list is shown. The quick-access toggles save each choice through
' MidaDexApp.showQuickAccessItem, and initializeQuickAccessToolBar reads those choices back.
' addLabelNumberControls copies the active document's label-number control and adds minimize,
' restore and close buttons onto the ribbon, storing them in shared fields that
' hideLabelNumberControls and showLabelNumberControls later remove and re-add.
Option Explicit On
Imports System.Windows.Forms.RibbonHelpers.WinApi
Imports System.Windows.Forms.RibbonHelpers
Imports System.Runtime.InteropServices


Partial Public Class frmMidaDexMain
    Inherits RibbonForm


    ''' <summary>
    ''' Sets useRibbonsTheme first because setGlass, called at the end, reads it to pick glass
    ''' margins instead of zero margins. Layout stays suspended from the start until ResumeLayout at
    ''' the end, so the many size and visibility changes in between are laid out once.
    ''' </summary>
    Public Sub setRibbonTheme()

        useRibbonsTheme = True

        SuspendLayout()
        ' With AllPaintingInWmPaint the form skips separate background erasing and does all
        ' drawing in WM_PAINT, which cuts flicker when the glass area is repainted.
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)

        If Not Helper Is Nothing Then Helper.Ribbon = Ribbon1

        ' Clearing the form's main menu lets the ribbon take over the menu's role while ribbon
        ' mode is on.
        Me.Menu = Nothing
        dropMaximizedDocumentMenus()


        ' ribbonFontsOK makes fixFonts run at most once, so switching between themes several times
        ' does not apply it again.
        If Not ribbonFontsOK Then fixFonts(Ribbon1) : ribbonFontsOK = True

        tbLeftToolBar.Visible = False
        tbTopToolBar.Visible = False
        ' Each line casts the renderer to RibbonProfessionalRenderer. A renderer of any other type
        ' makes the cast throw InvalidCastException. A black colour table is installed first, and
        ' then four of its entries are overridden with black or with the red Color.FromArgb(204,
        ' 0, 4).
        CType(Ribbon1.Renderer, RibbonProfessionalRenderer).ColorTable = New RibbonProfesionalRendererColorTableBlack
        CType(Ribbon1.Renderer, RibbonProfessionalRenderer).ColorTable.TabBorder = Color.FromArgb(204, 0, 4)
        CType(Ribbon1.Renderer, RibbonProfessionalRenderer).ColorTable.PanelTextBackground = Color.Black
        CType(Ribbon1.Renderer, RibbonProfessionalRenderer).ColorTable.PanelTextBackgroundSelected = Color.FromArgb(204, 0, 4)
        CType(Ribbon1.Renderer, RibbonProfessionalRenderer).ColorTable.RibbonBackground = Color.FromArgb(204, 0, 4)

        Ribbon1.Visible = True

        ' An 8-pixel frame is used on the left, right and bottom. The top margin is the ribbon's
        ' caption bar height, so the caption area becomes part of the client frame.
        Dim margin As Integer = 8
        Helper.SetMargins(New System.Windows.Forms.Padding(margin, Ribbon.CaptionBarHeight, margin, margin))
        Helper.MarginsChecked = True

        ' The maximized window starts 8 pixels above the screen and is 16 pixels taller than the
        ' virtual screen, pushing the bottom frame past the edge as well. On a 1920×1080 virtual
        ' screen this gives Rectangle(0, -8, 1919, 1096).
        MaximizedBounds = New Rectangle(0, -margin, SystemInformation.VirtualScreen.Width - 1, SystemInformation.VirtualScreen.Height + margin * 2)

        ' Toggling the window state and then restoring it forces the window to apply the new
        ' margins and MaximizedBounds at once. The form still ends in the state it started in.
        If WindowState = FormWindowState.Maximized Then
            WindowState = FormWindowState.Normal
            WindowState = FormWindowState.Maximized
        Else
            WindowState = FormWindowState.Maximized
            WindowState = FormWindowState.Normal
        End If

        ' The status bar is taken out of the form in ribbon mode. setGlass runs before
        ' ResumeLayout so the frame is extended before the final layout pass.
        Controls.Remove(StatusBar1)
        setGlass()
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Handles both the classic menu item and the ribbon button, toggling to the other theme.
    ''' Whichever mode is in effect afterwards is stored in MidaDexApp.registryUseRibbonsTheme, so
    ''' the choice persists.
    ''' </summary>
    Private Sub miViewThemeChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miViewThemeChange.Click, ribButClassicView.Click


        If useRibbonsTheme Then
            setClassicView()
        Else
            setRibbonTheme()
        End If

        MidaDexApp.registryUseRibbonsTheme = useRibbonsTheme

    End Sub

    ''' <summary>
    ''' DwmExtendFrameIntoClientArea is called only when WinApi.IsVista is true. In ribbon mode the
    ''' top margin is the bottom padding plus the caption bar height. In classic mode all-zero
    ''' margins undo any earlier extension. Refresh then repaints the form with the new frame.
    ''' </summary>
    Public Sub setGlass()
        If Not WinApi.IsVista Then Exit Sub
        Dim margins As WinApi.MARGINS
        If useRibbonsTheme Then
            margins = New WinApi.MARGINS(Padding.Left, Padding.Right, Padding.Bottom + Ribbon.CaptionBarHeight, Padding.Bottom)
        Else
            margins = New WinApi.MARGINS(0, 0, 0, 0)
        End If
        WinApi.DwmExtendFrameIntoClientArea(Handle, margins)
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Reapplies the glass margins each time the main form becomes active.
    ''' </summary>
    Private Sub frmMidaDexMain_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs)
        setGlass()
    End Sub

    ''' <summary>
    ''' Rebuilds the Window tab's document drop-down from scratch, with one button per MDI child.
    ''' The active child is marked with the same image the quick-access list uses for a checked
    ''' entry. activeDocumentState becomes True only when the active child is maximized. If no
    ''' maximized child is active and the mirrored label control is on the ribbon, those controls
    ''' are removed and the label and numeric references are cleared. hideLabelNumberControls and
    ''' showLabelNumberControls then exit early until addLabelNumberControls runs again.
    ''' </summary>
    Private Sub populateRibbonDocumentList()
        ribWindowcmboDocuments.DropDownItems.Clear()
        Dim activeDocumentState As Boolean = False
        Dim activeDocumentName As String = ""

        For Each cForm As Form In Me.MdiChildren
            ' Three spaces are appended to the caption. documentListItemSelected trims them off
            ' before comparing captions.
            Dim nRibbonMDIDocumentButton As RibbonButton = New RibbonButton(cForm.Text & "   ")

            ' Each rebuild creates new buttons with their own MouseUp handler. Clear has already
            ' dropped the previous buttons.
            AddHandler nRibbonMDIDocumentButton.MouseUp, AddressOf documentListItemSelected
            If cForm Is Me.ActiveMdiChild Then
                nRibbonMDIDocumentButton.SmallImage = ribButDropDownQuickAccess_Open.Image
                activeDocumentName = cForm.Text
                If cForm.WindowState = FormWindowState.Maximized Then activeDocumentState = True
            End If
            ribWindowcmboDocuments.DropDownItems.Add(nRibbonMDIDocumentButton)
        Next
        ribWindowcmboDocuments.TextBoxText = activeDocumentName

        If Not activeDocumentState AndAlso (Not activeDocumentLabelNumber_Label Is Nothing And Ribbon1.Controls.Contains(activeDocumentLabelNumber_Label)) Then
            hideLabelNumberControls()
            activeDocumentLabelNumber_Label = Nothing
            activeDocumentLabelNumber_NumericUpDown = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The list is rebuilt on every drop-down opening, so children opened or closed since the last
    ''' build appear correctly.
    ''' </summary>
    Private Sub ribWindowcmboDocuments_DropDownShowing(ByVal sender As Object, ByVal e As System.EventArgs) Handles ribWindowcmboDocuments.DropDownShowing
        populateRibbonDocumentList()
    End Sub

    ''' <summary>
    ''' Rebuilding when the Window tab becomes active keeps the combo text in line with the current
    ''' active child.
    ''' </summary>
    Private Sub ribTabWindow_ActiveChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ribTabWindow.ActiveChanged
        populateRibbonDocumentList()
    End Sub

    ''' <summary>
    ''' Finds the target document by caption text, so the result depends on captions being distinct.
    ''' If several children share the clicked caption, each is activated in turn and the last one
    ''' ends up active. Clicking the caption of the already active child does nothing.
    ''' </summary>
    Private Sub documentListItemSelected(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf sender Is RibbonButton Then
            Dim documentName As String = CType(sender, RibbonButton).Text.Trim

            If ActiveMdiChild.Text = documentName Then Exit Sub


            For Each cForm As Form In Me.MdiChildren
                If cForm.Text = documentName Then cForm.Activate()
            Next
            ribWindowcmboDocuments.TextBoxText = documentName

        Else
            MsgBox("frmRibbonComboMDISelection_Changed called by some unknowns sender: " & sender.ToString)
        End If
    End Sub

    ''' <summary>
    ''' While the ribbon is shown, the whole form rectangle is filled using WinApi.FillForGlass, so
    ''' the extended frame area renders as glass.
    ''' </summary>
    Private Sub frmMidaDexMain_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

        If (Ribbon1.Visible) Then
            WinApi.FillForGlass(e.Graphics, New Rectangle(0, 0, Width, Height))
        End If

    End Sub


    ''' <summary>
    ''' Turns the maximize box on once the form has been shown for the first time.
    ''' </summary>
    Private Sub frmMidaDexMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs)
        MaximizeBox = True

    End Sub

    ''' <summary>
    ''' firstResizeSinceMaximizing is set back to True at the end of every call. So any SizeChanged
    ''' that finds the form maximized while the flag is True reapplies the glass margins.
    ''' </summary>
    Private Sub frmMidaDexMain_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If WindowState = FormWindowState.Maximized Then
            If firstResizeSinceMaximizing Then
                setGlass()
                firstResizeSinceMaximizing = False
            End If
        End If
        firstResizeSinceMaximizing = True

        If (Ribbon1.Visible) Then
            ' Widens the document combo with the form, leaving 260 pixels. Example: with Width
            ' 1200 and the panel's left edge at 300, 1200 > 540, so the text box becomes 940 wide.
            ' At or below the threshold it stays at 200.
            If Me.Width > ribPannelWindowOpenDocs.Bounds.Left + 240 Then
                ribWindowcmboDocuments.TextBoxWidth = Me.Width - 260
            Else
                ribWindowcmboDocuments.TextBoxWidth = 200
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each quick-access drop-down entry toggles its toolbar button. The entry shows the Open
    ''' entry's Image as a checked mark when the button is visible, and the New entry's Image when
    ''' it is hidden. The toolbar button's SmallImage is restored from its Image, which
    ''' initializeQuickAccessToolBar filled, or cleared. The new visibility is saved under a fixed
    ''' key.
    ''' </summary>
    Private Sub ribButDropDownQuickAccess_New_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButDropDownQuickAccess_New.Click
        ribButQuickAccessNew.Visible = Not ribButQuickAccessNew.Visible
        If ribButQuickAccessNew.Visible Then
            ribButDropDownQuickAccess_New.SmallImage = ribButDropDownQuickAccess_Open.Image
            ribButQuickAccessNew.SmallImage = ribButQuickAccessNew.Image
        Else
            ' The New entry's own Image serves as the unchecked marker for every entry, including
            ' New itself.
            ribButDropDownQuickAccess_New.SmallImage = ribButDropDownQuickAccess_New.Image
            ribButQuickAccessNew.SmallImage = Nothing
        End If
        MidaDexApp.showQuickAccessItem("New") = ribButQuickAccessNew.Visible
    End Sub

    Private Sub ribButDropDownQuickAccess_Open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButDropDownQuickAccess_Open.Click
        ribButQuickAccessOpen.Visible = Not ribButQuickAccessOpen.Visible
        If ribButQuickAccessOpen.Visible Then
            ' The Open entry's own Image is the checked marker for all eight entries.
            ribButDropDownQuickAccess_Open.SmallImage = ribButDropDownQuickAccess_Open.Image
            ribButQuickAccessOpen.SmallImage = ribButQuickAccessOpen.Image
        Else
            ribButDropDownQuickAccess_Open.SmallImage = ribButDropDownQuickAccess_New.Image
            ribButQuickAccessOpen.SmallImage = Nothing
        End If
        MidaDexApp.showQuickAccessItem("Open") = ribButQuickAccessOpen.Visible
    End Sub

    Private Sub ribButDropDownQuickAccess_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButDropDownQuickAccess_Save.Click
        ribButQuickAccessSave.Visible = Not ribButQuickAccessSave.Visible
        If ribButQuickAccessSave.Visible Then
            ribButDropDownQuickAccess_Save.SmallImage = ribButDropDownQuickAccess_Open.Image
            ribButQuickAccessSave.SmallImage = ribButQuickAccessSave.Image
        Else
            ribButDropDownQuickAccess_Save.SmallImage = ribButDropDownQuickAccess_New.Image
            ribButQuickAccessSave.SmallImage = Nothing
        End If
        ' The key string must match the matching element of quickButtons in
        ' initializeQuickAccessToolBar, or the saved choice is not read back at startup.
        MidaDexApp.showQuickAccessItem("Save") = ribButQuickAccessSave.Visible
    End Sub

    Private Sub ribButDropDownQuickAccess_SaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButDropDownQuickAccess_SaveAs.Click
        ribButQuickAccessSaveAs.Visible = Not ribButQuickAccessSaveAs.Visible
        If ribButQuickAccessSaveAs.Visible Then
            ribButDropDownQuickAccess_SaveAs.SmallImage = ribButDropDownQuickAccess_Open.Image
            ribButQuickAccessSaveAs.SmallImage = ribButQuickAccessSaveAs.Image
        Else
            ribButDropDownQuickAccess_SaveAs.SmallImage = ribButDropDownQuickAccess_New.Image
            ribButQuickAccessSaveAs.SmallImage = Nothing
        End If
        MidaDexApp.showQuickAccessItem("SaveAs") = ribButQuickAccessSaveAs.Visible
    End Sub

    Private Sub ribButDropDownQuickAccess_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButDropDownQuickAccess_Print.Click
        ribButQuickAccessPrint.Visible = Not ribButQuickAccessPrint.Visible
        If ribButQuickAccessPrint.Visible Then
            ribButDropDownQuickAccess_Print.SmallImage = ribButDropDownQuickAccess_Open.Image
            ribButQuickAccessPrint.SmallImage = ribButQuickAccessPrint.Image
        Else
            ribButDropDownQuickAccess_Print.SmallImage = ribButDropDownQuickAccess_New.Image
            ribButQuickAccessPrint.SmallImage = Nothing
        End If
        MidaDexApp.showQuickAccessItem("Print") = ribButQuickAccessPrint.Visible
    End Sub

    Private Sub ribButDropDownQuickAccess_PrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButDropDownQuickAccess_PrintPreview.Click
        ribButQuickAccessPrintPreview.Visible = Not ribButQuickAccessPrintPreview.Visible
        If ribButQuickAccessPrintPreview.Visible Then
            ribButDropDownQuickAccess_PrintPreview.SmallImage = ribButDropDownQuickAccess_Open.Image
            ribButQuickAccessPrintPreview.SmallImage = ribButQuickAccessPrintPreview.Image
        Else
            ribButDropDownQuickAccess_PrintPreview.SmallImage = ribButDropDownQuickAccess_New.Image
            ribButQuickAccessPrintPreview.SmallImage = Nothing
        End If
        MidaDexApp.showQuickAccessItem("PrintPreview") = ribButQuickAccessPrintPreview.Visible
    End Sub

    Private Sub ribButDropDownQuickAccess_Undo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButDropDownQuickAccess_Undo.Click
        ribButQuickAccessUndo.Visible = Not ribButQuickAccessUndo.Visible
        If ribButQuickAccessUndo.Visible Then
            ribButDropDownQuickAccess_Undo.SmallImage = ribButDropDownQuickAccess_Open.Image
            ribButQuickAccessUndo.SmallImage = ribButQuickAccessUndo.Image
        Else
            ribButDropDownQuickAccess_Undo.SmallImage = ribButDropDownQuickAccess_New.Image
            ribButQuickAccessUndo.SmallImage = Nothing
        End If
        MidaDexApp.showQuickAccessItem("Undo") = ribButQuickAccessUndo.Visible
    End Sub

    Private Sub ribButDropDownQuickAccess_Redo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButDropDownQuickAccess_Redo.Click
        ribButQuickAccessRedo.Visible = Not ribButQuickAccessRedo.Visible
        If ribButQuickAccessRedo.Visible Then
            ribButDropDownQuickAccess_Redo.SmallImage = ribButDropDownQuickAccess_Open.Image
            ribButQuickAccessRedo.SmallImage = ribButQuickAccessRedo.Image
        Else
            ribButDropDownQuickAccess_Redo.SmallImage = ribButDropDownQuickAccess_New.Image
            ribButQuickAccessRedo.SmallImage = Nothing
        End If
        MidaDexApp.showQuickAccessItem("Redo") = ribButQuickAccessRedo.Visible
    End Sub


    ''' <summary>
    ''' The three arrays are parallel: index i in each refers to the same command, so their order
    ''' must stay identical. The loop copies each toolbar button's SmallImage into Image. It must
    ''' run while SmallImage still holds the icon, because the toggle handlers restore the icon from
    ''' Image after clearing SmallImage. Each saved choice then sets the button's visibility and its
    ''' drop-down entry's marker.
    ''' </summary>
    Private Sub initializeQuickAccessToolBar()
        Dim quickButtons As String() = {"New", "Open", "Save", "SaveAs", "Print", "PrintPreview", "Undo", "Redo"}
        Dim ribQuickButtons As RibbonButton() = {ribButQuickAccessNew, ribButQuickAccessOpen, ribButQuickAccessSave, ribButQuickAccessSaveAs, ribButQuickAccessPrint, ribButQuickAccessPrintPreview, ribButQuickAccessUndo, ribButQuickAccessRedo}
        Dim ribDropDownQuickButtons As RibbonButton() = {ribButDropDownQuickAccess_New, ribButDropDownQuickAccess_Open, ribButDropDownQuickAccess_Save, ribButDropDownQuickAccess_SaveAs, ribButDropDownQuickAccess_Print, ribButDropDownQuickAccess_PrintPreview, ribButDropDownQuickAccess_Undo, ribButDropDownQuickAccess_Redo}


        Dim cCount As Integer
        For cCount = 0 To ribQuickButtons.Length - 1

            ribQuickButtons(cCount).Image = ribQuickButtons(cCount).SmallImage
            If MidaDexApp.showQuickAccessItem(quickButtons(cCount)) Then
                ribQuickButtons(cCount).Visible = True
                ribDropDownQuickButtons(cCount).SmallImage = ribButDropDownQuickAccess_Open.Image
            Else
                ribQuickButtons(cCount).Visible = False
                ribQuickButtons(cCount).SmallImage = Nothing
                ribDropDownQuickButtons(cCount).SmallImage = ribButDropDownQuickAccess_New.Image
            End If
        Next
    End Sub


    ''' <summary>
    ''' Does nothing when no child is active. Otherwise it minimizes the active child and removes
    ''' the mirrored ribbon controls, which stay hidden until they are shown or rebuilt.
    ''' </summary>
    Public Sub setActiveWindowToMinimize(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If ActiveMdiChild Is Nothing Then Exit Sub

        ActiveMdiChild.WindowState = FormWindowState.Minimized
        hideLabelNumberControls()
    End Sub

    ''' <summary>
    ''' Like setActiveWindowToMinimize, but restores the active child to normal size.
    ''' </summary>
    Public Sub setActiveWindowToNormal(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If ActiveMdiChild Is Nothing Then Exit Sub

        ActiveMdiChild.WindowState = FormWindowState.Normal
        hideLabelNumberControls()
    End Sub

    ''' <summary>
    ''' Copies the document's label-number label and up-down control onto the ribbon, along with
    ''' minimize, restore and close buttons. All of them are aligned from the ribbon's right edge,
    ''' with y = 23 + the label's Top. The previous five controls are removed and disposed before
    ''' new ones are made. For a ribbon 1000 wide, close sits at x 978, restore at 958 and minimize
    ''' at 938. With an up-down 60 wide, the up-down sits at 1000 − 60 − 2 − 60 = 878.
    ''' </summary>
    Public Sub addLabelNumberControls(ByVal doc As frmMidaDexDocument)
        Dim y As Integer = 23 + doc.lblLabelNumber.Top

        Ribbon1.Controls.Remove(activeDocumentLabelNumber_Label)
        Ribbon1.Controls.Remove(activeDocumentLabelNumber_NumericUpDown)
        Ribbon1.Controls.Remove(activeDocument_MinimizeView)
        Ribbon1.Controls.Remove(activeDocument_NormalView)
        Ribbon1.Controls.Remove(activeDocument_Close)
        For Each oldControl As Control In New Control() {activeDocumentLabelNumber_Label, activeDocumentLabelNumber_NumericUpDown, activeDocument_MinimizeView, activeDocument_NormalView, activeDocument_Close}
            If Not oldControl Is Nothing Then oldControl.Dispose()
        Next


        Dim cbClose As Button = New Button
        cbClose.Size = New Size(20, 20)
        cbClose.Left = Me.Ribbon1.Width - cbClose.Width - 2
        cbClose.Top = y - 2
        cbClose.BackColor = Color.Black
        cbClose.ForeColor = Color.White
        cbClose.Text = "X"
        AddHandler cbClose.Click, AddressOf miFileClose_Click


        Dim cbRestore As Button = New Button
        cbRestore.Size = New Size(20, 20)
        cbRestore.Left = Me.Ribbon1.Width - cbRestore.Width - cbClose.Width - 2
        cbRestore.Top = y - 2
        cbRestore.BackColor = Color.Black
        cbRestore.ForeColor = Color.White
        cbRestore.Text = "❐"
        AddHandler cbRestore.Click, AddressOf setActiveWindowToNormal

        Dim cbMinimize As Button = New Button
        cbMinimize.Size = New Size(20, 20)
        cbMinimize.Left = Me.Ribbon1.Width - cbMinimize.Width - cbRestore.Width - cbClose.Width - 2
        cbMinimize.Top = y - 2
        cbMinimize.BackColor = Color.Black
        cbMinimize.ForeColor = Color.White
        cbMinimize.Text = "_"
        AddHandler cbMinimize.Click, AddressOf setActiveWindowToMinimize

        Dim lblNewValue As Label = New Label
        lblNewValue.Top = y
        lblNewValue.Font = doc.lblLabelNumber.Font
        lblNewValue.AutoSize = True
        lblNewValue.TextAlign = doc.lblLabelNumber.TextAlign

        lblNewValue.Text = doc.lblLabelNumber.Text
        ' The label's left edge leaves room for the label and up-down widths, 15 pixels of gap and
        ' the three 20-pixel buttons.
        lblNewValue.Left = Me.Ribbon1.Width - doc.lblLabelNumber.Width - doc.nudCurrentLabelNumber.Width - 15 - cbClose.Width - cbMinimize.Width - cbRestore.Width
        lblNewValue.ForeColor = Color.White
        lblNewValue.BackColor = CType(Ribbon1.Renderer, RibbonProfessionalRenderer).ColorTable.RibbonBackground

        Dim nudNewValue As NumericUpDown = New NumericUpDown
        nudNewValue.Left = Me.Ribbon1.Width - doc.nudCurrentLabelNumber.Width - 2 - cbClose.Width - cbMinimize.Width - cbRestore.Width
        nudNewValue.Top = y - 3
        ' Minimum and Maximum are copied before Value, so the copied value falls inside the new
        ' range. A NumericUpDown throws ArgumentOutOfRangeException for a value outside its range.
        nudNewValue.Minimum = doc.nudCurrentLabelNumber.Minimum
        nudNewValue.Maximum = doc.nudCurrentLabelNumber.Maximum
        nudNewValue.Value = doc.nudCurrentLabelNumber.Value
        nudNewValue.Width = doc.nudCurrentLabelNumber.Width
        nudNewValue.Text = doc.nudCurrentLabelNumber.Value.ToString
        ' The ribbon copy raises the document's own ValueChanged handler, so changing the number
        ' on the ribbon drives the document. The document's control is not changed back.
        AddHandler nudNewValue.ValueChanged, AddressOf doc.nudCurrentLabelNumber_ValueChanged
        Me.Ribbon1.Controls.Add(nudNewValue)

        Me.Ribbon1.Controls.Add(lblNewValue)
        Me.Ribbon1.Controls.Add(cbMinimize)
        Me.Ribbon1.Controls.Add(cbRestore)
        Me.Ribbon1.Controls.Add(cbClose)

        ' The references are kept so that the next call can dispose these controls and so that
        ' hide and show can act on them.
        Me.activeDocumentLabelNumber_Label = lblNewValue
        Me.activeDocumentLabelNumber_NumericUpDown = nudNewValue
        Me.activeDocument_MinimizeView = cbMinimize
        Me.activeDocument_NormalView = cbRestore
        Me.activeDocument_Close = cbClose

    End Sub

    ''' <summary>
    ''' Only the label reference is checked, so it relies on all five fields being set together as
    ''' addLabelNumberControls does. The controls are removed from the ribbon but not disposed, so
    ''' showLabelNumberControls can add the same instances back.
    ''' </summary>
    Public Sub hideLabelNumberControls()
        If activeDocumentLabelNumber_Label Is Nothing Then Exit Sub
        activeDocumentLabelNumber_Label.Visible = False
        activeDocumentLabelNumber_NumericUpDown.Visible = False
        activeDocument_MinimizeView.Visible = False
        activeDocument_NormalView.Visible = False
        activeDocument_Close.Visible = False

        Ribbon1.Controls.Remove(activeDocumentLabelNumber_Label)
        Ribbon1.Controls.Remove(activeDocumentLabelNumber_NumericUpDown)
        Ribbon1.Controls.Remove(activeDocument_MinimizeView)
        Ribbon1.Controls.Remove(activeDocument_NormalView)
        Ribbon1.Controls.Remove(activeDocument_Close)
    End Sub

    ''' <summary>
    ''' Adds back the same five instances hideLabelNumberControls took off. Like hide, it checks
    ''' only the label field.
    ''' </summary>
    Public Sub showLabelNumberControls()
        If activeDocumentLabelNumber_Label Is Nothing Then Exit Sub
        activeDocumentLabelNumber_Label.Visible = True
        activeDocumentLabelNumber_NumericUpDown.Visible = True
        activeDocument_MinimizeView.Visible = True
        activeDocument_NormalView.Visible = True
        activeDocument_Close.Visible = True
        Ribbon1.Controls.Add(activeDocumentLabelNumber_NumericUpDown)
        Ribbon1.Controls.Add(activeDocumentLabelNumber_Label)
        Ribbon1.Controls.Add(activeDocument_MinimizeView)
        Ribbon1.Controls.Add(activeDocument_NormalView)
        Ribbon1.Controls.Add(activeDocument_Close)


    End Sub


    ''' <summary>
    ''' The controls are mirrored again for every tab change while a document is active.
    ''' </summary>
    Private Sub mirrorLabelNumberControlsOnTabChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ribbon1.ActiveTabChanged
        ' Each tab change rebuilds the controls from scratch, disposing the previous set. This
        ' happens only when the active child is a frmMidaDexDocument.
        If TypeOf ActiveMdiChild Is frmMidaDexDocument Then
            addLabelNumberControls(CType(ActiveMdiChild, frmMidaDexDocument))
        End If

    End Sub

    ''' <summary>
    ''' Repaints the ribbon after the document loses focus, but only in ribbon mode.
    ''' </summary>
    Private Sub frmMidaDexDocument_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Ribbon1.Visible Then Ribbon1.Refresh()
    End Sub

    ''' <summary>
    ''' The documents that have their debug window already.
    ''' </summary>
    Private debugWindowDocuments As New List(Of Form)

    Private Sub frmMidaDexMain_MdiChildActivate(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' With a debug level set (/D=n), each document gets its debug window once, closed with it.
        If Debugger.debugThreshHold > 0 AndAlso TypeOf ActiveMdiChild Is frmMidaDexDocument AndAlso Not debugWindowDocuments.Contains(ActiveMdiChild) Then
            ' The document is recorded before its debug window is created, so later activations of
            ' the same document skip this block.
            debugWindowDocuments.Add(ActiveMdiChild)
            Dim debugWindow As New frmDebug(CType(ActiveMdiChild, frmMidaDexDocument))
            CType(ActiveMdiChild, frmMidaDexDocument).AttachASpawedForm(debugWindow)
            debugWindow.Show()
        End If
        ' When the active child is not a document, or there is none, the Home tab is hidden. If
        ' Home was the selected tab, Tools is selected first, so a hidden tab is never left
        ' active.
        If Ribbon1.Visible Then
            If Not TypeOf ActiveMdiChild Is frmMidaDexDocument Then
                If Ribbon1.ActiveTab Is ribTabHome Then
                    Ribbon1.ActiveTab = ribTabTools
                End If
                ribTabHome.Visible = False
            Else
                ribTabHome.Visible = True
            End If
            ' The tab-change handling is invoked directly with Nothing for sender and e, so it
            ' must not rely on either argument.
            Ribbon1_ActiveTabChanged(Nothing, Nothing)
            Ribbon1.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' The values are explicit and not consecutive: 3, 6, 9, 12, 15 and 30 are skipped. A member's
    ''' number therefore cannot be inferred from its place in the list, and code using these members
    ''' gets exactly the numbers written here.
    ''' </summary>
    Private Enum toolbarMainButtons
        ButtonNew = 0
        ButtonOpen = 1
        ButtonSave = 2
        ButtonPrint = 4
        ButtonPrintPreview = 5
        ButtonUndo = 7
        ButtonRedo = 8
        ButtonCopy = 10
        ButtonPaste = 11
        ButtonZoomIn = 13
        ButtonZoomOut = 14
        ButtonAddText = 16
        ButtonAddImage = 17
        ButtonAddBarcode = 18
        ButtonADDBarcode_PDF417 = 19
        ButtonADDBarcode_Maxicode = 20
        ButtonADDBarcode_DataMatrix = 21
        ButtonADDBarcode_Aztec = 22
        ButtonADDBarcode_QRCode = 23
        ButtonADDBarCode_Databar = 24
        ButtonAddMICR = 25
        ButtonRFID = 26
        ButtonAddLine = 27
        ButtonAddEllipse = 28
        ButtonAddRectangle = 29
        ButtonDelete = 31
        ButtonDBRefreshSeperator = 32
        ButtonDBRefresh = 33
    End Enum
    ''' <summary>
    ''' Like toolbarMainButtons, the numbering skips values (3, 7 and 10), so each member's value
    ''' must be read as written.
    ''' </summary>
    Private Enum toolbarAlignmentButtons
        ButtonAlignLefts = 0
        ButtonAlignCenter_VerticalMiddle = 1
        ButtonAlignRight = 2
        ButtonAlignTop = 4
        ButtonAlignMiddle_HorizontalMiddle = 5
        ButtonAlignBottom = 6
        ButtonRotationClockwise90 = 8
        ButtonRotationCounterClockwise90 = 9
        ButtonSpacingHorizontal = 11
        ButtonSpacingVertical = 12
    End Enum

End Class
