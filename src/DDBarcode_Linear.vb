' Wraps a linear barcode control as a label sub-component that keeps its sizes in points, draws it
' through a cached metafile, and saves and loads its settings as XML. Setters pass each value to
' the embedded control, converting point values to centimetres. They clear metaFileValid only when
' the value really changes. validateSettings pushes the component's Value into the control,
' matches rotation and printer resolution, resizes the component to the rendered bitmap and calls
' updateMetaFile to rebuild the cached image. The bluePrint pair writes one Barcode element whose
' child holds the base settings, and reads that same layout back through the setters.
Imports System.Drawing.Drawing2D

Imports MidaDex.Windows.Forms.LinearBarCode


''' <summary>
''' The embedded control Barcode1 holds most settings itself. Only the point-based sizes are
''' mirrored in fields here, because the control takes them in centimetres.
''' </summary>
Public Class DDBarcode_Linear
    Inherits DDLinkedSubComponent
    Public Overrides Property OwnerLabelComponent() As LabelComponent
        Set(ByVal value As LabelComponent)
            ' The base value is stored first because the next line reads OwnerLabelComponent back
            ' through the getter. Setting Nothing then fails when PrintingLayout is read.
            MyBase.OwnerLabelComponent = value
            ' The owner's cached printer resolution becomes the control's custom DPI, and the
            ' control is switched to Custom, so its bitmap is built at that resolution.
            Barcode1.ResolutionCustomDPI = OwnerLabelComponent.PrintingLayout.cachedPrinterResolution
            Barcode1.Resolution = Resolutions.Custom
        End Set
        Get
            Return MyBase.OwnerLabelComponent
        End Get
    End Property

    ''' <summary>
    ''' Element name used for this component in saved XML; the bluePrint getter writes it and the
    ''' setter matches it, ignoring case.
    ''' </summary>
    Const mNodeName = "Barcode"
    ''' <summary>
    ''' Bar height, margins, X dimension and text margin are kept in these fields in points. The
    ''' getters return the stored point value and never read back the control's centimetre value.
    ''' </summary>
    Private mBarHeight As Single
    Private mBarcodeLeftMargin As Single
    Private mBarcodeTopMargin As Single
    Private mBarXDimension As Single
    Private mBarcodeTextMargins As Single

    Public Sub New()
        MyBase.New()
        ' This call is required by the Windows Form Designer: it creates the barcode control.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Returns the live control, so changes made through it bypass the setters here. They leave
    ''' metaFileValid and the point fields untouched until pullAllValuesFromSourceControl copies
    ''' them back.
    ''' </summary>
    Public ReadOnly Property Barcode() As MidaDex.Windows.Forms.LinearBarCode.Barcode
        Get
            Barcode = Barcode1
        End Get
    End Property

    Public Property BarcodeColor() As Color
        Get
            BarcodeColor = Barcode1.ForeColor
        End Get
        Set(ByVal Value As Color)
            ' Colours are compared by ToArgb rather than Color.Equals, so a named colour and an
            ' unnamed one with the same ARGB value count as equal and do not invalidate the
            ' metafile.
            If Barcode1.ForeColor.ToArgb <> Value.ToArgb Then
                ' Only a real change clears metaFileValid. Reapplying the same value, as
                ' pullAllValuesFromSourceControl and the bluePrint setter do, does not force a new
                ' metafile.
                metaFileValid = False
                Barcode1.ForeColor = Value
            End If
        End Set
    End Property

    Public Property SymbologyID() As MidaDex.Windows.Forms.LinearBarCode.Symbologies
        Get
            SymbologyID = Barcode1.SymbologyID
        End Get
        Set(ByVal Value As MidaDex.Windows.Forms.LinearBarCode.Symbologies)
            If Barcode1.SymbologyID <> Value Then
                metaFileValid = False
                Barcode1.SymbologyID = Value
            End If
        End Set
    End Property

    Public Property BarcodeTextColor() As Color
        Get
            BarcodeTextColor = Barcode1.TextFontColor
        End Get
        Set(ByVal Value As Color)
            If Barcode1.TextFontColor.ToArgb <> Value.ToArgb Then
                metaFileValid = False
                Barcode1.TextFontColor = Value
            End If
        End Set
    End Property

    Public Property BarcodeBackColor() As Color
        Get
            BarcodeBackColor = Barcode1.BackColor
        End Get
        Set(ByVal Value As Color)
            If Barcode1.BackColor.ToArgb <> Value.ToArgb Then
                metaFileValid = False
                Barcode1.BackColor = Value
            End If
        End Set
    End Property

    Public Property BarcodeWhiteBarIncrease() As Single
        Get
            ' Passed to the control unchanged. Unlike the size properties, white bar increase,
            ' bearer bars and character grouping are not converted from points.
            BarcodeWhiteBarIncrease = Barcode1.WhiteBarIncrease
        End Get
        Set(ByVal Value As Single)
            If Barcode1.WhiteBarIncrease <> Value Then
                metaFileValid = False
                Barcode1.WhiteBarIncrease = Value
            End If
        End Set
    End Property

    Public Property BarcodeBearerBarHorizontal() As Integer
        Get
            BarcodeBearerBarHorizontal = Barcode1.BearerBarHorizontal
        End Get
        Set(ByVal Value As Integer)
            If Barcode1.BearerBarHorizontal <> Value Then
                metaFileValid = False
                Barcode1.BearerBarHorizontal = Value
            End If
        End Set
    End Property

    Public Property BarcodeBearerBarVertical() As Integer
        Get
            BarcodeBearerBarVertical = Barcode1.BearerBarVertical
        End Get
        Set(ByVal Value As Integer)
            If Barcode1.BearerBarVertical <> Value Then
                metaFileValid = False
                Barcode1.BearerBarVertical = Value
            End If
        End Set
    End Property

    Public Property BarcodeCharacterGrouping() As Integer
        Get
            BarcodeCharacterGrouping = Barcode1.CharacterGrouping
        End Get
        Set(ByVal Value As Integer)
            If Barcode1.CharacterGrouping <> Value Then
                metaFileValid = False
                Barcode1.CharacterGrouping = Value
            End If
        End Set
    End Property

    Public Property BarHeight() As Single
        Get
            BarHeight = mBarHeight
        End Get
        Set(ByVal Value As Single)
            ' Compared against the stored point value, not against the control's centimetre value.
            If mBarHeight <> Value Then
                metaFileValid = False
                mBarHeight = Value
                ' CMtoPoints_ConversionFactor is points per centimetre (72 / 2.54). The control takes centimetres
                ' while this class keeps points, so 56.69 pt gives BarHeightCM 2.0.
                Barcode1.BarHeightCM = mBarHeight / RulerConverter.CMtoPoints_ConversionFactor
            End If
        End Set
    End Property

    Public Property BarcodeLeftMargin() As Single
        Get
            BarcodeLeftMargin = mBarcodeLeftMargin
        End Get
        Set(ByVal Value As Single)
            If mBarcodeLeftMargin <> Value Then
                metaFileValid = False
                mBarcodeLeftMargin = Value
                ' Same points-to-centimetres conversion as BarHeight: 28.35 pt becomes 1.0 cm.
                Barcode1.LeftMarginCM = mBarcodeLeftMargin / RulerConverter.CMtoPoints_ConversionFactor
            End If
        End Set
    End Property

    Public Property BarcodeTopMargin() As Single
        Get
            BarcodeTopMargin = mBarcodeTopMargin
        End Get
        Set(ByVal Value As Single)
            If mBarcodeTopMargin <> Value Then
                metaFileValid = False
                mBarcodeTopMargin = Value
                Barcode1.TopMarginCM = mBarcodeTopMargin / RulerConverter.CMtoPoints_ConversionFactor
            End If
        End Set
    End Property

    Public Property BarXDimension() As Single
        Get
            BarXDimension = mBarXDimension
        End Get
        Set(ByVal Value As Single)
            If mBarXDimension <> Value Then
                metaFileValid = False
                mBarXDimension = Value
                ' Example: an X dimension of 0.85 pt becomes about 0.03 cm in the control.
                Barcode1.XDimensionCM = mBarXDimension / RulerConverter.CMtoPoints_ConversionFactor
            End If
        End Set
    End Property

    Public Property BarRatioNarrowtoWide() As Single
        Get
            BarRatioNarrowtoWide = Barcode1.NarrowToWideRatio
        End Get
        Set(ByVal Value As Single)
            If Barcode1.NarrowToWideRatio <> Value Then
                metaFileValid = False
                Barcode1.NarrowToWideRatio = Value
            End If
        End Set
    End Property

    Public Property Barcode_Code128Set() As MidaDex.Windows.Forms.LinearBarCode.Code128CharacterSets
        Get
            Barcode_Code128Set = Barcode1.Code128Set
        End Get
        Set(ByVal Value As MidaDex.Windows.Forms.LinearBarCode.Code128CharacterSets)
            If Barcode1.Code128Set <> Value Then
                metaFileValid = False
                Barcode1.Code128Set = Value
            End If
        End Set
    End Property

    Public Property Barcode_Code128Tilde() As Boolean
        Get
            Barcode_Code128Tilde = Barcode1.ApplyTilde
        End Get
        Set(ByVal Value As Boolean)
            If Barcode1.ApplyTilde <> Value Then
                metaFileValid = False
                Barcode1.ApplyTilde = Value
            End If
        End Set
    End Property

    Public Property Barcode_UPCESystem() As Byte
        Get
            ' The control keeps the UPC-E number system as text and this property exposes it as a
            ' Byte, so "1" reads as 1 and writing 0 stores "0". CByte raises an error if the
            ' control's text is not a whole number from 0 to 255.
            Barcode_UPCESystem = CByte(Barcode1.UPCESystem)
        End Get
        Set(ByVal Value As Byte)
            If Barcode1.UPCESystem <> CStr(Value) Then
                metaFileValid = False
                Barcode1.UPCESystem = CStr(Value)
            End If
        End Set
    End Property

    Public Property BarcodeCheckCharacter() As Boolean
        Get
            BarcodeCheckCharacter = Barcode1.CheckCharacter
        End Get
        Set(ByVal Value As Boolean)
            If Barcode1.CheckCharacter <> Value Then
                metaFileValid = False
                Barcode1.CheckCharacter = Value
            End If
        End Set
    End Property

    Public Property BarcodeCheckCharacterinText() As Boolean
        Get
            ' The getter reports True only when both the control's flag and BarcodeCheckCharacter
            ' are True. The setter compares and writes only the control's own flag. Example: with
            ' CheckCharacter False and the control flag True, the getter returns False. Setting
            ' False then still changes the control flag and clears metaFileValid.
            BarcodeCheckCharacterinText = Barcode1.CheckCharacterInText And BarcodeCheckCharacter
        End Get
        Set(ByVal Value As Boolean)
            If Barcode1.CheckCharacterInText <> Value Then
                metaFileValid = False
                Barcode1.CheckCharacterInText = Value
            End If
        End Set
    End Property

    Public Property BarcodeTextLocation() As MidaDex.Windows.Forms.LinearBarCode.HRTextPositions
        Get
            BarcodeTextLocation = Barcode1.ShowTextLocation
        End Get
        Set(ByVal Value As MidaDex.Windows.Forms.LinearBarCode.HRTextPositions)
            If Barcode1.ShowTextLocation <> Value Then
                metaFileValid = False
                Barcode1.ShowTextLocation = Value
            End If
        End Set
    End Property

    Public Property BarcodeTextVisible() As Boolean
        Get
            BarcodeTextVisible = Barcode1.ShowText
        End Get
        Set(ByVal Value As Boolean)
            If Barcode1.ShowText <> Value Then
                metaFileValid = False
                Barcode1.ShowText = Value
            End If
        End Set
    End Property

    Public Property BarcodeTextMargins() As Single
        Get
            BarcodeTextMargins = mBarcodeTextMargins
        End Get
        Set(ByVal Value As Single)
            If mBarcodeTextMargins <> Value Then
                metaFileValid = False
                mBarcodeTextMargins = Value
                ' Same points-to-centimetres conversion as the other sizes; Value equals
                ' mBarcodeTextMargins at this point.
                Barcode1.TextMarginCM = Value / RulerConverter.CMtoPoints_ConversionFactor
            End If
        End Set
    End Property

    Public Property BarcodeFont() As Font
        Get
            Return Barcode1.Font
        End Get
        Set(ByVal Value As Font)
            If Not Barcode1.Font.Equals(Value) Then
                metaFileValid = False
                Barcode1.Font = Value
            End If
        End Set
    End Property

    Public Property BarcodeFontSize() As Single
        Get
            BarcodeFontSize = Barcode1.Font.Size
        End Get
        Set(ByVal Value As Single)
            '1 to 100 = max pt size
            If Value > 1 And Value < 100 Then

                ' The range test above is exclusive, so 1 and 100 themselves are ignored like any
                ' value outside it, with no message. A new Font is built from the current family
                ' and style because Font.Size is read-only.
                If Barcode1.Font.Size <> Value Then
                    metaFileValid = False
                    Barcode1.Font = New Font(Barcode1.Font.FontFamily, Value, Barcode1.Font.Style)
                End If
            End If
        End Set
    End Property

    Public Property BarcodeFontName() As String
        Get
            BarcodeFontName = Barcode1.Font.Name
        End Get
        Set(ByVal Value As String)

            Dim fFontName As Boolean

            ' The name is checked against the installed families without regard to case, using
            ' GetName(0), the family name in the neutral language. An unknown name only shows a
            ' message and leaves the font as it is.
            Dim installedFonts As New System.Drawing.Text.InstalledFontCollection
            Dim FF As FontFamily
            For Each FF In installedFonts.Families()
                If String.Compare(FF.GetName(0), Value, True) = 0 Then
                    fFontName = True
                    Exit For
                End If
            Next
            installedFonts.Dispose()

            If fFontName = True Then
                ' This comparison is case-sensitive, so a name that differs from the current
                ' family only in case still builds a new font and invalidates the metafile.
                If Barcode1.Font.FontFamily.Name <> Value Then
                    metaFileValid = False

                    Dim currFF As New FontFamily(Value)
                    ' Regular is used when the family offers it. Otherwise the first available of
                    ' Italic, Bold, Strikeout, Underline and Bold Italic is taken, and if none is
                    ' reported Regular stays. A family offering only Italic therefore gets
                    ' FontStyle.Italic.
                    Dim FS As FontStyle = FontStyle.Regular
                    If currFF.IsStyleAvailable(FontStyle.Regular) = False Then
                        If currFF.IsStyleAvailable(FontStyle.Italic) Then
                            FS = FontStyle.Italic
                        ElseIf currFF.IsStyleAvailable(FontStyle.Bold) Then
                            FS = FontStyle.Bold
                        ElseIf currFF.IsStyleAvailable(FontStyle.Strikeout) Then
                            FS = FontStyle.Strikeout
                        ElseIf currFF.IsStyleAvailable(FontStyle.Underline) Then
                            FS = FontStyle.Underline
                        ElseIf currFF.IsStyleAvailable(FontStyle.Bold Or FontStyle.Italic) Then
                            FS = FontStyle.Bold Or FontStyle.Italic
                        End If
                    End If
                    ' The size comes from BarcodeFontSize, so the current size survives a family
                    ' change.
                    Barcode1.Font = New Font(Value, BarcodeFontSize, FS)
                End If
            Else
                MsgBox("Barcode Error: Font " & Value & " unknown.")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Copies the control's current values back through this class's setters, so the point fields
    ''' match a control that was changed directly. Centimetres become points: 2 cm becomes about
    ''' 56.69 pt. A value the control already holds leaves metaFileValid alone. A point field that
    ''' differs is updated, written back to the control in centimetres, and invalidates the
    ''' metafile.
    ''' </summary>
    Public Sub pullAllValuesFromSourceControl()
        With Me.Barcode1
            Me.BarHeight = RulerConverter.UnitsToPoints(.BarHeightCM, supportedUnits.cm)
            Me.BarcodeTopMargin = RulerConverter.UnitsToPoints(.TopMarginCM, supportedUnits.cm)
            Me.BarcodeLeftMargin = RulerConverter.UnitsToPoints(.LeftMarginCM, supportedUnits.cm)
            Me.BarXDimension = RulerConverter.UnitsToPoints(.XDimensionCM, supportedUnits.cm)
            Me.BarRatioNarrowtoWide = .NarrowToWideRatio
            Me.Barcode1.Resolution = .Resolution

            Me.BarcodeColor = .ForeColor
            Me.BarcodeBackColor = .BackColor
            Me.BarcodeTextColor = .TextFontColor
            Me.SymbologyID = .SymbologyID
            Me.BarcodeCheckCharacter = .CheckCharacter
            Me.Barcode_Code128Set = .Code128Set
            Me.Barcode_Code128Tilde = .ApplyTilde
            Me.Barcode_UPCESystem = CByte(.UPCESystem)
            Me.BarcodeCheckCharacterinText = .CheckCharacterInText
            ' The font name is set before the size, because the name setter rebuilds the font at
            ' the current size.
            Me.BarcodeFontName = .Font.Name
            Me.BarcodeFontSize = .Font.Size
            Me.BarcodeTextLocation = .ShowTextLocation
            Me.BarcodeTextMargins = RulerConverter.UnitsToPoints(.TextMarginCM, supportedUnits.cm)
            Me.BarcodeTextVisible = .ShowText
        End With
    End Sub

#Region " XML IO "
    ''' <summary>
    ''' Declared Shadows, not Overrides: code holding this object through the base type gets the
    ''' base NodeName. Here, MyBase.NodeName still names the base element that bluePrint nests
    ''' inside the Barcode element.
    ''' </summary>
    Public Shadows ReadOnly Property NodeName() As String
        Get
            NodeName = mNodeName
        End Get
    End Property

    ''' <summary>
    ''' Reads the element produced by the bluePrint getter. Attribute names are matched without
    ''' regard to case and applied through the setters in document order. An unknown attribute only
    ''' shows a message, and the loop goes on with the next one.
    ''' </summary>
    Public Overrides WriteOnly Property bluePrint() As System.Xml.XmlNode
        Set(ByVal Value As System.Xml.XmlNode)
            ' On any failure, the error goes to Debugger.errorOut and parsing resumes with the
            ' next statement, so the remaining attributes and base settings are still applied.
            On Error GoTo errorHandler
            ' A node with no child nodes is skipped entirely, its attributes included.
            If Value.HasChildNodes = True Then
                Dim currXMLNode As System.Xml.XmlNode
                currXMLNode = Value

                Dim x As Integer
                Dim x2 As Integer
                ' A node with a different name only shows a message, and none of its attributes
                ' are read.
                If UCase(currXMLNode.Name) = UCase(Me.NodeName) Then

                    For x = 0 To currXMLNode.Attributes.Count - 1

                        Select Case UCase(currXMLNode.Attributes(x).Name)

                            Case UCase("BarHeight")
                                Me.BarHeight = Convert.ToSingle(currXMLNode.Attributes(x).Value, CI_US)
                            Case UCase("BarcodeTopMargin")
                                Me.BarcodeTopMargin = Convert.ToSingle(currXMLNode.Attributes(x).Value, CI_US)

                            Case UCase("BarcodeLeftMargin")
                                Me.BarcodeLeftMargin = Convert.ToSingle(currXMLNode.Attributes(x).Value, CI_US)

                            Case UCase("BarXDimension")
                                Me.BarXDimension = Convert.ToSingle(currXMLNode.Attributes(x).Value, CI_US)

                            Case UCase("NarrowToWideRatio")
                                Me.BarRatioNarrowtoWide = Convert.ToSingle(currXMLNode.Attributes(x).Value, CI_US)

                            Case UCase("Resolution")
                                ' Resolution is stored as the enum's integer text, so "3" converts
                                ' to the member whose value is 3. The text must be numeric for
                                ' CType to succeed.
                                Me.Barcode1.Resolution = CType(currXMLNode.Attributes(x).Value, MidaDex.Windows.Forms.LinearBarCode.Resolutions)

                            Case UCase("BarcodeWhiteBarIncrease")
                                ' The writer below uses the current culture, so either decimal mark
                                ' is accepted here and the value is read with CI_US.
                                Me.BarcodeWhiteBarIncrease = Convert.ToSingle(currXMLNode.Attributes(x).Value.Replace(",", "."), CI_US)

                            Case UCase("BarcodeColor")
                                ' The text is the signed integer written by ToArgb and is
                                ' converted implicitly to Integer: "-16777216" gives opaque black.
                                Me.BarcodeColor = System.Drawing.Color.FromArgb(currXMLNode.Attributes(x).Value)

                            Case UCase("BarcodeBackColor")
                                Me.BarcodeBackColor = System.Drawing.Color.FromArgb(currXMLNode.Attributes(x).Value)

                            Case UCase("BarcodeTextColor")
                                Me.BarcodeTextColor = System.Drawing.Color.FromArgb(currXMLNode.Attributes(x).Value)

                            Case UCase("SymbologyName")
                                ' The symbology is stored by name, and the control maps the name
                                ' back to its ID.
                                Me.SymbologyID = sybologyIDfromName(currXMLNode.Attributes(x).Value)

                            Case UCase("BarcodeCheckCharacter")
                                ' Booleans were written as "True" or "False" by implicit
                                ' conversion and are converted back the same way. Any other text
                                ' raises an error, which the handler logs before moving on.
                                Me.BarcodeCheckCharacter = currXMLNode.Attributes(x).Value

                            Case UCase("Barcode_Code128Set")
                                Me.Barcode_Code128Set = CType(currXMLNode.Attributes(x).Value, MidaDex.Windows.Forms.LinearBarCode.Code128CharacterSets)

                            Case UCase("Barcode_Code128Tilde")
                                Me.Barcode_Code128Tilde = currXMLNode.Attributes(x).Value

                            Case UCase("Barcode_UPCESystem")
                                ' The text is converted implicitly to Byte, and the setter then
                                ' stores it in the control as a string.
                                Me.Barcode_UPCESystem = currXMLNode.Attributes(x).Value

                            Case UCase("BarcodeBearerBarVertical")
                                Me.BarcodeBearerBarVertical = CInt(currXMLNode.Attributes(x).Value)

                            Case UCase("BarcodeBearerBarHorizontal")
                                Me.BarcodeBearerBarHorizontal = CInt(currXMLNode.Attributes(x).Value)

                            Case UCase("BarcodeCheckCharacterinText")
                                ' Reapplies the combined value saved by the getter, which may be
                                ' False even when the control's flag was True.
                                Me.BarcodeCheckCharacterinText = currXMLNode.Attributes(x).Value

                            Case UCase("BarcodeFontName")
                                ' In files from the writer below the font name comes before the
                                ' font size, so the saved size is applied to the loaded family.
                                Me.BarcodeFontName = currXMLNode.Attributes(x).Value

                            Case UCase("BarcodeFontSize")
                                Me.BarcodeFontSize = Convert.ToSingle(currXMLNode.Attributes(x).Value, CI_US)

                            Case UCase("BarcodeTextLocation")
                                Me.BarcodeTextLocation = CType(currXMLNode.Attributes(x).Value, MidaDex.Windows.Forms.LinearBarCode.HRTextPositions)

                            Case UCase("BarcodeTextMargins")
                                Me.BarcodeTextMargins = Convert.ToSingle(currXMLNode.Attributes(x).Value, CI_US)

                            Case UCase("BarcodeTextVisible")
                                Me.BarcodeTextVisible = currXMLNode.Attributes(x).Value

                            Case UCase("BarcodeCharacterGrouping")
                                Me.BarcodeCharacterGrouping = CInt(currXMLNode.Attributes(x).Value)

                            Case Else
                                MsgBox("Error: " & Me.NodeName & "-unknown attribute:" & currXMLNode.Attributes(x).Name)

                        End Select
                    Next

                    ' Only children named with the base NodeName are handed to the base loader.
                    ' The getter creates such a child by calling the base writer with the Barcode
                    ' element as parent. Any other child only shows a message.
                    For x2 = 0 To currXMLNode.ChildNodes.Count - 1
                        If (UCase(currXMLNode.ChildNodes(x2).Name) = UCase(MyBase.NodeName)) Then
                            MyBase.bluePrint = currXMLNode.ChildNodes(x2)
                        Else
                            MsgBox(Me.NodeName & " was unable to parse " & currXMLNode.ChildNodes(x2).OuterXml & " FOR " & currXMLNode.ChildNodes(x2).Name & " NODE")
                        End If
                    Next

                Else
                    MsgBox(Me.NodeName & " was unable to parse " & currXMLNode.InnerXml & " FOR " & currXMLNode.Name & " NODE")
                End If
                currXMLNode = Nothing
            End If
            Barcode1.CheckCharacterInText = Barcode1.CheckCharacterInText
            Return
errorHandler:
            Debugger.errorOut("DDBarcode_Linear:bluePrint", False, True, 0, Nothing)
            Resume Next
        End Set
    End Property

    ''' <summary>
    ''' Builds the Barcode element with every setting as an attribute, appends it to parentNode,
    ''' then lets the base writer add its own element inside it. That nesting is what the setter
    ''' expects. Sizes and font size are written with CI_US, colours as ToArgb integers, enums as
    ''' integers and booleans as True or False. After a logged error the getter returns Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property bluePrint(ByVal parentNode As System.Xml.XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As System.Xml.XmlNode
        Get
            On Error GoTo errorHandler
            Dim currXMLDoc As Xml.XmlDocument
            currXMLDoc = parentNode.OwnerDocument

            '1. create element
            Dim childNode As System.Xml.XmlNode
            ' Created with an empty namespace URI, so the element has no namespace.
            childNode = currXMLDoc.CreateNode(System.Xml.XmlNodeType.Element, mNodeName, "")

            Dim currXMLAttribute As Xml.XmlAttribute

            currXMLAttribute = currXMLDoc.CreateAttribute("BarHeight")
            currXMLAttribute.Value = Me.BarHeight.ToString(CI_US)
            childNode.Attributes.Append(currXMLAttribute)

            currXMLAttribute = currXMLDoc.CreateAttribute("BarcodeTopMargin")
            currXMLAttribute.Value = Me.BarcodeTopMargin.ToString(CI_US)
            childNode.Attributes.Append(currXMLAttribute)

            currXMLAttribute = currXMLDoc.CreateAttribute("BarcodeLeftMargin")
            currXMLAttribute.Value = Me.BarcodeLeftMargin.ToString(CI_US)
            childNode.Attributes.Append(currXMLAttribute)

            currXMLAttribute = currXMLDoc.CreateAttribute("BarXDimension")
            currXMLAttribute.Value = Me.BarXDimension.ToString(CI_US)
            childNode.Attributes.Append(currXMLAttribute)

            currXMLAttribute = currXMLDoc.CreateAttribute("NarrowToWideRatio")
            currXMLAttribute.Value = Me.BarRatioNarrowtoWide.ToString(CI_US)
            childNode.Attributes.Append(currXMLAttribute)

            currXMLAttribute = currXMLDoc.CreateAttribute("Resolution")
            ' Stored as the integer behind the enum, which the setter converts back with CType.
            currXMLAttribute.Value = CType(Me.Barcode1.Resolution, Integer)
            childNode.Attributes.Append(currXMLAttribute)

            currXMLAttribute = currXMLDoc.CreateAttribute("BarcodeWhiteBarIncrease")
            ' Written with the current culture. The loader accepts either decimal mark.
            currXMLAttribute.Value = Me.BarcodeWhiteBarIncrease.ToString
            childNode.Attributes.Append(currXMLAttribute)

            currXMLAttribute = currXMLDoc.CreateAttribute("BarcodeColor")
            currXMLAttribute.Value = Me.BarcodeColor.ToArgb
            childNode.Attributes.Append(currXMLAttribute)

            currXMLAttribute = currXMLDoc.CreateAttribute("BarcodeBackColor")
            currXMLAttribute.Value = Me.BarcodeBackColor.ToArgb
            childNode.Attributes.Append(currXMLAttribute)

            currXMLAttribute = currXMLDoc.CreateAttribute("BarcodeTextColor")
            currXMLAttribute.Value = Me.BarcodeTextColor.ToArgb
            childNode.Attributes.Append(currXMLAttribute)

            currXMLAttribute = currXMLDoc.CreateAttribute("SymbologyName")
            ' Saved as the symbology's name from the control rather than its number.
            currXMLAttribute.Value = Me.symbologyNamefromID(Me.SymbologyID)
            childNode.Attributes.Append(currXMLAttribute)

            currXMLAttribute = currXMLDoc.CreateAttribute("BarcodeCheckCharacter")
            currXMLAttribute.Value = Me.BarcodeCheckCharacter
            childNode.Attributes.Append(currXMLAttribute)

            currXMLAttribute = currXMLDoc.CreateAttribute("Barcode_Code128Set")
            currXMLAttribute.Value = Me.Barcode_Code128Set
            childNode.Attributes.Append(currXMLAttribute)

            currXMLAttribute = currXMLDoc.CreateAttribute("Barcode_Code128Tilde")
            currXMLAttribute.Value = Me.Barcode_Code128Tilde
            childNode.Attributes.Append(currXMLAttribute)

            currXMLAttribute = currXMLDoc.CreateAttribute("Barcode_UPCESystem")
            currXMLAttribute.Value = Me.Barcode_UPCESystem
            childNode.Attributes.Append(currXMLAttribute)

            currXMLAttribute = currXMLDoc.CreateAttribute("BarcodeBearerBarHorizontal")
            currXMLAttribute.Value = Me.BarcodeBearerBarHorizontal
            childNode.Attributes.Append(currXMLAttribute)

            currXMLAttribute = currXMLDoc.CreateAttribute("BarcodeBearerBarVertical")
            currXMLAttribute.Value = Me.BarcodeBearerBarVertical
            childNode.Attributes.Append(currXMLAttribute)

            currXMLAttribute = currXMLDoc.CreateAttribute("BarcodeFontName")
            currXMLAttribute.Value = Me.BarcodeFontName
            childNode.Attributes.Append(currXMLAttribute)

            currXMLAttribute = currXMLDoc.CreateAttribute("BarcodeFontSize")
            currXMLAttribute.Value = Me.BarcodeFontSize.ToString(CI_US)
            childNode.Attributes.Append(currXMLAttribute)

            currXMLAttribute = currXMLDoc.CreateAttribute("BarcodeCheckCharacterinText")
            ' Writes the combined getter value. A control flag left True while CheckCharacter is
            ' False is therefore saved, and reloaded, as False.
            currXMLAttribute.Value = Me.BarcodeCheckCharacterinText
            childNode.Attributes.Append(currXMLAttribute)

            currXMLAttribute = currXMLDoc.CreateAttribute("BarcodeTextLocation")
            currXMLAttribute.Value = Me.BarcodeTextLocation
            childNode.Attributes.Append(currXMLAttribute)

            currXMLAttribute = currXMLDoc.CreateAttribute("BarcodeTextMargins")
            currXMLAttribute.Value = Me.BarcodeTextMargins.ToString(CI_US)
            childNode.Attributes.Append(currXMLAttribute)

            currXMLAttribute = currXMLDoc.CreateAttribute("BarcodeTextVisible")
            currXMLAttribute.Value = Me.BarcodeTextVisible
            childNode.Attributes.Append(currXMLAttribute)

            currXMLAttribute = currXMLDoc.CreateAttribute("BarcodeCharacterGrouping")
            currXMLAttribute.Value = Me.BarcodeCharacterGrouping
            childNode.Attributes.Append(currXMLAttribute)

            currXMLDoc = Nothing

            ' The element is attached to the document tree before the base writer runs. The base
            ' writer receives it as its parent node.
            parentNode.AppendChild(childNode)

            Dim myNode As System.Xml.XmlNode
            ' Base settings are written as a child of this element, with includingSubComponents
            ' True and an empty save location.
            myNode = MyBase.bluePrint(childNode, True, "")
            Return childNode
errorHandler:
            Debugger.errorOut("DDBarcode_Linear:bluePrint", False, True, 0, Nothing)
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Paints the barcode straight from the control onto g at the given offsets, which arrive in
    ''' g's page unit. Point and Display units are switched to Pixel, with the offsets converted
    ''' through inches and the device DPI. Pixel is used as it is. The Finally block restores the
    ''' original unit on every path, including the early exits.
    ''' </summary>
    Public Overrides Sub drawSelf(ByVal g As System.Drawing.Graphics, ByVal xOffset As Single, ByVal yOffset As Single, ByVal printing As Boolean)
        Dim ptOriginal As GraphicsUnit = g.PageUnit
        Try
            ' The literal text "NULL" as Value means nothing is drawn.
            If Me.Value = "NULL" Then Exit Sub
            If g.PageUnit = GraphicsUnit.Pixel Then
            ElseIf g.PageUnit = GraphicsUnit.Point Then
                g.PageUnit = GraphicsUnit.Pixel
                ' Example: an offset of 72 pt is 1 inch, so at DpiX 300 it becomes 300 pixels.
                xOffset = RulerConverter.PointsToUnits(xOffset, supportedUnits.inch) * g.DpiX
                yOffset = RulerConverter.PointsToUnits(yOffset, supportedUnits.inch) * g.DpiY
            ElseIf g.PageUnit = GraphicsUnit.Display Then
                g.PageUnit = GraphicsUnit.Pixel
                ' Display units are first turned into points, then follow the same inch-and-DPI
                ' path as points.
                xOffset = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(xOffset, supportedUnits.display), supportedUnits.inch) * g.DpiX
                yOffset = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(yOffset, supportedUnits.display), supportedUnits.inch) * g.DpiY
            Else
                MsgBox("Error: drawSelf does not support grapics with pageUnits of type: " & CInt(g.PageUnit))
                Exit Sub
            End If
            Barcode1.PaintOnGraphics(g, xOffset, yOffset)
        Catch ex As Exception
            ' A drawing failure is shown as its message text at the offsets, in whatever unit g
            ' has at that moment, instead of being raised.
            Using errFont As New Font("ARIAL", 12), errBrush As New SolidBrush(Color.Black)
                g.DrawString(ex.Message, errFont, errBrush, xOffset, yOffset)
            End Using
        Finally
            g.PageUnit = ptOriginal
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the cached image. It disposes the previous metafile, records a new EMF+ metafile
    ''' against this control's screen DC in points, and draws the control's IndependentEMF scaled to
    ''' componentWidth by componentHeight. currentProcess holds a description of the step in
    ''' progress so the error message can name it. On success mMetaFile is replaced and
    ''' metaFileValid set. On failure a message box is shown and Nothing is returned.
    ''' </summary>
    Protected Overrides Function updateMetaFile() As Imaging.Metafile
        Dim skipImage As Boolean
        Dim retVal As Imaging.Metafile = Nothing

        Dim currentProcess As String = ""
        Try
            currentProcess = "If Not mMetaFile Is Nothing Then mMetaFile.Dispose()"
            If Not mMetaFile Is Nothing Then mMetaFile.Dispose()

            Try
                currentProcess = "If Barcode1.IndependentEMF.Width > 0 Then"
                ' Reading the width acts as a probe. If IndependentEMF throws, skipImage and
                ' doNotDrawMe are set, and an empty metafile is still produced and stored.
                If Barcode1.IndependentEMF.Width > 0 Then
                End If
            Catch ex As Exception
                skipImage = True
                doNotDrawMe = True
            End Try

            currentProcess = "Dim newGraphics As Graphics = Me.CreateGraphics()"
            Dim newGraphics As Graphics = Me.CreateGraphics
            currentProcess = "Dim hdc As IntPtr = newGraphics.GetHdc()"
            Dim hdc As IntPtr = newGraphics.GetHdc
            currentProcess = "Dim metaFile1 As New Metafile(hdc, EmfType.EmfPlusOnly)"
            ' The DC taken from this control stays acquired until the metafile's Graphics has been
            ' disposed, and is released afterwards.
            Dim metaFile1 As New System.Drawing.Imaging.Metafile(hdc, System.Drawing.Imaging.EmfType.EmfPlusOnly)
            currentProcess = "Dim metaGraphics As Graphics = Graphics.FromImage(metaFile1)"
            Dim metaGraphics As Graphics = Graphics.FromImage(metaFile1)
            currentProcess = "metaGraphics.PageUnit = GraphicsUnit.Point"
            ' With points as the page unit, componentWidth and componentHeight, which hold point
            ' values, map directly onto the drawing rectangle.
            metaGraphics.PageUnit = GraphicsUnit.Point
            currentProcess = "If Me.Value = ""NULL"" Or skipImage = False Then"
            ' Nothing is drawn for the "NULL" value or when the probe failed, which leaves the
            ' metafile empty.
            If Me.Value <> "NULL" And Not skipImage Then
                currentProcess = "metaGraphics.DrawImage(Barcode1.IndependentEMF , 0, 0, componentWidth, componentHeight)"
                metaGraphics.DrawImage(Barcode1.IndependentEMF, 0, 0, Me.componentWidth, Me.componentHeight)
            End If
            currentProcess = "metaGraphics.Dispose()"
            metaGraphics.Dispose()
            currentProcess = "newGraphics.ReleaseHdc(hdc)"
            newGraphics.ReleaseHdc(hdc)
            currentProcess = "newGraphics.Dispose()"
            newGraphics.Dispose()
            currentProcess = "mMetaFile = metaFile1"
            mMetaFile = metaFile1
            currentProcess = "Return metaFile1"
            Me.metaFileValid = True
            retVal = metaFile1
        Catch ex As Exception
            MsgBox("An error occured executing the following line of code" & vbCr & currentProcess & vbCr & Err.Source & "-" & Err.Description, MsgBoxStyle.Critical, "DDBarcode_Linear:updateMetafile  - ERROR")
            Err.Clear()
        End Try
        Return retVal
    End Function


    ''' <summary>
    ''' Runs in two passes. The first copies Value into the control and handles "NULL": the first
    ''' call with "NULL" sets doNotDrawMe, and a later one marks the metafile valid; both stop
    ''' painting and return. Leaving "NULL" clears doNotDrawMe and forces a rebuild. The second pass
    ''' checks numeric-only symbologies. When the metafile is missing, stale or behind Value, it
    ''' syncs rotation and printer resolution, resizes the component to the rendered bitmap and
    ''' calls updateMetaFile.
    ''' </summary>
    Public Overrides Sub validateSettings()
        Try
            If Barcode1.DataToEncode <> Me.Value Then Barcode1.DataToEncode = Me.Value
            ' Only read so that an exception from IndependentEMF reaches the Catch below.
            If Barcode1.IndependentEMF.Width > 0 Then
            End If
            If Me.Value = "NULL" Then
                Me.stopPaint = True
                If doNotDrawMe = True Then
                    Me.metaFileValid = True
                    Exit Sub
                Else
                    Me.doNotDrawMe = True
                    Exit Sub
                End If
            Else
                Me.stopPaint = False
                If doNotDrawMe = True Then
                    Me.doNotDrawMe = False
                    ' After leaving the "NULL" state, rotation and data are reassigned to the
                    ' control and the metafile is invalidated, so the second pass rebuilds it.
                    Barcode1.RotationAngle = Barcode1.RotationAngle
                    Barcode1.DataToEncode = Me.Value
                    Me.metaFileValid = False
                Else
                    Me.doNotDrawMe = False
                End If
            End If

        Catch ex As Exception
            ' On the first failure the component switches to doNotDrawMe, rebuilds the metafile at
            ' once and repaints. While doNotDrawMe stays True, later failures return without doing
            ' so again.
            If doNotDrawMe = False Then
                Me.doNotDrawMe = True
                Me.metaFileValid = False
                Me.updateMetaFile()
                Me.Refresh()
            End If
            Exit Sub
        End Try

        Try
            ' Returns while getCanvas is Nothing; stopPaint is only raised after this check.
            If getCanvas Is Nothing = True Then Exit Sub
            Me.stopPaint = True
            Select Case Me.SymbologyID
                ' For EAN-13, EAN-8, UPC-A and UPC-E, a non-numeric Value puts "0" in the control,
                ' and the method returns without rebuilding. tmpSymID remembers the symbology last
                ' warned about, so the message appears once and repeated calls stay silent until
                ' the symbology changes.
                Case Windows.Forms.LinearBarCode.Symbologies.Ean13, Windows.Forms.LinearBarCode.Symbologies.Ean8, Windows.Forms.LinearBarCode.Symbologies.UPCa, Windows.Forms.LinearBarCode.Symbologies.UPCe
                    If Not IsNumeric(Me.Value) Then
                        If Me.SymbologyID <> tmpSymID Then
                            tmpSymID = Me.SymbologyID
                            MsgBox("Text is not supported by this symbology." & vbCr & "The follow symbologies can only accept numeric values: Ean8, Ean13, UPCa and UPCe.")
                        End If
                        Barcode1.DataToEncode = "0"
                        Exit Sub
                    End If
            End Select
            ' A rebuild happens only when there is no metafile, it was invalidated, or the control
            ' still encodes different data from Value.
            If Me.mMetaFile Is Nothing = True Or Me.metaFileValid = False Or Barcode1.DataToEncode <> Me.Value Then
                If Barcode1.DataToEncode <> Me.Value Then Barcode1.DataToEncode = Me.Value
                ' The component's angle is mapped one-to-one onto the control's rotation enum, and
                ' the control is assigned only when the angle differs.
                Dim angle As RotationAngles = Me.Angle(False)
                Dim lngAngle As Windows.Forms.LinearBarCode.RotationAngles
                If angle = RotationAngles.angle_0 Then
                    lngAngle = Windows.Forms.LinearBarCode.RotationAngles.Zero_Degrees
                ElseIf angle = RotationAngles.angle_90 Then
                    lngAngle = Windows.Forms.LinearBarCode.RotationAngles.Ninety_Degrees
                ElseIf angle = RotationAngles.angle_180 Then
                    lngAngle = Windows.Forms.LinearBarCode.RotationAngles.One_Hundred_Eighty_Degrees
                ElseIf angle = RotationAngles.angle_270 Then
                    lngAngle = Windows.Forms.LinearBarCode.RotationAngles.Two_Hundred_Seventy_Degrees
                End If
                If lngAngle <> Barcode1.RotationAngle Then Barcode1.RotationAngle = lngAngle
                ' Reapplies the owner's current cached printer resolution whenever the control's
                ' DPI or resolution mode no longer matches it.
                If Barcode1.ResolutionCustomDPI <> OwnerLabelComponent.PrintingLayout.cachedPrinterResolution Or Barcode1.Resolution <> Windows.Forms.LinearBarCode.Resolutions.Custom Then
                    Barcode1.ResolutionCustomDPI = OwnerLabelComponent.PrintingLayout.cachedPrinterResolution
                    Barcode1.Resolution = Windows.Forms.LinearBarCode.Resolutions.Custom
                End If

                Dim g As Graphics = Me.CreateGraphics
                ' Bitmap pixels divided by DPI give inches, which are turned into points. A 600 by
                ' 150 pixel bitmap at 300 DPI gives 144 by 36 pt.
                Dim newW As Single = RulerConverter.UnitsToPoints((Barcode1.BMPPicture.Width / Barcode1.ResolutionCustomDPI), supportedUnits.inch)
                Dim newH As Single = RulerConverter.UnitsToPoints((Barcode1.BMPPicture.Height / Barcode1.ResolutionCustomDPI), supportedUnits.inch)
                g.Dispose()
                If componentWidth <> newW Or componentHeight <> newH Then
                    ' componentSize is replaced only when a dimension differs. updateMetaFile then
                    ' scales the EMF to this size.
                    componentSize = New exactSize(newW, newH)
                End If

                Barcode1.CheckCharacterInText = Barcode1.CheckCharacterInText

                updateMetaFile()

                If Me.Visible And componentWidth > 1 And componentHeight > 1 Then
                End If
            End If
            Me.stopPaint = False
        Catch ex As Exception
            Debugger.errorOut("DDBarcode_Linear:validateSettings", False, True, 0, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Symbology for which the numeric-only warning was last shown.
    ''' </summary>
    Dim tmpSymID As Windows.Forms.LinearBarCode.Symbologies
    ''' <summary>
    ''' Double-clicking the barcode opens the same property dialog as showPropertyWindow.
    ''' </summary>
    Private Sub Barcode1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Barcode1.DoubleClick
        Me.showPropertyWindow()
    End Sub

    Private Sub DDBarcode_Linear_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo errorHandler
        ' The parent can be dragged but not stretched in either direction, since validateSettings
        ' sets the size from the rendered bitmap. Errors such as a missing parent are logged
        ' through Debugger.errorOut.
        Me.ParentDDComponent.isDraggable = True
        Me.ParentDDComponent.isHorizontallyStretchable = False
        Me.ParentDDComponent.isVerticallyStretchable = False
        ' Marked invalid so the next validateSettings call rebuilds the metafile.
        Me.metaFileValid = False
        Return
errorHandler:
        Debugger.errorOut("DDBarcode_Linear:DDBarcode_Linear_Load", False, True, 0, Nothing)
    End Sub

    Public Function sybologyIDfromName(ByVal strSymbologyName As String) As Windows.Forms.LinearBarCode.Symbologies

        ' Both lookups are delegated to the control, so the names saved by bluePrint are whatever
        ' the control maps to and from.
        Return Barcode1.sybologyIDfromName(strSymbologyName)

    End Function

    Public Function symbologyNamefromID(ByVal iSymbologyID As Windows.Forms.LinearBarCode.Symbologies) As String

        Return Barcode1.symbologyNamefromID(iSymbologyID)

    End Function

    Dim propertyWindow_DDSubComponent As frmDDBarcode_Linear
    ''' <summary>
    ''' Opens the property form modally, owned by the parent form. Afterwards it invalidates the
    ''' canvas metafile, revalidates the canvas, updates its background and repaints it, so changes
    ''' made in the dialog are redrawn.
    ''' </summary>
    Public Overrides Sub showPropertyWindow()
        On Error GoTo errorHandler
        ' Each call creates a new form, which is disposed once the dialog closes.
        propertyWindow_DDSubComponent = New frmDDBarcode_Linear(Me)
        propertyWindow_DDSubComponent.ShowDialog(Me.ParentForm)
        propertyWindow_DDSubComponent.Dispose()
        getCanvas.metaFileValid = False
        getCanvas.validateSettings(True, True)
        getCanvas.updateBackground(False, False)
        getCanvas.Refresh()
        Return
errorHandler:
        Debugger.errorOut("DDSubComponent:showPropertyWindow", False, True, 0, Nothing)
    End Sub
End Class
