Namespace Windows.Forms.LinearBarCode

Partial Public Class Barcode

    ''' <summary>
    ''' Empty selects the default printer. A change drops the printer graphics and every cached
    ''' image, even while DoPaint is False.
    ''' </summary>
    Public Property ResolutionPrinterToUse() As String
        Get
            Return mResolutionPrinterToUse
        End Get
        Set(ByVal value As String)
            ' VB's <> on strings treats Nothing and an empty string as equal, so switching between
            ' them is not a change. Setting the same printer name again is also skipped, and in
            ' both cases the printer graphics and cached images stay as they are.
            If mResolutionPrinterToUse <> value Then
                mResolutionPrinterToUse = value
                printerGraphicsValid = False
                imagesValid = False 'need to update since printer changed.
            End If
        End Set
    End Property


    ''' <summary>
    ''' The getter truncates to two decimals, so 300.456 reads back as 300.45. The setter stores the
    ''' value only in Custom mode, but images are invalidated in every mode.
    ''' </summary>
    <System.ComponentModel.Description("Integer that determines the specific resolution, in DPI, to use when displaying the barcode.")> _
    Public Property ResolutionCustomDPI() As Single
        Get
            ' Fix truncates toward zero before CInt, so negative values are cut toward zero as
            ' well: -2.345 becomes -234.5, then -234, then -2.34. The unresolved marker -1 reads
            ' back unchanged as -1 (-100 / 100). Only the returned value is cut; currentResolution
            ' keeps its full precision.
            Return CSng(CInt(Fix(currentResolution * 100.0F)) / 100.0F)
        End Get
        Set(ByVal Value As Single)
            ' The earlier value is kept in oldRes so the Custom branch can restore it if the
            ' assignment fails. In Printer or Screen mode the value passed in is simply dropped,
            ' not saved for a later switch to Custom.
            Dim oldRes As Single = currentResolution
            If UserResolution = Resolutions.Printer OrElse UserResolution = Resolutions.Screen Then
                currentResolution = oldRes 'dont allow changes unless we are in custom mode
            ElseIf UserResolution = Resolutions.Custom Then
                Try
                    currentResolution = Value
                Catch
                    currentResolution = oldRes
                End Try
            End If
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' Switching mode resolves the resolution at once. Printer queries the printer, Screen reads
    ''' the control's DPI, and Custom keeps the value in effect, or 96 if none was resolved.
    ''' Selecting the mode already in use changes nothing.
    ''' </summary>
    <System.ComponentModel.Description("Determines what value to use for resolution.  Screen = Display Resolution, Printer = Default Printer Resolution, Custom = Setting in ResolutionCustomDPI.")> _
    Public Property Resolution() As Resolutions
        Get
            Return UserResolution
        End Get

        Set(ByVal Value As Resolutions)
            ' modeChanged stays False when Value equals the current mode or is none of the three
            ' listed members. In those cases neither the resolution nor the caches are touched.
            Dim modeChanged As Boolean = False
            ' UserResolution is assigned before RefreshPrinterDPI runs, so that call already sees
            ' Printer as the active mode.
            If Value = Resolutions.Printer AndAlso UserResolution <> Resolutions.Printer Then
                modeChanged = True
                UserResolution = Value
                RefreshPrinterDPI()
            ElseIf Value = Resolutions.Screen AndAlso UserResolution <> Resolutions.Screen Then
                modeChanged = True
                UserResolution = Value

                ' CreateGraphics needs the control's window handle, so switching to Screen creates
                ' the handle if it does not exist yet. The Graphics is disposed right away because
                ' only its DPI is needed.
                Dim tgraphics As System.Drawing.Graphics = Me.CreateGraphics
                ' Only the horizontal DPI is read, and it is used for both axes.
                Dim dpi As Single = tgraphics.DpiX
                tgraphics.Dispose()
                ' displayResolution is in dots per centimetre: 96 DPI gives 96 / 2.54 ≈ 37.8, and
                ' 120 DPI gives about 47.24. currentResolution keeps the plain DPI.
                displayResolution = (dpi / 2.54F)
                currentResolution = dpi
            ElseIf Value = Resolutions.Custom AndAlso UserResolution <> Resolutions.Custom Then
                modeChanged = True
                UserResolution = Value
                ' -1 marks a resolution that was never resolved. Switching to Custom from Printer
                ' or Screen keeps their DPI, for example 600 from a printer, and only the -1 case
                ' falls back to 96.
                If currentResolution = -1 Then currentResolution = 96
            End If
            ' Images are invalidated here only for a real mode switch made while DoPaint is True.
            ' A switch made while DoPaint is False still updates currentResolution at once, but
            ' the images wait until DoPaint is turned on.
            If doPaint Then
                If modeChanged Then
                    imagesValid = False
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' As with most setters here, a new value invalidates cached images only while DoPaint is True.
    ''' Otherwise the caches keep the old barcode until DoPaint is turned on.
    ''' </summary>
    <System.ComponentModel.Description("A string representation of the data that will be encoded into the barcode."), System.ComponentModel.Bindable(True)> Public Property DataToEncode() As String
        Get
            Return UserData
        End Get
        Set(ByVal Value As String)
            ' Any string is stored, including Nothing or an empty one. Nothing here checks the
            ' data against SymbologyID.
            UserData = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rebuilt on the first read after invalidation. The previous metafile is disposed first, so an
    ''' earlier returned instance must not be used after a change.
    ''' </summary>
    <System.ComponentModel.Description("Control generated Windows Enhanced Metafile of the barcode.")> _
    Public ReadOnly Property Picture() As System.Drawing.Imaging.Metafile
        Get
            ' The metafile is rebuilt when its flag is False or when the field is Nothing. So a
            ' metafile that was never created is built on first read, even if the flag already
            ' says valid.
            If bPictureValid = False OrElse mPicture Is Nothing Then
                ' Disposing the old metafile releases its GDI+ handle at once instead of leaving
                ' it to finalization. That is why a reference a caller kept is dead after the
                ' rebuild.
                If Not (mPicture Is Nothing) Then
                    mPicture.Dispose()
                    mPicture = Nothing
                End If
                ' The getter returns whatever CreateImageObject leaves in mPicture. The flag is
                ' raised afterwards, so later reads return that same instance without rebuilding
                ' until the flag is cleared again.
                CreateImageObject()
                bPictureValid = True
            End If
            Return mPicture
        End Get
    End Property

    ''' <summary>
    ''' Same lazy rebuild and disposal rule as Picture.
    ''' </summary>
    <System.ComponentModel.Description("Control generated Windows Enhanced Metafile based strictly on the sizes selected by the user.")> _
    Public ReadOnly Property IndependentEMF() As System.Drawing.Imaging.Metafile
        Get
            ' Same rebuild condition as Picture: a False flag or a missing metafile.
            If bIndependentEMFValid = False OrElse mIndependentEMF Is Nothing Then
                ' The dispose and the reset to Nothing are separate statements, so the field is
                ' cleared even when there was nothing to dispose.
                If Not mIndependentEMF Is Nothing Then mIndependentEMF.Dispose()
                mIndependentEMF = Nothing
                ' The getter relies on CreateIndependentEMF to fill mIndependentEMF and returns
                ' that field as it is afterwards.
                CreateIndependentEMF()
                bIndependentEMFValid = True
            End If
            Return mIndependentEMF
        End Get
    End Property
    ''' <summary>
    ''' Same lazy rebuild and disposal rule as Picture, so a bitmap returned earlier is disposed
    ''' once the images change.
    ''' </summary>
    <System.ComponentModel.Description("Control generated Windows Bitmap type image representing the barcode.")> _
    Public ReadOnly Property BMPPicture() As System.Drawing.Bitmap
        Get
            ' Same rebuild condition as Picture, applied to the bitmap cache.
            If bBMPPictureValid = False OrElse mBmpPicture Is Nothing Then
                If Not mBmpPicture Is Nothing Then mBmpPicture.Dispose()
                mBmpPicture = Nothing
                ' The getter relies on CreateBitmap to fill mBmpPicture. The flag is set
                ' afterwards so repeated reads share one bitmap.
                CreateBitmap()
                bBMPPictureValid = True
            End If
            Return mBmpPicture
        End Get
    End Property


    ''' <summary>
    ''' Stored in barColor; the base control's ForeColor is never set.
    ''' </summary>
    <System.ComponentModel.Description("Determines the color of the barcode.")> _
    Public Overrides Property ForeColor() As System.Drawing.Color
        Get
            ' Because the override returns barColor directly, the control never takes on its
            ' parent's ambient ForeColor the way a plain Control does.
            Return barColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            ' Color.Empty or any other value is stored without checks.
            barColor = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Color.Transparent is accepted because the constructors enable SupportsTransparentBackColor.
    ''' A transparent value skips background filling in every image.
    ''' </summary>
    <System.ComponentModel.Description("Determines the background color of the barcode.")> _
    Public Overrides Property BackColor() As System.Drawing.Color
        Get
            ' backgroundColor is returned instead of the base value, so a parent's BackColor is
            ' never inherited.
            Return backgroundColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            backgroundColor = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' 90 and 270 degrees swap the control's width and height.
    ''' </summary>
    <System.ComponentModel.Description("The number of degrees that the image should be rotated., of the RotationAngles enum.")> _
    Public Property RotationAngle() As RotationAngles
        Get
            ' MyBase is required because an unqualified rotationAngle would resolve to this
            ' class's own RotationAngle property, since VB names are case-insensitive, instead of
            ' the base member that holds the value.
            Return MyBase.rotationAngle
        End Get
        Set(ByVal Value As RotationAngles)
            ' Any RotationAngles value is stored as given.
            MyBase.rotationAngle = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    '1 bit per pixel issue
    <System.ComponentModel.Description("Converts a RGB image to 1 bit-per-pixel monochrome bitmap.")>
    Public Property OneBitPerPixelImage() As Boolean
        Get
            ' Same MyBase qualification as RotationAngle, for the same case-insensitive name
            ' clash.
            Return MyBase.oneBitPerPixelImage
        End Get
        Set(ByVal Value As Boolean)
            ' Affects only BMP files written by SaveImageAs.
            MyBase.oneBitPerPixelImage = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' Its description limits it to Code128 Auto, yet a change invalidates images while DoPaint is
    ''' True whatever SymbologyID is.
    ''' </summary>
    <System.ComponentModel.Description("Determines if data after the tilde character and the next three digits should be interpreted as an ASCII code. Used only for Code128 Auto.")> Public Property ApplyTilde() As Boolean
        Get
            ' MyBase keeps the name from resolving back to this property.
            Return MyBase.applyTilde
        End Get
        Set(ByVal Value As Boolean)
            MyBase.applyTilde = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' There is no setter, so nothing done through this property can change mIsDemo.
    ''' </summary>
    <System.ComponentModel.Description("Determines if the control is a demo or licensed version (Read-Only)")> _
    Public ReadOnly Property IsDemo() As Boolean
        Get
            Return mIsDemo
        End Get
    End Property

    ''' <summary>
    ''' The caption text is kept on the base class; the property only forwards the value and
    ''' invalidates.
    ''' </summary>
    <System.ComponentModel.Description("The caption to be placed above the barcode.")> _
    Public Property CaptionAbove() As String
        Get
            Return MyBase.captionAbove
        End Get
        Set(ByVal Value As String)
            ' Nothing or an empty string is accepted and stored unchanged.
            MyBase.captionAbove = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    <System.ComponentModel.Description("The caption to be placed below the barcode.")> _
    Public Property CaptionBelow() As String
        Get
            Return MyBase.captionBelow
        End Get
        Set(ByVal Value As String)
            ' Same forwarding and invalidation as CaptionAbove.
            MyBase.captionBelow = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    <System.ComponentModel.Description("The font of the caption above the barcode.")> _
    Public Property CaptionFontAbove() As System.Drawing.Font
        Get
            Return MyBase.captionFontAbove
        End Get
        Set(ByVal Value As System.Drawing.Font)
            ' The Font reference is stored, not copied. System.Drawing.Font is immutable, so the
            ' caller cannot alter it afterwards.
            MyBase.captionFontAbove = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    <System.ComponentModel.Description("The font of the caption below the barcode.")> _
    Public Property CaptionFontBelow() As System.Drawing.Font
        Get
            Return MyBase.captionFontBelow
        End Get
        Set(ByVal Value As System.Drawing.Font)
            ' Same as CaptionFontAbove; Nothing is not rejected here.
            MyBase.captionFontBelow = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    <System.ComponentModel.Description("The amount of space, in CM, between the bottom of the top caption and the top of the barcode.")> _
    Public Property CaptionTopSpace() As Single
        Get
            Return inCaptionTopSpace
        End Get
        Set(ByVal Value As Single)
            ' The value is taken as centimetres, per the description, and negative or zero values
            ' are stored as given.
            inCaptionTopSpace = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    <System.ComponentModel.Description("The amount of space, in CM, between the bottom of the barcode and the top of the bottom caption.")> _
    Public Property CaptionBottomSpace() As Single
        Get
            Return inCaptionBottomSpace
        End Get
        Set(ByVal Value As Single)
            ' Same rule as CaptionTopSpace, for the gap below the barcode.
            inCaptionBottomSpace = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    <System.ComponentModel.Description("The font color of the caption above the barcode.")> _
    Public Property CaptionTopColor() As System.Drawing.Color
        Get
            Return MyBase.captionTopColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            ' Color.Transparent is stored like any other colour.
            MyBase.captionTopColor = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    <System.ComponentModel.Description("The font color of the caption below the barcode.")> _
    Public Property CaptionBottomColor() As System.Drawing.Color
        Get
            Return MyBase.captionBottomColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            MyBase.captionBottomColor = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    <System.ComponentModel.Description("The alignment of the text of the caption below the barcode.")> _
    Public Property CaptionBottomAlignment() As System.Drawing.StringAlignment
        Get
            Return MyBase.captionBottomAlignment
        End Get
        Set(ByVal Value As System.Drawing.StringAlignment)
            ' StringAlignment Near, Center or Far sets where the caption sits horizontally across
            ' the drawing width.
            MyBase.captionBottomAlignment = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    <System.ComponentModel.Description("The alignment of the text of the caption above the barcode.")> _
    Public Property CaptionTopAlignment() As System.Drawing.StringAlignment
        Get
            Return MyBase.captionTopAlignment
        End Get
        Set(ByVal Value As System.Drawing.StringAlignment)
            MyBase.captionTopAlignment = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' Turning it on invalidates every cache, so changes made while it was off take effect. Turning
    ''' it off leaves the caches as they are.
    ''' </summary>
    <System.ComponentModel.Description("If true the barcode UI will be updated on each property change.")> _
    Public Property DoPaint() As Boolean
        Get
            ' Within this class the other setters test doPaint, which resolves to this property
            ' because VB names are case-insensitive, so they all read mdoPaint through it.
            Return mdoPaint
        End Get
        Set(ByVal Value As Boolean)
            mdoPaint = Value
            ' Setting True invalidates even when it was already True, so assigning True again
            ' forces a fresh render.
            If mdoPaint Then imagesValid = False
        End Set
    End Property
    <System.ComponentModel.Description("Margin between the left side of the controls drawing area and the beginning of the bar code.")> _
    Public Property LeftMarginCM() As Single
        Get
            Return inLeftMarginCM
        End Get
        Set(ByVal Value As Single)
            ' Centimetres, per the description; the setter stores negative values too.
            inLeftMarginCM = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    <System.ComponentModel.Description("Margin between the top of controls drawing area and the top of the barcode.")> _
    Public Property TopMarginCM() As Single
        Get
            Return inTopMarginCM
        End Get
        Set(ByVal Value As Single)
            ' Same units and rule as LeftMarginCM, for the top edge.
            inTopMarginCM = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' Applies to OnPaint and RefreshImage. Picture and PaintOnGraphics always paint with it off.
    ''' </summary>
    <System.ComponentModel.Description("Fit painting area with equal margin on all sides of the bar code.")> _
    Public Property FitControlToBarcode() As Boolean
        Get
            Return autoSize
        End Get
        Set(ByVal Value As Boolean)
            ' The flag is kept in autoSize and read only when painting, not here.
            autoSize = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    <System.ComponentModel.Description("The width of the bars in the bar code.  This is commonly called the X dimension.")> _
    Public Property XDimensionCM() As Single
        Get
            Return inXDimensionCM
        End Get
        Set(ByVal Value As Single)
            ' Centimetres, per the description. Changing this does not update XDimensionMILS.
            inXDimensionCM = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stored separately from XDimensionCM; this setter does not convert or update the centimetre
    ''' value.
    ''' </summary>
    <System.ComponentModel.Description("The mils measured equivalent of XDimensionCM.")> _
    Public Property XDimensionMILS() As Single
        Get
            Return inXDimensionMILS
        End Get
        Set(ByVal Value As Single)
            ' One mil is 0.001 inch, which is 0.00254 cm, so 10 mils matches 0.0254 cm. A caller
            ' who wants the two values in step must set both.
            inXDimensionMILS = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    <System.ComponentModel.Description("Defines the symbology that will be used to create the barcode. Default is Code 128.")> _
    Public Property SymbologyID() As Symbologies
        Get
            Return inSymbology
        End Get
        Set(ByVal Value As Symbologies)
            ' Any Symbologies value is stored; the setter does not check it against DataToEncode.
            inSymbology = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' Returns the enum member's name. Any unlisted value gives an empty string.
    ''' </summary>
    Public Function symbologyNamefromID(ByVal iSymbologyID As Symbologies) As String
        Try
            ' Each name returned here, in upper case, matches a case in sybologyIDfromName. So
            ' converting a listed ID to a name and back gives the same ID: Ean13 → "Ean13" →
            ' "EAN13" → Ean13.
            Select Case iSymbologyID
                Case Symbologies.Codabar
                    Return "Codabar"
                Case Symbologies.Code11
                    Return "Code11"
                Case Symbologies.Code128
                    Return "Code128"
                Case Symbologies.Code39
                    Return "Code39"
                Case Symbologies.Code39Ext
                    Return "Code39Ext"
                Case Symbologies.Code93
                    Return "Code93"
                Case Symbologies.Code93Ext
                    Return "Code93Ext"
                Case Symbologies.Ean13
                    Return "Ean13"
                Case Symbologies.Ean8
                    Return "Ean8"
                Case Symbologies.Ind25
                    Return "Ind25"
                Case Symbologies.Interleaved25
                    Return "Interleaved25"
                Case Symbologies.Mat25
                    Return "Mat25"
                Case Symbologies.MSI
                    Return "MSI"
                Case Symbologies.Planet
                    Return "Planet"
                Case Symbologies.Postnet
                    Return "Postnet"
                Case Symbologies.Telepen
                    Return "Telepen"
                Case Symbologies.UPCa
                    Return "UPCa"
                Case Symbologies.UPCe
                    Return "UPCe"
                Case Symbologies.IntelligentMail
                    Return "IntelligentMail"
                ' An integer cast to Symbologies that is not a listed member lands here. Its empty
                ' name then converts back to Codabar, not to the original value.
                Case Else
                    Return ""
            End Select
        Catch
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Case-insensitive inverse of symbologyNamefromID. Unknown names and Nothing, whose ToUpper
    ''' throws and is caught, both map to Codabar, so they cannot be told apart from a real Codabar
    ''' request.
    ''' </summary>
    Public Function sybologyIDfromName(ByVal strSymbologyName As String) As Symbologies
        Try
            ' Matching ignores case but not surrounding spaces: "code39" gives Code39, while "
            ' Code39" falls through to the default.
            Select Case strSymbologyName.ToUpper
                Case "CODABAR"
                    Return Symbologies.Codabar
                Case "CODE11"
                    Return Symbologies.Code11
                Case "CODE128"
                    Return Symbologies.Code128
                Case "CODE39"
                    Return Symbologies.Code39
                Case "CODE39EXT"
                    Return Symbologies.Code39Ext
                Case "CODE93"
                    Return Symbologies.Code93
                Case "CODE93EXT"
                    Return Symbologies.Code93Ext
                Case "EAN13"
                    Return Symbologies.Ean13
                Case "EAN8"
                    Return Symbologies.Ean8
                Case "IND25"
                    Return Symbologies.Ind25
                Case "INTERLEAVED25"
                    Return Symbologies.Interleaved25
                Case "MAT25"
                    Return Symbologies.Mat25
                Case "MSI"
                    Return Symbologies.MSI
                Case "PLANET"
                    Return Symbologies.Planet
                Case "POSTNET"
                    Return Symbologies.Postnet
                Case "TELEPEN"
                    Return Symbologies.Telepen
                Case "UPCA"
                    Return Symbologies.UPCa
                Case "UPCE"
                    Return Symbologies.UPCe
                Case "INTELLIGENTMAIL"
                    Return Symbologies.IntelligentMail
                Case Else
                    ' The same fallback covers every unmatched string, including the empty string
                    ' returned for unknown IDs.
                    Return Symbologies.Codabar
            End Select
        Catch
            Return Symbologies.Codabar
        End Try
    End Function
    <System.ComponentModel.Description("Determines the percentage of increase for the white bars only for increased readability on low res printers")> _
    Public Property WhiteBarIncrease() As Single
        Get
            Return inWhiteBarIncrease
        End Get
        Set(ByVal Value As Single)
            ' Stored as a percentage per the description; no range is enforced here.
            inWhiteBarIncrease = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    <System.ComponentModel.Description("Determines the thickness of the horizontal bearer bar. Valid values are 0 - 10.")> _
    Public Property BearerBarHorizontal() As Integer
        Get
            Return inBearerBarHorizontal
        End Get
        Set(ByVal Value As Integer)
            ' Stored as given; the setter itself does not keep the value within 0–10.
            inBearerBarHorizontal = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    <System.ComponentModel.Description("Determines the thickness of the vertical bearer bar. Valid values are 0 - 10.")> _
    Public Property BearerBarVertical() As Integer
        Get
            Return inBearerBarVertical
        End Get
        Set(ByVal Value As Integer)
            ' Same as BearerBarHorizontal; the 0–10 range in the description is not checked here.
            inBearerBarVertical = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    <System.ComponentModel.Description("Determines how many characters will be grouped together in the Human Readable text. Valid options are 0,3,4,5.")> _
    Public Property CharacterGrouping() As Integer
        Get
            Return inCharacterGrouping
        End Get
        Set(ByVal Value As Integer)
            ' Stored as given; the setter itself does not restrict it to 0, 3, 4 or 5.
            inCharacterGrouping = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' PaintEntryPoint puts this flag and CheckCharacterInText back after each paint, so changes
    ''' made during encoding do not persist.
    ''' </summary>
    <System.ComponentModel.Description("Boolean value that determines if a check character calculation should be done.")> _
    Public Property CheckCharacter() As Boolean
        Get
            ' MyBase keeps the name from resolving back to this property.
            Return MyBase.checkCharacter
        End Get
        Set(ByVal Value As Boolean)
            MyBase.checkCharacter = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    <System.ComponentModel.Description("Determines if the check character should be displayed in the human readable text.")> _
    Public Property CheckCharacterInText() As Boolean
        Get
            Return inCheckCharacterInText
        End Get
        Set(ByVal Value As Boolean)
            ' Unlike CheckCharacter, this flag is kept in a field of this class, not on the base.
            inCheckCharacterInText = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    <System.ComponentModel.Description("Height in centimeters of the tall bars when using Postnet or Planet symbologies.")> _
    Public Property PostnetHeightTall() As Single
        Get
            Return inPostnetHeightTall
        End Get
        Set(ByVal Value As Single)
            ' Centimetres, per the description. The setter does not compare it with
            ' PostnetHeightShort.
            inPostnetHeightTall = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    <System.ComponentModel.Description("Height in centimeters of the short bars when using Postnet or Planet symbologies.")> _
    Public Property PostnetHeightShort() As Single
        Get
            Return inPostnetHeightShort
        End Get
        Set(ByVal Value As Single)
            ' Centimetres, per the description; nothing here requires it to stay below
            ' PostnetHeightTall.
            inPostnetHeightShort = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    <System.ComponentModel.Description("Spacing between bars when using Postnet or Planet symbologies.")> _
    Public Property PostnetSpacing() As Single
        Get
            Return inPostnetSpacing
        End Get
        Set(ByVal Value As Single)
            ' Stored as given; the setter applies no unit conversion.
            inPostnetSpacing = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    <System.ComponentModel.Description("The margin between the bottom of the barcode and the top of the human readable text.")> _
    Public Property TextMarginCM() As Single
        Get
            Return inTextMarginCM
        End Get
        Set(ByVal Value As Single)
            ' The gap between the bars and the human-readable text, stored without checks.
            inTextMarginCM = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    <System.ComponentModel.Description("The height of the bars in the barcode.")> _
    Public Property BarHeightCM() As Single
        Get
            Return inBarHeightCM
        End Get
        Set(ByVal Value As Single)
            ' Centimetres, per the description; zero or negative values are not rejected here.
            inBarHeightCM = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    <System.ComponentModel.Description("The ratio in the width between narrow bars and wide bars. A value of 2 would imply that wide bars should be twice as wide as the X Dimension.")> _
    Public Property NarrowToWideRatio() As Single
        Get
            Return inNarrowToWideRatio
        End Get
        Set(ByVal Value As Single)
            ' Per the description, 2 with an X dimension of 0.03 cm means wide bars of 0.06 cm.
            ' The setter applies no limit.
            inNarrowToWideRatio = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' As with the other setters, a new value invalidates cached images only while DoPaint is True.
    ''' </summary>
    <System.ComponentModel.Description("Determines which UPCE system should be used when encoding with the UPCE symbology.  Valid values are 1 and 0.")> _
    Public Property UPCESystem() As String
        Get
            Return inUPCESystem
        End Get
        Set(ByVal Value As String)
            ' The value is a string. The description lists "0" and "1", but any text is stored.
            inUPCESystem = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    <System.ComponentModel.Description("The distance between the end of the barcode and the beginning of the supplement for UPC/EAN symbologies.")> _
    Public Property SuppSeparationCM() As Single
        Get
            Return inSuppSeparationCM
        End Get
        Set(ByVal Value As Single)
            ' Centimetres between the main symbol and its UPC/EAN supplement, stored without
            ' checks.
            inSuppSeparationCM = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    <System.ComponentModel.Description("Start Character for the Codabar symbology.")> _
    Public Property CODABARStartChar() As String
        Get
            Return inCODABARStartChar
        End Get
        Set(ByVal Value As String)
            ' Any string is stored; its length and characters are not checked here.
            inCODABARStartChar = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    <System.ComponentModel.Description("Stop character for the Codabar symbology.")> _
    Public Property CODABARStopChar() As String
        Get
            Return inCODABARStopChar
        End Get
        Set(ByVal Value As String)
            ' Same as CODABARStartChar, for the closing character.
            inCODABARStopChar = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    <System.ComponentModel.Description("Specific character set to use for the Code 128 Symbology.")> _
    Public Property Code128Set() As Code128CharacterSets
        Get
            Return Code128CharacterSet
        End Get
        Set(ByVal Value As Code128CharacterSets)
            ' The value is kept in Code128CharacterSet, separately from SymbologyID, so it is kept
            ' even while another symbology is selected.
            Code128CharacterSet = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    <System.ComponentModel.Description("Boolean value that determines if the human readable text will be displayed beneath the bar code.")> _
    Public Property ShowText() As Boolean
        Get
            Return MyBase.showText
        End Get
        Set(ByVal Value As Boolean)
            ' MyBase keeps the name from resolving back to this property.
            MyBase.showText = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    <System.ComponentModel.Description("Color of the human readable text.")> _
    Public Property TextFontColor() As System.Drawing.Color
        Get
            Return fontColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            ' Kept in fontColor, apart from ForeColor, so the text colour and the bar colour can
            ' differ.
            fontColor = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' When True, InitBlock forces Code 39 with no check character during construction.
    ''' </summary>
    <System.ComponentModel.Description("Determines if the control is a free or licensed version (Read-Only)")> _
    Public ReadOnly Property IsFree() As Boolean
        Get
            ' There is no setter, so mIsFree cannot be changed through this property.
            Return mIsFree
        End Get
    End Property

    <System.ComponentModel.Description("Position of human readable text in relation to the barcode. The text can be above or below the barcode.")> _
    Public Property ShowTextLocation() As HRTextPositions
        Get
            Return inShowTextLocation
        End Get
        Set(ByVal Value As HRTextPositions)
            ' Any HRTextPositions value is stored; the setter does not compare it with ShowText.
            inShowTextLocation = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stored in hrFont for the human-readable text; the base control's Font is never set.
    ''' </summary>
    <System.ComponentModel.Description("The font of the Human Readable the barcode.")> Public Overrides Property Font() As System.Drawing.Font
        Get
            Return hrFont
        End Get
        Set(ByVal Value As System.Drawing.Font)
            ' The Font reference is kept in hrFont unchanged. Nothing is not rejected here.
            hrFont = Value
            If doPaint Then
                imagesValid = False
            End If
        End Set
    End Property

End Class

End Namespace
