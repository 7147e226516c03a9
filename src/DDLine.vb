Option Explicit On
Imports System.Xml
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Public Class DDLine

#Region "Instance Variables"

    'declare variables used in the properties
    Private mLineColor As Color
    ''' <summary>
    ''' These fields are public and bypass the property setters, so writing them moves no handles
    ''' and does not invalidate the preview.
    ''' </summary>
    Public mlineThickness As Single
    Public mlineAngle As Single

#End Region

#Region "Constants"

    Private Const mNodeName As String = "Line"

#End Region

#Region "Private Variables"

    ''' <summary>
    ''' True only while updateMetaFile draws the preview.
    ''' </summary>
    Private cropDrawing As Boolean
    Private propertyWindow_DDSubComponent As frmDDLine

#End Region

#Region "Properties"

#Region "Mutator Properties"

    '*************************************************************************************************
    '* Procedure: lineThickness 
    '* Written:   7/24/07*   
    '* Arguments: Single
    '* Returns:   Single
    '* Notes:     This property gets the thickness of the line.
    '* Modified:
    '""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""
    Public Property lineThickness() As Single
        Get
            Return mlineThickness
        End Get
        Set(ByVal value As Single)
            ' Zero becomes 1 so the line stays visible. Negative values pass through unchanged.
            If value = 0 Then value = 1
            'we can easily make the metafile look ok by allowing it to scale to any aspect ratio
            'all we do to accomplish this is make the metafile smaller than the minimum width or minimum height
            If mlineThickness <> value Then
                ' The minimum size follows the thickness, so the control cannot shrink below one
                ' line width.
                minimumHeight = value
                minimumWidth = value
                mlineThickness = value
                ' Marks the preview stale so validateSettings rebuilds it.
                metaFileValid = False
            End If
        End Set
    End Property
    '*************************************************************************************************
    '* Procedure: lineAngle 
    '* Arguments: Single
    '* Returns:   Single
    '* Notes:     This property gets the angle of the line it is drawn on.
    '* Modified:
    '""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""
    Public Property lineAngle() As Single
        Get
            Return mlineAngle
        End Get
        Set(ByVal value As Single)
            If mlineAngle <> value Then
                mlineAngle = value
                'set the control boxes to right angle 
                With ParentDDComponent
                    Dim radians As Double = value * Math.PI / 180.0

                    Dim g As Graphics = Me.CreateGraphics
                    Dim bottomLeft As New Point
                    Dim bottomRight As New Point
                    Dim topLeft As New Point
                    Dim topRight As New Point
                    Dim leftMiddle As New Point
                    Dim rightMiddle As New Point
                    Dim topMiddle As New Point
                    Dim bottomMiddle As New Point

                    Dim x As Integer, y As Integer
                    If locationToUpdateOnNextDrawing Is Nothing Then
                        x = Left
                        y = Top
                    Else
                        ' A pending location in points is converted to pixels at the current zoom.
                        ' For example, 72 points is 1 inch, which is 96 pixels at 96 DPI and zoom
                        ' 1, minus the handle size.
                        x = CInt((UnitConverter.PointsToUnits(locationToUpdateOnNextDrawing.X, supportedUnits.inch) * g.DpiX * Zoom) - .tlDD.Width)
                        y = CInt((UnitConverter.PointsToUnits(locationToUpdateOnNextDrawing.Y, supportedUnits.inch) * g.DpiY * Zoom) - .tlDD.Height)
                    End If
                    Dim width As Integer, height As Integer
                    If sizeToUpdateOnNextDrawing Is Nothing Then
                        ' Adds the handle size so the handles sit outside the component area.
                        width = CInt((UnitConverter.PointsToUnits(componentWidth, supportedUnits.inch) * g.DpiX * Zoom)) + .tlDD.Width
                        height = CInt((UnitConverter.PointsToUnits(componentHeight, supportedUnits.inch) * g.DpiY * Zoom)) + .tlDD.Height
                    Else
                        width = CInt((UnitConverter.PointsToUnits(sizeToUpdateOnNextDrawing.Width, supportedUnits.inch) * g.DpiX * Zoom)) + .tlDD.Width
                        height = CInt((UnitConverter.PointsToUnits(sizeToUpdateOnNextDrawing.Height, supportedUnits.inch) * g.DpiY * Zoom)) + .tlDD.Height
                    End If
                    ' Corner positions: topLeft is (x, y), topRight is (x + width, y),
                    ' bottomLeft is (x, y + height), bottomRight is (x + width, y + height).
                    topLeft = New Point(x, y)
                    topRight = New Point(x + width, y)
                    bottomLeft = New Point(x, y + height)
                    bottomRight = New Point(x + width, y + height)

                    ' Edge midpoints, used by the near-vertical and near-horizontal cases.
                    leftMiddle = New Point(x, y + height \ 2)
                    rightMiddle = New Point(x + width, y + height \ 2)
                    topMiddle = New Point(x + width \ 2, y)
                    bottomMiddle = New Point(x + width \ 2, y + height)

                    ' The graphics object was only needed for DpiX and DpiY.
                    g.Dispose()
                    ' Near-vertical test. At 89 degrees with componentWidth 72, cos * 72 is about
                    ' 1.26, which is below a thickness of 2. The line then snaps to the middle of
                    ' the top and bottom edges.
                    If Math.Abs(Math.Cos(radians) * componentWidth) < lineThickness Then       'vertical slope
                        'choose origin and end if necessary
                        If (bottomMiddle.X - .originPoint.Left) ^ 2 + (bottomMiddle.Y - .originPoint.Top) ^ 2 < (bottomMiddle.X - .endPoint.Left) ^ 2 + (bottomMiddle.Y - .endPoint.Top) ^ 2 Then  'We need to switch the origin
                            ' The handle already nearer the bottom middle keeps that end, so
                            ' re-setting the angle does not swap origin and end.
                            .originPoint.Location = bottomMiddle
                            .endPoint.Location = topMiddle
                        Else
                            .originPoint.Location = topMiddle
                            .endPoint.Location = bottomMiddle
                        End If
                    ElseIf Math.Abs(Math.Sin(radians) * componentHeight) < lineThickness Then 'horizontal slope

                        'choose origin and end if necessary
                        If (rightMiddle.X - .originPoint.Left) ^ 2 + (rightMiddle.Y - .originPoint.Top) ^ 2 < (rightMiddle.X - .endPoint.Left) ^ 2 + (rightMiddle.Y - .endPoint.Top) ^ 2 Then  'We need to switch the origin
                            ' The handle already nearer the right middle keeps that end.
                            .originPoint.Location = rightMiddle
                            .endPoint.Location = leftMiddle
                        Else
                            .originPoint.Location = leftMiddle
                            .endPoint.Location = rightMiddle
                        End If
                    Else
                        'Top Right Vector
                        If value < 90 And value >= 0 Then
                            .originPoint.Location = bottomLeft
                            .endPoint.Location = topRight
                            'Bottom Right Vector
                        ElseIf (value < 180 And value > 90) Or (value < -180 And value > -270) Then
                            .originPoint.Location = bottomRight
                            .endPoint.Location = topLeft
                            'Bottom Left Vector
                        ElseIf (value < 270 And value > 180) Or (value < -90 And value > -180) Then
                            .originPoint.Location = topRight
                            .endPoint.Location = bottomLeft
                            'Top Left Vector
                        Else
                            ' Every angle not matched above falls here, including -90 to 0, exact
                            ' multiples of 90 and values beyond plus or minus 270.
                            .originPoint.Location = topLeft
                            .endPoint.Location = bottomRight
                        End If
                    End If
                End With
                metaFileValid = False
            End If
        End Set
    End Property

    Public Property lineColor() As Color
        Get
            Return mLineColor
        End Get
        Set(ByVal value As Color)
            ' Compares ARGB values because Color equality also compares the colour's name. A named
            ' colour and an equal unnamed one must not count as a change.
            If mLineColor.ToArgb <> value.ToArgb Then
                mLineColor = value
                metaFileValid = False
            End If
        End Set
    End Property

#End Region
#End Region

#Region "Methods"

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' A new line is black and one point thick. DDLine_Load holds the same colour but is not
        ' joined to Load: Load comes after a saved line is read and would turn it black.
        lineColor = Color.Black
        lineThickness = 1
    End Sub

    '*************************************************************************************************
    '* Procedure: nodeName 
    '* Written:   7/13/07*   
    '* Arguments: None
    '* Returns:   String
    '* Notes:     This functions returns the node name used in the bluePrint.
    '* Modified:
    '""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""
    Public Overrides ReadOnly Property NodeName() As String
        Get
            Return mNodeName
        End Get
    End Property
    '*************************************************************************************************
    '* Procedure: bluePrint 
    '* Arguments: XmlNode, Boolean
    '* Returns:   XmlNode
    '* Notes:     This function contains the settings written to the XML file format.
    '* Modified:
    '""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""
    Public Overrides ReadOnly Property bluePrint(ByVal parentNode As System.Xml.XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As XmlNode
        Get
            On Error GoTo errorHandler
            Dim xmlDoc As XmlDocument = parentNode.OwnerDocument
            Dim child As XmlNode
            Dim tmpNode As XmlNode
            Dim tmpAttribute As XmlAttribute

            'change to the proper doc path
            child = xmlDoc.CreateNode(XmlNodeType.Element, mNodeName, "")

            'add properties to the xml file
            tmpAttribute = xmlDoc.CreateAttribute("LineColor")
            ' Stored as a signed ARGB integer. For example, opaque black is -16777216.
            tmpAttribute.Value = lineColor.ToArgb
            child.Attributes.Append(tmpAttribute)

            tmpAttribute = xmlDoc.CreateAttribute("lineThickness")
            ' A fixed format provider keeps the number text independent of the current culture.
            tmpAttribute.Value = lineThickness.ToString(CI_US)
            child.Attributes.Append(tmpAttribute)


            tmpAttribute = xmlDoc.CreateAttribute("LineAngle")
            tmpAttribute.Value = lineAngle.ToString(CI_US)
            child.Attributes.Append(tmpAttribute)
            xmlDoc = Nothing
            'add to the child
            parentNode.AppendChild(child)
            ' The base class appends its own settings under this node after it is attached. The
            ' return value is not used.
            tmpNode = MyBase.bluePrint(child, True, "")
            Return child

' On failure the property returns Nothing.
errorHandler:
            Debugger.errorOut("DDLine:bluePrint", False, True, 0, Nothing)
        End Get
    End Property
    ''' <summary>
    ''' Reads the Line node the getter writes. The SubComponent child (place and size) is applied
    ''' first, because lineAngle places the end handles from them.
    ''' </summary>
    Public Overrides WriteOnly Property bluePrint() As XmlNode
        Set(ByVal Value As XmlNode)
            On Error GoTo errorHandler
            If UCase(Value.Name) <> UCase(mNodeName) Then
                MsgBox(mNodeName & " was unable to parse " & Value.InnerXml & " FOR " & Value.Name & " NODE")
                Exit Property
            End If
            For Each child As XmlNode In Value.ChildNodes
                If UCase(child.Name) = UCase(MyBase.NodeName) Then
                    MyBase.bluePrint = child
                Else
                    MsgBox(mNodeName & " was unable to parse " & child.OuterXml & " FOR " & child.Name & " NODE")
                End If
            Next
            For Each att As XmlAttribute In Value.Attributes
                Select Case UCase(att.Name)
                    Case "LINECOLOR" : lineColor = Color.FromArgb(CInt(att.Value))
                    Case "LINETHICKNESS" : lineThickness = Convert.ToSingle(att.Value, CI_US)
                    Case "LINEANGLE" : lineAngle = Convert.ToSingle(att.Value, CI_US)
                    Case Else
                        MsgBox("Error: " & mNodeName & "-unknown attribute:" & att.Name)
                End Select
            Next
            metaFileValid = False
            Exit Property
errorHandler:
            Debugger.errorOut("DDLine:bluePrint", False, True, 0, Nothing)
        End Set
    End Property
    '*************************************************************************************************
    '* Procedure: drawSelf 
    '* Arguments: Graphics, Single, Single
    '* Returns:   None
    '* Notes:     This function is used to actually draw the drawing object on the Graphics object.
    '* Modified:
    '""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""
    Public Overrides Sub drawSelf(ByVal g As Graphics, ByVal xOffset As Single, ByVal yOffset As Single, ByVal printing As Boolean)
        On Error GoTo errorHandler
        Dim width As Single, height As Single, thickness As Single


        ' The caller's smoothing mode is saved here. It is switched to AntiAlias only just before
        ' the line is drawn, and restored after drawing.
        Dim tmpSmoothMode As System.Drawing.Drawing2D.SmoothingMode = g.SmoothingMode

        Dim tmpPageUnit As GraphicsUnit = g.PageUnit
        'Set page unit to pixels for simpler conversions
        If g.PageUnit = GraphicsUnit.Pixel Then
            'ok, we don't need to do anything
        ElseIf g.PageUnit = Drawing.GraphicsUnit.Point Then
            ' Points to pixels. For example, 36 points at 96 DPI is 36 / 72 * 96 = 48.
            g.PageUnit = GraphicsUnit.Pixel
            xOffset = RulerConverter.PointsToUnits(xOffset, supportedUnits.inch) * g.DpiX
            yOffset = RulerConverter.PointsToUnits(yOffset, supportedUnits.inch) * g.DpiY
        ElseIf g.PageUnit = System.Drawing.GraphicsUnit.Display Then
            g.PageUnit = GraphicsUnit.Pixel
            'convert the page unit to points because the ruler works in points
            xOffset = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(xOffset, supportedUnits.display), supportedUnits.inch) * g.DpiX
            yOffset = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(yOffset, supportedUnits.display), supportedUnits.inch) * g.DpiY
        Else
            ' Any other page unit draws nothing.
            MsgBox("Error: drawSelf does not support grapics with pageUnits of type: " & g.PageUnit)
            Return
        End If

        'convert the component size to pixels
        width = RulerConverter.PointsToUnits(componentWidth, supportedUnits.inch) * g.DpiX
        height = RulerConverter.PointsToUnits(componentHeight, supportedUnits.inch) * g.DpiY
        ' Thickness uses DpiY for both directions.
        thickness = RulerConverter.PointsToUnits(lineThickness, supportedUnits.inch) * g.DpiY

        Dim xOffsetStart As Single 'the starting point for drawing
        Dim xOffsetEnd As Single   'the end point for drawing
        Dim yOffsetStart As Single
        Dim yOffsetEnd As Single
        'This code creates a line drawing
        With ParentDDComponent
            Dim leftTop As DDControlHandles     'This is the control point that is nearest to the leftmost edge of the component bounding rectangle
            Dim rightBottom As DDControlHandles     'This is the control point that is furthest from the leftmost edge of the component bounding rectangle

            ' Without both handles there is nothing to draw.
            If .originPoint Is Nothing Or .endPoint Is Nothing Then
                g.PageUnit = tmpPageUnit
                Return
            End If

            If isVertical() Then
                'This means we can simply use the left or right edges
                xOffsetStart = -thickness / 2
                xOffsetEnd = -thickness / 2
                yOffsetStart = 0
                yOffsetEnd = height
            ElseIf isHorizontal() Then
                'This means we can simply use the top or bottom edges
                xOffsetStart = 0
                xOffsetEnd = width
                yOffsetStart = -thickness / 2
                yOffsetEnd = -thickness / 2
            Else
                'Warning, math is required!
                If .originPoint.Left <= .endPoint.Left Then
                    ' The leftmost handle becomes the start, so the diagonal is always drawn left
                    ' to right.
                    leftTop = .originPoint
                    rightBottom = .endPoint
                Else
                    leftTop = .endPoint
                    rightBottom = .originPoint
                End If

                ' A leftmost handle that is higher on screen means the line falls from the
                ' top-left corner to the bottom-right. Otherwise it runs from the bottom-left to
                ' the top-right.
                If leftTop.Top <= rightBottom.Top Then
                    xOffsetStart = 0
                    yOffsetStart = 0

                    xOffsetEnd = width
                    yOffsetEnd = height
                Else
                    xOffsetStart = 0
                    yOffsetStart = height

                    xOffsetEnd = width
                    yOffsetEnd = 0
                End If
            End If
        End With

        'double check to see that the values are on the canvas
        If cropDrawing Then
            ' Clamping applies only while updateMetaFile draws, because cropDrawing is set only
            ' there.
            If xOffsetStart > getCanvas.Width Then xOffsetStart = getCanvas.Width
            If xOffsetEnd > getCanvas.Width Then xOffsetEnd = getCanvas.Width
            If xOffsetStart < 0 Then xOffsetStart = 0
            If xOffsetEnd < 0 Then xOffsetEnd = 0
            If yOffsetStart > getCanvas.Height Then yOffsetStart = getCanvas.Height
            If yOffsetEnd > getCanvas.Height Then yOffsetEnd = getCanvas.Height
            If yOffsetStart < 0 Then yOffsetStart = 0
            If yOffsetEnd < 0 Then yOffsetEnd = 0
        End If
        'draw the line
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        Dim linePen As New Pen(lineColor, thickness)
        g.DrawLine(linePen, xOffset + xOffsetStart, yOffset + yOffsetStart, xOffset + xOffsetEnd, yOffset + yOffsetEnd)
        linePen.Dispose()

        'restore original smoothing mode
        g.SmoothingMode = tmpSmoothMode
        ' Restores the caller's page unit so later drawing on the same Graphics uses its original
        ' units.
        g.PageUnit = tmpPageUnit
        Exit Sub

errorHandler:
        Debugger.errorOut("DDLine:drawSelf", False, True, 0, Nothing)
    End Sub

    ' this function calculates the bounding rectangle for the object
    Public Function getBoundingRectangle(Optional ByVal dpi As Single = 96) As RectangleF
        ' Computes the pixel rectangle that covers the segment between the two handles, widened by
        ' the line thickness. As a side effect it recomputes mlineAngle from the handle positions.
        Dim x As Single
        Dim y As Single
        Dim width As Single
        Dim height As Single
        Dim cathetus As Single
        Dim tangent As Single
        Dim angle As Double
        Dim px As Single
        Dim py As Single
        Dim endX As Single
        Dim endY As Single
        ' l holds the thickness in pixels. For example, 2 points at 96 DPI is 2 / 72 * 96, about
        ' 2.67.
        Dim l As Single
        'Calculate the thickness of the line in pixels
        l = RulerConverter.PointsToUnits(lineThickness, supportedUnits.inch) * dpi

        Dim yScale As Integer = 1
        Try
            If ParentDDComponent.originPoint.Left <= ParentDDComponent.endPoint.Left Then
                px = ParentDDComponent.originPoint.Location.X
                py = ParentDDComponent.originPoint.Location.Y
                endX = ParentDDComponent.endPoint.Location.X
                endY = ParentDDComponent.endPoint.Location.Y
                If ParentDDComponent.originPoint.Top > ParentDDComponent.endPoint.Top Then
                    yScale *= -1
                End If
            Else
                endX = ParentDDComponent.originPoint.Location.X
                endY = ParentDDComponent.originPoint.Location.Y
                px = ParentDDComponent.endPoint.Location.X
                py = ParentDDComponent.endPoint.Location.Y
                If ParentDDComponent.originPoint.Top < ParentDDComponent.endPoint.Top Then
                    yScale *= -1
                End If
            End If

            x = Math.Abs(endX - px)
            y = Math.Abs(endY - py)
            ' Single division does not throw. When both handles share an X the tangent is infinite
            ' and Atan gives pi/2.
            tangent = (endY - py) / (endX - px)
            angle = Math.Atan(tangent)


            ' A handle less than half a handle's size away on one axis snaps the angle to 90 or 0.
            ' The padding below still uses the raw tangent, not this snapped angle.
            If x < ParentDDComponent.endPoint.Width \ 2 Then
                angle = Math.PI / 2
            ElseIf y < ParentDDComponent.endPoint.Height \ 2 Then
                angle = 0
            End If
            ' Angle is positive when the line rises from left to right on screen. Handles at
            ' (0,100) and (100,0) give tangent -1, Atan -45 degrees, yScale -1, so mlineAngle
            ' becomes 45. The field is written directly, so the handles are not moved and the
            ' metafile is not invalidated.
            mlineAngle = yScale * CSng(angle * 180 / Math.PI)
        Catch ex As Exception
            ' Reached when a handle is missing. mlineAngle keeps its previous value.
            angle = Math.PI / 2
        End Try

        ' Half-thickness projected onto each axis. For a falling 45 degree line with l = 4, each
        ' side is about 1.41, so a 100 by 100 segment gives about 102.83 by 102.83.
        cathetus = yScale * CSng(Math.Sin(Math.Atan(tangent)) * l / 2)
        Dim cathetus2 As Single = Math.Cos(Math.Atan(tangent)) * l / 2
        Dim rectX As Single = cathetus
        Dim rectY As Single = cathetus2
        width = x + 2 * cathetus
        height = y + 2 * cathetus2

        ' Keeps the metafile at least 1 by 1 pixel for a zero-length or flattened line.
        If width < 1 Then width = 1
        If height < 1 Then height = 1
        Return New RectangleF(rectX, rectY, width, height)
    End Function

    '*************************************************************************************************
    '* Procedure: updateMetaFile
    '* Arguments: None
    '* Returns:   Metafile
    '* Notes:     This function is used to update the metafile which holds the drawing object icon.
    '* Modified:
    '""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""
    Protected Overrides Function updateMetaFile() As Imaging.Metafile
        On Error GoTo errorHandler
        'again because a line is so thin we should make the metafile slightly larger than it actually should be
        'this makes the drawing quality better we get better quality images with antialiasing (using the highest image quality possible)

        If Not mMetaFile Is Nothing Then
            mMetaFile.Dispose()
        End If

        'Create a temp graphic to get an created Graphics object
        Dim g As Graphics = Me.CreateGraphics()
        Dim hDC As IntPtr = g.GetHdc()
        Dim bounds As RectangleF = Me.getBoundingRectangle()

        ' Negating the bounds' left and top shifts the line padding into view. The extra pixel on
        ' each side absorbs rounding from CInt.
        Dim tmpMetaFile As New Metafile(hDC, New Rectangle(-CInt(bounds.Left), -CInt(bounds.Top), CInt(bounds.Width) + 1, CInt(bounds.Height) + 1), MetafileFrameUnit.Pixel, EmfType.EmfPlusOnly)
        Dim newGraphics As Graphics = Graphics.FromImage(tmpMetaFile)

        ' this will draw the object by itself on the metafile.
        cropDrawing = True
        ' cropDrawing is true only for this call, so normal painting is never clamped.
        Me.drawSelf(newGraphics, 0, 0, False)
        cropDrawing = False
        ' dispose of the graphic object
        newGraphics.Dispose()

        'Release the DC
        g.ReleaseHdc(hDC)
        g.Dispose()
        ' The new metafile replaces the old one, which was disposed above.
        mMetaFile = tmpMetaFile
        metaFileValid = True
        Return tmpMetaFile

errorHandler:
        Debugger.errorOut("DDLine:updateMetaFile", False, True, 0, Nothing)
    End Function
    '*************************************************************************************************
    '* Procedure: validateSettings 
    '* Arguments: None
    '* Returns:   None
    '* Notes:     This function checks to make sure that the metafile is the correct image.
    '* Modified:
    '""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""
    Public Overrides Sub validateSettings()
        On Error GoTo errorHandler
        ' stopPaint blocks painting while the metafile is rebuilt.
        stopPaint = True
        If metaFileValid = False Then
            updateMetaFile()
        End If
        stopPaint = False
        Exit Sub

errorHandler:
        Debugger.errorOut("DDLine:validateSettings", False, True, 0, Nothing)
    End Sub
    '*************************************************************************************************
    '* Procedure: DDLine_Resize 
    '* Arguments: Object, EventArgs
    '* Returns:   None
    '* Notes:     This function is an event handler used when the control is resized.
    '* Modified:
    '""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""
    Private Sub DDLine_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error GoTo errorHandler
        ' stopResize lets callers resize without rebuilding the preview.
        If stopResize Then Exit Sub
        validateSettings()
        Exit Sub

errorHandler:
        Debugger.errorOut("DDLine:DDLine_Resize", False, True, 0, Nothing)
    End Sub
    '*************************************************************************************************
    '* Procedure: DDLine_Load 
    '* Arguments: Object, EventArgs
    '* Returns:   None
    '* Notes:     This event is called when the component loads.
    '* Modified:
    '""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""
    Private Sub DDLine_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo errorHandler
        ' Default colour. The setter also invalidates the preview.
        lineColor = Color.Black
        Exit Sub

errorHandler:
        Debugger.errorOut("DDLine:DDLine_Load", False, True, 0, Nothing)
    End Sub

    Public Function isHorizontal() As Boolean
        If ParentDDComponent Is Nothing Then Return False
        ' Only exact angles count here, unlike the thickness-based tolerance in the lineAngle
        ' setter. For example, 179.9 is drawn by the diagonal branch.
        Select Case lineAngle
            Case 180, -180, 0, 360
                Return True
            Case Else
                Return False
        End Select
    End Function
    Public Function isVertical() As Boolean
        If ParentDDComponent Is Nothing Then Return False
        Select Case lineAngle
            Case 90, -90, 270, -270
                Return True
            Case Else
                Return False
        End Select
    End Function

    'these methods are used to show the property sheet for the object
    '*************************************************************************************************
    '* Procedure: showPropertyWindow 
    '* Arguments: None
    '* Returns:   None
    '* Notes:     This function shows the line property window.
    '* Modified:
    '""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""
    Public Overrides Sub showPropertyWindow()
        On Error GoTo errorHandler
        ' A new dialog is created for each call. It is shown modally, owned by ParentForm.
        propertyWindow_DDSubComponent = New frmDDLine(Me)
        propertyWindow_DDSubComponent.ShowDialog(ParentForm)
        propertyWindow_DDSubComponent.Dispose()
        Exit Sub

errorHandler:
        Debugger.errorOut("DDLine:showPropertyWindow", False, True, 0, Nothing)
    End Sub

#End Region

End Class
