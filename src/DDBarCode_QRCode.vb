' Wraps a QR code barcode control as a label sub-component that saves and loads its settings as
' XML, sizes itself from the rendered barcode, and draws onto label or printer graphics. The
' bluePrint setter reads the attributes of a Barcode_QRCode element into Barcode1 and passes
' matching child elements to the base class. The bluePrint getter writes the same attributes back,
' so both sides must keep the same keys and formats. validateSettings copies the value read
' through Me(1) into the barcode, follows the printer resolution and rotation, resizes the
' component and calls updateMetaFile to cache an image, while drawSelf paints Barcode1 directly
' onto a Graphics. The flags doNotDrawMe, stopPaint and metaFileValid are shared by these methods
' and record whether the value is the "NULL" marker or the barcode failed to render.
Partial Public Class DDBarCode_QRCode
	Inherits DDLinkedSubComponent
#Region " Properties Used by Parent Class "

    Public Sub New()
        MyBase.New()
        ' This call is required by the Windows Form Designer: it creates the barcode control.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Gives callers direct access to the embedded barcode control, so settings changed through it
    ''' bypass the XML loader below.
    ''' </summary>
    Public ReadOnly Property Barcode() As MidaDex.Windows.Forms.QRCodeBarcode.QRCodeBarcode
        Get
            Return Barcode1
        End Get
    End Property

    Public Overrides Property OwnerLabelComponent() As LabelComponent
        Get
            Return MyBase.OwnerLabelComponent
        End Get
        Set(ByVal value As LabelComponent)
            MyBase.OwnerLabelComponent = value
            ' The printer resolution cached by the owner's layout becomes the barcode's custom
            ' DPI, so the bitmap is rendered at printer pixel density. Setting Resolution to
            ' Custom after the DPI makes that DPI the one in use. This setter reads
            ' OwnerLabelComponent.PrintingLayout, so the owner must already have a layout when it
            ' is assigned.
            Me.Barcode1.ResolutionCustomDPI = Me.OwnerLabelComponent.PrintingLayout.cachedPrinterResolution
            Me.Barcode1.Resolution = Windows.Forms.QRCodeBarcode.Resolutions.Custom
        End Set
    End Property

#End Region
    ''' <summary>
    ''' Element name used both to recognise this component's node when loading and to name the node
    ''' when saving.
    ''' </summary>
    Const mNodeName As String = "Barcode_QRCode"

    ''' <summary>
    ''' Shadows rather than overrides, so MyBase.NodeName still returns the base class's own element
    ''' name, which the loader uses to find the base settings among the child nodes.
    ''' </summary>
    Public Shadows ReadOnly Property NodeName() As String
        Get
            Return mNodeName
        End Get
    End Property

    ''' <summary>
    ''' Loads settings from an XML element. A node with no child nodes is ignored entirely,
    ''' attributes included, so a saved element only loads when it contains at least the base-class
    ''' child.
    ''' </summary>
    Public Overrides WriteOnly Property bluePrint() As System.Xml.XmlNode
        Set(ByVal value As System.Xml.XmlNode)
            ' Any failed conversion jumps to errorHandler and skips all remaining attributes and
            ' child nodes. For example, a font value of "Arial::10" splits into two parts, so
            ' reading index 2 fails.
            On Error GoTo errorHandler
            If value.HasChildNodes Then
                Dim i As Integer
                Dim j As Integer
                Dim tempNode As System.Xml.XmlNode = value
                Dim tempString As String
                Dim tempArray() As String
                Dim tempArray2() As String
                ' The element name is compared without regard to case, but a different element is
                ' rejected with a message and the barcode is left untouched.
                If UCase(tempNode.Name) = UCase(NodeName) Then
                    ' Painting is switched off while many properties change one after another, and
                    ' is switched back on after the child nodes are processed or in the error
                    ' handler.
                    Me.Barcode1.DoPaint = False
                    For i = 0 To tempNode.Attributes.Count - 1
                        tempString = UCase(tempNode.Attributes(i).Name)
                        If tempString = UCase("ApplyTilde") Then
                            Me.Barcode1.ApplyTilde = tempNode.Attributes(i).Value
                        ElseIf tempString = UCase("BackColor") Then
                            ' Colors are stored as the signed ARGB integer written by ToArgb, e.g.
                            ' opaque black is -16777216, and the attribute string is converted
                            ' implicitly to that integer before FromArgb.
                            Me.Barcode1.BackColor = Color.FromArgb(tempNode.Attributes(i).Value)
                        ElseIf tempString = UCase("CaptionAbove") Then
                            Me.Barcode1.CaptionAbove = tempNode.Attributes(i).Value
                        ElseIf tempString = UCase("CaptionBelow") Then
                            Me.Barcode1.CaptionBelow = tempNode.Attributes(i).Value
                        ElseIf tempString = UCase("CaptionBottomAlignment") Then
                            Me.Barcode1.CaptionBottomAlignment = tempNode.Attributes(i).Value
                        ElseIf tempString = UCase("CaptionBottomColor") Then
                            Me.Barcode1.CaptionBottomColor = Color.FromArgb(tempNode.Attributes(i).Value)
                        ElseIf tempString = UCase("CaptionBottomSpace") Then
                            ' Parsing with CI_US matches the ToString(CI_US) used when saving, so
                            ' a value such as "0.25" reads the same whatever the machine's
                            ' culture.
                            Me.Barcode1.CaptionBottomSpace = Convert.ToSingle(tempNode.Attributes(i).Value, CI_US)
                        ElseIf tempString = UCase("CaptionFontAbove") Then
                            tempArray = Split(tempNode.Attributes(i).Value, "::")
                            ' Font values have the form name::size::style, e.g. "Arial::10::1"
                            ' gives a 10 unit bold Arial. The size is always taken in pixels, and
                            ' the style is the FontStyle number written by the getter.
                            Me.Barcode1.CaptionFontAbove = New Font(tempArray(0), Convert.ToSingle(tempArray(1), CI_US), CType(CInt(tempArray(2)), FontStyle), GraphicsUnit.Pixel)
                        ElseIf tempString = UCase("CaptionFontBelow") Then
                            tempArray2 = Split(tempNode.Attributes(i).Value, "::")
                            Me.Barcode1.CaptionFontBelow = New Font(tempArray2(0), Convert.ToSingle(tempArray2(1), CI_US), CType(CInt(tempArray2(2)), FontStyle), GraphicsUnit.Pixel)
                        ElseIf tempString = UCase("CaptionTopAlignment") Then
                            Me.Barcode1.CaptionTopAlignment = tempNode.Attributes(i).Value
                        ElseIf tempString = UCase("CaptionTopColor") Then
                            Me.Barcode1.CaptionTopColor = Color.FromArgb(tempNode.Attributes(i).Value)
                        ElseIf tempString = UCase("CaptionTopSpace") Then
                            Me.Barcode1.CaptionTopSpace = Convert.ToSingle(tempNode.Attributes(i).Value, CI_US)

                        ElseIf tempString = UCase("EncodingMode") Then
                            Me.Barcode1.EncodingMode = tempNode.Attributes(i).Value
                        ElseIf tempString = UCase("ForeColor") Then
                            Me.Barcode1.ForeColor = Color.FromArgb(tempNode.Attributes(i).Value)
                        ElseIf tempString = UCase("Resolution") Then
                            Me.Barcode1.Resolution = tempNode.Attributes(i).Value

                        ElseIf tempString = UCase("TopMarginCM") Then
                            Me.Barcode1.TopMarginCM = Convert.ToSingle(tempNode.Attributes(i).Value, CI_US)
                        ElseIf tempString = UCase("LeftMarginCM") Then
                            Me.Barcode1.LeftMarginCM = Convert.ToSingle(tempNode.Attributes(i).Value, CI_US)
                        ElseIf tempString = UCase("ErrorCorrection") Then
                            Me.Barcode1.ErrorCorrection = tempNode.Attributes(i).Value
                        ElseIf tempString = UCase("Version") Then
                            Me.Barcode1.Version = tempNode.Attributes(i).Value
                        ElseIf tempString = UCase("XDimensionCM") Then
                            Me.Barcode1.XDimensionCM = Convert.ToSingle(tempNode.Attributes(i).Value, CI_US)


                        Else
                            ' An unrecognised attribute only shows a message; the loop continues
                            ' with the remaining attributes.
                            MsgBox("Error: " & NodeName & "-unknown attribute:" & tempNode.Attributes(i).Name)
                        End If
                    Next

                    For j = 0 To tempNode.ChildNodes.Count - 1
                        ' Only children named with the base class's element name are handed to the
                        ' base loader; any other child produces a message and is skipped.
                        If tempNode.ChildNodes(j).Name = MyBase.NodeName Then
                            MyBase.bluePrint = tempNode.ChildNodes(j)
                        Else
                            MsgBox(NodeName & " was unable to parse " & tempNode.ChildNodes(j).OuterXml & " FOR " & tempNode.ChildNodes(j).Name & " NODE")
                        End If
                    Next
                    Me.Barcode1.DoPaint = True
                Else
                    MsgBox(NodeName & " was unable to parse " & tempNode.InnerXml & " FOR " & tempNode.Name & " NODE")
                End If
                tempNode = Nothing
            End If
            Exit Property
errorHandler:
            ' Painting is re-enabled here because the failure may have happened after DoPaint was
            ' set to False.
            Me.Barcode1.DoPaint = True
            Debugger.errorOut("DDBarcode_QRCode:bluePrint", False, True, 0, Nothing)
        End Set
    End Property

    ''' <summary>
    ''' Saves the barcode settings as a new element appended to parentNode, then lets the base class
    ''' write its own child element inside it. The attribute names and formats must stay in step
    ''' with the setter above, or a saved label will not load back the same way.
    ''' </summary>
    Public Overrides ReadOnly Property bluePrint(ByVal parentNode As System.Xml.XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As System.Xml.XmlNode
        Get
            ' If any step fails, control reaches errorHandler and the getter returns Nothing
            ' instead of the element.
            On Error GoTo errorHandler
            Dim tempNode As System.Xml.XmlNode
            Dim tempNode2 As System.Xml.XmlNode
            Dim tempAttribute As System.Xml.XmlAttribute
            Dim xmlDoc As System.Xml.XmlDocument = parentNode.OwnerDocument

            tempNode = xmlDoc.CreateNode(Xml.XmlNodeType.Element, mNodeName, "")

            tempAttribute = xmlDoc.CreateAttribute("ApplyTilde")
            tempAttribute.Value = Me.Barcode1.ApplyTilde
            tempNode.Attributes.Append(tempAttribute)

            tempAttribute = xmlDoc.CreateAttribute("BackColor")
            tempAttribute.Value = Me.Barcode1.BackColor.ToArgb
            tempNode.Attributes.Append(tempAttribute)

            tempAttribute = xmlDoc.CreateAttribute("CaptionAbove")
            tempAttribute.Value = Me.Barcode1.CaptionAbove
            tempNode.Attributes.Append(tempAttribute)

            tempAttribute = xmlDoc.CreateAttribute("CaptionBelow")
            tempAttribute.Value = Me.Barcode1.CaptionBelow
            tempNode.Attributes.Append(tempAttribute)

            tempAttribute = xmlDoc.CreateAttribute("CaptionBottomAlignment")
            tempAttribute.Value = Me.Barcode1.CaptionBottomAlignment
            tempNode.Attributes.Append(tempAttribute)

            tempAttribute = xmlDoc.CreateAttribute("CaptionBottomColor")
            tempAttribute.Value = Me.Barcode1.CaptionBottomColor.ToArgb
            tempNode.Attributes.Append(tempAttribute)

            tempAttribute = xmlDoc.CreateAttribute("CaptionBottomSpace")
            ' Floating values are written with CI_US so the decimal separator does not depend on
            ' the current culture, matching Convert.ToSingle in the loader.
            tempAttribute.Value = Me.Barcode1.CaptionBottomSpace.ToString(CI_US)
            tempNode.Attributes.Append(tempAttribute)

            tempAttribute = xmlDoc.CreateAttribute("CaptionFontAbove")
            ' Written as name::size::style with the style as its numeric value, which is the exact
            ' layout the loader splits on "::".
            tempAttribute.Value = Me.Barcode1.CaptionFontAbove.Name & "::" & _
                                    captionFontSize(Me.Barcode1.CaptionFontAbove) & "::" & _
                                    Me.Barcode1.CaptionFontAbove.Style
            tempNode.Attributes.Append(tempAttribute)

            tempAttribute = xmlDoc.CreateAttribute("CaptionFontBelow")
            tempAttribute.Value = Me.Barcode1.CaptionFontBelow.Name & "::" & _
                                    captionFontSize(Me.Barcode1.CaptionFontBelow) & "::" & _
                                    Me.Barcode1.CaptionFontBelow.Style
            tempNode.Attributes.Append(tempAttribute)

            tempAttribute = xmlDoc.CreateAttribute("CaptionTopAlignment")
            tempAttribute.Value = Me.Barcode1.CaptionTopAlignment
            tempNode.Attributes.Append(tempAttribute)

            tempAttribute = xmlDoc.CreateAttribute("CaptionTopColor")
            tempAttribute.Value = Me.Barcode1.CaptionTopColor.ToArgb
            tempNode.Attributes.Append(tempAttribute)

            tempAttribute = xmlDoc.CreateAttribute("CaptionTopSpace")
            tempAttribute.Value = Me.Barcode1.CaptionTopSpace.ToString(CI_US)
            tempNode.Attributes.Append(tempAttribute)

            tempAttribute = xmlDoc.CreateAttribute("EncodingMode")
            tempAttribute.Value = Me.Barcode1.EncodingMode
            tempNode.Attributes.Append(tempAttribute)

            tempAttribute = xmlDoc.CreateAttribute("ForeColor")
            tempAttribute.Value = Me.Barcode1.ForeColor.ToArgb
            tempNode.Attributes.Append(tempAttribute)

            tempAttribute = xmlDoc.CreateAttribute("Resolution")
            tempAttribute.Value = Me.Barcode1.Resolution
            tempNode.Attributes.Append(tempAttribute)

            tempAttribute = xmlDoc.CreateAttribute("TopMarginCM")
            tempAttribute.Value = Me.Barcode1.TopMarginCM.ToString(CI_US)
            tempNode.Attributes.Append(tempAttribute)

            tempAttribute = xmlDoc.CreateAttribute("LeftMarginCM")
            tempAttribute.Value = Me.Barcode1.LeftMarginCM.ToString(CI_US)
            tempNode.Attributes.Append(tempAttribute)

            tempAttribute = xmlDoc.CreateAttribute("ErrorCorrection")
            tempAttribute.Value = Me.Barcode1.ErrorCorrection
            tempNode.Attributes.Append(tempAttribute)

            tempAttribute = xmlDoc.CreateAttribute("Version")
            tempAttribute.Value = Me.Barcode1.Version
            tempNode.Attributes.Append(tempAttribute)

            tempAttribute = xmlDoc.CreateAttribute("XDimensionCM")
            tempAttribute.Value = Me.Barcode1.XDimensionCM.ToString(CI_US)
            tempNode.Attributes.Append(tempAttribute)
            
            xmlDoc = Nothing
            ' The element is attached to parentNode before the base getter runs, so the base class
            ' receives a node that already belongs to the document tree.
            parentNode.AppendChild(tempNode)
            tempNode2 = MyBase.bluePrint(tempNode)
            Return tempNode
errorHandler:
            Debugger.errorOut("DDBarcode_QRCode:bluePrint", False, True, 0, Nothing)
        End Get
    End Property

    ''' <summary>
    ''' Paints the barcode at the given offset on a Graphics that must end up in pixel units. Point
    ''' and Display units are switched to pixels and the offsets converted; any other unit is
    ''' refused with a message.
    ''' </summary>
    Public Overrides Sub drawSelf(ByVal g As System.Drawing.Graphics, ByVal xOffset As Single, ByVal yOffset As Single, ByVal printing As Boolean)
        Dim originalPageUnit As GraphicsUnit = g.PageUnit
        Try
            ' A value of "NULL" means the barcode is suppressed and nothing is drawn; the Finally
            ' block still runs.
            If Me(1) = "NULL" Then Exit Sub

            ' Do not allow this routine to function when the page unit is not set to pixels
            ' it should be pixel based to properly render component locations.
            If g.PageUnit <> GraphicsUnit.Pixel Then
                If g.PageUnit = GraphicsUnit.Point Then
                    ' Under .net 4.0 terminal printing left whitespace on rotated printers because
                    ' the graphics object was not expecting a pagecanvas GraphicsUnit to 
                    ' be set to point.
                    ' converting Points to pixels for the Pixel canvas is the solution
                    ' Additionally we must convert the xoffset, yoffset values because
                    ' they are supplied as points (the unit for the current pageunit)
                    ' this is for all units that are not supported (like points)

                    g.PageUnit = GraphicsUnit.Pixel
                    ' The offset arrives in points. It is converted to inches and then multiplied
                    ' by the device DPI, so an offset equal to 1 inch on a 300 DPI device becomes
                    ' 300 pixels.
                    xOffset = RulerConverter.PointsToUnits(xOffset, supportedUnits.inch) * g.DpiX
                    yOffset = RulerConverter.PointsToUnits(yOffset, supportedUnits.inch) * g.DpiY

                ElseIf g.PageUnit = GraphicsUnit.Display Then

                    g.PageUnit = GraphicsUnit.Pixel
                    ' Display units are first converted to points and then follow the same
                    ' inch-to-pixel route as the point case.
                    xOffset = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(xOffset, supportedUnits.display), supportedUnits.inch) * g.DpiX
                    yOffset = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(yOffset, supportedUnits.display), supportedUnits.inch) * g.DpiY

                Else
                    MsgBox("Error: drawSelf does not support grapics with pageUnits of type: " & g.PageUnit)
                    Exit Sub
                End If
            End If

            ' The barcode control does its own rendering into the caller's Graphics at the pixel
            ' offsets computed above.
            Me.Barcode1.PaintOnGraphics(g, xOffset, yOffset)

        Catch ex As Exception
            ' On failure the exception message is drawn where the barcode would be, so the problem
            ' shows on the label instead of stopping the surrounding drawing.
            Using errorFont As New Font("ARIAL", 12), errorBrush As New SolidBrush(Color.Black)
                g.DrawString(ex.Message, errorFont, errorBrush, xOffset, yOffset)
            End Using
        Finally
            ' Restores the caller's page unit whether the method finished, exited early or failed,
            ' so later drawing on the same Graphics is not affected by the switch to pixels.
            g.PageUnit = originalPageUnit
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the cached metafile from the barcode's independent EMF image, scaled to the
    ''' component size, and stores it in mMetaFile. It returns Nothing when any step fails.
    ''' </summary>
    Protected Overrides Function updateMetaFile() As System.Drawing.Imaging.Metafile
        Dim currentCodeLine As String
        Dim noPaint As Boolean
        updateMetaFile = Nothing
        currentCodeLine = ""

        Try
            ' currentCodeLine records the step about to run, so the message below names the line that
            ' failed.
            currentCodeLine = "If Not mMetaFile Is Nothing Then mMetaFile.Dispose()"
            ' The previous metafile is disposed before a new one is made, since mMetaFile is
            ' replaced below.
            If Not mMetaFile Is Nothing Then mMetaFile.Dispose()

            Try
                currentCodeLine = "If Barcode1.IndependentEMF.Width > 0 Then"

                ' The condition only reads IndependentEMF. If producing that image throws, the
                ' inner catch marks the component as not drawable and the metafile is still built,
                ' but left empty.
                If Barcode1.IndependentEMF.Width > 0 Then
                End If
            Catch ex As Exception
                noPaint = True
                doNotDrawMe = True
            End Try

            currentCodeLine = "Dim newGraphics As Graphics = Me.CreateGraphics()"
            Dim newGraphics As Graphics = Me.CreateGraphics
            currentCodeLine = "Dim hdc As IntPtr = newGraphics.GetHdc()"
            Dim hdc As IntPtr = newGraphics.GetHdc
            currentCodeLine = "Dim metaFile1 As New Metafile(hdc, EmfType.EmfPlusOnly)"
            ' The metafile is referenced to this control's device context, which is why the hdc
            ' must stay acquired until recording ends.
            Dim metaFile1 As New System.Drawing.Imaging.Metafile(hdc, System.Drawing.Imaging.EmfType.EmfPlusOnly)
            currentCodeLine = "Dim metaGraphics As Graphics = Graphics.FromImage(metaFile1)"
            Dim g As Graphics = Graphics.FromImage(metaFile1)
            currentCodeLine = "metaGraphics.PageUnit = GraphicsUnit.Point"
            ' Point units make the componentWidth and componentHeight values, which are in points,
            ' map directly onto the recorded image.
            g.PageUnit = GraphicsUnit.Point
            currentCodeLine = "If Me.Value = ""NULL"" Or skipImage = False Then"
            ' The barcode image is drawn only for a real value whose EMF could be produced;
            ' otherwise an empty metafile is still stored and marked valid.
            If Me(1) <> "NULL" And Not noPaint Then
                currentCodeLine = "metaGraphics.DrawImage(Barcode1.IndependentEMF , 0, 0, componentWidth, componentHeight)"
                g.DrawImage(Barcode1.IndependentEMF, 0, 0, Me.componentWidth, Me.componentHeight)
            End If
            currentCodeLine = "metaGraphics.Dispose()"
            ' Disposing the metafile's Graphics ends recording, so it comes before the device
            ' context is released and before the metafile is used.
            g.Dispose()
            currentCodeLine = "newGraphics.ReleaseHdc(hdc)"
            newGraphics.ReleaseHdc(hdc)
            currentCodeLine = "newGraphics.Dispose()"
            newGraphics.Dispose()
            currentCodeLine = "mMetaFile = metaFile1"
            mMetaFile = metaFile1
            currentCodeLine = "Return metaFile1"
            ' metaFileValid is set only when every step succeeded; after an error it keeps its
            ' previous value.
            metaFileValid = True
            updateMetaFile = metaFile1
        Catch
            ' The message names the step recorded in currentCodeLine just before the failure,
            ' together with the error details.
            MsgBox("An error occured executing the following line of code" & vbCr & currentCodeLine & vbCr & Err.Source & "-" & Err.Description, MsgBoxStyle.Critical, "DDBarcode_QRCode:updateMetafile  - ERROR")
            Err.Clear()
        End Try
    End Function
    ''' <summary>
    ''' Synchronises the barcode with the component value and suppression state, then rebuilds the
    ''' size and metafile when needed. A "NULL" value stops painting: the first such call only sets
    ''' doNotDrawMe, and later calls mark the metafile valid and return.
    ''' </summary>
    Public Overrides Sub validateSettings()
        ' Checks the image state to be sure it dimensions are fully defined

        Try

            ' The data is refreshed before the EMF is read, so the probe on the next line checks
            ' the current value.
            If Me.Barcode1.DataToEncode <> Me(1) Then Me.Barcode1.DataToEncode = Me(1)
            ' Reading IndependentEMF acts as a render check; a failure here jumps to the catch
            ' below.
            If Me.Barcode1.IndependentEMF.Width > 0 Then
            End If

            ' ***************************  added due to large barcode exception (Ver 2.0.2145.39869)
            If Me(1) <> "NULL" Then
                ' Coming back from a suppressed state, the angle and data are reassigned and the
                ' metafile is marked invalid, so sizing rebuilds it.
                Me.stopPaint = False
                ' doNotDrawMe set here means the previous call suppressed the barcode.
                If doNotDrawMe Then
                    doNotDrawMe = False
                    Me.Barcode1.RotationAngle = Me.Barcode1.RotationAngle
                    Me.Barcode1.DataToEncode = Me(1)
                    Me.metaFileValid = False
                    GoTo [continue]
                Else
                    doNotDrawMe = False
                End If
                GoTo [continue]
            Else
                Me.stopPaint = True
                If doNotDrawMe Then
                    Me.metaFileValid = True
                    Exit Sub
                Else
                    doNotDrawMe = True
                End If

            End If
            ' ***************************

        Catch ex As Exception
            ' The recovery runs only on the first failure: doNotDrawMe is set, an empty metafile
            ' is built and the control repainted, and later failures simply return.
            If Not Me.doNotDrawMe Then
                Me.doNotDrawMe = True
                Me.metaFileValid = False
                Me.updateMetaFile()
                Me.Refresh()
            End If
            Exit Sub
        End Try
        Exit Sub
[continue]:
        Try
            Dim widthSize, heightSize As Single
            Dim newRotationAngle As MidaDex.Windows.Forms.QRCodeBarcode.RotationAngles

            ' Resizing needs the owning canvas; without it nothing changes, and stopPaint keeps
            ' the False value set earlier.
            If Me.getCanvas Is Nothing Then Exit Sub
            ' Painting is held off while the size and metafile change, and resumes at the end of
            ' this block.
            Me.stopPaint = True


            ' calulate bounds in pixels
            If Me.mMetaFile Is Nothing Or Not Me.metaFileValid Or Me.Barcode1.DataToEncode <> Me(1) Then
                If Me.Barcode1.DataToEncode <> Me(1) Then Me.Barcode1.DataToEncode = Me(1)

                ' Maps the component's own rotation enum onto the barcode control's enum. Any
                ' other angle value leaves newRotationAngle at its default.
                Select Case Me.Angle(False)
                    Case RotationAngles.angle_0
                        newRotationAngle = MidaDex.Windows.Forms.QRCodeBarcode.RotationAngles.Zero_Degrees
                    Case RotationAngles.angle_90
                        newRotationAngle = MidaDex.Windows.Forms.QRCodeBarcode.RotationAngles.Ninety_Degrees
                    Case RotationAngles.angle_180
                        newRotationAngle = MidaDex.Windows.Forms.QRCodeBarcode.RotationAngles.One_Hundred_Eighty_Degrees
                    Case RotationAngles.angle_270
                        newRotationAngle = MidaDex.Windows.Forms.QRCodeBarcode.RotationAngles.Two_Hundred_Seventy_Degrees
                End Select

                If newRotationAngle <> Me.Barcode1.RotationAngle Then
                    Me.Barcode1.RotationAngle = newRotationAngle
                End If

                ' The printer resolution may have changed since OwnerLabelComponent was set, so
                ' the custom DPI is reapplied before the bitmap size is read.
                If Me.Barcode1.ResolutionCustomDPI <> Me.OwnerLabelComponent.PrintingLayout.cachedPrinterResolution Or _
                    Me.Barcode1.Resolution <> Windows.Forms.QRCodeBarcode.Resolutions.Custom Then
                    Me.Barcode1.ResolutionCustomDPI = Me.OwnerLabelComponent.PrintingLayout.cachedPrinterResolution
                    Me.Barcode1.Resolution = Windows.Forms.QRCodeBarcode.Resolutions.Custom
                End If

                Dim g As Graphics = Me.CreateGraphics

                ' Bitmap pixels divided by DPI give inches, which are then converted to points.
                ' For example, 600 pixels at 300 DPI is 2 inches.
                widthSize = RulerConverter.UnitsToPoints(Me.Barcode1.BMPPicture.Width / Me.Barcode1.ResolutionCustomDPI, supportedUnits.inch)
                heightSize = RulerConverter.UnitsToPoints(Me.Barcode1.BMPPicture.Height / Me.Barcode1.ResolutionCustomDPI, supportedUnits.inch)
                g.Dispose()

                ' The size is assigned only when it differs, since assigning it also moves the
                ' component and its ruler positions.
                If Me.componentWidth <> widthSize Or Me.componentHeight <> heightSize Then
                    ' updates location and ruler locations
                    Me.componentSize = New exactSize(widthSize, heightSize)
                End If

                ' The metafile is rebuilt after the resize, because it draws the EMF scaled to
                ' componentWidth and componentHeight.
                Me.updateMetaFile()

                If Me.Visible And Me.componentWidth > 1 And Me.componentHeight > 1 Then
                End If


            End If
            Me.stopPaint = False

            Exit Sub

        Catch ex As Exception
            Call Debugger.errorOut("DDBarcode_QRCode:validateSettings", False, True, 0, Nothing)
        End Try
    End Sub
    Private Sub Barcode1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Barcode1.DoubleClick
        ' Shows the property window for this object when the barcode is double clicked
        Me.showPropertyWindow()
    End Sub
    ''' <summary>
    ''' Sets up how the parent component may be handled and forces the first validation to build a
    ''' metafile.
    ''' </summary>
    Private Sub DDBarcode_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' initialize the object
        On Error GoTo ErrorHandler
        Me.ParentDDComponent.isDraggable = True
        ' Stretching is turned off because validateSettings derives the size from the barcode
        ' bitmap and would override any manual size.
        Me.ParentDDComponent.isHorizontallyStretchable = False
        Me.ParentDDComponent.isVerticallyStretchable = False


        Me.metaFileValid = False

        Exit Sub
ErrorHandler:
        ' Any failure here is reported through Debugger.errorOut and the rest of the setup is
        ' skipped.
        Call Debugger.errorOut("DDBarcode_DataMatrix:DDBarcode_Load", False, True, 0, Nothing)
    End Sub

#Region " Property Window Routines "
    ''' <summary>
    ''' Holds the most recent settings dialog; each call to showPropertyWindow replaces it with a
    ''' new form.
    ''' </summary>
    Private propertyWindow_DDSubComponent As frmDDBarCode_QRCode
    ' Shows the property window for this object

    Public Overrides Sub showPropertyWindow()
        ' Shows the property window for this object
        ' This can be called from a Sub-Component of this object (like the DatSource object) Or this object.
        ' Added Version 2.0.2144.31628
        On Error GoTo ErrorHandler


        ' Each call shows a new form, which is disposed as soon as it closes.
        propertyWindow_DDSubComponent = New frmDDBarCode_QRCode(Me)
        ' ShowDialog blocks until the user closes the form, so the canvas refresh below sees the
        ' edited settings.
        propertyWindow_DDSubComponent.ShowDialog(Me.ParentForm)
        propertyWindow_DDSubComponent.Dispose()

        ' The canvas metafile is invalidated and the canvas validated again so the edited barcode
        ' is resized and redrawn.
        Me.getCanvas.metaFileValid = False
        Me.getCanvas.validateSettings(True, True)
        Me.getCanvas.Refresh()
        Exit Sub
ErrorHandler:
        Call Debugger.errorOut("DDSubComponent:showPropertyWindow", False, True, 0, Nothing)

    End Sub
#End Region
End Class
