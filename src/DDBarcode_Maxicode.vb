' Wraps a Maxicode barcode control (Barcode1) as a label subcomponent: it saves the control's
' settings to XML, loads them back, sizes itself from the barcode bitmap and paints the barcode
' onto a Graphics or a cached metafile. The bluePrint getter writes one "Barcode_Maxicode" element
' with one attribute per setting and passes that element to the base class for its own part, and
' the setter reads the same attributes back and hands the child element named after the base node
' to the base class. validateSettings is the central step: it copies Value into DataToEncode, maps
' the component angle to the control's rotation, forces custom resolution at the printer's cached
' DPI, resizes the component in points, then calls updateMetaFile. The flags stopPaint,
' doNotDrawMe and metaFileValid are shared by validateSettings and updateMetaFile, and a Value of
' "NULL" suppresses all drawing.
Imports System.Xml

Partial Public Class DDBarcode_Maxicode
	Inherits DDLinkedSubComponent

    ''' <summary>
    ''' Element name written by the bluePrint getter and compared, ignoring case, by the bluePrint
    ''' setter; the two must stay identical or saved labels will not load.
    ''' </summary>
    Private Const mNodeName As String = "Barcode_Maxicode"

#Region "Properties"
    Public Sub New()
        MyBase.New()
        ' This call is required by the Windows Form Designer: it creates the barcode control.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Gives read-only access to the embedded control reference; the control's own properties can
    ''' still be changed through it.
    ''' </summary>
    Public ReadOnly Property Barcode() As MidaDex.Windows.Forms.Maxicode.Maxicode
		Get
			Return Barcode1
		End Get
	End Property

	Public Overrides Property OwnerLabelComponent() As MidaDex.LabelComponent
		Get
			Return MyBase.OwnerLabelComponent
		End Get
		Set(ByVal value As MidaDex.LabelComponent)
			' The base setter must run first, because the next line reads OwnerLabelComponent back
			' through the base getter; value must not be Nothing, since its PrintingLayout is
			' dereferenced.
			MyBase.OwnerLabelComponent = value
			' Using the printer's cached DPI as the custom resolution makes the bitmap size line
			' up with printer dots, which validateSettings relies on when converting pixels to
			' points.
			Barcode1.ResolutionCustomDPI = OwnerLabelComponent.PrintingLayout.cachedPrinterResolution
			Barcode1.Resolution = MidaDex.Windows.Forms.Maxicode.Resolutions.Custom
		End Set
	End Property

#End Region
    ''' <summary>
    ''' Shadows hides the base NodeName, so inside this class NodeName means "Barcode_Maxicode"
    ''' while MyBase.NodeName names the base class's own child element; the setter depends on that
    ''' difference.
    ''' </summary>
    Public Shadows ReadOnly Property NodeName() As String
        Get
            Return mNodeName
        End Get
    End Property

#Region "Methods"
    ''' <summary>
    ''' Builds the element in parentNode's document, appends it to parentNode, then lets the base
    ''' class add its part beneath it. On any error the handler reports and the getter falls off its
    ''' end, returning Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property bluePrint(ByVal parentNode As XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As System.Xml.XmlNode
        Get
            'return the node that is used to create this copy of the DDcomponent
            On Error GoTo errorHandler

            Dim myDoc As XmlDocument = parentNode.OwnerDocument()
            Dim mainNode As XmlNode = myDoc.CreateNode(XmlNodeType.Element, mNodeName, "")
            Dim attribute As XmlAttribute
            attribute = myDoc.CreateAttribute("ApplyTilde")
            attribute.Value = CStr(Barcode1.ApplyTilde)
            mainNode.Attributes.Append(attribute)
            attribute = myDoc.CreateAttribute("BackColor")
            ' Colors are stored as signed ARGB integers, so opaque black is written as -16777216
            ' and read back through Color.FromArgb.
            attribute.Value = CStr(Barcode1.BackColor.ToArgb())
            mainNode.Attributes.Append(attribute)
            attribute = myDoc.CreateAttribute("CaptionAbove")
            attribute.Value = Barcode1.CaptionAbove
            mainNode.Attributes.Append(attribute)
            attribute = myDoc.CreateAttribute("CaptionBelow")
            attribute.Value = Barcode1.CaptionBelow
            mainNode.Attributes.Append(attribute)
            attribute = myDoc.CreateAttribute("CaptionBottomAlignment")
            attribute.Value = CStr(Barcode1.CaptionBottomAlignment)
            mainNode.Attributes.Append(attribute)
            attribute = myDoc.CreateAttribute("CaptionBottomColor")
            attribute.Value = CStr(Barcode1.CaptionBottomColor.ToArgb())
            mainNode.Attributes.Append(attribute)
            attribute = myDoc.CreateAttribute("CaptionBottomSpace")
            ' CI_US fixes the decimal separator, so a value such as 2.5 is written the same on any
            ' machine locale and parsed back with the same culture.
            attribute.Value = Barcode1.CaptionBottomSpace.ToString(CI_US)
            mainNode.Attributes.Append(attribute)
            attribute = myDoc.CreateAttribute("CaptionFontAbove")
            ' Fonts are stored as "name::size::style" with the style as its integer value, e.g.
            ' "Arial::12::1" for bold; the setter splits on "::" in the same order.
            attribute.Value = Barcode1.CaptionFontAbove.Name & "::" & captionFontSize(Barcode1.CaptionFontAbove) & "::" & CStr(Barcode1.CaptionFontAbove.Style)
            mainNode.Attributes.Append(attribute)
            attribute = myDoc.CreateAttribute("CaptionFontBelow")
            attribute.Value = Barcode1.CaptionFontBelow.Name & "::" & captionFontSize(Barcode1.CaptionFontBelow) & "::" & CStr(Barcode1.CaptionFontBelow.Style)
            mainNode.Attributes.Append(attribute)
            attribute = myDoc.CreateAttribute("CaptionTopAlignment")
            attribute.Value = CStr(Barcode1.CaptionTopAlignment)
            mainNode.Attributes.Append(attribute)
            attribute = myDoc.CreateAttribute("CaptionTopColor")
            attribute.Value = CStr(Barcode1.CaptionTopColor.ToArgb())
            mainNode.Attributes.Append(attribute)
            attribute = myDoc.CreateAttribute("CaptionTopSpace")
            attribute.Value = Barcode1.CaptionTopSpace.ToString(CI_US)
            mainNode.Attributes.Append(attribute)
            attribute = myDoc.CreateAttribute("EncodingMode")
            attribute.Value = CStr(Barcode1.EncodingMode)
            mainNode.Attributes.Append(attribute)
            attribute = myDoc.CreateAttribute("ForeColor")
            attribute.Value = CStr(Barcode1.ForeColor.ToArgb())
            mainNode.Attributes.Append(attribute)
            attribute = myDoc.CreateAttribute("Resolution")
            attribute.Value = CStr(Barcode1.Resolution)
            mainNode.Attributes.Append(attribute)
            attribute = myDoc.CreateAttribute("CountryCode")
            attribute.Value = Barcode1.CountryCode
            mainNode.Attributes.Append(attribute)
            attribute = myDoc.CreateAttribute("NumberOfCodes")
            attribute.Value = CStr(Barcode1.NumberOfCodes)
            mainNode.Attributes.Append(attribute)
            attribute = myDoc.CreateAttribute("PositionOfCode")
            attribute.Value = CStr(Barcode1.PositionOfCode)
            mainNode.Attributes.Append(attribute)
            attribute = myDoc.CreateAttribute("ServiceClass")
            attribute.Value = Barcode1.ServiceClass
            mainNode.Attributes.Append(attribute)
            attribute = myDoc.CreateAttribute("ZipCode")
            attribute.Value = Barcode1.ZipCode
            mainNode.Attributes.Append(attribute)
            parentNode.AppendChild(mainNode)
            ' mainNode is passed as the parent for the base class's part, so that part ends up as
            ' a child of this element, which is where the setter looks for it.
            Dim componentNode As XmlNode = MyBase.bluePrint(mainNode)
            Return mainNode
errorHandler:    Debugger.errorOut("DDBarcode_Maxicode:bluePrint", False, True, 0, Nothing)
        End Get
    End Property

    ''' <summary>
    ''' Loads settings only from a node that has child nodes; a node with attributes but no children
    ''' is skipped entirely, and a node with the wrong name is reported by message box.
    ''' </summary>
    Public Overrides WriteOnly Property bluePrint() As System.Xml.XmlNode
        Set(ByVal value As XmlNode)
            On Error GoTo errorHandler
            If value.HasChildNodes Then
                With value
                    If UCase(.Name) = UCase(NodeName) Then
                        ' Painting is suspended while many properties change one by one, and
                        ' switched back on after loading or in the error handler.
                        barcode1.DoPaint = False
                        Dim i As Integer, j As Integer
                        For i = 0 To .Attributes.Count - 1
                            ' Attribute names are matched ignoring case; an unknown attribute
                            ' shows a message box but loading goes on with the rest.
                            Select Case UCase(.Attributes(i).Name)
                                Case UCase("ApplyTilde")
                                    Barcode1.ApplyTilde = CBool(.Attributes(i).Value)
                                Case UCase("BackColor")
                                    Barcode1.BackColor = Drawing.Color.FromArgb(CInt(.Attributes(i).Value))
                                Case UCase("CaptionAbove")
                                    Barcode1.CaptionAbove = .Attributes(i).Value
                                Case UCase("CaptionBelow")
                                    Barcode1.CaptionBelow = .Attributes(i).Value
                                Case UCase("CaptionBottomAlignment")
                                    ' Alignment, encoding mode, resolution and the numeric
                                    ' settings are assigned straight from the attribute string,
                                    ' relying on Visual Basic's implicit conversion to the
                                    ' control's property types.
                                    Barcode1.CaptionBottomAlignment = .Attributes(i).Value
                                Case UCase("CaptionBottomColor")
                                    Barcode1.CaptionBottomColor = Drawing.Color.FromArgb(CInt(.Attributes(i).Value))
                                Case UCase("CaptionBottomSpace")
                                    Barcode1.CaptionBottomSpace = Convert.ToSingle(.Attributes(i).Value, CI_US)
                                Case UCase("CaptionFontAbove")
                                    Dim vals() As String = Split(.Attributes(i).Value, "::")
                                    ' Parts are read by position (name, size with CI_US, integer
                                    ' style), so a value without two "::" separators throws and
                                    ' jumps to the error handler; the font is always rebuilt in
                                    ' pixel units.
                                    Barcode1.CaptionFontAbove = New Font(vals(0), Convert.ToSingle(vals(1), CI_US), CInt(vals(2)), GraphicsUnit.Pixel)
                                Case UCase("CaptionFontBelow")
                                    Dim vals() As String = Split(.Attributes(i).Value, "::")
                                    Barcode1.CaptionFontBelow = New Font(vals(0), Convert.ToSingle(vals(1), CI_US), CInt(vals(2)), GraphicsUnit.Pixel)
                                Case UCase("CaptionTopAlignment")
                                    Barcode1.CaptionTopAlignment = .Attributes(i).Value
                                Case UCase("CaptionTopColor")
                                    Barcode1.CaptionTopColor = Drawing.Color.FromArgb(CInt(.Attributes(i).Value))
                                Case UCase("CaptionTopSpace")
                                    Barcode1.CaptionTopSpace = Convert.ToSingle(.Attributes(i).Value, CI_US)
                                Case UCase("EncodingMode")
                                    Barcode1.EncodingMode = .Attributes(i).Value
                                Case UCase("ForeColor")
                                    Barcode1.ForeColor = Drawing.Color.FromArgb(CInt(.Attributes(i).Value))
                                Case UCase("Resolution")
                                    Barcode1.Resolution = .Attributes(i).Value
                                Case UCase("CountryCode")
                                    Barcode1.CountryCode = .Attributes(i).Value
                                Case UCase("NumberOfCodes")
                                    Barcode1.NumberOfCodes = .Attributes(i).Value
                                Case UCase("PositionOfCode")
                                    Barcode1.PositionOfCode = .Attributes(i).Value
                                Case UCase("ServiceClass")
                                    Barcode1.ServiceClass = .Attributes(i).Value
                                Case UCase("ZipCode")
                                    Barcode1.ZipCode = .Attributes(i).Value
                                Case Else
                                    MsgBox("Error: " & NodeName & "-unknown attribute:" & .Attributes(i).Name)
                            End Select
                        Next
                        For j = 0 To .ChildNodes.Count - 1
                            ' Only a child named after the base class's node is passed on to the
                            ' base setter; any other child is reported and ignored.
                            If .ChildNodes(j).Name = MyBase.NodeName Then
                                MyBase.bluePrint = .ChildNodes(j)
                            Else
                                MsgBox(NodeName & " was unable to parse " & .ChildNodes(j).OuterXml & " FOR " & .ChildNodes(j).Name & " NODE")
                            End If
                        Next
                        barcode1.DoPaint = True

                    Else : MsgBox(NodeName & " was unable to parse " & .InnerXml & " FOR " & .Name & " NODE")

                    End If

                End With
            End If
            Exit Property
' Painting is restored even after a failure so the control is not left frozen; attributes applied
' before the failure keep their new values.
errorHandler:    barcode1.DoPaint = True
            Debugger.errorOut("DDBarcode_Maxicode:bluePrint", False, True, 0, Nothing)
        End Set
    End Property

	''' <summary>
	''' Paints the barcode at the given offset in pixel units, converting the offsets from the
	''' incoming page unit first. The original PageUnit is restored in Finally, which also runs on
	''' the early Exit Sub paths.
	''' </summary>
	Public Overrides Sub drawSelf(ByVal g As System.Drawing.Graphics, ByVal xOffset As Single, ByVal yOffset As Single, ByVal printing As Boolean)
		Dim saveMeasureType As GraphicsUnit = g.PageUnit
		Try
			' A Value of "NULL" means nothing is drawn.
			If Me.Value = "NULL" Then Exit Sub
			If g.PageUnit = GraphicsUnit.Pixel Then
                'no need to adjust offset, they are already set to screen units
            ElseIf g.PageUnit = GraphicsUnit.Point Then
                g.PageUnit = GraphicsUnit.Pixel
                ' Points become inches, then pixels through the device DPI: an offset of 72 points
                ' at 96 DPI is 1 inch, giving 96 pixels.
                xOffset = RulerConverter.PointsToUnits(xOffset, supportedUnits.inch) * g.DpiX
                yOffset = RulerConverter.PointsToUnits(yOffset, supportedUnits.inch) * g.DpiY
            ElseIf g.PageUnit = GraphicsUnit.Display Then
                g.PageUnit = GraphicsUnit.Pixel
                ' Display units are first turned into points, then follow the same inch-to-pixel
                ' path as the point case.
                xOffset = (RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(xOffset, supportedUnits.display), supportedUnits.inch)) * g.DpiX
                yOffset = (RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(yOffset, supportedUnits.display), supportedUnits.inch)) * g.DpiY
            Else : MsgBox("Error: drawSelf does not support grapics with pageUnits of type: " & g.PageUnit) : Exit Sub
            End If
            Barcode1.PaintOnGraphics(g, xOffset, yOffset)
        Catch ex As Exception
            ' A failure while painting is shown as the exception text at the barcode's position
            ' instead of the barcode.
            Using errorFont As New Font("ARIAL", 12), errorBrush As New SolidBrush(Color.Black)
                g.DrawString(ex.Message, errorFont, errorBrush, xOffset, yOffset)
            End Using
        Finally
            g.PageUnit = saveMeasureType
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the cached metafile with a new one holding the barcode scaled to the component
    ''' size, and returns it; it returns Nothing if any step fails. commandString records the step
    ''' being run so the error box can name it.
    ''' </summary>
    Protected Overrides Function updateMetaFile() As Imaging.Metafile
        Dim returnValue As Imaging.Metafile = Nothing
        Dim doNotDrawBarcode As Boolean
        Dim commandString As String = ""
        Try

            commandString = "If Not mMetaFile Is Nothing Then mMetaFile.Dispose()"
            ' The previous metafile is disposed before a new one is recorded, so it must not be in
            ' use elsewhere.
            If Not mMetaFile Is Nothing Then mMetaFile.Dispose()

            Try
                commandString = "If Barcode1.IndependentEMF.Width > 0 Then"
                ' Reading IndependentEMF is a probe: if the control cannot produce its image this
                ' throws, and the barcode is then marked undrawable while an empty metafile is
                ' still built.
                If Barcode1.IndependentEMF.Width > 0 Then
                End If
            Catch ex As Exception
                doNotDrawBarcode = True
                doNotDrawMe = True
            End Try
            commandString = "Dim newGraphics As Graphics = Me.CreateGraphics()"
            Dim newGraphics As Graphics = Me.CreateGraphics()
            commandString = "Dim hdc As IntPtr = newGraphics.GetHdc()"
            Dim hdc As IntPtr = newGraphics.GetHdc()
            commandString = "Dim metaFile1 As New Metafile(hdc, EmfType.EmfPlusOnly)"
            ' The metafile is recorded against this control's device context, which sets its
            ' reference resolution.
            Dim metaFile1 As New Imaging.Metafile(hdc, Imaging.EmfType.EmfPlusOnly)
            commandString = "Dim metaGraphics As Graphics = Graphics.FromImage(metaFile1)"
            Dim metaGraphics As Graphics = Graphics.FromImage(metaFile1)
            commandString = "metaGraphics.PageUnit = GraphicsUnit.Point"
            ' Point units match componentWidth and componentHeight, which validateSettings sets in
            ' points.
            metaGraphics.PageUnit = GraphicsUnit.Point
            commandString = "If Me.Value = ""NULL"" Or skipImage = False Then"
            If Not Me.Value = "NULL" And Not doNotDrawBarcode = True Then
                commandString = "metaGraphics.DrawImage(Barcode1.IndependentEMF , 0, 0, componentWidth, componentHeight)"
                metaGraphics.DrawImage(Barcode1.IndependentEMF, 0, 0, componentWidth, componentHeight)
            End If
            commandString = "metaGraphics.Dispose()"
            ' The metafile Graphics is disposed before the device context is released and before
            ' the metafile is stored, which completes the recording.
            metaGraphics.Dispose()
            commandString = "newGraphics.ReleaseHdc(hdc)"
            newGraphics.ReleaseHdc(hdc)
            commandString = "newGraphics.Dispose()"
            newGraphics.Dispose()
            commandString = "mMetaFile = metaFile1"
            mMetaFile = metaFile1
            commandString = "Return metaFile1"
            ' Marks the cache as current; on failure this line is not reached, so metaFileValid
            ' keeps its earlier value.
            metaFileValid = True
            returnValue = metaFile1
        Catch ex As Exception
            MsgBox("An error occured executing the following line of code" & vbCr & commandString & vbCr & Err.Source & "-" & Err.Description, MsgBoxStyle.Critical, "DDBarcode_Maxicode:updateMetafile  - ERROR")
            Err.Clear()

        End Try
        Return returnValue

    End Function

    ''' <summary>
    ''' Synchronises the control with Value and, when needed, rebuilds size and metafile. The first
    ''' block decides whether there is anything to draw; the second does the sizing and only runs
    ''' for a non-"NULL" value that encoded without error.
    ''' </summary>
    Public Overrides Sub validateSettings()
        Try
            If Not Barcode1.DataToEncode = Me.Value Then Barcode1.DataToEncode = Me.Value
            ' Touching IndependentEMF makes data the control cannot encode throw here, sending
            ' control to the Catch below.
            If Barcode1.IndependentEMF.Width > 0 Then
            End If

            If Not Me.Value = "NULL" Then

                stopPaint = False
                ' If the barcode was marked undrawable and now encodes, the flag is cleared and
                ' the metafile is marked invalid, so the sizing below rebuilds it.
                If Not doNotDrawMe Then
                    doNotDrawMe = False
                Else
                    doNotDrawMe = False
                    Barcode1.RotationAngle = Barcode1.RotationAngle
                    Barcode1.DataToEncode = Me.Value
                    metaFileValid = False
                End If
            Else
                ' For "NULL" the first call only marks the component undrawable; a repeated call
                ' also marks the metafile valid so no rebuild happens. Either way sizing is
                ' skipped.
                stopPaint = True
                If Not doNotDrawMe Then
                    doNotDrawMe = True
                Else
                    metaFileValid = True
                    Exit Sub
                End If
                Exit Sub
            End If
        Catch ex As Exception
            ' Only the first failure marks the barcode undrawable, rebuilds the (now empty)
            ' metafile and refreshes; later failures while already undrawable change nothing.
            If doNotDrawMe = False Then
                doNotDrawMe = True
                metaFileValid = False
                updateMetaFile()
                Me.Refresh()
            End If
            Exit Sub
        End Try

        Try
            ' Without a canvas there is nothing to size against, so the method stops here.
            If Me.getCanvas Is Nothing Then Exit Sub
            stopPaint = True

            ' Work is done only when there is no metafile, it was marked invalid, or the encoded
            ' data no longer matches Value.
            If mMetaFile Is Nothing Or Not metaFileValid = True Or Not Barcode1.DataToEncode = Me.Value Then
                If Not Barcode1.DataToEncode = Me.Value Then Barcode1.DataToEncode = Me.Value

                Dim myRotationChoice As MidaDex.Windows.Forms.Maxicode.RotationAngles
                ' Maps the component's four right-angle rotations one-to-one onto the control's
                ' rotation enumeration.
                Select Case Me.Angle(False)
                    Case RotationAngles.angle_0
                        myRotationChoice = MidaDex.Windows.Forms.Maxicode.RotationAngles.Zero_Degrees
                    Case RotationAngles.angle_90
                        myRotationChoice = MidaDex.Windows.Forms.Maxicode.RotationAngles.Ninety_Degrees
                    Case RotationAngles.angle_180
                        myRotationChoice = MidaDex.Windows.Forms.Maxicode.RotationAngles.One_Hundred_Eighty_Degrees
                    Case RotationAngles.angle_270
                        myRotationChoice = MidaDex.Windows.Forms.Maxicode.RotationAngles.Two_Hundred_Seventy_Degrees
                End Select
                If Barcode1.RotationAngle <> myRotationChoice Then Barcode1.RotationAngle = myRotationChoice
                ' Resolution is reassigned only when the DPI or mode differ from the printer's
                ' cached values, so an unchanged printer does not touch the control.
                If Not Barcode1.ResolutionCustomDPI = OwnerLabelComponent.PrintingLayout.cachedPrinterResolution Or Not Barcode1.Resolution = MidaDex.Windows.Forms.Maxicode.Resolutions.Custom Then
                    Barcode1.ResolutionCustomDPI = OwnerLabelComponent.PrintingLayout.cachedPrinterResolution
                    Barcode1.Resolution = MidaDex.Windows.Forms.Maxicode.Resolutions.Custom
                    Barcode1.ResolutionPrinterToUse = OwnerLabelComponent.PrintingLayout.PrinterName
                End If
                Dim barcodeCanvas As Graphics = Me.CreateGraphics()
                ' Bitmap pixels divided by DPI give inches, then points: a 300-pixel-wide bitmap
                ' at 300 DPI is 1 inch, i.e. 72 points.
                Dim newBarcodeWidth As Single = RulerConverter.UnitsToPoints(Barcode1.BMPPicture.Width / Barcode1.ResolutionCustomDPI, supportedUnits.inch)
                Dim newBarcodeHeight As Single = RulerConverter.UnitsToPoints(Barcode1.BMPPicture.Height / Barcode1.ResolutionCustomDPI, supportedUnits.inch)
                barcodeCanvas.Dispose()
                ' The component size follows the barcode bitmap and is assigned only when it
                ' actually changed.
                If Not componentWidth = newBarcodeWidth Or Not componentHeight = newBarcodeHeight Then
                    componentSize = New exactSize(newBarcodeWidth, newBarcodeHeight)
                End If
                ' The metafile is rebuilt after resizing so it is drawn at the new componentWidth
                ' and componentHeight.
                updateMetaFile()
                If Me.Visible And componentWidth > 1 And componentHeight > 1 Then
                End If


            End If
            stopPaint = False

        Catch ex As Exception
            Debugger.errorOut("DDBarcode_Maxicode:validateSettings", False, True, 0, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking the barcode opens the same property dialog as the component itself.
    ''' </summary>
    Private Sub Barcode1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Barcode1.DoubleClick
        showPropertyWindow()
    End Sub

    Private Sub DDBarcode_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo errorHandler
        ' The component can be dragged but not stretched, because validateSettings always derives
        ' its size from the barcode bitmap.
        ParentDDComponent.isDraggable = True
        ParentDDComponent.isHorizontallyStretchable = False
        ParentDDComponent.isVerticallyStretchable = False
        ' Forces the first validateSettings call to build the metafile.
        metaFileValid = False
        Exit Sub
errorHandler:    Debugger.errorOut("DDBarcode_DataMatrix:DDBarcode_Load", False, True, 0, Nothing)
    End Sub

    Private Sub DDBarcode_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error GoTo errorHandler
        ' stopResize blocks re-entry while validateSettings runs, since that call can change the
        ' component size.
        If stopResize = True Then Exit Sub
        stopResize = True
        If Me.Visible And componentWidth > 1 And componentHeight > 1 Then
        End If
        validateSettings()
        stopResize = False
        Exit Sub
errorHandler:    Debugger.errorOut("DDImage:DDBarcode_Resize", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Shows the property dialog modally over the parent form, then invalidates, revalidates and
    ''' repaints the canvas so changes made in the dialog appear.
    ''' </summary>
    Public Overrides Sub showPropertyWindow()
        On Error GoTo errorHandler
        ' A new dialog is created on every call and disposed as soon as it closes.
        propertyWindow_DDSubComponent = New frmDDBarcode_Maxicode(Me)
        propertyWindow_DDSubComponent.ShowDialog(ParentForm)
        propertyWindow_DDSubComponent.Dispose()
		getCanvas.metaFileValid = False
		getCanvas.validateSettings(True, True)
		getCanvas.Refresh()
        Exit Sub
errorHandler:    Debugger.errorOut("DDSubComponent:showPropertyWindow", False, True, 0, Nothing)
    End Sub

	''' <summary>
	''' Holds the dialog only for the duration of showPropertyWindow; it is disposed once ShowDialog
	''' returns.
	''' </summary>
	Private propertyWindow_DDSubComponent As frmDDBarcode_Maxicode
#End Region

End Class
