' Keeps a placed label element's exact position and size in points and maps them onto the pixel
' bounds of its ParentDDComponent host, scaled by screen DPI and the canvas zoom. The component*
' setters convert each value to pixels, cap it against Int32 overflow, size the host as the
' content plus a margin on each side, and then call fixStartAndEndPoints so a line's origin and
' end handles follow the new bounds. Callers that move and resize together go through
' componentLocationAndSize, which holds off handle fixing until both are set. Canvas, units and
' zoom are reached only through OwnerLabelComponent, with cm and zoom 1 as defaults when detached.
' The element is saved to and loaded from a SubComponent XML node, and drawStretched paints a drag
' preview by swapping in the preview bounds and restoring the real ones afterwards; the metafile,
' settings validation and self-drawing are overridable hooks that do nothing here.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Xml
Imports System.Drawing.Drawing2D

Public Class DDSubComponent
    Implements Iblueprint

    ' ANCHORING
    Public anchoring_h As AnchorStyles
    Public anchoring_v As AnchorStyles

    ''' <summary>
    ''' Written by every location setter, even before a parent exists, and by drawStretched, which
    ''' sets it to the preview bounds and leaves it there afterwards.
    ''' </summary>
    Public locationToUpdateOnNextDrawing As exactPoint
    ''' <summary>
    ''' Set only by drawStretched to the previewed size; the size setters here do not touch it.
    ''' </summary>
    Public sizeToUpdateOnNextDrawing As exactSize

    Protected CI_US As CultureInfo                      ' should speed up decimals conversions
    ''' <summary>
    ''' A caption font's size as the barcode blueprints write it: in pixels, the unit they read it
    ''' back in. A font in points, as the font dialog gives, is converted at 96 pixels to 72 points.
    ''' </summary>
    Protected Function captionFontSize(ByVal f As Font) As String
        ' Example: a 12 pt font gives 12 * 96 / 72 = 16, written as "16"; a size already in
        ' another unit is written unchanged, and CI_US keeps a period as the decimal separator.
        If f.Unit = GraphicsUnit.Point Then Return CSng(f.Size * 96 / 72).ToString(CI_US)
        Return f.Size.ToString(CI_US)
    End Function
    ''' <summary>
    ''' Bounds the last drag preview was drawn at; Nothing until drawStretched first runs, after
    ''' which it serves both as the old rectangle to erase and as the new one to draw.
    ''' </summary>
    Public sizeToDraw As exactSize
    Public locationToDraw As exactPoint


    Public Const defaultLocation As Single = 7.086614F
    Private bmetaFileValid As Boolean
    ''' <summary>
    ''' Clearing the flag also clears the canvas's flag so the canvas redraws as well; setting it
    ''' True never marks the canvas valid.
    ''' </summary>
    Public Property metaFileValid() As Boolean
        Get
            Return Me.bmetaFileValid
        End Get
        Set(ByVal Value As Boolean)
            Me.bmetaFileValid = Value
            If Not Me.getCanvas Is Nothing Then
                If getCanvas.metaFileValid And Not Value Then
                    getCanvas.metaFileValid = False
                End If
            End If
        End Set
    End Property

    Private mParentDDComponent As DDComponent
    Private mLabelComponent As LabelComponent

    ''' <summary>
    ''' getCanvas, and through it Units and Zoom, is reached only through this owner; with no owner
    ''' they fall back to their defaults.
    ''' </summary>
    Public Overridable Property OwnerLabelComponent() As LabelComponent
        Get
            Return mLabelComponent
        End Get
        Set(ByVal Value As LabelComponent)
            mLabelComponent = Value
        End Set
    End Property

    ' to hold exact size and location
    Private exactLeft, exactTop, exactWidth, exactHeight As Single


    ''' <summary>
    ''' Host control whose pixel bounds the component* setters drive; most setters skip the pixel
    ''' work while it is Nothing but still store the exact values.
    ''' </summary>
    Public Property ParentDDComponent() As DDComponent
        Get
            Return mParentDDComponent
        End Get
        Set(ByVal Value As DDComponent)
            mParentDDComponent = Value
        End Set
    End Property


    ''' <summary>
    ''' Lower bound in points: componentSize raises smaller widths to it, and componentWidth skips
    ''' the pixel update for them; it is 0 unless set.
    ''' </summary>
    Protected minimumWidth As Single
    Public ReadOnly Property minWidth() As Single
        Get
            Return Me.minimumWidth
        End Get
    End Property


    Protected minimumHeight As Single
    Public ReadOnly Property minHeight() As Single
        Get
            Return Me.minimumHeight
        End Get
    End Property

    Public Const MaxScaleFactorForGDI2Behave As Integer = 20

    ''' <summary>
    ''' Int32.MaxValue is held in a Long so adding the margin is done in Long arithmetic instead of
    ''' overflowing Integer; the sum is divided by 20, the value of MaxScaleFactorForGDI2Behave.
    ''' With ldd.Width 4 this gives (2147483647 + 4) / 20 = 107374182.55.
    ''' </summary>
    Public ReadOnly Property maxLeftPixels() As Double
        Get
            Dim maxValue As Long = Int32.MaxValue
            Return (maxValue + ParentDDComponent.ldd.Width) / 20
        End Get
    End Property

    ''' <summary>
    ''' Pixels divided by the screen DPI give inches, which go through points into the canvas Units,
    ''' and that result is divided by 20 again. At 96 DPI, 107374182.55 px is about 1118481 inches
    ''' before the unit conversion.
    ''' </summary>
    Public ReadOnly Property maxLeftUnits() As Double
        Get
            Dim g As Graphics = CreateGraphics()
            Dim out = RulerConverter.PointsToUnitsDbl(RulerConverter.UnitsToPointsDbl(maxLeftPixels / g.DpiX, supportedUnits.inch), Units) / 20
            g.Dispose()
            Return out
        End Get
    End Property

    ''' <summary>
    ''' Vertical counterpart of maxLeftPixels, using tdd.Height as the margin.
    ''' </summary>
    Public ReadOnly Property maxTopPixels() As Double
        Get
            Dim maxValue As Long = Int32.MaxValue
            Return (maxValue + ParentDDComponent.tdd.Height) / 20
        End Get
    End Property


    ''' <summary>
    ''' Vertical counterpart of maxLeftUnits, using DpiY.
    ''' </summary>
    Public ReadOnly Property maxTopUnits() As Double
        Get
            Dim g As Graphics = CreateGraphics()
            Dim out = RulerConverter.PointsToUnitsDbl(RulerConverter.UnitsToPointsDbl(maxTopPixels / g.DpiY, supportedUnits.inch), Units) / 20
            g.Dispose()
            Return out
        End Get
    End Property

    ''' <summary>
    ''' The margin is subtracted twice because the host spans the content plus ldd.Width on both
    ''' sides. With ldd.Width 4: (2147483647 - 8) / 20 = 107374181.95.
    ''' </summary>
    Public ReadOnly Property maxWidthPixels() As Double
        Get
            Dim maxValue As Long = Int32.MaxValue
            Return (maxValue - 2 * ParentDDComponent.ldd.Width) / 20
        End Get
    End Property

    ''' <summary>
    ''' Width limit in canvas units, converted the same way as maxLeftUnits.
    ''' </summary>
    Public ReadOnly Property maxWidthUnits() As Double
        Get
            Dim g As Graphics = CreateGraphics()
            Dim out = RulerConverter.PointsToUnitsDbl(RulerConverter.UnitsToPointsDbl(maxWidthPixels / g.DpiX, supportedUnits.inch), Units) / 20
            g.Dispose()
            Return out
        End Get
    End Property

    ''' <summary>
    ''' Height counterpart of maxWidthPixels, subtracting tdd.Height twice.
    ''' </summary>
    Public ReadOnly Property maxHeightPixels() As Double
        Get
            Dim maxValue As Long = Int32.MaxValue
            Return (maxValue - 2 * ParentDDComponent.tdd.Height) / 20
        End Get
    End Property

    ''' <summary>
    ''' Height limit in canvas units, converted through DpiY.
    ''' </summary>
    Public ReadOnly Property maxHeightUnits() As Double
        Get
            Dim g As Graphics = CreateGraphics()
            Dim out = RulerConverter.PointsToUnitsDbl(RulerConverter.UnitsToPointsDbl(maxHeightPixels / g.DpiY, supportedUnits.inch), Units) / 20
            g.Dispose()
            Return out
        End Get
    End Property

    ''' <summary>
    ''' Pairs a point and a size so both can be set in one call through componentLocationAndSize; it
    ''' stores the references it is given.
    ''' </summary>
    Public Class LocationAndSize
        Private p As exactPoint = Nothing
        Private s As exactSize = Nothing

        Public Property size() As exactSize
            Get
                Return s
            End Get
            Set(ByVal Value As exactSize)
                s = Value
            End Set
        End Property

        Public Property point() As exactPoint
            Get
                Return p
            End Get
            Set(ByVal Value As exactPoint)
                p = Value
            End Set
        End Property

        Public Sub New(ByVal mP As exactPoint, ByVal mS As exactSize)
            p = mP
            s = mS
        End Sub
    End Class


    ' For DDSubComponent:
    ' componentSize = function of DDComponent size (and zoom)
    ' componentLocation = function of DDComponent location (and zoom)
    Public Property componentLocationAndSize(Optional ByVal force As Boolean = False) As LocationAndSize
        Get
            ' Builds fresh objects on each read, so changing the returned point or size does not
            ' move the component; with no parent, left and top read as 0.
            Return New LocationAndSize(New exactPoint(componentLeft, componentTop), _
                                       New exactSize(componentWidth, componentHeight))
        End Get

        Set(ByVal Value As LocationAndSize)
            ' Handle fixing is turned off while location and size both change, so the line handles
            ' are not recomputed from a half-updated host; layout of the host and of this control
            ' is suspended for the same span.
            Me.DoFixStartAndEndPoints = False
            If Not Me.Parent Is Nothing Then Me.Parent.SuspendLayout()
            Me.SuspendLayout()
            ' force makes the location setter move the host even when the point equals the stored
            ' one, which loading a blueprint relies on.
            componentLocation(force) = Value.point
            componentSize = Value.size
            Me.DoFixStartAndEndPoints = True
            Me.ResumeLayout()
            If Not Me.Parent Is Nothing Then Me.Parent.ResumeLayout(True)
        End Set
    End Property

    ''' <summary>
    ''' False by default, so fixStartAndEndPoints does nothing until this is set True, which
    ''' componentLocationAndSize does at its end.
    ''' </summary>
    Private mDoFixStartAndEndPoints As Boolean
    Public Property DoFixStartAndEndPoints() As Boolean
        Get
            Return mDoFixStartAndEndPoints
        End Get
        Set(ByVal Value As Boolean)
            mDoFixStartAndEndPoints = Value
        End Set
    End Property

    Public Property componentLocation(Optional ByVal force As Boolean = False) As exactPoint
        Get
            Return New exactPoint(componentLeft, componentTop)
        End Get
        Set(ByVal Value As exactPoint)
            ' Recorded first, so the next preview draw sees the requested point even when there is
            ' no parent.
            locationToUpdateOnNextDrawing = Value

            If Not ParentDDComponent Is Nothing Then
                ' The host moves only on a change or when forced. Points become inches times DPI,
                ' are zoomed, and lose the margin: a point that converts to 1.5 inches at 96 DPI
                ' and zoom 2 gives 288 px, so with ldd.Width 4 the host's left is 284.
                If exactLeft <> Value.x Or exactTop <> Value.y Or force Then

                    Dim g As Graphics = CreateGraphics()
                    Dim pxX As Single = g.DpiX * RulerConverter.PointsToUnits(Value.x, supportedUnits.inch)
                    Dim pxY As Single = g.DpiY * RulerConverter.PointsToUnits(Value.y, supportedUnits.inch)
                    g.Dispose()
                    Dim cX As Long
                    Dim cY As Long
                    ' CLng throws when the zoomed value is too large for Long, and values above
                    ' Int32.MaxValue are capped; either case puts the host at Int32.MaxValue.
                    Try
                        cX = CLng(pxX * Zoom) - ParentDDComponent.ldd.Width
                        If cX > Int32.MaxValue Then cX = Int32.MaxValue
                        cY = CLng(pxY * Zoom) - ParentDDComponent.tdd.Height
                        If cY > Int32.MaxValue Then cY = Int32.MaxValue
                    Catch
                        cX = Int32.MaxValue
                        cY = Int32.MaxValue
                    End Try
                    ParentDDComponent.Location = New System.Drawing.Point(cX, cY)
                End If

                ' Runs even when the point is unchanged, keeping a line's handles in step with the
                ' host.
                If DoFixStartAndEndPoints Then fixStartAndEndPoints()
            End If

            If exactLeft <> Value.x Or exactTop <> Value.y Then
                exactLeft = Value.x
                exactTop = Value.y
            End If
        End Set
    End Property

    Public Property componentSize() As exactSize
        Get
            Return New exactSize(componentWidth, componentHeight)
        End Get
        Set(ByVal Value As exactSize)
            ' Value is an object and the minimum clamps change it in place, so the caller sees the
            ' raised width or height. Without a parent no clamping or pixel work happens, but the
            ' exact size is still stored below.
            If Not ParentDDComponent Is Nothing Then
                If value.width < minimumWidth Then value.width = minimumWidth
                If value.height < minimumHeight Then value.height = minimumHeight
                Dim g As Graphics = Me.CreateGraphics
                Dim pxX As Single = g.DpiX * RulerConverter.PointsToUnits(value.width, supportedUnits.inch)
                Dim pxY As Single = g.DpiY * RulerConverter.PointsToUnits(value.height, supportedUnits.inch)
                g.Dispose()
                ' A floor of 1 px keeps a tiny size from producing an empty control.
                If pxX < 1 Then pxX = 1
                If pxY < 1 Then pxY = 1

                Dim newWidthPx, newHeightPx As Long

                ' newWidthPx is capped so the host, which is the content plus ldd.Width on each
                ' side, still fits in Int32; if the conversion itself throws, the same cap is
                ' used.
                Try ' if the scale gives problems, then try to fix it.
                    newWidthPx = pxX * Zoom
                    If newWidthPx + 2 * ParentDDComponent.ldd.Width > Int32.MaxValue Then
                        newWidthPx = Int32.MaxValue - 2 * ParentDDComponent.ldd.Width
                    End If
                Catch
                    newWidthPx = Int32.MaxValue - 2 * ParentDDComponent.ldd.Width
                End Try

                Try ' if the scale gives problems, then try to fix it.
                    newHeightPx = pxY * Zoom
                    If newHeightPx + 2 * ParentDDComponent.ldd.Height > Int32.MaxValue Then
                        newHeightPx = Int32.MaxValue - 2 * ParentDDComponent.ldd.Height
                    End If
                Catch ex As Exception
                    newHeightPx = Int32.MaxValue - 2 * ParentDDComponent.ldd.Height
                End Try

                ' The shifts run before exactWidth and exactHeight change, so those still hold the
                ' old size. Example: anchored Right, a width going from 100 to 80 points moves
                ' componentLeft by +20 and keeps the right edge; anchored None it moves by +10 and
                ' keeps the centre. Each shift goes through the componentLeft or componentTop
                ' setter and moves the host at once.
                If Me.getCanvas.honorAnchoring Then
                    If Me.anchoring_v = AnchorStyles.Bottom Then
                        componentTop += (exactHeight - value.height)
                    ElseIf Me.anchoring_v = AnchorStyles.None Then
                        componentTop += (exactHeight - value.height) / 2
                    End If

                    If Me.anchoring_h = AnchorStyles.Right Then
                        componentLeft += (exactWidth - value.width)
                    ElseIf Me.anchoring_h = AnchorStyles.None Then
                        componentLeft += (exactWidth - value.width) / 2
                    End If
                End If
                ' The host takes the full zoomed size plus both margins; this control is then
                ' capped to what the canvas can display, so it may be smaller than the host's
                ' content area.
                ParentDDComponent.Size = New Size(newWidthPx + 2 * ParentDDComponent.ldd.Width, newHeightPx + 2 * ParentDDComponent.ldd.Height)

                If CInt(newWidthPx) > getCanvas.maxDisplayableCanvasWidth Then newWidthPx = CInt(getCanvas.maxDisplayableCanvasWidth)
                If CInt(newHeightPx) > getCanvas.maxDisplayableCanvasHeight Then newHeightPx = CInt(getCanvas.maxDisplayableCanvasHeight)
                MyBase.Size = New Size(newWidthPx, newHeightPx)
            End If
            If DoFixStartAndEndPoints Then fixStartAndEndPoints()
            ' Only a real change invalidates the metafile, so setting the same size keeps the
            ' cached drawing.
            If exactWidth <> value.width Or exactHeight <> value.height Then
                exactWidth = value.width
                exactHeight = value.height
                metaFileValid = False
            End If
        End Set
    End Property

    Public Property componentLeft() As Single
        Get
            ' Reads as 0 while there is no parent, although the stored value is kept and shows
            ' again once a parent is set.
            If ParentDDComponent Is Nothing Then Return 0
            Return exactLeft
        End Get
        Set(ByVal Value As Single)
            ' The pending draw location keeps the current top and takes the new left.
            locationToUpdateOnNextDrawing = New exactPoint(Value, componentTop)

            If Not ParentDDComponent Is Nothing Then
                Dim g As Graphics = Me.CreateGraphics
                Dim pxX As Single = g.DpiX * RulerConverter.PointsToUnits(Value, supportedUnits.inch)
                g.Dispose()
                Dim c As Long
                Try
                    ' Same pixel mapping and overflow capping as componentLocation, for the left
                    ' edge only; unlike componentLocation the host moves even when the value is
                    ' unchanged.
                    c = CLng(pxX * Zoom) - ParentDDComponent.ldd.Width
                    If c > Int32.MaxValue Then c = Int32.MaxValue
                Catch
                    c = Int32.MaxValue
                End Try
                ParentDDComponent.Left = c
                ' Called without checking DoFixStartAndEndPoints, since the method checks it
                ' itself.
                fixStartAndEndPoints()
            End If
            exactLeft = Value
        End Set
    End Property

    Public Property componentTop() As Single
        Get
            If ParentDDComponent Is Nothing Then Return 0
            Return exactTop
        End Get
        Set(ByVal Value As Single)
            ' Vertical twin of componentLeft, using DpiY and tdd.Height; the pending draw location
            ' keeps the current left.
            locationToUpdateOnNextDrawing = New exactPoint(componentLeft, Value)

            If Not ParentDDComponent Is Nothing Then
                Dim g As Graphics = Me.CreateGraphics
                Dim pxY As Single = g.DpiY * RulerConverter.PointsToUnits(Value, supportedUnits.inch)
                g.Dispose()
                Dim c As Long
                Try
                    c = CLng(pxY * Zoom) - ParentDDComponent.tdd.Height
                    If c > Int32.MaxValue Then c = Int32.MaxValue
                Catch
                    c = Int32.MaxValue
                End Try
                ParentDDComponent.Top = c
                fixStartAndEndPoints()
            End If
            exactTop = Value
        End Set
    End Property

    Public Property componentWidth() As Single
        Get
            Return exactWidth
        End Get
        Set(ByVal Value As Single)

            If Not ParentDDComponent Is Nothing Then
                Dim g As Graphics = Me.CreateGraphics
                Dim pxX As Single = g.DpiX * RulerConverter.PointsToUnits(Value, supportedUnits.inch)
                g.Dispose()
                ' Values below the minimum or under 1 px leave the pixel bounds alone, yet
                ' exactWidth below still takes the value, so the stored width and the control size
                ' can then differ.
                If Value >= minimumWidth And pxX >= 1 Then
                    Dim c As Long
                    Try ' if the scale gives problems, then try to fix it.
                        c = pxX * Zoom
                        ' Caps the zoomed width so it plus two tdd.Width margins fits in Int32,
                        ' falling back to that cap if the conversion throws.
                        If c + 2 * ParentDDComponent.tdd.Width > Int32.MaxValue Then
                            c = Int32.MaxValue - 2 * ParentDDComponent.tdd.Width
                        End If
                    Catch
                        c = Int32.MaxValue - 2 * ParentDDComponent.tdd.Width
                    End Try

                    ' Same anchoring shift as in componentSize, done while exactWidth still holds
                    ' the old width.
                    If Me.getCanvas.honorAnchoring Then
                        If Me.anchoring_h = AnchorStyles.Right Then
                            componentLeft += (exactWidth - Value)
                        ElseIf Me.anchoring_h = AnchorStyles.None Then
                            componentLeft += (exactWidth - Value) / 2
                        End If
                    End If
                    ' The host gets the content plus both margins; this control is capped at the
                    ' canvas's displayable width.
                    ParentDDComponent.Width = c + 2 * ParentDDComponent.tdd.Width
                    If CInt(c) > getCanvas.maxDisplayableCanvasWidth Then c = CInt(getCanvas.maxDisplayableCanvasWidth)
                    MyBase.Width = c
                End If
                fixStartAndEndPoints()
            End If
            ' Only a real change invalidates the metafile.
            If exactWidth <> value Then
                exactWidth = Value
                metaFileValid = False
            End If
        End Set
    End Property

    Public Property componentHeight() As Single
        Get
            Return exactHeight
        End Get
        Set(ByVal Value As Single)
            If Not ParentDDComponent Is Nothing Then
                Dim g As Graphics = Me.CreateGraphics
                Dim pxY As Single = g.DpiY * RulerConverter.PointsToUnits(Value, supportedUnits.inch)
                g.Dispose()
                ' Height twin of componentWidth: below-minimum or sub-pixel values skip the pixel
                ' update but are still stored, and anchoring Bottom or None moves componentTop to
                ' keep the bottom edge or the centre in place.
                If Value >= minimumHeight And pxY >= 1 Then
                    Dim c As Long
                    Try ' if the scale gives problems, then try to fix it.
                        c = pxY * Zoom
                        If c + 2 * ParentDDComponent.tdd.Height > Int32.MaxValue Then
                            c = Int32.MaxValue - 2 * ParentDDComponent.tdd.Height
                        End If
                    Catch
                        c = Int32.MaxValue - 2 * ParentDDComponent.tdd.Height
                    End Try

                    If Me.getCanvas.honorAnchoring Then
                        If Me.anchoring_v = AnchorStyles.Bottom Then
                            componentTop += (exactHeight - Value)
                        ElseIf Me.anchoring_v = AnchorStyles.None Then
                            componentTop += (exactHeight - Value) / 2
                        End If
                    End If

                    ' The host height includes both margins; this control is capped at the
                    ' canvas's displayable height.
                    ParentDDComponent.Height = c + 2 * ParentDDComponent.tdd.Height
                    If CInt(c) > getCanvas.maxDisplayableCanvasHeight Then c = CInt(getCanvas.maxDisplayableCanvasHeight)
                    MyBase.Height = c
                End If
                fixStartAndEndPoints()
            End If
            If exactHeight <> value Then
                exactHeight = Value
                metaFileValid = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Clamps a Long into the Int32 range before storing it. Handle properties such as .Left are
    ''' passed ByRef, which VB handles as copy-in, copy-out, so the clamped value is written back to
    ''' the property. Example: 2147483650 becomes 2147483647.
    ''' </summary>
    Private Sub setMe(ByRef v As Integer, ByRef l As Long)
        If l > Int32.MaxValue Then
            v = Int32.MaxValue
        ElseIf l < Int32.MinValue Then
            v = Int32.MinValue
        Else
            v = l
        End If
    End Sub

    ''' <summary>
    ''' Places the host's origin and end handles on the edges of its current bounds, for DDLine
    ''' only; other elements are left alone. Horizontal and vertical lines are placed by lineAngle,
    ''' keeping the origin at whichever end it was nearer to the host's top-left, while other lines
    ''' are placed by Angle at opposite corners.
    ''' </summary>
    Public Sub fixStartAndEndPoints()
        If Not DoFixStartAndEndPoints Then Exit Sub
        ' Bounds are read as Long so sums such as l + w cannot overflow before setMe clamps them.
        Dim t As Long = ParentDDComponent.Top
        Dim l As Long = ParentDDComponent.Left
        Dim w As Long = ParentDDComponent.Width
        Dim h As Long = ParentDDComponent.Height
        If TypeOf Me Is DDLine Then
            With CType(Me, DDLine)
                ' Horizontal line: both handles share a top half a handle below the host's top.
                ' Squared distances from the host's top-left decide the side: if the origin is
                ' nearer, it goes to the left edge and the end to the right edge less its width;
                ' otherwise they swap. Example: host at (0,0), origin (2,3), end (90,3): 13 <
                ' 8109, so the origin stays on the left.
                If .lineAngle = 0 Or .lineAngle = -180 Or .lineAngle = 180 Then
                    If (l - ParentDDComponent.originPoint.Left) ^ 2 + _
                       (t - ParentDDComponent.originPoint.Top) ^ 2 < _
                       (l - ParentDDComponent.endPoint.Left) ^ 2 + _
                       (t - ParentDDComponent.endPoint.Top) ^ 2 _
                    Then
                        With ParentDDComponent.originPoint
                            ParentDDComponent.originPoint.Left = ParentDDComponent.Left
                            setMe(.Top, t + ParentDDComponent.originPoint.Width \ 2)
                        End With
                        With ParentDDComponent.endPoint
                            setMe(.Left, l + w - ParentDDComponent.endPoint.Width)
                        End With
                        ParentDDComponent.endPoint.Top = ParentDDComponent.originPoint.Top
                    Else
                        With ParentDDComponent.originPoint
                            setMe(.Left, l + w - ParentDDComponent.endPoint.Width)
                            setMe(.Top, t + ParentDDComponent.originPoint.Width \ 2)
                        End With
                        ParentDDComponent.endPoint.Left = ParentDDComponent.Left
                        ParentDDComponent.endPoint.Top = ParentDDComponent.originPoint.Top
                    End If
                ' Vertical line: both handles share a left half a handle right of the host's left,
                ' and the same nearer-end test decides which handle sits on the top edge and which
                ' on the bottom edge less the handle width.
                ElseIf .lineAngle = -90 Or .lineAngle = 90 Or .lineAngle = 270 Or .lineAngle = -270 Then
                    If (l - ParentDDComponent.originPoint.Left) ^ 2 + _
                       (t - ParentDDComponent.originPoint.Top) ^ 2 < _
                       (l - ParentDDComponent.endPoint.Left) ^ 2 + _
                       (t - ParentDDComponent.endPoint.Top) ^ 2 _
                    Then
                        With ParentDDComponent.originPoint
                            setMe(.Left, l + ParentDDComponent.endPoint.Width \ 2)
                            ParentDDComponent.originPoint.Top = ParentDDComponent.Top
                        End With
                        ParentDDComponent.endPoint.Left = ParentDDComponent.originPoint.Left
                        With ParentDDComponent.endPoint
                            setMe(.Top, t + h - ParentDDComponent.endPoint.Width)
                        End With
                    Else
                        With ParentDDComponent.originPoint
                            setMe(.Left, l + ParentDDComponent.endPoint.Width \ 2)
                            setMe(.Top, t + h - ParentDDComponent.endPoint.Width)
                        End With
                        ParentDDComponent.endPoint.Left = ParentDDComponent.originPoint.Left
                        ParentDDComponent.endPoint.Top = ParentDDComponent.Top
                    End If
                ElseIf Angle = RotationAngles.angle_270 Then
                    ParentDDComponent.originPoint.Left = ParentDDComponent.Left
                    ParentDDComponent.originPoint.Top = ParentDDComponent.Top

                    With ParentDDComponent.endPoint
                        setMe(.Left, l + w - ParentDDComponent.endPoint.Width)
                        setMe(.Top, t + h - ParentDDComponent.endPoint.Height)
                    End With
                ElseIf Angle = RotationAngles.angle_180 Then
                    With ParentDDComponent.originPoint
                        setMe(.Left, l + w - ParentDDComponent.endPoint.Width)
                    End With
                    ParentDDComponent.originPoint.Top = ParentDDComponent.Top

                    ParentDDComponent.endPoint.Left = ParentDDComponent.Left
                    With ParentDDComponent.endPoint
                        setMe(.Top, t + h - ParentDDComponent.endPoint.Height)
                    End With
                ElseIf Angle = RotationAngles.angle_90 Then
                    With ParentDDComponent.originPoint
                        setMe(.Left, l + w - ParentDDComponent.endPoint.Width)
                        setMe(.Top, t + h - ParentDDComponent.endPoint.Height)
                    End With
                    ParentDDComponent.endPoint.Left = ParentDDComponent.Left
                    ParentDDComponent.endPoint.Top = ParentDDComponent.Top
                ElseIf Angle = RotationAngles.angle_0 Then
                    ParentDDComponent.originPoint.Left = ParentDDComponent.Left
                    With ParentDDComponent.originPoint
                        setMe(.Top, t + h - ParentDDComponent.endPoint.Height)
                    End With
                    With ParentDDComponent.endPoint
                        setMe(.Left, l + w - ParentDDComponent.endPoint.Width)
                    End With
                    ParentDDComponent.endPoint.Top = ParentDDComponent.Top
                End If
            End With
        End If
    End Sub

    Private mAngle As RotationAngles
    Public Property Angle(Optional ByVal rotating As Boolean = False) As RotationAngles
        Get
            ' For a line the angle is recomputed from the handles on each read, with screen y
            ' growing downward: angle_0 when the origin is left of the end and not above it,
            ' angle_90 when not left of it and below, angle_180 when right of it and not below,
            ' angle_270 when not right of it and above; coinciding handles give angle_Other.
            ' Example: origin (10,50), end (100,20) gives angle_0. Other elements return the
            ' stored value.
            If Not ParentDDComponent Is Nothing AndAlso ParentDDComponent.isLine Then
                With ParentDDComponent
                    If .originPoint.Left < .endPoint.Left And .originPoint.Top >= .endPoint.Top Then
                        mAngle = RotationAngles.angle_0
                    ElseIf .originPoint.Left >= .endPoint.Left And .originPoint.Top > .endPoint.Top Then
                        mAngle = RotationAngles.angle_90
                    ElseIf .originPoint.Left > .endPoint.Left And .originPoint.Top <= .endPoint.Top Then
                        mAngle = RotationAngles.angle_180
                    ElseIf .originPoint.Left <= .endPoint.Left And .originPoint.Top < .endPoint.Top Then
                        mAngle = RotationAngles.angle_270
                    Else
                        mAngle = RotationAngles.angle_Other
                    End If
                End With
            End If

            Return mAngle
        End Get
        Set(ByVal Value As RotationAngles)
            ' A change by exactly angle_180 turns a line half way round; any other change turns
            ' the host a quarter, whatever its kind. rotating True means the caller is already
            ' turning the element, so only the stored angle changes and the metafile stays valid.
            ' For lines with a known angle the handles are then checked against the new angle in
            ' both branches.
            If mAngle <> Value Then
                If Math.Abs(mAngle - Value) = RotationAngles.angle_180 Then
                    mAngle = Value
                    If Not rotating And Not ParentDDComponent Is Nothing Then
                        If ParentDDComponent.isLine Then ParentDDComponent.rotate(RotationAngles.angle_180, False)
                        metaFileValid = False
                    End If
                    If mAngle <> RotationAngles.angle_Other Then
                        If Not ParentDDComponent Is Nothing AndAlso ParentDDComponent.isLine Then ParentDDComponent.verifyStartEndPointsofLine(mAngle)
                    End If
                Else
                    mAngle = Value
                    If Not rotating And Not ParentDDComponent Is Nothing Then
                        ParentDDComponent.rotate(RotationAngles.angle_90, False)
                        metaFileValid = False
                    End If
                    If mAngle <> RotationAngles.angle_Other Then
                        If Not ParentDDComponent Is Nothing AndAlso ParentDDComponent.isLine Then ParentDDComponent.verifyStartEndPointsofLine(mAngle)
                    End If
                End If

            End If
        End Set
    End Property


    ''' <summary>
    ''' Canvas units, or cm when there is no parent or canvas; every conversion helper and max*Units
    ''' property follows it.
    ''' </summary>
    Public Overridable ReadOnly Property Units() As supportedUnits
        Get
            If Me.ParentDDComponent Is Nothing Or Me.getCanvas Is Nothing Then
                Return supportedUnits.cm
            Else
                Return getCanvas.Units
            End If
        End Get
    End Property

    ''' <summary>
    ''' Multiplies every pixel size and location here; 1 when detached, so a detached component maps
    ''' its converted points straight to screen pixels.
    ''' </summary>
    Public Overridable ReadOnly Property Zoom() As Single
        Get
            If Me.ParentDDComponent Is Nothing Or Me.getCanvas Is Nothing Then
                Return 1
            Else
                Return getCanvas.Zoom
            End If
        End Get
    End Property

    Public ReadOnly Property UnitsName() As String
        Get
            Return RulerConverter.UnitsName(Units)
        End Get
    End Property


    ''' <summary>
    ''' The canvas comes only from the owner's DDCanvas1; the parent component plays no part in
    ''' finding it.
    ''' </summary>
    Public Overridable ReadOnly Property getCanvas() As DDCanvas
        Get
            If OwnerLabelComponent Is Nothing Then
                Return Nothing
            Else
                Return OwnerLabelComponent.DDCanvas1
            End If
        End Get
    End Property

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        MyBase.New()
        InitializeComponent()

        ' The en-US culture is built once per instance and reused for all number formatting in the
        ' blueprints, so saved files use a period as the decimal separator whatever the user's
        ' locale.
        CI_US = New CultureInfo("en-US", True)
    End Sub


    ' BLUEPRINT AND FILTERING
    Private Const mNodeName As String = "SubComponent"
    ''' <summary>
    ''' Subclasses can override this to name their own element; the getter below writes mNodeName
    ''' directly rather than reading this property.
    ''' </summary>
    Public Overridable ReadOnly Property NodeName() As String Implements Iblueprint.NodeName
        Get
            Return DDSubComponent.mNodeName
        End Get
    End Property

    Public Overridable ReadOnly Property bluePrint(ByVal parentNode As XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As XmlNode Implements Iblueprint.bluePrint
        Get
            ' Appends a SubComponent element to parentNode and returns it, writing left, top,
            ' width and height in points with the en-US culture, angle and anchors as their
            ' numeric enum values, and componentID only when the canvas asks for IDs. Any error
            ' jumps to the handler, which logs it; the property then returns Nothing and the node
            ' may be left unappended.
            On Error GoTo L0
            Dim newDocument As XmlDocument = parentNode.OwnerDocument
            Dim subNode As XmlNode = newDocument.CreateNode(XmlNodeType.Element, mNodeName, "")
            Dim attribute As XmlAttribute = newDocument.CreateAttribute("left")
            attribute.Value = componentLeft.ToString(CI_US)
            subNode.Attributes.Append(attribute)
            attribute = newDocument.CreateAttribute("top")
            attribute.Value = componentTop.ToString(CI_US)
            subNode.Attributes.Append(attribute)
            attribute = newDocument.CreateAttribute("width")
            attribute.Value = componentWidth.ToString(CI_US)
            subNode.Attributes.Append(attribute)
            attribute = newDocument.CreateAttribute("height")
            attribute.Value = componentHeight.ToString(CI_US)
            subNode.Attributes.Append(attribute)
            attribute = newDocument.CreateAttribute("angle")
            attribute.Value = Angle
            subNode.Attributes.Append(attribute)

            attribute = newDocument.CreateAttribute("anchor_h")
            attribute.Value = anchoring_h
            subNode.Attributes.Append(attribute)
            attribute = newDocument.CreateAttribute("anchor_v")
            attribute.Value = anchoring_v
            subNode.Attributes.Append(attribute)

            If getCanvas.saveComponentIDs Then
                attribute = newDocument.CreateAttribute("componentID")
                attribute.Value = componentID
                subNode.Attributes.Append(attribute)
            End If

            newDocument = Nothing
            parentNode.AppendChild(subNode)
            Return subNode
L0:
            Debugger.errorOut("DDSubComponent:bluePrint", False, True, 0, Nothing)
        End Get
    End Property

    ''' <summary>
    ''' Loads the place, size, angle, anchors and ID from a SubComponent node as the getter writes
    ''' it.
    ''' </summary>
    Public Overridable WriteOnly Property bluePrint() As XmlNode Implements Iblueprint.blueprint
        Set(ByVal Value As XmlNode)
            ' left, top, width and height must be present: a missing one raises and the handler
            ' logs it, leaving the angle already set and the rest unread. angle, anchors and
            ' componentID are optional and keep their current values when absent.
            On Error GoTo L0
            With Value.Attributes
                ' The angle goes first: turning the element swaps its size, which the saved size then sets.
                If Not .ItemOf("angle") Is Nothing Then Angle = CInt(.ItemOf("angle").Value)
                ' force True pushes the position to the host even when it matches the stored one,
                ' and the size goes through componentSize, so minimums and anchoring apply; the
                ' anchors in force there are the ones held before this node is read, since the
                ' node's anchors are loaded afterwards.
                componentLocationAndSize(True) = New LocationAndSize(New exactPoint(Convert.ToSingle(.ItemOf("left").Value, CI_US), Convert.ToSingle(.ItemOf("top").Value, CI_US)), New exactSize(Convert.ToSingle(.ItemOf("width").Value, CI_US), Convert.ToSingle(.ItemOf("height").Value, CI_US)))
                If Not .ItemOf("anchor_h") Is Nothing Then anchoring_h = CInt(.ItemOf("anchor_h").Value)
                If Not .ItemOf("anchor_v") Is Nothing Then anchoring_v = CInt(.ItemOf("anchor_v").Value)
                If Not .ItemOf("componentID") Is Nothing Then componentID = CInt(.ItemOf("componentID").Value)
            End With
            Exit Property
L0:
            Debugger.errorOut("DDSubComponent:bluePrint", False, True, 0, Nothing)
        End Set
    End Property

    ''' <summary>
    ''' Writes this element into a fresh document: the SubComponent node is appended to a
    ''' Label_Document element that is not itself attached to the document, and that SubComponent
    ''' node is returned. Errors are logged and the result is then Nothing.
    ''' </summary>
    Public Function fullBluePrint(Optional ByVal includingSubComponents As Boolean = False) As XmlNode
        On Error GoTo L0
        Dim newDoc As XmlDocument = New XmlDocument
        Dim tempNode As XmlNode = newDoc.CreateNode(XmlNodeType.Element, "Document", "")
        Dim newNode As XmlElement = newDoc.CreateElement("Label_Document")
        Return bluePrint(newNode, includingSubComponents, "")
L0:
        Debugger.errorOut("DDSubComponent:bluePrint", False, True, 0, Nothing)
    End Function

    ''' <summary>
    ''' Paints a drag or stretch preview onto g, or in GDI mode onto the canvas's offscreen surface:
    ''' it erases the last preview by copying background over the old rectangle, outlines the new
    ''' rectangle, and draws a half-transparent image of the element there. The real location and
    ''' size are swapped for the preview bounds while drawing and put back at the end, while
    ''' locationToDraw and sizeToDraw keep the preview bounds for the next call.
    ''' </summary>
    Public Overridable Sub drawStretched(ByVal g As Graphics, ByVal thingsMoved As Boolean, ByVal StrectchByX As Single, ByVal StrectchByY As Single, ByVal locX As Single, ByVal locY As Single, ByVal DPIX As Single, ByVal DPIY As Single)
        Dim locationToUse As exactPoint
        Dim sizeToUse As exactSize

        ' sizeToUse and locationToUse are the previous preview bounds, falling back to the current
        ' ones; they mark the area to erase.
        If Me.sizeToDraw Is Nothing Then
            sizeToUse = Me.componentSize
        Else : sizeToUse = Me.sizeToDraw
        End If

        If Me.locationToDraw Is Nothing Then
            locationToUse = Me.componentLocation
        Else : locationToUse = Me.locationToDraw
        End If

        ' The host is hidden so only the painted preview shows during the drag.
        If ParentDDComponent.Visible Then ParentDDComponent.Visible = False
        If thingsMoved Then
            Dim bScW, bScH As Boolean
            If Me.ParentDDComponent.StretchComponentOriginalSize Is Nothing Then
                Me.sizeToDraw = Me.componentSize
            Else
                Dim scW, scH As Single

                ' The stretched size is the original size minus the stretch amount, floored to 1
                ' point with a flag. Example: an original width of 100 and StrectchByX 30 gives
                ' 70; StrectchByX 120 gives 1 and sets bScW.
                If Me.ParentDDComponent.StretchComponentOriginalSize.width - StrectchByX > 0 Then
                    scW = Me.ParentDDComponent.StretchComponentOriginalSize.width - StrectchByX
                Else
                    scW = 1
                    bScW = True
                End If
                If Me.ParentDDComponent.StretchComponentOriginalSize.height - StrectchByY > 0 Then
                    scH = Me.ParentDDComponent.StretchComponentOriginalSize.height - StrectchByY
                Else
                    scH = 1
                    bScH = True
                End If
                sizeToDraw = New exactSize(scW, scH)
            End If

            Dim newCompLeft, newcompTop As Single

            ' Without a stored original location the preview starts from the current location less
            ' locX, locY and the design space scroll offsets; with one, a collapsed dimension
            ' keeps its previous preview coordinate so the element stays put once it has shrunk to
            ' 1.
            If Me.ParentDDComponent.StretchComponentOriginalLocation Is Nothing Then
                newCompLeft = Me.componentLeft - locX - Me.getCanvas.DesignSpaceParent.ScrollX_Offset_pts
                newcompTop = Me.componentTop - locY - Me.getCanvas.DesignSpaceParent.ScrollY_Offset_pts
            Else
                If bScW Then
                    newCompLeft = Me.locationToDraw.x
                Else
                    newCompLeft = Me.ParentDDComponent.StretchComponentOriginalLocation.x - locX
                End If

                If bScH Then
                    newcompTop = Me.locationToDraw.y
                Else
                    newcompTop = Me.ParentDDComponent.StretchComponentOriginalLocation.y - locY
                End If
            End If
            locationToDraw = New exactPoint(newCompLeft, newcompTop)
        Else
            Me.sizeToDraw = Me.componentSize
            Me.locationToDraw = Me.componentLocation
        End If


        ' The real bounds are saved here and restored at the end, since the next step moves the
        ' component itself to the preview bounds.
        Dim la_ls_BackupForNoZoom = Me.componentLocationAndSize()

        ' Then set new values:
        Me.locationToUpdateOnNextDrawing = locationToDraw ' again, to keep .componentLeft
        Me.sizeToUpdateOnNextDrawing = sizeToDraw        ' and .componentTop in sync with Zoom

        Me.componentLocationAndSize() = New DDSubComponent.LocationAndSize(Me.locationToUpdateOnNextDrawing, Me.sizeToUpdateOnNextDrawing)


        ' to calc crop area for copy because GDIplus may extend lines a lot
        Dim lineDrawingOffsetX As Single
        Dim lineDrawingOffsetY As Single
        Dim tempReturnBoundingRectangle As New RectangleF(0, 0, 0, 0)
        ' Lines take their offsets from getBoundingRectangle at g's DPI; other elements use
        ' offsets of 0.
        If TypeOf Me Is DDLine Then
            With CType(Me, DDLine)
                tempReturnBoundingRectangle = .getBoundingRectangle(g.DpiX)
                lineDrawingOffsetX = tempReturnBoundingRectangle.Left
                lineDrawingOffsetY = tempReturnBoundingRectangle.Top


            End With
        End If
        g.CompositingQuality = Drawing2D.CompositingQuality.HighSpeed
        Dim csubgr As Graphics = Me.getCanvas.getCanvasOffscreenGraphicsGDI

        ' Source and destination of the erase copy start at the old preview point converted to
        ' pixels and zoomed, less the offsets and a margin; the width and height add the offsets
        ' twice and three margins so the copy covers the handles. With no offsets, 1 inch at 96
        ' DPI, zoom 1 and ldd.Width 4 gives DstX 92.
        Dim DstX As Integer = ((RulerConverter.PointsToUnits(locationToUse.x, supportedUnits.inch) * DPIX - lineDrawingOffsetX) * Zoom - ParentDDComponent.ldd.Width)
        Dim DstY As Integer = ((RulerConverter.PointsToUnits(locationToUse.y, supportedUnits.inch) * DPIY - lineDrawingOffsetY) * Zoom - ParentDDComponent.ldd.Width - 1)
        Dim SrcX As Integer = ((RulerConverter.PointsToUnits(locationToUse.x, supportedUnits.inch) * DPIX - lineDrawingOffsetX) * Zoom - ParentDDComponent.ldd.Width)
        Dim SrcY As Integer = ((RulerConverter.PointsToUnits(locationToUse.y, supportedUnits.inch) * DPIY - lineDrawingOffsetY) * Zoom - ParentDDComponent.ldd.Height - 1)
        Dim SrcW As Integer = ((RulerConverter.PointsToUnits(sizeToUse.width, supportedUnits.inch) * DPIX + lineDrawingOffsetX + lineDrawingOffsetX) * Zoom + ParentDDComponent.ldd.Width * 3)
        Dim SrcH As Integer = ((RulerConverter.PointsToUnits(sizeToUse.height, supportedUnits.inch) * DPIY + lineDrawingOffsetY + lineDrawingOffsetY) * Zoom + ParentDDComponent.ldd.Width * 3)

        ' Background is restored only in GDI and GDIPlusDirectX_Vista modes and only for a
        ' positive area; GDI draws into the offscreen surface, the other mode straight onto g.
        If SrcW > 0 And SrcH > 0 AndAlso (getCanvas.RenderingMethod = RenderingTypes.GDIPlusDirectX_Vista Or _
            getCanvas.RenderingMethod = RenderingTypes.GDI) Then
            ' restore background, so highlights is removed   
            If getCanvas.mBackGroundBMP.Height < SrcH Then
            End If
            If getCanvas.mBackGroundBMP.Width < SrcW + DstX Then
            End If

            If getCanvas.RenderingMethod = RenderingTypes.GDI Then
                csubgr.DrawImage(getCanvas.mBackGroundBMP, DstX, DstY, New Rectangle(SrcX, SrcY, SrcW, SrcH), GraphicsUnit.Pixel)
            ElseIf getCanvas.RenderingMethod = RenderingTypes.GDIPlusDirectX_Vista Then
                g.DrawImage(getCanvas.mBackGroundBMP, DstX, DstY, New Rectangle(SrcX, SrcY, SrcW, SrcH), GraphicsUnit.Pixel)
            End If
        End If
        ' The outline pen is one pixel thinner than the margin, and for non-line elements the
        ' outline surrounds the new preview rectangle by about half a margin on each side.
        Dim g_rectPen As New Pen(Color.LightGray, ParentDDComponent.ldd.Width - 1S)
        If Not (TypeOf Me Is DDLine) Then
            Dim outlineLeft As Integer = RulerConverter.PointsToUnits(locationToDraw.x, supportedUnits.inch) * DPIX * Zoom - ParentDDComponent.ldd.Width \ 2S
            Dim outlineTop As Integer = RulerConverter.PointsToUnits(locationToDraw.y, supportedUnits.inch) * DPIY * Zoom - ParentDDComponent.ldd.Width \ 2S
            Dim outlineWidth As Integer = RulerConverter.PointsToUnits(sizeToDraw.width, supportedUnits.inch) * DPIX * Zoom + ParentDDComponent.ldd.Width
            Dim outlineHeight As Integer = RulerConverter.PointsToUnits(sizeToDraw.height, supportedUnits.inch) * DPIY * Zoom + ParentDDComponent.ldd.Width
            If getCanvas.RenderingMethod = RenderingTypes.GDI Then
                csubgr.DrawRectangle(g_rectPen, New Rectangle(outlineLeft, outlineTop, outlineWidth, outlineHeight))
            Else
                g.DrawRectangle(g_rectPen, New Rectangle(outlineLeft, outlineTop, outlineWidth, outlineHeight))
            End If
        End If
        g_rectPen.Dispose()

        ' draws new current image or copy

        Dim drawingRectangle As New Rectangle(locationToUpdateOnNextDrawing.x * Zoom, _
                                              locationToUpdateOnNextDrawing.y * Zoom, _
                                              componentWidth * Zoom, _
                                              componentHeight * Zoom)
        ' drawingRectangle is in points times zoom, matching the Point page unit set below; for
        ' lines it is moved back by the bounding offsets, converted from pixels to points, and
        ' takes the bounding size.
        If TypeOf Me Is DDLine Then
            Dim lineDrawingOffsetXpoint = RulerConverter.UnitsToPoints(tempReturnBoundingRectangle.X / DPIX, supportedUnits.inch)
            Dim lineDrawingOffsetYpoint = RulerConverter.UnitsToPoints(tempReturnBoundingRectangle.Y / DPIY, supportedUnits.inch)

            Dim lineboundWidth = RulerConverter.UnitsToPoints(tempReturnBoundingRectangle.Width / DPIX, supportedUnits.inch)
            Dim lineboundHEIGHT = RulerConverter.UnitsToPoints(tempReturnBoundingRectangle.Height / DPIY, supportedUnits.inch)
            drawingRectangle = New Rectangle((locationToUpdateOnNextDrawing.x - lineDrawingOffsetXpoint) * Zoom, (locationToUpdateOnNextDrawing.y - lineDrawingOffsetYpoint) * Zoom, lineboundWidth * Zoom, lineboundHEIGHT * Zoom)
        End If
        ' here: draw control image
        Dim prevPageUnit As GraphicsUnit = g.PageUnit
        ' Page units switch to points so drawingRectangle's values map correctly, then to pixels
        ' for the final copy, and finally back to the unit g had before.
        g.PageUnit = GraphicsUnit.Point
        csubgr.PageUnit = GraphicsUnit.Point
        If getCanvas.RenderingMethod = RenderingTypes.GDIPlusDirectX_Vista Or getCanvas.RenderingMethod = RenderingTypes.GDI Then
            ' An identity colour matrix except for the alpha scale of 0.5, so the bitmap preview
            ' is drawn half transparent.
            Dim ptsArray As Single()() = New Single(4)() {New Single() {1, 0, 0, 0, 0}, New Single() {0, 1, 0, 0, 0}, New Single() {0, 0, 1, 0, 0}, New Single() {0, 0, 0, 0.5F, 0}, New Single() {0, 0, 0, 0, 1}}
            Dim clrMatrix As New System.Drawing.Imaging.ColorMatrix(ptsArray)
            Dim imgAttributes As New System.Drawing.Imaging.ImageAttributes()
            imgAttributes.SetColorMatrix(clrMatrix, System.Drawing.Imaging.ColorMatrixFlag.[Default], System.Drawing.Imaging.ColorAdjustType.Bitmap)
            ' getBMP renders the metafile at this control's pixel size, and the result is
            ' stretched into drawingRectangle.
            Dim scBMP As Bitmap = getBMP()
            Dim wDS As Integer = scBMP.Width
            Dim hDS As Integer = scBMP.Height

            If wDS > getCanvas.Width Then wDS = getCanvas.Width
            If hDS > getCanvas.Height Then hDS = getCanvas.Height

            If getCanvas.RenderingMethod = RenderingTypes.GDI Then
                csubgr.DrawImage(scBMP, New Rectangle(drawingRectangle.Left, drawingRectangle.Top, drawingRectangle.Width, drawingRectangle.Height), 0, 0, scBMP.Width, scBMP.Height, GraphicsUnit.Pixel, imgAttributes)
            Else
                g.DrawImage(scBMP, New Rectangle(drawingRectangle.Left, drawingRectangle.Top, drawingRectangle.Width, drawingRectangle.Height), 0, 0, scBMP.Width, scBMP.Height, GraphicsUnit.Pixel, imgAttributes)
            End If

        ElseIf TypeOf Me Is DDLine Or TypeOf Me Is DDText Then
            If getCanvas.RenderingMethod = RenderingTypes.GDI Then
                csubgr.DrawImage(getMetafile, drawingRectangle)
            Else
                g.DrawImage(getMetafile, drawingRectangle)
            End If
        End If
        g.PageUnit = GraphicsUnit.Pixel
        csubgr.PageUnit = GraphicsUnit.Pixel
        ' In GDI mode the canvas's mDoubleBackGroundBMP is drawn onto g at the origin after the
        ' offscreen drawing.
        If getCanvas.RenderingMethod = RenderingTypes.GDI Then
            g.DrawImage(getCanvas.mDoubleBackGroundBMP, 0, 0)
        End If
        g.PageUnit = prevPageUnit
        csubgr.PageUnit = prevPageUnit
        g.CompositingQuality = Drawing2D.CompositingQuality.Default
        ' restore previous location and sizes which were modified with zoom to draw without it and then restored
        Me.componentLocationAndSize() = la_ls_BackupForNoZoom
        Me.locationToUpdateOnNextDrawing = locationToDraw
        Me.sizeToUpdateOnNextDrawing = sizeToDraw


    End Sub

    Public doNotDrawMe As Boolean

    ''' <summary>
    ''' Protected so subclasses can set it; the base validateSettings leaves it as it is.
    ''' </summary>
    Protected mMetaFile As System.Drawing.Imaging.Metafile

    ''' <summary>
    ''' Runs validateSettings first so an overriding subclass can refresh mMetaFile before it is
    ''' returned; errors are logged and give Nothing.
    ''' </summary>
    Public Function getMetafile() As System.Drawing.Imaging.Metafile
        On Error GoTo L0
        validateSettings()
        Return mMetaFile
L0:
        Debugger.errorOut("DDSubComponent:getMetafile", False, True, 0, Nothing)
    End Function

    ' caching for increased performance in slow machines/modes
    Private cachedBMP As Bitmap

    ''' <summary>
    ''' Returns Nothing when there is no metafile. Otherwise it reuses one cached bitmap of this
    ''' control's size, recreating it only when the size changes, clears it to white and draws the
    ''' metafile scaled to fill it; the same instance comes back on every call, so callers must not
    ''' dispose it, and the next call overwrites its content.
    ''' </summary>
    Public Function getBMP() As Bitmap
        On Error GoTo L0
        validateSettings()
        If mMetaFile Is Nothing Then Exit Function
        Dim g As Graphics = CreateGraphics()
        If cachedBMP Is Nothing Then
            cachedBMP = New Bitmap(Width, Height, g)
        Else
            If cachedBMP.Width <> Me.Width Or cachedBMP.Height <> Me.Height Then
                cachedBMP.Dispose()
                cachedBMP = New Bitmap(Width, Height, g)
            End If
        End If

        g.Dispose()
        Dim aG = Graphics.FromImage(cachedBMP)
        aG.Clear(Color.White)
        aG.DrawImage(mMetaFile, 0, 0, Width, Height)
        aG.Dispose()

        Return cachedBMP
L0:
        Debugger.errorOut("DDSubComponent:getMetafile", False, True, 0, Nothing)
    End Function


    Public stopPaint As Boolean

    ''' <summary>
    ''' Overridable hook that returns Nothing here.
    ''' </summary>
    Protected Overridable Function updateMetaFile() As Imaging.Metafile
        On Error GoTo L0
        Return Nothing
L0:
        Debugger.errorOut("DDSubComponent:updateMetaFile", False, True, 0, Nothing)
        Return Nothing
    End Function

    Public stopResize As Boolean


    ''' <summary>
    ''' Overridable hook that does nothing here; getMetafile and getBMP call it before reading
    ''' mMetaFile.
    ''' </summary>
    Public Overridable Sub validateSettings()
        On Error GoTo L0
        Exit Sub
L0:
        Debugger.errorOut("DDSubComponent:validateSettings", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Overridable drawing hook that draws nothing here.
    ''' </summary>
    Public Overridable Sub drawSelf(ByVal g As System.Drawing.Graphics, ByVal xOffset As Single, ByVal yOffset As Single, ByVal printing As Boolean)
        On Error GoTo L0
        Exit Sub
L0:
        Debugger.errorOut("DDSubComponent:drawSelf", False, True, 0, Nothing)
    End Sub

    Private Sub DDSubComponent_DoubleClick(ByVal sender As System.Object, _
                                           ByVal e As System.EventArgs) Handles MyBase.DoubleClick
        On Error GoTo L0
        ' When the canvas itself is double-clicked, the virtual control under the mouse gets its
        ' property window if there is one, and the canvas's own window opens otherwise;
        ' skipGrapAndDrop_DoubleClicked is set on the host before an element's window opens.
        If TypeOf Me Is DDCanvas Then
            If getCanvas.lastMouseOverVirtualControl.ClickControl Is Nothing Then
                showPropertyWindow()
            Else
                ParentDDComponent.skipGrapAndDrop_DoubleClicked = True
                getCanvas.lastMouseOverVirtualControl.ClickControl.DdSubComponent1.showPropertyWindow()
            End If
        Else
            ParentDDComponent.skipGrapAndDrop_DoubleClicked = True
            showPropertyWindow()
        End If
        Exit Sub
L0:
        Debugger.errorOut("DDSubComponent:DDSubComponent_DoubleClick", False, True, 0, Nothing)
    End Sub

    Private Sub DDSubComponent_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo L0
        stopResize = False
        ' increments and gets component ID
        If Not getCanvas Is Nothing Then
            getCanvas.mComponentCount += 1
            mComponentID = getCanvas.mComponentCount
        End If

        If Not TypeOf Me Is DDCanvas Then
            Visible = False
            If Not ParentDDComponent Is Nothing Then ParentDDComponent.Visible = False
        End If
        Exit Sub
L0:
        Debugger.errorOut("DDSubComponent:DDSubComponent_Load", False, True, 0, Nothing)
    End Sub


    ''' <summary>
    ''' Conversions in the canvas units, or cm when detached; the two-argument overloads take the
    ''' unit explicitly.
    ''' </summary>
    Public Function PointsToUnits(ByVal value As Single) As Single
        Return RulerConverter.PointsToUnits(value, Units)
    End Function

    Public Function UnitsToPoints(ByVal value As Single) As Single
        Return RulerConverter.UnitsToPoints(value, Units)
    End Function

    Public Function PointsToUnits(ByVal value As Single, ByVal units As supportedUnits) As Single
        Return RulerConverter.PointsToUnits(value, units)
    End Function

    Public Function UnitsToPoints(ByVal value As Single, ByVal units As supportedUnits) As Single
        Return RulerConverter.UnitsToPoints(value, units)
    End Function

    Private mComponentID As Integer

    Public Property componentID() As Integer
        Get
            Return mComponentID
        End Get
        Set(ByVal Value As Integer)
            mComponentID = Value
        End Set
    End Property

    ''' <summary>
    ''' Empty overridable hook.
    ''' </summary>
    Public Overridable Sub onSelected()

    End Sub

    Private isDeleted As Boolean
    Public ReadOnly Property deleted() As Boolean
        Get
            Return isDeleted
        End Get
    End Property


    ''' <summary>
    ''' deleted turns True only after the host's deleteMe returns; if that raises, the handler logs
    ''' it and the flag stays False.
    ''' </summary>
    Public Overridable Sub deleteMe()
        On Error GoTo L0
        ParentDDComponent.deleteMe()
        isDeleted = True
        Exit Sub
L0:
        Debugger.errorOut("DDSubComponent:deleteMe", False, True, 0, Nothing)
    End Sub

    Private propertyWindow_DDSubComponent As frmDDSubComponent
    ''' <summary>
    ''' One dialog per component is created on first use and reused after that; once it closes, the
    ''' whole canvas is invalidated, revalidated and repainted, whether or not anything changed.
    ''' </summary>
    Public Overridable Sub showPropertyWindow()
        On Error GoTo L0
        If propertyWindow_DDSubComponent Is Nothing Then propertyWindow_DDSubComponent = New frmDDSubComponent(Me)
        propertyWindow_DDSubComponent.ShowDialog(Me.ParentForm)

        getCanvas.metaFileValid = False
        getCanvas.validateSettings(True, True)
        getCanvas.Refresh()
        Exit Sub
L0:
        Debugger.errorOut("DDSubComponent:showPropertyWindow", False, True, 0, Nothing)
    End Sub


End Class
