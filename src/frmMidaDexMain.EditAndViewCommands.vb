' Routes the Edit, View and Tools commands from both the classic menu items and the ribbon buttons
' to the active MDI document, so each command has one handler bound to several controls through
' its Handles clause. Most handlers first check that ActiveMdiChild is a frmMidaDexDocument, then
' call either its DesignSpace1 (undo, redo, zoom, units) or the canvas reached through
' DesignSpace1.LabelComponent1.DDCanvas1 (shapes, rotation, ordering, alignment, clipboard). Copy
' and paste share the globalxmlClipboard variable, and the zoom handlers share the zoomInEnabled
' and zoomOutEnabled flags. miView_Select and updateContextDependentDataSetOptions recompute menu
' check marks and ribbon visibility from the active document. They run when a menu opens or when
' the ribbon switches to the View or Tools tab. Runtime errors in most handlers jump to a local L0
' label and are reported through Debugger.errorOut under the handler's name.
Partial Public Class frmMidaDexMain
    Inherits System.Windows.Forms.RibbonForm

#Region "EventHandlers"

#Region "Edit"
    ''' <summary>
    ''' Serves the generic insert line ribbon button and the diagonal menu item; it calls addLine
    ''' with no angle, unlike the horizontal and vertical handlers below, which pass a fixed angle.
    ''' </summary>
    Private Sub miEditAddItemLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButInsertLine.Click, miEditAddItemLine.Click, miEditAddItemLineDiagonal.Click
        ' Any runtime error in the body jumps to L0, where it is reported and the handler ends, so
        ' one failed command does not stop the form.
        On Error GoTo L0
        ' With no child window open there is no document to act on, so the command does nothing.
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        ' The active child can be another form kind, such as the external data editor counted in
        ' updateContextDependentDataSetOptions, so the type is checked before the CType cast
        ' below.
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        ' The canvas is reached through DesignSpace1.LabelComponent1; this chain is the same in
        ' every canvas command of this file.
        CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.DDCanvas1.addLine()
        ' Exit Sub stops normal flow from falling into L0 and reporting an error that did not
        ' happen; every handler with an L0 label ends this way.
        Exit Sub
L0:
        ' The string names the handler in the report; the other four arguments are the same in
        ' every errorOut call of this file.
        Call Debugger.errorOut("frmMidaDexMain:miEditAddItemLine_Click", False, True, 0, Nothing)
    End Sub
    Private Sub miEditAddItemLineHorizontal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButInsertLineHorizontal.Click, miHorizontalLine.Click, miEditAddItemLineHorizontal.Click
        On Error GoTo L0
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        ' angle_0 gives the horizontal line, where the vertical handler passes angle_90 to the
        ' same addLine.
        CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.DDCanvas1.addLine(RotationAngles.angle_0)
        Exit Sub
L0:
        Call Debugger.errorOut("frmMidaDexMain:miEditAddItemLine_Click", False, True, 0, Nothing)
    End Sub
    Private Sub miEditAddItemLineVertical_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButInsertLineVertical.Click, miVerticalLine.Click, miEditAddItemLineVertical.Click
        On Error GoTo L0
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        ' Same as the horizontal handler except for angle_90, and bound to its own ribbon button
        ' and both menu items.
        CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.DDCanvas1.addLine(RotationAngles.angle_90)
        Exit Sub
L0:
        Call Debugger.errorOut("frmMidaDexMain:miEditAddItemLine_Click", False, True, 0, Nothing)
    End Sub
    Private Sub miEditAddItemShapeEllipse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButInsertEllipse.Click, miEditAddItemShapeEllipse.Click
        On Error GoTo L0
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        ' The ellipse and rectangle handlers make the same addShape call and differ only in the
        ' DDShapes value.
        CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.DDCanvas1.addShape(Nothing, DDShapes.Ellipse, True)
        Exit Sub
L0:
        Call Debugger.errorOut("frmMidaDexMain:miEditAddItemShapeEllipse_Click", False, True, 0, Nothing)
    End Sub
    Private Sub miEditAddItemShapeRectangle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButInsertRectangle.Click, miEditAddItemShapeRectangle.Click
        On Error GoTo L0
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        ' Identical to the ellipse call except for DDShapes.Rectangle.
        CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.DDCanvas1.addShape(Nothing, DDShapes.Rectangle, True)
        Exit Sub
L0:
        Call Debugger.errorOut("frmMidaDexMain:miEditAddItemShapeRectangle_Click", False, True, 0, Nothing)
    End Sub
    Private Sub miEditRotateFlip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miEditRotateFlip.Click
        On Error GoTo L0
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        ' Flip is a rotation of the selected components by angle_180, through the same
        ' rotateSelected call the clockwise and counterclockwise handlers use.
        CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.DDCanvas1.rotateSelected(RotationAngles.angle_180)
        Exit Sub
L0:
        Call Debugger.errorOut("frmMidaDexMain:miEditRotateFlip_Click", False, True, 0, Nothing)
    End Sub
    Private Sub miEditRotateClockwise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miEditRotateClockwise.Click, ribButRotateRight.Click
        On Error GoTo L0
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        ' Clockwise passes angle_90; the three rotate handlers differ only in the angle they pass.
        CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.DDCanvas1.rotateSelected(RotationAngles.angle_90)
        Exit Sub
L0:
        Call Debugger.errorOut("frmMidaDexMain:miEditRotateClockwise_Click", False, True, 0, Nothing)
    End Sub
    Private Sub miEditRotateCounterClockwise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miEditRotateCounterClockwise.Click, ribButRotateLeft.Click
        On Error GoTo L0
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        ' Counterclockwise is asked for as angle_270 rather than a negative angle, alongside
        ' angle_90 for clockwise and angle_180 for flip.
        CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.DDCanvas1.rotateSelected(RotationAngles.angle_270)
        Exit Sub
L0:
        Call Debugger.errorOut("frmMidaDexMain:miEditRotateCounterClockwise_Click", False, True, 0, Nothing)
    End Sub
    Private Sub miOrderBringFront_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButBringFront.Click, ribButBringFront_dropdown.Click, miOrderBringFront.Click
        On Error GoTo L0
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        ' Moves the selection to the very front; bringSelectedForeward below moves it by one step
        ' instead.
        CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.DDCanvas1.bringSelectedToFront()
        Exit Sub
L0:
        Call Debugger.errorOut("frmMidaDexMain:miOrderBringFront_Click", False, True, 0, Nothing)
    End Sub
    Private Sub miEditOrderSendBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButSendBack.Click, ribButSendBack_dropdown.Click, miEditOrderSendBack.Click
        On Error GoTo L0
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        ' Counterpart of bringSelectedToFront, sending the selection to the very back.
        CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.DDCanvas1.sendSelectedToBack()
        Exit Sub
L0:
        Call Debugger.errorOut("frmMidaDexMain:miEditOrderSendBack_Click", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Bound only to ribbon buttons and their dropdown items; unlike front and back, no menu item
    ''' triggers the one step moves.
    ''' </summary>
    Private Sub miOrderBringForeward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButBringForward.Click, ribButBringForward_dropdown.Click
        On Error GoTo L0
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.DDCanvas1.bringSelectedForeward()
        Exit Sub
L0:
        Call Debugger.errorOut("frmMidaDexMain:miOrderBringForeward_Click", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' The one step backward counterpart of the forward handler, also bound only to ribbon
    ''' controls.
    ''' </summary>
    Private Sub miEditOrderSendBackward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButSendBackward.Click, ribButSendBackward_dropdown.Click
        On Error GoTo L0
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        CType(Me.ActiveMdiChild, frmMidaDexDocument).DesignSpace1.LabelComponent1.DDCanvas1.sendSelectedBackward()
        Exit Sub
L0:
        Call Debugger.errorOut("frmMidaDexMain:miEditOrderSendBackward_Click", False, True, 0, Nothing)
    End Sub
    Private Sub miEditAlignHorizontalTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miEditAlignHorizontalTop.Click, ribButAlignTop.Click, ribButAlignTop_dropdown.Click
        On Error GoTo L0
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        Dim doc As frmMidaDexDocument
        doc = CType(Me.ActiveMdiChild, frmMidaDexDocument)
        ' The primary selected component is only looked up when at least one component is
        ' selected. With an empty selection the command does nothing.
        If doc.DesignSpace1.LabelComponent1.DDCanvas1.selectedDDComponents.Count > 0 Then
            ' The primary selected component is the reference passed to the align call; the six
            ' align handlers that follow share this shape and differ only in the align method
            ' called.
            doc.DesignSpace1.LabelComponent1.DDCanvas1.alignHorizontalTopto(doc.DesignSpace1.LabelComponent1.DDCanvas1.getPrimarySelectedComponent())
        End If
        Exit Sub
L0:
        Call Debugger.errorOut("frmMidaDexMain:miEditAlignHorizontalTop_Click", False, True, 0, Nothing)
    End Sub
    Private Sub miEditAlignHorizontalMiddle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miEditAlignHorizontalMiddle.Click, ribButAlignMiddle.Click, ribButAlignMiddle_dropdown.Click
        On Error GoTo L0
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        Dim doc As frmMidaDexDocument
        doc = CType(Me.ActiveMdiChild, frmMidaDexDocument)
        If doc.DesignSpace1.LabelComponent1.DDCanvas1.selectedDDComponents.Count > 0 Then
            ' Lines the selection up on the reference component's horizontal middle.
            doc.DesignSpace1.LabelComponent1.DDCanvas1.alignHorizontalMiddleto(doc.DesignSpace1.LabelComponent1.DDCanvas1.getPrimarySelectedComponent())
        End If
        Exit Sub
L0:
        Call Debugger.errorOut("frmMidaDexMain:miEditAlignHorizontalMiddle_Click", False, True, 0, Nothing)
    End Sub
    Private Sub miEditAlignHorizontalBottom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miEditAlignHorizontalBottom.Click, ribButAlignBottom.Click, ribButAlignBottom_dropdown.Click
        On Error GoTo L0
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        Dim doc As frmMidaDexDocument
        doc = CType(Me.ActiveMdiChild, frmMidaDexDocument)
        If doc.DesignSpace1.LabelComponent1.DDCanvas1.selectedDDComponents.Count > 0 Then
            doc.DesignSpace1.LabelComponent1.DDCanvas1.alignHorizontalBottomto(doc.DesignSpace1.LabelComponent1.DDCanvas1.getPrimarySelectedComponent())
        End If
        Exit Sub
L0:
        Call Debugger.errorOut("frmMidaDexMain:miEditAlignHorizontalBottom_Click", False, True, 0, Nothing)
    End Sub
    Private Sub miEditAlignVerticalLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miEditAlignVerticalLeft.Click, ribButAlignLeft.Click, ribButAlignLeft_dropdown.Click
        On Error GoTo L0
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        Dim doc As frmMidaDexDocument
        doc = CType(Me.ActiveMdiChild, frmMidaDexDocument)
        If doc.DesignSpace1.LabelComponent1.DDCanvas1.selectedDDComponents.Count > 0 Then
            doc.DesignSpace1.LabelComponent1.DDCanvas1.alignVerticalLeftto(doc.DesignSpace1.LabelComponent1.DDCanvas1.getPrimarySelectedComponent())
        End If
        Exit Sub
L0:
        Call Debugger.errorOut("frmMidaDexMain:miEditAlignVerticalLeft_Click", False, True, 0, Nothing)
    End Sub
    Private Sub miEditAlignVerticalMiddle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miEditAlignVerticalMiddle.Click, ribButAlignCenter.Click, ribButAlignCenter_dropdown.Click
        On Error GoTo L0
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        Dim doc As frmMidaDexDocument
        doc = CType(Me.ActiveMdiChild, frmMidaDexDocument)
        If doc.DesignSpace1.LabelComponent1.DDCanvas1.selectedDDComponents.Count > 0 Then
            ' Vertical middle alignment; the separate Center command below calls alignCenterto
            ' instead.
            doc.DesignSpace1.LabelComponent1.DDCanvas1.alignVerticalMiddleto(doc.DesignSpace1.LabelComponent1.DDCanvas1.getPrimarySelectedComponent())
        End If
        Exit Sub
L0:
        Call Debugger.errorOut("frmMidaDexMain:miEditAlignVerticalMiddle_Click", False, True, 0, Nothing)
    End Sub
    Private Sub miEditAlignVerticalRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miEditAlignVerticalRight.Click, ribButAlignRight.Click, ribButAlignRight_dropdown.Click
        On Error GoTo L0
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        Dim doc As frmMidaDexDocument
        doc = CType(Me.ActiveMdiChild, frmMidaDexDocument)
        If doc.DesignSpace1.LabelComponent1.DDCanvas1.selectedDDComponents.Count > 0 Then
            doc.DesignSpace1.LabelComponent1.DDCanvas1.alignVerticalRightto(doc.DesignSpace1.LabelComponent1.DDCanvas1.getPrimarySelectedComponent())
        End If
        Exit Sub
L0:
        Call Debugger.errorOut("frmMidaDexMain:miEditAlignVerticalRight_Click", False, True, 0, Nothing)
    End Sub
    Private Sub miEditAlignCenter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButAlignBoth_dropdown.Click, miEditAlignCenter.Click
        On Error GoTo L0
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        Dim doc As frmMidaDexDocument
        doc = CType(Me.ActiveMdiChild, frmMidaDexDocument)
        If doc.DesignSpace1.LabelComponent1.DDCanvas1.selectedDDComponents.Count > 0 Then
            ' Bound to the ribBut_AlignBoth dropdown and its menu item, and calls alignCenterto
            ' with the primary selected component as reference, under the same one selection
            ' minimum.
            doc.DesignSpace1.LabelComponent1.DDCanvas1.alignCenterto(doc.DesignSpace1.LabelComponent1.DDCanvas1.getPrimarySelectedComponent())
        End If
        Exit Sub
L0:
        Call Debugger.errorOut("frmMidaDexMain:miEditAlignCenter_Click", False, True, 0, Nothing)
    End Sub
    Private Sub miEditSpacingHorizontal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miEditSpacingHorizontal.Click, ribButSpacingHorizontal.Click
        On Error GoTo L0
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        Dim doc As frmMidaDexDocument
        doc = CType(Me.ActiveMdiChild, frmMidaDexDocument)
        ' Spacing needs more than two selected components, so at least three. With two or fewer,
        ' spaceHorizontal is not called and nothing changes.
        If doc.DesignSpace1.LabelComponent1.DDCanvas1.selectedDDComponents.Count > 2 Then
            doc.DesignSpace1.LabelComponent1.DDCanvas1.spaceHorizontal()
        End If
        Exit Sub
L0:
        Call Debugger.errorOut("frmMidaDexMain:miEditSpacingHorizontal_Click", False, True, 0, Nothing)
    End Sub
    Private Sub miEditSpacingVertical_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miEditSpacingVertical.Click, ribButSpacingVertically.Click
        On Error GoTo L0
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        Dim doc As frmMidaDexDocument
        doc = CType(Me.ActiveMdiChild, frmMidaDexDocument)
        ' The vertical counterpart keeps the same three component minimum before spaceVertical
        ' runs.
        If doc.DesignSpace1.LabelComponent1.DDCanvas1.selectedDDComponents.Count > 2 Then
            doc.DesignSpace1.LabelComponent1.DDCanvas1.spaceVertical()
        End If
        Exit Sub
L0:
        Call Debugger.errorOut("frmMidaDexMain:miEditSpacingHorizontal_Click", False, True, 0, Nothing)
    End Sub
    Private Sub miEditSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButSelectAll.Click, miEditSelectAll.Click
        On Error GoTo L0
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        Dim doc As frmMidaDexDocument
        doc = CType(Me.ActiveMdiChild, frmMidaDexDocument)
        ' selectAll is called without looking at the current selection.
        doc.DesignSpace1.LabelComponent1.DDCanvas1.selectAll()
        Exit Sub
L0:
        Call Debugger.errorOut("frmMidaDexMain:miEditSelectAll_Click", False, True, 0, Nothing)
    End Sub
    Private Sub miEditCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miEditCopy.Click, ribButCopy.Click
        On Error GoTo L0
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        Dim doc As frmMidaDexDocument
        doc = CType(Me.ActiveMdiChild, frmMidaDexDocument)
        ' Copying with nothing selected leaves globalxmlClipboard as it was, so an earlier copy
        ' can still be pasted.
        If doc.DesignSpace1.LabelComponent1.DDCanvas1.selectedDDComponents.Count > 0 Then
            ' The copy is stored in globalxmlClipboard and not in the document. Since paste reads
            ' that same variable for whichever document is active, content copied in one document
            ' can be pasted into another.
            globalxmlClipboard = doc.DesignSpace1.LabelComponent1.DDCanvas1.copy
        End If
        Exit Sub
L0:
        Call Debugger.errorOut("frmMidaDexMain:miEditCopy_Click", False, True, 0, Nothing)
    End Sub
    Private Sub miEditPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miEditPaste.Click, ribButPaste.Click
        On Error GoTo L0
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        ' Until a copy has been made the clipboard variable is Nothing, and paste does nothing.
        If globalxmlClipboard Is Nothing Then Exit Sub
        Dim doc As frmMidaDexDocument
        doc = CType(Me.ActiveMdiChild, frmMidaDexDocument)
        ' The stored copy is passed as is and is not cleared, so the same content can be pasted
        ' more than once.
        doc.DesignSpace1.LabelComponent1.DDCanvas1.paste(globalxmlClipboard)
        Exit Sub
L0:
        Call Debugger.errorOut("frmMidaDexMain:miEditPaste_Click", False, True, 0, Nothing)
    End Sub
    Private Sub miEditUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButQuickAccessUndo.Click, ribButUndo.Click, miEditUndo.Click
        On Error GoTo L0
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        Dim doc As frmMidaDexDocument
        doc = CType(Me.ActiveMdiChild, frmMidaDexDocument)
        ' Undo and redo go to DesignSpace1 rather than to the canvas that the other edit commands
        ' use.
        doc.DesignSpace1.undo()
        Exit Sub
L0:
        Call Debugger.errorOut("frmMidaDexMain:miEditUndo_Click", False, True, 0, Nothing)
    End Sub
    Private Sub miEditRedo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButQuickAccessRedo.Click, ribButRedo.Click, miEditRedo.Click
        On Error GoTo L0
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        Dim doc As frmMidaDexDocument
        doc = CType(Me.ActiveMdiChild, frmMidaDexDocument)
        ' Redo calls DesignSpace1 as well, so both history commands act at the design space level.
        doc.DesignSpace1.redo()
        Exit Sub
L0:
        Call Debugger.errorOut("frmMidaDexMain:miEditRedo_Click", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Besides the button and menu item, a click on the ribbon delete panel itself also triggers
    ''' the delete.
    ''' </summary>
    Private Sub miEditDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribPanelDelete.Click, ribButDelete.Click, miEditDelete.Click
        On Error GoTo L0
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        Dim doc As frmMidaDexDocument
        doc = CType(Me.ActiveMdiChild, frmMidaDexDocument)
        ' deleteSelected is called without the selection count test the copy and align handlers
        ' use.
        doc.DesignSpace1.LabelComponent1.DDCanvas1.deleteSelected()
        Exit Sub
L0:
        Call Debugger.errorOut("frmMidaDexMain:miEditDelete_Click", False, True, 0, Nothing)
    End Sub
    Private Sub miEditProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribButProperties.Click, miEditProperties.Click
        On Error GoTo L0
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        Dim doc As frmMidaDexDocument
        doc = CType(Me.ActiveMdiChild, frmMidaDexDocument)
        ' With a selection, the property window of the primary selected component's
        ' DdSubComponent1 opens; without one, the canvas's own property window is used.
        If doc.DesignSpace1.LabelComponent1.DDCanvas1.selectedDDComponents.Count > 0 Then
            doc.DesignSpace1.LabelComponent1.DDCanvas1.getPrimarySelectedComponent.DdSubComponent1.showPropertyWindow()
        Else
            ' With nothing selected and the canvas hidden, no property window opens at all.
            If doc.DesignSpace1.LabelComponent1.DDCanvas1.Visible = False Then Exit Sub
            doc.DesignSpace1.LabelComponent1.DDCanvas1.showPropertyWindow()
        End If
        Exit Sub
L0:
        Call Debugger.errorOut("frmMidaDexMain:miEditProperties_Click", False, True, 0, Nothing)
    End Sub
#End Region

#Region "View"
    ''' <summary>
    ''' Runs when the View menu opens or is selected, and also from Ribbon1_ActiveTabChanged with
    ''' Nothing for both arguments. It copies the active document's units and grid setting into the
    ''' menu checks and the matching ribbon controls.
    ''' </summary>
    Private Sub miView_Select(ByVal sender As Object, ByVal e As System.EventArgs) Handles miView.Select, miView.Popup
        On Error GoTo L0
        ' The measurement and zoom ribbon panels are hidden first and shown again only for a
        ' document, so they stay hidden when no child or a non-document child is active.
        ribPanelMeasurement.Visible = False
        ribPanelZoom2.Visible = False
        ' With no child window, every unit and grid check mark is cleared in both the menu and the
        ' ribbon.
        If Me.ActiveMdiChild Is Nothing Then
            miViewUnitsInCentimeters.Checked = False
            miViewUnitsInInches.Checked = False
            miViewShowGridLines.Checked = False
            ribButMeasureInches.Checked = False
            ribButMeasureCM.Checked = False
            ribCbShowGridLines.Checked = False
        Else
            If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
                ribPanelMeasurement.Visible = True
                ribPanelZoom2.Visible = True
                Dim doc As frmMidaDexDocument
                doc = CType(Me.ActiveMdiChild, frmMidaDexDocument)
                ' Inches and centimetres are kept as an exclusive pair: the menu items and ribbon
                ' buttons for the document's unit are checked and the other pair is unchecked.
                Select Case doc.DesignSpace1.units
                    Case supportedUnits.inch
                        miViewUnitsInCentimeters.Checked = False
                        miViewUnitsInInches.Checked = True
                        ribButMeasureCM.Checked = False
                        ribButMeasureInches.Checked = True
                    Case supportedUnits.cm
                        miViewUnitsInCentimeters.Checked = True
                        miViewUnitsInInches.Checked = False
                        ribButMeasureCM.Checked = True
                        ribButMeasureInches.Checked = False
                    Case Else
                        ' Any other unit value raises a critical message box and leaves the unit
                        ' check marks as they were, while the grid line state below is still
                        ' copied.
                        MsgBox("Unsupported Units (frmMidaDexMain:miView_Select)", MsgBoxStyle.Critical)
                End Select
                ' The grid line flag is read from the canvas into the menu item first, and the
                ' ribbon checkbox is then set from the menu item.
                miViewShowGridLines.Checked = doc.DesignSpace1.LabelComponent1.DDCanvas1.showGridLines
                ribCbShowGridLines.Checked = miViewShowGridLines.Checked
            Else
                miViewUnitsInCentimeters.Checked = False
                miViewUnitsInInches.Checked = False
                miViewShowGridLines.Checked = False
                ribButMeasureCM.Checked = False
                ribButMeasureInches.Checked = False
                ribCbShowGridLines.Checked = False
            End If
        End If
        ' showMenuState receives the sender, which is Nothing when this runs from a ribbon tab
        ' change.
        showMenuState(sender, miView)
        Exit Sub
L0:
        Call Debugger.errorOut("frmMidaDexMain:miView_Select", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Bound to the menu item and two ribbon buttons, ribButZoomIn and ribButZoomIn2, so one
    ''' handler serves both ribbon zoom panels.
    ''' </summary>
    Private Sub miViewZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miViewZoomIn.Click, ribButZoomIn.Click, ribButZoomIn2.Click
        On Error GoTo L0
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        Dim doc As frmMidaDexDocument
        doc = CType(Me.ActiveMdiChild, frmMidaDexDocument)
        doc.DesignSpace1.zoomIn()
        ' Zoom is a ratio, so it is multiplied by 100 and converted with CStr, which uses the
        ' current culture. Splitting on that culture's decimal separator keeps the whole part
        ' only. For example, 1.5 gives 150 and the text "Zoom: 150%", while 125.5 would show as
        ' 125%, cut off and not rounded.
        doc.sbPnlZoom.Text = "Zoom: " & Split(CStr(doc.DesignSpace1.Zoom * 100), Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)(0) & "%"
        ' The enable flags are recomputed after every step from the zoom the design space ended
        ' on. The comparison is exact, so zoom in is disabled only when Zoom equals MaxZoomRatio exactly.
        updateZoomEnabled(doc.DesignSpace1.Zoom)
        Exit Sub
L0:
        Call Debugger.errorOut("frmMidaDexMain:miViewZoomIn_Click", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Zoom out mirrors zoom in, with its own menu item and two ribbon buttons.
    ''' </summary>
    Private Sub miViewZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miViewZoomOut.Click, ribButZoomOut.Click, ribButZoomOut2.Click
        On Error GoTo L0
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        Dim doc As frmMidaDexDocument
        doc = CType(Me.ActiveMdiChild, frmMidaDexDocument)
        doc.DesignSpace1.zoomOut()
        ' The status bar text is built in the same way as after zooming in.
        doc.sbPnlZoom.Text = "Zoom: " & Split(CStr(doc.DesignSpace1.Zoom * 100), Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)(0) & "%"
        ' The limits are re-evaluated after zooming out, so the zoom in command turns back on once
        ' Zoom leaves MaxZoomRatio.
        updateZoomEnabled(doc.DesignSpace1.Zoom)
        Exit Sub
L0:
        Call Debugger.errorOut("frmMidaDexMain:miViewZoomOut_Click", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Setting the check states here keeps the menu items and ribbon buttons matching the document
    ''' without waiting for the View menu to open again.
    ''' </summary>
    Private Sub miViewUnitsInInches_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miViewUnitsInInches.Click, ribButMeasureInches.Click
        On Error GoTo L0
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        Dim doc As frmMidaDexDocument
        doc = CType(Me.ActiveMdiChild, frmMidaDexDocument)
        miViewUnitsInInches.Checked = True
        miViewUnitsInCentimeters.Checked = False
        ribButMeasureInches.Checked = True
        ribButMeasureCM.Checked = False
        ' The unit is written to the design space after the check marks are updated, so the check
        ' marks change even if this assignment fails and control jumps to L0.
        doc.DesignSpace1.units = supportedUnits.inch
        Exit Sub
L0:
        Call Debugger.errorOut("frmMidaDexMain:miViewUnitsInInches_Click", False, True, 0, Nothing)
    End Sub
    Private Sub miViewUnitsInCentimeters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miViewUnitsInCentimeters.Click, ribButMeasureCM.Click
        On Error GoTo L0
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        Dim doc As frmMidaDexDocument
        doc = CType(Me.ActiveMdiChild, frmMidaDexDocument)
        miViewUnitsInCentimeters.Checked = True
        miViewUnitsInInches.Checked = False
        ribButMeasureInches.Checked = False
        ribButMeasureCM.Checked = True
        ' Same order as the inches handler: menu and ribbon checks first, then the document's
        ' units set to centimetres.
        doc.DesignSpace1.units = supportedUnits.cm
        Exit Sub
L0:
        Call Debugger.errorOut("frmMidaDexMain:miViewUnitsInCentimeters_Click", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' The limits are exact equality tests: zoom in turns off only at MaxZoomRatio and zoom out
    ''' only at MinZoomRatio.
    ''' </summary>
    Private Sub updateZoomEnabled(ByVal zoom As Single)
        zoomInEnabled = zoom <> DesignSpace.MaxZoomRatio
        zoomOutEnabled = zoom <> DesignSpace.MinZoomRatio
    End Sub
    ''' <summary>
    ''' A click on the menu item, a click on the ribbon checkbox and a check change of the ribbon
    ''' checkbox all run this handler.
    ''' </summary>
    Private Sub miViewShowGridLines_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribCbShowGridLines.CheckBoxCheckChanged, ribCbShowGridLines.Click, _
                                                                                                               miViewShowGridLines.Click
        On Error GoTo L0
        If Me.ActiveMdiChild Is Nothing Then Exit Sub
        If Not TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then Exit Sub
        Dim doc As frmMidaDexDocument
        doc = CType(Me.ActiveMdiChild, frmMidaDexDocument)
        ' The menu item's check state holds the grid setting. It is flipped by a menu click, or
        ' taken from the ribbon checkbox, then copied to the ribbon checkbox and the canvas, so
        ' all three end up with the same value. This handler serves the ribbon checkbox's click
        ' and check change events as well as the menu click.
        If sender Is ribCbShowGridLines Then
            miViewShowGridLines.Checked = ribCbShowGridLines.Checked
        Else
            miViewShowGridLines.Checked = Not miViewShowGridLines.Checked
        End If
        ' If setting Checked here raises CheckBoxCheckChanged, the repeat call comes in with the
        ' ribbon checkbox as sender. It copies the value that is already set, so the state stops
        ' changing after one pass.
        ribCbShowGridLines.Checked = miViewShowGridLines.Checked
        ' The canvas is updated last, from the menu item's final value.
        doc.DesignSpace1.LabelComponent1.DDCanvas1.showGridLines = miViewShowGridLines.Checked
        Exit Sub
L0:
        Call Debugger.errorOut("frmMidaDexMain:miViewShowGridLines_Click", False, True, 0, Nothing)
    End Sub
#End Region

#Region "Ribbon"
    ''' <summary>
    ''' Switching tabs refreshes only the tab being shown: Tools recomputes the data set options and
    ''' View runs the same refresh as opening the View menu.
    ''' </summary>
    Private Sub Ribbon1_ActiveTabChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ribbon1.ActiveTabChanged
        If Ribbon1.ActiveTab Is ribTabTools Then
            updateContextDependentDataSetOptions()
        ElseIf Ribbon1.ActiveTab Is ribTabView Then
            ' Nothing is passed for both arguments; miView_Select uses the sender only to hand it
            ' on to showMenuState.
            miView_Select(Nothing, Nothing)
        End If
    End Sub
#End Region

#Region "Tools"
    ''' <summary>
    ''' Opening the data sets menu recomputes the options before showMenuState runs, so the menu
    ''' reflects the active window at that moment.
    ''' </summary>
    Private Sub miToolsDataSets_Select(ByVal sender As Object, ByVal e As System.EventArgs) Handles miToolsDataSets.Select, miToolsDataSets.Popup
        updateContextDependentDataSetOptions()
        showMenuState(sender, miToolsDataSets)
    End Sub
#End Region

#End Region
    ''' <summary>
    ''' Decides which data set commands appear in the menu and on the ribbon. Create and link are
    ''' hidden while any external data editor child is visible. The rest depends on whether the
    ''' active child is a document and on that document's ExternalDataSet. It is Public and is also
    ''' called when the Tools tab or the data sets menu opens.
    ''' </summary>
    Public Sub updateContextDependentDataSetOptions()
        On Error GoTo L0
        ' Starts as True and is cleared by the first visible frmExternalDataEditor found; a hidden
        ' editor does not count.
        Dim showCreateDataSet As Boolean = True
        For Each f As Form In MdiChildren
            If TypeOf f Is frmExternalDataEditor Then
                If f.Visible Then showCreateDataSet = False
            End If
        Next
        'create options apply regardless of whether a document is open or not
        miToolsDataSetsCreateExternalData.Visible = showCreateDataSet
        ' The link menu item is set here but hidden again below when no child is open, so linking
        ' is only offered with a window open.
        miToolsDataSetsLinkExternalData.Visible = showCreateDataSet
        ribButDataSetsCreate.Visible = showCreateDataSet
        ribButDataSetsLink.Visible = showCreateDataSet
        ribPanelDatasets.Visible = showCreateDataSet
        ' With no child window, create keeps its text reset and its visibility from the editor
        ' check, while edit, manage, the link menu item and the whole ribbon panel are hidden.
        If Me.ActiveMdiChild Is Nothing Then
            miToolsDataSetsCreateExternalData.Text = "Create Data Set"
            ribButDataSetsEdit.Visible = False
            ribButDataSetsManage.Visible = False
            miToolsDataSetsLinkExternalData.Visible = False
            miToolsDataSetsEditDataSet.Visible = False
            miToolsDataSetsManageDataSets.Visible = False
            ribPanelDatasets.Visible = False
        Else
            If TypeOf Me.ActiveMdiChild Is frmMidaDexDocument Then
                'there is a document open
                Dim doc As frmMidaDexDocument
                doc = CType(Me.ActiveMdiChild, frmMidaDexDocument)
                Dim lc As LabelComponent
                lc = doc.DesignSpace1.LabelComponent1
                ' Edit starts hidden and is turned on by the loop below only if some linked data
                ' entry is Embedded.
                miToolsDataSetsEditDataSet.Visible = False
                ribButDataSetsEdit.Visible = False
                If lc.ExternalDataSet IsNot Nothing Then
                    ' The data set is indexed from 1 to Count; the loop stops at the first
                    ' Embedded entry found.
                    For i As Integer = 1 To lc.ExternalDataSet.AllLinkedData.Count
                        If lc.ExternalDataSet(i).ExternalDataType = LinkedData.ExternalDataTypes.Embedded Then
                            miToolsDataSetsEditDataSet.Visible = True
                            ribButDataSetsEdit.Visible = True
                            Exit For
                        End If
                    Next
                End If
                ' Manage is offered only when a data set exists, holds at least one entry, and its
                ' first entry has a linked data table.
                If lc.ExternalDataSet Is Nothing Then
                    miToolsDataSetsManageDataSets.Visible = False
                    ribButDataSetsManage.Visible = False
                Else
                    If lc.ExternalDataSet.AllLinkedData.Count = 0 Then
                        miToolsDataSetsManageDataSets.Visible = False
                        ribButDataSetsManage.Visible = False
                    Else
                        ' This test comes after the Embedded loop and overrides it: when the first
                        ' entry has no linked table, edit is hidden even if an embedded entry was
                        ' found, and when the table exists, edit is shown even if none is
                        ' embedded.
                        If lc.ExternalDataSet(1).linkedDataTable Is Nothing Then
                            miToolsDataSetsManageDataSets.Visible = False
                            ribButDataSetsManage.Visible = False
                            miToolsDataSetsEditDataSet.Visible = False
                            ribButDataSetsEdit.Visible = False
                        Else
                            miToolsDataSetsManageDataSets.Visible = True
                            ribButDataSetsManage.Visible = True
                            miToolsDataSetsEditDataSet.Visible = True
                            ribButDataSetsEdit.Visible = True
                        End If
                    End If
                End If
                lc = Nothing
                ' The panel is hidden only when create, edit and link are all hidden; manage is
                ' not part of the test. For example, with an editor open and no data set in the
                ' document, all three are hidden and so is the panel.
                If ribButDataSetsCreate.Visible = False And ribButDataSetsEdit.Visible = False And ribButDataSetsLink.Visible = False Then
                    ribPanelDatasets.Visible = False
                Else
                    ribPanelDatasets.Visible = True
                End If
                ' The refresh icon is updated only on this document path; the no-child and
                ' non-document paths leave it unchanged.
                updateDB_RefreshIcon(doc)
            Else
                'the active window is not a document
                miToolsDataSetsCreateExternalData.Text = "Create Data Set"
                ' A non-document child, such as the external data editor, hides create and link in
                ' the menu and on the ribbon, together with the edit button and the panel,
                ' whatever the editor check above found.
                miToolsDataSetsCreateExternalData.Visible = False
                ribButDataSetsCreate.Visible = False
                ribButDataSetsEdit.Visible = False
                ribButDataSetsLink.Visible = False
                ribPanelDatasets.Visible = False
                miToolsDataSetsLinkExternalData.Visible = False
            End If
        End If
        Exit Sub
L0:
        Call Debugger.errorOut("frmMidaDexMain:updateContxtDependentDataSetOptions", False, True, 0, Nothing)
    End Sub
End Class
