' Wraps a Data Matrix barcode control so it can sit as a component on a label design surface. It
' loads and saves its settings as an XML node, paints onto a supplied Graphics for screen or
' print, and keeps a cached metafile picture in step with the component's value. The bluePrint
' setter copies attributes onto Barcode1 and hands the nested base-class node to MyBase; the
' getter writes the same attribute names and then lets MyBase add its own part. validateSettings
' copies Value(1) into the barcode and uses the text "NULL" to decide whether the component is
' drawn at all. When drawn, it resizes the component from the barcode bitmap and calls
' updateMetaFile to rebuild mMetaFile. Load marks the metafile invalid so the first validation
' rebuilds it, and closing the property dialog makes the canvas revalidate and repaint.
Option Explicit On

Imports System.Xml

Partial Public Class DDBarcode_DataMatrix

    Public Sub New()
        MyBase.New()
        ' This call is required by the Windows Form Designer: it creates the barcode control.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Gives outside code direct access to the inner barcode control built by InitializeComponent,
    ''' so its settings can be changed without a matching member on this class.
    ''' </summary>
    Public ReadOnly Property Barcode() As MidaDex.Windows.Forms.DataMatrixBarcode.DataMatrixBarcode
        Get
            Return Me.Barcode1
        End Get
    End Property


    Public Overrides Property OwnerLabelComponent() As LabelComponent
        Get
            Return MyBase.OwnerLabelComponent
        End Get
        Set(ByVal value As LabelComponent)

            ' OwnerLabelComponent is read back right after this assignment, so value and its
            ' PrintingLayout must not be Nothing or the setter raises an error.
            MyBase.OwnerLabelComponent = value

            'be sure that we also set the property of the barcode component
            Barcode1.ResolutionCustomDPI = OwnerLabelComponent.PrintingLayout.cachedPrinterResolution
            ' The printer DPI is assigned first, then the mode is switched to Custom;
            ' validateSettings checks this same pair before a rebuild and reapplies both if either
            ' differs.
            Barcode1.Resolution = MidaDex.Windows.Forms.DataMatrixBarcode.Resolutions.Custom
        End Set

    End Property

    ''' <summary>
    ''' Element name used when saving; the setter compares it case-insensitively against the
    ''' incoming node's name.
    ''' </summary>
    Private Const mNodeName As String = "Barcode_DataMatrix"
    ''' <summary>
    ''' Because this is Shadows rather than Overrides, code holding a base-type reference still gets
    ''' the base NodeName. Inside bluePrint, MyBase.NodeName is what identifies the nested base
    ''' node.
    ''' </summary>
    Public Shadows ReadOnly Property NodeName() As String
        Get
            NodeName = mNodeName
        End Get
    End Property

    Public Overrides WriteOnly Property bluePrint() As System.Xml.XmlNode
        Set(ByVal Value As System.Xml.XmlNode)
            ' Any runtime error in the setter, including a failed conversion of an attribute
            ' value, jumps to errorOut and skips the remaining attributes and child nodes.
            On Error GoTo errorOut
            ' A node that has attributes but no child elements is ignored as a whole, so none of
            ' its attributes are applied.
            If Not Value.HasChildNodes Then
                Exit Property
            Else
                With Value
                    Dim intAttribute As Integer
                    Dim intChildNode As Integer
                    Dim tempAry() As String
                    Dim tempAry2() As String
                    If UCase(.Name) = UCase(Me.NodeName) Then
                        ' Painting is suspended while many properties change one after another;
                        ' both the normal path and the error handler turn it back on.
                        Me.Barcode1.DoPaint = False
                        ' Attribute names are matched case-insensitively through UCase, so
                        ' "applytilde" and "ApplyTilde" load the same setting.
                        For intAttribute = 0 To .Attributes.Count - 1
                            Select Case UCase(.Attributes(intAttribute).Name)
                                Case UCase("ApplyTilde")
                                    ' Values given without an explicit conversion rely on Visual
                                    ' Basic's implicit conversion from the attribute string to the
                                    ' property's type. A string that cannot convert raises an
                                    ' error and goes to errorOut.
                                    Me.Barcode1.ApplyTilde = .Attributes(intAttribute).Value
                                Case UCase("BackColor")
                                    ' Colors are saved as the signed integer from ToArgb and
                                    ' rebuilt here with FromArgb. For example, opaque black is
                                    ' stored as -16777216.
                                    Me.Barcode1.BackColor = Color.FromArgb(.Attributes(intAttribute).Value)
                                Case UCase("CaptionAbove")
                                    Me.Barcode1.CaptionAbove = .Attributes(intAttribute).Value
                                Case UCase("CaptionBelow")
                                    Me.Barcode1.CaptionBelow = .Attributes(intAttribute).Value
                                Case UCase("CaptionBottomAlignment")
                                    Me.Barcode1.CaptionBottomAlignment = .Attributes(intAttribute).Value
                                Case UCase("CaptionBottomColor")
                                    Me.Barcode1.CaptionBottomColor = Color.FromArgb(.Attributes(intAttribute).Value)
                                Case UCase("CaptionBottomSpace")
                                    ' Numbers are parsed with CI_US, matching ToString(CI_US) in
                                    ' the getter. The saved text therefore reads back the same
                                    ' whatever the machine's culture settings.
                                    Me.Barcode1.CaptionBottomSpace = Convert.ToSingle(.Attributes(intAttribute).Value, CI_US)
                                Case UCase("CaptionFontAbove")
                                    ' The font text has the form name::size::style. The size is
                                    ' read as a float and the font is built in pixel units, so
                                    ' "Arial::12::0" gives a 12-pixel regular Arial. Fewer than
                                    ' three parts raises an index error. A font name that itself
                                    ' contains "::" shifts the parts.
                                    tempAry = Split(.Attributes(intAttribute).Value, "::")
                                    Me.Barcode1.CaptionFontAbove = New Font(tempAry(0), Convert.ToSingle(tempAry(1), CI_US), tempAry(2), System.Drawing.GraphicsUnit.Pixel)
                                Case UCase("CaptionFontBelow")
                                    tempAry2 = Split(.Attributes(intAttribute).Value, "::")
                                    Me.Barcode1.CaptionFontBelow = New Font(tempAry2(0), Convert.ToSingle(tempAry2(1), CI_US), tempAry2(2), System.Drawing.GraphicsUnit.Pixel)
                                Case UCase("CaptionTopAlignment")
                                    Me.Barcode1.CaptionTopAlignment = .Attributes(intAttribute).Value
                                Case UCase("CaptionTopColor")
                                    Me.Barcode1.CaptionTopColor = Color.FromArgb(.Attributes(intAttribute).Value)
                                Case UCase("CaptionTopSpace")
                                    Me.Barcode1.CaptionTopSpace = Convert.ToSingle(.Attributes(intAttribute).Value, CI_US)
                                Case UCase("EncodingMode")
                                    Me.Barcode1.EncodingMode = .Attributes(intAttribute).Value
                                Case UCase("ForeColor")
                                    Me.Barcode1.ForeColor = Color.FromArgb(.Attributes(intAttribute).Value)
                                Case UCase("LeftMarginCM")
                                    Me.Barcode1.LeftMarginCM = Convert.ToSingle(.Attributes(intAttribute).Value, CI_US)
                                Case UCase("PreferredFormat")
                                    Me.Barcode1.PreferredFormat = .Attributes(intAttribute).Value
                                Case UCase("Resolution")
                                    Me.Barcode1.Resolution = .Attributes(intAttribute).Value
                                Case UCase("TopMarginCM")
                                    Me.Barcode1.TopMarginCM = Convert.ToSingle(.Attributes(intAttribute).Value, CI_US)
                                Case UCase("XDimensionCM")
                                    Me.Barcode1.XDimensionCM = Convert.ToSingle(.Attributes(intAttribute).Value, CI_US)
                                Case UCase("XDimensionMILS")
                                    Me.Barcode1.XDimensionMILS = Convert.ToSingle(.Attributes(intAttribute).Value, CI_US)
                                Case Else
                                    ' An unknown attribute is only reported; the loop goes on with
                                    ' the next attribute.
                                    MsgBox("Error: " & Me.NodeName & "-unknown attribute:" & .Attributes(intAttribute).Name)
                            End Select
                        Next
                        ' Child names are compared here with exact case, unlike attribute names.
                        ' Only the child named MyBase.NodeName reaches the base setter; every
                        ' other child is reported and skipped.
                        For intChildNode = 0 To .ChildNodes.Count - 1
                            Select Case .ChildNodes(intChildNode).Name
                                Case MyBase.NodeName
                                    MyBase.bluePrint = .ChildNodes(intChildNode)
                                Case Else
                                    MsgBox(Me.NodeName & " was unable to parse " & .ChildNodes(intChildNode).OuterXml & " FOR " & .ChildNodes(intChildNode).Name & " NODE")
                            End Select
                        Next
                        ' Painting resumes only after every attribute and child has been applied.
                        Me.Barcode1.DoPaint = True
                    Else

                        ' A node with the wrong element name is reported, and the control is left
                        ' exactly as it was.
                        MsgBox(Me.NodeName & " was unable to parse " & .InnerXml & " FOR " & .Name & " NODE")
                        Exit Property
                    End If

                End With
            End If

            ' Leaves before the label so a successful load does not run the error handler.
            Exit Property
errorOut:
            ' Re-enables painting before reporting, so a failed load does not leave the barcode
            ' unable to paint.
            Me.Barcode1.DoPaint = True
            errorOut("DDBarcode_DataMatrix:bluePrint", False, True, 0, Nothing)
        End Set
    End Property

    ''' <summary>
    ''' Attribute names written here are exactly the names the setter recognizes, so a saved node
    ''' loads back into the same settings. parentNode must belong to a document: an XmlDocument
    ''' passed as parentNode has no OwnerDocument, so creating the element fails.
    ''' </summary>
    Public Overrides ReadOnly Property bluePrint(ByVal parentNode As System.Xml.XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As System.Xml.XmlNode
        Get
            On Error GoTo errorOut
            Dim newChildNode As XmlNode
            Dim subStuff As XmlNode
            Dim att As XmlAttribute

            Dim tmpXMLDoc As XmlDocument = parentNode.OwnerDocument

            newChildNode = tmpXMLDoc.CreateNode(Xml.XmlNodeType.Element, mNodeName, "")

            att = tmpXMLDoc.CreateAttribute("ApplyTilde")
            att.Value = Me.Barcode1.ApplyTilde
            newChildNode.Attributes.Append(att)

            att = tmpXMLDoc.CreateAttribute("BackColor")
            ' The integer from ToArgb becomes the attribute text through implicit conversion; the
            ' setter reverses it with FromArgb.
            att.Value = Me.Barcode1.BackColor.ToArgb
            newChildNode.Attributes.Append(att)

            att = tmpXMLDoc.CreateAttribute("CaptionAbove")
            att.Value = Me.Barcode1.CaptionAbove
            newChildNode.Attributes.Append(att)

            att = tmpXMLDoc.CreateAttribute("CaptionBelow")
            att.Value = Me.Barcode1.CaptionBelow
            newChildNode.Attributes.Append(att)

            att = tmpXMLDoc.CreateAttribute("CaptionBottomAlignment")
            att.Value = Me.Barcode1.CaptionBottomAlignment
            newChildNode.Attributes.Append(att)

            att = tmpXMLDoc.CreateAttribute("CaptionBottomColor")
            att.Value = Me.Barcode1.CaptionBottomColor.ToArgb
            newChildNode.Attributes.Append(att)

            att = tmpXMLDoc.CreateAttribute("CaptionBottomSpace")
            att.Value = Me.Barcode1.CaptionBottomSpace.ToString(CI_US)
            newChildNode.Attributes.Append(att)

            att = tmpXMLDoc.CreateAttribute("CaptionFontAbove")
            ' Built with the same "::" separator the setter splits on, giving three parts.
            ' captionFontSize must yield text that Convert.ToSingle can read with CI_US.
            att.Value = Me.Barcode1.CaptionFontAbove.Name & "::" & captionFontSize(Me.Barcode1.CaptionFontAbove) & "::" & Me.Barcode1.CaptionFontAbove.Style
            newChildNode.Attributes.Append(att)

            att = tmpXMLDoc.CreateAttribute("CaptionFontBelow")
            att.Value = Me.Barcode1.CaptionFontBelow.Name & "::" & captionFontSize(Me.Barcode1.CaptionFontBelow) & "::" & Me.Barcode1.CaptionFontBelow.Style
            newChildNode.Attributes.Append(att)

            att = tmpXMLDoc.CreateAttribute("CaptionTopAlignment")
            att.Value = Me.Barcode1.CaptionTopAlignment
            newChildNode.Attributes.Append(att)

            att = tmpXMLDoc.CreateAttribute("CaptionTopColor")
            att.Value = Me.Barcode1.CaptionTopColor.ToArgb
            newChildNode.Attributes.Append(att)

            att = tmpXMLDoc.CreateAttribute("CaptionTopSpace")
            att.Value = Me.Barcode1.CaptionTopSpace.ToString(CI_US)
            newChildNode.Attributes.Append(att)

            att = tmpXMLDoc.CreateAttribute("EncodingMode")
            att.Value = Me.Barcode1.EncodingMode
            newChildNode.Attributes.Append(att)

            att = tmpXMLDoc.CreateAttribute("ForeColor")
            att.Value = Me.Barcode1.ForeColor.ToArgb
            newChildNode.Attributes.Append(att)

            att = tmpXMLDoc.CreateAttribute("LeftMarginCM")
            att.Value = Me.Barcode1.LeftMarginCM.ToString(CI_US)
            newChildNode.Attributes.Append(att)

            att = tmpXMLDoc.CreateAttribute("PreferredFormat")
            att.Value = Me.Barcode1.PreferredFormat
            newChildNode.Attributes.Append(att)

            att = tmpXMLDoc.CreateAttribute("Resolution")
            att.Value = Me.Barcode1.Resolution
            newChildNode.Attributes.Append(att)

            att = tmpXMLDoc.CreateAttribute("TopMarginCM")
            att.Value = Me.Barcode1.TopMarginCM.ToString(CI_US)
            newChildNode.Attributes.Append(att)

            att = tmpXMLDoc.CreateAttribute("XDimensionCM")
            att.Value = Me.Barcode1.XDimensionCM.ToString(CI_US)
            newChildNode.Attributes.Append(att)

            att = tmpXMLDoc.CreateAttribute("XDimensionMILS")
            att.Value = Me.Barcode1.XDimensionMILS.ToString(CI_US)
            newChildNode.Attributes.Append(att)

            'release the temp variable
            tmpXMLDoc = Nothing

            ' The element is attached to the parent first. newChildNode is then passed as the
            ' parent to MyBase, which is where the setter looks for the node named
            ' MyBase.NodeName.
            parentNode.AppendChild(newChildNode)

            subStuff = MyBase.bluePrint(newChildNode, True, "")

            Return newChildNode

' After errorOut the getter falls through without a Return, so Visual Basic returns Nothing to the
' caller.
errorOut:
            errorOut("DDBarcode_DataMatrix:bluePrint", False, True, 0, Nothing)
        End Get
    End Property

    Public Overrides Sub drawSelf(ByVal g As Graphics, ByVal xOffset As Single, ByVal yOffset As Single, ByVal printing As Boolean)
        ' Captured before the Try so the Finally block can restore it, even after the unit is
        ' switched to Pixel below.
        Dim originalPageUnit As System.Drawing.GraphicsUnit = g.PageUnit
        Try
            ' A "NULL" value draws nothing. The Finally block still runs on this early exit.
            If Me.Value(1) = "NULL" Then
                Exit Sub
            End If

            ' Barcode1 paints in pixels, so offsets given in other units are turned into inches
            ' and multiplied by the device DPI. For example, an offset of half an inch on a 300
            ' DPI printer becomes 150 pixels.
            If g.PageUnit = System.Drawing.GraphicsUnit.Pixel Then
                'everything is fine
            ElseIf g.PageUnit = System.Drawing.GraphicsUnit.Point Then
                g.PageUnit = GraphicsUnit.Pixel
                xOffset = PointsToUnits(xOffset, supportedUnits.inch) * g.DpiX
                yOffset = PointsToUnits(yOffset, supportedUnits.inch) * g.DpiY
            ElseIf g.PageUnit = System.Drawing.GraphicsUnit.Display Then
                g.PageUnit = GraphicsUnit.Pixel
                ' Display units take one more step: display to points, then to inches, then to
                ' pixels.
                xOffset = PointsToUnits(UnitsToPoints(xOffset, supportedUnits.display), supportedUnits.inch) * g.DpiX
                yOffset = PointsToUnits(UnitsToPoints(yOffset, supportedUnits.display), supportedUnits.inch) * g.DpiY
            Else
                ' Any other page unit, such as Millimeter or Inch, is reported and nothing is
                ' drawn.
                MsgBox("Error: drawSelf does not support grapics with pageUnits of type: " & g.PageUnit)
                Exit Sub
            End If

            Barcode1.PaintOnGraphics(g, xOffset, yOffset)

        Catch ex As Exception
            ' On failure the exception text is painted at the offset instead of the barcode, so
            ' the problem is visible on screen or on the printout.
            Using errFont As New Font("ARIAL", 12), errBrush As New System.Drawing.SolidBrush(Color.Black)
                g.DrawString(ex.Message, errFont, errBrush, xOffset, yOffset)
            End Using
        Finally
            ' Restores the caller's page unit whatever path was taken, because the point and
            ' display branches changed it.
            g.PageUnit = originalPageUnit
        End Try
    End Sub

    Protected Overrides Function updateMetaFile() As System.Drawing.Imaging.Metafile
        'this is the common metafile creation procedure that all the derived classes at the componet level can use
        'this procedure must be overridden for all none linked components that insure that mMetafile is always a valid drawing of the
        'component that can be used by the container of the component
        Dim errorLocation As String = ""
        ' Set when the barcode image cannot be obtained; the metafile is then built empty instead
        ' of failing.
        Dim skipImage As Boolean
        Try
            ' errorLocation is updated before each step, so the message in the Catch block names
            ' the step that failed.
            errorLocation = "If Not mMetaFile Is Nothing Then mMetaFile.Dispose()"
            If Not mMetaFile Is Nothing Then
                mMetaFile.Dispose()
            End If

            'IMAGE FORMAT NOTES
            'All of the Drawings that I use to respresent the component in the design surface will be metaFiles except display text which is really a bitmap
            'the metaFile drawing(EMF) really needs to be passed to the consumers of my graphic primatives to provide easy scaling and compatibility with third party products
            'Vector Drawings can be scaled and modifing them will not alter the original graphic
            'To force an Image Object to provide a graphic to the mMetaFile I found this article to be helpful
            'http://support.microsoft.com/kb/319061
            Try
                errorLocation = "If Barcode1.IndependentEMF.Width > 0 Then"
                ' The Width read only probes IndependentEMF. If getting it throws, the image is
                ' skipped and the component is flagged not to draw, while a blank metafile is
                ' still produced below.
                If Barcode1.IndependentEMF.Width > 0 Then
                    'ok then we are ok
                End If

            Catch ex As Exception
                skipImage = True
                Me.doNotDrawMe = True

            End Try

            errorLocation = "Dim newGraphics As Graphics = Me.CreateGraphics()"
            Dim newGraphics As Graphics = Me.CreateGraphics
            errorLocation = "Dim hdc As IntPtr = newGraphics.GetHdc()"
            Dim hdc As IntPtr = newGraphics.GetHdc
            errorLocation = "Dim metaFile1 As New Metafile(hdc, EmfType.EmfPlusOnly)"
            ' The metafile is recorded against this control's device context, which serves as its
            ' reference device, and holds EMF+ records only.
            Dim metaFile1 As New System.Drawing.Imaging.Metafile(hdc, System.Drawing.Imaging.EmfType.EmfPlusOnly)

            errorLocation = "Dim metaGraphics As Graphics = Graphics.FromImage(metaFile1)"
            Dim metaGraphics As Graphics = Graphics.FromImage(metaFile1)
            errorLocation = "metaGraphics.PageUnit = GraphicsUnit.Point"
            ' Points match componentWidth and componentHeight, which validateSettings computes in
            ' points, so the barcode fills the component exactly.
            metaGraphics.PageUnit = GraphicsUnit.Point

            errorLocation = "If Me.Value = ""NULL"" Or skipImage = False Then"
            ' Draws only when the value is not "NULL" and the probe succeeded; otherwise the
            ' metafile stays blank but is still stored as valid.
            If Me.Value(1) <> "NULL" And skipImage = False Then
                errorLocation = "metaGraphics.DrawImage(Barcode1.IndependentEMF , 0, 0, componentWidth, componentHeight)"
                metaGraphics.DrawImage(Barcode1.IndependentEMF, 0, 0, componentWidth, componentHeight)
            End If

            errorLocation = "metaGraphics.Dispose()"
            ' Recording ends when the metafile's Graphics is disposed, which must happen before
            ' the borrowed device context is released and its Graphics disposed.
            metaGraphics.Dispose()
            errorLocation = "newGraphics.ReleaseHdc(hdc)"
            newGraphics.ReleaseHdc(hdc)
            errorLocation = "newGraphics.Dispose()"
            newGraphics.Dispose()

            errorLocation = "mMetaFile = metaFile1"
            mMetaFile = metaFile1

            errorLocation = "Return metaFile1"

            ' Set only on this success path; any failure returns Nothing and leaves the flag as it
            ' was.
            metaFileValid = True
            'return is rechecked in case the overriding class did not set the return value
            Return metaFile1

        Catch ex As Exception
            ' Shows the failed step together with the error source and description; the function
            ' then falls through to Return Nothing.
            MsgBox("An error occured executing the following line of code" & vbCr & errorLocation & vbCr & Err.Source & "-" & Err.Description, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "DDBarcode_DataMatrix:updateMetafile  - ERROR")
            Err.Clear()
        End Try
        Return Nothing
    End Function

    Public Overrides Sub validateSettings()

        Dim tmpRot As MidaDex.Windows.Forms.DataMatrixBarcode.RotationAngles

        Try

            'always update the Data To Encode property
            If Me.Barcode1.DataToEncode <> Me.Value(1) Then
                ' The data is synced before the "NULL" check, so the control always holds the
                ' current Value(1).
                Me.Barcode1.DataToEncode = Me.Value(1)
            End If

            ' Reading IndependentEMF makes encoding errors surface here, sending control to the
            ' Catch block below.
            If Me.Barcode1.IndependentEMF.Width > 0 Then
                'looks good, keep going
            End If


            ' Value(1) not "NULL": if the component was hidden, rotation and data are assigned
            ' again and the metafile is marked invalid, so the second block rebuilds the picture.
            If Me.Value(1) <> "NULL" Then
                'this is a good validated assignment, lets see if we need to regen the metaFile
                Me.stopPaint = False
                If Me.doNotDrawMe Then
                    Me.doNotDrawMe = False
                    'regen the image
                    Me.Barcode1.RotationAngle = Me.Barcode1.RotationAngle
                    Me.Barcode1.DataToEncode = Me.Value(1)
                    Me.metaFileValid = False
                Else
                    Me.doNotDrawMe = False

                End If
            Else
                ' "NULL" path: painting stops and both branches exit before the rebuild block. An
                ' already-hidden component just keeps its metafile marked valid.
                stopPaint = True
                'this is a good validated nulled component, lets see if we need to regen the metaFile
                If Me.doNotDrawMe Then
                    'everything checks out let the paint method on the daddy component figure out if another metaFile regen is needed or not
                    Me.metaFileValid = True
                    'otherwise, I do not need to update the metaFile
                    Exit Sub
                Else
                    ' A first "NULL" only hides the component; the old metafile is not rebuilt.
                    Me.doNotDrawMe = True

                    'no more is required from here
                    Exit Sub

                End If
                'I could just set donotdrawme = true
                'OR
                'I theory I could set dndm false and draw something that looks like a "NULL"
                'advantage of allowing user to draw NULL symbole is flexibility of customization and ability to indicate whether the
                'last value was valid or not
            End If
        Catch ex As Exception
            ' On the first failure the component is hidden, and the metafile is rebuilt, blank
            ' because the probe there fails too, then repainted. Later failures while already
            ' hidden do nothing.
            If Me.doNotDrawMe = False Then
                Me.doNotDrawMe = True
                Me.metaFileValid = False

                'need to redraw self at last good known paint point
                Me.updateMetaFile()
                Me.Refresh()

            End If
            Exit Sub
        End Try
        'once a barcode is validated if the value property is not empty update the image.
        'the metafile always needs to represent the picture of this component
        Try
            ' Without a canvas there is nothing to draw onto, so the rebuild is skipped.
            If getCanvas Is Nothing Then
                Exit Sub
            End If

            ' Painting is held off during the rebuild and released once it completes.
            Me.stopPaint = True
            'check to see if the metaFile is invalid or is nothing then regen the metaFile
            If Me.mMetaFile Is Nothing Or Me.metaFileValid = False Or Me.Barcode1.DataToEncode <> Me.Value(1) Then
                If Me.Barcode1.DataToEncode <> Me.Value(1) Then
                    Me.Barcode1.DataToEncode = Me.Value(1)
                End If

                ' Maps the component's angle onto the barcode control's own rotation values, one
                ' case for each of the four right angles.
                Select Case Me.Angle(False)
                    Case RotationAngles.angle_0
                        tmpRot = Windows.Forms.DataMatrixBarcode.RotationAngles.Zero_Degrees
                    Case RotationAngles.angle_90
                        tmpRot = Windows.Forms.DataMatrixBarcode.RotationAngles.Ninety_Degrees
                    Case RotationAngles.angle_180
                        tmpRot = Windows.Forms.DataMatrixBarcode.RotationAngles.One_Hundred_Eighty_Degrees
                    Case RotationAngles.angle_270
                        tmpRot = Windows.Forms.DataMatrixBarcode.RotationAngles.Two_Hundred_Seventy_Degrees
                End Select


                If tmpRot <> Me.Barcode1.RotationAngle Then
                    Me.Barcode1.RotationAngle = tmpRot
                End If
                ' Re-syncs resolution in case the cached printer DPI changed after the owner was
                ' assigned.
                If Me.Barcode1.ResolutionCustomDPI <> OwnerLabelComponent.PrintingLayout.cachedPrinterResolution _
                    Or Me.Barcode1.Resolution <> MidaDex.Windows.Forms.DataMatrixBarcode.Resolutions.Custom Then

                    Me.Barcode1.ResolutionCustomDPI = OwnerLabelComponent.PrintingLayout.cachedPrinterResolution
                    Me.Barcode1.Resolution = MidaDex.Windows.Forms.DataMatrixBarcode.Resolutions.Custom

                End If

                Dim g As Graphics = Me.CreateGraphics
                ' The size comes from bitmap pixels divided by DPI, giving inches, which are then
                ' turned into points. For example, 150 pixels at 300 DPI is 0.5 inch, or 36
                ' points.
                Dim newWidth As Single = UnitsToPoints(Me.Barcode1.BMPPicture.Width / Me.Barcode1.ResolutionCustomDPI, supportedUnits.inch)
                Dim newHeight As Single = UnitsToPoints(Me.Barcode1.BMPPicture.Height / Me.Barcode1.ResolutionCustomDPI, supportedUnits.inch)

                'dispose of the graphics
                g.Dispose()

                ' componentSize is assigned only when the size actually changed.
                If Me.componentWidth <> newWidth Or Me.componentHeight <> newHeight Then
                    Me.componentSize = New exactSize(newWidth, newHeight)
                End If


                ' Called after resizing, so the barcode is drawn into the new width and height.
                Me.updateMetaFile()
                'now updateMetaFile want successful or if the image is not visible which will make the return value always nothing
                If Me.Visible = True And Me.componentWidth > 1 And Me.componentHeight > 1 Then
                    'ok, its good
                End If

            End If
            Me.stopPaint = False
        Catch ex As Exception
            errorOut("DDBarcode_DataMatrix:validateSettings", False, True, 0, Nothing)
        End Try

    End Sub


    ''' <summary>
    ''' Double-clicking the inner barcode opens the same dialog as the component's own property
    ''' window.
    ''' </summary>
    Private Sub Barcode1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Barcode1.DoubleClick
        showPropertyWindow()
    End Sub

    Private Sub DDBarcode_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo errorOut

        ' The component can be dragged but not stretched, because validateSettings sets its size
        ' from the barcode bitmap and DPI.
        Me.ParentDDComponent.isDraggable = True
        Me.ParentDDComponent.isHorizontallyStretchable = False
        Me.ParentDDComponent.isVerticallyStretchable = False

        'validate must be called after load
        Me.metaFileValid = False

        Exit Sub
errorOut:
        errorOut("DDBarcode_DataMatrix:DDBarcode_Load", False, True, 0, Nothing)
    End Sub

    Public Overrides Sub showPropertyWindow()
        On Error GoTo errorOut

        ' A new dialog is created each time and disposed as soon as it closes.
        propertyWindow_DDSubComponent = New frmDDBarcode_DataMatrix(Me)

        ' The dialog is modal and owned by the parent form; the code below runs only after it
        ' closes.
        Me.propertyWindow_DDSubComponent.ShowDialog(Me.ParentForm)
        Me.propertyWindow_DDSubComponent.Dispose()
        ' Invalidating before validating makes the canvas rebuild its picture with whatever the
        ' dialog changed.
        Me.getCanvas.metaFileValid = False
        Me.getCanvas.validateSettings(True, True)
        Me.getCanvas.Refresh()

        Exit Sub
errorOut:
        errorOut("DDSubComponent:showPropertyWindow", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Holds the dialog only for the span of a showPropertyWindow call; a new one is created each
    ''' time.
    ''' </summary>
    Private propertyWindow_DDSubComponent As frmDDBarcode_DataMatrix
End Class
