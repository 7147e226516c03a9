' Draws a filled rectangle or ellipse with a solid border as a canvas sub-component. Each property
' setter marks the cached metafile stale only when the value really changes. validateSettings then
' rebuilds it through updateMetaFile, which records drawSelf at the origin. The bluePrint getter
' writes the shape settings as attributes on a Shape element whose child holds the base class
' data, and the setter reads that layout back. drawSelf converts point and display units to pixels
' before building the shape.
Imports System.ComponentModel

Public Class DDShape
	Inherits MidaDex.DDSubComponent
	Private mborderColor As System.Drawing.Color
	Private mShapeColor As System.Drawing.Color
	Private mShapeType As DDShapes
    ''' <summary>
    ''' Border thickness in points; drawSelf converts it to pixels with the horizontal DPI.
    ''' </summary>
    Public mborderwidth As Single
    Public Property borderWidth() As Single
        Get
            borderWidth = mborderwidth
        End Get
        Set(ByVal Value As Single)
            If mborderwidth <> Value Then
                mborderwidth = Value
                metaFileValid = False
            End If
        End Set
    End Property

    Public Property shapeType() As DDShapes
        Get
            shapeType = mShapeType
        End Get
        Set(ByVal Value As DDShapes)
            If mShapeType <> Value Then
                mShapeType = Value
                metaFileValid = False
            End If
        End Set
    End Property

    Public Property borderColor() As System.Drawing.Color
        Get
            borderColor = mborderColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            ' Colors are compared by ARGB value rather than as Color structures, so a named color
            ' and an equal unnamed one, such as Color.Black and FromArgb(255, 0, 0, 0), count as
            ' no change.
            If mborderColor.ToArgb <> (Value.ToArgb) Then
                mborderColor = Value
                metaFileValid = False
            End If
        End Set
    End Property

    Public Property shapeColor() As System.Drawing.Color
        Get
            shapeColor = mShapeColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            If mShapeColor.ToArgb <> (Value.ToArgb) Then
                mShapeColor = Value
                metaFileValid = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' The parameterless form makes a rectangle.
    ''' </summary>
    Public Sub New()
        Me.New(DDShapes.Rectangle)
    End Sub

    Public Sub New(ByVal shapeType As DDShapes)
        MyBase.New()
        InitializeComponent()
        mShapeType = shapeType
        ' Defaults: a 1-point black border around a transparent fill.
        mborderwidth = 1
        mborderColor = Color.Black
        mShapeColor = Color.Transparent
    End Sub

    ''' <summary>
    ''' Element name written by the getter and required by the setter.
    ''' </summary>
    Private Const mNodeName As String = "Shape"

    Public Overrides ReadOnly Property NodeName() As String
        Get
            Return mNodeName
        End Get
    End Property

    ' component Properties
    Public Overrides ReadOnly Property bluePrint(ByVal parentNode As System.Xml.XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As System.Xml.XmlNode
        Get
            ' XML Format:  Info stored in attributes, NOT inner value
            ' Say string s = retNode.InnerXML would be blank
            On Error GoTo errorOut
            Dim retNode As System.Xml.XmlNode
            Dim txtNode As System.Xml.XmlNode
            Dim attribute1 As System.Xml.XmlAttribute
            Dim doc As System.Xml.XmlDocument

            ' The node is created in the parent's document and appended to the parent before the
            ' base is called, so the base writes its own child under this Shape element.
            doc = parentNode.OwnerDocument
            retNode = doc.CreateNode(Xml.XmlNodeType.Element, mNodeName, "")

            attribute1 = doc.CreateAttribute("ShapeType")
            ' Assigning the enum to the string stores its numeric value, which the setter reads
            ' back with CInt.
            attribute1.Value = shapeType
            retNode.Attributes.Append(attribute1)
            attribute1 = doc.CreateAttribute("ShapeColor")
            ' Colors are stored as signed ARGB integers, so opaque black is -16777216 and
            ' Transparent is 16777215.
            attribute1.Value = shapeColor.ToArgb
            retNode.Attributes.Append(attribute1)
            attribute1 = doc.CreateAttribute("BorderColor")
            attribute1.Value = borderColor.ToArgb
            retNode.Attributes.Append(attribute1)
            attribute1 = doc.CreateAttribute("BorderWidth")
            ' The US culture keeps the decimal point stable for Convert.ToSingle in the setter.
            attribute1.Value = borderWidth.ToString(CI_US)
            retNode.Attributes.Append(attribute1)
            doc = Nothing
            parentNode.AppendChild(retNode)

            txtNode = MyBase.bluePrint(retNode, True, "")

            Return retNode
errorOut:
            errorOut("DDShape:bluePrint", False, True, 0, Nothing)
        End Get
    End Property

    ''' <summary>
    ''' Reads the Shape node the getter writes and hands its SubComponent child to the base.
    ''' </summary>
    Public Overrides WriteOnly Property bluePrint() As System.Xml.XmlNode
        Set(ByVal Value As System.Xml.XmlNode)
            On Error GoTo errorOut
            ' Names are compared upper-cased, so case in the XML does not matter.
            If UCase(Value.Name) <> UCase(mNodeName) Then
                MsgBox(mNodeName & " was unable to parse " & Value.InnerXml & " FOR " & Value.Name & " NODE")
                Exit Property
            End If
            ' Values go through the public properties, so each real change marks the metafile
            ' stale. An unknown attribute is reported and the loop continues.
            For Each att As System.Xml.XmlAttribute In Value.Attributes
                Select Case UCase(att.Name)
                    Case "SHAPETYPE" : shapeType = CType(CInt(att.Value), DDShapes)
                    Case "SHAPECOLOR" : shapeColor = Color.FromArgb(CInt(att.Value))
                    Case "BORDERCOLOR" : borderColor = Color.FromArgb(CInt(att.Value))
                    Case "BORDERWIDTH" : borderWidth = Convert.ToSingle(att.Value, CI_US)
                    Case Else
                        MsgBox("Error: " & mNodeName & "-unknown attribute:" & att.Name)
                End Select
            Next
            ' Only a child named like the base node goes to the base; any other child is reported
            ' and skipped.
            For Each child As System.Xml.XmlNode In Value.ChildNodes
                If UCase(child.Name) = UCase(MyBase.NodeName) Then
                    MyBase.bluePrint = child
                Else
                    MsgBox(mNodeName & " was unable to parse " & child.OuterXml & " FOR " & child.Name & " NODE")
                End If
            Next
            Exit Property
errorOut:
            errorOut("DDShape:bluePrint", False, True, 0, Nothing)
        End Set
    End Property
    Public Overrides Sub drawSelf(ByVal g As System.Drawing.Graphics, ByVal xOffset As Single, ByVal yOffset As Single, ByVal printing As Boolean)
        On Error GoTo errorOut
        ' Smoothing mode and page unit are saved so both can be restored after drawing.
        Dim smode As System.Drawing.Drawing2D.SmoothingMode = g.SmoothingMode

        ' create scaling for areas in g (grphics style)
        Dim gWidth, gHeight, bWidth, bHeight As Single
        Dim oldPageUnit As GraphicsUnit = g.PageUnit
        ' Offsets are moved into pixels: point offsets become inches and then pixels at the
        ' surface DPI, and display units pass through points first. Any other unit aborts with a
        ' message.
        Select Case g.PageUnit
            Case GraphicsUnit.Pixel
            Case GraphicsUnit.Point : g.PageUnit = GraphicsUnit.Pixel 'make sure we are in pixels
                ' convert measurments to inches from points
                xOffset = PointsToUnits(xOffset, supportedUnits.inch) * g.DpiX
                yOffset = PointsToUnits(yOffset, supportedUnits.inch) * g.DpiY
            Case GraphicsUnit.Display : g.PageUnit = GraphicsUnit.Pixel 'make sure we are in pixels
                ' convert measurements to inches from display
                xOffset = PointsToUnits(UnitsToPoints(xOffset, supportedUnits.display), supportedUnits.inch) * g.DpiX
                yOffset = PointsToUnits(UnitsToPoints(yOffset, supportedUnits.display), supportedUnits.inch) * g.DpiY
            Case Else
                MsgBox("Error: drawSelf does not support grapics with pageUnits of type: " & g.PageUnit)
                Exit Sub
        End Select

        ' shapes
        gWidth = PointsToUnits(componentWidth, supportedUnits.inch) * g.DpiX
        ' Width and height each use their own axis DPI.
        gHeight = PointsToUnits(componentHeight, supportedUnits.inch) * g.DpiY
        bWidth = PointsToUnits(borderWidth, supportedUnits.inch) * g.DpiX
        ' The border uses the horizontal figure on both axes, so it has the same pixel thickness
        ' on every side.
        bHeight = bWidth

        With g
            Dim mPath As New System.Drawing.Drawing2D.GraphicsPath
            Select Case shapeType
                Case DDShapes.Ellipse

                    ' Anti-aliasing smooths the curved edges; the saved mode is restored at the
                    ' end.
                    g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

                    'outer ellipsoid
                    mPath.AddEllipse(xOffset, yOffset, gWidth, gHeight)
                    Dim fillBrush As New SolidBrush(shapeColor)
                    .FillPath(fillBrush, mPath)
                    fillBrush.Dispose()

                    ' draw internal ellipse
                    mPath.AddEllipse(xOffset + bWidth, yOffset + bHeight, gWidth - bWidth * 2, gHeight - bHeight * 2)
                    ' The path now holds the outer ellipse and the inset inner one. A GraphicsPath
                    ' fills in alternate mode by default, so the inner one is a hole and this fill
                    ' paints only the ring: gWidth 100 and bWidth 4 give an inner ellipse 92 wide
                    ' starting 4 pixels in.
                    Dim borderBrush As New System.Drawing.SolidBrush(borderColor)
                    .FillPath(borderBrush, mPath)
                    borderBrush.Dispose()

                Case DDShapes.Rectangle
                    Dim smode2 As System.Drawing.Drawing2D.SmoothingMode = g.SmoothingMode
                    ' Default smoothing keeps rectangle edges crisp.
                    g.SmoothingMode = Drawing2D.SmoothingMode.Default
                    ' Rounding the border to whole pixels keeps both sides the same width; CInt
                    ' rounds halves to even, so 2.5 becomes 2 and 3.5 becomes 4.
                    bWidth = CInt(bWidth)
                    bHeight = bWidth

                    Dim innerRectangle As New System.Drawing.RectangleF(xOffset, yOffset, gWidth, gHeight)
                    mPath.AddRectangle(innerRectangle)
                    Dim fillBrush As New System.Drawing.SolidBrush(shapeColor)
                    .FillPath(fillBrush, mPath)
                    fillBrush.Dispose()

                    ' Inset rectangle on the same path; as with the ellipse, the border fill
                    ' covers only the band between it and the outer rectangle.
                    innerRectangle = New System.Drawing.RectangleF(xOffset + bWidth, yOffset + bHeight, gWidth - bWidth * 2, gHeight - bHeight * 2)
                    mPath.AddRectangle(innerRectangle)
                    Dim borderBrush As New System.Drawing.SolidBrush(borderColor)
                    .FillPath(borderBrush, mPath)
                    borderBrush.Dispose()
                    innerRectangle = Nothing
                    g.SmoothingMode = smode2
                Case Else
                    ' Other shape types draw nothing and report.
                    MsgBox("Error: bad shape type(ddshape-updateMetafile)")
            End Select
            mPath.Dispose()
        End With
        ' reset pageUnit
        g.PageUnit = oldPageUnit
        g.SmoothingMode = smode
        Exit Sub

errorOut:
        errorOut("DDShape:drawSelf", False, True, 0, Nothing)
    End Sub

    Protected Overrides Function updateMetaFile() As System.Drawing.Imaging.Metafile
        ' update the metaFile to saved time and speed up GDI+ calls
        ' static call only (e.g. auto-update toggled, loading of class complete)
        On Error GoTo errorOut
        ' The previous metafile is disposed before its replacement is recorded.
        If Not mMetaFile Is Nothing Then mMetaFile.Dispose()
        Dim newGraphics As Graphics = Me.CreateGraphics()

        Dim hdc As System.IntPtr = newGraphics.GetHdc()
        ' Recorded with this control's device context as reference; drawSelf at 0, 0 writes the
        ' shape into it, converting its units to pixels.
        Dim metaFile1 As New System.Drawing.Imaging.Metafile(hdc, System.Drawing.Imaging.EmfType.EmfPlusOnly)
        Dim metaGraphics As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(metaFile1)

        drawSelf(metaGraphics, 0, 0, False)

        ' The recording graphics is disposed before the context is released, so the metafile is
        ' complete when it is cached and flagged valid.
        metaGraphics.Dispose()
        newGraphics.ReleaseHdc(hdc)
        newGraphics.Dispose()

        mMetaFile = metaFile1

        metaFileValid = True  ' Set valid flag to true
        Return metaFile1

errorOut:
        errorOut("DDShape:updateMetaFile", False, True, 0, Nothing)
    End Function
    Public Overrides Sub validateSettings()
        ' This is called when the component is select for purposes of redrawing 
        ' grab handles.  Perform all necessary tasks to clean up / validate the 
        ' component
        On Error GoTo errorOut

        ' Painting is held off while the metafile may be rebuilt; only a stale metafile is
        ' redrawn.
        stopPaint = True

        If Not metaFileValid Then updateMetaFile()

        stopPaint = False
        Exit Sub
errorOut:
        errorOut("DDShape:validateSettings", False, True, 0, Nothing)
    End Sub

    Private Sub DDShape_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error GoTo errorOut
        ' Skipped while stopResize is set; otherwise a resize revalidates and rebuilds if stale.
        If stopResize Then Exit Sub
        validateSettings()
        Exit Sub
errorOut:
        errorOut("DDShape:DDShape_Resize", False, True, 0, Nothing)
    End Sub
    Private Sub DDShape_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error GoTo errorOut
        ' Reapplies the constructor colors through the properties, which mark the metafile stale
        ' only if a color differs.
        borderColor = Color.Black
        shapeColor = Color.Transparent

        Exit Sub
errorOut:
        errorOut("DDShape:DDShape_Load", False, True, 0, Nothing)
    End Sub

    Private propertyWindow_DDSubComponent As frmDDShape
    Public Overrides Sub showPropertyWindow()
        On Error GoTo errorOut
        ' The dialog is shown modally over the parent form and disposed when it closes.
        propertyWindow_DDSubComponent = New frmDDShape(Me)
        propertyWindow_DDSubComponent.ShowDialog(Me.ParentForm)
        propertyWindow_DDSubComponent.Dispose()
        Exit Sub
errorOut:
        errorOut("DDShape:showPropertyWindow", False, True, 0, Nothing)
    End Sub
End Class
