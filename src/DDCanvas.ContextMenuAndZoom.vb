' Serves the canvas's context menu, unit and zoom settings, z-order list and mouse wheel. Each
' menu click forwards to an add, align, spacing, paste, undo/redo or property action, and runtime
' errors go to Debugger.errorOut tagged with the handler's name. setZoom stores the new ratio,
' then re-assigns each child's size and location so their setters run again. The z-order is a
' singly linked list of LayeredDDComponent nodes running forward from bottomDDComponent:
' addToLayeredList appends at the front end, removeFromLayeredList unlinks by orderedID, and
' layeredDDComponents reads it back to front.
#Region "Imports"

Imports System.Math
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

#End Region

Partial Public Class DDCanvas
    Inherits DDSubComponent

#Region "Event Defs"

	Public Delegate Sub LabelNumberChangedEventHandler()
	Public Delegate Sub ActionOccuredEventHandler(ByVal actionDescription As String)

	Public Delegate Sub SelectedObjectChangeEventHandler()
	''' <summary>
	''' The two hovering-component values and onSubDDComponent let a listener know what lies under
	''' the pointer, not only where it is.
	''' </summary>
	Public Delegate Sub MouseMovingInCanvasEventHandler(ByVal x As Single, ByVal y As Single, ByVal hovingComponentLeft As Single, ByVal hovingComponentTop As Single, ByVal onSubDDComponent As Boolean)
	Public Delegate Sub CanvasStateChangeEventHandler()
	Public Delegate Sub NewComponentAddedEventHandler(ByRef c As DDSubComponent)

#End Region

#Region "Private Enums"

	Private Enum spacingTypes
		distributeItemEvenly
		equalSpacing
	End Enum

#End Region

#Region "Private Vars"

#End Region

#Region "Public Contains"

#End Region

#Region "Menu Items"

#End Region

#Region "Contextmenu Clicks"

	''' <summary>
	''' On Error sends any runtime error from the add call to errorOut, with this handler's name as
	''' the location, instead of letting it reach the menu's event dispatch.
	''' </summary>
	Private Sub miAddBarcodeDataMatrix_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAddBarcodeDataMatrix.Click
		On Error GoTo ErrorHandler

		addBarcode_DataMatrix()

		Exit Sub
ErrorHandler:
		Debugger.errorOut("DDCanvas:miAddBarcodeDataMatrix_Click", False, True, 0, Nothing)
	End Sub

	Private Sub miAddBarcodeRSS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAddBarcodeRSS.Click
		On Error GoTo ErrorHandler

		addBarcode_Databar()

		Exit Sub
ErrorHandler:
		Debugger.errorOut("DDCanvas:miAddBarcodeRSS_Click", False, True, 0, Nothing)
	End Sub

	Private Sub miAddBarcodeAztec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAddBarcodeAztec.Click
		On Error GoTo ErrorHandler

		addBarcode_Aztec()

		Exit Sub
ErrorHandler:
		Debugger.errorOut("DDCanvas:miAddBarcodeAztec_Click", False, True, 0, Nothing)
	End Sub

	Private Sub miAddShapeRectangle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAddShapeRectangle.Click
		On Error GoTo ErrorHandler

		addShape(Nothing, DDShapes.Rectangle, True)

		Exit Sub
ErrorHandler:
		Debugger.errorOut("DDCanvas:miAddShapeRectangle_Click", False, True, 0, Nothing)
	End Sub

	Private Sub miAddShapeEllipse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAddShapeEllipse.Click
		On Error GoTo ErrorHandler

		addShape(Nothing, DDShapes.Ellipse, True)

		Exit Sub
ErrorHandler:
		Debugger.errorOut("DDCanvas:miAddShapeEllipse_Click", False, True, 0, Nothing)
	End Sub

	Private Sub miAddMICR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAddMICR.Click
		On Error GoTo ErrorHandler

		addMICR(Nothing, True)
		Exit Sub
ErrorHandler:
		Debugger.errorOut("DDCanvas:miAddMICR_Click", False, True, 0, Nothing)
	End Sub

	Private Sub miAlignHorizontalTop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAlignHorizontalTop.Click
		On Error GoTo ErrorHandler

		' The align handlers act on the canvas that getCanvas returns and do nothing when there is
		' none. DDComponent.ddsetter is passed as the component to align the others to.
		If getCanvas Is Nothing Then Exit Sub
		getCanvas.alignHorizontalTopto(DDComponent.ddsetter)

		Exit Sub
ErrorHandler:
		Debugger.errorOut("DDCanvas:miAlignHorizontalTop_Click", False, True, 0, Nothing)
	End Sub

	Private Sub miAlignHorizontalMiddle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAlignHorizontalMiddle.Click
		On Error GoTo ErrorHandler

		If getCanvas Is Nothing Then Exit Sub
		getCanvas.alignHorizontalMiddleto(DDComponent.ddsetter)

		Exit Sub
ErrorHandler:
		Debugger.errorOut("DDCanvas:miAlignHorizontalMiddle_Click", False, True, 0, Nothing)
	End Sub

	Private Sub miAlignHorizontalBottom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAlignHorizontalBottom.Click
		On Error GoTo ErrorHandler

		If getCanvas Is Nothing Then Exit Sub
		getCanvas.alignHorizontalBottomto(DDComponent.ddsetter)

		Exit Sub
ErrorHandler:
		Debugger.errorOut("DDCanvas:miAlignHorizontalBottom_Click", False, True, 0, Nothing)
	End Sub

	Private Sub miAlignVerticalLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAlignVerticalLeft.Click
		On Error GoTo ErrorHandler

		If getCanvas Is Nothing Then Exit Sub
		getCanvas.alignVerticalLeftto(DDComponent.ddsetter)

		Exit Sub
ErrorHandler:
		Debugger.errorOut("DDCanvas:miAlignVerticalLeft_Click", False, True, 0, Nothing)
	End Sub

	Private Sub miAlignVerticalMiddle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAlignVerticalMiddle.Click
		On Error GoTo ErrorHandler

		If getCanvas Is Nothing Then Exit Sub
		getCanvas.alignVerticalMiddleto(DDComponent.ddsetter)

		Exit Sub
ErrorHandler:
		Debugger.errorOut("DDCanvas:miAlignVerticalMiddle_Click", False, True, 0, Nothing)
	End Sub

	Private Sub miAlignVerticalRight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAlignVerticalRight.Click
		On Error GoTo ErrorHandler

		If getCanvas Is Nothing Then Exit Sub
		getCanvas.alignVerticalRightto(DDComponent.ddsetter)

		Exit Sub
ErrorHandler:
		Debugger.errorOut("DDCanvas:miAlignVerticalRight_Click", False, True, 0, Nothing)
	End Sub

	Private Sub miAlignCenter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAlignCenter.Click
		On Error GoTo ErrorHandler

		If getCanvas Is Nothing Then Exit Sub
		getCanvas.alignCenterto(DDComponent.ddsetter)

		Exit Sub
ErrorHandler:
		Debugger.errorOut("DDCanvas:miAlignCenter_Click", False, True, 0, Nothing)
	End Sub

	Private Sub miSpacingHorizontal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miSpacingHorizontal.Click
		On Error GoTo ErrorHandler


		' spaceHorizontal runs on this instance, but it is still skipped when getCanvas returns
		' Nothing, as in the align handlers.
		If getCanvas Is Nothing Then Exit Sub
		spaceHorizontal()
		Exit Sub
ErrorHandler:
		Debugger.errorOut("DDCanvas:miSpacingHorizontal_Click", False, True, 0, Nothing)
	End Sub

	Private Sub miSpacingVertical_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miSpacingVertical.Click
		On Error GoTo ErrorHandler

		If getCanvas Is Nothing Then Exit Sub
		spaceVertical()

		Exit Sub
ErrorHandler:
		Debugger.errorOut("DDCanvas:miSpacingVertical_Click", False, True, 0, Nothing)
	End Sub

	Private Sub miPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miPaste.Click
		On Error GoTo ErrorHandler

		paste(Nothing)

		Exit Sub
ErrorHandler:
		Debugger.errorOut("DDCanvas:miPaste_Click", False, True, 0, Nothing)
	End Sub

	''' <summary>
	''' Undo and redo have no On Error handler, so an exception from them is not reported through
	''' errorOut.
	''' </summary>
	Private Sub miUndo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miUndo.Click
		undo()
	End Sub

	Private Sub miRedo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miRedo.Click
		redo()
	End Sub

	Private Sub miProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miProperties.Click
		On Error GoTo ErrorHandler

		showPropertyWindow()

		Exit Sub
ErrorHandler:
		Debugger.errorOut("DDCanvas:miProperties_Click", False, True, 0, Nothing)
	End Sub
    Public Overrides Sub showPropertyWindow()
        On Error GoTo ErrorHandler

        ' If no component lies under the last mouse-down point, reading ClickControl from the
        ' returned value can raise an error, which On Error routes to errorOut.
        Dim component As DDComponent = getComponentOverLocation(lastMouseDownLocation.X, lastMouseDownLocation.Y).ClickControl
        If Not component Is Nothing Then
            ' A component under the click shows its own property window, and the canvas window is
            ' then not opened.
            component.DdSubComponent1.showPropertyWindow()
            Exit Sub
        End If

        propertyWindow_DDSubComponent = New frmDDCanvas(Me)
        ' The canvas window is modal, with the parent form as owner. It is disposed explicitly
        ' because WinForms only hides a form shown with ShowDialog when it closes.
        propertyWindow_DDSubComponent.ShowDialog(Me.ParentForm)
        propertyWindow_DDSubComponent.Dispose()

        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:showPropertyWindow", False, True, 0, Nothing)
    End Sub
#End Region

    Public Sub setUnits(ByVal unitType As supportedUnits)
        On Error GoTo ErrorHandler

        If mUnits <> unitType Then
            mUnits = unitType
        End If
        ' Assigning showGridLines to itself runs its setter again while the new units are in
        ' effect, and Refresh then repaints.
        showGridLines = showGridLines
        Refresh()

        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:setUnits", False, True, 0, Nothing)
    End Sub

    Public Overrides ReadOnly Property Units() As supportedUnits
        Get
            Return mUnits
        End Get
    End Property

    ''' <summary>
    ''' Returns at once when the ratio is unchanged, unless force is True. For example, setZoom(1.5)
    ''' at 1.5 does nothing and setZoom(1.5, True) rebuilds everything. With no parent form, or a
    ''' hidden one, the ratio is not stored at all.
    ''' </summary>
    Public Sub setZoom(ByVal zoomRatio As Single, Optional ByVal force As Boolean = False)
        On Error GoTo ErrorHandler

        If mZoomRatio = zoomRatio And Not force Then Exit Sub

        If Me.ParentForm Is Nothing Then Exit Sub
        If Me.ParentForm.Visible = False Then Exit Sub

        ' zooming stays True only while the children and the canvas are re-sized, and it is
        ' cleared before the background is redrawn.
        zooming = True
        mZoomRatio = zoomRatio
        Dim child As DDComponent

        For Each child In containedDDComponents()

            ' Each self-assignment runs the setter again now that mZoomRatio holds the new value.
            ' The location read with False is written back through the True form of the property.
            child.DdSubComponent1.componentSize = child.DdSubComponent1.componentSize
            child.DdSubComponent1.componentLocation(True) = child.DdSubComponent1.componentLocation(False)
            ' Lines also recompute their start and end points after being resized and moved.
            If TypeOf child.DdSubComponent1 Is DDLine Then
                child.DdSubComponent1.fixStartAndEndPoints()
            End If

        Next

        ' The canvas re-applies its own size in the same way, so its dimensions follow the new
        ' ratio.
        componentSize = componentSize

        zooming = False

        updateBackground(True, True)

        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:setZoom", False, True, 0, Nothing)
    End Sub

    Public Overrides ReadOnly Property Zoom() As Single
        Get
            Return mZoomRatio
        End Get
    End Property

    ''' <summary>
    ''' Matches on orderedID, so when two nodes share an ID only the first one after the bottom is
    ''' unlinked. The list walked is the one held by getCanvas. For A→B→C, removing B stops the walk
    ''' at A and links A to C. Removing a missing D ends at C and shows a message box.
    ''' </summary>
    Public Sub removeFromLayeredList(ByVal itemToRemover As DDComponent)
        On Error GoTo ErrorHandler

        If getCanvas Is Nothing Then Exit Sub
        Dim currentComp As LayeredDDComponent = getCanvas.bottomDDComponent
        ' An empty list returns here, before metaFileValid is cleared.
        If currentComp Is Nothing Then Exit Sub

        If currentComp.component.orderedID = itemToRemover.orderedID Then
            ' If the bottom node was the only one, bottomDDComponent becomes Nothing.
            getCanvas.bottomDDComponent = getCanvas.bottomDDComponent.nextComponentForward
        Else
            Dim foundit As Boolean = False

            Do While Not currentComp.nextComponentForward Is Nothing And foundit = False
                If currentComp.nextComponentForward.component.orderedID = itemToRemover.orderedID Then foundit = True
                If foundit = False Then currentComp = currentComp.nextComponentForward
            Loop
            If Not currentComp.nextComponentForward Is Nothing Then
                If currentComp.nextComponentForward.component.orderedID = itemToRemover.orderedID Then

                    If Not currentComp.nextComponentForward.nextComponentForward Is Nothing Then
                        currentComp.nextComponentForward = currentComp.nextComponentForward.nextComponentForward

                    Else
                        currentComp.nextComponentForward = Nothing
                    End If
                End If
            Else
                MsgBox("Error: Component Not Found - can not remove (DDCanvas:removeFromLayerList)")

            End If
        End If

        ' metaFileValid is cleared after every non-empty attempt, including one where the
        ' component was not found.
        metaFileValid = False

        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDCanvas:removeFromLayeredList", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Appends at the forward, topmost end of this instance's own list and returns orderItemsCount
    ''' after the increment. For example, the third item added returns 3. When the item's
    ''' sub-component is this canvas, nothing is added and the function returns 0, the Integer
    ''' default. Removal in this file does not lower the count.
    ''' </summary>
    Public Function addToLayeredList(ByVal itemToAdd As DDComponent) As Integer
        On Error GoTo ErrorHandler

        If Not Me Is itemToAdd.DdSubComponent1 Then
            If bottomDDComponent Is Nothing Then
                bottomDDComponent = New LayeredDDComponent(itemToAdd)

            Else
                Dim p As LayeredDDComponent = bottomDDComponent

                ' The list keeps no tail pointer, so each append walks every node.
                While Not p.nextComponentForward Is Nothing
                    p = p.nextComponentForward
                End While

                p.nextComponentForward = New LayeredDDComponent(itemToAdd)
            End If

            orderItemsCount += 1
            addToLayeredList = orderItemsCount
        End If
        Exit Function
ErrorHandler:
        Debugger.errorOut("DDCanvas:addToLayeredList", False, True, 0, Nothing)
    End Function

    ''' <summary>
    ''' Builds a new 1-based Collection from the bottom of the list to the front. It is empty when
    ''' the list has no nodes and Nothing when there is no canvas.
    ''' </summary>
    Public ReadOnly Property layeredDDComponents() As Collection
        Get
            If getCanvas Is Nothing Then Return Nothing
            Dim r As New Collection
            Dim currentComp As LayeredDDComponent = getCanvas.bottomDDComponent

            If Not currentComp Is Nothing Then
                r.Add(currentComp.component)
                Do While Not currentComp.nextComponentForward Is Nothing
                    currentComp = currentComp.nextComponentForward
                    r.Add(currentComp.component)
                Loop
            End If

            Return r
        End Get
    End Property

    Private Sub DDCanvas_Resize(ByVal sender As Object, ByVal e As System.EventArgs)

        ' A resize makes the stored metafile invalid before the background is rebuilt.
        metaFileValid = False
        updateBackground(False, False)

    End Sub

    Private Sub cmCanvas_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmCanvas.Popup
        ' Aligning needs more than one selected component. Undo, redo and paste are enabled only
        ' when their lists or the clipboard hold something.
        If Me.selectedDDComponents().Count > 1 Then
            miAlign.Enabled = True
        Else
            miAlign.Enabled = False
        End If
        If undoListCount = 0 Then
            miUndo.Enabled = False
        Else
            miUndo.Enabled = True
        End If
        If redoListCount = 0 Then
            miRedo.Enabled = False
        Else
            miRedo.Enabled = True
        End If
        If isClipboardFull Then
            miPaste.Enabled = True
        Else
            miPaste.Enabled = False
        End If
        ' Spacing is enabled only when canExecuteAnEvenSpacingOperation reports that the current
        ' selection allows it.
        If canExecuteAnEvenSpacingOperation() Then
            miSpacing.Enabled = True
        Else
            miSpacing.Enabled = False
        End If
    End Sub

    Private Sub DDCanvas_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim scrollBarAmount As Integer
        ' One wheel notch has a Delta of 120, so with three scroll lines the amount is 120*3/120 =
        ' 3. CInt rounds, so a Delta of 40 gives 1. Turning the wheel forward gives a positive
        ' Delta, which is subtracted, so the scroll value falls.
        scrollBarAmount = CInt(e.Delta * SystemInformation.MouseWheelScrollLines / 120)

        ' The amount is clamped to the scroll bar's range. scrollAtMin_neg_Or_Max_pos holds 1 at
        ' the maximum and -1 at the minimum, so further turns against the same limit do not scroll
        ' or redraw again.
        If DesignSpaceParent.VScrollBar1.Value - scrollBarAmount > DesignSpaceParent.VScrollBar1.Maximum Then
            DesignSpaceParent.VScrollBar1.Value = DesignSpaceParent.VScrollBar1.Maximum
            If scrollAtMin_neg_Or_Max_pos <> 1 Then
                scrollAtMin_neg_Or_Max_pos = 1
                DesignSpaceParent.VScrollBar1_Scroll(Nothing, Nothing)
                updateBackground(True, False)
            End If
        ElseIf DesignSpaceParent.VScrollBar1.Value - scrollBarAmount < DesignSpaceParent.VScrollBar1.Minimum Then
            DesignSpaceParent.VScrollBar1.Value = DesignSpaceParent.VScrollBar1.Minimum
            If scrollAtMin_neg_Or_Max_pos <> -1 Then
                scrollAtMin_neg_Or_Max_pos = -1
                DesignSpaceParent.VScrollBar1_Scroll(Nothing, Nothing)
                updateBackground(True, False)
            End If
        Else
            ' Within range, the value moves by the full amount. The flag is reset to 0, so a later
            ' turn that reaches a limit scrolls and redraws once.
            DesignSpaceParent.VScrollBar1.Value -= scrollBarAmount
            Dim thisTop As Single = (DesignSpaceParent.VScrollBar1.Value / getCanvasGraphicsGDI.DpiY) / Zoom
            DesignSpaceParent.VScrollBar1_Scroll(Nothing, Nothing)
            scrollAtMin_neg_Or_Max_pos = 0
            updateBackground(True, False)
        End If


    End Sub

End Class
