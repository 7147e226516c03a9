' Shows a picture file as a drawable component, loading it lazily and caching the result. The img
' property loads or reuses the picture and resets originalWidth/originalHeight; drawSelf renders
' it rotated into a point-unit Graphics. updateMetaFile records a drawSelf pass into a metafile,
' and validateSettings rebuilds that metafile whenever the path, the angle or metaFileValid says
' it is stale. The blueprint getter writes the path and, when available, a Base64 copy of the
' picture; the setter reads both back. When the file is missing at load time, the embedded copy is
' shown instead.
Option Strict On
Option Explicit On

Imports System.Xml
Imports System.IO
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D

Public Class DDImage

    ''' <summary>
    ''' Natural picture size in points, read at load time; scaleOriginalDimensions turns it into the
    ''' component size.
    ''' </summary>
    Private originalHeight As Single
    Private originalWidth As Single

    ''' <summary>
    ''' The path mimg was loaded for; comparing it to Me(1) decides whether the picture must be
    ''' reloaded.
    ''' </summary>
    Private mpictureLocation As String
    Private mimg As Image

    ''' <summary>
    ''' The picture's file, which is the element's value.
    ''' </summary>
    Public Property imagePath() As String
        Get
            Return Me(1)
        End Get
        Set(ByVal newPath As String)
            Me(1) = newPath
        End Set
    End Property
    Private tryedToLoadButFailed As Boolean

    Public Sub New()
        MyBase.New()
        ' This call is required by the Windows Form Designer: it creates the picture box.
        InitializeComponent()
    End Sub


#Region "img"
    ''' <summary>
    ''' Returns the cached picture, reloading only when Me(1) differs from mpictureLocation; unless
    ''' skipResize is set, a fresh load also resizes the component.
    ''' </summary>
    Private ReadOnly Property img(Optional ByVal skipResize As Boolean = False) As Image
        Get

            ' With no readable file, a picture taken from an embedded blueprint copy is kept for a
            ' standard linked value and dropped for any other kind.
            If checkPictureOK(Me(1)) = False Then
                tryedToLoadButFailed = True
                mpictureLocation = Me(1)
                If Me.LinkedDataValues(1).valueType <> linkedValueTypes.standard Then mimg = Nothing
                Return mimg
            End If

            If Not mpictureLocation = Me(1) Then

                mpictureLocation = Me(1)
                ' The old picture goes first, so a file that fails to load shows as not loaded.
                If Not mimg Is Nothing Then mimg.Dispose()
                mimg = Nothing

                ' The trimmed path is loaded, the same string checkPictureOK tested, so "a.png \"
                ' loads "a.png".
                mimg = Image.FromFile(trimPicturePath(mpictureLocation))
                tryedToLoadButFailed = False
                originalHeight = mimg.GetBounds(GraphicsUnit.Point).Height
                originalWidth = mimg.GetBounds(GraphicsUnit.Point).Width

                If Not skipResize Then
                    scaleOriginalDimensions()
                End If

                ' A new picture makes the recorded metafile stale.
                metaFileValid = False

            End If

            Return mimg

        End Get
    End Property
#End Region

#Region "NOVISUAL"
#Region "BLUEAPRINT"

    Private Const mNodeName As String = "Image"
    Public Overrides ReadOnly Property NodeName() As String
        Get
            Return mNodeName
        End Get
    End Property

    ''' <summary>
    ''' True only while the blueprint setter is running.
    ''' </summary>
    Public BlueprintLoad As Boolean

    ''' <summary>
    ''' Builds an Image element under parentNode holding an ImagePath attribute, an Embedded flag
    ''' and the picture as Base64 text, then lets the base add its own child under it.
    ''' </summary>
    Public Overrides ReadOnly Property bluePrint(ByVal parentNode As System.Xml.XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As System.Xml.XmlNode
        Get

            On Error GoTo errHandler

            Dim NodeImage, subcomponent As XmlNode
            Dim attribute As XmlAttribute
            Dim myXd As XmlDocument

            myXd = parentNode.OwnerDocument
            NodeImage = myXd.CreateNode(XmlNodeType.Element, mNodeName, "")

            attribute = myXd.CreateAttribute("ImagePath")
            attribute.Value = Me(1)
            NodeImage.Attributes.Append(attribute)

            attribute = myXd.CreateAttribute("Embedded")
            ' Embedded is True only when a picture is loaded and the linked value is standard;
            ' both sides are evaluated, so reading img here may load the file.
            If Not Me.img(False) Is Nothing And Me.LinkedDataValues(1).valueType = linkedValueTypes.standard Then
                attribute.Value = CStr(True)
            Else
                attribute.Value = CStr(False)
            End If
            NodeImage.Attributes.Append(attribute)

            myXd = Nothing

            If Not Me.img(False) Is Nothing Then
                Dim sr1 As MemoryStream = New MemoryStream

                ' The format follows the last three letters of the path: "photo.jpeg" gives "peg"
                ' and so Jpeg, "scan.tiff" gives "iff" and so Tiff, and emf or wmf pictures are
                ' stored as Png.
                Select Case LCase(Strings.Right(Me(1), 3))
                    Case "jpg", "peg"
                        Me.img.Save(sr1, ImageFormat.Jpeg)
                    Case "gif"
                        Me.img.Save(sr1, ImageFormat.Gif)
                    Case "ico", "con"
                        Me.img.Save(sr1, ImageFormat.Icon)
                    Case "png", "emf", "wmf", "xif"
                        Me.img.Save(sr1, ImageFormat.Png)
                    Case "tif", "iff"
                        Me.img.Save(sr1, ImageFormat.Tiff)
                    Case Else ' bmp
                        Me.img.Save(sr1, ImageFormat.Bmp)
                End Select

                ' Base64 uses only characters that are valid in XML text, so it can be set as
                ' inner XML without escaping.
                NodeImage.InnerXml = Convert.ToBase64String(sr1.ToArray)
            End If

            ' The element is attached before the base call so the base's child lands inside it;
            ' that child carries the path the setter reads back.
            parentNode.AppendChild(NodeImage)
            subcomponent = MyBase.bluePrint(NodeImage, True, "")

            Return NodeImage

' After errorOut the getter ends without a return value, so the caller gets Nothing.
errHandler:
            errorOut("DDImage:bluePrint", False, True, 0, Nothing)
        End Get
    End Property

    ''' <summary>
    ''' Reads the Image node the getter writes and hands its LinkedSubComponent child (which holds
    ''' the path as the value) to the base. When the picture was embedded and its file can't be
    ''' read here, the embedded Base64 copy is shown instead.
    ''' </summary>
    Public Overrides WriteOnly Property bluePrint() As System.Xml.XmlNode
        Set(ByVal Value As System.Xml.XmlNode)
            On Error GoTo errHandler
            ' The element name is compared case-insensitively; any other element is reported and
            ' ignored.
            If UCase(Value.Name) <> UCase(mNodeName) Then
                MsgBox(mNodeName & " was unable to parse " & Value.InnerXml & " FOR " & Value.Name & " NODE")
                Exit Property
            End If
            BlueprintLoad = True
            Dim embedded As Boolean = False
            For Each att As XmlAttribute In Value.Attributes
                Select Case UCase(att.Name)
                    ' The ImagePath attribute is accepted but not used; the path comes back
                    ' through the base child.
                    Case "IMAGEPATH"
                    Case "EMBEDDED" : embedded = CBool(att.Value)
                    Case Else
                        MsgBox("Error: " & mNodeName & "-unknown attribute:" & att.Name)
                End Select
            Next
            ' Base children are applied first so Me(1) holds the restored path before the embedded
            ' fallback below tests it.
            For Each child As XmlNode In Value.ChildNodes
                If child.NodeType = XmlNodeType.Element Then
                    If UCase(child.Name) = UCase(MyBase.NodeName) Then
                        MyBase.bluePrint = child
                    Else
                        MsgBox(mNodeName & " was unable to parse " & child.OuterXml & " FOR " & child.Name & " NODE")
                    End If
                End If
            Next
            For Each child As XmlNode In Value.ChildNodes
                ' The text node is the Base64 picture; it is used only when Embedded was True and
                ' the restored path no longer points to an existing file.
                If child.NodeType = XmlNodeType.Text AndAlso embedded AndAlso Not checkPictureOK(Me(1)) Then
                    mimg = Image.FromStream(New MemoryStream(Convert.FromBase64String(child.Value)))
                    ' Setting mpictureLocation to the path keeps img from trying the file again;
                    ' unlike a normal load, scaleOriginalDimensions is not called here.
                    mpictureLocation = Me(1)
                    originalHeight = mimg.GetBounds(GraphicsUnit.Point).Height
                    originalWidth = mimg.GetBounds(GraphicsUnit.Point).Width
                End If
            Next
            BlueprintLoad = False
            metaFileValid = False
            Exit Property
errHandler:
            BlueprintLoad = False
            errorOut("DDImage:bluePrint", False, True, 0, Nothing)
        End Set
    End Property
#End Region
#End Region

#Region "drawSelf"

    ''' <summary>
    ''' Draws at the current zoom by raising tmpZoom for one drawSelf call, then setting it back to
    ''' 1.
    ''' </summary>
    Public Overloads Sub drawSelfZoomed(ByVal g As Graphics, ByVal xOffset As Single, ByVal yOffset As Single)
        tmpZoom = zoom
        drawSelf(g, xOffset, yOffset, False)
        tmpZoom = 1.0
    End Sub
    ''' <summary>
    ''' Scale factor applied to every coordinate in drawSelf; it is only different from 1 inside
    ''' drawSelfZoomed.
    ''' </summary>
    Dim tmpZoom As Single = 1.0
    ''' <summary>
    ''' Cached zoomed bitmap; updateMetaFile disposes it so the next getZoomedBMP call redraws.
    ''' </summary>
    Dim mBMP As Bitmap
    ''' <summary>
    ''' Sizes the bitmap from the component's points turned into inches and times the DPI, swapping
    ''' width and height for 90 and 270 degrees. For example, 144 points wide at 96 DPI and zoom 1
    ''' gives 192 pixels, if RulerConverter uses 72 points per inch.
    ''' </summary>
    Public Overloads Function getZoomedBMP(ByVal g As Graphics) As Bitmap
        If mBMP Is Nothing Then
            Dim b1 As Bitmap
            Dim w1 As Single = 0
            Dim h1 As Single = 0
            If Me.Angle = RotationAngles.angle_0 Or Me.Angle = RotationAngles.angle_180 Then
                w1 = RulerConverter.PointsToUnits(Me.componentWidth, supportedUnits.inch) * g.DpiX
                h1 = RulerConverter.PointsToUnits(Me.componentHeight, supportedUnits.inch) * g.DpiY
            Else
                h1 = RulerConverter.PointsToUnits(Me.componentWidth, supportedUnits.inch) * g.DpiY
                w1 = RulerConverter.PointsToUnits(Me.componentHeight, supportedUnits.inch) * g.DpiX
            End If
            b1 = New Bitmap(CInt(w1 * zoom), CInt(h1 * zoom))

            Using gb As Graphics = Graphics.FromImage(b1)
                Me.drawSelfZoomed(gb, 0, 0)
            End Using
            mBMP = b1
        End If
        Return mBMP

    End Function

    ''' <summary>
    ''' Works in points: pixel offsets are divided by the DPI and converted from inches, display
    ''' offsets are converted directly, and the caller's page unit is restored at the end.
    ''' </summary>
    Public Overrides Sub drawSelf(ByVal g As Graphics, ByVal xOffset As Single, ByVal yOffset As Single, ByVal printing As Boolean)
        On Error GoTo errHandler
        Dim pageUnits As GraphicsUnit = g.PageUnit
        If g.PageUnit = GraphicsUnit.Pixel Then
            g.PageUnit = GraphicsUnit.Point
            xOffset = RulerConverter.UnitsToPoints(xOffset / g.DpiX, supportedUnits.inch)
            yOffset = RulerConverter.UnitsToPoints(yOffset / g.DpiY, supportedUnits.inch)
        ElseIf g.PageUnit = GraphicsUnit.Point Then
        ElseIf g.PageUnit = GraphicsUnit.Display Then
            g.PageUnit = GraphicsUnit.Point
            xOffset = RulerConverter.UnitsToPoints(xOffset, supportedUnits.display)
            yOffset = RulerConverter.UnitsToPoints(yOffset, supportedUnits.display)
        Else
            ' Any other page unit only shows a message; nothing is drawn and the page unit is left
            ' unchanged.
            MsgBox("Error: drawSelf does not support grapics with pageUnits of type: " & g.PageUnit)
            Exit Sub
        End If


        Dim width As Single
        Dim height As Single
        Dim drawX As Single
        Dim drawY As Single
        width = Me.componentWidth
        height = Me.componentHeight

        ' The offset is rotated backwards so that RotateTransform brings it back to the requested
        ' place; at 90 degrees (y, -x) rotated by 90 gives (x, y).
        Select Case Me.Angle
            Case RotationAngles.angle_0
                drawX = xOffset
                drawY = yOffset
            Case RotationAngles.angle_90
                drawX = yOffset
                drawY = -xOffset
            Case RotationAngles.angle_180
                drawX = -xOffset
                drawY = -yOffset
            Case RotationAngles.angle_270
                drawX = -yOffset
                drawY = xOffset
        End Select


        If Not Me.img(False) Is Nothing Then

            ' Any transform the caller set is discarded, so drawing always starts from an identity
            ' transform.
            g.ResetTransform()
            ' After rotation the picture would lie outside the component's box, so this shift
            ' moves it back: right by the width at 90 degrees, right and down at 180, down at 270.
            Select Case Me.Angle
                Case RotationAngles.angle_90
                    g.TranslateTransform(componentWidth * tmpZoom, 0)
                Case RotationAngles.angle_180
                    g.TranslateTransform(componentWidth * tmpZoom, componentHeight * tmpZoom)
                Case RotationAngles.angle_270
                    g.TranslateTransform(0, componentHeight * tmpZoom)
            End Select

            g.RotateTransform(Me.Angle)

            ' The rectangle is drawn before rotation, so at 90 and 270 degrees width and height
            ' are swapped to fill the unrotated component box.
            If Me.Angle = RotationAngles.angle_0 Or Me.Angle = RotationAngles.angle_180 Then
                width = Me.componentWidth
                height = Me.componentHeight
            Else
                height = Me.componentWidth
                width = Me.componentHeight
            End If


            g.DrawImage(Me.img(False), drawX * tmpZoom, drawY * tmpZoom, width * tmpZoom, height * tmpZoom)

        Else
            ' Without a picture, the path is drawn as a text message at the same offset, so the
            ' component still shows something.
            Dim b As SolidBrush = New SolidBrush(Color.Black)

            g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            g.TextContrast = 3

            Dim sf As StringFormat = System.Drawing.StringFormat.GenericTypographic
            sf.Alignment = StringAlignment.Near
            Dim f As Font = New Font("Arial", 10)
            g.DrawString("Image file cannot be loaded: '" & Me(1) & "'", f, b, drawX * tmpZoom, drawY * tmpZoom, sf)
            f.Dispose()
            sf.Dispose()
            b.Dispose()
        End If
        g.ResetTransform()
        g.PageUnit = pageUnits

        Return
errHandler:
        errorOut("DDImage:drawSelf", False, True, 0, Nothing)
    End Sub


#End Region
#Region "updateMetafile"
    ''' <summary>
    ''' Records one drawSelf pass at offset 0,0 into an EMF+ metafile based on this control's device
    ''' context. The previous metafile and zoomed bitmap are disposed first.
    ''' </summary>
    Protected Overrides Function updateMetaFile() As Metafile

        On Error GoTo errHandler
        If Not mMetaFile Is Nothing Then
            mMetaFile.Dispose()
        End If
        If Not mBMP Is Nothing Then
            mBMP.Dispose()
        End If
        mBMP = Nothing

        Dim prntfrm As Control
        prntfrm = Me.ParentForm
        Dim g As Graphics
        g = Me.CreateGraphics()

        Dim myhdc As IntPtr
        Dim myMetaFile As Metafile
        Dim myGraphics As Graphics
        myhdc = g.GetHdc
        myMetaFile = New Metafile(myhdc, EmfType.EmfPlusOnly)
        myGraphics = Graphics.FromImage(myMetaFile)
        drawSelf(myGraphics, 0, 0, False)
        myGraphics.Dispose()
        ' The device context is released only after the metafile's Graphics is disposed, which
        ' ends the recording.
        g.ReleaseHdc(myhdc)
        g.Dispose()
        mMetaFile = myMetaFile
        metaFileValid = True

        Return myMetaFile
' On error, Nothing is returned and metaFileValid keeps its previous value.
errHandler:
        errorOut("DDImage:updateMetafile", False, True, 0, Nothing)
        Return Nothing

    End Function

#End Region
#Region "validateSettings"

    ''' <summary>
    ''' Angle and path seen by the last validateSettings call; a change in either forces a new
    ''' metafile.
    ''' </summary>
    Private lastAngle As RotationAngles
    Private lastValue As String

    ''' <summary>
    ''' Brings the display up to date with the current path, angle and size, rebuilding the metafile
    ''' only when something changed.
    ''' </summary>
    Public Overrides Sub validateSettings()
        Try

            If PictureBox1.Visible = True Then
                PictureBox1.Visible = False
            End If

            ' Nothing is updated while the component has no canvas.
            If getCanvas Is Nothing Then
                Exit Sub
            End If

            If lastValue <> Me(1) Then
                lastValue = Me(1)
                metaFileValid = False
            End If

            ' With no loadable picture, the metafile is still rebuilt when stale so it shows the
            ' error text.
            If Me.img(False) Is Nothing Then
                If metaFileValid = False Then
                    updateMetaFile()
                End If
                Exit Sub
            End If

            ' stopPaint is set for the rest of the update and cleared both on normal exit and in
            ' the Catch block.
            stopPaint = True
            If lastAngle <> Me.Angle Then
                PictureBox1.InitialImage = CType(Me.img(False).Clone, Image)
                Dim tmp As Image
                tmp = PictureBox1.InitialImage
                tmp = Nothing

                lastAngle = Me.Angle
                metaFileValid = False

            End If

            If Me.Visible And _
               componentWidth > 1 And _
               componentHeight > 1 Then
                ' The picture box is sized to the control minus twice ldd.Width across and twice
                ' tdd.Height down, and is resized only when that size differs.
                If PictureBox1.Width <> Me.Width - 2 * ParentDDComponent.ldd.Width Or _
                    PictureBox1.Height <> Me.Height - 2 * ParentDDComponent.tdd.Height Then

                    PictureBox1.Size = New Size(Me.Width - 2 * ParentDDComponent.ldd.Width, Me.Height - 2 * ParentDDComponent.tdd.Height)

                End If

            End If

            If mMetaFile Is Nothing Or metaFileValid = False Then
                updateMetaFile()
            End If

            stopPaint = False

        Catch ex As Exception
            stopPaint = False
            errorOut("DDImage:validateSettings", False, True, 0, ex)
        End Try


    End Sub

#End Region

    ''' <summary>
    ''' Double-clicking the picture opens the same property dialog as the component itself.
    ''' </summary>
    Private Sub PictureBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.DoubleClick
        showPropertyWindow()
    End Sub

    Private Sub DDImage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo errHandler

        ' Lets DDImage_Resize run; it skips its work while stopResize is True.
        stopResize = False

        If False And Not Me.ParentDDComponent Is Nothing Then
            PictureBox1.Left = ParentDDComponent.ldd.Width
            PictureBox1.Top = ParentDDComponent.tdd.Height

            DDImage_Resize(sender, e)
            If Me(1) <> "" Then
                Me.Visible = True

                scaleOriginalDimensions()

                PictureBox1.Size = New Size(CInt(Me.componentWidth * zoom), CInt(Me.componentHeight * zoom))
            Else
                ParentDDComponent.Dispose()
                MsgBox("Error: DDImage_Load - Can't Load a blank image")
            End If


        End If

        Return
errHandler:
        errorOut("DDImage:DDImage_Load", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' The shorter side becomes 72 points and the longer keeps the aspect ratio, all times zoom.
    ''' For example, 200 wide by 100 high gives 144 by 72 at zoom 1; a square or 0 by 0 picture
    ''' gives 72 by 72.
    ''' </summary>
    Public Sub scaleOriginalDimensions()
        On Error GoTo errHandler

        Dim nHeight As Single
        Dim nWidth As Single

        If originalHeight > originalWidth Then
            nHeight = originalHeight / originalWidth * 72
            nWidth = 72
        ElseIf originalHeight < originalWidth Then
            nWidth = originalWidth / originalHeight * 72
            nHeight = 72
        Else
            nWidth = 72
            nHeight = 72
        End If

        componentHeight = nHeight * zoom
        componentWidth = nWidth * zoom

        Return
errHandler:
        errorOut("DDImage:scaleOriginalDimensions", False, True, 0, Nothing)

    End Sub
    ''' <summary>
    ''' stopResize blocks re-entry, since resizing the picture box or running validateSettings can
    ''' raise Resize again.
    ''' </summary>
    Private Sub DDImage_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        On Error GoTo errHandler
        If stopResize = True Then
            Exit Sub
        Else
            stopResize = True
        End If

        If Me.Visible And _
       componentWidth > 1 And _
       componentHeight > 1 Then
            If PictureBox1.Width <> Me.Width - 2 * ParentDDComponent.ldd.Width Or _
                PictureBox1.Height <> Me.Height - 2 * ParentDDComponent.tdd.Height Then

                PictureBox1.Size = New Size(Me.Width - 2 * ParentDDComponent.ldd.Width, Me.Height - 2 * ParentDDComponent.tdd.Height)

            End If

        End If

        validateSettings()

        stopResize = False

        Return
errHandler:
        errorOut("DDImage:DDImage_Resize", False, True, 0, Nothing)
    End Sub
    Private propertyWindow_DDSubComponent As frmDDImage

    ''' <summary>
    ''' The dialog runs modally. The component is rescaled only when the natural size changed
    ''' afterwards, so picking a picture with the same dimensions keeps the current component size.
    ''' </summary>
    Public Overrides Sub showPropertyWindow()
        On Error GoTo errHandler

        Dim tmpWidth As Single = originalWidth
        Dim tmpHeight As Single = originalHeight

        propertyWindow_DDSubComponent = New frmDDImage(Me)
        propertyWindow_DDSubComponent.ShowDialog(Me.ParentForm)
        propertyWindow_DDSubComponent.Dispose()

        If tmpHeight <> originalHeight Or tmpWidth <> originalWidth Then
            scaleOriginalDimensions()
        End If
        Return
errHandler:
        errorOut("DDImage:showPropertyWindow", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Checks the current path, Me(1).
    ''' </summary>
    Private Function checkPictureOK() As Boolean
        On Error GoTo errHandler
        Return checkPictureOK(Me(1))
errHandler:
        errorOut("DDImage:checkPictureOK", False, True, 0, Nothing)

    End Function

    ''' <summary>
    ''' False for an empty path or a file that does not exist. On an error the function also returns
    ''' False. The path is trimmed first, the same way as for loading, so the check tests the path
    ''' that Image.FromFile gets.
    ''' </summary>
    Private Function checkPictureOK(ByVal value As String) As Boolean
        On Error GoTo errHandler
        value = trimPicturePath(value)

        If value = "" Then
            Return False
        ElseIf Not File.Exists(value) Then
            Return False
        End If
        Return True
errHandler:
        errorOut("DDImage:checkPictureOK", False, True, 0, Nothing)

    End Function

    ''' <summary>
    ''' Surrounding spaces and trailing backslashes are removed, so "C:\a.png \ " gives "C:\a.png".
    ''' </summary>
    Private Function trimPicturePath(ByVal value As String) As String
        Dim mTmp As String = value.Trim
        While mTmp.EndsWith("\")
            mTmp = mTmp.Substring(0, mTmp.Length - 1).Trim
        End While
        Return mTmp
    End Function


End Class
