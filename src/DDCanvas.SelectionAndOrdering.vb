' Implements editing commands for a canvas of components: vertical spacing, selection, deletion,
' dragging, rotation, z-order changes, and hit-testing a point against components and their resize
' handles. Most commands collect the selected components other than the canvas itself and record
' them with saveComponentsState or saveOrdering before changing anything. They then clear
' metaFileValid and call validateSettings and updateBackground or Refresh to redraw. A drag is a
' series of moveSelected calls that only draw and store a pending location, followed by
' dropSelected, which commits it; haveSavedInitialState makes the state record happen once per
' drag. Graphics objects for the control and its offscreen bitmap are cached and rebuilt when the
' zoom or control size changes.
#Region "Imports"

Imports System
Imports System.Collections
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO.File
Imports System.ComponentModel

#End Region

Partial Public Class DDCanvas
    Inherits DDSubComponent

#Region "Public instance variables"

    'Optimizations, only reacquire DPI information when necessary
#End Region

#Region "Private instance variables"
#End Region

#Region "Public Methods"

#Region "Aligmnent and Spacing"
    ''' <summary>
    ''' Spaces the selected components vertically. The topmost component and the one with the lowest
    ''' bottom edge stay fixed as anchors, and the rest are placed between them with equal gaps. If
    ''' the canvas is among the selection, every other selected component is spread over the full
    ''' canvas height instead.
    ''' </summary>
    Public Sub spaceVertical()
        On Error GoTo hell

        ' Returns without saving state or moving anything when the guard refuses the operation.
        If Not Me.canExecuteAnEvenSpacingOperation Then Exit Sub

        Dim tDistributionType As spacingTypes
        Dim tMaxBottom As DDSubComponent
        Dim tMinTop As DDSubComponent
        Dim tPreSelectedComponents As Collection
        Dim tCanvasSelected As Boolean
        Dim tSelectedComponents As Collection
        Dim tTotalHeight As Single
        Dim tNumberOfGaps As Integer
        Dim tHeightBetweenBottomAndTop As Single
        Dim tComponentHeight As Single
        Dim tAddDistance As Single
        Dim tStartPosition As Single
        Dim tThisComponent As DDComponent
        Dim tComponent As DDSubComponent
        Dim tTopmostIndex As Integer
        Dim tI As Integer
        Dim tJ As Integer
        ' Equal gaps between edges is the default; the mode changes below only when the components
        ' cannot fit even with overlap.
        tDistributionType = spacingTypes.equalSpacing

        tPreSelectedComponents = New Collection
        tCanvasSelected = False
        ' The canvas's own wrapper is never moved. It only switches the operation to whole-canvas
        ' mode.
        For Each tThisComponent In selectedDDComponents()
            If Not TypeOf tThisComponent.DdSubComponent1 Is DDCanvas Then
                tPreSelectedComponents.Add(tThisComponent.DdSubComponent1)
            Else
                tCanvasSelected = True
            End If
        Next
        ' The positions are recorded before any componentTop is changed, so the saved state holds
        ' the original layout.
        Me.saveComponentsState(tPreSelectedComponents, actionTypes.canvasChangeDDComponentState)

        ' Collection indexes start at 1. This step needs at least one non-canvas component; with
        ' none, Item(1) raises an error and control goes to the error handler.
        tMinTop = tPreSelectedComponents.Item(1)
        tMaxBottom = tPreSelectedComponents.Item(1)

        ' In canvas mode both anchors stay on the first item and are unused. Every component is
        ' then kept in the set to be moved.
        If Not tCanvasSelected Then
            For Each tComponent In tPreSelectedComponents
                If tMinTop.componentTop > tComponent.componentTop Then tMinTop = tComponent
                ' The bottom anchor is chosen by bottom edge (top + height), not by top. A tall
                ' component that starts high can therefore be both anchors.
                If tMaxBottom.componentTop + tMaxBottom.componentHeight < tComponent.componentTop + tComponent.componentHeight Then
                    tMaxBottom = tComponent
                End If
            Next
        End If

        tSelectedComponents = New Collection
        For Each tComponent In tPreSelectedComponents
            ' Anchors are left out of the set to be moved, and tTotalHeight sums only the heights
            ' that will be repositioned.
            If tCanvasSelected Or (Not tMinTop Is tComponent And Not tMaxBottom Is tComponent) Then
                tSelectedComponents.Add(tComponent)
                tTotalHeight += tComponent.componentHeight
            End If
        Next

        'Determine how much total space we have to work with & figure out what to do with it
        tStartPosition = tMinTop.componentTop + tMinTop.componentHeight
        ' Spans from the top anchor's top edge to the bottom anchor's bottom edge. For example,
        ' anchors at top 0 height 10 and top 90 height 10 give 100.
        tHeightBetweenBottomAndTop = Math.Abs(tMaxBottom.componentTop + tMaxBottom.componentHeight - tMinTop.componentTop)

        If tCanvasSelected Then
            tStartPosition = 0
            tHeightBetweenBottomAndTop = getCanvas.componentHeight
        Else
            ' When one component is both anchors, it encloses all the others. They are then spaced
            ' inside its own extent, starting from its top.
            If tMinTop Is tMaxBottom Then
                tStartPosition = tMinTop.componentTop
                tHeightBetweenBottomAndTop = tMinTop.componentHeight
            Else
                ' Both anchor heights are added so that span minus total height is the free space.
                ' For example, span 100, anchors 10 and 10 and one middle item of 20 give total
                ' 40.
                tTotalHeight = tTotalHeight + tMinTop.componentHeight + tMaxBottom.componentHeight
            End If
        End If

        ' With n components between two boundaries there are n + 1 gaps. In the example above,
        ' gaps = 2 and tAddDistance = (100 - 40) / 2 = 30, so the middle item lands at top 40.
        tNumberOfGaps = tSelectedComponents.Count + 1
        tAddDistance = (tHeightBetweenBottomAndTop - tTotalHeight) / tNumberOfGaps

        ' A negative distance means the components must overlap to fit. Equal spacing is kept
        ' unless the overlap would exceed a component's own height.
        If tAddDistance < 0 Then
            For Each tComponent In tSelectedComponents
                If Math.Abs(tAddDistance) > tComponent.componentHeight Then
                    ' Switches to stepping the tops evenly, ignoring heights. For example, anchors
                    ' at 0 and 20 with height 30 each give span 50. One middle item of height 4
                    ' then gives distance (50 - 64) / 2 = -7, which exceeds 4. The new step is (50
                    ' - 4) / 2 = 23, placing it at top 23.
                    tDistributionType = spacingTypes.distributeItemEvenly
                    If Not tCanvasSelected And Not tMinTop Is tMaxBottom Then tStartPosition = tMinTop.componentTop
                    For Each tCandidate As DDSubComponent In tSelectedComponents
                        ' tComponentHeight starts at zero and ends as the tallest selected height.
                        ' Repeating this for several qualifying components gives the same value.
                        If tComponentHeight < tCandidate.componentHeight Then tComponentHeight = tCandidate.componentHeight
                    Next
                    tAddDistance = (tHeightBetweenBottomAndTop - tComponentHeight) / tNumberOfGaps
                End If
            Next
        End If

        ' This is a selection sort by current top. Each pass places the highest remaining
        ' component and removes it, so the original vertical order is kept.
        While tSelectedComponents.Count > 0
            tTopmostIndex = 0
            For tI = 1 To tSelectedComponents.Count
                If tI = 1 Then
                    tTopmostIndex = tI
                Else
                    If DirectCast(tSelectedComponents.Item(tI), DDSubComponent).componentTop < DirectCast(tSelectedComponents.Item(tTopmostIndex), DDSubComponent).componentTop Then
                        tTopmostIndex = tI
                    End If
                End If
            Next
            ' The placed component is removed right after, so its new top does not affect later
            ' passes.
            DirectCast(tSelectedComponents.Item(tTopmostIndex), DDSubComponent).componentTop = tStartPosition + tAddDistance
            If tDistributionType = spacingTypes.equalSpacing Then
                ' In equal spacing the next start is the bottom of the component just placed. In
                ' the distribute mode only the step is added, so tops advance by a fixed amount.
                tStartPosition = tStartPosition + tAddDistance + DirectCast(tSelectedComponents.Item(tTopmostIndex), DDSubComponent).componentHeight
            Else
                tStartPosition = tStartPosition + tAddDistance
            End If
            tSelectedComponents.Remove(tTopmostIndex)
        End While

        'Clean Up
        For tJ = 1 To tPreSelectedComponents.Count
            tPreSelectedComponents.Remove(1)
        Next
        tPreSelectedComponents = Nothing

        helpAlign()
        Exit Sub
hell:
        Debugger.errorOut("DDCanvas:alignVerticalRightto", False, True, 0, Nothing)
    End Sub

#End Region

#Region "Selection"
    ''' <summary>
    ''' Clears the selection state and hides the wrapper of every selected non-canvas component,
    ''' then tells listeners the selection changed.
    ''' </summary>
    Public Sub unSelectAll()
        On Error GoTo hell

        ' The line flag is cleared before the empty check, so it resets even when nothing is
        ' selected.
        mIsLineSelected = False
        If selectedDDComponents.Count = 0 Then Exit Sub

        If ParentDDComponent.Selected Then ParentDDComponent.Selected = False
        Dim tThisComponent As DDComponent
        For Each tThisComponent In selectedDDComponents()
            If tThisComponent.Selected Then tThisComponent.Selected = False
            ' Only non-canvas wrappers are hidden; the canvas's own wrapper stays visible.
            If Not TypeOf tThisComponent.DdSubComponent1 Is DDCanvas Then tThisComponent.Visible = False
        Next tThisComponent
        ' Clearing metaFileValid makes the next paint rebuild the picture without the selection.
        metaFileValid = False

        RaiseEvent SelectedObjectChange()
        Exit Sub
hell:
        Debugger.errorOut("DDCanvas:unSelectAll", False, True, 0, Nothing)
    End Sub

#End Region

#Region "Deletion"
    ''' <summary>
    ''' Deletes every selected component except the canvas, then revalidates, redraws and raises the
    ''' selection-change event.
    ''' </summary>
    Public Sub deleteSelected()
        On Error GoTo hell
        mIsLineSelected = False
        Dim tThisComponent As DDComponent
        Dim tSelectedComponents As New Collection
        Dim tComponent As DDSubComponent
        Dim tCounter As Integer
        For Each tThisComponent In selectedDDComponents()
            If Not TypeOf tThisComponent.DdSubComponent1 Is DDCanvas Then tSelectedComponents.Add(tThisComponent.DdSubComponent1)
        Next
        ' The components are recorded under canvasAddDDComponent while they still exist. Recording
        ' after deleteMe would have nothing to capture. Nothing is recorded when only the canvas
        ' was selected.
        If tSelectedComponents.Count > 0 Then saveComponentsState(tSelectedComponents, actionTypes.canvasAddDDComponent)

        For Each tComponent In tSelectedComponents
            ' One ActionOccured event is raised per component, naming it before it is removed.
            RaiseEvent ActionOccured("Deleting " & tComponent.NodeName)
            tComponent.deleteMe()
        Next

        For tCounter = 1 To tSelectedComponents.Count
            tSelectedComponents.Remove(1)
        Next

        tSelectedComponents = Nothing

        metaFileValid = False
        ' Revalidation and the background update run even when nothing was deleted.
        validateSettings(True)
        updateBackground(False, False)

        Me.Refresh()

        RaiseEvent SelectedObjectChange()
        Exit Sub
hell:
        Debugger.errorOut("DDCanvas:deleteSelected", False, True, 0, Nothing)
    End Sub

#End Region

    ''' <summary>
    ''' Finds the component under a point and, if that component is selected, which of its handles
    ''' was hit. The result is a ClickedVirtualControl; its component is Nothing when no component
    ''' contains the point.
    ''' </summary>
    Public Function getComponentOverLocation(ByVal dx As Single, ByVal dy As Single) As ClickedVirtualControl
        Dim tThisLeft As Single
        Dim tThisTop As Single
        Dim tThisWidth As Single
        Dim tThisHeight As Single
        Dim tDDLine As DDLine

        Dim tResult As DDComponent = Nothing
        Dim tHandle As ClickedVirtualControl.HandleTypes = ClickedVirtualControl.HandleTypes.None

        ' The point arrives in visible coordinates. Adding the scroll offset scaled by Zoom moves
        ' it into the coordinates that component bounds use.
        dx = dx + (Me.DesignSpaceParent.ScrollX_Offset_px * Me.Zoom)
        dy = dy + (Me.DesignSpaceParent.ScrollY_Offset_px * Me.Zoom)

        For Each tThisComponent As DDComponent In Me.layeredDDComponents()
            With tThisComponent
                tThisLeft = .Left
                tThisTop = .Top
                tThisWidth = .Width
                tThisHeight = .Height
            End With
            If tThisComponent.isLine Then
                tDDLine = DirectCast(tThisComponent.DdSubComponent1, DDLine)
                If tDDLine.isVertical() Then
                ElseIf tDDLine.isHorizontal() Then
                End If
            End If
            ' Bounds are tested strictly with a 1-pixel shift. For left 10 and width 20, dx must
            ' lie strictly between 11 and 31.
            If tThisLeft + 1 < dx And (tThisLeft + tThisWidth + 1) > dx AndAlso tThisTop + 1 < dy And (tThisTop + tThisHeight + 1) > dy Then
                Dim tHitHandle As New ClickedVirtualControl.HandleTypes
                tHitHandle = ClickedVirtualControl.HandleTypes.None
                ' Handles exist only on selected components. An unselected hit always reports
                ' HandleTypes.None.
                If tThisComponent.Selected Then
                    ' Line endpoints are tested before the rectangle handles, so a click on an
                    ' endpoint grip is never taken as a corner.
                    If tThisComponent.isLine And dx > tThisComponent.originPoint.Location.X And dx < tThisComponent.originPoint.Location.X + tThisComponent.originPoint.Width And dy > tThisComponent.originPoint.Location.Y And dy < tThisComponent.originPoint.Location.Y + tThisComponent.originPoint.Height Then
                        tHitHandle = ClickedVirtualControl.HandleTypes.originPointLineHandle
                    ElseIf tThisComponent.isLine And dx > tThisComponent.endPoint.Location.X And dx < tThisComponent.endPoint.Location.X + tThisComponent.endPoint.Width And dy > tThisComponent.endPoint.Location.Y And dy < tThisComponent.endPoint.Location.Y + tThisComponent.endPoint.Height Then
                        tHitHandle = ClickedVirtualControl.HandleTypes.endPointLineHandle
                    ElseIf dx < tThisLeft + tThisComponent.ldd.Width And dy <= tThisTop + tThisComponent.ldd.Height Then
                        tHitHandle = ClickedVirtualControl.HandleTypes.TopLeftHandle
                    ElseIf dy <= tThisTop + tThisComponent.ldd.Height And ((tThisLeft + tThisWidth) - dx <= (tThisComponent.ldd.Width / 2)) Then
                        tHitHandle = ClickedVirtualControl.HandleTypes.TopRightHandle
                    ElseIf (tThisLeft + tThisWidth - (tThisComponent.ldd.Width / 2) - 1) <= dx And (tThisTop + tThisHeight - (tThisComponent.ldd.Height / 2) - 1) <= dy Then
                        tHitHandle = ClickedVirtualControl.HandleTypes.BottomRightHandle
                    ElseIf dx > tThisLeft + 2 And dx < tThisLeft + tThisComponent.ldd.Width And (tThisTop + tThisHeight - (tThisComponent.ldd.Height / 2) - 1) <= dy Then
                        tHitHandle = ClickedVirtualControl.HandleTypes.BottomLeftHandle
                    ElseIf (tThisLeft + (tThisWidth / 2) - (tThisComponent.ldd.Width / 2) < dx) And (tThisLeft + (tThisWidth / 2) + (tThisComponent.ldd.Width / 2) >= dx) And dy <= tThisTop + tThisComponent.ldd.Height Then
                        tHitHandle = ClickedVirtualControl.HandleTypes.TopHandle
                    ElseIf dx < tThisLeft + tThisComponent.ldd.Width And (tThisTop + (tThisHeight / 2) - (tThisComponent.ldd.Height / 2) <= dy) And (tThisTop + (tThisHeight / 2) + (tThisComponent.ldd.Height / 2) >= dy) Then
                        tHitHandle = ClickedVirtualControl.HandleTypes.LeftHandle
                    ElseIf (tThisLeft + (tThisWidth / 2) - (tThisComponent.ldd.Width / 2) < dx) And (tThisLeft + (tThisWidth / 2) + (tThisComponent.ldd.Width / 2) >= dx) And (tThisTop + tThisHeight - (tThisComponent.ldd.Height / 2) - 1) <= dy Then
                        tHitHandle = ClickedVirtualControl.HandleTypes.BottomHandle
                    ElseIf (tThisTop + (tThisHeight / 2) - (tThisComponent.ldd.Height / 2) <= dy) And (tThisTop + (tThisHeight / 2) + (tThisComponent.ldd.Height / 2) >= dy) And (tThisLeft + tThisWidth - (tThisComponent.ldd.Width / 2) - 1) <= dx Then
                        tHitHandle = ClickedVirtualControl.HandleTypes.RightHandle
                    End If
                End If

                'If this is the first component detected then add that
                '  to the viral control.  If there are multiple then
                '  select the smallest one as it is "on top."
                If tResult Is Nothing Then
                    tResult = tThisComponent
                    tHandle = tHitHandle
                Else
                    ' A later hit replaces the current one only while the current one has no
                    ' handle. It wins if it is no larger in area or if it hit a handle. For
                    ' example, a 100x50 hit followed by a 20x10 hit selects the 20x10 one. Once a
                    ' handle hit is held, no later component replaces it.
                    If (tResult.Width * tResult.Height >= tThisComponent.Width * tThisComponent.Height And tHandle = ClickedVirtualControl.HandleTypes.None) Or (tHitHandle <> ClickedVirtualControl.HandleTypes.None And tHandle = ClickedVirtualControl.HandleTypes.None) Then
                        tResult = tThisComponent
                        tHandle = tHitHandle
                    End If
                End If
            End If

        Next tThisComponent
        Return New ClickedVirtualControl(tResult, tHandle)
    End Function

    ''' <summary>
    ''' Refreshes the canvasGraphics field from the cached GDI object each time it is read, so both
    ''' refer to the same instance.
    ''' </summary>
    Private ReadOnly Property getCanvasGraphics() As System.Drawing.Graphics
        Get
            canvasGraphics = getCanvasGraphicsGDI()
            Return canvasGraphics
        End Get
    End Property

    Private Sub ReleaseCanvasGraphics()
    End Sub

    ''' <summary>
    ''' Returns one cached Graphics for the control, made with CreateGraphics. It is rebuilt, and
    ''' the old one disposed, when Zoom or the control's Width or Height differ from the values
    ''' stored at creation. Callers share this instance, so only ReleaseCanvasGraphicsGDI should
    ''' dispose it.
    ''' </summary>
    Public ReadOnly Property getCanvasGraphicsGDI() As System.Drawing.Graphics
        Get
            If canvasGraphicsGDI Is Nothing Then
                canvasGraphicsGDIGoodAtZoom = Zoom
                canvasGraphicsGDI = Me.CreateGraphics
                Me.cachedWidthofMe = Me.Width
                Me.cachedHeightofMe = Me.Height
            ElseIf canvasGraphicsGDIGoodAtZoom <> Zoom Then
                canvasGraphicsGDIGoodAtZoom = Zoom
                canvasGraphicsGDI.Dispose()
                canvasGraphicsGDI = Me.CreateGraphics
                Me.cachedWidthofMe = Me.Width
                Me.cachedHeightofMe = Me.Height
            ElseIf Me.cachedWidthofMe <> Me.Width Or Me.cachedHeightofMe <> Me.Height Then
                canvasGraphicsGDIGoodAtZoom = Zoom
                canvasGraphicsGDI.Dispose()
                canvasGraphicsGDI = Me.CreateGraphics
                Me.cachedWidthofMe = Me.Width
                Me.cachedHeightofMe = Me.Height
            End If
            Return canvasGraphicsGDI
        End Get
    End Property

    ''' <summary>
    ''' Same caching scheme as the on-screen Graphics, but it draws into mDoubleBackGroundBMP. Its
    ''' size check uses the control's Width and Height, kept in separate cached fields.
    ''' </summary>
    Public ReadOnly Property getCanvasOffscreenGraphicsGDI() As System.Drawing.Graphics
        Get
            If canvasOffscreenGraphicsGDI Is Nothing Then
                canvasOffscreenGraphicsGDIGoodAtZoom = Zoom
                canvasOffscreenGraphicsGDI = Graphics.FromImage(mDoubleBackGroundBMP)
                Me.cachedWidthofMeOffscreen = Me.Width
                Me.cachedHeightofMeOffscreen = Me.Height
            ElseIf canvasOffscreenGraphicsGDIGoodAtZoom <> Zoom Then
                canvasOffscreenGraphicsGDIGoodAtZoom = Zoom
                canvasOffscreenGraphicsGDI.Dispose()
                canvasOffscreenGraphicsGDI = Graphics.FromImage(mDoubleBackGroundBMP)
                Me.cachedWidthofMeOffscreen = Me.Width
                Me.cachedHeightofMeOffscreen = Me.Height
            ElseIf Me.cachedWidthofMeOffscreen <> Me.Width Or Me.cachedHeightofMeOffscreen <> Me.Height Then
                canvasOffscreenGraphicsGDIGoodAtZoom = Zoom
                canvasOffscreenGraphicsGDI.Dispose()
                canvasOffscreenGraphicsGDI = Graphics.FromImage(mDoubleBackGroundBMP)
                Me.cachedWidthofMeOffscreen = Me.Width
                Me.cachedHeightofMeOffscreen = Me.Height
            End If
            Return canvasOffscreenGraphicsGDI
        End Get
    End Property

    ''' <summary>
    ''' Disposes the cached on-screen Graphics and sets the field to Nothing, so the next read of
    ''' getCanvasGraphicsGDI creates a new one. The offscreen Graphics is left alone.
    ''' </summary>
    Public Sub ReleaseCanvasGraphicsGDI()
        If canvasGraphicsGDI IsNot Nothing Then
            canvasGraphicsGDI.Dispose()
        End If
        canvasGraphicsGDI = Nothing
    End Sub

#Region "Moving"
    ''' <summary>
    ''' Draws the selected draggable components displaced by dx, dy and records where each should
    ''' land. It does not change componentLocation; dropSelected commits it.
    ''' </summary>
    Public Sub moveSelected(ByVal dx As Single, ByVal dy As Single)

        Try

            ' A zero offset leaves everything, including the saved-state flag, unchanged.
            If dx = 0 And dy = 0 Then Exit Sub ' Nothing to do

            ' Only the first move of a drag records the starting positions. dropSelected clears
            ' the flag so the next drag records again.
            If Not haveSavedInitialState Then
                Dim tSelectedComponents As New Collection

                For Each tThisComponent As DDComponent In Me.selectedDDComponents
                    If Not TypeOf tThisComponent.DdSubComponent1 Is DDCanvas Then
                        tSelectedComponents.Add(tThisComponent.DdSubComponent1)
                    End If
                Next

                If tSelectedComponents.Count > 0 Then
                    Me.saveComponentsState(tSelectedComponents, actionTypes.canvasChangeDDComponentState)
                End If

                For tCounter As Integer = 1 To tSelectedComponents.Count
                    tSelectedComponents.Remove(1)
                Next

                tSelectedComponents = Nothing
            End If

            haveSavedInitialState = True

            ' The first move of a drag sets updatenow; later moves in the same drag do not.
            If draggingItems = False Then
                updatenow = True 'Always update on first run through
            End If
            draggingItems = True

            Dim tCG As Graphics = Me.getCanvasGraphics
            Dim tG As Graphics = Nothing
            Dim tOG As Graphics = Nothing
            ' With GDI rendering, drawing goes to the offscreen bitmap and is copied to the
            ' control in one DrawImage. Otherwise it draws straight on the control.
            If RenderingMethod = RenderingTypes.GDI Then
                tOG = Me.getCanvasOffscreenGraphicsGDI
                tG = tOG
            Else
                tG = tCG
            End If

            ' Walks the selection from its last item to its first.
            For tIndex As Integer = Me.selectedDDComponents.Count To 1 Step -1
                Dim tDDComponent As DDComponent = Me.selectedDDComponents.Item(tIndex)
                If tDDComponent.isDraggable Then
                    With tDDComponent.DdSubComponent1
                        .drawStretched(tG, True, 0, 0, -dx, -dy, tG.DpiX, tG.DpiY)
                        ' The pending location is built from the unchanged componentLeft and
                        ' componentTop, so dx and dy are offsets from the drag's start, not
                        ' increments. For a component at left 50, moves of (10, 0) and then (25,
                        ' 0) leave a pending left of 75.
                        .locationToUpdateOnNextDrawing = New exactPoint(.componentLeft + dx, .componentTop + dy)
                        ' Clearing the pending size means a drop only repositions and never
                        ' resizes.
                        .sizeToUpdateOnNextDrawing = Nothing
                        tDDComponent.refreshHandles(tG, False)
                    End With
                End If
            Next

            ' tOG is set only on the GDI path, so the copy to screen happens only there.
            If tOG IsNot Nothing Then
                tCG.DrawImage(Me.mDoubleBackGroundBMP, 0, 0)
            End If

            ReleaseCanvasGraphics()

        Catch ex As Exception
            Dim tInnerMessage As String = ""
            If ex.InnerException IsNot Nothing Then tInnerMessage = ex.InnerException.Message
            ' The inner exception message is added in parentheses to help trace failures raised
            ' inside drawing calls.
            Debugger.errorOut("DDCanvas:moveSelected" & ex.Message & "(" & tInnerMessage & ")", False, True, 0, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Ends a drag: one last moveSelected with the final offset, then applies each pending location
    ''' and valid pending size, and resets the drag state.
    ''' </summary>
    Public Sub dropSelected(ByVal dx As Single, ByVal dy As Single)
        moveSelected(dx, dy)
        For Each tDDComponent As DDComponent In getCanvas.selectedDDComponents()
            If tDDComponent.isDraggable Then
                With tDDComponent.DdSubComponent1
                    ' Layout is suspended on both the wrapper and the component so the location
                    ' and size changes apply together before one relayout.
                    tDDComponent.SuspendLayout()
                    .SuspendLayout()
                    If .locationToUpdateOnNextDrawing IsNot Nothing Then
                        .componentLocation = .locationToUpdateOnNextDrawing
                        .locationToUpdateOnNextDrawing = Nothing
                    End If
                    ' A pending size is applied only when both width and height are non-zero.
                    ' After a plain drag it is Nothing, so nothing is resized.
                    If .sizeToUpdateOnNextDrawing IsNot Nothing AndAlso (.sizeToUpdateOnNextDrawing.width <> 0 And .sizeToUpdateOnNextDrawing.height <> 0) Then
                        .componentSize = .sizeToUpdateOnNextDrawing
                        .sizeToUpdateOnNextDrawing = Nothing
                    End If
                    .ResumeLayout(True)
                    tDDComponent.ResumeLayout(True)
                End With
            End If
        Next
        draggingItems = False
        ' The label is drawn again with the parts at their new places.
        metaFileValid = False
        Me.endFastRedrawBackground()
        Me.Refresh()
        ' Clearing this flag last makes the next drag record its starting state again.
        haveSavedInitialState = False
    End Sub

    ''' <summary>
    ''' Passes a non-zero drag offset to moveSelected under this method's own error handler.
    ''' </summary>
    Public Sub dragSelected(ByVal dx As Single, ByVal dy As Single)
        On Error GoTo hell

        If dx <> 0 Or dy <> 0 Then
            moveSelected(dx, dy)
        End If
        Exit Sub
hell:
        Debugger.errorOut("DDCanvas:moveSelected", False, True, 0, Nothing)
    End Sub

#End Region


    ''' <summary>
    ''' Rotates each selected non-canvas component by the given angle after recording their state,
    ''' then revalidates and redraws the canvas.
    ''' </summary>
    Public Sub rotateSelected(ByVal ang As RotationAngles)
        On Error GoTo hell
        Me.Cursor = Cursors.WaitCursor
        Dim tThisComponent As DDComponent
        Dim tSelectedComponents As New Collection
        Dim tCounter As Integer
        For Each tThisComponent In selectedDDComponents()
            ' Both the Selected flag and the type are checked, so only currently selected
            ' non-canvas components are recorded and rotated.
            If tThisComponent.Selected And Not TypeOf tThisComponent.DdSubComponent1 Is DDCanvas Then
                tSelectedComponents.Add(tThisComponent.DdSubComponent1)
            End If
        Next
        If tSelectedComponents.Count > 0 Then saveComponentsState(tSelectedComponents, actionTypes.canvasChangeDDComponentState)

        For tCounter = 1 To tSelectedComponents.Count
            tSelectedComponents.Remove(1)
        Next

        tSelectedComponents = Nothing


        For Each tThisComponent In selectedDDComponents()
            If tThisComponent.Selected And Not TypeOf tThisComponent.DdSubComponent1 Is DDCanvas Then
                ' Lines are not rotated by 180 degrees; every other angle, and every non-line
                ' component, is rotated.
                If Not (tThisComponent.isLine And ang = RotationAngles.angle_180) Then
                    tThisComponent.rotate(ang, True)
                    ' Each rotated component's own picture is invalidated along with the canvas's,
                    ' so both are rebuilt.
                    tThisComponent.DdSubComponent1.metaFileValid = False
                End If
            End If
        Next
        metaFileValid = False
        validateSettings(True, True)
        updateBackground(True, False)
        Me.Cursor = Cursors.Default
        Exit Sub
hell:
        Debugger.errorOut("DDCanvas:rotateSelected", False, True, 0, Nothing)
    End Sub

#Region "Ordering"

#Region "BackWard Commands"
    ''' <summary>
    ''' Sends every selected component toward the back, unless one of them is already the bottom
    ''' component. In that case nothing is recorded or moved.
    ''' </summary>
    Public Sub sendSelectedToBack()
        On Error GoTo hell
        Me.Cursor = Cursors.WaitCursor
        Dim tThisComponent As DDComponent
        Dim tSelectedComponents As New ArrayList

        For Each tThisComponent In Me.layeredDDComponents
            If tThisComponent.Selected Then
                ' Inserting at index 0 reverses the back-to-front order, so the frontmost selected
                ' component is moved first.
                tSelectedComponents.Insert(0, tThisComponent)
                ' The check runs inside the collecting loop and leaves at the first match, before
                ' saveOrdering, so a refused command leaves no ordering record.
                If tThisComponent.orderedID = bottomDDComponent.component.orderedID Then
                    'No point in wasting the users time with effort that isn't going to get them thier desired result
                    tSelectedComponents.Clear()
                    tSelectedComponents = Nothing
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            End If
        Next

        If tSelectedComponents.Count > 0 Then saveOrdering()

        For Each tThisComponent In tSelectedComponents
            tThisComponent.orderingMoveBack()
        Next

        tSelectedComponents.Clear()
        tSelectedComponents = Nothing
        validateSettings(True)
        updateBackground(True, False)

        Me.Cursor = Cursors.Default
        Exit Sub
hell:
        Debugger.errorOut("DDCanvas:sendSelectedToBack", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Moves each selected component one step back. It uses two passes: the first refuses the whole
    ''' command if any selected component is at the bottom, the second moves them.
    ''' </summary>
    Public Sub sendSelectedBackward()
        On Error GoTo hell
        Me.Cursor = Cursors.WaitCursor

        Dim tThisComponent As DDComponent
        Dim tCanMove As Boolean = False


        For Each tThisComponent In Me.layeredDDComponents
            If tThisComponent.Selected Then
                ' Leaving here restores the cursor because the error handler's path does not.
                If tThisComponent.orderedID = bottomDDComponent.component.orderedID Then
                    Me.Cursor = Cursors.Default
                    Exit Sub
                Else
                    tCanMove = True
                End If
            End If
        Next

        If tCanMove Then
            saveOrdering()
        End If

        ' Unlike sendSelectedToBack, the moves run in layer order without reversing.
        For Each tThisComponent In Me.layeredDDComponents()
            If tThisComponent.Selected Then
                tThisComponent.orderingMoveBackward()
            End If
        Next tThisComponent
        validateSettings(True)
        updateBackground(True, False)

        Me.Cursor = Cursors.Default
        Exit Sub
hell:
        Debugger.errorOut("DDCanvas:sendSelectedBackward", False, True, 0, Nothing)
    End Sub
#End Region

#Region "Forward commands"

    ''' <summary>
    ''' Moves each selected component to the front, unless one of them already is. A single layered
    ''' collection is read once and reused for the check and the moves.
    ''' </summary>
    Public Sub bringSelectedToFront()
        On Error GoTo hell

        Me.Cursor = Cursors.WaitCursor
        Dim tThisComponent As DDComponent
        Dim tLayered As Microsoft.VisualBasic.Collection = Me.layeredDDComponents
        Dim tComponentCount As Integer = 0
        Dim tCanMove As Boolean = False


        For Each tThisComponent In tLayered
            tComponentCount = tComponentCount + 1
            If tThisComponent.Selected Then
                ' layeredDDComponents lists components back to front, so the last position is the
                ' front. A selected component there cancels the command before anything is
                ' recorded.
                If tComponentCount = tLayered.Count Then
                    Me.Cursor = Cursors.Default
                    Exit Sub
                Else
                    tCanMove = True
                End If
            End If
        Next


        If tCanMove Then
            saveOrdering()
        End If
        For Each tThisComponent In tLayered
            If tThisComponent.Selected Then
                tThisComponent.orderingMoveFront()
            End If
        Next tThisComponent
        validateSettings(True)
        updateBackground(True, False)

        Me.Cursor = Cursors.Default
        Exit Sub
hell:
        Debugger.errorOut("DDCanvas:bringSelectedToFront", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Moves each selected component one step forward. It refuses the command if any selected
    ''' component is already at the front, using the same last-position test as
    ''' bringSelectedToFront.
    ''' </summary>
    Public Sub bringSelectedForeward()
        On Error GoTo hell

        Me.Cursor = Cursors.WaitCursor
        Dim tThisComponent As DDComponent
        Dim tSelectedComponents As New ArrayList
        Dim tContainer As Microsoft.VisualBasic.Collection = Me.layeredDDComponents, tCounter As Integer = 0
        For Each tThisComponent In tContainer
            tCounter = tCounter + 1
            If tThisComponent.Selected Then
                ' Inserting at index 0 reverses the order, so the selected component nearest the
                ' front moves first.
                tSelectedComponents.Insert(0, tThisComponent)
                If tCounter = tContainer.Count Then
                    tSelectedComponents.Clear()
                    tSelectedComponents = Nothing
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            End If
        Next tThisComponent

        If tSelectedComponents.Count > 0 Then saveOrdering()

        For Each tThisComponent In tSelectedComponents
            tThisComponent.orderingMoveForward()
        Next

        tSelectedComponents.Clear()
        tSelectedComponents = Nothing

        validateSettings(True)
        updateBackground(True, False)

        Me.Cursor = Cursors.Default
        Exit Sub
hell:
        Debugger.errorOut("DDCanvas:bringSelectedForeward", False, True, 0, Nothing)
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Adds a component to the selection once, keyed by componentID, and decides which selected
    ''' component acts as the setter.
    ''' </summary>
    Public Sub selectComponent(ByVal dd As DDComponent)
        ' The line flag is only set here; unSelectAll and deleteSelected clear it.
        If TypeOf dd.DdSubComponent1 Is DDLine Then mIsLineSelected = True

        If mSelectedDDComponents Is Nothing Then
            mSelectedDDComponents = New Collection
        End If

        ' onSelected runs even when the component is already selected, because the duplicate check
        ' comes after it.
        dd.DdSubComponent1.onSelected()


        ' Leaving here skips the Add, which would otherwise raise an error for the duplicate key.
        For Each tDDComponent As DDComponent In mSelectedDDComponents
            If tDDComponent.DdSubComponent1.componentID = dd.DdSubComponent1.componentID Then
                Exit Sub
            End If
        Next

        mSelectedDDComponents.Add(dd, CStr(dd.DdSubComponent1.componentID))

        ' With several selected, the parent wrapper takes the setter role if it is selected;
        ' otherwise the newly added component does. A lone selection clears its setter flag.
        If mSelectedDDComponents.Count > 1 Then
            If ParentDDComponent.Selected Then
                ParentDDComponent.setter = True
            Else
                dd.setter = True
            End If
        Else
            dd.setter = False
        End If

        ' While a selection rectangle is being dragged, each addition skips the redraw and the
        ' event. The sweep adds many components at once.
        If drawSelectionRectangle Then
            Exit Sub
        End If
        metaFileValid = False
        validateSettings(True, True)
        RaiseEvent SelectedObjectChange()
    End Sub

    ''' <summary>
    ''' Removes a component from the selection by componentID. If it held the shared setter role,
    ''' the role passes to the last remaining item when more than one remain.
    ''' </summary>
    Public Sub unSelectComponent(ByVal dd As DDComponent)
        Dim tIndex As Integer
        Dim tNeedToSwitchSetter As Boolean

        If mSelectedDDComponents Is Nothing Then
            Exit Sub
        End If

        For Each tDDComponent As DDComponent In mSelectedDDComponents

            ' tIndex tracks the 1-based position that Collection.Remove needs.
            tIndex += 1

            If tDDComponent.DdSubComponent1.componentID = dd.DdSubComponent1.componentID Then
                If DDComponent.ddsetter IsNot Nothing AndAlso dd.DdSubComponent1.componentID = DDComponent.ddsetter.DdSubComponent1.componentID Then
                    'This is a special case, if the setter gets unselected we need
                    '  to assign the primary setter to another control
                    dd.setter = False
                    tNeedToSwitchSetter = True
                End If
                mSelectedDDComponents.Remove(tIndex)
                If mSelectedDDComponents.Count > 1 And tNeedToSwitchSetter Then
                    DirectCast(mSelectedDDComponents.Item(mSelectedDDComponents.Count), DDComponent).setter = True
                End If
            End If
        Next
        ' With one item left, getPrimarySelectedComponent returns it directly, so it does not keep
        ' the setter flag.
        If mSelectedDDComponents.Count = 1 Then
            DirectCast(mSelectedDDComponents.Item(1), DDComponent).setter = False
        End If
    End Sub
    Public Function isLineSelected() As Boolean
        Return mIsLineSelected
    End Function
    ''' <summary>
    ''' Creates the collection on first use and returns the field itself. Callers iterate and index
    ''' the live selection rather than a copy.
    ''' </summary>
    Public Function selectedDDComponents() As Microsoft.VisualBasic.Collection
        On Error GoTo hell

        If mSelectedDDComponents Is Nothing Then
            mSelectedDDComponents = New Microsoft.VisualBasic.Collection
        End If

        Return mSelectedDDComponents
hell:
        Debugger.errorOut("DDCanvas:selectedDDComponents", False, True, 0, Nothing)
    End Function
    ''' <summary>
    ''' Zero selected gives Nothing and one gives that component. With several, the shared
    ''' DDComponent.ddsetter is returned.
    ''' </summary>
    Public Function getPrimarySelectedComponent() As DDComponent
        On Error GoTo hell

        Dim tSelectedCount As Integer = selectedDDComponents().Count
        If tSelectedCount = 0 Then
            Return Nothing
        ElseIf tSelectedCount = 1 Then
            Return DirectCast(selectedDDComponents().Item(1), DDComponent)
        Else
            Return DDComponent.ddsetter
        End If
hell:
        Debugger.errorOut("DDCanvas:getPrimarySelectedComponent", False, True, 0, Nothing)
    End Function
#End Region

    ''' <summary>
    ''' The vertical line item adds a line at 90 degrees.
    ''' </summary>
    Private Sub miAddLineV_Click(sender As Object, e As EventArgs) Handles miAddLineV.Click
        On Error GoTo hell


        addLine(RotationAngles.angle_90)

        Exit Sub
hell:
        Debugger.errorOut("DDCanvas:miAddLine_Click", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' The horizontal line item adds a line at 0 degrees.
    ''' </summary>
    Private Sub miAddLineH_Click(sender As Object, e As EventArgs) Handles miAddLineH.Click
        On Error GoTo hell


        addLine(RotationAngles.angle_0)

        Exit Sub
hell:
        Debugger.errorOut("DDCanvas:miAddLine_Click", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Two menu items share this handler and call addLine without an angle.
    ''' </summary>
    Private Sub miAddLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miAddLine.Click, miAddLineD.Click
        On Error GoTo hell


        addLine()

        Exit Sub
hell:
        Debugger.errorOut("DDCanvas:miAddLine_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miAddText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miAddText.Click
        On Error GoTo hell

        addText()

        Exit Sub
hell:
        Debugger.errorOut("DDCanvas:miAddText_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miAddImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miAddImage.Click
        On Error GoTo hell

        addImage()

        Exit Sub
hell:
        Debugger.errorOut("DDCanvas:miAddImage_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Both the general and the linear barcode menu items add a linear barcode.
    ''' </summary>
    Private Sub miAddBarcode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miAddBarcode.Click, miAddBarcodeLinear.Click
        On Error GoTo hell

        addBarcode_Linear()

        Exit Sub
hell:
        Debugger.errorOut("DDCanvas:miAddBarcode_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Each remaining barcode item calls its own add method under a local error handler.
    ''' </summary>
    Private Sub miAddBarcodeQRCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miAddBarcodeQRCode.Click
        On Error GoTo hell

        addBarcode_QRCode()

        Exit Sub
hell:
        Debugger.errorOut("DDCanvas:miAddBarcodeQRCode_Click", False, True, 0, Nothing)
    End Sub
    Private Sub miAddBarcodePDF417_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miAddBarcodePDF417.Click
        On Error GoTo hell

        addBarcode_PDF417()

        Exit Sub
hell:
        Debugger.errorOut("DDCanvas:miAddBarcodePDF417_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miAddBarcodeMaxicode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miAddBarcodeMaxicode.Click
        On Error GoTo hell

        addBarcode_Maxicode()

        Exit Sub
hell:
        Debugger.errorOut("DDCanvas:miAddBarcodeMaxicode_Click", False, True, 0, Nothing)
    End Sub
End Class
