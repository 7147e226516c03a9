' Wraps a Databar barcode control as a label component. It keeps two linked values, Me(1) for the
' data to encode and Me(2) for composite data, in step with the control. It sizes the component to
' the picture the control renders at the printer's resolution, and it caches that picture as an
' EMF+ metafile. validateSettings is the central path: it pushes Me(1) and Me(2) into Barcode1,
' handles the "NULL" and failure cases through doNotDrawMe and stopPaint, applies rotation,
' resolution and size, and then calls updateMetaFile. The wrapper setters and the load handler
' clear metaFileValid so that the next validateSettings rebuilds the metafile. The two bluePrint
' properties save and load the control's settings as XML attributes, and the base class's settings
' go in a child node.
Imports System.Drawing.Imaging
Imports MidaDex.Windows.Forms

Public Class DDBarCode_Databar

    ''' <summary>
    ''' Me(1) is copied into Barcode1.DataToEncode by validateSettings. When it holds the text
    ''' "NULL", drawSelf draws nothing and updateMetaFile records an empty metafile.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' This call is required by the Windows Form Designer: it creates the barcode control.
        InitializeComponent()
        ' Me(2) holds the composite data, none until the Composites tab gives some.
        setValuesRequired(2)
        LinkedDataValues(2).mStandardValue = ""
    End Sub

    ''' <summary>
    ''' Exposes the inner control directly. Changes made through it skip the metaFileValid reset
    ''' that the wrapper setters below perform, so a caller must invalidate the metafile itself.
    ''' </summary>
    Public ReadOnly Property Barcode() As Windows.Forms.Databar_Barcode.Databar
        Get
            Return Barcode1
        End Get
    End Property

    ''' <summary>
    ''' Kept in the setter's unit, while the control holds the value divided by
    ''' RulerConverter.CMtoPoints_ConversionFactor. The getter returns this field, so a TextMarginCM
    ''' attribute loaded by bluePrint, which goes straight to Barcode1, does not change what this
    ''' property reports.
    ''' </summary>
    Private mBarcodeTextMargins As Single
    Public Property BarcodeTextMargins() As Single
        Get
            Return mBarcodeTextMargins
        End Get
        Set(ByVal Value As Single)
            ' An unchanged value returns early, so the cached metafile stays valid.
            If mBarcodeTextMargins = Value Then Exit Property
            metaFileValid = False
            mBarcodeTextMargins = Value
            Barcode1.TextMarginCM = Value / RulerConverter.CMtoPoints_ConversionFactor
        End Set
    End Property
    Public Property BarcodeFont() As Drawing.Font
        Get
            Return Barcode1.Font
        End Get
        Set(ByVal Value As Drawing.Font)
            ' Only a font that differs by Equals marks the metafile stale. An equal font is
            ' ignored.
            If Barcode1.Font.Equals(Value) Then Exit Property
            metaFileValid = False
            Barcode1.Font = Value
        End Set
    End Property
    Public Property BarcodeFontSize() As Single
        Get
            Return Barcode1.Font.Size
        End Get
        Set(ByVal Value As Single)
            ' The range is exclusive and has no message: 12 is applied, while 1, 100 or 0 leave
            ' the font as it is.
            If Value > 1 And Value < 100 Then
                If Not Barcode1.Font.Size = Value Then
                    metaFileValid = False
                    ' Family and style are kept and only the size changes. This constructor
                    ' measures the size in points, unlike the caption fonts, which bluePrint
                    ' builds in pixels.
                    Barcode1.Font = New Drawing.Font(Barcode1.Font.FontFamily, Value, Barcode1.Font.Style)
                End If
            End If
        End Set
    End Property
    Public Property BarcodeFontName() As String
        Get
            Return Barcode1.Font.Name
        End Get
        Set(ByVal Value As String)
            Dim fntFamily As Drawing.FontFamily
            Dim found As Boolean
            ' The name is matched against each installed family's name in the neutral language,
            ' ignoring case, so "arial" finds Arial.
            Dim ifc As New System.Drawing.Text.InstalledFontCollection
            For Each fntFamily In ifc.Families
                If String.Compare(fntFamily.GetName(0), Value, True) = 0 Then
                    found = True
                    Exit For
                End If
            Next
            If found Then
                ' This comparison is case-sensitive, so a value that differs only in case, such as
                ' "arial", still rebuilds the font and invalidates the metafile.
                If Barcode1.Font.FontFamily.Name <> Value Then
                    metaFileValid = False

                    Dim tmpFontFamily As New Drawing.FontFamily(Value)
                    ' The style is the first one the family reports in the order Regular, Italic,
                    ' Bold, Strikeout, Underline, Bold+Italic. For example, a family that offers
                    ' only Bold gets Bold, and Regular stays as the default if none is reported.
                    Dim fntStyle As Drawing.FontStyle = Drawing.FontStyle.Regular

                    If tmpFontFamily.IsStyleAvailable(Drawing.FontStyle.Regular) Then
                    ElseIf tmpFontFamily.IsStyleAvailable(Drawing.FontStyle.Italic) Then
                        fntStyle = Drawing.FontStyle.Italic
                    ElseIf tmpFontFamily.IsStyleAvailable(Drawing.FontStyle.Bold) Then
                        fntStyle = Drawing.FontStyle.Bold
                    ElseIf tmpFontFamily.IsStyleAvailable(Drawing.FontStyle.Strikeout) Then
                        fntStyle = Drawing.FontStyle.Strikeout
                    ElseIf tmpFontFamily.IsStyleAvailable(Drawing.FontStyle.Underline) Then
                        fntStyle = Drawing.FontStyle.Underline
                    ElseIf tmpFontFamily.IsStyleAvailable(Drawing.FontStyle.Bold Or Drawing.FontStyle.Italic) Then
                        fntStyle = Drawing.FontStyle.Bold Or Drawing.FontStyle.Italic
                    End If

                    ' The size comes from the current font through BarcodeFontSize, so changing
                    ' the name keeps the size.
                    Barcode1.Font = New Drawing.Font(Value, BarcodeFontSize, fntStyle)
                End If
            Else
                ' For an unknown family the current font and metaFileValid are left unchanged.
                MsgBox("Barcode Error: Font " & Value & " unknown.")
            End If
        End Set
    End Property
    ''' <summary>
    ''' After storing the owner, the setter reads it back through the getter and uses its
    ''' PrintingLayout's cached printer resolution as a custom DPI. The owner must therefore have a
    ''' PrintingLayout. validateSettings reapplies the same pair if either value drifts.
    ''' </summary>
    Public Overrides Property OwnerLabelComponent() As LabelComponent
        Get
            Return MyBase.OwnerLabelComponent
        End Get
        Set(ByVal Value As LabelComponent)
            MyBase.OwnerLabelComponent = Value
            With Barcode1
                .ResolutionCustomDPI = OwnerLabelComponent.PrintingLayout.cachedPrinterResolution
                .Resolution = Windows.Forms.Databar_Barcode.Databar.Resolutions.Custom
            End With
        End Set
    End Property

#Region "blueprint"
    ''' <summary>
    ''' Shadows the base member, so inside this class NodeName is "Barcode_Databar", while
    ''' MyBase.NodeName names the child element that carries the base class's settings.
    ''' </summary>
    Public Shadows ReadOnly Property NodeName() As String
        Get
            Return mNodeName
        End Get
    End Property
    Private Const mNodeName As String = "Barcode_Databar"

    ''' <summary>
    ''' Loads settings from an element whose name matches NodeName or "BARCODE_RSS", ignoring case.
    ''' Attributes are applied in document order. An unknown attribute or child shows a message box,
    ''' but the loop goes on.
    ''' </summary>
    Public Overrides WriteOnly Property bluePrint() As System.Xml.XmlNode
        Set(ByVal Value As System.Xml.XmlNode)
            ' Any failed conversion jumps to err_ and the remaining attributes are not read.
            On Error GoTo err_
            ' An element with no child nodes is skipped entirely, attributes included.
            If Value.HasChildNodes Then
                Dim i, g As Integer
                With Value
                    If UCase(.Name) = UCase(NodeName) Or UCase(.Name) = "BARCODE_RSS" Then
                        ' Painting is off while attributes are applied one by one. It is turned
                        ' back on at the end and also on the err_ path.
                        Barcode1.DoPaint = False
                        For i = 0 To .Attributes.Count - 1
                            Select Case UCase(.Attributes(i).Name)
                                Case UCase("ApplyTilde")
                                    ' CBool reads the "True"/"False" text that CStr writes in the
                                    ' getter.
                                    Barcode1.ApplyTilde = CBool(.Attributes(i).Value)
                                Case UCase("BackColor")
                                    ' Colours are stored as ToArgb integers. For example, opaque
                                    ' black is saved as -16777216, and FromArgb restores the same
                                    ' colour.
                                    Barcode1.BackColor = Color.FromArgb(CInt(.Attributes(i).Value))
                                Case UCase("CaptionAbove")
                                    Barcode1.CaptionAbove = .Attributes(i).Value
                                Case UCase("CaptionBelow")
                                    Barcode1.CaptionBelow = .Attributes(i).Value
                                Case UCase("CaptionBottomAlignment")
                                    Barcode1.CaptionBottomAlignment = CInt(.Attributes(i).Value)
                                Case UCase("CaptionBottomColor")
                                    Barcode1.CaptionBottomColor = Color.FromArgb(CInt(.Attributes(i).Value))
                                Case UCase("CaptionBottomSpace")
                                    ' Parsing uses the same CI_US culture the getter writes with,
                                    ' so a value like "0.5" reads back the same whatever the
                                    ' machine's culture is.
                                    Barcode1.CaptionBottomSpace = Convert.ToSingle(.Attributes(i).Value, CI_US)
                                Case UCase("CaptionFontAbove")
                                    ' The format is name::size::style, with the style as integer
                                    ' flags. For example, "Arial::10::1" becomes Arial at 10
                                    ' pixels, Bold. A value with fewer than three parts throws and
                                    ' jumps to err_.
                                    Dim tempArr() As String = Split(.Attributes(i).Value, "::")
                                    Barcode1.CaptionFontAbove = New Drawing.Font(tempArr(0), Convert.ToSingle(tempArr(1), CI_US), CInt(tempArr(2)), Drawing.GraphicsUnit.Pixel)
                                Case UCase("CaptionFontBelow")
                                    Dim tempArr() As String = Split(.Attributes(i).Value, "::")
                                    Barcode1.CaptionFontBelow = New Drawing.Font(tempArr(0), Convert.ToSingle(tempArr(1), CI_US), CInt(tempArr(2)), Drawing.GraphicsUnit.Pixel)
                                Case UCase("CaptionTopAlignment")
                                    Barcode1.CaptionTopAlignment = CInt(.Attributes(i).Value)
                                Case UCase("CaptionTopColor")
                                    Barcode1.CaptionTopColor = Color.FromArgb(CInt(.Attributes(i).Value))
                                Case UCase("CaptionTopSpace")
                                    Barcode1.CaptionTopSpace = Convert.ToSingle(.Attributes(i).Value, CI_US)

                                Case UCase("PDFMode")
                                    Barcode1.PDFMode = CInt(.Attributes(i).Value)
                                Case UCase("ForeColor")
                                    Barcode1.ForeColor = Color.FromArgb(CInt(.Attributes(i).Value))
                                Case UCase("Resolution")
                                    Barcode1.Resolution = CInt(.Attributes(i).Value)
                                Case UCase("LeftMarginCM")
                                    Barcode1.LeftMarginCM = Convert.ToSingle(.Attributes(i).Value, CI_US)
                                Case UCase("TopMarginCM")
                                    Barcode1.TopMarginCM = Convert.ToSingle(.Attributes(i).Value, CI_US)
                                Case UCase("XDimensionCM")
                                    Barcode1.XDimensionCM = Convert.ToSingle(.Attributes(i).Value, CI_US)
                                Case UCase("XDimensionMILS")
                                    Barcode1.XDimensionMILS = Convert.ToSingle(.Attributes(i).Value, CI_US)

                                Case UCase("PDFColumns")
                                    Barcode1.PDFColumns = CInt(.Attributes(i).Value)
                                Case UCase("PDFErrorCorrectionLevel")
                                    Barcode1.PDFErrorCorrectionLevel = CInt(.Attributes(i).Value)
                                Case UCase("PDFRows")
                                    Barcode1.PDFRows = CInt(.Attributes(i).Value)
                                Case UCase("TruncatePDF417")
                                    Barcode1.TruncatePDF417 = CBool(.Attributes(i).Value)
                                Case UCase("XtoYRatio")
                                    Barcode1.XtoYRatio = CInt(.Attributes(i).Value)

                                Case UCase("BarHeightCM")
                                    Barcode1.BarHeightCM = Convert.ToSingle(.Attributes(i).Value, CI_US)
                                Case UCase("Code128Set")
                                    Barcode1.Code128Set = CInt(.Attributes(i).Value)
                                ' Composite data never comes from the file, and the getter does
                                ' not write it. It reaches the control only from Me(2) in
                                ' validateSettings.
                                Case UCase("CompositeData")
                                    'Do nothing
                                Case UCase("IncludeAIinHRText")
                                    Barcode1.IncludeAIinHRText = CBool(.Attributes(i).Value)
                                Case UCase("IncludeLinkageFlaginHRText")
                                    Barcode1.IncludeLinkageFlaginHRText = CBool(.Attributes(i).Value)
                                Case UCase("IsComposite")
                                    Barcode1.IsComposite = CBool(.Attributes(i).Value)
                                Case UCase("ShowText")
                                    Barcode1.ShowText = CBool(.Attributes(i).Value)
                                Case UCase("ShowTextLocation")
                                    Barcode1.ShowTextLocation = CInt(.Attributes(i).Value)
                                Case UCase("SuppSeparationCM")
                                    Barcode1.SuppSeparationCM = Convert.ToSingle(.Attributes(i).Value, CI_US)
                                Case UCase("SymbologyID")
                                    Barcode1.SymbologyID = CInt(.Attributes(i).Value)
                                Case UCase("TextFontColor")
                                    Barcode1.TextFontColor = Color.FromArgb(CInt(.Attributes(i).Value))
                                Case UCase("TextMarginCM")
                                    Barcode1.TextMarginCM = Convert.ToSingle(.Attributes(i).Value, CI_US)
                                Case UCase("UPCESystem")
                                    Barcode1.UPCESystem = .Attributes(i).Value
                                Case UCase("ExpandedStackedSegments")
                                    Barcode1.ExpandedStackedSegments = CInt(.Attributes(i).Value)
                                Case UCase("DataBarSuggestedHeight")
                                    Barcode1.DataBarSuggestedHeight = CBool(.Attributes(i).Value)
                                ' This goes through the wrapper property, so the installed-font
                                ' check, the style fallback and the metafile invalidation all
                                ' apply.
                                Case UCase("BarcodeFontName")
                                    BarcodeFontName = .Attributes(i).Value
                                Case UCase("BarcodeFontSize")
                                    BarcodeFontSize = Convert.ToSingle(.Attributes(i).Value, CI_US)
                                Case UCase("BarcodeTextMargins")
                                    ' The getter writes this attribute after TextMarginCM. Because
                                    ' the wrapper also sets TextMarginCM, this value wins when a
                                    ' saved file is loaded.
                                    BarcodeTextMargins = Convert.ToSingle(.Attributes(i).Value, CI_US)
                                Case UCase("BarcodeCharacterGrouping")
                                    Barcode1.CharacterGrouping = CInt(.Attributes(i).Value)
                                Case Else
                                    MsgBox("Error: " & NodeName & "-unknown attribute:" & .Attributes(i).Name)
                            End Select

                        Next
                        ' Only children named after the base node are handed to the base class.
                        ' Any other child is reported and skipped.
                        For g = 0 To .ChildNodes.Count - 1
                            If .ChildNodes(g).Name = MyBase.NodeName Then
                                MyBase.bluePrint = .ChildNodes(g)
                            Else
                                MsgBox(NodeName & " was unable to parse " & .ChildNodes(g).OuterXml & " FOR " & .ChildNodes(g).Name & " NODE")
                            End If
                        Next
                        Barcode1.DoPaint = True
                    Else
                        MsgBox(NodeName & " was unable to parse " & .InnerXml & " FOR " & .Name & " NODE")
                    End If
                End With
            End If
            ' Keeps the success path from falling into the error handler.
            Exit Property
err_:
            ' Painting is restored before the error is reported, so a failed load does not leave
            ' the control unpainted.
            Barcode1.DoPaint = True
            errorOut("DDBarCode_Databar:bluePrint", False, True, 0, Nothing)
        End Set
    End Property
    ''' <summary>
    ''' Builds a new element in the parent's document, fills it with one attribute per setting, and
    ''' appends it to parentNode. It then lets the base class add its own node beneath it, which is
    ''' the child the setter later passes to MyBase.bluePrint. On error the Get ends without a
    ''' Return, so Nothing is returned.
    ''' </summary>
    Public Overrides ReadOnly Property bluePrint(ByVal parentNode As System.Xml.XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As System.Xml.XmlNode
        Get
            On Error GoTo err_
            Dim childSubComp, newCompNode As Xml.XmlNode
            With parentNode.OwnerDocument
                ' The element is always named Barcode_Databar, so a file loaded from a BARCODE_RSS
                ' node is saved under the new name.
                newCompNode = .CreateNode(Xml.XmlNodeType.Element, mNodeName, "")
                Dim newAttr As Xml.XmlAttribute
                newAttr = .CreateAttribute("ApplyTilde")
                newAttr.Value = CStr(Barcode1.ApplyTilde)
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("BackColor")
                newAttr.Value = CStr(Barcode1.BackColor.ToArgb)
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("CaptionAbove")
                newAttr.Value = Barcode1.CaptionAbove
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("CaptionBelow")
                newAttr.Value = Barcode1.CaptionBelow
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("CaptionBottomAlignment")
                newAttr.Value = CStr(Barcode1.CaptionBottomAlignment)
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("CaptionBottomColor")
                newAttr.Value = CStr(Barcode1.CaptionBottomColor.ToArgb)
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("CaptionBottomSpace")
                newAttr.Value = Barcode1.CaptionBottomSpace.ToString(CI_US)
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("CaptionFontAbove")
                ' The size is written in pixels, the unit loading assumes. The style is written
                ' as its integer flags so CInt can read it back.
                newAttr.Value = Barcode1.CaptionFontAbove.Name & "::" & captionFontSize(Barcode1.CaptionFontAbove) & "::" & CInt(Barcode1.CaptionFontAbove.Style)
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("CaptionFontBelow")
                newAttr.Value = Barcode1.CaptionFontBelow.Name & "::" & captionFontSize(Barcode1.CaptionFontBelow) & "::" & CInt(Barcode1.CaptionFontBelow.Style)
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("CaptionTopAlignment")
                newAttr.Value = CStr(Barcode1.CaptionTopAlignment)
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("CaptionTopColor")
                newAttr.Value = CStr(Barcode1.CaptionTopColor.ToArgb)
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("CaptionTopSpace")
                newAttr.Value = Barcode1.CaptionTopSpace.ToString(CI_US)
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("PDFMode")
                newAttr.Value = CStr(Barcode1.PDFMode)
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("ForeColor")
                newAttr.Value = CStr(Barcode1.ForeColor.ToArgb)
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("Resolution")
                newAttr.Value = CStr(Barcode1.Resolution)
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("LeftMarginCM")
                newAttr.Value = Barcode1.LeftMarginCM.ToString(CI_US)
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("TopMarginCM")
                newAttr.Value = Barcode1.TopMarginCM.ToString(CI_US)
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("XDimensionCM")
                newAttr.Value = Barcode1.XDimensionCM.ToString(CI_US)
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("XDimensionMILS")
                newAttr.Value = Barcode1.XDimensionMILS.ToString(CI_US)
                newCompNode.Attributes.Append(newAttr)


                newAttr = .CreateAttribute("PDFColumns")
                newAttr.Value = CStr(Barcode1.PDFColumns)
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("PDFErrorCorrectionLevel")
                newAttr.Value = CStr(Barcode1.PDFErrorCorrectionLevel)
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("PDFRows")
                newAttr.Value = CStr(Barcode1.PDFRows)
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("TruncatePDF417")
                newAttr.Value = CStr(Barcode1.TruncatePDF417)
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("XtoYRatio")
                newAttr.Value = CStr(Barcode1.XtoYRatio)
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("BarHeightCM")
                newAttr.Value = Barcode1.BarHeightCM.ToString(CI_US)
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("Code128Set")
                newAttr.Value = CStr(Barcode1.Code128Set)
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("IncludeAIinHRText")
                newAttr.Value = CStr(Barcode1.IncludeAIinHRText)
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("IncludeLinkageFlaginHRText")
                newAttr.Value = CStr(Barcode1.IncludeLinkageFlaginHRText)
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("IsComposite")
                newAttr.Value = CStr(Barcode1.IsComposite)
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("ShowText")
                newAttr.Value = CStr(Barcode1.ShowText)
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("ShowTextLocation")
                newAttr.Value = CStr(Barcode1.ShowTextLocation)
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("SuppSeparationCM")
                newAttr.Value = Barcode1.SuppSeparationCM.ToString(CI_US)
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("SymbologyID")
                newAttr.Value = CStr(Barcode1.SymbologyID)
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("TextFontColor")
                newAttr.Value = CStr(Barcode1.TextFontColor.ToArgb)
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("TextMarginCM")
                newAttr.Value = Barcode1.TextMarginCM.ToString(CI_US)
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("UPCESystem")
                newAttr.Value = Barcode1.UPCESystem
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("ExpandedStackedSegments")
                newAttr.Value = CStr(Barcode1.ExpandedStackedSegments)
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("DataBarSuggestedHeight")
                newAttr.Value = CStr(Barcode1.DataBarSuggestedHeight)
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("BarcodeFontName")
                newAttr.Value = BarcodeFontName
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("BarcodeFontSize")
                newAttr.Value = BarcodeFontSize.ToString(CI_US)
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("BarcodeTextMargins")
                newAttr.Value = BarcodeTextMargins.ToString(CI_US)
                newCompNode.Attributes.Append(newAttr)

                newAttr = .CreateAttribute("BarcodeCharacterGrouping")
                ' Saved as an integer string and read back with CInt.
                newAttr.Value = Barcode1.CharacterGrouping.ToString(CI_US)
                newCompNode.Attributes.Append(newAttr)

            End With
            'add new node to the parent
            parentNode.AppendChild(newCompNode)
            childSubComp = MyBase.bluePrint(newCompNode, True, "")
            Return newCompNode
err_:
            errorOut("DDBarCode_Databar:bluePrint", False, True, 0, Nothing)
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Paints the barcode straight onto the given Graphics. Offsets are converted into pixels, the
    ''' page unit is switched to Pixel for the paint, and the caller's page unit is restored
    ''' afterwards.
    ''' </summary>
    Public Overrides Sub drawSelf(ByVal g As Graphics, ByVal xOffset As Single, ByVal yOffset As Single, ByVal printing As Boolean)
        Dim oldUnit As System.Drawing.GraphicsUnit = g.PageUnit
        Try
            ' Exit Sub inside the Try still runs the Finally block.
            If Me(1) = "NULL" Then Exit Sub

            ' Pixel offsets are already in the unit PaintOnGraphics receives, so they pass through
            ' unchanged.
            If g.PageUnit = Drawing.GraphicsUnit.Pixel Then
            ElseIf g.PageUnit = Drawing.GraphicsUnit.Point Then
                g.PageUnit = Drawing.GraphicsUnit.Pixel
                ' Points become inches through PointsToUnits and are then scaled by the device
                ' DPI. For example, an offset that converts to 0.5 inch becomes 48 pixels at a
                ' DpiX of 96.
                xOffset = PointsToUnits(xOffset, supportedUnits.inch) * g.DpiX
                yOffset = PointsToUnits(yOffset, supportedUnits.inch) * g.DpiY
            ElseIf g.PageUnit = Drawing.GraphicsUnit.Display Then
                g.PageUnit = Drawing.GraphicsUnit.Pixel
                ' Display offsets are first converted to points and then follow the same
                ' points-to-inches-to-pixels path.
                xOffset = PointsToUnits(UnitsToPoints(xOffset, supportedUnits.display), supportedUnits.inch) * g.DpiX
                yOffset = PointsToUnits(UnitsToPoints(yOffset, supportedUnits.display), supportedUnits.inch) * g.DpiY
            Else
                ' Any other page unit, such as Millimeter or Inch, draws nothing, and the Finally
                ' block still restores the unit.
                MsgBox("Error: drawSelf does not support grapics with pageUnits of type: " & g.PageUnit)
                Exit Sub
            End If


            Barcode1.PaintOnGraphics(g, xOffset, yOffset)
        Catch exp As Exception
            ' The error text is drawn at the offsets in whatever page unit is current at that
            ' moment, which is Pixel if a conversion already ran.
            Using errFont As New Drawing.Font("ARIAL", 12), errBrush As New SolidBrush(System.Drawing.Color.Black)
                g.DrawString(exp.Message, errFont, errBrush, xOffset, yOffset)
            End Using
        Finally
            ' The caller's page unit is put back on every exit, after any error text is drawn.
            g.PageUnit = oldUnit
        End Try
    End Sub
    ''' <summary>
    ''' Replaces mMetaFile with a fresh EMF+ recording of the control's IndependentEMF, stretched to
    ''' componentWidth by componentHeight points. It returns the new metafile, or Nothing if any
    ''' step fails.
    ''' </summary>
    Protected Overrides Function updateMetaFile() As Metafile
        Dim codeLine As String = ""
        Dim hadError As Boolean
        updateMetaFile = Nothing
        Try
            ' codeLine records the step about to run, so the error message can name the step that
            ' failed.
            codeLine = "If Not mMetaFile Is Nothing Then mMetaFile.Dispose()"
            ' The old metafile is disposed before a new one is made, because mMetaFile is
            ' overwritten below.
            If Not mMetaFile Is Nothing Then mMetaFile.Dispose()

            Dim metaHDC As IntPtr
            Dim metaFile1 As Metafile
            Dim metaGraphics As Graphics
            Dim newGraphics As Graphics

            Try
                codeLine = "If Barcode1.IndependentEMF.Width > 0 Then"
                ' Reading IndependentEMF only checks whether it throws. A throw marks hadError and
                ' doNotDrawMe, and an empty metafile is then recorded.
                If Barcode1.IndependentEMF.Width > 0 Then
                End If
            Catch exp As Exception
                hadError = True
                doNotDrawMe = True
            End Try

            codeLine = "Dim newGraphics As Graphics = Me.CreateGraphics()"
            newGraphics = Me.CreateGraphics()
            codeLine = "Dim hdc As IntPtr = newGraphics.GetHdc()"
            metaHDC = newGraphics.GetHdc()
            codeLine = "Dim metaFile1 As New Metafile(hdc, EmfType.EmfPlusOnly)"
            ' The control's device context serves as the reference for the recording, which holds
            ' EMF+ records only.
            metaFile1 = New Metafile(metaHDC, EmfType.EmfPlusOnly)
            codeLine = "Dim metaGraphics As Graphics = Graphics.FromImage(metaFile1)"
            metaGraphics = Graphics.FromImage(metaFile1)
            codeLine = "metaGraphics.PageUnit = GraphicsUnit.Point"
            ' Switching to points lets componentWidth and componentHeight, which are in points, be
            ' used directly as draw sizes.
            metaGraphics.PageUnit = Drawing.GraphicsUnit.Point 'Make the units points.

            codeLine = "If Me.Value = ""NULL"" Or skipImage = False Then"
            ' With "NULL" data or a failed probe, nothing is drawn, but the empty recording is
            ' still stored and marked valid.
            If Not Me(1) = "NULL" And Not hadError Then
                codeLine = "metaGraphics.DrawImage(Barcode1.IndependentEMF , 0, 0, componentWidth, componentHeight)"
                metaGraphics.DrawImage(Barcode1.IndependentEMF, 0, 0, componentWidth, componentHeight)
            End If

            codeLine = "metaGraphics.Dispose()"
            ' The recording Graphics is disposed first, which completes the metafile. Only after
            ' that is the borrowed device context released and its Graphics disposed.
            metaGraphics.Dispose()
            codeLine = "newGraphics.ReleaseHdc(hdc)"
            newGraphics.ReleaseHdc(metaHDC)
            codeLine = "newGraphics.Dispose()"
            newGraphics.Dispose()

            codeLine = "mMetaFile = metaFile1"
            mMetaFile = metaFile1

            codeLine = "Return metaFile1"
            ' metaFileValid becomes True only on this success path. On failure the function
            ' returns the Nothing set at the top.
            metaFileValid = True
            Return metaFile1

        Catch exp As Exception
            MsgBox("An error occured executing the following line of code" & vbCr & codeLine & vbCr & Err.Source & "-" & Err.Description, MsgBoxStyle.Critical, "DDBarCode_Databar:updateMetafile  - ERROR")
            Err.Clear()
        End Try
    End Function
    ''' <summary>
    ''' First syncs Me(1) and Me(2) into the control and decides whether it can draw, using
    ''' doNotDrawMe to remember a previous "NULL" or failure. Then, if there is a canvas and
    ''' something changed, it reapplies rotation and printer DPI, resizes the component to the
    ''' rendered picture, and rebuilds the metafile.
    ''' </summary>
    Overrides Sub validateSettings()
        Try
            If Not Barcode1.DataToEncode = Me(1) Then Barcode1.DataToEncode = Me(1)
            If Not Barcode1.CompositeData = Me(2) Then Barcode1.CompositeData = Me(2)
            ' Like the probe in updateMetaFile, this read serves only to throw into the Catch
            ' below when the control cannot produce its picture.
            If Barcode1.IndependentEMF.Width > 0 Then
            End If

            If Not Me(1) = "NULL" And Not Me(2) = "NULL" Then
                stopPaint = False
                ' After an earlier "NULL" or failure, the rotation and data are reassigned and the
                ' metafile is marked stale, so the control and metafile regenerate.
                If doNotDrawMe = True Then
                    doNotDrawMe = False
                    'force tob abe updated

                    Barcode1.RotationAngle = Barcode1.RotationAngle
                    Barcode1.DataToEncode = Me(1)
                    Barcode1.CompositeData = Me(2)
                    metaFileValid = False
                Else
                    doNotDrawMe = False
                End If
            Else
                ' With "NULL" in either value, the first call sets doNotDrawMe and exits. A repeat
                ' call then marks the metafile valid and exits, so the empty metafile is not
                ' rebuilt each time.
                stopPaint = True
                If doNotDrawMe = True Then
                    metaFileValid = True
                    Exit Sub
                Else
                    doNotDrawMe = True
                    Exit Sub
                End If
            End If
        Catch exp As Exception
            ' Only the first failure rebuilds the metafile, which comes out empty because the
            ' probe in updateMetaFile fails too, and repaints. Later failures exit quietly while
            ' doNotDrawMe stays set.
            If doNotDrawMe = False Then
                doNotDrawMe = True
                metaFileValid = False
                Me.updateMetaFile()
                Me.Refresh()
            End If
            Exit Sub
        End Try


        Try
            ' Without a canvas nothing is resized or rebuilt.
            If getCanvas Is Nothing Then Exit Sub
            ' Painting is held off while the picture, size and metafile are changing.
            stopPaint = True
            If mMetaFile Is Nothing Or metaFileValid = False Or _
            Not Barcode1.DataToEncode = Me(1) Or _
             Not Barcode1.CompositeData = Me(2) Then
                If Not Barcode1.DataToEncode = Me(1) Then Barcode1.DataToEncode = Me(1)
                If Not Barcode1.CompositeData = Me(2) Then Barcode1.CompositeData = Me(2)

                Dim RotationAngle As RotationAngles = Me.Angle(False)
                Dim rotAngle As Windows.Forms.Databar_Barcode.Databar.RotationAngles
                ' Translates the component's angle into the control's own enumeration. Each of the
                ' four cases maps to the matching degree value.
                Select Case RotationAngle
                    Case RotationAngles.angle_0
                        rotAngle = Windows.Forms.Databar_Barcode.Databar.RotationAngles.Zero_Degrees
                    Case RotationAngles.angle_90
                        rotAngle = Windows.Forms.Databar_Barcode.Databar.RotationAngles.Ninety_Degrees
                    Case RotationAngles.angle_180
                        rotAngle = Windows.Forms.Databar_Barcode.Databar.RotationAngles.One_Hundred_Eighty_Degrees
                    Case RotationAngles.angle_270
                        rotAngle = Windows.Forms.Databar_Barcode.Databar.RotationAngles.Two_Hundred_Seventy_Degrees
                End Select
                If Not Barcode1.RotationAngle = rotAngle Then Barcode1.RotationAngle = rotAngle
                ' The custom DPI is kept equal to the printer resolution, so the picture's pixel
                ' size matches the printed size.
                If Not Barcode1.ResolutionCustomDPI = Me.OwnerLabelComponent.PrintingLayout.cachedPrinterResolution Or _
                    Not Barcode1.Resolution = Windows.Forms.Databar_Barcode.Databar.Resolutions.Custom Then
                    Barcode1.ResolutionCustomDPI = Me.OwnerLabelComponent.PrintingLayout.cachedPrinterResolution
                    Barcode1.Resolution = Windows.Forms.Databar_Barcode.Databar.Resolutions.Custom
                End If


                Dim newGraphics As Graphics = Me.CreateGraphics()
                ' Picture pixels divided by DPI give inches, which are then converted to points.
                ' For example, a picture 600 pixels wide at 300 DPI is 2 inches wide.
                Dim newWidth As Single = UnitsToPoints(Barcode1.Picture.Width / Barcode1.ResolutionCustomDPI, supportedUnits.inch)
                Dim newHeight As Single = UnitsToPoints(Barcode1.Picture.Height / Barcode1.ResolutionCustomDPI, supportedUnits.inch)
                newGraphics.Dispose()

                ' componentSize is reassigned only when a dimension differs, which is why the
                ' component is not user-stretchable.
                If Not componentWidth = newWidth Or _
                    Not componentHeight = newHeight Then
                    componentSize = New exactSize(newWidth, newHeight)
                End If
                ' The metafile is rebuilt after the size update, so it is drawn at the new
                ' componentWidth and componentHeight.
                updateMetaFile()
                If Me.Visible And componentWidth > 1 And componentHeight > 1 Then
                End If
            End If
            stopPaint = False
        Catch exp As Exception
            errorOut("DDBarCode_Databar:validateSettings", False, True, 0, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking the barcode opens the same property dialog as showPropertyWindow.
    ''' </summary>
    Private Sub Barcode1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Barcode1.DoubleClick
        Me.showPropertyWindow()
    End Sub

    Private Sub DDBarcode_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo err_
        ' The component can be moved but not stretched, because validateSettings sets its size
        ' from the rendered barcode.
        ParentDDComponent.isDraggable = True
        ParentDDComponent.isHorizontallyStretchable = False
        ParentDDComponent.isVerticallyStretchable = False
        ' Forces the first validateSettings to build the metafile.
        metaFileValid = False
        Exit Sub
err_:
        errorOut("DDBarcode_DataMatrix:DDBarcode_Load", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Set to a new dialog on each call and disposed once the dialog closes.
    ''' </summary>
    Private propertyWindow_DDSubComponent As frmDDBarCode_Databar        'used to show the properties window
    Public Overrides Sub showPropertyWindow()
        On Error GoTo err_
        propertyWindow_DDSubComponent = New frmDDBarCode_Databar(Me)    'show the property window

        ' The dialog is modal, so the update below runs only after it closes.
        propertyWindow_DDSubComponent.ShowDialog(Me.ParentForm)
        propertyWindow_DDSubComponent.Dispose()
        'force the component to update
        getCanvas.metaFileValid = False
        getCanvas.validateSettings(True, True)
        getCanvas.Refresh()
        Exit Sub
err_:
        errorOut("DDSubComponent:showPropertyWindow", False, True, 0, Nothing)
    End Sub
End Class
