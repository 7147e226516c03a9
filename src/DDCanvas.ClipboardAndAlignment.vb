' Handles the editing gestures of the canvas over its selected components: live stretching during
' a drag, XML copy and paste, and aligning or evenly spacing parts against a chosen setter.
' StretchComponents may run many times during one drag; endStretch then calls it with
' resizeImagesToo set to commit the pending sizes, and clears the per-component originals so the
' next stretch captures them again. haveSavedInitialState makes the undo snapshot happen once per
' stretch, and pasteCount makes successive pastes land further from the copied spot. Every
' alignment and spacing method first snapshots the affected parts with saveComponentsState, then
' moves them, then calls helpAlign to invalidate the metafile and rebuild the background.
Option Strict Off
Option Explicit On
Imports System.Drawing.Printing
Imports System.Drawing
Imports Microsoft.Win32
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Xml
Imports MidaDex.Classes
Partial Public Class DDCanvas
    Inherits DDSubComponent
#Region "Clipboards"
#End Region
    ''' <summary>
    ''' Works in two passes. The first pass computes the shrink deltas dw and dh and the move deltas
    ''' dcleft and dctop, each as the original value minus the pending value. The second pass
    ''' redraws every draggable, stretchable selected part with those deltas. The deltas are plain
    ''' locals overwritten per component, so the values from the last selected component with a
    ''' pending size are the ones passed to every drawStretched call. Errors are logged and
    ''' swallowed.
    ''' </summary>
    Public Sub StretchComponents(Optional ByVal resizeImagesToo As Boolean = False, Optional ByVal grfx As Graphics = Nothing)

        Try
            Dim fastRedrawGraphics As Graphics = Nothing
            Dim g As Graphics = Nothing
            Dim dctop As Single
            Dim dcleft As Single
            Dim OffscreenGraphicsObject As Graphics = Nothing

            Dim dw As Single
            Dim dh As Single

            Dim dsc As DDComponent
            Dim canProportionalyStretch As Boolean

            'set the original size
            Dim stretchPending As Boolean = False
            Dim CanStretchSmaller As Boolean = True
            For Each dsc In selectedDDComponents()

                ' The original size and location are captured only while unset. Repeated calls
                ' during one drag therefore measure from the drag start, until endStretch sets
                ' them back to Nothing.
                If dsc.StretchComponentOriginalSize Is Nothing Then
                    dsc.StretchComponentOriginalSize = dsc.DdSubComponent1.componentSize
                    dsc.StretchComponentOriginalLocation = dsc.DdSubComponent1.componentLocation(False)
                End If

                If dsc.isDraggable Then
                    With dsc.DdSubComponent1
                        If Not .sizeToUpdateOnNextDrawing Is Nothing And dsc.stretchMode Then
                            stretchPending = True
                            canProportionalyStretch = True
                            ' Example: original width 100 and pending width 80 give dw = 20. A
                            ' pending width of 0 or less is raised to minWidth when below it, so
                            ' with minWidth 4 the delta becomes 100 - 4 = 96. A non-positive width
                            ' that is not below minWidth gives dw = 0.
                            If .sizeToUpdateOnNextDrawing.width > 0 Then
                                dw = dsc.StretchComponentOriginalSize.width - .sizeToUpdateOnNextDrawing.width
                            ElseIf .sizeToUpdateOnNextDrawing.width < .minWidth Then
                                .sizeToUpdateOnNextDrawing.width = .minWidth

                                If TypeOf dsc.DdSubComponent1 Is DDLine Then
                                    canProportionalyStretch = False
                                End If

                                dw = dsc.StretchComponentOriginalSize.width - .sizeToUpdateOnNextDrawing.width
                            Else
                                dw = 0
                            End If

                            ' The same rule is applied to height against minHeight; for example,
                            ' original 50 and pending 30 give dh = 20.
                            If .sizeToUpdateOnNextDrawing.height > 0 Then
                                dh = dsc.StretchComponentOriginalSize.height - .sizeToUpdateOnNextDrawing.height
                            ElseIf .sizeToUpdateOnNextDrawing.height < .minHeight Then
                                .sizeToUpdateOnNextDrawing.height = .minHeight

                                If TypeOf dsc.DdSubComponent1 Is DDLine Then
                                    canProportionalyStretch = False
                                End If

                                dh = dsc.StretchComponentOriginalSize.height - .sizeToUpdateOnNextDrawing.height
                            Else
                                dh = 0
                            End If

                            ' Without a pending location the part is stretched in place, with no
                            ' move offset.
                            If .locationToUpdateOnNextDrawing Is Nothing Then
                                dcleft = 0
                                dctop = 0
                            Else

                                dcleft = dsc.StretchComponentOriginalLocation.x - .locationToUpdateOnNextDrawing.x
                                dctop = dsc.StretchComponentOriginalLocation.y - .locationToUpdateOnNextDrawing.y
                            End If

                        End If                  ' sizeToUpdateOnNextDrawing is not nothing
                    End With
                End If 'isdraggable

            Next

            ' The selection is a 1-based Collection, so the loop walks from Count down to 1.
            For i As Integer = selectedDDComponents().Count To 1 Step -1
                dsc = selectedDDComponents()(i)
                If dsc.isDraggable And (dsc.isVerticallyStretchable Or dsc.isHorizontallyStretchable) Then


                    ' On the first qualifying part of a stretch session, every selected non-canvas
                    ' part is saved once for undo. The flag then stops later calls in the same
                    ' drag from saving again; endStretch clears it. The drawing target is the
                    ' explicit grfx if one was given. Otherwise GDI rendering draws into an
                    ' offscreen surface, and any other rendering method draws directly on the
                    ' canvas graphics.
                    If Not haveSavedInitialState Then
                        Dim coll As New Collection
                        For Each dc As DDComponent In selectedDDComponents()
                            If Not TypeOf dc.DdSubComponent1 Is DDCanvas Then
                                coll.Add(dc.DdSubComponent1)
                            End If
                        Next
                        If coll.Count > 0 Then
                            saveComponentsState(coll, actionTypes.canvasChangeDDComponentState)
                        End If

                        ' Removing item 1 Count times empties the collection before it is dropped.
                        For k As Integer = 1 To coll.Count
                            coll.Remove(1)
                        Next
                        coll = Nothing
                        haveSavedInitialState = True

                        fastRedrawGraphics = getCanvasGraphics
                        If grfx Is Nothing Then

                            If Me.RenderingMethod = RenderingTypes.GDI Then
                                OffscreenGraphicsObject = getCanvasOffscreenGraphicsGDI
                                g = OffscreenGraphicsObject
                            Else
                                g = fastRedrawGraphics
                            End If
                        Else
                            g = grfx
                        End If
                    Else
                        ' g is local to this call, so after the undo snapshot was taken in an
                        ' earlier call it still has to be acquired once per call, with the same
                        ' precedence of grfx, then GDI offscreen, then direct.
                        If g Is Nothing Then
                            fastRedrawGraphics = getCanvasGraphics
                            If grfx Is Nothing Then
                                If Me.RenderingMethod = RenderingTypes.GDI Then
                                    OffscreenGraphicsObject = getCanvasOffscreenGraphicsGDI
                                    g = OffscreenGraphicsObject
                                Else
                                    g = fastRedrawGraphics
                                End If
                            Else
                                g = grfx
                            End If
                        End If
                    End If
                    Dim dci As DDSubComponent = dsc.DdSubComponent1

                    ' A part that stretches on one axis only gets zero for the other axis delta,
                    ' so it keeps that dimension.
                    If dsc.isVerticallyStretchable And Not dsc.isHorizontallyStretchable Then
                        dci.drawStretched(g, stretchPending, 0, dh, dcleft, dctop, g.DpiX, g.DpiY)
                    ElseIf Not dsc.isVerticallyStretchable And dsc.isHorizontallyStretchable Then
                        dci.drawStretched(g, stretchPending, dw, 0, dcleft, dctop, g.DpiX, g.DpiY)
                    Else
                        dci.drawStretched(g, stretchPending, dw, dh, dcleft, dctop, g.DpiX, g.DpiY)
                    End If
                    dsc.refreshHandles(g, False)
                    ' Commit step used by endStretch. The pending location, shifted by the
                    ' parent's scroll offsets in points, and the pending size become the
                    ' component's real location and size. The pending fields are then cleared, so
                    ' the next draw does not apply them again.
                    If resizeImagesToo Then
                        dci.componentLocationAndSize(False) = New DDSubComponent.LocationAndSize(New exactPoint(dci.locationToUpdateOnNextDrawing.x + DesignSpaceParent.ScrollX_Offset_pts, dci.locationToUpdateOnNextDrawing.y + DesignSpaceParent.ScrollY_Offset_pts), New exactSize(dci.sizeToUpdateOnNextDrawing.width, dci.sizeToUpdateOnNextDrawing.height))

                        dci.locationToUpdateOnNextDrawing = Nothing
                        dci.sizeToUpdateOnNextDrawing = Nothing
                    End If

                End If 'if isDraggable and (stretchable)
            Next

            ' An offscreen object exists only in GDI mode without a caller-supplied grfx. In that
            ' case mDoubleBackGroundBMP is copied onto the canvas graphics at the origin after all
            ' parts are drawn.
            If OffscreenGraphicsObject IsNot Nothing Then
                fastRedrawGraphics.DrawImage(Me.mDoubleBackGroundBMP, 0, 0)
            End If
            ReleaseCanvasGraphics()

            Exit Sub

        Catch ex As Exception
            ' The inner exception message, if any, is appended in parentheses to the log text.
            ' Nothing is rethrown, so the caller cannot tell that the stretch failed.
            Dim innerMessage As String = ""
            If ex.InnerException IsNot Nothing Then
                innerMessage = ex.InnerException.Message
            End If
            Debugger.errorOut("DDCanvas:StretchSelected" & ex.Message & "(" & innerMessage & ")", False, True, 0, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Finishes a stretch gesture. StretchComponents(True) writes the pending sizes into the parts.
    ''' Then each selected part's original and draw overrides are cleared so the next stretch starts
    ''' fresh, and line parts get fixStartAndEndPoints. haveSavedInitialState is reset last, so the
    ''' next stretch saves a new undo state.
    ''' </summary>
    Public Sub endStretch()

        Me.Cursor = Cursors.WaitCursor
        Me.StretchComponents(True)

        Me.endFastRedrawBackground()
        Me.draggingItems = False
        Me.skipPaint = True
        For Each dsc As DDComponent In selectedDDComponents()
            dsc.StretchComponentOriginalLocation = Nothing
            dsc.StretchComponentOriginalSize = Nothing
            dsc.DdSubComponent1.locationToDraw = Nothing
            dsc.DdSubComponent1.sizeToDraw = Nothing
            If dsc.isLine() Then
                dsc.DdSubComponent1.fixStartAndEndPoints()
            End If
        Next
        Me.skipPaint = False

        ' The label is drawn again with the parts at their new sizes.
        metaFileValid = False
        Me.endFastRedrawBackground()
        Me.Refresh()
        Me.haveSavedInitialState = False
        Me.Cursor = Cursors.Default
    End Sub
#Region "Select"
    ''' <summary>
    ''' Runs validateSettings before repainting, so the repaint uses the validated settings.
    ''' </summary>
    Public Sub RefreshAll()
        validateSettings()
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Marks every component returned by containedDDComponents as selected; an empty canvas does
    ''' nothing.
    ''' </summary>
    Public Sub selectAll()
        On Error GoTo errorout
        For Each dd As DDComponent In containedDDComponents()
            dd.Selected = True
        Next
        Exit Sub
errorout:
        Debugger.errorOut("DDCanvas:selectAll", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Returns the canvas's own layeredDDComponents collection object only when it is non-empty and
    ''' the canvas has a ParentDDComponent. In every other case it returns a new empty Collection,
    ''' so callers can iterate the result without a null check.
    ''' </summary>
    Public Function containedDDComponents() As Collection
        On Error GoTo errorout
        If layeredDDComponents Is Nothing Then Return New Collection()
        If layeredDDComponents.Count > 0 And ParentDDComponent IsNot Nothing Then
            Return layeredDDComponents
        Else
            Return New Collection()
        End If
        Exit Function
errorout:
        Debugger.errorOut("DDCanvas:containedDDComponents", False, True, 0, Nothing)
    End Function
    ''' <summary>
    ''' Linear search by componentID over the contained components. If none matches but the ID
    ''' equals this canvas's own componentID, the canvas's ParentDDComponent is returned; otherwise
    ''' Nothing. The function also returns Nothing after an error is logged.
    ''' </summary>
    Public Function Item(ByVal iIndex As Integer) As DDComponent
        On Error GoTo errorout
        For Each dc As DDComponent In containedDDComponents()
            If dc.DdSubComponent1.componentID = iIndex Then
                Return dc
            End If
        Next
        If Me.componentID = iIndex Then
            Return ParentDDComponent
        Else
            Return Nothing
        End If
        Exit Function
errorout:
        Debugger.errorOut("DDCanvas:Item", False, True, 0, Nothing)
    End Function
    Public ReadOnly Property isClipboardFull() As Boolean
        Get
            isClipboardFull = Me.mIsClipboardFull
        End Get
    End Property
    ''' <summary>
    ''' Resets pasteCount so that the first paste after a copy is offset by one step. With nothing
    ''' selected it returns Nothing and leaves the previous clipboard and mIsClipboardFull as they
    ''' were.
    ''' </summary>
    Public Function copy() As XmlNode
        On Error GoTo errorout
        pasteCount = 0
        If Me.selectedDDComponents().Count = 0 Then
            Return Nothing
        End If
        Dim XmlDoc As New XmlDocument()
        Dim DomNode As XmlNode = XmlDoc.CreateNode(XmlNodeType.Element, mNodeName, "")
        ' The clipboard root is a SOAP-ENV:Body element in the SOAP envelope namespace. Its single
        ' child is an mNodeName element that receives the blueprints, and paste later reads that
        ' child as ChildNodes(0).
        Me.xmlClipboard = XmlDoc.CreateElement("SOAP-ENV", "Body", "http://schemas.xmlsoap.org/soap/envelope/")
        Dim childNode As XmlNode
        Dim parentNode As XmlNode = XmlDoc.CreateNode(XmlNodeType.Element, mNodeName, "")

        For Each dc As DDComponent In Me.selectedDDComponents()

            ' Each selected part's bluePrint is given parentNode as its parent. Only parentNode is
            ' appended to the clipboard below; the returned childNode is not used further.
            childNode = dc.DdSubComponent1.bluePrint(parentNode, True, "")


        Next
        xmlClipboard.AppendChild(parentNode)
        mIsClipboardFull = True
        Return xmlClipboard
        Exit Function
errorout:
        Debugger.errorOut("DDCanvas:copy", False, True, 0, Nothing)
    End Function


    ''' <summary>
    ''' Builds a clipboard node of the same shape as copy does, but for one template only and in a
    ''' local node. xmlClipboard and mIsClipboardFull are left untouched, while the paste still
    ''' increments pasteCount and so gets the usual offset.
    ''' </summary>
    Public Sub pasteSubComponent(ByVal template As DDSubComponent)
        Dim XmlDoc As New XmlDocument()
        Dim DomNode As XmlNode = XmlDoc.CreateNode(XmlNodeType.Element, mNodeName, "")
        Dim newClipboard As XmlNode = XmlDoc.CreateElement("SOAP-ENV", "Body", "http://schemas.xmlsoap.org/soap/envelope/")
        Dim parentNode As XmlNode = XmlDoc.CreateNode(XmlNodeType.Element, mNodeName, "")
        Dim childNode As XmlNode
        childNode = template.bluePrint(parentNode, True, "")

        newClipboard.AppendChild(parentNode)

        Paste(newClipboard)
        metaFileValid = False
    End Sub

    ''' <summary>
    ''' Each call increments pasteCount before anything else, so the first paste after copy shifts
    ''' parts by 10, the second by 20, and so on, cascading repeated pastes. An explicit node
    ''' argument takes precedence over the stored clipboard.
    ''' </summary>
    Public Sub paste(Optional ByVal mXmlClipboard As XmlNode = Nothing)
        On Error GoTo errorout
        pasteCount = pasteCount + 1


        ' With no clipboard at all the method exits here, but pasteCount has already been
        ' increased.
        If Me.xmlClipboard Is Nothing And mXmlClipboard Is Nothing Then
            Exit Sub
        End If
        ' Background updates stay suspended for the whole paste and are resumed on both the normal
        ' and the error exit.
        Me.SuspendBackgroundUpdates = True
        Me.unSelectAll()
        If mXmlClipboard Is Nothing Then
            Me.bluePrint = xmlClipboard.ChildNodes(0)
        Else
            Me.bluePrint = mXmlClipboard.ChildNodes(0)

        End If
        Dim dcr As DDComponent = Nothing
        ' The previous selection was cleared by unSelectAll before the bluePrint assignment. So
        ' only components selected by that assignment are offset by pasteCount * 10 on both axes
        ' and brought to the front.
        For Each dcr In Me.selectedDDComponents()
            dcr.DdSubComponent1.componentLocation(False) = New exactPoint(dcr.DdSubComponent1.componentLeft + (Me.pasteCount * 10), dcr.DdSubComponent1.componentTop + (Me.pasteCount * 10))

            dcr.orderingMoveFront()

        Next
        'TO DEAL WITH INVALID SHADOW WHEN PASTING THINGS WITH WITE LETTERS 8-30-2006
        If dcr IsNot Nothing Then
            ' dcr still holds the last component visited by the loop, so only that one has its
            ' metafile invalidated here.
            dcr.DdSubComponent1.metaFileValid = False
        End If
        Me.SuspendBackgroundUpdates = False

        Exit Sub
errorout:
        Debugger.errorOut("DDCanvas:paste", False, True, 0, Nothing)
        Me.SuspendBackgroundUpdates = False
    End Sub
    ''' <summary>
    ''' Left-edge alignment, and the pattern shared by every align method below. The parts to move
    ''' are the selected components that are neither flagged as setter nor the canvas itself. They
    ''' are saved for undo, repositioned, and then helpAlign refreshes the view. When the setter is
    ''' this canvas, dl = setter.Left / Zoom is subtracted. For example, setter componentLeft 50,
    ''' Left 40 and Zoom 2 give dl 20, and every part gets left 30.
    ''' </summary>
    Public Sub alignVerticalLeftto(ByVal setter As DDComponent)
        On Error GoTo errorout
        Dim dl As Single
        If setter.DdSubComponent1 Is Me Then
            dl = (setter.Left) / Me.Zoom
        End If

        Dim colc As New Collection
        For Each dc As DDComponent In Me.selectedDDComponents()
            If Not dc.setter And Not TypeOf dc.DdSubComponent1 Is DDCanvas Then
                colc.Add(dc.DdSubComponent1)
            End If
        Next
        If colc.Count > 0 Then
            saveComponentsState(colc, actionTypes.canvasChangeDDComponentState)
        End If

        ' Every moved part takes the setter's left edge, so their left sides line up at one x.
        For Each dc As DDSubComponent In colc
            dc.componentLeft = setter.DdSubComponent1.componentLeft - dl
        Next
        For i As Integer = 1 To colc.Count
            colc.Remove(1)
        Next
        colc = Nothing
        Me.helpAlign()
        Exit Sub
errorout:
        Debugger.errorOut("DDCanvas:alignVerticalLeftto", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Top-edge alignment following the same pattern, with dt = setter.Top / Zoom subtracted when
    ''' the setter is this canvas.
    ''' </summary>
    Public Sub alignHorizontalTopto(ByVal setter As DDComponent)
        On Error GoTo errorout
        Dim dt As Single
        If setter.DdSubComponent1 Is Me Then
            dt = (setter.Top) / Me.Zoom
        End If

        Dim colc As New Collection
        For Each dc As DDComponent In Me.selectedDDComponents()
            If Not dc.setter And Not TypeOf dc.DdSubComponent1 Is DDCanvas Then
                colc.Add(dc.DdSubComponent1)
            End If
        Next
        If colc.Count > 0 Then
            saveComponentsState(colc, actionTypes.canvasChangeDDComponentState)
        End If

        For Each dc As DDSubComponent In colc
            dc.componentTop = setter.DdSubComponent1.componentTop - dt
        Next
        For i As Integer = 1 To colc.Count
            colc.Remove(1)
        Next
        colc = Nothing
        Me.helpAlign()
        Exit Sub
errorout:
        Debugger.errorOut("DDCanvas:alignHorizontalTopto", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Centers each part horizontally on the setter. For example, a setter at left 100 with width
    ''' 60 has its center at 130, so a part of width 20 gets left 120 when dl is 0.
    ''' </summary>
    Public Sub alignVerticalMiddleto(ByVal setter As DDComponent)
        On Error GoTo errorout
        Dim dl As Single
        If setter.DdSubComponent1 Is Me Then
            dl = (setter.Left) / Me.Zoom
        End If
        Dim colc As New Collection
        For Each dc As DDComponent In Me.selectedDDComponents()
            If Not dc.setter And Not TypeOf dc.DdSubComponent1 Is DDCanvas Then
                colc.Add(dc.DdSubComponent1)
            End If
        Next
        If colc.Count > 0 Then
            saveComponentsState(colc, actionTypes.canvasChangeDDComponentState)
        End If
        For Each dc As DDSubComponent In colc
            dc.componentLeft = (setter.DdSubComponent1.componentLeft + setter.DdSubComponent1.componentWidth / 2) _
            - (dc.componentWidth / 2) - dl
        Next
        For i As Integer = 1 To colc.Count
            colc.Remove(1)
        Next
        colc = Nothing

        Me.helpAlign()
        Exit Sub
errorout:
        Debugger.errorOut("DDCanvas:alignVerticalMiddleto", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Centers each part vertically on the setter. For example, a setter at top 10 with height 50
    ''' has its center at 35, so a part of height 10 gets top 30 when dt is 0.
    ''' </summary>
    Public Sub alignHorizontalMiddleto(ByVal setter As DDComponent)
        On Error GoTo errorout
        Dim dt As Single
        If setter.DdSubComponent1 Is Me Then
            dt = (setter.Top) / Me.Zoom
        End If
        Dim colc As New Collection
        For Each dc As DDComponent In Me.selectedDDComponents()
            If Not dc.setter And Not TypeOf dc.DdSubComponent1 Is DDCanvas Then
                colc.Add(dc.DdSubComponent1)
            End If
        Next
        If colc.Count > 0 Then
            saveComponentsState(colc, actionTypes.canvasChangeDDComponentState)
        End If
        For Each dc As DDSubComponent In colc
            dc.componentTop = (setter.DdSubComponent1.componentTop + setter.DdSubComponent1.componentHeight / 2) _
            - (dc.componentHeight / 2) - dt
        Next

        For i As Integer = 1 To colc.Count
            colc.Remove(1)
        Next
        colc = Nothing
        Me.helpAlign()
        Exit Sub
errorout:
        Debugger.errorOut("DDCanvas:alignHorizontalMiddleto", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Right-edge alignment. For example, a setter at left 100 with width 60 ends at 160, so a part
    ''' of width 20 gets left 140 when dl is 0.
    ''' </summary>
    Public Sub alignVerticalRightto(ByVal setter As DDComponent)
        On Error GoTo errorout
        Dim dl As Single
        If setter.DdSubComponent1 Is Me Then
            dl = (setter.Left) / Me.Zoom
        End If
        Dim colc As New Collection
        For Each dc As DDComponent In Me.selectedDDComponents()
            If Not dc.setter And Not TypeOf dc.DdSubComponent1 Is DDCanvas Then
                colc.Add(dc.DdSubComponent1)
            End If
        Next
        If colc.Count > 0 Then
            saveComponentsState(colc, actionTypes.canvasChangeDDComponentState)
        End If
        For Each dc As DDSubComponent In colc
            dc.componentLeft = (setter.DdSubComponent1.componentLeft + setter.DdSubComponent1.componentWidth) _
            - (dc.componentWidth) - dl
        Next
        For i As Integer = 1 To colc.Count
            colc.Remove(1)
        Next
        colc = Nothing
        Me.helpAlign()
        Exit Sub
errorout:
        Debugger.errorOut("DDCanvas:alignVerticalRightto", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Bottom-edge alignment. For example, a setter at top 10 with height 50 ends at 60, so a part
    ''' of height 15 gets top 45 when dt is 0.
    ''' </summary>
    Public Sub alignHorizontalBottomto(ByVal setter As DDComponent)
        On Error GoTo errorout
        Dim dt As Single
        If setter.DdSubComponent1 Is Me Then
            dt = (setter.Top) / Me.Zoom
        End If
        Dim colc As New Microsoft.VisualBasic.Collection
        For Each dc As DDComponent In Me.selectedDDComponents()
            If Not dc.setter And Not TypeOf dc.DdSubComponent1 Is DDCanvas Then
                colc.Add(dc.DdSubComponent1)
            End If
        Next
        If colc.Count > 0 Then
            saveComponentsState(colc, actionTypes.canvasChangeDDComponentState)
        End If
        For Each dc As DDSubComponent In colc
            dc.componentTop = setter.DdSubComponent1.componentTop + setter.DdSubComponent1.componentHeight - dc.componentHeight - dt
        Next
        For i As Integer = 1 To colc.Count
            colc.Remove(1)
        Next
        colc = Nothing
        Me.helpAlign()
        Exit Sub
errorout:
        Debugger.errorOut("DDCanvas:alignHorizontalBottomto", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Centers parts on both axes at once. One componentLocation assignment sets x and y together,
    ''' using the same centre arithmetic as the two middle alignments.
    ''' </summary>
    Public Sub alignCenterto(ByVal setter As DDComponent)
        On Error GoTo errorout
        Dim dl As Single
        Dim dt As Single
        If setter.DdSubComponent1 Is Me Then
            dl = (setter.Left) / Me.Zoom
            dt = (setter.Top) / Me.Zoom
        End If
        Dim colc As New Collection
        For Each dc As DDComponent In Me.selectedDDComponents()
            If Not dc.setter And Not TypeOf dc.DdSubComponent1 Is DDCanvas Then
                colc.Add(dc.DdSubComponent1)
            End If
        Next
        If colc.Count > 0 Then
            saveComponentsState(colc, actionTypes.canvasChangeDDComponentState)
        End If
        For Each dc As DDSubComponent In colc
            dc.componentLocation(False) = New exactPoint(setter.DdSubComponent1.componentLeft + (setter.DdSubComponent1.componentWidth / 2) - (dc.componentWidth / 2) - dl, setter.DdSubComponent1.componentTop + (setter.DdSubComponent1.componentHeight / 2) - (dc.componentHeight / 2) - dt)
        Next
        For i As Integer = 1 To colc.Count
            colc.Remove(1)
        Next
        colc = Nothing
        Me.helpAlign()
        Exit Sub
errorout:
        Debugger.errorOut("DDCanvas:alignCenterto", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Shared tail of the align and spacing methods: invalidate the cached metafile, revalidate
    ''' settings, then rebuild the background.
    ''' </summary>
    Private Sub helpAlign()
        Me.metaFileValid = False
        validateSettings(True)
        updateBackground(True, False)
    End Sub
    ''' <summary>
    ''' Even spacing needs three non-canvas parts, because the outer two stay fixed as bounds. Two
    ''' are enough when the canvas itself is selected, since spaceHorizontal then uses the canvas
    ''' width as the bounds. For example, canvas plus two parts returns True, while two parts alone
    ''' return False.
    ''' </summary>
    Public Function canExecuteAnEvenSpacingOperation() As Boolean
        Dim haveCanvas As Boolean = False
        Dim itemCount As Integer = 0
        For Each dc As DDComponent In selectedDDComponents()
            If TypeOf dc.DdSubComponent1 Is DDCanvas Then
                haveCanvas = True
            Else
                itemCount = itemCount + 1
            End If
        Next
        Dim requiredCount As Integer = 3
        If haveCanvas Then requiredCount = 2
        If itemCount >= requiredCount Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Places parts with equal horizontal gaps. Without the canvas, the part with the smallest left
    ''' and the part with the furthest right edge stay put, and the others are laid out between
    ''' them. Example: A at 0 width 10, B width 10, C at 50 width 20; the span is 70 and the total
    ''' width is 40, giving two gaps of 15, so B goes to 10 + 15 = 25.
    ''' </summary>
    Public Sub spaceHorizontal()
        On Error GoTo errorout
        If Not canExecuteAnEvenSpacingOperation() Then
            Exit Sub
        End If
        Dim typeToMake As spacingTypes = spacingTypes.equalSpacing

        Dim haveCanvas As Boolean = False
        Dim dctrColl As New Collection
        For Each dc As DDComponent In Me.selectedDDComponents()
            If Not TypeOf dc.DdSubComponent1 Is DDCanvas Then
                dctrColl.Add(dc.DdSubComponent1)
            Else
                haveCanvas = True
            End If
        Next

        Call Me.saveComponentsState(dctrColl, actionTypes.canvasChangeDDComponentState)
        Dim dcLeftMost As DDSubComponent
        Dim dcRightMost As DDSubComponent
        ' The guard above ensures at least two parts, so item 1 exists; it seeds both extremes
        ' before the scan.
        dcLeftMost = dctrColl(1)
        dcRightMost = dctrColl(1)
        If Not haveCanvas Then
            For Each dcr As DDSubComponent In dctrColl
                If dcLeftMost.componentLeft > dcr.componentLeft Then
                    dcLeftMost = dcr
                End If

                If dcRightMost.componentLeft + dcRightMost.componentWidth < dcr.componentLeft + dcr.componentWidth Then
                    dcRightMost = dcr
                End If
            Next
        End If
        Dim tempColl As New Collection
        Dim totalWidth As Single
        For Each dc As DDSubComponent In dctrColl
            ' And binds tighter than Or, so with the canvas selected every part is spaced, and
            ' otherwise only the parts between the two extremes are.
            If haveCanvas Or Not dcLeftMost Is dc And Not dcRightMost Is dc Then
                tempColl.Add(dc)
                totalWidth += dc.componentWidth
            End If
        Next


        Dim initialPosWas As Single = dcLeftMost.componentLeft + dcLeftMost.componentWidth
        Dim totalSpaceToExpand As Single = Math.Abs(dcRightMost.componentLeft + dcRightMost.componentWidth - dcLeftMost.componentLeft)
        ' With the canvas, spacing runs from 0 across the canvas width. Example: width 100 with
        ' two parts of width 20 gives gaps of (100 - 40) / 3 = 20, placing the parts at 20 and 60.
        If haveCanvas Then
            initialPosWas = 0
            totalSpaceToExpand = Me.getCanvas.componentWidth
        Else
            ' One part can be both leftmost and furthest-right when it spans the others. The inner
            ' parts are then spaced within that part's own left and width, and only their widths
            ' are counted.
            If dcLeftMost Is dcRightMost Then

                initialPosWas = dcLeftMost.componentLeft
                totalSpaceToExpand = dcLeftMost.componentWidth
            Else
                totalWidth = totalWidth + (dcLeftMost.componentWidth) + (dcRightMost.componentWidth)
            End If
        End If

        Dim totalComponentsToSpace As Integer = tempColl.Count + 1
        ' The gap count is the number of spaced parts plus one, as there is a gap on each side of
        ' every placed part.
        Dim space As Single = (totalSpaceToExpand - totalWidth) / totalComponentsToSpace
        ' When the parts do not fit, space is negative. If its size exceeds an inner part's width,
        ' the mode switches to distributeItemEvenly: left edges are stepped by (span - widest
        ' inner width) / gap count instead of by gap plus width, starting from the leftmost part's
        ' left edge when no canvas is selected.
        If space < 0 Then
            For Each dc As DDSubComponent In tempColl
                If Math.Abs(space) > dc.componentWidth Then
                    typeToMake = spacingTypes.distributeItemEvenly
                    If Not haveCanvas And Not dcLeftMost Is dcRightMost Then
                        initialPosWas = dcLeftMost.componentLeft
                    End If
                    Dim biggestWidth As Single
                    For Each dcr As DDSubComponent In tempColl
                        If biggestWidth < dcr.componentWidth Then
                            biggestWidth = dcr.componentWidth
                        End If
                    Next
                    space = (totalSpaceToExpand - biggestWidth) / totalComponentsToSpace
                End If
            Next
        End If


        ' Each round picks the remaining part with the smallest current left, ties going to the
        ' earlier index, places it at the cursor plus space, advances the cursor, and removes it.
        ' Parts are therefore placed in their original left-to-right order.
        Do While tempColl.Count > 0
            Dim leftmostIndex As Integer = 0

            For i As Integer = 1 To tempColl.Count
                If i = 1 Then
                    leftmostIndex = 1
                Else


                    If DirectCast(tempColl(i), DDSubComponent).componentLeft < DirectCast(tempColl(leftmostIndex), DDSubComponent).componentLeft Then
                        leftmostIndex = i
                    End If
                End If
            Next
            DirectCast(tempColl(leftmostIndex), DDSubComponent).componentLeft = initialPosWas + space
            ' In equal spacing the cursor moves past the placed part's width as well as the gap;
            ' in even distribution it moves by the step alone, so parts may overlap.
            If typeToMake = spacingTypes.equalSpacing Then
                initialPosWas = initialPosWas + space + DirectCast(tempColl(leftmostIndex), DDSubComponent).componentWidth
            Else
                initialPosWas += space
            End If
            tempColl.Remove(leftmostIndex)
        Loop

        ' Empties the working collection before it is dropped; the parts themselves stay on the
        ' canvas.
        For i As Integer = 1 To dctrColl.Count
            dctrColl.Remove(1)
        Next
        dctrColl = Nothing

        Me.helpAlign()
        Exit Sub
errorout:
        Debugger.errorOut("DDCanvas:alignHorizontalRightto", False, True, 0, Nothing)
    End Sub
#End Region
End Class
