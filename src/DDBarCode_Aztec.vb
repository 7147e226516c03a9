' Wraps an Aztec barcode control as a linked sub-component that can be saved, loaded, sized, drawn
' and edited. The bluePrint getter writes the barcode settings as attributes of one XML element,
' and the setter reads them back, handing any child element named after the base class node to the
' base class. validateSettings keeps the barcode's data, rotation and printer resolution in step
' with the component, resizes the component to the barcode bitmap, and then calls updateMetaFile,
' which records the barcode into the cached metafile. drawSelf paints directly onto a supplied
' Graphics. The stopPaint, doNotDrawMe and metaFileValid flags are shared between these methods
' and track whether a value of "NULL" has hidden the barcode.
Imports System.Xml
Imports System.Drawing.Imaging
Imports MidaDex.Windows.Forms.AztecBarcode

Public Class DDBarCode_Aztec
    Inherits DDLinkedSubComponent
    'It integrates barcode control functionality into the DataDesigner
    'components.
    Const mNodeName As String = "Barcode_Aztec"

    ''' <summary>
    ''' Holds the most recent property dialog; showPropertyWindow replaces it on each call and
    ''' disposes it after it closes, so it should not be used outside that method.
    ''' </summary>
    Private propertyWindow_DDSubComponent As frmDDBarCode_Aztec

    Public Sub New()
        MyBase.New()
        ' This call is required by the Windows Form Designer: it creates the barcode control.
        InitializeComponent()
    End Sub

    'Expose barcode control for this DDCOMPONENT to other DDCOMPONENTs
    Public ReadOnly Property Barcode() As AztecBarcode
        Get
            ' Returns the live control, so changes made through it skip validateSettings until
            ' something else calls it.
            Return Barcode1
        End Get
    End Property

    ''' <summary>
    ''' Setting the owner also switches the barcode to a custom resolution equal to the owner's
    ''' cached printer DPI, so the rendered bitmap matches the printer.
    ''' </summary>
    Public Overrides Property OwnerLabelComponent() As MidaDex.LabelComponent
        Set(ByVal value As MidaDex.LabelComponent)
            MyBase.OwnerLabelComponent = value
            ' Reads the owner back through the getter, so the value must not be Nothing or this
            ' line throws. The DPI is set before Resolution is switched to Custom.
            Barcode1.ResolutionCustomDPI = OwnerLabelComponent.PrintingLayout.cachedPrinterResolution
            Barcode1.Resolution = MidaDex.Windows.Forms.AztecBarcode.Resolutions.Custom
        End Set
        Get
            Return MyBase.OwnerLabelComponent
        End Get
    End Property

    Public ReadOnly Property NodeName() As String
        Get
            Return mNodeName
        End Get
    End Property

    'This is used for loading and saving the report
    Public Overrides ReadOnly Property bluePrint(ByVal parentNode As System.Xml.XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As System.Xml.XmlNode
        Get
            ' On any failure errorOut is called and the property returns Nothing, because the
            ' getter has no other return on that path.
            On Error GoTo errorHandler
            Dim mainNode As XmlNode
            Dim thisNodeAttribute As XmlAttribute
            Dim thisNodeDoc As XmlDocument = parentNode.OwnerDocument
            Dim thisNode As XmlNode = thisNodeDoc.CreateNode(XmlNodeType.Element, mNodeName, "")
            'SAVE ALL PROPERTIES NECESSARY TO RE-CREATE THIS COMPONENT
            thisNodeAttribute = thisNodeDoc.CreateAttribute("ApplyTilde") : thisNodeAttribute.Value = Barcode1.ApplyTilde : thisNode.Attributes.Append(thisNodeAttribute)
            ' Colours are stored as signed ARGB integers, which the setter turns back with
            ' Color.FromArgb(CInt(...)).
            thisNodeAttribute = thisNodeDoc.CreateAttribute("BackColor") : thisNodeAttribute.Value = Barcode1.BackColor.ToArgb() : thisNode.Attributes.Append(thisNodeAttribute)
            thisNodeAttribute = thisNodeDoc.CreateAttribute("CaptionAbove") : thisNodeAttribute.Value = Barcode1.CaptionAbove : thisNode.Attributes.Append(thisNodeAttribute)
            thisNodeAttribute = thisNodeDoc.CreateAttribute("CaptionBelow") : thisNodeAttribute.Value = Barcode1.CaptionBelow : thisNode.Attributes.Append(thisNodeAttribute)
            thisNodeAttribute = thisNodeDoc.CreateAttribute("CaptionBottomAlignment") : thisNodeAttribute.Value = Barcode1.CaptionBottomAlignment : thisNode.Attributes.Append(thisNodeAttribute)
            thisNodeAttribute = thisNodeDoc.CreateAttribute("CaptionBottomColor") : thisNodeAttribute.Value = Barcode1.CaptionBottomColor.ToArgb() : thisNode.Attributes.Append(thisNodeAttribute)
            ' Single values are written with CI_US so the decimal separator stays the same on
            ' every machine; the setter parses them with the same culture.
            thisNodeAttribute = thisNodeDoc.CreateAttribute("CaptionBottomSpace") : thisNodeAttribute.Value = Barcode1.CaptionBottomSpace.ToString(CI_US) : thisNode.Attributes.Append(thisNodeAttribute)
            ' Fonts are stored as "name::size::style". The setter rebuilds them with
            ' GraphicsUnit.Pixel, so the size written here must be in pixels to round-trip.
            thisNodeAttribute = thisNodeDoc.CreateAttribute("CaptionFontAbove") : thisNodeAttribute.Value = Barcode1.CaptionFontAbove.Name & "::" & captionFontSize(Barcode1.CaptionFontAbove) & "::" & Barcode1.CaptionFontAbove.Style : thisNode.Attributes.Append(thisNodeAttribute)
            thisNodeAttribute = thisNodeDoc.CreateAttribute("CaptionFontBelow") : thisNodeAttribute.Value = Barcode1.CaptionFontBelow.Name & "::" & captionFontSize(Barcode1.CaptionFontBelow) & "::" & Barcode1.CaptionFontBelow.Style : thisNode.Attributes.Append(thisNodeAttribute)
            thisNodeAttribute = thisNodeDoc.CreateAttribute("CaptionTopAlignment") : thisNodeAttribute.Value = Barcode1.CaptionTopAlignment : thisNode.Attributes.Append(thisNodeAttribute)
            thisNodeAttribute = thisNodeDoc.CreateAttribute("CaptionTopColor") : thisNodeAttribute.Value = Barcode1.CaptionTopColor.ToArgb() : thisNode.Attributes.Append(thisNodeAttribute)
            thisNodeAttribute = thisNodeDoc.CreateAttribute("CaptionTopSpace") : thisNodeAttribute.Value = Barcode1.CaptionTopSpace.ToString(CI_US) : thisNode.Attributes.Append(thisNodeAttribute)
            thisNodeAttribute = thisNodeDoc.CreateAttribute("NumberOfSymbols") : thisNodeAttribute.Value = Barcode1.NumberOfSymbols.ToString(CI_US) : thisNode.Attributes.Append(thisNodeAttribute)
            thisNodeAttribute = thisNodeDoc.CreateAttribute("ForeColor") : thisNodeAttribute.Value = Barcode1.ForeColor.ToArgb() : thisNode.Attributes.Append(thisNodeAttribute)
            ' Enum values such as Resolution and the alignments are assigned to a string attribute
            ' and read back with CInt, so they are stored by their numeric value, not by name.
            thisNodeAttribute = thisNodeDoc.CreateAttribute("Resolution") : thisNodeAttribute.Value = Barcode1.Resolution : thisNode.Attributes.Append(thisNodeAttribute)
            thisNodeAttribute = thisNodeDoc.CreateAttribute("TopMarginCM") : thisNodeAttribute.Value = Barcode1.TopMarginCM.ToString(CI_US) : thisNode.Attributes.Append(thisNodeAttribute)
            thisNodeAttribute = thisNodeDoc.CreateAttribute("LeftMarginCM") : thisNodeAttribute.Value = Barcode1.LeftMarginCM.ToString(CI_US) : thisNode.Attributes.Append(thisNodeAttribute)
            thisNodeAttribute = thisNodeDoc.CreateAttribute("ReaderInitialization") : thisNodeAttribute.Value = Barcode1.readerInitialization : thisNode.Attributes.Append(thisNodeAttribute)
            thisNodeAttribute = thisNodeDoc.CreateAttribute("XDimensionCM") : thisNodeAttribute.Value = Barcode1.XDimensionCM.ToString(CI_US) : thisNode.Attributes.Append(thisNodeAttribute)
            thisNodeAttribute = thisNodeDoc.CreateAttribute("ErrorCorrectionLevel") : thisNodeAttribute.Value = Barcode1.ErrorCorrectionLevel : thisNode.Attributes.Append(thisNodeAttribute)
            thisNodeAttribute = thisNodeDoc.CreateAttribute("MessageAppend") : thisNodeAttribute.Value = Barcode1.MessageAppend : thisNode.Attributes.Append(thisNodeAttribute)
            thisNodeDoc = Nothing
            ' The element is attached before the base class writes into it, so the base properties
            ' end up nested inside this element.
            parentNode.AppendChild(thisNode)
            ' The base call receives thisNode as its parent. Its result is not needed because the
            ' element to return is thisNode.
            mainNode = MyBase.bluePrint(thisNode, True, "")
            Return thisNode
            Exit Property
errorHandler:
            errorOut("DDBarcode_Aztec:bluePrint", False, True, 0, Nothing)
        End Get
    End Property

    Public Overrides WriteOnly Property bluePrint() As System.Xml.XmlNode
        Set(ByVal value As System.Xml.XmlNode)
            ' Any failure jumps to errorHandler, which turns painting back on before reporting, so
            ' a bad attribute never leaves the control unpainted.
            On Error GoTo errorHandler
            ' An element with no child nodes is skipped entirely, attributes included.
            If value.HasChildNodes Then
                Dim i As Integer, j As Integer
                Dim thisnode As XmlNode = value
                ' Only an element with this class's name is applied; any other element is reported
                ' in a message box and nothing is changed.
                If UCase(thisnode.Name) = UCase(NodeName) Then
                    ' Painting is turned off while attributes are applied one by one, so the
                    ' control does not redraw for every intermediate setting.
                    Barcode1.DoPaint = False
                    With thisnode
                        For i = 0 To .Attributes.Count - 1
                            ' Attribute names match regardless of case, and the order of the
                            ' attributes does not matter because each one sets a single property.
                            Select Case UCase(.Attributes.Item(i).Name)
                                Case UCase("ApplyTilde") : Barcode1.ApplyTilde = CBool(.Attributes.Item(i).Value)
                                Case UCase("BackColor") : Barcode1.BackColor = System.Drawing.Color.FromArgb(CInt(.Attributes.Item(i).Value))
                                Case UCase("CaptionAbove") : Barcode1.CaptionAbove = .Attributes.Item(i).Value
                                Case UCase("CaptionBelow") : Barcode1.CaptionBelow = .Attributes.Item(i).Value
                                Case UCase("CaptionBottomAlignment") : Barcode1.CaptionBottomAlignment = CInt(.Attributes.Item(i).Value) 'StringAlignment
                                Case UCase("CaptionBottomColor") : Barcode1.CaptionBottomColor = System.Drawing.Color.FromArgb(CInt(.Attributes.Item(i).Value))
                                Case UCase("CaptionBottomSpace") : Barcode1.CaptionBottomSpace = Convert.ToSingle(.Attributes.Item(i).Value, CI_US)
                                Case UCase("CaptionFontAbove")
                                    ' Split on "::" gives name, size and style. For example,
                                    ' "Arial::12::1" becomes an Arial font of 12 pixels with style
                                    ' 1. A value with fewer than three parts throws and goes to
                                    ' errorHandler.
                                    Dim thisFontArgs() As String = Split(.Attributes.Item(i).Value, "::")
                                    Barcode1.CaptionFontAbove = New System.Drawing.Font(thisFontArgs(0), Convert.ToSingle(thisFontArgs(1), CI_US), CInt(thisFontArgs(2)), System.Drawing.GraphicsUnit.Pixel)
                                Case UCase("CaptionFontBelow")
                                    Dim thisFontArgs() As String = Split(.Attributes.Item(i).Value, "::")
                                    Barcode1.CaptionFontBelow = New System.Drawing.Font(thisFontArgs(0), Convert.ToSingle(thisFontArgs(1), CI_US), CInt(thisFontArgs(2)), System.Drawing.GraphicsUnit.Pixel)
                                Case UCase("CaptionTopAlignment") : Barcode1.CaptionTopAlignment = CInt(.Attributes.Item(i).Value) 'StringAlignment
                                Case UCase("CaptionTopColor") : Barcode1.CaptionTopColor = System.Drawing.Color.FromArgb(CInt(.Attributes.Item(i).Value))
                                Case UCase("CaptionTopSpace") : Barcode1.CaptionTopSpace = Convert.ToSingle(.Attributes.Item(i).Value, CI_US)
                                Case UCase("NumberOfSymbols") : Barcode1.NumberOfSymbols = CInt(.Attributes.Item(i).Value)
                                Case UCase("ForeColor") : Barcode1.ForeColor = System.Drawing.Color.FromArgb(CInt(.Attributes.Item(i).Value))
                                Case UCase("Resolution") : Barcode1.Resolution = CInt(.Attributes.Item(i).Value)
                                Case UCase("TopMarginCM") : Barcode1.TopMarginCM = Convert.ToSingle(.Attributes.Item(i).Value, CI_US)
                                Case UCase("LeftMarginCM") : Barcode1.LeftMarginCM = Convert.ToSingle(.Attributes.Item(i).Value, CI_US)
                                Case UCase("ReaderInitialization") : Barcode1.readerInitialization = CBool(.Attributes.Item(i).Value)
                                Case UCase("XDimensionCM") : Barcode1.XDimensionCM = Convert.ToSingle(.Attributes.Item(i).Value, CI_US)
                                Case UCase("ErrorCorrectionLevel") : Barcode1.ErrorCorrectionLevel = CInt(.Attributes.Item(i).Value)
                                Case UCase("MessageAppend") : Barcode1.MessageAppend = .Attributes.Item(i).Value

                                ' An unknown attribute is reported but does not stop loading; the
                                ' remaining attributes are still applied.
                                Case Else : MsgBox("Error: " & NodeName & "-unknown attribute:" & .Attributes.Item(i).Name)
                            End Select
                        Next
                        For j = 0 To .ChildNodes.Count - 1
                            ' A child named after the base class node carries the inherited
                            ' properties and is passed to the base setter. Every other child is
                            ' only reported.
                            If .ChildNodes.Item(j).Name = MyBase.NodeName Then
                                MyBase.bluePrint = .ChildNodes.Item(j)

                            Else
                                MsgBox(NodeName & " was unable to parse " & .ChildNodes.Item(j).OuterXml & " FOR " & .ChildNodes.Item(j).Name & " NODE")
                            End If
                        Next
                        Barcode1.DoPaint = True
                    End With
                Else
                    MsgBox(NodeName & " was unable to parse " & thisnode.InnerXml & " FOR " & thisnode.Name & " NODE")
                End If
                thisnode = Nothing
            End If
            Exit Property
errorHandler:
            Barcode1.DoPaint = True
            errorOut("DDBarcode_Aztec:bluePrint", False, True, 0, Nothing)
        End Set
    End Property

    Public Overrides Sub drawSelf(ByVal g As System.Drawing.Graphics, ByVal xOffset As Single, ByVal yOffset As Single, ByVal printing As Boolean)
        Dim oldPageUnit As GraphicsUnit = g.PageUnit
        Try

            ' A value of "NULL" means the barcode is hidden, so nothing is drawn.
            If Me.Value(1) = "NULL" Then Exit Sub
            ' PaintOnGraphics is given pixel offsets, so point and display page units are switched
            ' to pixels and the offsets are converted through inches using the device DPI.
            If g.PageUnit <> GraphicsUnit.Pixel Then
                If g.PageUnit = GraphicsUnit.Point Then
                    g.PageUnit = GraphicsUnit.Pixel
                    ' For example, if PointsToUnits turns xOffset into 0.5 inch and DpiX is 300,
                    ' the barcode is placed 150 pixels from the left.
                    xOffset = RulerConverter.PointsToUnits(xOffset, supportedUnits.inch) * g.DpiX
                    yOffset = RulerConverter.PointsToUnits(yOffset, supportedUnits.inch) * g.DpiY
                ElseIf g.PageUnit = GraphicsUnit.Display Then
                    g.PageUnit = GraphicsUnit.Pixel
                    xOffset = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(xOffset, supportedUnits.display), supportedUnits.inch) * g.DpiX
                    yOffset = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(yOffset, supportedUnits.display), supportedUnits.inch) * g.DpiY
                Else
                    ' Any other page unit is not converted; the sub exits and the Finally block
                    ' still restores the page unit.
                    MsgBox("Error: drawSelf does not support grapics with pageUnits of type: " & g.PageUnit)
                    Exit Sub
                End If
            End If

            Barcode1.PaintOnGraphics(g, xOffset, yOffset)
        Catch ex As Exception
            ' Draws the exception text where the barcode would have gone, so a failure shows up on
            ' the label instead of leaving a blank space.
            Using errFont As New System.Drawing.Font("ARIAL", 12), errBrush As New SolidBrush(Color.Black)
                g.DrawString(ex.Message, errFont, errBrush, xOffset, yOffset)
            End Using
        Finally
            ' Restores the caller's page unit on every path, including the early exits inside the
            ' Try.
            g.PageUnit = oldPageUnit

        End Try

    End Sub

    Protected Overrides Function updateMetaFile() As Imaging.Metafile
        ' Records which step is running so that the error message can name the statement that
        ' failed.
        Dim currentCodeLine As String
        currentCodeLine = ""
        Dim skipImage As Boolean
        Dim returnValue As Metafile = Nothing
        Try

            currentCodeLine = "If Not mMetaFile Is Nothing Then mMetaFile.Dispose()"
            ' The old metafile is released before a new one is built; mMetaFile is only reassigned
            ' near the end.
            If Not mMetaFile Is Nothing Then mMetaFile.Dispose()

            Try
                currentCodeLine = "If Barcode1.IndependentEMF.Width > 0 Then"
                ' Touching IndependentEMF is only a probe: if the barcode has no image this
                ' throws, and the catch marks the image as missing.
                If Barcode1.IndependentEMF.Width > 0 Then
                    'Old metafile is fine to use
                End If
            Catch ex As Exception
                'Missing Image
                skipImage = True
                ' A missing image also hides the component, which validateSettings later reads to
                ' decide whether to redraw.
                doNotDrawMe = True
            End Try

            currentCodeLine = "Dim newGraphics As Graphics = Me.CreateGraphics()"
            Dim newGraphics As Graphics = Me.CreateGraphics
            currentCodeLine = "Dim hdc As IntPtr = newGraphics.GetHdc()"
            Dim hdc As IntPtr = newGraphics.GetHdc
            currentCodeLine = "Dim metaFile1 As New Metafile(hdc, EmfType.EmfPlusOnly)"
            ' The metafile is made compatible with this control's device context and records only
            ' EMF+ records.
            Dim metaFile1 As New Metafile(hdc, EmfType.EmfPlusOnly)
            currentCodeLine = "Dim metaGraphics As Graphics = Graphics.FromImage(metaFile1)"
            Dim metaGraphics As Graphics = Graphics.FromImage(metaFile1)

            currentCodeLine = "metaGraphics.PageUnit = GraphicsUnit.Point"
            'This is important because the metafile uses the DRAWIMAGE function to create the metafile
            '  and that draws Very distory (ievm splice) when its pageunit is Pixels or Inches
            metaGraphics.PageUnit = GraphicsUnit.Point
            currentCodeLine = "If Me.Value = ""NULL"" Or skipImage = False Then"
            ' When the value is "NULL" or the image is missing, the metafile is still created, but
            ' it stays empty.
            If Me.Value(1) <> "NULL" And Not skipImage Then

                currentCodeLine = "metaGraphics.DrawImage(Barcode1.IndependentEMF , 0, 0, componentWidth, componentHeight)"
                metaGraphics.DrawImage(Barcode1.IndependentEMF, 0, 0, componentWidth, componentHeight)
            End If
            currentCodeLine = "metaGraphics.Dispose()"
            ' The recording Graphics is disposed before the device context is released and before
            ' the metafile is stored, which completes the recording.
            metaGraphics.Dispose()
            currentCodeLine = "newGraphics.ReleaseHdc(hdc)"
            newGraphics.ReleaseHdc(hdc)
            currentCodeLine = "newGraphics.Dispose()"
            newGraphics.Dispose()

            currentCodeLine = "mMetaFile = metaFile1"
            mMetaFile = metaFile1
            currentCodeLine = "Return metaFile1"
            ' metaFileValid becomes True only when every step succeeded. On an exception the
            ' method shows the failing step and returns Nothing.
            metaFileValid = True
            returnValue = metaFile1
        Catch ex As Exception
            MsgBox("An error occured executing the following line of code" & vbCr & currentCodeLine & vbCr & Err.Source & "-" & Err.Description, MsgBoxStyle.Critical, "DDBarcode_Aztec:updateMetafile  - ERROR")
            Err.Clear()

        End Try
        Return returnValue

    End Function

    Public Overrides Sub validateSettings()
        Try
            ' Copies the component's value into the barcode only when it differs, to avoid
            ' regenerating the barcode needlessly.
            If Barcode1.DataToEncode <> Me.Value(1) Then Barcode1.DataToEncode = Me.Value(1)

            ' Probe only: a missing barcode image throws here and is handled by the catch below.
            If Barcode1.IndependentEMF.Width > 0 Then
                'Old metafile is fine to use
            End If


            ' A real value turns painting on. If the barcode was hidden, its rotation and data are
            ' assigned again to rerun their setters, and the metafile is marked stale so the
            ' second block rebuilds it.
            If Me.Value(1) <> "NULL" Then
                stopPaint = False
                If doNotDrawMe Then
                    doNotDrawMe = False
                    Barcode1.RotationAngle = Barcode1.RotationAngle
                    Barcode1.DataToEncode = Me.Value(1)
                    Me.metaFileValid = False

                Else
                    doNotDrawMe = False
                End If
            Else
                ' "NULL" stops painting. If the barcode was already hidden, the metafile is marked
                ' valid and the method ends early. Otherwise it becomes hidden and the second
                ' block rebuilds an empty metafile.
                stopPaint = True
                If doNotDrawMe Then
                    metaFileValid = True
                    Exit Sub
                Else
                    doNotDrawMe = True
                End If

            End If
        Catch ex As Exception

            ' Only the first failure hides the component and rebuilds and repaints it; later
            ' failures while it is already hidden do nothing here.
            If doNotDrawMe = False Then
                doNotDrawMe = True
                metaFileValid = False
                Me.updateMetaFile()
                Me.Refresh()
            End If

        End Try


        Try
            If Me.getCanvas Is Nothing Then
                'do not validate settings if not yet draggable
                Exit Sub
            End If
            ' Painting is suspended while the barcode and the size are regenerated. It is turned
            ' back on at the end and in the catch.
            stopPaint = True


            ' The rebuild runs when there is no metafile, when it was marked stale, or when the
            ' data has changed since the barcode was last set.
            If mMetaFile Is Nothing Or metaFileValid = False Or Barcode1.DataToEncode <> Me.Value(1) Then
                If Barcode1.DataToEncode <> Me.Value(1) Then Barcode1.DataToEncode = Me.Value(1)
                Dim rotAngle As RotationAngles = Me.Angle(False)
                Dim bcRot As MidaDex.Windows.Forms.AztecBarcode.RotationAngles
                ' Maps the component's angle onto the barcode's own enum. An angle outside these
                ' four leaves bcRot at the enum's default value.
                If rotAngle = RotationAngles.angle_0 Then
                    bcRot = MidaDex.Windows.Forms.AztecBarcode.RotationAngles.Zero_Degrees
                ElseIf rotAngle = RotationAngles.angle_90 Then
                    bcRot = MidaDex.Windows.Forms.AztecBarcode.RotationAngles.Ninety_Degrees
                ElseIf rotAngle = RotationAngles.angle_180 Then
                    bcRot = MidaDex.Windows.Forms.AztecBarcode.RotationAngles.One_Hundred_Eighty_Degrees
                ElseIf rotAngle = RotationAngles.angle_270 Then
                    bcRot = MidaDex.Windows.Forms.AztecBarcode.RotationAngles.Two_Hundred_Seventy_Degrees
                End If
                If bcRot <> Barcode1.RotationAngle Then Barcode1.RotationAngle = bcRot

                ' Resyncs the barcode with the printer DPI in case the owner's cached resolution
                ' changed after OwnerLabelComponent was set.
                If Barcode1.ResolutionCustomDPI <> Me.OwnerLabelComponent.PrintingLayout.cachedPrinterResolution Or _
                Barcode1.Resolution <> MidaDex.Windows.Forms.AztecBarcode.Resolutions.Custom Then
                    Barcode1.ResolutionCustomDPI = Me.OwnerLabelComponent.PrintingLayout.cachedPrinterResolution
                    Barcode1.Resolution = MidaDex.Windows.Forms.AztecBarcode.Resolutions.Custom
                End If


                Dim thisG As Graphics = Me.CreateGraphics()

                ' Bitmap pixels divided by DPI give inches, which are then converted to points.
                ' For example, a bitmap 150 pixels wide at 300 DPI is 0.5 inch, which becomes the
                ' component width in points.
                Dim fitWidth As Single = RulerConverter.UnitsToPoints(Barcode1.BMPPicture.Width / (Barcode1.ResolutionCustomDPI), supportedUnits.inch)
                Dim fitHeight As Single = RulerConverter.UnitsToPoints(Barcode1.BMPPicture.Height / (Barcode1.ResolutionCustomDPI), supportedUnits.inch)

                thisG.Dispose()

                ' The size follows the barcode bitmap, which is why DDBarcode_Load makes the
                ' parent non-stretchable.
                If Me.componentWidth <> fitWidth Or Me.componentHeight <> fitHeight Then      'Only update if you have to to help with MouseMoved evens which will remain unaffected.  Slow code could then cause the paint events fail
                    Me.componentSize = New exactSize(fitWidth, fitHeight)
                End If

                ' Called after the resize because updateMetaFile draws the image at componentWidth
                ' by componentHeight.
                updateMetaFile()
            End If

            stopPaint = False

        Catch ex As Exception
            stopPaint = False
            errorOut("DDBarcode_Aztec:validateSettings", False, True, 0, Nothing)
        End Try
    End Sub

    Private Sub Barcode1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Barcode1.DoubleClick
        ' Double-clicking the barcode opens the same editor as showPropertyWindow.
        showPropertyWindow()
    End Sub

    Private Sub DDBarcode_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        On Error GoTo errorHandler 'should never trip
        ' The component can be moved but not stretched, because validateSettings sets its size
        ' from the barcode bitmap.
        ParentDDComponent.isDraggable = True
        ParentDDComponent.isHorizontallyStretchable = False
        ParentDDComponent.isVerticallyStretchable = False
        ' Marks the metafile stale so the first validateSettings call builds it.
        metaFileValid = False
        Exit Sub
errorHandler:
        errorOut("DDBarcode_DataMatrix:DDBarcode_Load", False, True, 0, Nothing)
    End Sub

    Public Overrides Sub showPropertyWindow()
        On Error GoTo errorHandler
        ' A new dialog is created on every call and disposed as soon as it closes.
        propertyWindow_DDSubComponent = New frmDDBarCode_Aztec(Me)

        ' ShowDialog is modal, so the lines below run only after the editor closes.
        propertyWindow_DDSubComponent.ShowDialog(Me.ParentForm)
        propertyWindow_DDSubComponent.Dispose()
        ' After editing, the canvas is marked stale, revalidated and repainted so the edited
        ' settings appear at once.
        Me.getCanvas.metaFileValid = False
        Me.getCanvas.validateSettings(True, True)
        Me.getCanvas.Refresh()

        Exit Sub
errorHandler:
        errorOut("DDSubComponent:showPropertyWindow", False, True, 0, Nothing)
    End Sub
End Class
