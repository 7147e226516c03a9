' Renders a label canvas in three ways and records its undo history. updateMetaFileHelper composes
' the parts' own metafiles into one EMF+ metafile clipped to the label, which is kept either as
' the canvas metafile or as the background metafile. updateBackground rebuilds the background
' metafile first and then paints a control-sized bitmap through paintBackgroundHelper, and
' OnPaintBackground later copies that bitmap to the screen unscaled. drawSelfExtended renders the
' parts into a bitmap for printing or preview, drawLabel scales the label into a given rectangle,
' and under Mono the parts draw themselves directly instead of through metafiles. The save methods
' push snapshots onto undoList, and cacheCurrentBlueprint must run before
' saveExternalDataSourceState, which records nothing without a cached blueprint.
Imports System
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Xml
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Runtime.InteropServices
Imports MidaDex.Debugger
Imports MidaDex.NETComponents.DDControls
Imports MidaDex.NETComponents.DataEntryControls

Partial Public Class DDCanvas
    Inherits DDSubComponent



    ''' <summary>
    ''' Draws the label at xOffset, yOffset on g. Every drawable part is rendered in points into a
    ''' bitmap the size of the label at g's resolution, a DEMO mark may be added, and the bitmap is
    ''' then drawn on g. The offsets arrive in g's current page unit and are turned into points,
    ''' because g is switched to points before anything is drawn. printing is passed on to each
    ''' part's drawSelf and also decides where the watermark goes. ShowDebugInfo overlays each
    ''' part's flags and ID.
    ''' </summary>
    Public Sub drawSelfExtended(ByVal g As Drawing.Graphics, ByVal xOffset As Single, ByVal yOffset As Single, ByVal printing As Boolean, Optional ByVal ShowDebugInfo As Boolean = False)
        ' A runtime error jumps to the handler at the end, which reports it through
        ' Debugger.errorOut; nothing after the failing step is drawn.
        On Error GoTo L0
        Dim b As Bitmap
        If g.PageUnit = GraphicsUnit.Pixel Then
            g.PageUnit = GraphicsUnit.Point

            ' Pixel offsets become inches by dividing by the DPI, then points: at 96 DPI an offset
            ' of 96 pixels is 1 inch, or 72 points.
            xOffset = RulerConverter.UnitsToPoints(xOffset / g.DpiX, supportedUnits.inch)
            yOffset = RulerConverter.UnitsToPoints(yOffset / g.DpiY, supportedUnits.inch)
        ElseIf g.PageUnit = GraphicsUnit.Point Then
            'nothing needs to be done here--already in points
        ElseIf g.PageUnit = GraphicsUnit.Display Then
            g.PageUnit = GraphicsUnit.Point

            ' Display units are converted by RulerConverter straight to points, with no division
            ' by g's DPI.
            xOffset = RulerConverter.UnitsToPoints(xOffset, supportedUnits.display)
            yOffset = RulerConverter.UnitsToPoints(yOffset, supportedUnits.display)
        Else
            ' Any other page unit is not converted: the user sees two message boxes and nothing is
            ' drawn.
            MsgBox(GraphicsUnit.Display)
            MsgBox("Error: drawSelf does not support grapics with pageUnits of type: " & g.PageUnit)
            Exit Sub
        End If


        ' The bitmap takes g's resolution and is sized from the label's size in inches times g's
        ' DPI, so a 144 by 72 point label on a 300 DPI printer gives a 600 by 300 pixel bitmap.
        b = New Bitmap(CInt(RulerConverter.PointsToUnits(Me.componentWidth, supportedUnits.inch) * g.DpiX), CInt(RulerConverter.PointsToUnitsDbl(componentHeight, supportedUnits.inch) * g.DpiY), g)
        Dim ComponentGraphics As Graphics = Graphics.FromImage(b)
        ' Parts draw in points, the same unit as componentLeft, componentTop and the label's own
        ' size.
        ComponentGraphics.PageUnit = GraphicsUnit.Point


        ' The label color is filled first, over the whole label, so that transparent areas of the
        ' parts show it (a strip left transparent printed the label black under Mono).
        ComponentGraphics.FillRectangle(New SolidBrush(labelColor), New RectangleF(0, 0, componentWidth, componentHeight))

        Dim ddcomp As DDComponent
        ' The debug font is sized in pixels, so the overlay text keeps the same size whatever page
        ' unit is set.
        Dim drawFont As New Font("Arial", 10, FontStyle.Italic, GraphicsUnit.Pixel)
        For Each ddcomp In containedDDComponents()
            Dim compTemp As DDSubComponent = ddcomp.DdSubComponent1
            ' Parts with no metafile or flagged doNotDrawMe are skipped, so a part must have
            ' produced a metafile before it appears here, even though it is drawn through
            ' drawSelf.
            If (Not ddcomp.DdSubComponent1.getMetafile() Is Nothing) And (Not ddcomp.DdSubComponent1.doNotDrawMe) Then
                ddcomp.DdSubComponent1.drawSelf(ComponentGraphics, ddcomp.DdSubComponent1.componentLeft, ddcomp.DdSubComponent1.componentTop, printing)

                If ShowDebugInfo Then
                    ' Each flag shows only its first character, so True and False appear as T and
                    ' F.
                    ComponentGraphics.DrawString("vis: " & Strings.Left(CStr(ddcomp.Visible), 1) & " subvis: " & Strings.Left(CStr(ddcomp.DdSubComponent1.Visible), 1) & " select: " & Strings.Left(CStr(ddcomp.Selected), 1) & " id: " & CStr(ddcomp.DdSubComponent1.componentID), drawFont, Brushes.Black, ddcomp.DdSubComponent1.componentLeft, ddcomp.DdSubComponent1.componentTop)
                End If

            End If
            compTemp = Nothing
        Next

        ' The page unit is set again so the watermark is measured and placed in points, whatever
        ' the parts left set.
        ComponentGraphics.PageUnit = GraphicsUnit.Point
        ' On screen the watermark is centred whenever currentLabelNumber leaves remainder 1 when
        ' divided by 4, as for labels 1, 5 and 9. When printing, a random draw decides instead of
        ' the label number.
        If printing = False And currentLabelNumber Mod 4 = 1 Then
            Dim DemoFont As New Font("Arial", 24, FontStyle.Bold)
            Dim DemoStringSize As SizeF = ComponentGraphics.MeasureString("DEMO", DemoFont)
            ' The centred position is truncated to whole points: a 144 point wide label and a 60
            ' point wide string put the left edge at CInt(42) = 42.
            ComponentGraphics.DrawString("DEMO", DemoFont, Brushes.Black, CSng(CInt(((componentWidth - DemoStringSize.Width) / 2.0!))), CSng(CInt(((componentHeight - DemoStringSize.Height) / 2.0!))))
        Else
            If printing Then
                Randomize()

                ' Each Int(100 * Rnd() + 1) is a whole number from 1 to 100. A random1 of 15 or
                ' below, about one print in seven, prints the watermark. randomx and randomy scale
                ' the centring offset by a factor from 0.5 (draw 100) to 1.49 (draw 1), so the
                ' mark lands anywhere between near the top-left corner and well past the centre.
                Dim random1 As Single = CInt(Int(1 * 100 * Rnd() + 1))
                Dim randomx As Double = 1 - (CInt(Int(1 * 100 * Rnd() + 1)) - 50) / 100
                Dim randomy As Double = 1 - (CInt(Int(1 * 100 * Rnd() + 1)) - 50) / 100
                If random1 <= 15 Then
                    random1 = (random1 - 8) * 4 / 100 + 1
                    Dim DemoFont As New Font("Arial", 24, FontStyle.Bold)
                    Dim DemoStringSize As SizeF = ComponentGraphics.MeasureString("DEMO", DemoFont)
                    ComponentGraphics.DrawString("DEMO", DemoFont, Brushes.Black, CSng(CInt(((componentWidth - DemoStringSize.Width) * randomx / 2.0!))), CSng(CInt(((componentHeight - DemoStringSize.Height) * randomy / 2.0!))))
                End If
            End If
        End If

        ' The offsets are rounded to whole units before the bitmap is drawn. The bitmap is drawn at
        ' the label's size in points, which Mono does not take from the bitmap's resolution.
        g.DrawImage(b, CInt(xOffset), CInt(yOffset), componentWidth, componentHeight)

        Exit Sub
L0:
        Debugger.errorOut("DDCanvas:drawSelf", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Mono's GDI+ (libgdiplus) records nothing into an EMF+ metafile and cannot draw part of one,
    ''' so there the background draws the parts directly instead of through the canvas metafile.
    ''' </summary>
    Friend Shared ReadOnly noMetafileRecording As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing

    ''' <summary>
    ''' Where no metafile is recorded: each part draws itself on g (in points), moved by dx and dy,
    ''' each from the same graphics state, as it would in its own metafile.
    ''' </summary>
    Friend Sub drawPartsDirectly(ByVal g As Graphics, ByVal dx As Single, ByVal dy As Single)
        ' Each part starts from the caller's graphics state: the state is saved before drawSelf
        ' and restored after, so a transform, clip or page unit set by one part does not reach the
        ' next part or the caller.
        For Each ddcomp As DDComponent In containedDDComponents()
            Dim partState As Drawing2D.GraphicsState = g.Save()
            ' Only doNotDrawMe excludes a part here; unlike drawSelfExtended, a part without a
            ' metafile is still drawn, and printing is always passed as False.
            If Not ddcomp.DdSubComponent1.doNotDrawMe Then ddcomp.DdSubComponent1.drawSelf(g, ddcomp.DdSubComponent1.componentLeft + dx, ddcomp.DdSubComponent1.componentTop + dy, False)
            g.Restore(partState)
        Next
    End Sub

    ''' <summary>
    ''' Draws the label stretched into x, y, w, h (the stock previews): its metafile, or where none
    ''' is recorded a picture of its parts drawn directly (DDText resets the transform, so they
    ''' draw unscaled into the picture).
    ''' </summary>
    Friend Sub drawLabel(ByVal g As Graphics, ByVal x As Single, ByVal y As Single, ByVal w As Single, ByVal h As Single)
        ' Where metafiles are recorded, the canvas metafile from getMetafile is scaled straight
        ' into the rectangle.
        If Not noMetafileRecording Then
            g.DrawImage(getMetafile(), x, y, w, h)
            Exit Sub
        End If
        ' The picture is sized at 96 pixels per 72 points, so a 144 by 72 point label becomes 192
        ' by 96 pixels before it is stretched to w by h.
        Using picture As New Bitmap(CInt(componentWidth * 96 / 72), CInt(componentHeight * 96 / 72))
            Using pg As Graphics = Graphics.FromImage(picture)
                pg.PageUnit = GraphicsUnit.Point
                drawPartsDirectly(pg, 0, 0)
            End Using
            g.DrawImage(picture, x, y, w, h)
        End Using
    End Sub

    ''' <summary>
    ''' Rebuilds the background metafile when asked or when none exists yet, and otherwise returns
    ''' the cached one. backMetaFile is passed by reference, so a rebuild disposes the old metafile
    ''' and stores the new one in the field.
    ''' </summary>
    Private Function getBackgroundMetaFile(Optional ByVal RefreshBackground As Boolean = False) As Imaging.Metafile
        If RefreshBackground Or backMetaFile Is Nothing Then
            Return updateMetaFileHelper(False, backMetaFile)
        Else
            Return backMetaFile
        End If
    End Function


    ''' <summary>
    ''' The shared helper writes the new metafile into mMetaFile through its by-reference argument;
    ''' metaFileValid is then set so validateSettings skips further rebuilds until it is cleared.
    ''' </summary>
    Protected Overrides Function updateMetaFile() As Imaging.Metafile
        Dim result As Imaging.Metafile = updateMetaFileHelper(False, MyBase.mMetaFile)
        Me.metaFileValid = True
        Return result
    End Function
    ''' <summary>
    ''' Composes one metafile from every contained part's own metafile. The new metafile is recorded
    ''' in pixels against the canvas's device context. Each part's rectangle is converted from
    ''' points to inches and clipped to the label page, and the visible slice of the part's metafile
    ''' is copied to the matching place on the page. The metafile already in metafileToUpdate is
    ''' disposed first and the field is replaced at the end. On a runtime error the handler reports
    ''' it and the function returns Nothing.
    ''' </summary>
    Private Function updateMetaFileHelper(ByVal skipSelectedItems As Boolean, ByRef metafileToUpdate As Imaging.Metafile) As Imaging.Metafile
        On Error GoTo L0

        ' The parameter is overwritten here, so the skipSelectedItems test below never skips a
        ' part, and selection is decided by currentMetaFileWithSelected alone.
        skipSelectedItems = False
        Dim ddcomp As DDComponent
        For Each ddcomp In selectedDDComponents()
            Dim stretchingMode As Boolean = ddcomp.stretchMode
        Next
        If Not metafileToUpdate Is Nothing Then metafileToUpdate.Dispose()
        Dim zoomTemp As Single = Zoom

        ' The wait cursor goes back to the default only at the end of the normal path.
        Me.Cursor = Cursors.WaitCursor

        Dim tempCanvasGraphics As Graphics = Me.getCanvasGraphicsGDI
        ' GetHdc holds the canvas Graphics until ReleaseHdc below; the metafile takes its
        ' reference resolution from that device context, and EmfPlusOnly records GDI+ records
        ' only.
        Dim canvasHdc As IntPtr = tempCanvasGraphics.GetHdc()
        Dim tempMetafile As New Imaging.Metafile(canvasHdc, EmfType.EmfPlusOnly)
        Dim metafileGraphics As Graphics = Graphics.FromImage(tempMetafile)
        metafileGraphics.PageUnit = GraphicsUnit.Pixel

        Dim componentWidthInches As Single = RulerConverter.PointsToUnits(Me.componentWidth, supportedUnits.inch)
        Dim componentHeightInches As Single = RulerConverter.PointsToUnits(componentHeight, supportedUnits.inch)

        metafileGraphics.FillRectangle(New SolidBrush(Color.Transparent), 0, 0, componentWidthInches * metafileGraphics.DpiX, componentHeightInches * metafileGraphics.DpiY)

        For Each ddcomp In containedDDComponents()
            ' skipSelectedItems And ddcomp.Selected is a bitwise And of two Booleans, so it is
            ' False unless both are True.
            If ((skipSelectedItems And ddcomp.Selected) = False) Then
                Dim compTemp As DDSubComponent = ddcomp.DdSubComponent1
                Dim compMetaFile As Imaging.Metafile = compTemp.getMetafile()
                ' Unselected parts are always drawn; selected parts are drawn only when
                ' currentMetaFileWithSelected is True.
                If (currentMetaFileWithSelected And ddcomp.Selected) Or Not ddcomp.Selected Then
                    ' A part without a metafile, or one flagged doNotDrawMe, jumps to ContinueLoop
                    ' and leaves nothing in the result.
                    If compMetaFile Is Nothing Or compTemp.doNotDrawMe = True Then
                        GoTo ContinueLoop
                    End If
                    Dim componentWidthI1 As Single = RulerConverter.PointsToUnits(compTemp.componentWidth, supportedUnits.inch)
                    Dim componentHeightI1 As Single = RulerConverter.PointsToUnits(compTemp.componentHeight, supportedUnits.inch)
                    Dim componentLeftI1 As Single = RulerConverter.PointsToUnits(compTemp.componentLeft, supportedUnits.inch)
                    Dim componentTopI1 As Single = RulerConverter.PointsToUnits(compTemp.componentTop, supportedUnits.inch)
                    Dim boundingLinesRect As RectangleF
                    ' A line is placed by line.getBoundingRectangle instead. The rectangle's left
                    ' and top, divided by the metafile's DPI, are subtracted from the line's
                    ' position in inches, and its width and height, divided the same way, replace
                    ' the line's size.
                    If TypeOf (ddcomp.DdSubComponent1) Is DDLine Then
                        Dim line As DDLine = DirectCast(ddcomp.DdSubComponent1, DDLine)
                        boundingLinesRect = line.getBoundingRectangle(metafileGraphics.DpiX)
                        componentLeftI1 -= boundingLinesRect.Left / metafileGraphics.DpiX
                        componentTopI1 -= boundingLinesRect.Top / metafileGraphics.DpiY
                        componentWidthI1 = boundingLinesRect.Width / metafileGraphics.DpiX
                        componentHeightI1 = boundingLinesRect.Height / metafileGraphics.DpiX
                    End If
                    Dim pageWidthI As Single = RulerConverter.PointsToUnits(componentWidth, supportedUnits.inch)
                    Dim pageHeightI As Single = RulerConverter.PointsToUnits(componentHeight, supportedUnits.inch)

                    Dim destX, destY, destWidth, destHeight As Single
                    Dim srcX, srcY, srcWidth, srcHeight As Single

                    'left and right:
                    'reject if entirely to the left or right of page
                    If componentLeftI1 >= pageWidthI Or componentLeftI1 + componentWidthI1 <= 0 Then
                        ' A part lying entirely off the page horizontally, such as one whose left
                        ' edge is at 3 inches on a 2 inch page, is skipped. An edge that only
                        ' touches the page border also counts as outside.
                        GoTo ContinueLoop
                    End If

                    'crossing either left or right border
                    If componentLeftI1 + componentWidthI1 >= pageWidthI And componentLeftI1 < 0 Then
                        ' The part is wider than the page on both sides, so the whole page width
                        ' is filled from the point where the page's left edge falls on the part. A
                        ' 3 inch part at -0.5 inch on a 2 inch page at 96 DPI copies source 48 to
                        ' 240 onto 0 to 192.
                        destX = 0
                        destWidth = pageWidthI * metafileGraphics.DpiX
                        srcX = -componentLeftI1 * metafileGraphics.DpiX
                        srcWidth = pageWidthI * metafileGraphics.DpiX
                    ElseIf componentLeftI1 + componentWidthI1 >= pageWidthI Then
                        ' The part crosses only the right edge, so its width is cut by the
                        ' overhang: a 1 inch part at 1.5 inches on a 2 inch page keeps 0.5 inch,
                        ' 48 pixels at 96 DPI, from its left side.
                        destX = componentLeftI1 * metafileGraphics.DpiX
                        destWidth = (componentWidthI1 - (componentLeftI1 + componentWidthI1 - pageWidthI)) * metafileGraphics.DpiX
                        srcX = 0
                        srcWidth = (componentWidthI1 - (componentLeftI1 + componentWidthI1 - pageWidthI)) * metafileGraphics.DpiX
                    ElseIf componentLeftI1 >= 0 Then
                        ' The part lies fully inside the page, so its whole metafile goes to its
                        ' own position.
                        destX = componentLeftI1 * metafileGraphics.DpiX
                        destWidth = componentWidthI1 * metafileGraphics.DpiX
                        srcX = 0
                        srcWidth = componentWidthI1 * metafileGraphics.DpiX
                    Else
                        ' The part crosses only the left edge: a 1 inch part at -0.5 inch on a 2
                        ' inch page at 96 DPI gives destX 0, destWidth 48, srcX 48 and srcWidth
                        ' 48. In every case the source and destination sizes match, so slices are
                        ' copied unscaled.
                        destX = 0
                        destWidth = (componentWidthI1 + componentLeftI1) * metafileGraphics.DpiX
                        srcX = -componentLeftI1 * metafileGraphics.DpiX
                        srcWidth = (componentWidthI1 + componentLeftI1) * metafileGraphics.DpiX
                    End If

                    'top or bottom
                    'reject if entirely around
                    If componentTopI1 >= pageHeightI Or componentTopI1 + componentHeightI1 <= 0 Then
                        ' The same tests are applied vertically with the Y DPI. A part that is off
                        ' the page vertically is skipped even after its horizontal slice has been
                        ' worked out.
                        GoTo ContinueLoop
                    End If

                    'crossing either top or bottom
                    If componentTopI1 + componentHeightI1 >= pageHeightI And componentTopI1 < 0 Then
                        destY = 0
                        destHeight = pageHeightI * metafileGraphics.DpiY
                        srcY = -componentTopI1 * metafileGraphics.DpiY
                        srcHeight = pageHeightI * metafileGraphics.DpiY
                    ElseIf componentTopI1 + componentHeightI1 >= pageHeightI Then
                        destY = componentTopI1 * metafileGraphics.DpiY
                        destHeight = (componentHeightI1 - (componentTopI1 + componentHeightI1 - pageHeightI)) * metafileGraphics.DpiY
                        srcY = 0
                        srcHeight = (componentHeightI1 - (componentTopI1 + componentHeightI1 - pageHeightI)) * metafileGraphics.DpiY
                    ElseIf componentTopI1 >= 0 Then
                        destY = componentTopI1 * metafileGraphics.DpiY
                        destHeight = componentHeightI1 * metafileGraphics.DpiY
                        srcY = 0
                        srcHeight = componentHeightI1 * metafileGraphics.DpiY
                    Else
                        destY = 0
                        destHeight = (componentHeightI1 + componentTopI1) * metafileGraphics.DpiY
                        srcY = -componentTopI1 * metafileGraphics.DpiY
                        srcHeight = (componentHeightI1 + componentTopI1) * metafileGraphics.DpiY
                    End If

                    Dim destinationRect As New RectangleF(destX, destY, destWidth, destHeight)
                    Dim sourceRect As RectangleF
                    If TypeOf (ddcomp.DdSubComponent1) Is DDLine Then
                        ' For a line, the source offset also subtracts the bounding rectangle's
                        ' left and top, which matches the shift applied to its position above.
                        sourceRect = New RectangleF(srcX - boundingLinesRect.Left, srcY - boundingLinesRect.Top, srcWidth, srcHeight)
                    Else
                        sourceRect = New RectangleF(srcX, srcY, srcWidth, srcHeight)
                    End If

                    ' Where noMetafileRecording is set, nothing is copied and the finished
                    ' metafile stays empty; drawLabel and paintBackgroundHelper draw the parts
                    ' directly in that case.
                    If Not noMetafileRecording Then metafileGraphics.DrawImage(compMetaFile, destinationRect, sourceRect, GraphicsUnit.Pixel)
                    destinationRect = New RectangleF(Nothing, Nothing, Nothing, Nothing)
                    sourceRect = New RectangleF(Nothing, Nothing, Nothing, Nothing)
                End If

ContinueLoop:
                compTemp = Nothing
            End If
        Next

        ' A metafile's recording is complete only once its Graphics is disposed. The device
        ' context is released afterwards, so the canvas Graphics can be used again.
        metafileGraphics.Dispose()
        tempCanvasGraphics.ReleaseHdc(canvasHdc)
        metafileToUpdate = tempMetafile
        Me.Cursor = Cursors.Default
        Return tempMetafile

L0:
        Debugger.errorOut("DDCanvas:updateMetafile", False, True, 0, Nothing)
    End Function

    ''' <summary>
    ''' Every overload ends in the three-argument version; this one passes Not
    ''' currentMetaFileWithSelected and leaves data refresh on.
    ''' </summary>
    Public Overrides Sub validateSettings()
        Me.validateSettings(Not currentMetaFileWithSelected, False)
    End Sub

    Public Overloads Sub validateSettings(ByVal drawMetafileWithoutSelected As Boolean)
        Me.validateSettings(drawMetafileWithoutSelected, False)
    End Sub

    ''' <summary>
    ''' Rebuilds the canvas metafile and repaints when the metafile is stale, or when the control's
    ''' BackColor differs from labelColor. Unless SkipDataRefresh is set, the cached values of
    ''' linked parts are cleared first, so the rebuild reads fresh data. A canvas whose getCanvas is
    ''' Nothing is left alone.
    ''' </summary>
    Public Overloads Sub validateSettings(ByVal drawMetafileWithoutSelected As Boolean, ByVal SkipDataRefresh As Boolean)
        On Error GoTo L0

        If Me.getCanvas Is Nothing Then
            Exit Sub
        End If

        ' stopPaint is True while the metafile is rebuilt, and is set False again before Refresh
        ' and on the other normal exit.
        Me.stopPaint = True

        ' The argument is replaced by False, so the test below holds whenever
        ' currentMetaFileWithSelected is False or the metafile is invalid. Afterwards
        ' currentMetaFileWithSelected is always True, so the metafile includes selected parts.
        drawMetafileWithoutSelected = False


        If (drawMetafileWithoutSelected = Me.currentMetaFileWithSelected) Or (Me.metaFileValid = False) Then
            metaFileValid = False
            currentMetaFileWithSelected = Not drawMetafileWithoutSelected
        End If

        ' A BackColor that differs from labelColor forces a rebuild even when the metafile is
        ' valid.
        If Me.metaFileValid = False Or Me.BackColor.Equals(Me.labelColor) = False Then
            If SkipDataRefresh = False Then
                For Each CompRef As DDComponent In containedDDComponents()
                    If TypeOf CompRef.DdSubComponent1 Is DDLinkedSubComponent Then
                        CType(CompRef.DdSubComponent1, DDLinkedSubComponent).invalidateCachedLinkedDataValues()
                    End If
                Next
            End If

            ' updateMetaFile sets metaFileValid, so a later call with nothing changed skips this
            ' block.
            updateMetaFile()
            stopPaint = False
            Me.Refresh()
        End If
        stopPaint = False
        Exit Sub
L0:
        Debugger.errorOut("DDCanvas:validateSettings", False, True, 0, Nothing)
    End Sub




    ''' <summary>
    ''' While this is True, updateBackground returns at once, so changes made in that time reach the
    ''' background only when the suspension ends.
    ''' </summary>
    Public Property SuspendBackgroundUpdates() As Boolean
        Get
            Return suspendingUpdateBackground
        End Get
        Set(ByVal Value As Boolean)
            ' Ending a suspension forces an immediate background update to cover changes skipped
            ' while suspended. Ending one when none is running does nothing.
            If Value Then
                ' The wait cursor set here is put back by updateMetaFileHelper at the end of the
                ' rebuild that ending the suspension triggers.
                Me.Cursor = Cursors.WaitCursor
                suspendingUpdateBackground = True
            ElseIf suspendingUpdateBackground Then
                suspendingUpdateBackground = False
                updateBackground(True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds the background metafile and repaints the design-view background into a bitmap of
    ''' the control's size, which is copied into mBackGroundBMP and mDoubleBackGroundBMP. The
    ''' repaint happens when forced, when no background bitmap exists, or when the canvas metafile
    ''' is invalid. Nothing happens while updates are suspended, without a parent component, or at
    ''' zero width or height, which a Bitmap cannot have. forceNow also repaints the control at the
    ''' end.
    ''' </summary>
    Public Sub updateBackground(Optional ByVal forceNow As Boolean = False, Optional ByVal DXReset As Boolean = False)
        If suspendingUpdateBackground Then
            Exit Sub
        End If
        If Me.ParentDDComponent Is Nothing Then
            Exit Sub
        End If
        If Me.Width = 0 Or Me.Height = 0 Then
            Exit Sub
        End If
        ' The background metafile is rebuilt on every call that passes the guards, even when the
        ' bitmap below is not repainted.
        getBackgroundMetaFile(True)
        If forceNow Or (mBackGroundBMP Is Nothing) Or (metaFileValid = False) Then
            paintingBackground = True
            ' tmpBackGroundBMP is reused between calls and reallocated only when the control's
            ' size has changed. It is 24-bit RGB, with no alpha channel.
            If tmpBackGroundBMP Is Nothing Then
                tmpBackGroundBMP = New Bitmap(Me.Width, Me.Height, PixelFormat.Format24bppRgb)
            Else

                Try

                    'remove a bug when the bmp has zero width or height
                    If Me.Width <> tmpBackGroundBMP.Width Or Me.Height <> tmpBackGroundBMP.Height Then

                        tmpBackGroundBMP.Dispose()
                        tmpBackGroundBMP = New Bitmap(Me.Width, Me.Height, PixelFormat.Format24bppRgb)
                    End If
                Catch
                    'dispose of tmpBackGroundBmp and set it to nothing
                    If Not tmpBackGroundBMP Is Nothing Then
                        ' If checking or reallocating the bitmap throws, the buffer is dropped and
                        ' the update stops, leaving the previous background bitmaps in place.
                        tmpBackGroundBMP.Dispose()
                    End If
                    tmpBackGroundBMP = Nothing
                    Exit Sub
                End Try

            End If

            Dim backgroundGraphics As Graphics = Graphics.FromImage(tmpBackGroundBMP)
            paintBackgroundHelper(backgroundGraphics, backgroundGraphics.DpiX, backgroundGraphics.DpiY)
            backgroundGraphics.Dispose()
            backgroundGraphics = Nothing

            If Not mBackGroundBMP Is Nothing Then
                mBackGroundBMP.Dispose()
            End If
            mBackGroundBMP = Nothing
            ' Each field gets its own clone, so disposing one leaves the other and
            ' tmpBackGroundBMP intact; the old bitmaps are disposed before they are replaced.
            Me.mBackGroundBMP = CType(tmpBackGroundBMP.Clone, Bitmap)
            If Not mDoubleBackGroundBMP Is Nothing Then
                mDoubleBackGroundBMP.Dispose()
            End If
            mDoubleBackGroundBMP = Nothing
            Me.mDoubleBackGroundBMP = CType(tmpBackGroundBMP.Clone, Bitmap)

            If Not canvasOffscreenGraphicsGDI Is Nothing Then
                canvasOffscreenGraphicsGDI.Dispose()
                canvasOffscreenGraphicsGDI = Nothing
            End If


            mChangeBackground = False
            paintingBackground = False
        End If
        If forceNow Then Me.Refresh()
    End Sub
    ''' <summary>
    ''' Paints the design view in pixels at the current zoom and scroll. It draws the label colour
    ''' and a grey surround outside the printable part of the label when a printer is known. It then
    ''' adds grid lines, the label contents from the background metafile or drawn directly, and
    ''' possibly a DEMO mark. dpix and dpiy size the label drawing; everything else uses
    ''' backgroundGraphics's own DPI.
    ''' </summary>
    Private Sub paintBackgroundHelper(ByVal backgroundGraphics As Graphics, ByVal dpix As Single, ByVal dpiy As Single)
        'construct the background
        backgroundGraphics.PageUnit = GraphicsUnit.Pixel
        Dim bs As Imaging.Metafile

        Dim canvasZoom As Single = Me.Zoom
        backgroundGraphics.Clear(labelColor)

        Dim gPath As Drawing2D.GraphicsPath

        ' These two printer names mean there is no usable printer; in that case the whole control
        ' gets labelColor and no printable area is outlined.
        If Not OwnerLabelComponent.PrintingLayout.cachedPrintSettings_PrinterName = "<no default printer>" And Not OwnerLabelComponent.PrintingLayout.cachedPrintSettings_PrinterName = "Default printer is not set." Then
            ' The path holds both the whole control and the printable label rectangle. FillPath
            ' uses the path's default alternate fill mode, so only the area between them turns
            ' grey and the printable rectangle keeps labelColor.
            gPath = New Drawing2D.GraphicsPath
            gPath.AddRectangle(New RectangleF(0, 0, Me.Width, Me.Height))

            Dim SpaceBetweenLabels As Single = 30
            Dim printBounds, innerBounds As RectangleF
            Dim labelWidth, labelheight As Single 'labelWidth includes unprintable margin

            Dim labelLeft, labelTop, labelsHorBottom, labelsVertRight As Single
            With OwnerLabelComponent.PrintingLayout

                ' Printer margins are held in thousandths of an inch. When the printer's minimum
                ' left margin is wider than the stock's, labelLeft is the strip the printer cannot
                ' reach: a minimum of 250 (0.25 inch, 18 points) against a 9 point stock margin
                ' gives 9 points.
                If RulerConverter.UnitsToPoints(.minLeftMargin / 1000, supportedUnits.inch) > .LabelStockDefinition.MarginLeft Then
                    labelLeft = RulerConverter.UnitsToPoints(.minLeftMargin / 1000, supportedUnits.inch) - .LabelStockDefinition.MarginLeft
                Else
                    labelLeft = 0
                End If

                ' On thermal printers no top strip is taken off.
                If .isThermalPrinter = False And RulerConverter.UnitsToPoints(.minTopMargin / 1000.0!, supportedUnits.inch) > .LabelStockDefinition.MarginTop Then
                    labelTop = RulerConverter.UnitsToPoints(.minTopMargin / 1000.0!, supportedUnits.inch) - .LabelStockDefinition.MarginTop
                Else
                    labelTop = 0
                End If
                If RulerConverter.UnitsToPoints((.PrintableAreaWidth - .minRightMargin) / 1000.0!, supportedUnits.inch) < .LabelStockDefinition.PaperWidth - .LabelStockDefinition.MarginRight Then
                    Dim paperPrintableWidth As Single = RulerConverter.UnitsToPoints((.PrintableAreaWidth - .minRightMargin) / 1000.0!, supportedUnits.inch)
                    ' The bracket is how far the printable right edge lies beyond the last column
                    ' of labels, negative when it cuts into them. A right edge at 534 points, two
                    ' 261 point columns 9 points apart and a 9 point left margin give 534 - 9 -
                    ' 522 - 9 = -6. With labelLeft 0 the printable width is then 255 points.
                    labelsHorBottom = componentWidth + (paperPrintableWidth - .LabelStockDefinition.horizontalSpacing * (.LabelStockDefinition.ColsPerPage - 1) - componentWidth * .LabelStockDefinition.ColsPerPage - .LabelStockDefinition.MarginLeft) - labelLeft
                Else
                    labelsHorBottom = componentWidth - labelLeft
                End If
                Dim paperPrintableHeight As Single
                ' Without a current paper size, the printer's printable height is used; a
                ' PaperSize height is in hundredths of an inch.
                If .CurrentPaperSize Is Nothing Then
                    paperPrintableHeight = RulerConverter.UnitsToPoints(.PrintableAreaHeight / 1000.0!, supportedUnits.inch)
                Else
                    paperPrintableHeight = RulerConverter.UnitsToPoints(.CurrentPaperSize.Height / 100.0!, supportedUnits.inch)
                End If
                If .isThermalPrinter = False And paperPrintableHeight - RulerConverter.UnitsToPoints(.minBottomMargin / 1000.0!, supportedUnits.inch) < .LabelStockDefinition.PaperHeight - .LabelStockDefinition.MarginBottom Then
                    ' The same calculation is made vertically over the rows, with the printer's
                    ' bottom margin taken off the paper height first.
                    labelsVertRight = componentHeight + paperPrintableHeight - RulerConverter.UnitsToPoints(.minBottomMargin / 1000.0!, supportedUnits.inch) - .LabelStockDefinition.verticalSpacing * (.LabelStockDefinition.RowsPerPage - 1) - componentHeight * .LabelStockDefinition.RowsPerPage - .LabelStockDefinition.MarginTop - labelTop
                Else
                    labelsVertRight = componentHeight - labelTop
                End If

            End With


            ' Points become pixels at the zoom, and the scroll position is then subtracted, so the
            ' outline moves with the scrolled view.
            Dim labelLeftPix As Single = RulerConverter.PointsToUnits(labelLeft, supportedUnits.inch) * backgroundGraphics.DpiX * canvasZoom - DesignSpaceParent.HScrollBar1.Value
            Dim labelWidthPix As Single = RulerConverter.PointsToUnits(labelsHorBottom, supportedUnits.inch) * backgroundGraphics.DpiY * canvasZoom
            Dim labelTopPix As Single = RulerConverter.PointsToUnits(labelTop, supportedUnits.inch) * backgroundGraphics.DpiX * canvasZoom - DesignSpaceParent.VScrollBar1.Value
            Dim labelHeightPix As Single = RulerConverter.PointsToUnits(labelsVertRight, supportedUnits.inch) * backgroundGraphics.DpiY * canvasZoom

            ' A printable size of zero or less adds no inner rectangle, which leaves the whole
            ' control grey.
            If labelHeightPix > 0 And labelWidthPix > 0 Then
                Dim labelRectangle As New RectangleF(labelLeftPix, labelTopPix, labelWidthPix, labelHeightPix)
                gPath.AddRectangle(labelRectangle)
            End If

            backgroundGraphics.FillPath(New SolidBrush(Color.LightGray), gPath)
            gPath.Dispose()
            gPath = Nothing

        Else
            backgroundGraphics.FillRectangle(New SolidBrush(labelColor), 0, 0, MyBase.Width, MyBase.Height)
        End If

        'draw grid here:
        Dim offsetX As Single = UnitConverter.PointsToUnits(mDesignSpace.ScrollX_Offset_pts, supportedUnits.inch) * backgroundGraphics.DpiX
        ' Both scroll offsets are converted from points to unzoomed pixels; every use below
        ' multiplies them by the zoom.
        Dim offsetY As Single = UnitConverter.PointsToUnits(mDesignSpace.ScrollY_Offset_pts, supportedUnits.inch) * backgroundGraphics.DpiY
        If showGridLines Then
            Dim increment As Single
            ' Grid spacing is 1 cm or a quarter inch in unzoomed pixels, so 96 DPI gives about
            ' 37.8 or 24 pixels.
            If Units = supportedUnits.cm Then
                increment = backgroundGraphics.DpiX / 2.54!
            ElseIf Units = supportedUnits.inch Then
                increment = backgroundGraphics.DpiX / 4
            End If
            Dim pen1 As New Pen(New SolidBrush(Color.LightGray))
            Dim x As Single = increment
            ' Lines start one step in and run until past the scrolled right edge. Each line is
            ' shifted left by the zoomed scroll offset, so lines scrolled past the left edge fall
            ' at negative x and are not seen.
            While x < (Me.Width + offsetX * canvasZoom)
                backgroundGraphics.DrawLine(pen1, x - offsetX * canvasZoom, 0, x - offsetX * canvasZoom, Me.Height)
                x += increment
            End While
            If Units = supportedUnits.cm Then
                increment = backgroundGraphics.DpiY / 2.54!
            ElseIf Units = supportedUnits.inch Then
                increment = backgroundGraphics.DpiY / 4
            End If
            x = increment
            While (x < Me.Height + offsetY * canvasZoom)
                backgroundGraphics.DrawLine(pen1, 0, x - offsetY * canvasZoom, Me.Width, x - offsetY * canvasZoom)
                x += increment
            End While

            pen1.Dispose()
            pen1 = Nothing
        End If

        bs = getBackgroundMetaFile()
        If Not bs Is Nothing Then

            backgroundGraphics.PageUnit = GraphicsUnit.Pixel
            ' This is the label's size in unzoomed pixels at the given DPI; the zoom is applied
            ' when it is drawn.
            Dim drawWidth As Single = (RulerConverter.PointsToUnits(Me.componentWidth, supportedUnits.inch) * dpix)
            Dim drawHeight As Single = RulerConverter.PointsToUnits(Me.componentHeight, supportedUnits.inch) * dpiy

            'The metafile is drawn from 0 to infinity (width and height) based on the scroll position.
            If noMetafileRecording Then
                ' The parts draw themselves where the metafile would have put them: zoomed,
                ' scrolled and cut at the label's edges. The cut is set in pixels before the
                ' zoom, as libgdiplus works a clip out again in the page unit of the moment when
                ' a part changes the transform, and the parts draw in pixels.
                backgroundGraphics.SetClip(New RectangleF(-offsetX * canvasZoom, -offsetY * canvasZoom, drawWidth * canvasZoom, drawHeight * canvasZoom))
                backgroundGraphics.PageUnit = GraphicsUnit.Point
                backgroundGraphics.ScaleTransform(canvasZoom, canvasZoom)
                ' The offsets are the negated scroll position in points, which under the zoom
                ' transform matches the -offsetX * canvasZoom placement used by the metafile
                ' branch.
                drawPartsDirectly(backgroundGraphics, -mDesignSpace.ScrollX_Offset_pts, -mDesignSpace.ScrollY_Offset_pts)
                backgroundGraphics.ResetClip()
                ' The clip and transform are reset so the DEMO mark below is drawn in plain
                ' pixels.
                backgroundGraphics.ResetTransform()
            Else
                ' The metafile is drawn at the zoomed scroll offset and its size is scaled about
                ' one pixel, so a 192 pixel wide label at zoom 2 is drawn 383 pixels wide.
                backgroundGraphics.DrawImage(bs, -offsetX * canvasZoom, -offsetY * canvasZoom, (drawWidth - 1) * Me.Zoom + 1, (drawHeight - 1) * Zoom + 1)
            End If

        Else

            ' When there is no background metafile but parts exist, a prompt is drawn in place of
            ' the label.
            If layeredDDComponents.Count > 0 Then
                backgroundGraphics.DrawString("Click Screen to Refresh", New Font("Arial", 12), New SolidBrush(Color.Black), 0, 0)
            End If
        End If

        backgroundGraphics.PageUnit = GraphicsUnit.Pixel
        ' In the design view the mark appears for labels whose number leaves remainder 2 when
        ' divided by 4. It is centred on the control and moves with the scroll.
        If currentLabelNumber Mod 4 = 2 Then
            Dim DemoFont As New Font("Arial", 24, FontStyle.Bold)
            Dim DemoStringSize As SizeF = backgroundGraphics.MeasureString("DEMO", DemoFont)
            backgroundGraphics.DrawString("DEMO", DemoFont, Brushes.Black, CSng(CInt(((Me.Width - DemoStringSize.Width) / 2.0!) - offsetX * canvasZoom)), CSng(CInt(((Me.Height - DemoStringSize.Height) / 2.0!))) - offsetY * canvasZoom)
        End If


    End Sub

    ''' <summary>
    ''' Copies the prebuilt background bitmap to the control at the origin without scaling, then
    ''' redraws the selection handles on top. Painting is skipped while skipPaint, Debugger.Erroring
    ''' or zooming is set. If no background bitmap exists yet, DrawImage throws and the handler
    ''' reports the error.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal pevent As PaintEventArgs)
        On Error GoTo L0
        If skipPaint Or Debugger.Erroring Then Exit Sub
        If zooming Then
            Exit Sub

        End If
        pevent.Graphics.DrawImage(mBackGroundBMP, 0, 0)
        Me.refreshSelectedHandles()
        Exit Sub
L0:
        ' The flag is cleared so a failed paint does not leave the canvas marked as painting its
        ' background.
        Me.paintingBackground = False
        Debugger.errorOut("DDCanvas:OnPaintBackground" & Err.Erl, False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Only marks the canvas as loaded.
    ''' </summary>
    Private Sub DDCanvas_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error GoTo L0
        loaded = True
        Exit Sub
L0:
        errorOut("DDCanvas:DDCanvas_Load", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Reports the pointer position in label points: pixels divided by the DPI give inches, inches
    ''' become points, and dividing by the zoom removes the magnification. For example, 96 pixels at
    ''' 96 DPI and zoom 2 give 36 points. The sender is cast to DDSubComponent to pass its position
    ''' along.
    ''' </summary>
    Private Sub containedComponent_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        On Error GoTo L0
        Dim tempCanvasGraphics As Graphics = Me.getCanvasGraphicsGDI
        Dim containedX As Single = RulerConverter.UnitsToPoints((e.X / tempCanvasGraphics.DpiX), supportedUnits.inch)
        Dim containedY As Single = RulerConverter.UnitsToPoints((e.Y / tempCanvasGraphics.DpiY), supportedUnits.inch)
        RaiseEvent MouseMovingInCanvas(containedX / Zoom, containedY / Zoom, CType(sender, DDSubComponent).componentLeft, CType(sender, DDSubComponent).componentTop, True)

        Exit Sub
L0:
        Debugger.errorOut("DDCanvas:containedComponent_MouseMove", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Redraws the handles of every selected component on the canvas Graphics; an exception from
    ''' any component silently ends the loop.
    ''' </summary>
    Public Sub refreshSelectedHandles()
        Dim tempGraphics As Graphics = Me.getCanvasGraphicsGDI
        Try
            Dim ddcomp As DDComponent
            For Each ddcomp In selectedDDComponents()
                ddcomp.refreshHandles(tempGraphics, False)
            Next
            Return
        Catch
        End Try
    End Sub

    Public ReadOnly Property undoListCount() As Integer
        Get
            Return undoList.Count
        End Get
    End Property

    Public ReadOnly Property redoListCount() As Integer
        Get
            Return redoList.Count
        End Get
    End Property

    ''' <summary>
    ''' Records the current layer order as an undo step and empties the redo list. It then refreshes
    ''' through a background update, CanvasStateChange, and validateSettings without a data refresh.
    ''' Nothing is recorded while skipUndoAdditions is set.
    ''' </summary>
    Public Sub saveOrdering()
        On Error GoTo L0
        If skipUndoAdditions Then Exit Sub

        Dim newUndoRedoItem As undoRedoItem = New undoRedoItem
        newUndoRedoItem.actionType = actionTypes.canvasOrderChanged

        newUndoRedoItem.undoRedoItems = layeredDDComponents

        undoList.Add(newUndoRedoItem)
        Dim i As Integer
        ' Removing the first item once per entry empties the redo list; three entries take three
        ' passes.
        For i = 0 To redoList.Count - 1
            redoList.Remove(1)
        Next
        updateBackground()
        RaiseEvent CanvasStateChange()


        validateSettings(False, True)
        Exit Sub
L0:
        Debugger.errorOut("DDCanvas:saveComponentsState", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Records one undo step holding a sub-step for each given subcomponent, each with its full
    ''' blueprint and componentID and tagged individualAction. The redo list is then cleared and the
    ''' canvas refreshed as in saveOrdering. Every item in the collection is cast to DDSubComponent
    ''' by the loop.
    ''' </summary>
    Public Sub saveComponentsState(ByVal DDSubComponents As ICollection, Optional ByVal individualAction As actionTypes = actionTypes.canvasChangeDDComponentState)
        On Error GoTo L0
        If skipUndoAdditions Then Exit Sub

        Dim newUndoRedoItem As undoRedoItem = New undoRedoItem
        newUndoRedoItem.actionType = actionTypes.canvasChangeDDComponentsState

        newUndoRedoItem.undoRedoItems = New Collection

        Dim newUndoRedoSubItem As undoRedoItem
        Dim SC As DDSubComponent
        For Each SC In DDSubComponents
            newUndoRedoSubItem = New undoRedoItem
            newUndoRedoSubItem.actionType = individualAction
            newUndoRedoSubItem.changeDefinition = SC.fullBluePrint(False)
            newUndoRedoSubItem.componentID = SC.componentID
            newUndoRedoItem.undoRedoItems.Add(newUndoRedoSubItem)
        Next


        undoList.Add(newUndoRedoItem)
        Dim i As Integer
        For i = 0 To redoList.Count - 1
            redoList.Remove(1)
        Next
        updateBackground()
        RaiseEvent CanvasStateChange()


        validateSettings(False, True)
        Exit Sub
L0:
        Debugger.errorOut("DDCanvas:saveComponentsState", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Records a single subcomponent through stateChange and then empties the redo list; no
    ''' background update or CanvasStateChange is raised here.
    ''' </summary>
    Public Sub saveComponentState(ByVal srcSC As DDSubComponent)
        On Error GoTo L0
        If skipUndoAdditions Then Exit Sub

        stateChange(srcSC.componentID, actionTypes.canvasChangeDDComponentState, srcSC.fullBluePrint(False))

        Dim i As Integer
        For i = 0 To redoList.Count - 1
            redoList.Remove(1)
        Next

        Exit Sub
L0:
        Debugger.errorOut("DDCanvas:saveComponentState", False, True, 0, Nothing)
    End Sub


    ''' <summary>
    ''' Takes a snapshot of the whole design space as XML, built on an element named Document in a
    ''' new XmlDocument; saveExternalDataSourceState records this snapshot.
    ''' </summary>
    Public Sub cacheCurrentBlueprint()
        cachedBlueprint = DesignSpaceParent.bluePrint(New XmlDocument().CreateNode(XmlNodeType.Element, "Document", ""), True, "")
    End Sub

    ''' <summary>
    ''' Records the cached blueprint as an undo step for an external data change. The step is
    ''' skipped when the LinkedData nodes of the cached blueprint, joined as XML text, equal those
    ''' of the latest undo step, which sits at index Count. As a result, repeated saves with the
    ''' same data add nothing. The redo list is left untouched.
    ''' </summary>
    Public Sub saveExternalDataSourceState()
        On Error GoTo L0
        If skipUndoAdditions Then Exit Sub

        If cachedBlueprint Is Nothing Then
            Exit Sub
        End If

        Dim newUndoRedoItem As undoRedoItem = New undoRedoItem
        newUndoRedoItem.actionType = actionTypes.canvasAddExternalData

        saveComponentIDs = True
        newUndoRedoItem.changeDefinition = Me.cachedBlueprint
        saveComponentIDs = False
        newUndoRedoItem.componentID = Me.componentID

        If undoList.Count > 0 Then
            If Not DirectCast(undoList(undoList.Count), undoRedoItem).changeDefinition Is Nothing Then
                Dim existingLinkedData As String = ""
                For Each linkedDataNode As XmlNode In DirectCast(undoList(undoList.Count), undoRedoItem).changeDefinition.SelectNodes("/DesignSpace/LinkedData")
                    existingLinkedData += linkedDataNode.OuterXml
                Next
                Dim newlinkedData As String = ""
                For Each linkedDataNode As XmlNode In newUndoRedoItem.changeDefinition.SelectNodes("/DesignSpace/LinkedData")
                    newlinkedData += linkedDataNode.OuterXml
                Next
                If existingLinkedData = newlinkedData Then
                    Exit Sub
                End If
            End If
        End If

        undoList.Add(newUndoRedoItem)
        updateBackground()
        RaiseEvent CanvasStateChange()

        Exit Sub
L0:
        Debugger.errorOut("DDCanvas:saveComponentState", False, True, 0, Nothing)
        ' The error path also resets saveComponentIDs, which the normal path resets straight after
        ' the assignment.
        Me.saveComponentIDs = False
    End Sub

End Class
