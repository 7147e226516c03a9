''' <summary>
''' Wraps the Barcode1 PDF417 control as a label subcomponent that can be saved to XML, restored
''' from XML, drawn onto any Graphics and cached as a metafile. The bluePrint getter writes the
''' barcode settings as attributes of a new element and then lets the base class add its own child
''' under it. The setter reads that same layout back and hands the base child to the base setter.
''' validateSettings is the central refresh step: it copies Value into DataToEncode, maps Angle to
''' the barcode rotation, sets the barcode to the cached printer DPI, sizes the component from the
''' barcode bitmap and then rebuilds the metafile through updateMetaFile. A Value of "NULL" is
''' handled throughout as "draw nothing", through stopPaint, doNotDrawMe and metaFileValid.
''' </summary>
Public Class DDBarcode_PDF417
    Inherits DDLinkedSubComponent


#Region "Other methods used for all Data Driven child controls"
    ''' <summary>
    ''' The same name is the element name written by the getter and the name the setter matches,
    ''' case-insensitively, before it reads any attributes.
    ''' </summary>
    Private Const mNodeName As String = "Barcode_PDF417"
    ''' <summary>
    ''' The new element is appended to parentNode and returned. The base class then writes its own
    ''' settings as a child of that element, which is the layout the setter expects.
    ''' </summary>
    Public Overrides ReadOnly Property bluePrint(ByVal parentNode As System.Xml.XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As System.Xml.XmlNode
        Get
            ' A successful call leaves through the Return. Any error jumps to the handler, reports
            ' it and then falls off the end of the Get, so the caller receives Nothing.
            On Error GoTo errorHandler
            Dim thisDoc As System.Xml.XmlDocument = parentNode.OwnerDocument
            Dim newParentNode As System.Xml.XmlNode
            Dim newAttrib As System.Xml.XmlAttribute
            newParentNode = thisDoc.CreateNode(Xml.XmlNodeType.Element, mNodeName, "")
            ' Booleans are stored as the strings "True"/"False" through implicit conversion, and
            ' the setter reads them back with CBool.
            newAttrib = thisDoc.CreateAttribute("ApplyTilde") : newAttrib.Value = Me.Barcode1.ApplyTilde : newParentNode.Attributes.Append(newAttrib)
            ' Each colour is stored as one signed ARGB Integer, so alpha is kept; opaque black
            ' becomes -16777216. The setter rebuilds it with Color.FromArgb.
            newAttrib = thisDoc.CreateAttribute("BackColor") : newAttrib.Value = Me.Barcode1.BackColor.ToArgb : newParentNode.Attributes.Append(newAttrib)
            newAttrib = thisDoc.CreateAttribute("CaptionAbove") : newAttrib.Value = Me.Barcode1.CaptionAbove : newParentNode.Attributes.Append(newAttrib)
            newAttrib = thisDoc.CreateAttribute("CaptionBelow") : newAttrib.Value = Me.Barcode1.CaptionBelow : newParentNode.Attributes.Append(newAttrib)
            newAttrib = thisDoc.CreateAttribute("CaptionBottomAlignment") : newAttrib.Value = Me.Barcode1.CaptionBottomAlignment : newParentNode.Attributes.Append(newAttrib)
            newAttrib = thisDoc.CreateAttribute("CaptionBottomColor") : newAttrib.Value = Me.Barcode1.CaptionBottomColor.ToArgb : newParentNode.Attributes.Append(newAttrib)
            ' Single values are formatted with CI_US, and the setter parses them with the same
            ' culture, so the decimal separator written is the one read back.
            newAttrib = thisDoc.CreateAttribute("CaptionBottomSpace") : newAttrib.Value = Me.Barcode1.CaptionBottomSpace.ToString(CI_US) : newParentNode.Attributes.Append(newAttrib)
            ' A font is packed as name::size::style. Style is an enum, so concatenation writes its
            ' number: for example "Arial::12::1" holds a bold style flag of 1. The size text comes
            ' from captionFontSize.
            newAttrib = thisDoc.CreateAttribute("CaptionFontAbove") : newAttrib.Value = Me.Barcode1.CaptionFontAbove.Name & "::" & captionFontSize(Me.Barcode1.CaptionFontAbove) & "::" & Me.Barcode1.CaptionFontAbove.Style : newParentNode.Attributes.Append(newAttrib)
            newAttrib = thisDoc.CreateAttribute("CaptionFontBelow") : newAttrib.Value = Me.Barcode1.CaptionFontBelow.Name & "::" & captionFontSize(Me.Barcode1.CaptionFontBelow) & "::" & Me.Barcode1.CaptionFontBelow.Style : newParentNode.Attributes.Append(newAttrib)
            newAttrib = thisDoc.CreateAttribute("CaptionTopAlignment") : newAttrib.Value = Me.Barcode1.CaptionTopAlignment : newParentNode.Attributes.Append(newAttrib)
            newAttrib = thisDoc.CreateAttribute("CaptionTopColor") : newAttrib.Value = Me.Barcode1.CaptionTopColor.ToArgb : newParentNode.Attributes.Append(newAttrib)
            newAttrib = thisDoc.CreateAttribute("CaptionTopSpace") : newAttrib.Value = Me.Barcode1.CaptionTopSpace.ToString(CI_US) : newParentNode.Attributes.Append(newAttrib)
            ' Enum-like settings such as the mode, the alignments and the resolution are written
            ' as their numbers and read back with CInt.
            newAttrib = thisDoc.CreateAttribute("PDFMode") : newAttrib.Value = Me.Barcode1.PDFMode : newParentNode.Attributes.Append(newAttrib)
            newAttrib = thisDoc.CreateAttribute("ForeColor") : newAttrib.Value = Me.Barcode1.ForeColor.ToArgb : newParentNode.Attributes.Append(newAttrib)
            newAttrib = thisDoc.CreateAttribute("Resolution") : newAttrib.Value = Me.Barcode1.Resolution : newParentNode.Attributes.Append(newAttrib)
            newAttrib = thisDoc.CreateAttribute("LeftMarginCM") : newAttrib.Value = Me.Barcode1.LeftMarginCM.ToString(CI_US) : newParentNode.Attributes.Append(newAttrib)
            newAttrib = thisDoc.CreateAttribute("TopMarginCM") : newAttrib.Value = Me.Barcode1.TopMarginCM.ToString(CI_US) : newParentNode.Attributes.Append(newAttrib)
            newAttrib = thisDoc.CreateAttribute("XDimensionCM") : newAttrib.Value = Me.Barcode1.XDimensionCM.ToString(CI_US) : newParentNode.Attributes.Append(newAttrib)
            newAttrib = thisDoc.CreateAttribute("XDimensionMILS") : newAttrib.Value = Me.Barcode1.XDimensionMILS.ToString(CI_US) : newParentNode.Attributes.Append(newAttrib)
            newAttrib = thisDoc.CreateAttribute("PDFColumns") : newAttrib.Value = Me.Barcode1.PDFColumns : newParentNode.Attributes.Append(newAttrib)
            newAttrib = thisDoc.CreateAttribute("PDFErrorCorrectionLevel") : newAttrib.Value = Me.Barcode1.PDFErrorCorrectionLevel : newParentNode.Attributes.Append(newAttrib)
            newAttrib = thisDoc.CreateAttribute("PDFRows") : newAttrib.Value = Me.Barcode1.PDFRows : newParentNode.Attributes.Append(newAttrib)
            newAttrib = thisDoc.CreateAttribute("Truncated") : newAttrib.Value = Me.Barcode1.Truncated : newParentNode.Attributes.Append(newAttrib)
            newAttrib = thisDoc.CreateAttribute("XtoYRatio") : newAttrib.Value = Me.Barcode1.XtoYRatio.ToString(CI_US) : newParentNode.Attributes.Append(newAttrib)
            ' Only the local reference is cleared; the document is still reachable through
            ' parentNode.
            thisDoc = Nothing
            ' The element is attached before the base call, so the base class writes into a node
            ' that is already part of the document.
            parentNode.AppendChild(newParentNode)
            'now get bluePrint from super
            Dim grandChildNode As System.Xml.XmlNode = MyBase.bluePrint(newParentNode)
            Return newParentNode
errorHandler:
            errorOut("DDBarcode_PDF417:bluePrint")
        End Get
    End Property

    ''' <summary>
    ''' Restores the settings written by the getter. An element with no child nodes is ignored
    ''' completely, so its attributes are not applied either.
    ''' </summary>
    Public Overrides WriteOnly Property bluePrint() As System.Xml.XmlNode
        Set(ByVal value As System.Xml.XmlNode)
            On Error GoTo errorHandler
            ' The getter always adds a base child, so an element without one is treated as not a
            ' complete blueprint.
            If Not value.HasChildNodes Then Exit Property
            Dim parseArray() As String
            With value
                If UCase(.Name) = UCase(NodeName) Then
                    ' Painting is paused while many properties change one by one. It is turned
                    ' back on at the end, or in the error handler if parsing fails partway.
                    Me.Barcode1.DoPaint = False
                    ' Attributes are applied in document order. A bad value, such as non-numeric
                    ' text for CInt, raises an error, jumps to the handler and skips all later
                    ' attributes.
                    For Counter As Integer = 0 To .Attributes.Count - 1
                        Select Case UCase(.Attributes(Counter).Name)
                            Case UCase("ApplyTilde")
                                Me.Barcode1.ApplyTilde = CBool(.Attributes(Counter).Value)
                            Case UCase("BackColor")
                                Me.Barcode1.BackColor = Color.FromArgb(CInt(.Attributes(Counter).Value))
                            Case UCase("CaptionAbove")
                                Me.Barcode1.CaptionAbove = .Attributes(Counter).Value
                            Case UCase("CaptionBelow")
                                Me.Barcode1.CaptionBelow = .Attributes(Counter).Value
                            Case UCase("CaptionBottomAlignment")
                                Me.Barcode1.CaptionBottomAlignment = CInt(.Attributes(Counter).Value)
                            Case UCase("CaptionBottomColor")
                                Me.Barcode1.CaptionBottomColor = Color.FromArgb(CInt(.Attributes(Counter).Value))
                            Case UCase("CaptionBottomSpace")
                                Me.Barcode1.CaptionBottomSpace = Convert.ToSingle(.Attributes(Counter).Value, CI_US)
                            Case UCase("CaptionFontAbove")
                                ' This expects exactly the three-part form the getter writes. If
                                ' there are fewer parts, the index error sends control to the
                                ' handler.
                                parseArray = Split(.Attributes(Counter).Value, "::")
                                ' The font is rebuilt in pixel units whatever unit the original
                                ' font used.
                                Me.Barcode1.CaptionFontAbove = New System.Drawing.Font(parseArray(0), Convert.ToSingle(parseArray(1), CI_US), CInt(parseArray(2)), GraphicsUnit.Pixel)
                            Case UCase("CaptionFontBelow")
                                parseArray = Split(.Attributes(Counter).Value, "::")
                                Me.Barcode1.CaptionFontBelow = New System.Drawing.Font(parseArray(0), Convert.ToSingle(parseArray(1), CI_US), CInt(parseArray(2)), GraphicsUnit.Pixel)
                            Case UCase("CaptionTopAlignment")
                                Me.Barcode1.CaptionTopAlignment = CInt(.Attributes(Counter).Value)
                            Case UCase("CaptionTopColor")
                                Me.Barcode1.CaptionTopColor = Color.FromArgb(CInt(.Attributes(Counter).Value))
                            Case UCase("CaptionTopSpace")
                                Me.Barcode1.CaptionTopSpace = Convert.ToSingle(.Attributes(Counter).Value, CI_US)
                            Case UCase("PDFMode")
                                Me.Barcode1.PDFMode = CInt(.Attributes(Counter).Value)
                            Case UCase("ForeColor")
                                Me.Barcode1.ForeColor = Color.FromArgb(CInt(.Attributes(Counter).Value))
                            Case UCase("Resolution")
                                Me.Barcode1.Resolution = CInt(.Attributes(Counter).Value)
                            Case UCase("LeftMarginCM")
                                Me.Barcode1.LeftMarginCM = Convert.ToSingle(.Attributes(Counter).Value, CI_US)
                            Case UCase("TopMarginCM")
                                Me.Barcode1.TopMarginCM = Convert.ToSingle(.Attributes(Counter).Value, CI_US)
                            Case UCase("XDimensionCM")
                                Me.Barcode1.XDimensionCM = Convert.ToSingle(.Attributes(Counter).Value, CI_US)
                            Case UCase("XDimensionMILS")
                                Me.Barcode1.XDimensionMILS = Convert.ToSingle(.Attributes(Counter).Value, CI_US)
                            Case UCase("PDFColumns")
                                Me.Barcode1.PDFColumns = CInt(.Attributes(Counter).Value)
                            Case UCase("PDFErrorCorrectionLevel")
                                Me.Barcode1.PDFErrorCorrectionLevel = CInt(.Attributes(Counter).Value)
                            Case UCase("PDFRows")
                                Me.Barcode1.PDFRows = CInt(.Attributes(Counter).Value)
                            Case UCase("Truncated")
                                Me.Barcode1.Truncated = CBool(.Attributes(Counter).Value)
                            Case UCase("XtoYRatio")
                                ' XtoYRatio is the only value parsed as a Double rather than a
                                ' Single.
                                Me.Barcode1.XtoYRatio = Convert.ToDouble(.Attributes(Counter).Value, CI_US)

                            Case Else
                                ' An unknown attribute is reported but does not stop the loop; the
                                ' remaining attributes are still applied.
                                MsgBox("Error: " & Me.NodeName & "-unknown attribute:" & .Attributes(Counter).Name)
                        End Select
                    Next Counter
                    ' Child elements whose name equals the base NodeName (a case-sensitive check)
                    ' go to the base setter. Any other child is reported and skipped.
                    For Counter As Integer = 0 To .ChildNodes.Count - 1
                        If .ChildNodes(Counter).Name = MyBase.NodeName Then
                            MyBase.bluePrint = .ChildNodes(Counter)
                        Else
                            MsgBox(Me.NodeName & " was unable to parse " & .ChildNodes(Counter).OuterXml & " FOR " & .ChildNodes(Counter).Name & " NODE")
                        End If
                    Next Counter
                    Me.Barcode1.DoPaint = True
                Else
                    'unable to parse this node
                    MsgBox(Me.NodeName & " was unable to parse " & .InnerXml & " FOR " & .Name & " NODE")
                End If
            End With
            ' This exit stops a successful parse from running into the error handler.
            Exit Property
errorHandler:
            Me.Barcode1.DoPaint = True
            errorOut("DDBarcode_PDF417:bluePrint")
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Shadows hides the base NodeName, so Me.NodeName gives this class's element name.
    ''' MyBase.NodeName still gives the base name used to spot the base child element.
    ''' </summary>
    Public Shadows ReadOnly Property NodeName() As String
        Get
            Return mNodeName
        End Get
    End Property

    Public Sub New()
        MyBase.New()
        ' This call is required by the Windows Form Designer: it creates the barcode control.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Gives callers outside the class direct access to the barcode control.
    ''' </summary>
    Public ReadOnly Property Barcode() As MidaDex.Windows.Forms.PDF417Barcode.PDF417Barcode
        Get
            Return Barcode1
        End Get
    End Property

    ''' <summary>
    ''' The barcode is always painted in pixel units. Offsets given in points or display units are
    ''' converted to pixels first, and the caller's PageUnit is restored afterwards in every case.
    ''' </summary>
    Public Overrides Sub drawSelf(ByVal g As System.Drawing.Graphics, ByVal xOffset As Single, ByVal yOffset As Single, ByVal printing As Boolean)
        'all distances should be adjusted by xOffset and yOffset
        Dim originalUnit As System.Drawing.GraphicsUnit = g.PageUnit
        Try
            ' Nothing is drawn for the "NULL" value; the Finally block still restores the unit.
            If Value = "NULL" Then Exit Sub

            Select Case g.PageUnit
                'all distances are translated to pixel units
                Case System.Drawing.GraphicsUnit.Pixel
                    'do nothing because we are already in pixel units
                Case System.Drawing.GraphicsUnit.Point
                    ' Points are turned into inches and multiplied by the device DPI. For example,
                    ' 36 points is half an inch, which is 48 pixels at 96 DPI.
                    g.PageUnit = System.Drawing.GraphicsUnit.Pixel
                    xOffset = RulerConverter.PointsToUnits(xOffset, supportedUnits.inch) * g.DpiX
                    yOffset = RulerConverter.PointsToUnits(yOffset, supportedUnits.inch) * g.DpiY
                Case System.Drawing.GraphicsUnit.Display
                    g.PageUnit = System.Drawing.GraphicsUnit.Pixel
                    ' Display units are first turned into points and then follow the same
                    ' inch-times-DPI path.
                    xOffset = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(xOffset, supportedUnits.display), supportedUnits.inch) * g.DpiX
                    yOffset = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(yOffset, supportedUnits.display), supportedUnits.inch) * g.DpiY
                ' Any other unit, such as Inch, Millimeter or Document, is reported and nothing is
                ' drawn.
                Case Else
                    MsgBox("Error: drawSelf does not support grapics with pageUnits of type: " & g.PageUnit)
                    Exit Sub
            End Select

            Me.Barcode1.PaintOnGraphics(g, xOffset, yOffset)

        Catch ex As Exception
            ' If painting fails, the exception text is drawn at the same offsets in place of the
            ' barcode.
            Using errFont As New Font("ARIAL", 12), errBrush As New SolidBrush(Color.Black)
                g.DrawString(ex.Message, errFont, errBrush, xOffset, yOffset)
            End Using
        Finally
            g.PageUnit = originalUnit
        End Try
    End Sub

    'store the metaFile
    Protected Overrides Function updateMetaFile() As System.Drawing.Imaging.Metafile
        ' sourceLine holds the text of the step being run, so the error box can say which step
        ' failed.
        Dim sourceLine As String = ""
        Try
            sourceLine = "If Not mMetaFile Is Nothing Then mMetaFile.Dispose()"
            ' The old picture is released before a new one is built. mMetaFile is only replaced
            ' once the new metafile is ready.
            If Not mMetaFile Is Nothing Then mMetaFile.Dispose()
            'get a resolution independent picture from the barcode
            Dim skipImage As Boolean = False
            Try
                sourceLine = "If Barcode1.IndependentEMF.Width > 0 Then"
                ' Reading IndependentEMF is used as a check. If the barcode cannot produce a
                ' picture, the exception marks it as not drawable and a blank metafile is recorded
                ' instead.
                If Barcode1.IndependentEMF.Width > 0 Then
                End If
            Catch ex As Exception
                skipImage = True
                Me.doNotDrawMe = True
            End Try

            sourceLine = "Dim newGraphics As Graphics = Me.CreateGraphics()"
            Dim graphics As System.Drawing.Graphics = Me.CreateGraphics()
            sourceLine = "Dim hdc As IntPtr = newGraphics.GetHdc()"
            Dim hdc As IntPtr = graphics.GetHdc()
            sourceLine = "Dim metaFile1 As New Metafile(hdc, EmfType.EmfPlusOnly)"
            ' The metafile is linked to this control's device context, which gives it its
            ' reference resolution. The device context is released only after recording has
            ' finished.
            Dim metaFile1 As New System.Drawing.Imaging.Metafile(hdc, System.Drawing.Imaging.EmfType.EmfPlusOnly)
            sourceLine = "Dim metaGraphics As Graphics = Graphics.FromImage(metaFile1)"
            Dim metaGraphics As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(metaFile1)
            sourceLine = "metaGraphics.PageUnit = GraphicsUnit.Point"
            ' The unit is set to points because componentWidth and componentHeight are the point
            ' sizes calculated in validateSettings.
            metaGraphics.PageUnit = GraphicsUnit.Point
            sourceLine = "If Me.Value = ""NULL"" Or skipImage = False Then"
            ' For "NULL" or a failed check, the metafile stays empty, but it is still stored and
            ' marked valid so it is not rebuilt over and over.
            If Me.Value <> "NULL" And Not skipImage Then
                sourceLine = "metaGraphics.DrawImage(Barcode1.IndependentEMF , 0, 0, componentWidth, componentHeight)"
                metaGraphics.DrawImage(Barcode1.IndependentEMF, 0, 0, componentWidth, componentHeight)
            End If
            sourceLine = "metaGraphics.Dispose()"
            ' The recording graphics is disposed first, which finishes the metafile, before the
            ' device context it was made from is handed back.
            metaGraphics.Dispose()
            sourceLine = "newGraphics.ReleaseHdc(hdc)"
            graphics.ReleaseHdc(hdc)
            sourceLine = "newGraphics.Dispose()"
            graphics.Dispose()
            sourceLine = "mMetaFile = metaFile1"
            mMetaFile = metaFile1
            sourceLine = "Return metaFile1"
            metaFileValid = True
            Return metaFile1
        Catch ex As Exception
            ' On failure the step is reported and Nothing is returned; metaFileValid is not set
            ' here.
            MsgBox("An error occured executing the following line of code" & vbCr & sourceLine & vbCr & Err.Source & "-" & Err.Description, MsgBoxStyle.Critical, "DDBarcode_PDF417:updateMetafile  - ERROR")
            Err.Clear()
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Keeps the barcode, the component size and the cached metafile in line with Value, Angle and
    ''' the printer resolution. The first Try only handles "NULL" and barcode failures; the second
    ''' Try rebuilds the picture when needed.
    ''' </summary>
    Public Overrides Sub validateSettings()
        Dim rotationAngle As MidaDex.Windows.Forms.PDF417Barcode.RotationAngles
        Try
            ' DataToEncode is kept equal to Value before the picture is probed.
            If Barcode1.DataToEncode <> Me.Value Then Barcode1.DataToEncode = Me.Value

            ' If the barcode cannot render the new data, this check raises an exception, which
            ' goes to the first Catch.
            If Barcode1.IndependentEMF.Width > 0 Then
            End If

            ' Coming back from "NULL" or from a failure (doNotDrawMe is set), the data and
            ' rotation are set again to force the barcode to rebuild, and the metafile is marked
            ' stale.
            If Me.Value <> "NULL" Then
                stopPaint = False
                If doNotDrawMe = True Then
                    doNotDrawMe = False
                    Barcode1.RotationAngle = Barcode1.RotationAngle 'by changing the data to encode i set meta file invalid
                    Barcode1.DataToEncode = Me.Value 'by changing the data to encode i set meta file invalid
                    metaFileValid = False
                Else
                    doNotDrawMe = False
                End If
            Else
                ' For "NULL", the first call only sets doNotDrawMe. A second call while it is
                ' already set marks the metafile valid, so the empty picture is accepted.
                stopPaint = True
                If doNotDrawMe Then
                    metaFileValid = True
                Else
                    doNotDrawMe = True
                End If
                Exit Sub
            End If
        Catch ex As Exception
            ' Only the first failure in a row records a blank metafile and repaints. Later
            ' failures, with doNotDrawMe already set, return at once.
            If Not doNotDrawMe Then
                doNotDrawMe = True
                metaFileValid = False
                updateMetaFile()
                Me.Refresh()
            End If
            Exit Sub
        End Try
        Try
            ' Without a canvas there is nothing to size against, so nothing is rebuilt.
            If getCanvas Is Nothing Then Exit Sub
            ' Painting is blocked while the size and metafile are being rebuilt.
            stopPaint = True

            ' The picture is rebuilt when there is no cached metafile, when it was marked stale,
            ' or when the encoded data no longer matches Value.
            If mMetaFile Is Nothing _
                Or metaFileValid = False _
                Or Barcode1.DataToEncode <> Me.Value Then

                If Barcode1.DataToEncode <> Me.Value Then Barcode1.DataToEncode = Me.Value

                ' This maps the component's four right-angle rotations onto the barcode's own
                ' rotation values. For any other Angle, the local variable keeps its default
                ' value.
                Select Case Me.Angle
                    Case RotationAngles.angle_0
                        rotationAngle = Windows.Forms.PDF417Barcode.RotationAngles.Zero_Degrees
                    Case RotationAngles.angle_90
                        rotationAngle = Windows.Forms.PDF417Barcode.RotationAngles.Ninety_Degrees
                    Case RotationAngles.angle_180
                        rotationAngle = Windows.Forms.PDF417Barcode.RotationAngles.One_Hundred_Eighty_Degrees
                    Case RotationAngles.angle_270
                        rotationAngle = Windows.Forms.PDF417Barcode.RotationAngles.Two_Hundred_Seventy_Degrees
                End Select
                If rotationAngle <> Barcode1.RotationAngle Then Me.Barcode1.RotationAngle = rotationAngle

                'now I upated my metaFile and componentSize 
                'NOTE: componentSize is different from barcode.size 
                If Barcode1.ResolutionCustomDPI <> Me.OwnerLabelComponent.PrintingLayout.cachedPrinterResolution _
                   Or Barcode1.Resolution <> Windows.Forms.PDF417Barcode.Resolutions.Custom Then
                    Barcode1.ResolutionCustomDPI = Me.OwnerLabelComponent.PrintingLayout.cachedPrinterResolution
                    Barcode1.Resolution = MidaDex.Windows.Forms.PDF417Barcode.Resolutions.Custom
                End If

                Dim newGraphics As System.Drawing.Graphics = Me.CreateGraphics
                ' Pixels divided by DPI gives inches, which are then turned into points. For
                ' example, 600 pixels at 300 DPI is 2 inches, or 144 points.
                Dim newWidth As Single = RulerConverter.UnitsToPoints(Barcode1.BMPPicture.Width / Barcode1.ResolutionCustomDPI, supportedUnits.inch)
                Dim newHeight As Single = RulerConverter.UnitsToPoints(Barcode1.BMPPicture.Height / Barcode1.ResolutionCustomDPI, supportedUnits.inch)
                newGraphics.Dispose()

                ' componentSize is only reassigned when a dimension has actually changed.
                If componentWidth <> newWidth Or componentHeight <> newHeight Then componentSize = New exactSize(newWidth, newHeight)
                ' The metafile is rebuilt after the size is set, because it draws the picture at
                ' componentWidth by componentHeight.
                Me.updateMetaFile()
            End If
            stopPaint = False
        Catch ex As Exception
            errorOut("DDBarcode_PDF417:validateSettings")
        End Try

    End Sub


    ''' <summary>
    ''' Double-clicking the barcode opens the same property dialog as the component itself.
    ''' </summary>
    Private Sub Barcode1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Barcode1.DoubleClick
        Me.showPropertyWindow()
    End Sub

    Private Sub DDBarcode_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo errorHandler
        ' The component can be dragged but not stretched, because its size is always taken from
        ' the barcode bitmap in validateSettings.
        Me.ParentDDComponent.isDraggable = True
        Me.ParentDDComponent.isHorizontallyStretchable = False
        Me.ParentDDComponent.isVerticallyStretchable = False
        Me.metaFileValid = False
        Exit Sub
errorHandler:
        errorOut("DDBarcode_DataMatrix:DDBarcode_Load")
    End Sub
    ''' <summary>
    ''' Holds the dialog only while showPropertyWindow is running; it is disposed as soon as the
    ''' dialog closes.
    ''' </summary>
    Private propertyWindow_DDSubComponent As frmDDBarcode_PDF417
    Public Overrides Sub showPropertyWindow()
        On Error GoTo errorHandler
        propertyWindow_DDSubComponent = New frmDDBarcode_PDF417(Me)
        ' The dialog is modal, so the canvas is only invalidated and validated again after the
        ' user has closed it.
        propertyWindow_DDSubComponent.ShowDialog(Me.ParentForm)
        propertyWindow_DDSubComponent.Dispose()
        ' Marking the canvas metafile stale before validateSettings(True) makes the canvas rebuild
        ' its picture with the edited settings, and then it is repainted.
        Me.getCanvas.metaFileValid = False
        Me.getCanvas.validateSettings(True)
        Me.getCanvas.Refresh()
        Exit Sub
errorHandler:
        errorOut("DDSubComponent:showPropertyWindow")
    End Sub

    ''' <summary>
    ''' Setting the owner also sets the barcode to the owner's cached printer DPI with custom
    ''' resolution, which is the same state validateSettings requires before it calculates the size.
    ''' </summary>
    Public Overrides Property OwnerLabelComponent As LabelComponent
        Get
            Return MyBase.OwnerLabelComponent
        End Get
        Set(value As LabelComponent)
            MyBase.OwnerLabelComponent = value
            Me.Barcode1.ResolutionCustomDPI = OwnerLabelComponent.PrintingLayout.cachedPrinterResolution
            Me.Barcode1.Resolution = MidaDex.Windows.Forms.PDF417Barcode.Resolutions.Custom
        End Set
    End Property


End Class
