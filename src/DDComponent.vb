' Wraps one DDSubComponent, which is either a drawn element or the canvas itself, in a frame of
' eight box handles and two line end handles. It turns mouse and key input into selection, moves,
' stretches, layer order and menu commands, most of which are passed on to the owning DDCanvas.
' grab asks the canvas which frame and handle lie under the pointer. A press on the body selects
' and starts a move that drag and drop report through dragSelected and dropSelected, while a press
' on a handle starts a stretch whose per-handle methods leave a pending location and size that
' StretchComponents, refreshHandles and eraseHandles read. grabbedComponent, mdragmode and
' ddsetter are Shared, so all frames share one move and one alignment reference.
Partial Public Class DDComponent
    Inherits System.Windows.Forms.UserControl
    Protected mDDCanvas As DDCanvas

    ''' <summary>
    ''' The frame and handles of one element of canvas; the canvas's own frame when subComponent is
    ''' the canvas. An element's frame is laid on the canvas and takes its place at the front.
    ''' </summary>
    Public Sub New(ByVal subComponent As DDSubComponent, ByVal canvas As DDCanvas)
        MyBase.New()
        InitializeComponent()
        ' mDDCanvas must be set before anything below runs, because getCanvas returns only this
        ' field, and Selected, grab and every event handler depend on getCanvas.
        mDDCanvas = canvas
        DdSubComponent1 = subComponent
        ' The wrapped control and this frame point at each other, so code holding either one can
        ' reach the other. The control also receives the canvas's label owner.
        subComponent.ParentDDComponent = Me
        subComponent.OwnerLabelComponent = canvas.OwnerLabelComponent
        ' The wrapped control is inset by the width of the left handle and the height of the top
        ' handle. This leaves a margin around it where the handles sit, and refreshHandles
        ' subtracts the same handle size when it places the top-left handle.
        subComponent.Location = New Point(ldd.Width, tdd.Height)
        Controls.Add(subComponent)
        ' The wrapped control's events are wired with AddHandler because the control is only known
        ' at run time. The handle labels' events are wired through Handles clauses on the stretch
        ' methods further down.
        AddHandler subComponent.MouseDown, AddressOf grab
        AddHandler subComponent.MouseMove, AddressOf drag
        AddHandler subComponent.MouseUp, AddressOf drop
        ' Both KeyDown handlers are attached to the same event and run in the order they were
        ' added, multiSelectTest first and then keyboardControl. The numeric-key step in
        ' multiSelectTest depends on keyboardControl setting speedUpArrowMove back to 1 afterwards
        ' on that same event.
        AddHandler subComponent.KeyDown, AddressOf multiSelectTest
        AddHandler subComponent.KeyDown, AddressOf keyboardControl
        ' DDComponent_Load does nothing except return early after deleteMe has set stopLoad.
        AddHandler Load, AddressOf DDComponent_Load
        ' Frames are draggable, and so selectable, unless their owner says otherwise (the canvas's).
        isDraggable = True
        ' The canvas's own frame is not added to the canvas's controls and gets no layer entry.
        ' Its mOrderedID therefore stays 0, and every ordering method returns at once for it.
        If Not subComponent Is canvas Then
            subComponent.OwnerLabelComponent = canvas.OwnerLabelComponent
            ' An element starts at the label's corner at the size of its control (read at the
            ' screen's resolution); placing it so also lets a line place its end handles from now on.
            Dim g As Graphics = subComponent.CreateGraphics()
            ' The starting size is the control's pixel size turned into inches with the screen DPI
            ' and then into points. For example, 192 pixels at 96 DPI is 2 inches before
            ' conversion. The location starts at the label origin (0, 0).
            subComponent.componentLocationAndSize(True) = New DDSubComponent.LocationAndSize(New exactPoint(0, 0), New exactSize(RulerConverter.UnitsToPoints(subComponent.Width / g.DpiX, supportedUnits.inch), RulerConverter.UnitsToPoints(subComponent.Height / g.DpiY, supportedUnits.inch)))
            ' The Graphics is needed only for its DPI values, so it is released straight away.
            g.Dispose()
            canvas.Controls.Add(Me)
            ' addToLayeredList returns the orderedID that the ordering methods later match to find
            ' this frame's node in the canvas's layer list.
            mOrderedID = canvas.addToLayeredList(Me)
        End If
    End Sub

#Region " Line Properties "
    Private mIsLine As Boolean


    Public Property isLine() As Boolean
        Get
            Return mIsLine
        End Get
        Set(ByVal Value As Boolean)
            ' Turning line mode on swaps the handle sets: the eight box handles are hidden and the
            ' two end handles are shown. Turning it off changes no visibility, so the handles stay
            ' as they last were.
            mIsLine = value
            If Value Then
                rdd.Visible = False
                ldd.Visible = False
                tdd.Visible = False
                bdd.Visible = False
                brdd.Visible = False
                bldd.Visible = False
                tlDD.Visible = False
                trdd.Visible = False

                originPoint.Visible = True
                endPoint.Visible = True
            End If
            ' Assigning Selected to itself pushes the current selection state onto whichever
            ' handle set is now in use. The Selected setter marks the end handles for lines and
            ' the box handles otherwise, and it also repeats the canvas's selectComponent or
            ' unSelectComponent call.
            Me.Selected = me.Selected
        End Set
    End Property
#End Region

#Region " Component Stretch Handles "
    Private bisHorizontallyStretchable As Boolean
    Private bisVerticallyStretchable As Boolean

    ''' <summary>
    ''' The two stretchability setters together choose the handle cursors. The corner cursors depend
    ''' on the other flag's value at that moment, so when both flags change, the setter that runs
    ''' last decides the corners. For example, vertical set true while horizontal is still false
    ''' gives the corners SizeNS, and a later horizontal true turns them diagonal.
    ''' </summary>
    Public Property isVerticallyStretchable() As Boolean
        Get
            Return bisVerticallyStretchable
        End Get
        Set(ByVal Value As Boolean)
            bisVerticallyStretchable = Value
            ' Making an element stretchable also makes it selectable. Turning stretch off leaves
            ' selectability as it is.
            If Value Then
                Me.isSelectable = True
                'Lines drag from bdd/tdd
                If isLine Then
                    bdd.Cursor = Cursors.SizeNWSE
                    tdd.Cursor = Cursors.SizeNWSE
                    brdd.Cursor = Cursors.SizeNWSE
                    trdd.Cursor = Cursors.SizeNESW
                    bldd.Cursor = Cursors.SizeNESW
                    tlDD.Cursor = Cursors.SizeNWSE
                Else
                    bdd.Cursor = Cursors.SizeNS
                    tdd.Cursor = Cursors.SizeNS
                    If isHorizontallyStretchable Then
                        brdd.Cursor = Cursors.SizeNWSE
                        trdd.Cursor = Cursors.SizeNESW
                        bldd.Cursor = Cursors.SizeNESW
                        tlDD.Cursor = Cursors.SizeNWSE
                    Else
                        brdd.Cursor = Cursors.SizeNS
                        trdd.Cursor = Cursors.SizeNS
                        bldd.Cursor = Cursors.SizeNS
                        tlDD.Cursor = Cursors.SizeNS
                    End If
                End If
            Else
                ' With vertical stretch off, the top and bottom handles fall back to the default
                ' cursor. The corners keep a horizontal cursor only while the element can still
                ' stretch sideways.
                bdd.Cursor = Cursors.Default
                tdd.Cursor = Cursors.Default
                If isHorizontallyStretchable Then
                    brdd.Cursor = Cursors.SizeWE
                    trdd.Cursor = Cursors.SizeWE
                    bldd.Cursor = Cursors.SizeWE
                    tlDD.Cursor = Cursors.SizeWE
                Else
                    brdd.Cursor = Cursors.Default
                    trdd.Cursor = Cursors.Default
                    bldd.Cursor = Cursors.Default
                    tlDD.Cursor = Cursors.Default
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Mirrors isVerticallyStretchable with the axes swapped. For a line, however, this setter also
    ''' changes the top and bottom handle cursors, not the side ones.
    ''' </summary>
    Public Property isHorizontallyStretchable() As Boolean
        Get
            Return bisHorizontallyStretchable
        End Get
        Set(ByVal Value As Boolean)
            bisHorizontallyStretchable = Value
            If Value Then
                Me.isSelectable = True
                'Lines drag from rdd ldd   brdd trdd bldd tlDD
                If isLine Then
                    bdd.Cursor = Cursors.SizeNWSE
                    tdd.Cursor = Cursors.SizeNWSE
                    brdd.Cursor = Cursors.SizeNWSE
                    trdd.Cursor = Cursors.SizeNESW
                    bldd.Cursor = Cursors.SizeNESW
                    tlDD.Cursor = Cursors.SizeNWSE
                Else
                    rdd.Cursor = Cursors.SizeWE
                    ldd.Cursor = Cursors.SizeWE
                    If isVerticallyStretchable Then
                        brdd.Cursor = Cursors.SizeNWSE
                        trdd.Cursor = Cursors.SizeNESW
                        bldd.Cursor = Cursors.SizeNESW
                        tlDD.Cursor = Cursors.SizeNWSE
                    Else
                        brdd.Cursor = Cursors.SizeWE
                        trdd.Cursor = Cursors.SizeWE
                        bldd.Cursor = Cursors.SizeWE
                        tlDD.Cursor = Cursors.SizeWE
                    End If
                End If
            Else
                ' With horizontal stretch off, the side handles lose their cursor. The corners
                ' keep SizeNS only while vertical stretch remains on.
                rdd.Cursor = Cursors.Default
                ldd.Cursor = Cursors.Default
                If isVerticallyStretchable Then
                    brdd.Cursor = Cursors.SizeNS
                    trdd.Cursor = Cursors.SizeNS
                    bldd.Cursor = Cursors.SizeNS
                    tlDD.Cursor = Cursors.SizeNS
                Else
                    brdd.Cursor = Cursors.Default
                    trdd.Cursor = Cursors.Default
                    bldd.Cursor = Cursors.Default
                    tlDD.Cursor = Cursors.Default
                End If
            End If
        End Set
    End Property
    Private mstretchmode As Boolean
    ''' <summary>
    ''' When set, stretchHelper leaves the metafile and the canvas settings alone, so a stretch step
    ''' does not trigger that refresh.
    ''' </summary>
    Private skipRefreshDuringStretch As Boolean
    ''' <summary>
    ''' The state returned by fullBluePrint when a handle is pressed, taken before any stretch has
    ''' changed the element.
    ''' </summary>
    Private originalStateBeforeGrabbingCorner As System.Xml.XmlNode
    ''' <summary>
    ''' Guard shared by all the stretch handlers: while one is running, further move events return
    ''' at once. Every exit path of each handler clears it, including each error handler. Otherwise
    ''' every later stretch would be ignored.
    ''' </summary>
    Private inAStretch As Boolean
    Public StretchComponentOriginalSize As exactSize
    Public StretchComponentOriginalLocation As exactPoint
    Public Property stretchMode() As Boolean
        Get
            ' Reads true only when a stretch was requested and the element can stretch along at
            ' least one axis. The stretch handlers test this, so a handle press on an element that
            ' cannot stretch leaves it unchanged.
            Return mstretchmode And (isHorizontallyStretchable Or isVerticallyStretchable)
        End Get
        Set(ByVal Value As Boolean)
            mstretchmode = Value
            If Value = False Then mstretchmode = False
        End Set
    End Property


    ''' <summary>
    ''' Fired by a press on any of the ten handle labels. The press position inside the handle, in
    ''' pixels, is turned into inches with the frame's DPI and then into points, and passed to the
    ''' points overload. For example, e.X of 6 at 96 DPI is 1/16 inch.
    ''' </summary>
    Private Sub grabcorner(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles bldd.MouseDown, ldd.MouseDown, tdd.MouseDown, trdd.MouseDown, bdd.MouseDown, rdd.MouseDown, brdd.MouseDown, tlDD.MouseDown, originPoint.MouseDown, endPoint.MouseDown
        On Error GoTo errorHandler

        Dim cGraphics As Graphics
        cGraphics = Me.CreateGraphics
        grabcorner(UnitsToPoints(e.X / cGraphics.DpiX, supportedUnits.inch), UnitsToPoints(e.Y / cGraphics.DpiY, supportedUnits.inch))
        cGraphics.Dispose()

        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:grabcorner", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Offset of the press inside the grabbed handle or element, in points. drag and drop subtract
    ''' it from the pointer position. The stretch handlers use it to put the cursor back at the same
    ''' place inside a handle label after they move that label.
    ''' </summary>
    Private minteriorX, minteriorY As Single
    ''' <summary>
    ''' The order matters. The blueprint snapshot is taken before any stretch changes the element.
    ''' StretchingComponents is set after the fast-redraw mode starts, and drag tests that flag to
    ''' send mouse moves to the stretch handlers instead of moving the selection.
    ''' </summary>
    Private Sub grabcorner(ByVal xOffsetPoints As Single, ByVal yOffsetPoints As Single)
        On Error GoTo errorHandler
        Me.stretchMode = True
        minteriorX = xOffsetPoints
        minteriorY = yOffsetPoints
        originalStateBeforeGrabbingCorner = Me.DdSubComponent1.fullBluePrint(False)
        getCanvas.beginFastRedrawBackground()
        getCanvas.StretchingComponents = True
        'Suppress errors when getting bmp out of bounds
        DdSubComponent1.stopResize = True
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:grabcorner", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Paints the handles straight onto g instead of through the handle controls. This lets the
    ''' handles follow the pending location and size that a stretch has set before the controls
    ''' themselves move. The method returns at once while the canvas suspends background updates.
    ''' withBorders also draws a light gray frame around the element's area.
    ''' </summary>
    Public Sub refreshHandles(ByVal g As Graphics, Optional ByVal withBorders As Boolean = False)
        If getCanvas.SuspendBackgroundUpdates Then Exit Sub
        Dim width, height As Int32

        Dim iUnit As System.Drawing.GraphicsUnit
        Dim iLeft, iTop As Int32
        ' The scroll offsets are pixels scaled by the canvas zoom and negated. A view scrolled 50
        ' pixels at zoom 2 therefore shifts every handle 100 pixels back.
        Dim scrollX_Offset_pix = -CInt(Me.getCanvas.DesignSpaceParent.ScrollX_Offset_px * getCanvas.Zoom)
        Dim scrollY_Offset_pix As Int32 = -CInt(Me.getCanvas.DesignSpaceParent.ScrollY_Offset_px * getCanvas.Zoom)

        iUnit = g.PageUnit
        ' The page unit is set to pixels so the pixel arithmetic below holds whatever unit the
        ' caller left on g. The original unit is put back at the end.
        g.PageUnit = GraphicsUnit.Pixel
        ' The canvas frame always sits at the design-space origin, shifted only by scroll.
        If TypeOf Me.DdSubComponent1 Is DDCanvas Then
            iLeft = 0
            iTop = 0

            iLeft = iLeft + scrollX_Offset_pix
            iTop = iTop + scrollY_Offset_pix
        Else
            ' Without a pending location, the frame's control position is used. With one, the
            ' pending point goes from points to inches, is multiplied by the DPI and the element's
            ' zoom, and is reduced by one handle size so the top-left handle sits just outside the
            ' corner. Example: 1.5 inches at 96 DPI and zoom 1 is 144 pixels, so with a 6-pixel
            ' handle the frame starts at 138.
            If DdSubComponent1.locationToUpdateOnNextDrawing Is Nothing Then
                iLeft = Me.Left
                iTop = Me.Top
            Else
                iLeft = CInt((UnitConverter.PointsToUnits(Me.DdSubComponent1.locationToUpdateOnNextDrawing.x, supportedUnits.inch) * g.DpiX * Me.DdSubComponent1.Zoom) - Me.tlDD.Width)
                iTop = CInt((UnitConverter.PointsToUnits(Me.DdSubComponent1.locationToUpdateOnNextDrawing.y, supportedUnits.inch) * g.DpiY * Me.DdSubComponent1.Zoom) - Me.tlDD.Height)
            End If

            Dim rect As Rectangle

            iLeft = iLeft + scrollX_Offset_pix
            iTop = iTop + scrollY_Offset_pix
            ' With no pending size, the handles keep their positions inside the frame control and
            ' are only offset by the frame's origin. With a pending size, their positions are
            ' computed from that size instead.
            If DdSubComponent1.sizeToUpdateOnNextDrawing Is Nothing Then

                width = 0
                height = 0
                If withBorders Then
                    ' The pen is one pixel narrower than a handle, and the rectangle is inset by
                    ' half a handle. The border line therefore runs through the middle of the
                    ' handle margin.
                    g.DrawRectangle(New Pen(Color.LightGray, Me.tlDD.Width - 1), New Rectangle(iLeft + Me.tlDD.Width \ 2, iTop + Me.tlDD.Width \ 2, Me.Width - Me.tlDD.Width + 1, Me.Height - Me.tlDD.Width + 1))
                End If

                If isLine Then
                    ' A line with no pending location paints its end handles at their own control
                    ' positions plus scroll, without adding the frame's origin.
                    If Me.DdSubComponent1.locationToUpdateOnNextDrawing Is Nothing Then
                        Me.originPoint.PaintNow(g, Me.originPoint.Left + scrollX_Offset_pix, Me.originPoint.Top + scrollY_Offset_pix)
                        Me.endPoint.PaintNow(g, Me.endPoint.Left + scrollX_Offset_pix, Me.endPoint.Top + scrollY_Offset_pix)
                    Else
                        ' The branches compare the two end handles' positions. D means the origin
                        ' is below and left of the end, B above and left, C above and right; level
                        ' and plumb lines come next, and A is left for the origin below and right.
                        ' In each branch one handle is painted at the frame origin and the other
                        ' at that origin plus the gap between the handles' current positions.
                        If Me.originPoint.Top > Me.endPoint.Top And Me.originPoint.Left < Me.endPoint.Left Then
                            'D
                            Me.endPoint.PaintNow(g, iLeft + Me.endPoint.Left - Me.originPoint.Left, iTop)
                            Me.originPoint.PaintNow(g, iLeft, iTop + Me.originPoint.Top - Me.endPoint.Top)
                        ElseIf Me.originPoint.Top < Me.endPoint.Top And Me.originPoint.Left < Me.endPoint.Left Then
                            'B
                            Me.endPoint.PaintNow(g, iLeft, iTop)
                            Me.originPoint.PaintNow(g, iLeft + Me.endPoint.Left - Me.originPoint.Left, iTop + Me.endPoint.Top - Me.originPoint.Top)
                        ElseIf Me.originPoint.Left > Me.endPoint.Left And Me.originPoint.Top < Me.endPoint.Top Then
                            'C
                            Me.endPoint.PaintNow(g, iLeft + Me.originPoint.Left - Me.endPoint.Left, iTop)
                            Me.originPoint.PaintNow(g, iLeft, iTop + Me.endPoint.Top - Me.originPoint.Top)
                        ElseIf Me.endPoint.Top = Me.originPoint.Top Then
                            'Horizontal Line
                            If Me.originPoint.Left > Me.endPoint.Left Then
                                ' For a level line, both handles are painted half a handle lower.
                                ' The one further right is offset by the horizontal gap.
                                Me.originPoint.PaintNow(g, iLeft + Me.originPoint.Left - Me.endPoint.Left, iTop + Me.originPoint.Height \ 2)
                                Me.endPoint.PaintNow(g, iLeft, iTop + Me.originPoint.Height \ 2)
                            Else
                                Me.originPoint.PaintNow(g, iLeft + Me.endPoint.Left - Me.originPoint.Left, iTop + Me.originPoint.Height \ 2)
                                Me.endPoint.PaintNow(g, iLeft, iTop + Me.originPoint.Height \ 2)
                            End If
                        ElseIf Me.endPoint.Left = Me.originPoint.Left Then
                            'Vertical Line
                            If Me.originPoint.Top > Me.endPoint.Top Then
                                ' For a plumb line, both handles are moved half a handle across.
                                ' The lower one is offset by the vertical gap.
                                Me.originPoint.PaintNow(g, iLeft + Me.originPoint.Width \ 2, iTop + Me.originPoint.Top - Me.endPoint.Top)
                                Me.endPoint.PaintNow(g, iLeft + Me.originPoint.Width \ 2, iTop)
                            Else
                                Me.originPoint.PaintNow(g, iLeft + Me.originPoint.Width \ 2, iTop + Me.endPoint.Top - Me.originPoint.Top)
                                Me.endPoint.PaintNow(g, iLeft + Me.originPoint.Width \ 2, iTop)
                            End If
                        Else
                            'A
                            Me.endPoint.PaintNow(g, iLeft, iTop)
                            Me.originPoint.PaintNow(g, iLeft + Me.originPoint.Left - Me.endPoint.Left, iTop + Me.originPoint.Top - Me.endPoint.Top)
                        End If

                    End If
                Else
                    ' Box handles for an element without a pending size are each painted at their
                    ' position inside the frame plus the frame's origin.
                    Me.ldd.PaintNow(g, iLeft + Me.ldd.Left, iTop + Me.ldd.Top)
                    Me.tdd.PaintNow(g, iLeft + Me.tdd.Left, iTop + Me.tdd.Top)
                    Me.tlDD.PaintNow(g, iLeft + Me.tlDD.Left, iTop + Me.tlDD.Top)
                    Me.bdd.PaintNow(g, iLeft + Me.bdd.Left, iTop + Me.bdd.Top)
                    Me.bldd.PaintNow(g, iLeft + Me.bldd.Left, iTop + Me.bldd.Top)
                    Me.rdd.PaintNow(g, iLeft + Me.rdd.Left, iTop + Me.rdd.Top)
                    Me.trdd.PaintNow(g, iLeft + Me.trdd.Left, iTop + Me.trdd.Top)
                    Me.brdd.PaintNow(g, iLeft + Me.brdd.Left, iTop + Me.brdd.Top)
                End If
            Else
                ' The pending size becomes pixels the same way as the location, plus one handle
                ' width less a pixel, so the right and bottom handles start just past the
                ' element's far edge. Example: 2 inches at 96 DPI and zoom 1 is 192 pixels, so
                ' with a 6-pixel handle the right handles go 197 pixels from the frame's left.
                width = CInt((UnitConverter.PointsToUnits(Me.DdSubComponent1.sizeToUpdateOnNextDrawing.width, supportedUnits.inch) * g.DpiX * Me.DdSubComponent1.Zoom)) + Me.tlDD.Width - 1
                height = CInt((UnitConverter.PointsToUnits(Me.DdSubComponent1.sizeToUpdateOnNextDrawing.height, supportedUnits.inch) * g.DpiY * Me.DdSubComponent1.Zoom)) + Me.tlDD.Height - 1
                'Create a rectangle to assist in highlighting the real area we want
                If withBorders Then
                    g.DrawRectangle(New Pen(Color.LightGray, Me.tlDD.Width - 1), New Rectangle(iLeft + Me.tlDD.Width \ 2, iTop + Me.tlDD.Height \ 2, width, height))
                End If

                If Not isLine Then
                    ' Corner handles go to the four corners of the computed box and side handles
                    ' to the midpoints. The midpoints use integer halving, so an odd width puts
                    ' the top and bottom handles half a pixel left of centre.
                    Me.tlDD.PaintNow(g, iLeft, iTop)
                    Me.trdd.PaintNow(g, iLeft + width, iTop)
                    Me.bldd.PaintNow(g, iLeft, iTop + height)
                    Me.brdd.PaintNow(g, iLeft + width, iTop + height)
                    Me.ldd.PaintNow(g, iLeft, iTop + height \ 2)
                    Me.rdd.PaintNow(g, iLeft + width, iTop + height \ 2)
                    Me.tdd.PaintNow(g, iLeft + width \ 2, iTop)
                    Me.bdd.PaintNow(g, iLeft + width \ 2, iTop + height)
                Else
                    'Item is line which results in 2 handles
                    Me.originPoint.PaintNow(g, Me.originPoint.Left + scrollX_Offset_pix, Me.originPoint.Top + scrollY_Offset_pix)
                    Me.endPoint.PaintNow(g, Me.endPoint.Left + scrollX_Offset_pix, Me.endPoint.Top + scrollY_Offset_pix)
                End If
            End If
        End If

        'Restore
        g.PageUnit = iUnit

    End Sub
    ''' <summary>
    ''' Undoes refreshHandles by having EraseNow copy the canvas background bitmap over each handle.
    ''' It has to compute exactly the positions refreshHandles used for the same pending location
    ''' and size. A change to either method's geometry must therefore be made to both, or handle
    ''' images stay on screen after the element moves.
    ''' </summary>
    Public Sub eraseHandles(ByVal g As Graphics, Optional ByVal withBorders As Boolean = False)
        If getCanvas.SuspendBackgroundUpdates Then Exit Sub
        Dim width, height As Int32

        Dim iUnit As System.Drawing.GraphicsUnit
        Dim iLeft, iTop As Int32
        ' These are the same negated, zoom-scaled scroll offsets as in refreshHandles, so the
        ' erased spots line up with the painted ones.
        Dim scrollX_Offset_pix = -CInt(Me.getCanvas.DesignSpaceParent.ScrollX_Offset_px * getCanvas.Zoom)
        Dim scrollY_Offset_pix As Int32 = -CInt(Me.getCanvas.DesignSpaceParent.ScrollY_Offset_px * getCanvas.Zoom)

        iUnit = g.PageUnit
        g.PageUnit = GraphicsUnit.Pixel

        If TypeOf Me.DdSubComponent1 Is DDCanvas Then
            iLeft = 0
            iTop = 0

            iLeft = iLeft + scrollX_Offset_pix
            iTop = iTop + scrollY_Offset_pix
        Else
            If DdSubComponent1.locationToUpdateOnNextDrawing Is Nothing Then
                iLeft = Me.Left
                iTop = Me.Top
            Else
                ' Same pending-location conversion as refreshHandles, including the one-handle
                ' step back to the top-left handle's position.
                iLeft = CInt((UnitConverter.PointsToUnits(Me.DdSubComponent1.locationToUpdateOnNextDrawing.x, supportedUnits.inch) * g.DpiX * Me.DdSubComponent1.Zoom) - Me.tlDD.Width)
                iTop = CInt((UnitConverter.PointsToUnits(Me.DdSubComponent1.locationToUpdateOnNextDrawing.y, supportedUnits.inch) * g.DpiY * Me.DdSubComponent1.Zoom) - Me.tlDD.Height)
            End If
            iLeft = iLeft + scrollX_Offset_pix
            iTop = iTop + scrollY_Offset_pix
            ' Same choice as refreshHandles between positions inside the frame and positions
            ' computed from the pending size.
            If DdSubComponent1.sizeToUpdateOnNextDrawing Is Nothing Then

                width = 0
                height = 0
                If withBorders Then
                    g.DrawRectangle(New Pen(Color.LightGray, Me.tlDD.Width - 1), New Rectangle(iLeft + Me.tlDD.Width \ 2, iTop + Me.tlDD.Width \ 2, Me.Width - Me.tlDD.Width + 1, Me.Height - Me.tlDD.Width + 1))
                End If

                If isLine Then
                    If Me.DdSubComponent1.locationToUpdateOnNextDrawing Is Nothing Then
                        Me.originPoint.EraseNow(g, Me.originPoint.Left + scrollX_Offset_pix, Me.originPoint.Top + scrollY_Offset_pix, getCanvas.mBackGroundBMP)
                        Me.endPoint.EraseNow(g, Me.endPoint.Left + scrollX_Offset_pix, Me.endPoint.Top + scrollY_Offset_pix, getCanvas.mBackGroundBMP)
                    Else
                        ' Same five end-handle arrangements as refreshHandles, with each handle
                        ' restored from the background instead of painted.
                        If Me.originPoint.Top > Me.endPoint.Top And Me.originPoint.Left < Me.endPoint.Left Then
                            'D
                            Me.endPoint.EraseNow(g, iLeft + Me.endPoint.Left - Me.originPoint.Left, iTop, getCanvas.mBackGroundBMP)
                            Me.originPoint.EraseNow(g, iLeft, iTop + Me.originPoint.Top - Me.endPoint.Top, getCanvas.mBackGroundBMP)
                        ElseIf Me.originPoint.Top < Me.endPoint.Top And Me.originPoint.Left < Me.endPoint.Left Then
                            'B
                            Me.endPoint.EraseNow(g, iLeft, iTop, getCanvas.mBackGroundBMP)
                            Me.originPoint.EraseNow(g, iLeft + Me.endPoint.Left - Me.originPoint.Left, iTop + Me.endPoint.Top - Me.originPoint.Top, getCanvas.mBackGroundBMP)
                        ElseIf Me.originPoint.Left > Me.endPoint.Left And Me.originPoint.Top < Me.endPoint.Top Then
                            'C
                            Me.endPoint.EraseNow(g, iLeft + Me.originPoint.Left - Me.endPoint.Left, iTop, getCanvas.mBackGroundBMP)
                            Me.originPoint.EraseNow(g, iLeft, iTop + Me.endPoint.Top - Me.originPoint.Top, getCanvas.mBackGroundBMP)
                        ElseIf Me.endPoint.Top = Me.originPoint.Top Then
                            'Horizontal Line
                            If Me.originPoint.Left > Me.endPoint.Left Then
                                Me.originPoint.EraseNow(g, iLeft + Me.originPoint.Left - Me.endPoint.Left, iTop + Me.originPoint.Height \ 2, getCanvas.mBackGroundBMP)
                                Me.endPoint.EraseNow(g, iLeft, iTop + Me.originPoint.Height \ 2, getCanvas.mBackGroundBMP)
                            Else
                                Me.originPoint.EraseNow(g, iLeft + Me.endPoint.Left - Me.originPoint.Left, iTop + Me.originPoint.Height \ 2, getCanvas.mBackGroundBMP)
                                Me.endPoint.EraseNow(g, iLeft, iTop + Me.originPoint.Height \ 2, getCanvas.mBackGroundBMP)
                            End If
                        ElseIf Me.endPoint.Left = Me.originPoint.Left Then
                            'Vertical Line
                            If Me.originPoint.Top > Me.endPoint.Top Then
                                Me.originPoint.EraseNow(g, iLeft + Me.originPoint.Width \ 2, iTop + Me.originPoint.Top - Me.endPoint.Top, getCanvas.mBackGroundBMP)
                                Me.endPoint.EraseNow(g, iLeft + Me.originPoint.Width \ 2, iTop, getCanvas.mBackGroundBMP)
                            Else
                                Me.originPoint.EraseNow(g, iLeft + Me.originPoint.Width \ 2, iTop + Me.endPoint.Top - Me.originPoint.Top, getCanvas.mBackGroundBMP)
                                Me.endPoint.EraseNow(g, iLeft + Me.originPoint.Width \ 2, iTop, getCanvas.mBackGroundBMP)
                            End If
                        Else
                            'A
                            Me.endPoint.EraseNow(g, iLeft, iTop, getCanvas.mBackGroundBMP)
                            Me.originPoint.EraseNow(g, iLeft + Me.originPoint.Left - Me.endPoint.Left, iTop + Me.originPoint.Top - Me.endPoint.Top, getCanvas.mBackGroundBMP)
                        End If

                    End If
                Else
                    Me.ldd.EraseNow(g, iLeft + Me.ldd.Left, iTop + Me.ldd.Top, getCanvas.mBackGroundBMP)
                    Me.tdd.EraseNow(g, iLeft + Me.tdd.Left, iTop + Me.tdd.Top, getCanvas.mBackGroundBMP)
                    Me.tlDD.EraseNow(g, iLeft + Me.tlDD.Left, iTop + Me.tlDD.Top, getCanvas.mBackGroundBMP)
                    Me.bdd.EraseNow(g, iLeft + Me.bdd.Left, iTop + Me.bdd.Top, getCanvas.mBackGroundBMP)
                    Me.bldd.EraseNow(g, iLeft + Me.bldd.Left, iTop + Me.bldd.Top, getCanvas.mBackGroundBMP)
                    Me.rdd.EraseNow(g, iLeft + Me.rdd.Left, iTop + Me.rdd.Top, getCanvas.mBackGroundBMP)
                    Me.trdd.EraseNow(g, iLeft + Me.trdd.Left, iTop + Me.trdd.Top, getCanvas.mBackGroundBMP)
                    Me.brdd.EraseNow(g, iLeft + Me.brdd.Left, iTop + Me.brdd.Top, getCanvas.mBackGroundBMP)
                End If
            Else
                ' Same pixel size as refreshHandles, including the extra handle width less one
                ' pixel, so the far-edge handles are erased where they were drawn.
                width = CInt((UnitConverter.PointsToUnits(Me.DdSubComponent1.sizeToUpdateOnNextDrawing.width, supportedUnits.inch) * g.DpiX * Me.DdSubComponent1.Zoom)) + Me.tlDD.Width - 1
                height = CInt((UnitConverter.PointsToUnits(Me.DdSubComponent1.sizeToUpdateOnNextDrawing.height, supportedUnits.inch) * g.DpiY * Me.DdSubComponent1.Zoom)) + Me.tlDD.Height - 1

                'Create a rectangle to assist in highlighting the real area we want
                Dim rect As Rectangle
                If withBorders Then
                    g.DrawRectangle(New Pen(Color.LightGray, Me.tlDD.Width - 1), New Rectangle(iLeft + Me.tlDD.Width \ 2, iTop + Me.tlDD.Height \ 2, width, height))
                End If

                If Not isLine Then
                    Me.tlDD.EraseNow(g, iLeft, iTop, getCanvas.mBackGroundBMP)
                    Me.trdd.EraseNow(g, iLeft + width, iTop, getCanvas.mBackGroundBMP)
                    Me.bldd.EraseNow(g, iLeft, iTop + height, getCanvas.mBackGroundBMP)
                    Me.brdd.EraseNow(g, iLeft + width, iTop + height, getCanvas.mBackGroundBMP)
                    Me.ldd.EraseNow(g, iLeft, iTop + height \ 2, getCanvas.mBackGroundBMP)
                    Me.rdd.EraseNow(g, iLeft + width, iTop + height \ 2, getCanvas.mBackGroundBMP)
                    Me.tdd.EraseNow(g, iLeft + width \ 2, iTop, getCanvas.mBackGroundBMP)
                    Me.bdd.EraseNow(g, iLeft + width \ 2, iTop + height, getCanvas.mBackGroundBMP)
                Else
                    Me.originPoint.EraseNow(g, Me.originPoint.Left + scrollX_Offset_pix, Me.originPoint.Top + scrollY_Offset_pix, getCanvas.mBackGroundBMP)
                    Me.endPoint.EraseNow(g, Me.endPoint.Left + scrollX_Offset_pix, Me.endPoint.Top + scrollY_Offset_pix, getCanvas.mBackGroundBMP)
                End If
            End If
        End If

        'Restore
        g.PageUnit = iUnit

    End Sub


    ''' <summary>
    ''' The last two pointer readings per axis, in points. The handlers skip work when a new reading
    ''' equals one of them, which stops a pointer flicking between two values from causing redraws.
    ''' Moves and stretches share these fields, and grab primes them.
    ''' </summary>
    Private lastX, lastlastX, lastY, lastlastY As Single
    ''' <summary>
    ''' Ends a stretch, whether it comes from a handle's mouse-up or from drop. Clearing
    ''' StretchingComponents sends later moves in drag back to moving the selection, and clearing
    ''' mdragmode keeps the release from becoming a move. stopResize is lifted, and the metafile is
    ''' invalidated so the element is rendered again at its final size.
    ''' </summary>
    Public Sub releaseStretch(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles bldd.MouseUp, ldd.MouseUp, tdd.MouseUp, trdd.MouseUp, bdd.MouseUp, rdd.MouseUp, brdd.MouseUp, tlDD.MouseUp, originPoint.MouseUp, endPoint.MouseUp
        On Error GoTo errorHandler
        mdragmode = False
        getCanvas.endStretch()
        stretchMode = False
        getCanvas.StretchingComponents = False
        DdSubComponent1.stopResize = False
        DdSubComponent1.metaFileValid = False
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:releaseStretch", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Stretches a line. The handle that was pressed is read from the clickedItem of the canvas's
    ''' own frame. A box handle moves endPoint to the pointer while originPoint is pinned to the
    ''' opposite frame corner, and each end handle moves only itself. Afterwards the bounding box of
    ''' the two handles becomes the pending location and size.
    ''' </summary>
    Private Sub LineStretch_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles endPoint.MouseMove, originPoint.MouseMove
        Dim cGraphics As Graphics
        cGraphics = getCanvas.CreateGraphics
        cGraphics.PageUnit = GraphicsUnit.Pixel
        ' Unlike in refreshHandles, the zoom-scaled scroll is added to the pointer position here,
        ' not subtracted.
        Dim scrollX_Offset_pix = CInt(Me.getCanvas.DesignSpaceParent.ScrollX_Offset_px * getCanvas.Zoom)
        Dim scrollY_Offset_pix As Int32 = CInt(Me.getCanvas.DesignSpaceParent.ScrollY_Offset_px * getCanvas.Zoom)

        'Create a rectangle to assist in highlighting the real area we want
        Dim rectReal As New Rectangle
        If Me.originPoint.Location.X < Me.endPoint.Location.X Then
            rectReal.X = Me.originPoint.Location.X
            rectReal.Width = Me.endPoint.Location.X + Me.endPoint.Width - rectReal.X
        Else
            rectReal.X = Me.endPoint.Location.X
            rectReal.Width = Me.originPoint.Location.X + Me.originPoint.Width - rectReal.X
        End If
        If Me.originPoint.Location.Y < Me.endPoint.Location.Y Then
            rectReal.Y = Me.originPoint.Location.Y
            rectReal.Height = Me.endPoint.Location.Y + Me.endPoint.Height - rectReal.Y
        Else
            rectReal.Y = Me.endPoint.Location.Y
            rectReal.Height = Me.originPoint.Location.Y + Me.originPoint.Height - rectReal.Y
        End If
        Dim dd As DDSubComponent = Me.DdSubComponent1
        ' Each box handle pins originPoint at the frame corner opposite it. Right and top-right
        ' pin it bottom-left, top and top-left bottom-right, left and bottom-left top-right, and
        ' bottom and bottom-right top-left.
        Select Case getCanvas.ParentDDComponent.clickedItem.ClickHandle
            Case ClickedVirtualControl.HandleTypes.RightHandle, ClickedVirtualControl.HandleTypes.TopRightHandle
                'We are dragging the right handle we need to create the following
                'location: original left, original top + original height - new height
                Me.originPoint.Location = New Point(Me.Left, Me.Top + Me.Height - Me.originPoint.Height)
                'New handle- new mouse X, original top + original height - new oHeight + new eHeight / 2
                Me.endPoint.Location = New Point(e.X + scrollX_Offset_pix, e.Y - Me.endPoint.Height \ 2 + scrollY_Offset_pix)
            Case ClickedVirtualControl.HandleTypes.TopHandle, ClickedVirtualControl.HandleTypes.TopLeftHandle
                'We are dragging the top handle
                'Original Location
                Me.originPoint.Location = New Point(Me.Left + Me.Width - Me.originPoint.Width, Me.Top + Me.Height - Me.originPoint.Height)
                'New Location
                Me.endPoint.Location = New Point(e.X - Me.endPoint.Width \ 2 + scrollX_Offset_pix, e.Y - Me.endPoint.Height \ 2 + scrollY_Offset_pix)
            Case ClickedVirtualControl.HandleTypes.LeftHandle, ClickedVirtualControl.HandleTypes.BottomLeftHandle
                'We are dragging the left handle
                'Original Location
                Me.originPoint.Location = New Point(Me.Left + Me.Width - Me.originPoint.Width, Me.Top)
                'New Location
                Me.endPoint.Location = New Point(e.X - Me.endPoint.Width \ 2 + scrollX_Offset_pix, e.Y + scrollY_Offset_pix)
            Case ClickedVirtualControl.HandleTypes.BottomHandle, ClickedVirtualControl.HandleTypes.BottomRightHandle
                'We are dragging the bottom handle
                'Original Location
                Me.originPoint.Location = New Point(Me.Left, Me.Top)
                'New Location
                Me.endPoint.Location = New Point(e.X + scrollX_Offset_pix, e.Y + scrollY_Offset_pix)

            Case ClickedVirtualControl.HandleTypes.originPointLineHandle
                'We are dragging the origin point
                'New Location
                Me.originPoint.Location = New Point(e.X + scrollX_Offset_pix, e.Y + scrollY_Offset_pix)
            Case ClickedVirtualControl.HandleTypes.endPointLineHandle
                'New Location - Precision needed at zoomed levels here
                Me.endPoint.Location = New Point(e.X + scrollX_Offset_pix, e.Y + scrollY_Offset_pix)
        End Select

        Dim p As exactPoint
        Dim s As exactSize
        With Me
            'Now we need to build a new location and size for the object
            Dim xOffset, yOffset As Single
            xOffset = getCanvas.DesignSpaceParent.ScrollX_Offset_pts
            yOffset = getCanvas.DesignSpaceParent.ScrollY_Offset_pts
            Dim objectZoom As Single = getCanvas.Zoom
            ' Each branch takes the left-most and top-most handle positions plus one handle width
            ' as the top-left corner, and the gap between the handles less one handle width as the
            ' size. Pixels become points through the zoom and DPI, and the scroll in points is
            ' removed. Example at zoom 1, 96 DPI and 6-pixel handles, with the origin at x 10 and
            ' the end at x 106: the box starts at 16 pixels and is 90 pixels wide.
            If .originPoint.Left < .endPoint.Left And .originPoint.Top >= .endPoint.Top Then
                'B
                p = New exactPoint(UnitsToPoints((.originPoint.Left + .endPoint.Width) / objectZoom / cGraphics.DpiX, supportedUnits.inch) - xOffset, UnitsToPoints((.endPoint.Top + .endPoint.Width) / objectZoom / cGraphics.DpiX, supportedUnits.inch) - yOffset)
                s = New exactSize(UnitsToPoints((.endPoint.Left - .originPoint.Left - .endPoint.Width) / objectZoom / cGraphics.DpiX, supportedUnits.inch), UnitsToPoints((.originPoint.Top - .endPoint.Top - .endPoint.Width) / objectZoom / cGraphics.DpiX, supportedUnits.inch))
            ElseIf .originPoint.Left >= .endPoint.Left And .originPoint.Top > .endPoint.Top Then
                'A
                p = New exactPoint(UnitsToPoints((.endPoint.Left + .endPoint.Width) / objectZoom / cGraphics.DpiX, supportedUnits.inch) - xOffset, UnitsToPoints((.endPoint.Top + .endPoint.Width) / objectZoom / cGraphics.DpiX, supportedUnits.inch) - yOffset)
                s = New exactSize(UnitsToPoints((.originPoint.Left - .endPoint.Left - .endPoint.Width) / objectZoom / cGraphics.DpiX, supportedUnits.inch), UnitsToPoints((.originPoint.Top - .endPoint.Top - .endPoint.Width) / objectZoom / cGraphics.DpiX, supportedUnits.inch))
            ElseIf .originPoint.Left > .endPoint.Left And .originPoint.Top <= .endPoint.Top Then
                'D
                p = New exactPoint(UnitsToPoints((.endPoint.Left + .endPoint.Width) / objectZoom / cGraphics.DpiX, supportedUnits.inch) - xOffset, UnitsToPoints((.originPoint.Top + .endPoint.Width) / objectZoom / cGraphics.DpiX, supportedUnits.inch) - yOffset)
                s = New exactSize(UnitsToPoints((.originPoint.Left - .endPoint.Left - .endPoint.Width) / objectZoom / cGraphics.DpiX, supportedUnits.inch), UnitsToPoints((.endPoint.Top - .originPoint.Top - .endPoint.Width) / objectZoom / cGraphics.DpiX, supportedUnits.inch))
            ElseIf .originPoint.Left <= .endPoint.Left And .originPoint.Top < .endPoint.Top Then
                'C
                p = New exactPoint(UnitsToPoints((.originPoint.Left + .endPoint.Width) / objectZoom / cGraphics.DpiX, supportedUnits.inch) - xOffset, UnitsToPoints((.originPoint.Top + .endPoint.Width) / objectZoom / cGraphics.DpiX, supportedUnits.inch) - yOffset)
                s = New exactSize(UnitsToPoints((.endPoint.Left - .originPoint.Left - .endPoint.Width) / objectZoom / cGraphics.DpiX, supportedUnits.inch), UnitsToPoints((.endPoint.Top - .originPoint.Top - .endPoint.Width) / objectZoom / cGraphics.DpiX, supportedUnits.inch))
            ' With both handles on the same spot, the size comes out as minus one handle width on
            ' each axis.
            ElseIf .originPoint.Left = .endPoint.Left And .originPoint.Top = .endPoint.Top Then
                p = New exactPoint(UnitsToPoints((.originPoint.Left + .endPoint.Width) / objectZoom / cGraphics.DpiX, supportedUnits.inch) - xOffset, UnitsToPoints((.originPoint.Top + .endPoint.Width) / objectZoom / cGraphics.DpiX, supportedUnits.inch) - yOffset)
                s = New exactSize(UnitsToPoints((.endPoint.Left - .originPoint.Left - .endPoint.Width) / objectZoom / cGraphics.DpiX, supportedUnits.inch), UnitsToPoints((.endPoint.Top - .originPoint.Top - .endPoint.Width) / objectZoom / cGraphics.DpiX, supportedUnits.inch))
            Else

                MsgBox("unhandled condition in the mouse move of end point")
            End If

        End With

        ' StretchComponents reads these pending values to resize the element and to place its
        ' handles.
        Me.DdSubComponent1.locationToUpdateOnNextDrawing = p
        Me.DdSubComponent1.sizeToUpdateOnNextDrawing = s
        getCanvas.StretchComponents(False, Nothing)

        dd = Nothing
        cGraphics.Dispose()
    End Sub

    ''' <summary>
    ''' Invalidates the element's metafile and has the canvas revalidate, unless
    ''' skipRefreshDuringStretch holds the refresh back.
    ''' </summary>
    Private Sub stretchHelper()
        If Not skipRefreshDuringStretch Then
            Me.DdSubComponent1.metaFileValid = False
            Me.getCanvas.validateSettings(True, True)
        End If
    End Sub


    ''' <summary>
    ''' Bottom-handle stretch. The top edge stays put, and the height grows by the pointer's
    ''' distance below the handle, in points divided by the element's zoom. Example: 48 pixels down
    ''' at 96 DPI is half an inch, and at zoom 2 half of that amount is added to the height.
    ''' </summary>
    Public Sub b_stretch(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles bdd.MouseMove
        On Error GoTo errorHandler
        If inAStretch Then
            ' If multiple events are encountered don't let just one go useing this as a gage and not terminating in a stretch causes blank screens.
            Exit Sub
        End If
        inAStretch = True

        'inAStretch essentially serves as a gage for how many refresh calls are going to be placed on the stack

        Dim cGraphics As Graphics
        cGraphics = Me.CreateGraphics
        Dim needMouseMove As Boolean

        Dim OffsetForCanvas As Single = 0
        ' When the move was routed from the canvas, e.Y is measured from the canvas. The frame's
        ' bottom edge is subtracted to make the reading relative to the bottom handle again.
        If TypeOf sender Is DDCanvas Then OffsetForCanvas = Me.Top + Me.Height

        Dim UnitO As Single
        UnitO = UnitsToPoints((e.Y - OffsetForCanvas) / cGraphics.DpiY, supportedUnits.inch)
        ' The vertical scroll in points, times the canvas zoom, is added so the reading stays tied
        ' to the unscrolled design.
        UnitO = UnitO + (getCanvas.DesignSpaceParent.ScrollY_Offset_pts * getCanvas.Zoom)


        If (stretchMode And isVerticallyStretchable) Then

            ' Only a reading that differs from both of the last two changes the pending box and
            ' triggers StretchComponents. The history below is still updated on every move.
            If (Not (UnitO = lastY)) And Not (UnitO = lastlastY) Then
                Me.DdSubComponent1.sizeToUpdateOnNextDrawing = New exactSize(Me.DdSubComponent1.componentWidth, Me.DdSubComponent1.componentHeight + (UnitO / Me.DdSubComponent1.Zoom))
                ' The location is only re-expressed in scrolled coordinates, because a bottom
                ' stretch leaves the top-left corner where it was.
                Me.DdSubComponent1.locationToUpdateOnNextDrawing = New exactPoint(Me.DdSubComponent1.componentLeft - getCanvas.DesignSpaceParent.ScrollX_Offset_pts, Me.DdSubComponent1.componentTop - getCanvas.DesignSpaceParent.ScrollY_Offset_pts)

                getCanvas.StretchComponents(False, Nothing)
            End If
            lastlastY = lastY
            lastY = UnitO

            Dim UnitCW As Single
            UnitCW = UnitsToPoints(e.X / cGraphics.DpiX, supportedUnits.inch)
            ' A line also follows sideways movement. Past the end handle's width, the ends are
            ' laid on the top-left to bottom-right diagonal; above the frame, on the other
            ' diagonal. Which end goes where depends on whether the origin handle sent the event.
            ' Anywhere else, the handler stops without changing the width.
            If Me.isLine And (Not (UnitCW = lastX)) And (Not (UnitCW = lastlastX)) Then

                Dim mouseInScreenSpace As Point
                mouseInScreenSpace = Me.PointToScreen(System.Windows.Forms.Cursor.Position)

                'Assuming the left handle is drawn from right to left
                If e.X >= Me.endPoint.Width Then
                    'C
                    If sender Is Me.originPoint Then
                        Me.originPoint.Location = brdd.Location
                        Me.endPoint.Location = tlDD.Location
                    Else
                        Me.originPoint.Location = tlDD.Location
                        Me.endPoint.Location = brdd.Location
                    End If
                    needMouseMove = True
                Else
                    If e.Y < 0 Then
                        If sender Is Me.originPoint Then
                            Me.originPoint.Location = bldd.Location
                            Me.endPoint.Location = trdd.Location
                        Else
                            Me.originPoint.Location = trdd.Location
                            Me.endPoint.Location = bldd.Location
                        End If
                    Else
                        cGraphics.Dispose()
                        inAStretch = False
                        Exit Sub
                    End If
                End If

                ' The width only grows here, by the absolute sideways distance, so moving either
                ' left or right widens the line's box.
                Me.DdSubComponent1.sizeToUpdateOnNextDrawing = New exactSize(Me.DdSubComponent1.componentWidth + Math.Abs(UnitCW / Me.DdSubComponent1.Zoom), Me.DdSubComponent1.componentHeight)

                getCanvas.StretchComponents(False, Nothing)


                lastlastX = lastX
                lastX = UnitCW
            End If

            If needMouseMove Then
                ' The handle has moved under the pointer, so the cursor is put back at the
                ' recorded grab offset inside the sending handle. The CType needs sender to be a
                ' Label; any other sender raises into the error handler, which clears inAStretch.
                System.Windows.Forms.Cursor.Position = Me.PointToScreen(New Point(CType(sender, Label).Left + CInt(RulerConverter.PointsToUnits(minteriorX, supportedUnits.inch) * cGraphics.DpiX), CType(sender, Label).Top + CInt(RulerConverter.PointsToUnits(minteriorY, supportedUnits.inch) * cGraphics.DpiY)))
            End If
        End If
        cGraphics.Dispose()
        inAStretch = False

        Exit Sub
errorHandler:
        inAStretch = False
        Debugger.errorOut("DDComponent:b_stretch", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Top-handle stretch. The bottom edge stays fixed, so moving the top down by d adds d to the
    ''' top and takes d from the height, both in points divided by zoom.
    ''' </summary>
    Public Sub t_stretch(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tdd.MouseMove
        On Error GoTo errorHandler
        If inAStretch Then Exit Sub
        inAStretch = True

        Dim cGraphics As Graphics
        cGraphics = Me.CreateGraphics
        Dim needMouseMove As Boolean

        Dim OffsetForCanvas As Single = 0
        ' When the move came from the canvas, e.Y is measured from the canvas, so the frame's top
        ' is subtracted.
        If TypeOf sender Is DDCanvas Then OffsetForCanvas = Me.Top

        Dim UnitN As Single
        UnitN = UnitsToPoints((e.Y - OffsetForCanvas) / cGraphics.DpiY, supportedUnits.inch)
        UnitN = UnitN + (getCanvas.DesignSpaceParent.ScrollY_Offset_pts * getCanvas.Zoom)

        ' l, t, w and h start as the current box and change only where a rule allows it. A refused
        ' step still republishes the unchanged box.
        Dim l, t, w, h As Single
        l = Me.DdSubComponent1.componentLeft
        t = Me.DdSubComponent1.componentTop
        w = Me.DdSubComponent1.componentWidth
        h = Me.DdSubComponent1.componentHeight
        If (stretchMode And isVerticallyStretchable) Then
            '1=min right now
            If Me.DdSubComponent1.componentHeight - (UnitN / Me.DdSubComponent1.Zoom) >= 1 Then
                If Me.DdSubComponent1.componentHeight - (UnitN / Me.DdSubComponent1.Zoom) >= Me.DdSubComponent1.minHeight Then
                    t = Me.DdSubComponent1.componentTop + (UnitN / Me.DdSubComponent1.Zoom)
                    h = Me.DdSubComponent1.componentHeight - (UnitN / Me.DdSubComponent1.Zoom)
                End If
            Else
                If Me.DdSubComponent1.componentHeight > Me.DdSubComponent1.minHeight And Me.DdSubComponent1.minHeight > 0 Then
                    t = Me.DdSubComponent1.componentTop + (Me.DdSubComponent1.componentHeight - Me.DdSubComponent1.minHeight)
                    h = Me.DdSubComponent1.minHeight
                End If
            End If

            lastlastY = lastY
            lastY = UnitN

            Dim UnitCW As Single
            UnitCW = UnitsToPoints(e.X / cGraphics.DpiX, supportedUnits.inch)

            ' Same sideways handling for lines as in b_stretch, but the two cases put the ends on
            ' the opposite diagonals.
            If isLine And (Not (UnitCW = lastX)) And (Not (UnitCW = lastlastX)) Then

                Dim mouseInScreenSpace As Point
                mouseInScreenSpace = Me.PointToScreen(System.Windows.Forms.Cursor.Position)

                'Assuming the left handle is drawn from right to left
                If e.X >= Me.endPoint.Width Then
                    'D
                    If sender Is Me.originPoint Then
                        Me.originPoint.Location = trdd.Location
                        Me.endPoint.Location = bldd.Location
                    Else
                        Me.originPoint.Location = bldd.Location
                        Me.endPoint.Location = trdd.Location
                    End If
                    needMouseMove = True
                Else
                    If e.Y < 0 Then
                        If sender Is Me.originPoint Then
                            Me.originPoint.Location = tlDD.Location
                            Me.endPoint.Location = brdd.Location
                        Else
                            Me.originPoint.Location = brdd.Location
                            Me.endPoint.Location = tlDD.Location
                        End If
                    Else
                        cGraphics.Dispose()
                        inAStretch = False
                        Exit Sub
                    End If
                End If

                w = Me.DdSubComponent1.componentWidth + Math.Abs(UnitCW / Me.DdSubComponent1.Zoom)

            End If
            ' Unlike in b_stretch, the sideways history is updated on every move, whether or not
            ' the element is a line.
            lastlastX = lastX
            lastX = UnitCW


            ' The box is published on every move without the two-reading filter that b_stretch and
            ' r_stretch apply.
            Me.DdSubComponent1.locationToUpdateOnNextDrawing = New exactPoint(l - getCanvas.DesignSpaceParent.ScrollX_Offset_pts, t - getCanvas.DesignSpaceParent.ScrollY_Offset_pts)
            Me.DdSubComponent1.sizeToUpdateOnNextDrawing = New exactSize(w, h)

            getCanvas.StretchComponents(False, Nothing)

            If needMouseMove Then
                System.Windows.Forms.Cursor.Position = Me.PointToScreen(New Point(CType(sender, Label).Left + CInt(RulerConverter.PointsToUnits(minteriorX, supportedUnits.inch) * cGraphics.DpiX), CType(sender, Label).Top + CInt(RulerConverter.PointsToUnits(minteriorY, supportedUnits.inch) * cGraphics.DpiY)))
            End If

        End If
        cGraphics.Dispose()
        inAStretch = False
        Exit Sub
errorHandler:
        inAStretch = False
        Debugger.errorOut("DDComponent:t_stretch", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Right-handle stretch. The left edge stays fixed, and the width grows by the pointer's
    ''' distance to the right of the handle, in points divided by zoom. It uses the same two-reading
    ''' filter as b_stretch.
    ''' </summary>
    Public Sub r_stretch(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles rdd.MouseMove
        On Error GoTo errorHandler
        If inAStretch Then Exit Sub
        inAStretch = True
        'inAStretch essentially serves as a gage for how many refresh calls are going to be placed on the stack

        Dim cGraphics As Graphics
        cGraphics = Me.CreateGraphics
        Dim needMouseMove As Boolean

        Dim OffsetForCanvas As Single = 0
        ' When the move came from the canvas, e.X is measured from the canvas, so the frame's
        ' right edge is subtracted.
        If TypeOf sender Is DDCanvas Then OffsetForCanvas = Me.Left + Me.Width

        Dim UnitO As Single
        UnitO = UnitsToPoints((e.X - OffsetForCanvas) / cGraphics.DpiX, supportedUnits.inch)
        UnitO = UnitO + (getCanvas.DesignSpaceParent.ScrollX_Offset_pts * getCanvas.Zoom)


        If (stretchMode And isHorizontallyStretchable) Then

            If (Not (UnitO = lastX)) And Not (UnitO = lastlastX) Then

                Me.DdSubComponent1.sizeToUpdateOnNextDrawing = New exactSize(Me.DdSubComponent1.componentWidth + UnitO / Me.DdSubComponent1.Zoom, Me.DdSubComponent1.componentHeight)
                Me.DdSubComponent1.locationToUpdateOnNextDrawing = New exactPoint(Me.DdSubComponent1.componentLeft - getCanvas.DesignSpaceParent.ScrollX_Offset_pts, Me.DdSubComponent1.componentTop - getCanvas.DesignSpaceParent.ScrollY_Offset_pts)

                getCanvas.StretchComponents(False, Nothing)
            End If


            lastlastX = lastX
            lastX = UnitO


            Dim UnitCW As Single
            UnitCW = UnitsToPoints(e.Y / cGraphics.DpiY, supportedUnits.inch)
            ' A line also follows vertical movement. Below the end handle's height, the ends go on
            ' the top-left to bottom-right diagonal. Above the frame, they go on the other
            ' diagonal and the top is raised by the distance moved. Anywhere between, the handler
            ' stops.
            If Me.isLine And (Not (UnitCW = lastY)) And (Not (UnitCW = lastlastY)) Then

                Dim mouseInScreenSpace As Point
                mouseInScreenSpace = Me.PointToScreen(System.Windows.Forms.Cursor.Position)

                'Assuming the left handle is drawn from right to left
                If e.Y >= Me.endPoint.Height Then
                    'C
                    If sender Is Me.originPoint Then
                        Me.originPoint.Location = brdd.Location
                        Me.endPoint.Location = tlDD.Location

                    Else
                        Me.originPoint.Location = tlDD.Location
                        Me.endPoint.Location = brdd.Location

                    End If
                    needMouseMove = True

                ElseIf e.Y < 0 Then
                    If sender Is Me.originPoint Then
                        Me.originPoint.Location = trdd.Location
                        Me.endPoint.Location = bldd.Location

                    Else
                        Me.originPoint.Location = bldd.Location
                        Me.endPoint.Location = trdd.Location
                    End If
                    'It is really likly that this will increase the size of the object rather then decreasing-different than the other 3 unique cases
                    Me.DdSubComponent1.locationToUpdateOnNextDrawing = New exactPoint(Me.DdSubComponent1.componentLeft, Me.DdSubComponent1.componentTop - Math.Abs(UnitCW / Me.DdSubComponent1.Zoom))
                    needMouseMove = True
                Else
                    cGraphics.Dispose()
                    inAStretch = False
                    Exit Sub
                End If

                ' The height only grows, by the absolute vertical distance, whichever way the
                ' pointer went.
                Me.DdSubComponent1.sizeToUpdateOnNextDrawing = New exactSize(Me.DdSubComponent1.componentWidth, Me.DdSubComponent1.componentHeight + Math.Abs(UnitCW / Me.DdSubComponent1.Zoom))

                getCanvas.StretchComponents(False, Nothing)


                lastlastY = lastY
                lastY = UnitCW
            End If

            If needMouseMove Then
                System.Windows.Forms.Cursor.Position = Me.PointToScreen(New Point(CType(sender, Label).Left + CInt(RulerConverter.PointsToUnits(minteriorX, supportedUnits.inch) * cGraphics.DpiX), CType(sender, Label).Top + CInt(RulerConverter.PointsToUnits(minteriorY, supportedUnits.inch) * cGraphics.DpiY)))
            End If
        End If
        cGraphics.Dispose()
        inAStretch = False
        Exit Sub
errorHandler:
        inAStretch = False
        Debugger.errorOut("DDComponent:r_stretch", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Left-handle stretch. The right edge stays fixed, so moving the left edge right by d adds d
    ''' to the left and takes d from the width. The same 1 and minimum rules apply as in t_stretch,
    ''' here using minWidth.
    ''' </summary>
    Public Sub l_stretch(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ldd.MouseMove
        On Error GoTo errorHandler
        If inAStretch Then Exit Sub
        inAStretch = True

        Dim cGraphics As Graphics
        cGraphics = Me.CreateGraphics
        Dim needMouseMove As Boolean

        Dim OffsetForCanvas As Single = 0
        If TypeOf sender Is DDCanvas Then OffsetForCanvas = Me.Left
        'Currently using point space
        Dim UnitW As Single
        UnitW = UnitsToPoints((e.X - OffsetForCanvas) / cGraphics.DpiX, supportedUnits.inch)
        UnitW = UnitW + (getCanvas.DesignSpaceParent.ScrollX_Offset_pts * getCanvas.Zoom)

        Dim l, t, w, h As Single
        l = Me.DdSubComponent1.componentLeft
        t = Me.DdSubComponent1.componentTop
        w = Me.DdSubComponent1.componentWidth
        h = Me.DdSubComponent1.componentHeight
        If (stretchMode And isHorizontallyStretchable) Then
            '1=min right now
            If Me.DdSubComponent1.componentWidth - (UnitW / Me.DdSubComponent1.Zoom) >= 1 Then
                If Me.DdSubComponent1.componentWidth - (UnitW / Me.DdSubComponent1.Zoom) >= Me.DdSubComponent1.minWidth Then
                    l = Me.DdSubComponent1.componentLeft + (UnitW / Me.DdSubComponent1.Zoom)

                    w = Me.DdSubComponent1.componentWidth - (UnitW / Me.DdSubComponent1.Zoom)

                End If
            Else
                If Me.DdSubComponent1.componentWidth > Me.DdSubComponent1.minWidth And Me.DdSubComponent1.minWidth > 0 Then
                    l = Me.DdSubComponent1.componentLeft + (Me.DdSubComponent1.componentWidth - Me.DdSubComponent1.minWidth)
                    w = Me.DdSubComponent1.minWidth

                End If
            End If

            lastlastX = lastX
            lastX = UnitW

            Dim UnitCW As Single
            UnitCW = UnitsToPoints(e.Y / cGraphics.DpiY, supportedUnits.inch)
            If Me.isLine And (Not (UnitCW = lastY)) And (Not (UnitCW = lastlastY)) Then

                Dim mouseInScreenSpace As Point
                mouseInScreenSpace = Me.PointToScreen(System.Windows.Forms.Cursor.Position)

                'Assuming the left handle is drawn from right to left
                If e.Y >= Me.endPoint.Height Then
                    'A
                    If sender Is Me.originPoint Then
                        Me.originPoint.Location = bldd.Location
                        Me.endPoint.Location = trdd.Location
                    Else
                        Me.originPoint.Location = trdd.Location
                        Me.endPoint.Location = bldd.Location
                    End If
                    needMouseMove = True
                Else
                    ' A line dragged above its frame grows upward: the top moves up, and the
                    ' height grows by the same absolute amount.
                    If e.Y < 0 Then
                        'B
                        If sender Is Me.originPoint Then
                            Me.originPoint.Location = tlDD.Location
                            Me.endPoint.Location = brdd.Location
                        Else
                            Me.originPoint.Location = brdd.Location
                            Me.endPoint.Location = tlDD.Location
                        End If
                        t = Me.DdSubComponent1.componentTop - Math.Abs(UnitCW / Me.DdSubComponent1.Zoom)
                        needMouseMove = True
                    Else
                        cGraphics.Dispose()
                        inAStretch = False
                        Exit Sub
                    End If
                End If

                h = Me.DdSubComponent1.componentHeight + Math.Abs(UnitCW / Me.DdSubComponent1.Zoom)
                lastlastY = lastY
                lastY = UnitCW

            End If


            ' The scroll is handled differently here from the other edge handlers. The left is
            ' published as it is, and twice the horizontal scroll in points is taken from the
            ' width instead.
            Me.DdSubComponent1.locationToUpdateOnNextDrawing = New exactPoint(l, t - getCanvas.DesignSpaceParent.ScrollY_Offset_pts)
            Me.DdSubComponent1.sizeToUpdateOnNextDrawing = New exactSize(w - (2 * getCanvas.DesignSpaceParent.ScrollX_Offset_pts), h)

            getCanvas.StretchComponents(False, Nothing)

            If needMouseMove Then
                System.Windows.Forms.Cursor.Position = Me.PointToScreen(New Point(CType(sender, Label).Left + CInt(RulerConverter.PointsToUnits(minteriorX, supportedUnits.inch) * cGraphics.DpiX), CType(sender, Label).Top + CInt(RulerConverter.PointsToUnits(minteriorY, supportedUnits.inch) * cGraphics.DpiY)))
            End If

        End If
        cGraphics.Dispose()
        inAStretch = False
        Exit Sub
errorHandler:
        inAStretch = False
        Debugger.errorOut("DDComponent:l_stretch", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Bottom-right stretch. An element that stretches along one axis only is handed to b_stretch
    ''' or r_stretch. inAStretch is cleared first because the delegate tests and sets the guard
    ''' itself and would otherwise return at once. With both axes, the height and width grow by the
    ''' pointer's offset from the corner handle.
    ''' </summary>
    Public Sub br_stretch(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles brdd.MouseMove
        On Error GoTo errorHandler
        If inAStretch Then Exit Sub
        inAStretch = True

        If stretchMode Then
            If Me.isVerticallyStretchable And Not Me.isHorizontallyStretchable Then
                inAStretch = False
                b_stretch(sender, e)
                Exit Sub
            End If
            If Me.isHorizontallyStretchable And Not Me.isVerticallyStretchable Then
                inAStretch = False
                r_stretch(sender, e)
                Exit Sub
            End If

            'inAStretch essentially serves as a gage for how many refresh calls are going to be placed on the stack
            Dim h, wOld As Single
            Dim cGraphics As Graphics
            cGraphics = Me.CreateGraphics
            wOld = Me.DdSubComponent1.componentWidth
            h = Me.DdSubComponent1.componentHeight
            Dim needMouseMove As Boolean

            Dim OffsetForCanvas_x As Single = 0
            ' When the move came from the canvas, both readings are measured from the canvas, so
            ' the frame's right and bottom edges are subtracted.
            If TypeOf sender Is DDCanvas Then OffsetForCanvas_x = Me.Left + Me.Width
            Dim OffsetForCanvas_y As Single = 0
            If TypeOf sender Is DDCanvas Then OffsetForCanvas_y = Me.Top + Me.Height

            Dim UnitC_W, UnitC_H As Single

            UnitC_W = UnitsToPoints((e.X - OffsetForCanvas_x) / cGraphics.DpiX, supportedUnits.inch)
            UnitC_H = UnitsToPoints((e.Y - OffsetForCanvas_y) / cGraphics.DpiY, supportedUnits.inch)
            'If we are less the warning zones the unit will be negative
            UnitC_W = UnitC_W + (getCanvas.DesignSpaceParent.ScrollX_Offset_pts * getCanvas.Zoom)
            UnitC_H = UnitC_H + (getCanvas.DesignSpaceParent.ScrollY_Offset_pts * getCanvas.Zoom)


            ' A height that would fall below 1 is clamped to 1 for boxes. For a line, the ends are
            ' laid on the side handles, making it level, and the height becomes one handle's
            ' height in points, for example 6 pixels at 96 DPI is 1/16 inch.
            If Me.DdSubComponent1.componentHeight + (UnitC_H / Me.DdSubComponent1.Zoom) >= 1 Then
                h = Me.DdSubComponent1.componentHeight + (UnitC_H / Me.DdSubComponent1.Zoom)
            Else
                If Me.isLine Then
                    If sender Is Me.originPoint Then
                        Me.originPoint.Location = rdd.Location
                        Me.endPoint.Location = ldd.Location

                    Else
                        Me.originPoint.Location = ldd.Location
                        Me.endPoint.Location = rdd.Location

                    End If

                    h = UnitsToPoints(Me.endPoint.Height / cGraphics.DpiY, supportedUnits.inch)

                    needMouseMove = True

                Else
                    h = 1
                End If
            End If


            ' A width that would fall below 1 becomes 1 when the current width is above 1.
            ' Otherwise a line is turned plumb on the top and bottom handles with one handle's
            ' width, and a box keeps its current width.
            If Me.DdSubComponent1.componentWidth + (UnitC_W / Me.DdSubComponent1.Zoom) >= 1 Then
                wOld = Me.DdSubComponent1.componentWidth + (UnitC_W / Me.DdSubComponent1.Zoom)

            Else
                If Me.DdSubComponent1.componentWidth > 1 Then
                    wOld = 1
                Else
                    If Me.isLine Then
                        'A
                        If sender Is Me.originPoint Then
                            Me.originPoint.Location = bdd.Location
                            Me.endPoint.Location = tdd.Location
                        Else
                            Me.originPoint.Location = tdd.Location
                            Me.endPoint.Location = bdd.Location
                        End If

                        wOld = UnitsToPoints(Me.endPoint.Width / cGraphics.DpiX, supportedUnits.inch)

                        needMouseMove = True

                    End If

                    'It's not that you bumped in to the min width it is that your input value really doesn't make sence for the selected object
                End If
            End If

            ' And binds tighter than Or, so the box is republished when either axis reading
            ' differs from both of its last two readings. The history is updated only when that
            ' happens.
            If Not (UnitC_H = lastY) And Not (UnitC_H = lastlastY) Or Not (UnitC_W = lastX) And Not (UnitC_W = lastlastX) Then
                Me.DdSubComponent1.sizeToUpdateOnNextDrawing = New exactSize(wOld, h)
                Me.DdSubComponent1.locationToUpdateOnNextDrawing = New exactPoint(Me.DdSubComponent1.componentLeft - getCanvas.DesignSpaceParent.ScrollX_Offset_pts, Me.DdSubComponent1.componentTop - getCanvas.DesignSpaceParent.ScrollY_Offset_pts)

                getCanvas.StretchComponents(False, Nothing)

                If needMouseMove Then
                    System.Windows.Forms.Cursor.Position = Me.PointToScreen(New Point(CType(sender, Label).Left + CInt(RulerConverter.PointsToUnits(minteriorX, supportedUnits.inch) * cGraphics.DpiX), CType(sender, Label).Top + CInt(RulerConverter.PointsToUnits(minteriorY, supportedUnits.inch) * cGraphics.DpiY)))
                End If

                lastlastY = lastY
                lastY = UnitC_H
                lastlastX = lastX
                lastX = UnitC_W

            End If
            ' The Graphics is created only inside the stretchMode branch, so it is disposed inside
            ' that branch too.
            cGraphics.Dispose()

        End If
        inAStretch = False
        Exit Sub
errorHandler:
        inAStretch = False
        Debugger.errorOut("DDComponent:br_stretch", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Bottom-left stretch. The height follows the pointer below the handle as in br_stretch, and
    ''' the left edge follows it as in l_stretch, including the minWidth rule. An element that
    ''' stretches along one axis only is handed to b_stretch or l_stretch after the guard is
    ''' cleared.
    ''' </summary>
    Public Sub bl_stretch(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles bldd.MouseMove
        On Error GoTo errorHandler
        If inAStretch Then Exit Sub
        inAStretch = True

        If stretchMode Then
            If Me.isVerticallyStretchable And Not Me.isHorizontallyStretchable Then
                inAStretch = False
                b_stretch(sender, e)
                Exit Sub
            End If
            If Me.isHorizontallyStretchable And Not Me.isVerticallyStretchable Then
                inAStretch = False
                l_stretch(sender, e)
                Exit Sub
            End If

            'inAStretch essentially serves as a gage for how many refresh calls are going to be placed on the stack
            Dim h, wOld, lOld, tOld As Single
            Dim cGraphics As Graphics
            cGraphics = Me.CreateGraphics
            wOld = Me.DdSubComponent1.componentWidth
            h = Me.DdSubComponent1.componentHeight
            Dim needMouseMove As Boolean

            Dim OffsetForCanvas_x As Single = 0
            ' When the move came from the canvas, x is measured from the frame's left edge and y
            ' from its bottom edge.
            If TypeOf sender Is DDCanvas Then OffsetForCanvas_x = Me.Left
            Dim OffsetForCanvas_y As Single = 0
            If TypeOf sender Is DDCanvas Then OffsetForCanvas_y = Me.Top + Me.Height

            Dim UnitC_W, UnitC_H As Single

            UnitC_W = UnitsToPoints((e.X - OffsetForCanvas_x) / cGraphics.DpiX, supportedUnits.inch)
            UnitC_H = UnitsToPoints((e.Y - OffsetForCanvas_y) / cGraphics.DpiY, supportedUnits.inch)
            'If we are less the warning zones the unit will be negative
            UnitC_W = UnitC_W + (getCanvas.DesignSpaceParent.ScrollX_Offset_pts * getCanvas.Zoom)
            UnitC_H = UnitC_H + (getCanvas.DesignSpaceParent.ScrollY_Offset_pts * getCanvas.Zoom)
            'Obtain original size and location (Yes left gets modified below)
            lOld = Me.DdSubComponent1.componentLeft
            tOld = Me.DdSubComponent1.componentTop

            If Me.DdSubComponent1.componentHeight + (UnitC_H / Me.DdSubComponent1.Zoom) >= 1 Then
                h = Me.DdSubComponent1.componentHeight + (UnitC_H / Me.DdSubComponent1.Zoom)
            Else
                If Me.isLine Then
                    If sender Is Me.originPoint Then
                        Me.originPoint.Location = ldd.Location
                        Me.endPoint.Location = rdd.Location
                    Else
                        Me.originPoint.Location = rdd.Location
                        Me.endPoint.Location = ldd.Location

                    End If
                    needMouseMove = True

                    h = UnitsToPoints(Me.endPoint.Height / cGraphics.DpiY, supportedUnits.inch)

                Else
                    h = 1
                End If
            End If


            If Me.DdSubComponent1.componentWidth - (UnitC_W / Me.DdSubComponent1.Zoom) >= 1 Then
                If Me.DdSubComponent1.componentWidth - (UnitC_W / Me.DdSubComponent1.Zoom) >= Me.DdSubComponent1.minWidth Then
                    lOld = Me.DdSubComponent1.componentLeft + (UnitC_W / Me.DdSubComponent1.Zoom)
                    wOld = Me.DdSubComponent1.componentWidth - (UnitC_W / Me.DdSubComponent1.Zoom)
                End If
            Else
                ' Below a width of 1, the box snaps to minWidth and keeps its right edge, but only
                ' when minWidth is positive and smaller than the current width. Otherwise a line
                ' is turned plumb with one handle's width.
                If Me.DdSubComponent1.componentWidth > Me.DdSubComponent1.minWidth And Me.DdSubComponent1.minWidth > 0 Then
                    lOld = (Me.DdSubComponent1.componentLeft + Me.DdSubComponent1.componentWidth) - Me.DdSubComponent1.minWidth
                    wOld = Me.DdSubComponent1.minWidth
                Else
                    If Me.isLine Then
                        'A
                        If sender Is Me.originPoint Then
                            Me.originPoint.Location = bdd.Location
                            Me.endPoint.Location = tdd.Location
                        Else
                            Me.originPoint.Location = tdd.Location
                            Me.endPoint.Location = bdd.Location
                        End If

                        needMouseMove = True

                        wOld = UnitsToPoints(Me.endPoint.Width / cGraphics.DpiY, supportedUnits.inch)


                    End If

                    'It's not that you bumped in to the min width it is that your input value really doesn't make sence for the selected object
                End If
            End If


            ' Same republish rule as br_stretch, but here the reading history is updated on every
            ' move.
            If Not (UnitC_H = lastY) And Not (UnitC_H = lastlastY) Or Not (UnitC_W = lastX) And Not (UnitC_W = lastlastX) Then
                ' As in l_stretch, the left is published unscrolled and twice the horizontal
                ' scroll is taken from the width.
                Me.DdSubComponent1.locationToUpdateOnNextDrawing = New exactPoint(lOld, tOld - getCanvas.DesignSpaceParent.ScrollY_Offset_pts)
                Me.DdSubComponent1.sizeToUpdateOnNextDrawing = New exactSize(wOld - (2 * getCanvas.DesignSpaceParent.ScrollX_Offset_pts), h)


                getCanvas.StretchComponents(False, Nothing)

                If needMouseMove Then
                    System.Windows.Forms.Cursor.Position = Me.PointToScreen(New Point(CType(sender, Label).Left + CInt(RulerConverter.PointsToUnits(minteriorX, supportedUnits.inch) * cGraphics.DpiX), CType(sender, Label).Top + CInt(RulerConverter.PointsToUnits(minteriorY, supportedUnits.inch) * cGraphics.DpiY)))
                End If

            End If
            lastlastY = lastY
            lastY = UnitC_H
            lastlastX = lastX
            lastX = UnitC_W

            cGraphics.Dispose()

        End If
        inAStretch = False
        Exit Sub
errorHandler:
        inAStretch = False
        Debugger.errorOut("DDComponent:bl_stretch", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Top-right stretch. The top edge follows the pointer as in t_stretch, including the minHeight
    ''' rule, and the width grows to the right as in br_stretch. An element that stretches along one
    ''' axis only is handed to t_stretch or r_stretch.
    ''' </summary>
    Public Sub tr_stretch(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trdd.MouseMove
        On Error GoTo errorHandler
        If inAStretch Then Exit Sub
        inAStretch = True

        If stretchMode Then
            If Me.isVerticallyStretchable And Not Me.isHorizontallyStretchable Then
                inAStretch = False
                t_stretch(sender, e)
                Exit Sub
            End If
            If Me.isHorizontallyStretchable And Not Me.isVerticallyStretchable Then
                inAStretch = False
                r_stretch(sender, e)
                Exit Sub
            End If

            'inAStretch essentially serves as a gage for how many refresh calls are going to be placed on the stack
            Dim h, wOld, lOld, tOld As Single
            Dim cGraphics As Graphics
            cGraphics = Me.CreateGraphics
            wOld = Me.DdSubComponent1.componentWidth
            h = Me.DdSubComponent1.componentHeight
            Dim needMouseMove As Boolean

            Dim OffsetForCanvas_x As Single = 0
            ' When the move came from the canvas, x is measured from the frame's right edge and y
            ' from its top.
            If TypeOf sender Is DDCanvas Then OffsetForCanvas_x = Me.Left + Me.Width
            Dim OffsetForCanvas_y As Single = 0
            If TypeOf sender Is DDCanvas Then OffsetForCanvas_y = Me.Top

            Dim UnitC_W, UnitC_H As Single

            UnitC_W = UnitsToPoints((e.X - OffsetForCanvas_x) / cGraphics.DpiX, supportedUnits.inch)
            UnitC_H = UnitsToPoints((e.Y - OffsetForCanvas_y) / cGraphics.DpiY, supportedUnits.inch)
            'If we are less the warning zones the unit will be negative
            UnitC_W = UnitC_W + (getCanvas.DesignSpaceParent.ScrollX_Offset_pts * getCanvas.Zoom)
            UnitC_H = UnitC_H + (getCanvas.DesignSpaceParent.ScrollY_Offset_pts * getCanvas.Zoom)
            'Obtain original size and location (Yes left gets modified below)
            lOld = Me.DdSubComponent1.componentLeft
            tOld = Me.DdSubComponent1.componentTop

            If Me.DdSubComponent1.componentHeight - (UnitC_H / Me.DdSubComponent1.Zoom) >= 1 Then
                If Me.DdSubComponent1.componentHeight - (UnitC_H / Me.DdSubComponent1.Zoom) >= Me.DdSubComponent1.minHeight Then
                    tOld = Me.DdSubComponent1.componentTop + (UnitC_H / Me.DdSubComponent1.Zoom)
                    h = Me.DdSubComponent1.componentHeight - (UnitC_H / Me.DdSubComponent1.Zoom)
                End If
            Else
                If Me.DdSubComponent1.componentHeight > Me.DdSubComponent1.minHeight And Me.DdSubComponent1.minHeight > 0 Then
                    tOld = Me.DdSubComponent1.componentTop + Me.DdSubComponent1.componentHeight - Me.DdSubComponent1.minHeight
                    h = Me.DdSubComponent1.minHeight
                Else
                    ' When neither the normal step nor the minHeight snap applies, a line is laid
                    ' level on the side handles with one handle's height.
                    If Me.isLine Then
                        'C
                        If sender Is Me.originPoint Then
                            Me.originPoint.Location = rdd.Location
                            Me.endPoint.Location = ldd.Location
                        Else
                            Me.originPoint.Location = ldd.Location
                            Me.endPoint.Location = rdd.Location
                        End If

                        needMouseMove = True

                        h = UnitsToPoints(Me.endPoint.Height / cGraphics.DpiY, supportedUnits.inch)


                    End If

                    'It's not that you bumped in to the min width it is that your input value really doesn't make sence for the selected object
                End If
            End If

            ' A width below 1 turns a line plumb on the top and bottom handles. A box drops to 1
            ' only when it is currently wider than 1, and otherwise keeps its width.
            If Me.DdSubComponent1.componentWidth + (UnitC_W / Me.DdSubComponent1.Zoom) >= 1 Then
                wOld = Me.DdSubComponent1.componentWidth + (UnitC_W / Me.DdSubComponent1.Zoom)

            Else
                If Me.isLine Then
                    'B
                    If sender Is Me.originPoint Then
                        Me.originPoint.Location = tdd.Location
                        Me.endPoint.Location = bdd.Location
                    Else
                        Me.originPoint.Location = bdd.Location
                        Me.endPoint.Location = tdd.Location
                    End If
                    needMouseMove = True
                    wOld = UnitsToPoints(Me.endPoint.Width / cGraphics.DpiY, supportedUnits.inch)

                Else
                    If Me.DdSubComponent1.componentWidth > 1 Then
                        wOld = 1
                    End If

                End If
            End If

            If Not (UnitC_H = lastY) And Not (UnitC_H = lastlastY) Or Not (UnitC_W = lastX) And Not (UnitC_W = lastlastX) Then
                Me.DdSubComponent1.locationToUpdateOnNextDrawing = New exactPoint(lOld - getCanvas.DesignSpaceParent.ScrollX_Offset_pts, tOld - getCanvas.DesignSpaceParent.ScrollY_Offset_pts)
                Me.DdSubComponent1.sizeToUpdateOnNextDrawing = New exactSize(wOld, h)

                getCanvas.StretchComponents(False, Nothing)

                If needMouseMove Then
                    System.Windows.Forms.Cursor.Position = Me.PointToScreen(New Point(CType(sender, Label).Left + CInt(RulerConverter.PointsToUnits(minteriorX, supportedUnits.inch) * cGraphics.DpiX), CType(sender, Label).Top + CInt(RulerConverter.PointsToUnits(minteriorY, supportedUnits.inch) * cGraphics.DpiY)))
                End If
                lastlastY = lastY
                lastY = UnitC_H
                lastlastX = lastX
                lastX = UnitC_W

            End If
            cGraphics.Dispose()

        End If
        inAStretch = False
        Exit Sub
errorHandler:
        inAStretch = False
        Debugger.errorOut("DDComponent:tr_stretch", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Top-left stretch. Both the top and the left edge follow the pointer, each with its own 1 and
    ''' minimum rules, so the bottom-right corner stays put.
    ''' </summary>
    Public Sub tl_stretch(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tlDD.MouseMove
        On Error GoTo errorHandler
        If inAStretch Then Exit Sub
        inAStretch = True

        If stretchMode Then
            If Me.isVerticallyStretchable And Not Me.isHorizontallyStretchable Then
                inAStretch = False
                t_stretch(sender, e)
                Exit Sub
            End If
            If Me.isHorizontallyStretchable And Not Me.isVerticallyStretchable Then
                inAStretch = False
                l_stretch(sender, e)
                Exit Sub
            End If

            'inAStretch essentially serves as a gage for how many refresh calls are going to be placed on the stack
            Dim h, wOld, lOld, tOld As Single
            Dim cGraphics As Graphics
            cGraphics = Me.CreateGraphics
            wOld = Me.DdSubComponent1.componentWidth
            h = Me.DdSubComponent1.componentHeight
            Dim needMouseMove As Boolean

            Dim OffsetForCanvas_x As Single = 0
            If TypeOf sender Is DDCanvas Then OffsetForCanvas_x = Me.Left
            Dim OffsetForCanvas_y As Single = 0
            ' When the move came from the canvas, both readings are measured from the frame's
            ' top-left corner.
            If TypeOf sender Is DDCanvas Then OffsetForCanvas_y = Me.Top

            Dim UnitC_W, UnitC_H As Single

            UnitC_W = UnitsToPoints((e.X - OffsetForCanvas_x) / cGraphics.DpiX, supportedUnits.inch)
            UnitC_H = UnitsToPoints((e.Y - OffsetForCanvas_y) / cGraphics.DpiY, supportedUnits.inch)
            'If we are less the warning zones the unit will be negative
            UnitC_W = UnitC_W + (getCanvas.DesignSpaceParent.ScrollX_Offset_pts * getCanvas.Zoom)
            UnitC_H = UnitC_H + (getCanvas.DesignSpaceParent.ScrollY_Offset_pts * getCanvas.Zoom)
            'Obtain original size and location (Yes left gets modified below)
            tOld = Me.DdSubComponent1.componentTop
            lOld = Me.DdSubComponent1.componentLeft

            If Me.DdSubComponent1.componentHeight - (UnitC_H / Me.DdSubComponent1.Zoom) >= 1 Then
                If Me.DdSubComponent1.componentHeight - (UnitC_H / Me.DdSubComponent1.Zoom) >= Me.DdSubComponent1.minHeight Then
                    tOld = Me.DdSubComponent1.componentTop + (UnitC_H / Me.DdSubComponent1.Zoom)
                    h = Me.DdSubComponent1.componentHeight - (UnitC_H / Me.DdSubComponent1.Zoom)
                End If
            Else
                If Me.DdSubComponent1.componentHeight > Me.DdSubComponent1.minHeight And Me.DdSubComponent1.minHeight > 0 Then
                    tOld = Me.DdSubComponent1.componentTop + Me.DdSubComponent1.componentHeight - Me.DdSubComponent1.minHeight
                    h = Me.DdSubComponent1.minHeight
                Else
                    If Me.isLine Then
                        If sender Is Me.originPoint Then
                            Me.originPoint.Location = ldd.Location
                            Me.endPoint.Location = rdd.Location
                        Else
                            Me.originPoint.Location = rdd.Location
                            Me.endPoint.Location = ldd.Location
                        End If

                        needMouseMove = True

                        h = UnitsToPoints(Me.endPoint.Height / cGraphics.DpiY, supportedUnits.inch)

                    End If

                    'It's not that you bumped in to the min width it is that your input value really doesn't make sence for the selected object
                End If
            End If

            If Me.DdSubComponent1.componentWidth - (UnitC_W / Me.DdSubComponent1.Zoom) >= 1 Then
                If Me.DdSubComponent1.componentWidth - (UnitC_W / Me.DdSubComponent1.Zoom) >= Me.DdSubComponent1.minWidth Then
                    lOld = Me.DdSubComponent1.componentLeft + (UnitC_W / Me.DdSubComponent1.Zoom)
                    wOld = Me.DdSubComponent1.componentWidth - (UnitC_W / Me.DdSubComponent1.Zoom)
                End If
            Else
                If Me.DdSubComponent1.componentWidth > Me.DdSubComponent1.minWidth And Me.DdSubComponent1.minWidth > 0 Then
                    lOld = (Me.DdSubComponent1.componentLeft + Me.DdSubComponent1.componentWidth) - Me.DdSubComponent1.minWidth
                    wOld = Me.DdSubComponent1.minWidth
                Else
                    If Me.isLine Then
                        'A
                        If sender Is Me.originPoint Then
                            Me.originPoint.Location = tdd.Location
                            Me.endPoint.Location = bdd.Location
                        Else
                            Me.originPoint.Location = bdd.Location
                            Me.endPoint.Location = tdd.Location
                        End If

                        needMouseMove = True

                        ' A line whose width cannot shrink further is turned plumb, and its width
                        ' becomes one handle's width in points.
                        wOld = UnitsToPoints(Me.endPoint.Width / cGraphics.DpiX, supportedUnits.inch)

                    End If

                    'It's not that you bumped in to the min width it is that your input value really doesn't make sence for the selected object
                End If
            End If

            ' Same republish rule as br_stretch. The reading history below is updated on every
            ' move.
            If Not (UnitC_H = lastY) And Not (UnitC_H = lastlastY) Or Not (UnitC_W = lastX) And Not (UnitC_W = lastlastX) Then
                Me.DdSubComponent1.locationToUpdateOnNextDrawing = New exactPoint(lOld - getCanvas.DesignSpaceParent.ScrollX_Offset_pts, tOld - getCanvas.DesignSpaceParent.ScrollY_Offset_pts)
                Me.DdSubComponent1.sizeToUpdateOnNextDrawing = New exactSize(wOld, h)

                getCanvas.StretchComponents(False, Nothing)

                If needMouseMove Then
                    System.Windows.Forms.Cursor.Position = Me.PointToScreen(New Point(CType(sender, Label).Left + CInt(RulerConverter.PointsToUnits(minteriorX, supportedUnits.inch) * cGraphics.DpiX), CType(sender, Label).Top + CInt(RulerConverter.PointsToUnits(minteriorY, supportedUnits.inch) * cGraphics.DpiY)))
                End If
            End If
            lastlastY = lastY
            lastY = UnitC_H
            lastlastX = lastX
            lastX = UnitC_W

            cGraphics.Dispose()

        End If
        inAStretch = False
        Exit Sub
errorHandler:
        inAStretch = False
        Debugger.errorOut("DDComponent:tl_stretch", False, True, 0, Nothing)
    End Sub

#End Region

    Private mSelected As Boolean
    Private bisSelectable As Boolean
    ''' <summary>
    ''' Selected reads this and refuses selection while it is false. Setting the element stretchable
    ''' or draggable switches it on.
    ''' </summary>
    Property isSelectable() As Boolean
        Get
            Return bisSelectable
        End Get
        Set(ByVal Value As Boolean)
            bisSelectable = Value
        End Set
    End Property
    ''' <summary>
    ''' Step used by the numeric keys in multiSelectTest. It grows on each press, and
    ''' keyboardControl sets it back to 1.
    ''' </summary>
    Private speedUpArrowMove As Single
    ''' <summary>
    ''' True only when exactly Control or exactly Shift is held. Holding both gives a combined
    ''' ModifierKeys value equal to neither, so Ctrl+Shift does not count as multi-select.
    ''' </summary>
    Public ReadOnly Property multiSelect() As Boolean
        Get
            If System.Windows.Forms.Control.ModifierKeys = Keys.Control Or _
            System.Windows.Forms.Control.ModifierKeys = Keys.Shift Then Return True
            Return False
        End Get
    End Property

    ''' <summary>
    ''' KeyDown handler for the wrapped control. The checks run in a fixed order, and each
    ''' recognised shortcut is handed to the canvas or the main window and returns. With no canvas,
    ''' a shortcut falls through to the later checks. Keys that match nothing reach the text routing
    ''' at the end.
    ''' </summary>
    Sub multiSelectTest(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        On Error GoTo errorHandler
        ' F1 opens help before any other check, even when modifiers are held.
        If e.KeyCode = Keys.F1 Then
            HelpFile.Open()
            Exit Sub
        End If

        'This subroutine should only be called if the control is selected

        If e.KeyValue = 67 And e.Control Then
            'User has pressed ctrl+c
            If Not Me.getCanvas Is Nothing Then
                Me.getCanvas.copy()
                Exit Sub
            End If
        End If

        If e.KeyValue = 86 And e.Control Then
            'User has pressed ctrl+v
            If Not Me.getCanvas Is Nothing Then
                Me.getCanvas.paste(Nothing)
                Exit Sub
            End If
        End If

        If e.KeyValue = Keys.Delete Then
            'User has pressed delete
            If Not Me.getCanvas Is Nothing Then
                Me.getCanvas.deleteSelected()
                Exit Sub
            End If
        End If
        If e.KeyValue = 89 And e.Control Then
            'User has pressed ctrl+y
            If Not Me.getCanvas Is Nothing Then
                Me.getCanvas.redo()
                Exit Sub
            End If
        End If
        If e.KeyValue = 90 And e.Control Then
            'User has pressed ctrl+z
            If Not Me.getCanvas Is Nothing Then
                Me.getCanvas.undo()
                Exit Sub
            End If
        End If
        If e.KeyValue = 65 And e.Control Then
            'User has pressed ctrl+a
            If Not Me.getCanvas Is Nothing Then
                Me.getCanvas.selectAll()
                Exit Sub
            End If
        End If
        If e.KeyValue = 79 And e.Control Then
            'User has pressed ctrl+o
            If Not Me.getCanvas Is Nothing Then
                ' The canvas's parent form is cast to the document form type and its MDI parent to
                ' the main form type. A canvas hosted anywhere else raises into the error handler.
                CType(CType(getCanvas.ParentForm, frmMidaDexDocument).MdiParent, frmMidaDexMain).OpenExistingDocument()
                Exit Sub
            End If
        End If
        If e.KeyValue = 78 And e.Control Then
            'User has pressed ctrl+n
            If Not Me.getCanvas Is Nothing Then
                CType(CType(getCanvas.ParentForm, frmMidaDexDocument).MdiParent, frmMidaDexMain).OpenNewDocument()
                Exit Sub
            End If
        End If
        If e.KeyValue = 80 And e.Control Then
            'User has pressed ctrl+p
            If Not Me.getCanvas Is Nothing Then
                CType(CType(getCanvas.ParentForm, frmMidaDexDocument).MdiParent, frmMidaDexMain).PrintActiveChild()
                Exit Sub
            End If


        End If

        ' Each numeric key adds 1 to speedUpArrowMove, or 0.1 with Ctrl or Shift, and then moves
        ' the selection by the new value. keyboardControl sets the step back to 1 on the same
        ' event. Starting from 0, the first press therefore moves 1, and each later press moves 2,
        ' or 1.1 with a modifier.
        If e.KeyValue = 100 Then
            'User has pressed "4"
            If Not Me.getCanvas Is Nothing Then
                If e.Control Or e.Shift Then
                    speedUpArrowMove = speedUpArrowMove + 0.1
                Else
                    speedUpArrowMove = speedUpArrowMove + 1
                End If
                Me.getCanvas.dropSelected(-speedUpArrowMove, 0)
                Exit Sub
            End If
        End If
        If e.KeyValue = 104 Then
            'User has pressed "8"
            If Not Me.getCanvas Is Nothing Then
                If e.Control Or e.Shift Then
                    speedUpArrowMove += 0.1
                Else
                    speedUpArrowMove += 1
                End If
                Me.getCanvas.dropSelected(0, -speedUpArrowMove)
                Exit Sub
            End If
        End If
        If e.KeyValue = 102 Then
            'User has pressed "6"
            If Not Me.getCanvas Is Nothing Then
                If e.Control Or e.Shift Then
                    speedUpArrowMove += 0.1
                Else
                    speedUpArrowMove += 1
                End If
                Me.getCanvas.dropSelected(speedUpArrowMove, 0)
                Exit Sub
            End If
        End If
        If e.KeyValue = 98 Then
            'User has pressed "2"
            If Not Me.getCanvas Is Nothing Then
                If e.Control Or e.Shift Then
                    speedUpArrowMove += 0.1
                Else
                    speedUpArrowMove += 1
                End If
                Me.getCanvas.dropSelected(0, speedUpArrowMove)
                Exit Sub
            End If
        End If
        ' Modifier keys pressed on their own stop here, so holding Ctrl or Shift before a shortcut
        ' does not invalidate the element.
        If e.KeyValue = Keys.ControlKey Or _
            e.KeyValue = Keys.ShiftKey Or _
            e.KeyValue = Keys.Menu Then
            'Do nothing on CTRL
            Exit Sub
        End If

        'Allow bypass of sponge like behaviour
        Dim dd As DDSubComponent = Me.DdSubComponent1
        ' On the canvas frame, keystrokes go to a text element when it is the only selected item,
        ' or the only one besides the canvas. Typing then reaches the text while focus is on the
        ' canvas. selectedDDComponents is a Collection indexed from 1.
        If TypeOf dd Is DDCanvas Then
            Dim selectedCollection As Collection = CType(dd, DDCanvas).selectedDDComponents
            If selectedCollection.Count = 1 Then
                Dim aDD As DDComponent = CType(selectedCollection.Item(1), DDComponent)
                If TypeOf aDD.DdSubComponent1 Is DDText Then
                    CType(aDD.DdSubComponent1, DDText).DDText_KeyDown(sender, e)
                    Exit Sub
                End If
            End If

            If selectedCollection.Count = 2 Then
                Dim aDD As DDSubComponent
                Dim bDD As DDSubComponent
                aDD = CType(selectedCollection.Item(1), DDComponent).DdSubComponent1
                bDD = CType(selectedCollection.Item(2), DDComponent).DdSubComponent1
                Dim returnDD As DDSubComponent = Nothing
                If TypeOf aDD Is DDCanvas Then
                    returnDD = bDD
                Else
                    If TypeOf bDD Is DDCanvas Then
                        returnDD = aDD
                    End If
                End If
                If Not returnDD Is Nothing Then
                    If TypeOf returnDD Is DDText Then
                        CType(returnDD, DDText).DDText_KeyDown(sender, e)
                        Exit Sub
                    End If
                End If
            End If

        End If


        ' Any other key goes to a text element's own KeyDown. For other elements it only
        ' invalidates the metafile and revalidates, so the element redraws.
        If TypeOf Me.DdSubComponent1 Is DDText Then
            CType(Me.DdSubComponent1, DDText).DDText_KeyDown(sender, e)
        Else
            Me.DdSubComponent1.metaFileValid = False
            Me.DdSubComponent1.validateSettings()
        End If

        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:multiSelectTest", False, True, 0, Nothing)

    End Sub

    ''' <summary>
    ''' Second KeyDown handler. The arrow keys move the selection by 1, or by 0.1 with Ctrl or
    ''' Shift, through dropSelected.
    ''' </summary>
    Public Sub keyboardControl(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        On Error GoTo errorHandler
        Dim movementSize As Single = 1
        If e.Control Or e.Shift Then movementSize = 0.1
        If e.KeyValue = Keys.Left Then
            'User has pressed left
            If Not Me.getCanvas Is Nothing Then
                Me.getCanvas.dropSelected(-movementSize, 0)
                Exit Sub
            End If
        End If

        If e.KeyValue = Keys.Up Then
            'User has pressed Up
            If Not Me.getCanvas Is Nothing Then
                Me.getCanvas.dropSelected(0, -movementSize)
                Exit Sub
            End If
        End If
        If e.KeyValue = Keys.Right Then
            'User has pressed Right
            If Not Me.getCanvas Is Nothing Then
                Me.getCanvas.dropSelected(movementSize, 0)
                Exit Sub
            End If
        End If
        If e.KeyValue = Keys.Down Then
            'User has pressed Down
            If Not Me.getCanvas Is Nothing Then
                Me.getCanvas.dropSelected(0, movementSize)
                Exit Sub
            End If
        End If
        ' Runs on KeyDown after multiSelectTest has used the step, so the value set here is the
        ' base for the next numeric press.
        If e.KeyValue = 98 Or e.KeyValue = 100 Or e.KeyValue = 102 Or e.KeyValue = 104 Then
            'User has released "2", "4", "6" or "8"
            Me.speedUpArrowMove = 1
        End If
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:keyboardControl", False, True, 0, Nothing)

    End Sub

    Private mSetter As Boolean
    ''' <summary>
    ''' The frame currently marked as the alignment reference, which the align menu items pass to
    ''' the canvas. Through this field at most one frame holds setter true at a time.
    ''' </summary>
    Public Shared ddsetter As DDComponent
    ''' <summary>
    ''' Setting true clears the flag on the previous holder through its own setter, then takes the
    ''' shared slot. Setting false leaves ddsetter pointing at this frame. All ten handle labels are
    ''' told to draw as multi-select handles, and some of them are refreshed at once.
    ''' </summary>
    Public Property setter() As Boolean
        Get
            Return mSetter
        End Get
        Set(ByVal Value As Boolean)
            mSetter = value
            If Value Then
                ' The test against Me keeps the previous holder's setter from being called on this
                ' frame itself.
                If Not DDComponent.ddsetter Is Nothing AndAlso Not DDComponent.ddsetter Is Me Then DDComponent.ddsetter.setter = False
                DDComponent.ddsetter = Me
            End If
            rdd.isMultiSelectHandle = value
            ldd.isMultiSelectHandle = value
            tdd.isMultiSelectHandle = value
            bdd.isMultiSelectHandle = value
            brdd.isMultiSelectHandle = value
            bldd.isMultiSelectHandle = value
            tlDD.isMultiSelectHandle = value
            trdd.isMultiSelectHandle = value
            endPoint.isMultiSelectHandle = value
            originPoint.isMultiSelectHandle = value
            If (TypeOf Me.DdSubComponent1 Is DDCanvas) Then
                rdd.Refresh()
                brdd.Refresh()
                bdd.Refresh()
            End If
            ldd.Refresh()

        End Set
    End Property


    ''' <summary>
    ''' The value is ANDed with isSelectable first, so a frame that cannot be selected always ends
    ''' unselected. The canvas's selectComponent or unSelectComponent is called on every assignment,
    ''' even when the state does not change.
    ''' </summary>
    Public Property Selected() As Boolean
        Get
            Return mSelected
        End Get
        Set(ByVal Value As Boolean)
            Value = Value And Me.isSelectable
            mSelected = Value
            If Not Me.isLine Then
                rdd.isSelected = value
                ldd.isSelected = value
                tdd.isSelected = value
                bdd.isSelected = value
                brdd.isSelected = value
                bldd.isSelected = value
                tlDD.isSelected = value
                trdd.isSelected = value

                ' Only the canvas frame shows and hides its box handles with selection. Element
                ' frames keep their visibility and only switch isSelected.
                If TypeOf Me.DdSubComponent1 Is DDCanvas Then
                    rdd.Visible = value
                    ldd.Visible = value
                    tdd.Visible = value
                    bdd.Visible = value
                    brdd.Visible = value
                    bldd.Visible = value
                    tlDD.Visible = value
                    trdd.Visible = value
                End If
            Else
                originPoint.isSelected = value
                endPoint.isSelected = value
            End If

            If Value Then
                getCanvas.selectComponent(Me)
            Else
                getCanvas.unSelectComponent(Me)
            End If
        End Set

    End Property

#Region "Drag"
    Private bisDraggable As Boolean
    ''' <summary>
    ''' Turning dragging on also turns selection on. Turning it off leaves selectability alone.
    ''' </summary>
    Public Property isDraggable() As Boolean
        Get
            Return bisDraggable
        End Get
        Set(ByVal Value As Boolean)
            If Value Then Me.isSelectable = True
            bisDraggable = Value
        End Set
    End Property
    ''' <summary>
    ''' Shared, so a move started in one frame is seen by drag and drop in whichever frame gets the
    ''' later events.
    ''' </summary>
    Private Shared mdragmode As Boolean
    Public ReadOnly Property dragMode() As Boolean
        Get
            Return mdragmode
        End Get
    End Property
#Region "Grab Code"
    ''' <summary>
    ''' The frame being moved, shared across all frames for the same reason. drop sets it back to
    ''' Nothing.
    ''' </summary>
    Private Shared grabbedComponent As DDComponent
    ''' <summary>
    ''' When set, grab ignores the press, and the next left-button drop only clears the flag.
    ''' </summary>
    Public skipGrapAndDrop_DoubleClicked As Boolean
    ''' <summary>
    ''' Result of the last hit test in grab: the frame and the handle under the pointer. drag and
    ''' drop read it to tell a stretch from a move.
    ''' </summary>
    Private clickedItem As ClickedVirtualControl

    ''' <summary>
    ''' Mouse-down on the wrapped control. The pointer is turned into canvas coordinates and the
    ''' canvas hit-tests it, so a press received by the canvas frame can grab an element lying over
    ''' it.
    ''' </summary>
    Public Sub grab(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        On Error GoTo errorHandler
        If Me.skipGrapAndDrop_DoubleClicked Then Exit Sub
        Dim cGraphics As Graphics
        cGraphics = Me.CreateGraphics
        'Compensate for the offset if the canvas is beneath the cursor
        Dim OffsetForCanvas_x, OffsetForCanvas_y As Single
        ' The canvas frame's events are already in canvas coordinates. An element frame adds its
        ' own position.
        If TypeOf Me.DdSubComponent1 Is DDCanvas Then
            OffsetForCanvas_x = 0
            OffsetForCanvas_y = 0
        Else
            OffsetForCanvas_x = Me.Left
            OffsetForCanvas_y = Me.Top
        End If

        clickedItem = getCanvas.getComponentOverLocation(OffsetForCanvas_x + e.X, OffsetForCanvas_y + e.Y)
        ' A double click on the canvas opens the dialog of the element found here.
        getCanvas.lastMouseOverVirtualControl = clickedItem
        grabbedComponent = clickedItem.ClickControl

        ' A right press only chooses the context menu. A selected element gets its own menu, and a
        ' miss or an unselected element gets the canvas menu.
        If e.Button = MouseButtons.Right Then
            If grabbedComponent Is Nothing Then
                'We didnt actually have a return so no action was taken
                getCanvas.ContextMenu = getCanvas.cmCanvas
            Else
                If grabbedComponent.Selected Then
                    getCanvas.ContextMenu = grabbedComponent.ContextMenu
                Else
                    getCanvas.ContextMenu = getCanvas.cmCanvas
                End If
            End If
        Else
            ' A left press clears the canvas context menu so it does not pop up.
            getCanvas.ContextMenu = Nothing


            If Not grabbedComponent Is Nothing Then

                'Disallow the ancing selection of the canvas when multible components are selected and we are trying to grab/drag them
                Dim allowGrabDrop As Boolean = True

                'Disallow grabbing and dragging of the canvas if other components are involved
                If getCanvas.selectedDDComponents.Count > 2 And getCanvas.isLineSelected = True Then
                    allowGrabDrop = False

                ElseIf getCanvas.selectedDDComponents.Count = 2 And getCanvas.isLineSelected = True Then
                    'Prevent dragging of line + dd canvas

                    If Not TypeOf (CType(getCanvas.selectedDDComponents.Item(1), DDComponent).DdSubComponent1) Is DDCanvas And Not TypeOf (CType(getCanvas.selectedDDComponents.Item(2), DDComponent).DdSubComponent1) Is DDCanvas Then
                        allowGrabDrop = False
                    End If

                End If

                'Restrict stretching to a single stretch if an object is rotated
                If allowGrabDrop Then
                    ' A handle press starts a stretch only when the element can stretch along that
                    ' handle's axis. Edge handles need their own axis, corner handles need either
                    ' axis, and line end handles always pass. Any other handle type, or any
                    ' refusal, falls back to a move.
                    Dim isVerticallyStretchable As Boolean = clickedItem.ClickControl.isVerticallyStretchable
                    Dim isHorizontallyStretchable As Boolean = clickedItem.ClickControl.isHorizontallyStretchable

                    Select Case clickedItem.ClickHandle
                        Case ClickedVirtualControl.HandleTypes.originPointLineHandle, ClickedVirtualControl.HandleTypes.endPointLineHandle
                            ' Can stretch regardless of virtal or horizontal
                        Case ClickedVirtualControl.HandleTypes.TopHandle, ClickedVirtualControl.HandleTypes.BottomHandle

                            'Vertical object handles
                            If isVerticallyStretchable Then
                            Else
                                allowGrabDrop = False
                            End If
                        Case ClickedVirtualControl.HandleTypes.TopLeftHandle, ClickedVirtualControl.HandleTypes.TopRightHandle, ClickedVirtualControl.HandleTypes.BottomLeftHandle, ClickedVirtualControl.HandleTypes.BottomRightHandle
                            'must be allowed to stretch in one direction if it is selected
                            If Not isVerticallyStretchable And Not isHorizontallyStretchable Then
                                allowGrabDrop = False
                            End If
                        Case ClickedVirtualControl.HandleTypes.RightHandle, ClickedVirtualControl.HandleTypes.LeftHandle

                            'Horizontal Object Handles
                            If isHorizontallyStretchable Then
                            Else
                                allowGrabDrop = False
                            End If
                        Case Else
                            'Default don't let it be considered
                            allowGrabDrop = False
                    End Select


                End If

                ' A press on the body, or a refused handle, starts a move instead. The grabbed
                ' frame's offset from this frame is removed so the point passed on lies inside the
                ' grabbed element. For example, a canvas-frame press at 150 pixels over an element
                ' at 100 gives 50 pixels inside it.
                If clickedItem.ClickHandle = ClickedVirtualControl.HandleTypes.None Or Not allowGrabDrop Then
                    'Single top level object clicked anywhere
                    Dim OffsetWithinCanvas_x As Single
                    Dim OffsetWithinCanvas_y As Single

                    If grabbedComponent.DdSubComponent1.componentID = Me.DdSubComponent1.componentID Then
                        OffsetWithinCanvas_x = 0
                        OffsetWithinCanvas_y = 0
                    Else
                        If grabbedComponent Is Me Then
                            'We are at the top level
                            OffsetWithinCanvas_x = grabbedComponent.Left
                            OffsetWithinCanvas_y = grabbedComponent.Top
                        Else
                            'Neither this object or the grabbed object is the canvas
                            OffsetWithinCanvas_x = grabbedComponent.Left - Me.Left
                            OffsetWithinCanvas_y = grabbedComponent.Top - Me.Top
                        End If
                    End If

                    grabbedComponent.grab(UnitsToPoints((e.X - OffsetWithinCanvas_x) / cGraphics.DpiX, supportedUnits.inch), UnitsToPoints((e.Y - OffsetWithinCanvas_y) / cGraphics.DpiY, supportedUnits.inch))

                Else
                    'Open stretch mode on object
                    clickedItem.ClickControl.stretchMode = True
                    Me.grabcorner(0, 0)
                End If
            Else
                ' Nothing was hit. Only the canvas frame is expected to get here, and it grabs
                ' itself.
                If Not TypeOf Me.DdSubComponent1 Is DDCanvas Then MsgBox("Grab Error")
                grabbedComponent = Me
                Me.grab(UnitsToPoints(e.X / cGraphics.DpiX, supportedUnits.inch), UnitsToPoints(e.Y / cGraphics.DpiY, supportedUnits.inch))
            End If

        End If
        cGraphics.Dispose()
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:grab", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Points overload. It stores the grab offset that drag and drop subtract and primes the
    ''' reading history. An unselected frame clears other selections unless Ctrl or Shift is held,
    ''' then becomes selected. A selected frame pressed with Ctrl or Shift is deselected. A move
    ''' starts only if the frame ends up selected.
    ''' </summary>
    Public Sub grab(ByVal insideX As Single, ByVal insideY As Single)
        On Error GoTo errorHandler
        lastX = insideX : lastY = insideY
        minteriorX = insideX
        minteriorY = insideY

        If Not Selected Then
            If Not multiSelect() Then
                getCanvas.unSelectAll()
            End If
            Selected = True

        Else
            'We want to allow this component to be dragged
            lastX = insideX : lastY = insideY
            minteriorX = insideX
            minteriorY = insideY
            If multiSelect Then Selected = False

        End If

        stretchMode = False

        If Me.Selected Then
            mdragmode = True
        Else
            mdragmode = False
        End If

        ' Fast redraw mode starts before the first drag step, and the selected handles are redrawn
        ' to show the new selection.
        getCanvas.beginFastRedrawBackground()
        getCanvas.refreshSelectedHandles()
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:grab", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Mouse-up on the wrapped control, left button only. A pending double-click flag swallows one
    ''' drop, and a stretch in progress on the clicked frame ends through releaseStretch instead of
    ''' dropping.
    ''' </summary>
    Public Sub drop(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        On Error GoTo errorHandler

        If e.Button <> MouseButtons.Left Then Exit Sub
        If skipGrapAndDrop_DoubleClicked Then
            skipGrapAndDrop_DoubleClicked = False
            Exit Sub
        End If

        If Not Me.clickedItem Is Nothing Then
            If Not Me.clickedItem.ClickControl Is Nothing Then
                If Me.clickedItem.ClickControl.stretchMode Then
                    'Send drop to release stretch
                    Me.clickedItem.ClickControl.releaseStretch(sender, e)
                    Exit Sub
                End If
            End If
        End If

        If grabbedComponent Is Nothing Then Exit Sub

        'Get the last offsets that we are going to be looking at
        Dim cGraphics As Graphics
        cGraphics = Me.CreateGraphics

        Dim UnitCW_X, UnitCW_Y As Single
        ' The release point in points, relative to this frame.
        UnitCW_X = UnitsToPoints((e.X) / cGraphics.DpiX, supportedUnits.inch)
        UnitCW_Y = UnitsToPoints((e.Y) / cGraphics.DpiY, supportedUnits.inch)
        cGraphics.Dispose()

        'Compensate for the offset if the canvas is beneath the cursor
        Dim OffsetWithinCanvas_x, OffsetWithinCanvas_y As Single

        ' Unlike in drag, the offset here comes from the elements' own positions in points, and
        ' this frame's position is divided by the canvas zoom.
        If grabbedComponent.DdSubComponent1.componentID = Me.DdSubComponent1.componentID Then
            OffsetWithinCanvas_x = 0
            OffsetWithinCanvas_y = 0
        Else
            If grabbedComponent Is Me Then
                'We are at the top level
                OffsetWithinCanvas_x = grabbedComponent.DdSubComponent1.componentLeft
                OffsetWithinCanvas_y = grabbedComponent.DdSubComponent1.componentTop
            Else
                'Neither this object or the grabbed object is the canvas
                OffsetWithinCanvas_x = grabbedComponent.DdSubComponent1.componentLeft - (Me.DdSubComponent1.componentLeft / getCanvas.Zoom)
                OffsetWithinCanvas_y = grabbedComponent.DdSubComponent1.componentTop - (Me.DdSubComponent1.componentTop / getCanvas.Zoom)
            End If
        End If

        'Prevents stretching during grab operations
        If mdragmode = True Then
            mdragmode = False

            mdragmode = False
            If Not getCanvas Is Nothing Then
                If (getCanvas.bDrawingFocusRectange) Then
                    getCanvas.bDrawingFocusRectange = False
                    getCanvas.dropSelected(0, 0)
                Else
                    getCanvas.dropSelected(((UnitCW_X - grabbedComponent.minteriorX) / getCanvas.Zoom) - OffsetWithinCanvas_x, ((UnitCW_Y - grabbedComponent.minteriorY) / getCanvas.Zoom) - OffsetWithinCanvas_y)
                End If
            End If
        End If
        ' The shared move state is cleared and the main window refreshes its menus and toolbar in
        ' every branch that reaches here.
        grabbedComponent = Nothing
        mdragmode = False
        stretchMode = False

        CType(getCanvas.DesignSpaceParent.ParentForm.MdiParent, frmMidaDexMain).UpdateMainMenuItemsAndToolBarButtons(False, Nothing)

        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:drop", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Mouse-move on the wrapped control with the left button down. While the canvas reports
    ''' StretchingComponents, the move goes to the stretch method for the clicked frame's pressed
    ''' handle, or to LineStretch_MouseMove for lines. Otherwise the grabbed frame is moved.
    ''' </summary>
    Public Sub drag(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        On Error GoTo errorHandler
        If e.Button <> MouseButtons.Left Then Exit Sub
        'Check for stretch operation
        'Disallow the ancing selection of the canvas when multible components are selected and we are trying to grab/drag them
        Dim allowStretch As Boolean = True

        ' Same limits as in grab. With a line among more than two selected items, or two items
        ' that include a line and no canvas, stretching is refused and the move path below is
        ' used.
        If getCanvas.selectedDDComponents.Count > 2 And getCanvas.isLineSelected = True Then
            allowStretch = False

        ElseIf getCanvas.selectedDDComponents.Count = 2 And getCanvas.isLineSelected = True Then
            'Prevent dragging of line + dd canvas

            If Not TypeOf (CType(getCanvas.selectedDDComponents.Item(1), DDComponent).DdSubComponent1) Is DDCanvas And Not TypeOf (CType(getCanvas.selectedDDComponents.Item(2), DDComponent).DdSubComponent1) Is DDCanvas Then
                allowStretch = False
            End If

        End If

        If getCanvas.StretchingComponents And Not clickedItem Is Nothing And allowStretch Then

            If clickedItem.ClickControl Is Nothing Then Exit Sub
            'Redirect stretch correctly if the redraw is being called by the stretch handler
            If clickedItem.ClickHandle <> ClickedVirtualControl.HandleTypes.None Then
                If Not clickedItem.ClickControl.isLine Then
                    Select Case clickedItem.ClickHandle
                        Case ClickedVirtualControl.HandleTypes.BottomHandle
                            clickedItem.ClickControl.b_stretch(sender, e)
                        Case ClickedVirtualControl.HandleTypes.BottomLeftHandle
                            clickedItem.ClickControl.bl_stretch(sender, e)
                        Case ClickedVirtualControl.HandleTypes.BottomRightHandle
                            clickedItem.ClickControl.br_stretch(sender, e)
                        Case ClickedVirtualControl.HandleTypes.LeftHandle
                            clickedItem.ClickControl.l_stretch(sender, e)
                        Case ClickedVirtualControl.HandleTypes.RightHandle
                            clickedItem.ClickControl.r_stretch(sender, e)
                        Case ClickedVirtualControl.HandleTypes.TopHandle
                            clickedItem.ClickControl.t_stretch(sender, e)
                        Case ClickedVirtualControl.HandleTypes.TopLeftHandle
                            clickedItem.ClickControl.tl_stretch(sender, e)
                        Case ClickedVirtualControl.HandleTypes.TopRightHandle
                            clickedItem.ClickControl.tr_stretch(sender, e)
                    End Select
                Else
                    clickedItem.ClickControl.LineStretch_MouseMove(sender, e)
                End If
            End If
            Exit Sub
        End If


        If Not grabbedComponent Is Nothing Then
            'Compensate for the offset if the canvas is beneath the cursor
            Dim OffsetWithinCanvas_x, OffsetWithinCanvas_y As Int32
            If grabbedComponent.DdSubComponent1.componentID = Me.DdSubComponent1.componentID Then
                OffsetWithinCanvas_x = 0
                OffsetWithinCanvas_y = 0
            Else
                If grabbedComponent Is Me Then
                    'We are at the top level
                    OffsetWithinCanvas_x = grabbedComponent.Left
                    OffsetWithinCanvas_y = grabbedComponent.Top
                Else
                    'Neither this object or the grabbed object is the canvas
                    OffsetWithinCanvas_x = grabbedComponent.Left - Me.Left
                    OffsetWithinCanvas_y = grabbedComponent.Top - Me.Top
                End If
            End If

            If mdragmode = True Then
                'Get the last offsets that we are going to be looking at
                Dim cGraphics As Graphics
                cGraphics = Me.CreateGraphics
                ' The pointer is turned into points inside the grabbed element before the points
                ' overload is called.
                grabbedComponent.drag(UnitsToPoints((e.X - OffsetWithinCanvas_x) / cGraphics.DpiX, supportedUnits.inch), UnitsToPoints((e.Y - OffsetWithinCanvas_y) / cGraphics.DpiY, supportedUnits.inch))
                cGraphics.Dispose()

            End If

        End If
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:drag", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Points overload. A reading is skipped if it equals the last one on both axes, or the one
    ''' before on both axes. Otherwise the selection is dragged by the reading's distance from the
    ''' grab offset divided by the canvas zoom. The canvas frame is never dragged, and its reading
    ''' history stays as it was.
    ''' </summary>
    Public Sub drag(ByVal dX As Single, ByVal dY As Single)
        On Error GoTo errorHandler
        If grabbedComponent Is Nothing Then
        Else

            If Not dX = lastX Or Not dY = lastY Then
                If Not dX = lastlastX Or Not dY = lastlastY Then

                    ' mdragmode is set so that drop turns the finished move into dropSelected.
                    mdragmode = True
                    If Not (getCanvas Is Nothing) Then
                        If Not TypeOf (Me.DdSubComponent1) Is DDCanvas Then
                            lastlastY = lastY : lastlastX = lastX : lastX = dX : lastY = dY
                            ' Example: grabbed 10 points inside, pointer now at 30, zoom 2, so the
                            ' selection is dragged 10 points.
                            getCanvas.dragSelected((dX - minteriorX) / getCanvas.Zoom, (dY - minteriorY) / getCanvas.Zoom)
                        End If

                    End If

                End If
            End If

        End If

        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:drag(sub)", False, True, 0, Nothing)
    End Sub
#End Region


#End Region     'Drag

#Region "Order Properties"
    'We cannot define this unless we create a factory class

    Private mOrderedID As Int32

    ''' <summary>
    ''' Position of this frame in the canvas's layer list, as returned by addToLayeredList. Without
    ''' a canvas, Exit Property returns the default 0, and 0 makes every ordering method return
    ''' without change.
    ''' </summary>
    Public ReadOnly Property orderedID() As Int32
        Get
            If getCanvas Is Nothing Then Exit Property
            Return mOrderedID
        End Get
    End Property
    ''' <summary>
    ''' Moves this frame to the front, which is the end of the forward-linked layer list whose head
    ''' is bottomDDComponent. Nodes are matched by orderedID, not by reference.
    ''' </summary>
    Public Sub orderingMoveFront()
        On Error GoTo errorHandler
        If getCanvas Is Nothing Then Exit Sub
        If Me.orderedID = 0 Then Exit Sub
        Dim current As LayeredDDComponent = getCanvas.bottomDDComponent

        'Already on the bottom
        If current Is Nothing Then Exit Sub
        If current.nextComponentForward Is Nothing Then Exit Sub

        Dim target As LayeredDDComponent = Nothing
        Dim frontNode As LayeredDDComponent = Nothing
        Dim behindTarget As LayeredDDComponent = Nothing
        ' frontNode starts at the bottom node, so behindTarget equals target when the target
        ' is the bottom node. That case is tested during the reorder below.
        frontNode = current
        ' The walk covers the whole list. target ends as the matching node, behindTarget as the
        ' node behind it, and frontNode as the front-most node. If orderedIDs repeat, the last
        ' match wins.
        While Not current Is Nothing
            If current.component.orderedID = Me.orderedID Then
                behindTarget = frontNode
                target = current
            End If
            frontNode = current
            current = current.nextComponentForward
        End While


        If target Is Nothing Then
            MsgBox("Error:DDComponent(moveFront) Item not found-OrderedId " & Me.orderedID)
            Exit Sub
        End If

        ' reorder
        If target.nextComponentForward IsNot Nothing Then
            Dim temp As LayeredDDComponent = target

            If behindTarget.component.orderedID = target.component.orderedID Then
                getCanvas.bottomDDComponent = target.nextComponentForward
            Else
                behindTarget.nextComponentForward = temp.nextComponentForward
            End If

            frontNode.nextComponentForward = temp
            frontNode.nextComponentForward.nextComponentForward = Nothing
        End If
        ' The canvas metafile is invalidated so the new stacking order gets drawn.
        getCanvas.metaFileValid = False

        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:orderingMoveFront", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Swaps this frame with the node directly behind it in the layer list.
    ''' </summary>
    Public Sub orderingMoveBackward()
        On Error GoTo errorHandler
        If Me.orderedID = 0 Then Exit Sub
        Dim current As LayeredDDComponent = getCanvas.bottomDDComponent

        'Already on the bottom
        If current Is Nothing Then Exit Sub
        If current.nextComponentForward Is Nothing Then Exit Sub


        Dim previous As LayeredDDComponent = Nothing
        Dim temp As LayeredDDComponent = Nothing
        Dim prevPrev As LayeredDDComponent = Nothing
        Dim prevprevprev As LayeredDDComponent = Nothing

        ' The walk leaves previous on the node directly behind the target and prevprevprev on the
        ' node two behind. An orderedID missing from the list runs current to Nothing, and the
        ' next comparison raises into the error handler.
        While current.component.orderedID <> Me.orderedID
            prevprevprev = previous
            previous = current
            current = current.nextComponentForward
        End While
        temp = current

        If temp Is Nothing Then
            MsgBox("Error:DDComponent(moveBack) Item not found-OrderedId " & Me.orderedID)
            Exit Sub
        End If

        'Already on the bottom
        If temp.component.orderedID <> getCanvas.bottomDDComponent.component.orderedID Then

            ' With two nodes behind, the node two behind is linked to the target: A, B, C, D with
            ' C as the target becomes A, C, B, D. With only one behind, the target becomes the new
            ' bottom: A, B, C with B as the target becomes B, A, C.
            If Not prevprevprev Is Nothing Then
                ' reorder
                previous.nextComponentForward = temp.nextComponentForward
                temp.nextComponentForward = previous
                prevprevprev.nextComponentForward = temp

            Else
                If Not previous Is Nothing Then
                    ' reorder
                    previous.nextComponentForward = temp.nextComponentForward
                    temp.nextComponentForward = previous
                    getCanvas.bottomDDComponent = temp
                End If

            End If
        End If
        getCanvas.metaFileValid = False
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:orderingMoveBackward", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Swaps this frame with the node directly in front of it in the layer list.
    ''' </summary>
    Public Sub orderingMoveForward()
        On Error GoTo errorHandler
        If getCanvas Is Nothing Then Exit Sub
        If Me.orderedID = 0 Then Exit Sub
        Dim current As LayeredDDComponent = getCanvas.bottomDDComponent

        'Already on the bottom
        If current Is Nothing Then Exit Sub
        If current.nextComponentForward Is Nothing Then Exit Sub

        Dim temp As LayeredDDComponent = Nothing
        Dim previous As LayeredDDComponent = getCanvas.bottomDDComponent
        Dim behindTarget As LayeredDDComponent = Nothing

        ' The walk starts from the back-most node, and behindTarget ends as the node directly
        ' behind the target. An orderedID that is not in the list runs current to Nothing, and the
        ' next comparison raises an error into the handler.
        While current.component.orderedID <> Me.orderedID
            behindTarget = current
            current = current.nextComponentForward
        End While
        temp = current

        If temp Is Nothing Then
            MsgBox("Error:DDComponent(orderingMoveForeward) Item not found-OrderedId " & Me.orderedID)
            Exit Sub
        End If

        If Not temp.nextComponentForward Is Nothing Then
            ' For the bottom node, the node in front becomes the new bottom and the target goes
            ' after it: A, B, C with A as the target becomes B, A, C.
            If temp.component.orderedID = getCanvas.bottomDDComponent.component.orderedID Then
                getCanvas.bottomDDComponent = temp.nextComponentForward
                temp.nextComponentForward = getCanvas.bottomDDComponent.nextComponentForward
                getCanvas.bottomDDComponent.nextComponentForward = temp
            Else
                'Reordering
                Dim twoAboveTarget As LayeredDDComponent = temp.nextComponentForward.nextComponentForward
                behindTarget.nextComponentForward = temp.nextComponentForward
                'Reordering
                behindTarget.nextComponentForward.nextComponentForward = temp
                ' At this point temp's next is still the node it passed, and that node's next is
                ' now temp. So temp.next.next is temp itself, and this line sets temp's next to
                ' twoAboveTarget.
                temp.nextComponentForward.nextComponentForward.nextComponentForward = twoAboveTarget

            End If
        End If
        getCanvas.metaFileValid = False
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:orderingMoveForeward", False, True, 0, Nothing)
    End Sub
    Public Sub orderingMoveBack()
        On Error GoTo errorHandler
        If Me.orderedID = 0 Then Exit Sub
        Dim current As LayeredDDComponent = getCanvas.bottomDDComponent

        'Already on the bottom
        If current Is Nothing Then Exit Sub
        If current.nextComponentForward Is Nothing Then Exit Sub

        Dim temp As LayeredDDComponent = Nothing
        Dim previous As LayeredDDComponent = Nothing
        Dim prevPrev As LayeredDDComponent = Nothing

        While current.component.orderedID <> Me.orderedID
            prevPrev = previous
            previous = current
            current = current.nextComponentForward
        End While
        temp = current

        If temp Is Nothing Then
            MsgBox("Error:DDComponent(moveBack) Item not found-OrderedId " & Me.orderedID)
            Exit Sub
        End If

        ' A target already at the bottom stays where it is. Only the metafile is invalidated.
        If temp.component.orderedID = getCanvas.bottomDDComponent.component.orderedID Then
            'Already on the bottom
        Else
            Dim prevNext As LayeredDDComponent = Nothing

            ' Otherwise the target is unlinked by joining the node behind it to the node in front,
            ' then pushed onto the head. Example: A, B, C with C as the target becomes C, A, B.
            If previous.component.orderedID = temp.component.orderedID Then
                getCanvas.bottomDDComponent = temp.nextComponentForward
            Else
                'Not on the bottom
                prevNext = temp.nextComponentForward
                previous.nextComponentForward = prevNext
            End If
            temp.nextComponentForward = getCanvas.bottomDDComponent
            getCanvas.bottomDDComponent = temp
        End If
        getCanvas.metaFileValid = False

        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:orderingMoveBack", False, True, 0, Nothing)
    End Sub

#End Region

#Region "Canvas Properties"

    ''' <summary>
    ''' Returns the canvas given to the constructor. The handler after Return runs only on an error.
    ''' </summary>
    Public Function getCanvas() As DDCanvas
        On Error GoTo errorHandler
        Return mDDCanvas
errorHandler:
        Debugger.errorOut("DDComponent:getCanvas", False, True, 0, Nothing)
    End Function
    ''' <summary>
    ''' Set or read the angle of this object
    ''' </summary>
    ''' <value>Value from the enumuratiuon <see cref="RotationAngles"/></value>
    Public Property angle() As RotationAngles
        Get
            Return DdSubComponent1.Angle(False)
        End Get
        Set(ByVal Value As RotationAngles)
            DdSubComponent1.Angle(False) = Value
        End Set
    End Property

    ''' <summary>
    ''' Rotates by a quarter or half turn. For 90 or 270 degrees, the box is turned about its
    ''' centre, which swaps width and height: a 100 by 40 box at (0, 0) becomes 40 by 100 at (30,
    ''' -30). With updateSubComponent false, only this geometry change is made.
    ''' </summary>
    Public Sub rotate(ByVal angle As RotationAngles, Optional ByVal updateSubComponent As Boolean = True)
        On Error GoTo errorHandler
        Me.SuspendLayout()
        DdSubComponent1.SuspendLayout()

        Dim myWidth, myHeight As Single
        Dim mOriginalLineAngle As Int32 = -1
        ' A line's orientation is noted before the box changes: level records 90 and plumb records
        ' 0. That value is written to lineAngle after the turn.
        If Me.isLine Then
            Dim l As DDLine = CType(Me.DdSubComponent1, DDLine)
            If l.isHorizontal Then
                mOriginalLineAngle = 90
            ElseIf l.isVertical Then
                mOriginalLineAngle = 0
            End If
        End If

        myHeight = Me.DdSubComponent1.componentHeight
        Dim myTop, myLeft As Single
        myWidth = Me.DdSubComponent1.componentWidth
        myTop = Me.DdSubComponent1.componentTop
        myLeft = Me.DdSubComponent1.componentLeft
        If angle = RotationAngles.angle_90 Or angle = RotationAngles.angle_270 Then
            Me.DdSubComponent1.componentLocation(False) = New exactPoint(myLeft + (myWidth / 2) - (myHeight / 2), myTop + (myHeight / 2) - (myWidth / 2))
            Me.DdSubComponent1.componentSize = New exactSize(myHeight, myWidth)

        End If

        If updateSubComponent Then

            ' The new angle is the current angle plus the requested one, modulo 360. For example,
            ' 270 plus 180 gives 90, and 90 plus 270 gives 0.
            Select Case DdSubComponent1.Angle(False)
                Case RotationAngles.angle_0
                    DdSubComponent1.Angle(True) = angle
                Case RotationAngles.angle_180
                    Select Case angle
                        Case RotationAngles.angle_0
                            DdSubComponent1.Angle(True) = RotationAngles.angle_180
                        Case RotationAngles.angle_180
                            DdSubComponent1.Angle(True) = RotationAngles.angle_0
                        Case RotationAngles.angle_270
                            DdSubComponent1.Angle(True) = RotationAngles.angle_90
                        Case RotationAngles.angle_90
                            DdSubComponent1.Angle(True) = RotationAngles.angle_270
                    End Select
                Case RotationAngles.angle_270
                    Select Case angle
                        Case RotationAngles.angle_0
                            DdSubComponent1.Angle(True) = RotationAngles.angle_270
                        Case RotationAngles.angle_180
                            DdSubComponent1.Angle(True) = RotationAngles.angle_90
                        Case RotationAngles.angle_270
                            DdSubComponent1.Angle(True) = RotationAngles.angle_180
                        Case RotationAngles.angle_90
                            DdSubComponent1.Angle(True) = RotationAngles.angle_0
                    End Select
                Case RotationAngles.angle_90
                    Select Case angle
                        Case RotationAngles.angle_0
                            DdSubComponent1.Angle(True) = RotationAngles.angle_90
                        Case RotationAngles.angle_180
                            DdSubComponent1.Angle(True) = RotationAngles.angle_270
                        Case RotationAngles.angle_270
                            DdSubComponent1.Angle(True) = RotationAngles.angle_0
                        Case RotationAngles.angle_90
                            DdSubComponent1.Angle(True) = RotationAngles.angle_180
                    End Select
            End Select
            If Me.isLine And mOriginalLineAngle > -1 Then
                'This line needs to be monitored
                CType(Me.DdSubComponent1, DDLine).lineAngle = mOriginalLineAngle
            End If
            DdSubComponent1.ResumeLayout()

            Me.ResumeLayout()
            DdSubComponent1.Refresh()
            ' The canvas background is rebuilt without a full update so the turned element shows.
            getCanvas.updateBackground(False, False)
        End If
        Exit Sub
errorHandler:
        ' Layout is resumed on error too, so a failed rotation does not leave both controls with
        ' layout suspended.
        DdSubComponent1.ResumeLayout()

        Me.ResumeLayout()
        Debugger.errorOut("DDComponent:rotate", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Puts the two end handles on the frame's corners for the given angle. At 0, the origin is
    ''' bottom-left and the end top-right; at 90, origin bottom-right and end top-left; at 180,
    ''' origin top-right and end bottom-left; at 270, origin top-left and end bottom-right. A
    ''' non-line returns at once.
    ''' </summary>
    Public Sub verifyStartEndPointsofLine(ByVal changeToAngle As RotationAngles)
        'Checks that the line end and start positions are fixed after a rotaion-should not change anchors in the future

        If Not Me.isLine Then Exit Sub
        Select Case changeToAngle
            Case RotationAngles.angle_0
                Me.endPoint.Location = New Point(Me.Width - Me.originPoint.Width, 0)
                Me.originPoint.Location = New Point(0, Me.Height - Me.originPoint.Height)
            Case RotationAngles.angle_90
                Me.originPoint.Location = New Point(Me.Width - Me.originPoint.Width, Me.Height - Me.originPoint.Height)
                Me.endPoint.Location = New Point(0, 0)
            Case RotationAngles.angle_180
                Me.originPoint.Location = New Point(Me.Width - Me.originPoint.Width, 0)
                Me.endPoint.Location = New Point(0, Me.Height - Me.originPoint.Height)
            Case RotationAngles.angle_270
                Me.endPoint.Location = New Point(Me.Width - Me.originPoint.Width, Me.Height - Me.originPoint.Height)
                Me.originPoint.Location = New Point(0, 0)
            Case RotationAngles.angle_Other
                'Do nothing no size of line has changed I think
        End Select
        Me.DdSubComponent1.metaFileValid = False

    End Sub
#End Region

#Region "Delete Component"
    'The intent of this function is to automatically remove
    'components From the canvas If they are no longer visible
    Public Sub deleteMe()
        ' The frame is unselected first so unSelectComponent runs for it. stopLoad is set so a
        ' later Load does nothing, the node is taken out of the layer list, and the background is
        ' rebuilt.
        On Error GoTo errorHandler
        If Not getCanvas Is Nothing Then
            If Me.Selected Then Me.Selected = False
            stopLoad = True
            getCanvas.removeFromLayeredList(Me)
        End If
        getCanvas.updateBackground(True, False)
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:deleteMe", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Set by deleteMe. DDComponent_Load returns at once while it is true.
    ''' </summary>
    Private stopLoad As Boolean

#End Region

#Region " Context Menu Actions "
    ''' <summary>
    ''' The rotate items act on the whole selection through the canvas, not on this frame alone.
    ''' Clockwise is a 90-degree turn, flip is 180 and counter-clockwise is 270.
    ''' </summary>
    Private Sub miRotateCW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miRotateCW.Click
        On Error GoTo errorHandler
        If Me.getCanvas Is Nothing Then Exit Sub
        Me.getCanvas.rotateSelected(RotationAngles.angle_90)
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:miRotateCW_Click", False, True, 0, Nothing)

    End Sub

    Private Sub miRotateFlip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miRotateFlip.Click
        On Error GoTo errorHandler
        If Me.getCanvas Is Nothing Then Exit Sub
        getCanvas.rotateSelected(RotationAngles.angle_180)
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:miRotateFlip_Click", False, True, 0, Nothing)

    End Sub

    Private Sub miRotateCCW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miRotateCCW.Click
        On Error GoTo errorHandler
        If Me.getCanvas Is Nothing Then Exit Sub
        getCanvas.rotateSelected(RotationAngles.angle_270)
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:miRotateCCW_Click", False, True, 0, Nothing)

    End Sub

    ''' <summary>
    ''' The ordering items also act on the whole selection, through the canvas.
    ''' </summary>
    Private Sub miOrderSendtoBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miOrderSendtoBack.Click
        On Error GoTo errorHandler
        If Not Me.getCanvas Is Nothing Then
            getCanvas.sendSelectedToBack()
        End If
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:miOrderSendtoBack_Click", False, True, 0, Nothing)

    End Sub

    Private Sub miOrderBringtoFront_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miOrderBringtoFront.Click
        On Error GoTo errorHandler
        If Not Me.getCanvas Is Nothing Then
            getCanvas.bringSelectedToFront()
        End If
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:miOrderBringtoFront_Click", False, True, 0, Nothing)

    End Sub

    ''' <summary>
    ''' Alignment uses the shared ddsetter frame, the one last marked through setter, as the
    ''' reference that the others line up with.
    ''' </summary>
    Private Sub miAlignHorizontalTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miAlignHorizontalTop.Click
        On Error GoTo errorHandler

        If getCanvas Is Nothing Then Exit Sub
        getCanvas.alignHorizontalTopto(ddsetter)
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:miAlignHorizontalTop_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miAlignHorizontalMiddle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miAlignHorizontalMiddle.Click
        On Error GoTo errorHandler
        If getCanvas Is Nothing Then Exit Sub
        getCanvas.alignHorizontalMiddleto(ddsetter)
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:miAlignHorizontalMiddle_Click", False, True, 0, Nothing)
    End Sub


    Private Sub miAlignHorizontalBottom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miAlignHorizontalBottom.Click
        On Error GoTo errorHandler
        If getCanvas Is Nothing Then Exit Sub
        getCanvas.alignHorizontalBottomto(ddsetter)
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:miAlignHorizontalBottom_Click", False, True, 0, Nothing)
    End Sub


    Private Sub miAlignVerticalLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miAlignVerticalLeft.Click
        On Error GoTo errorHandler
        If getCanvas Is Nothing Then Exit Sub
        getCanvas.alignVerticalLeftto(ddsetter)
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:miAlignVerticalLeft_Click", False, True, 0, Nothing)
    End Sub
    Private Sub miAlignVerticalMiddle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miAlignVerticalMiddle.Click
        On Error GoTo errorHandler
        If getCanvas Is Nothing Then Exit Sub
        getCanvas.alignVerticalMiddleto(ddsetter)
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:miAlignVerticalMiddle_Click", False, True, 0, Nothing)
    End Sub
    Private Sub miAlignVerticalRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miAlignVerticalRight.Click
        On Error GoTo errorHandler
        If getCanvas Is Nothing Then Exit Sub
        getCanvas.alignVerticalRightto(ddsetter)
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:miAlignVerticalRight_Click", False, True, 0, Nothing)
    End Sub


    Private Sub miAlignCenter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miAlignCenter.Click
        On Error GoTo errorHandler
        If getCanvas Is Nothing Then Exit Sub
        getCanvas.alignCenterto(ddsetter)
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:miAlignCenter_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Even spacing is left entirely to the canvas. propertiesMenu_Popup enables the item only when
    ''' the canvas reports the operation can run.
    ''' </summary>
    Private Sub miSpacingHorizontal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSpacingHorizontal.Click
        On Error GoTo errorHandler
        If getCanvas Is Nothing Then Exit Sub
        getCanvas.spaceHorizontal()
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:miSpacingHorizontal_Click", False, True, 0, Nothing)
    End Sub
    Private Sub miSpacingVertical_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSpacingVertical.Click

        On Error GoTo errorHandler
        If getCanvas Is Nothing Then Exit Sub
        getCanvas.spaceVertical()
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:miSpacingVertical_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miCopy.Click
        On Error GoTo errorHandler
        If Not Me.getCanvas Is Nothing Then
            getCanvas.copy()
        End If
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:miCopy_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miPaste.Click
        On Error GoTo errorHandler
        If Not Me.getCanvas Is Nothing Then
            getCanvas.paste(Nothing)
        End If
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:miPaste_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miDelete.Click
        On Error GoTo errorHandler
        If Me.getCanvas Is Nothing Then Exit Sub
        Me.getCanvas.deleteSelected()
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:miDelete_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miProperties.Click
        On Error GoTo errorHandler
        ' Opens the wrapped element's own property window directly, without going through the
        ' canvas.
        DdSubComponent1.showPropertyWindow()
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:miProperties_Click", False, True, 0, Nothing)
    End Sub

#End Region
    Private Sub DDComponent_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error GoTo errorHandler


        If Me.stopLoad Then Exit Sub


        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:DDComponent_Load", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Menu items are enabled from the state at the moment the menu opens. Alignment needs more
    ''' than one selected item, and paste needs a full clipboard. The canvas itself cannot be
    ''' rotated, reordered or deleted, and spacing follows the canvas's own check.
    ''' </summary>
    Private Sub propertiesMenu_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles propertiesMenu.Popup

        If getCanvas Is Nothing Then Exit Sub

        If getCanvas.selectedDDComponents.Count > 1 Then
            Me.miAlign.Enabled = True
        Else
            Me.miAlign.Enabled = False
        End If

        If getCanvas.isClipboardFull Then
            'If the clipboard is full allow the user to paste
            Me.miPaste.Enabled = True
        Else
            Me.miPaste.Enabled = False
        End If

        'Rotation and order is really just a waste of memory for the canvas
        If TypeOf Me.DdSubComponent1 Is DDCanvas Then
            Me.miRotate.Enabled = False
            Me.miOrder.Enabled = False
            Me.miDelete.Enabled = False
        Else
            Me.miRotate.Enabled = True
            Me.miOrder.Enabled = True
            Me.miDelete.Enabled = True
        End If

        If getCanvas.canExecuteAnEvenSpacingOperation Then
            Me.miSpacing.Enabled = True
        Else
            Me.miSpacing.Enabled = False
        End If
    End Sub

End Class
