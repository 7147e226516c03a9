Imports System.ComponentModel
Imports System.IO
Imports System.Drawing.Imaging
Imports Microsoft.Win32

Namespace Windows.Forms.Databar_Barcode
''' <summary>
''' GS1 DataBar and GS1 composite barcode control. DataToEncode holds the GTIN or AI element string
''' of the linear symbol chosen by SymbologyID; with IsComposite, CompositeData goes into a CC-A or
''' CC-B component (MicroPDF417 form) or, above a Code128 symbol, a CC-C component (PDF417 form).
''' </summary>
<ToolboxItem(True)> _
Partial Public Class Databar
    Inherits CalculateSizePaint

    ''' <summary>
    ''' Values 0–5 go to the DataBar encoders in EncodeData and 11–12 to EncodeStandalone2D. 6–10
    ''' reach EncodeLinearComponent through its Case Else branch.
    ''' </summary>
    Public Enum Symbologies
        Databar = 0
        DatabarTruncated = 1
        DatabarStacked = 2
        DatabarStackedOmnidirectional = 3
        DatabarLimited = 4
        DatabarExpanded = 5
        Ean13 = 6
        Ean8 = 7
        UPCa = 8
        UPCe = 9
        Code128 = 10
        MicroPDF417 = 11
        PDF417 = 12
    End Enum

    ''' <summary>Quarter turns, as in the other barcode controls.</summary>
    Public Enum RotationAngles
        ''' <summary>
        ''' Stored in the base class's rotationAngle field by the RotationAngle property.
        ''' </summary>
        Zero_Degrees
        Ninety_Degrees
        One_Hundred_Eighty_Degrees
        Two_Hundred_Seventy_Degrees
    End Enum

    ''' <summary>Values 0 to 2 match the other barcode Resolutions enums.</summary>
    Public Enum Resolutions
        ''' <summary>
        ''' Printer and Screen re-read their DPI when selected. Custom keeps the current value until
        ''' ResolutionCustomDPI changes it.
        ''' </summary>
        Printer = 0
        Screen = 1
        Custom = 2
    End Enum

    Public Enum HRTextPositions
        Bottom = 0
        Top = 1
    End Enum

    ''' <summary>
    ''' Auto (0) lets Code128Encode choose a set per character. A, B and C force one set for the
    ''' whole symbol.
    ''' </summary>
    Public Enum Code128CharacterSets
        Auto = 0
        A = 1
        B = 2
        C = 3
    End Enum

    ''' <summary>
    ''' Cached metafiles for Picture and IndependentEMF. Each is rebuilt, and its predecessor
    ''' disposed, when its valid flag is false.
    ''' </summary>
    Private mPicture As Metafile
    Private mIndependentEMF As Metafile
    Private bPictureValid As Boolean = False
    Private bIndependentEMFValid As Boolean = False
    ''' <summary>
    ''' -1 marks the resolution as not yet resolved. CurrentResolution's getter replaces it on first
    ''' read.
    ''' </summary>
    Private myresolution As Single = -1.0F
    Friend UserResolution As Resolutions = Resolutions.Printer
    ''' <summary>
    ''' Created once by RefreshPrinterDPI and then kept.
    ''' </summary>
    Friend mPrinterGraphics As Graphics = Nothing
    ''' <summary>
    ''' Used when the printer reports no positive resolution or cannot be queried.
    ''' </summary>
    Friend DefaultPrinterResolution As Single = 600.0F
    ''' <summary>
    ''' Set by the invisible constructor so that clearing imagesValid never calls Invalidate.
    ''' </summary>
    Friend invisibleInstance As Boolean = False
    ''' <summary>
    ''' Backs FitControlToBarcode. When true, OnPaint sets the client area to the drawing's size.
    ''' </summary>
    Friend autoSize As Boolean = True
    ''' <summary>
    ''' While false, property setters leave the cached images flagged as they are.
    ''' </summary>
    Friend mDoPaint As Boolean = True

    Private mApplyTilde As Boolean = False
    Private mCharacterGrouping As Integer = 0
    Private mCode128Set As Code128CharacterSets = Code128CharacterSets.Auto
    Private mCompositeData As String = ""
    Private mDataToEncode As String = "2401234567890"
    Private mExpandedStackedSegments As Integer = 0
    Private mIncludeLinkageFlag As Boolean = False
    Private mIsComposite As Boolean = False
    Private mPDFColumns As Integer = 3
    Private mPDFErrorCorrectionLevel As PDF417.ErrorCorrectionLevels = PDF417.ErrorCorrectionLevels.Zero
    Private mPDFMode As MicroPDF417.MicroPDF417_CompactionModes = MicroPDF417.MicroPDF417_CompactionModes.Text
    Private mPDFRows As Integer = 0
    Private mSuppSeparationCM As Single = 0.5F
    Private mTruncatePDF417 As Boolean = False
    Private mUPCESystem As String = "0"
    Private mXtoYRatio As Integer = 2
    Private mSymbologyID As Symbologies = Symbologies.Databar

    ''' <summary>
    ''' Reads true only when both cached images are valid. Setting false invalidates them and
    ''' repaints a visible control.
    ''' </summary>
    Friend Property imagesValid() As Boolean
        Get
            ' Both flags must be true, so the property reports false if either metafile still
            ' needs a rebuild.
            Return bPictureValid AndAlso bIndependentEMFValid
        End Get
        Set(ByVal Value As Boolean)
            bPictureValid = Value
            bIndependentEMFValid = Value
            ' Invalidate only queues a repaint. The metafiles themselves are rebuilt when Picture
            ' or IndependentEMF is next read.
            If Not Value AndAlso Me.Visible AndAlso Not invisibleInstance Then
                Me.Invalidate()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Resolved lazily from the -1 sentinel: the printer's, the screen's, or 96 for Custom.
    ''' </summary>
    Friend Property CurrentResolution() As Single
        Get
            If myresolution = -1.0F Then
                If UserResolution = Resolutions.Printer Then
                    ' RefreshPrinterDPI assigns CurrentResolution itself, so the sentinel is gone
                    ' by the Return.
                    RefreshPrinterDPI()
                ElseIf UserResolution = Resolutions.Screen Then
                    ' A temporary Graphics gives the screen's horizontal DPI and is disposed right
                    ' after.
                    Using GR As Graphics = Me.CreateGraphics
                        myresolution = GR.DpiX
                    End Using
                Else
                    myresolution = 96.0F
                End If
            End If
            Return myresolution
        End Get
        Set(ByVal Value As Single)
            myresolution = Value
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        'Show the Demo Message
        demoMessage()

        ' A transparent BackColor is accepted, and OnPaint then leaves the background uncleared.
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        InitBlock()
    End Sub

    Sub New(ByVal InvisibleInstance As Boolean)
        'Show the Demo Message
        demoMessage()

        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        InitBlock()
        ' The instance is marked invisible whatever argument is passed.
        Me.invisibleInstance = True
    End Sub

    Private Sub InitBlock()
        ' Replaces the -1 sentinel with the screen's horizontal DPI at construction, whichever
        ' Resolution is selected.
        Using GR As Graphics = Me.CreateGraphics
            Me.CurrentResolution = GR.DpiX
        End Using
    End Sub

    ''' <summary>Fills the rows to draw from the current settings.</summary>
    Friend Overrides Sub EncodeData()
        ' Errors and rows from the previous encode are cleared, so each call starts from the
        ' current settings alone.
        mDataErrors.Clear()
        EncodedRows.Clear()
        HRText = ""
        ' Nothing in DataToEncode is treated as an empty string.
        Dim data As String = If(mDataToEncode, "")
        If mApplyTilde Then data = ProcessTilde(data)
        ' A composite needs both IsComposite and non-empty CompositeData. linked also tells the
        ' linear encoders to end in their linkage form.
        Dim linked As Boolean = mIsComposite AndAlso If(mCompositeData, "") <> ""
        Select Case mSymbologyID
            Case Symbologies.Databar, Symbologies.DatabarTruncated, Symbologies.DatabarStacked, Symbologies.DatabarStackedOmnidirectional
                EncodeOmniFamily(data, mSymbologyID, linked)
            Case Symbologies.DatabarLimited
                EncodeLimited(data, linked)
            Case Symbologies.DatabarExpanded
                EncodeExpanded(data, linked, mExpandedStackedSegments)
            Case Symbologies.MicroPDF417, Symbologies.PDF417
                EncodeStandalone2D(data, mSymbologyID = Symbologies.MicroPDF417, mPDFColumns, mPDFRows, mPDFErrorCorrectionLevel, mPDFMode = MicroPDF417.MicroPDF417_CompactionModes.Binary, mTruncatePDF417, mXtoYRatio)
            Case Else
                EncodeLinearComponent(data, mSymbologyID, linked, mCode128Set, mUPCESystem)
        End Select
        ' The 2D component is stacked only onto a linear symbol that produced rows without error.
        If linked AndAlso mDataErrors.ErrorNumber = 0 AndAlso EncodedRows.Count > 0 Then
            AddCompositeComponent(mCompositeData, mSymbologyID, mPDFColumns)
            ' The flag is appended only when the composite step also succeeded.
            If mIncludeLinkageFlag AndAlso mDataErrors.ErrorNumber = 0 Then HRText &= " |"
        End If
        ' Grouping counts every HRText character, brackets and " |" included. Example: "12345678"
        ' with grouping 3 gives "123 456 78". A value of 0 or less leaves the text unchanged.
        If mCharacterGrouping > 0 AndAlso HRText <> "" Then
            Dim sb As New System.Text.StringBuilder
            For i As Integer = 0 To HRText.Length - 1
                If i > 0 AndAlso i Mod mCharacterGrouping = 0 Then sb.Append(" "c)
                sb.Append(HRText(i))
            Next
            HRText = sb.ToString
        End If
    End Sub

    ''' <summary>Data errors found the last time the symbol was encoded (number 0 when none).</summary>
    Public ReadOnly Property DataErrors() As clsDataErrors
        Get
            ' Each read re-encodes from the current settings, so the errors always match them.
            ' EncodedRows and HRText are rebuilt as a side effect.
            EncodeData()
            Return mDataErrors
        End Get
    End Property

    ''' <summary>
    ''' Paints onto the given graphics at its resolution, with the drawing's top left corner at
    ''' (xOffset, yOffset) in pixels.
    ''' </summary>
    Public Sub PaintOnGraphics(ByVal grfx As Graphics, ByVal xOffset As Single, ByVal yOffset As Single)
        ' The caller's unit and transform are put back after painting, so the same graphics can be
        ' used afterwards.
        Dim previousUnit As GraphicsUnit = grfx.PageUnit
        Dim state As Drawing2D.GraphicsState = grfx.Save()
        grfx.PageUnit = GraphicsUnit.Pixel
        ' The offsets are in pixels because PageUnit was switched to Pixel just above.
        grfx.TranslateTransform(xOffset, yOffset)
        ' The graphics' own DPI is used, so a printer graphics draws at printer resolution.
        PaintAll(grfx, grfx.DpiX, True)
        grfx.Restore(state)
        grfx.PageUnit = previousUnit
    End Sub

    ''' <summary>
    ''' Records a metafile of the drawing at the given resolution, referenced to the control's
    ''' screen surface.
    ''' </summary>
    Private Function CreateMetafile(ByVal dpi As Single) As Metafile
        ' The size is found first on a scratch bitmap, so the metafile frame fits the drawing.
        Using bmp As New Bitmap(1, 1)
            ' The scratch bitmap takes the target DPI, so the size pass measures as the real pass
            ' will.
            bmp.SetResolution(dpi, dpi)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.PageUnit = GraphicsUnit.Pixel
                PaintAll(g, dpi, False)
            End Using
        End Using
        ' RotatedSize gives the frame after the scratch pass has run.
        Dim sz As Size = RotatedSize()
        Dim emf As Metafile
        Using GR As Graphics = Me.CreateGraphics
            ' The screen hdc serves only as the reference device for the new metafile and is
            ' released at once.
            Dim hdc As IntPtr = GR.GetHdc()
            ' A MemoryStream backs the metafile, so nothing is written to a file. The frame is the
            ' drawing size in pixels.
            emf = New Metafile(New MemoryStream(), hdc, New RectangleF(0, 0, sz.Width, sz.Height), MetafileFrameUnit.Pixel)
            GR.ReleaseHdc(hdc)
        End Using
        Using g As Graphics = Graphics.FromImage(emf)
            g.PageUnit = GraphicsUnit.Pixel
            ' The second pass records the drawing into the metafile.
            PaintAll(g, dpi, True)
        End Using
        Return emf
    End Function

    ''' <summary>
    ''' The control owns the returned metafile, drawn at CurrentResolution, and disposes it on the
    ''' next rebuild.
    ''' </summary>
    <Description("Control generated Windows Enhanced Metafile of the barcode.")> _
    Public ReadOnly Property Picture() As Metafile
        Get
            ' Rebuilt when invalidated or never created. The earlier metafile is disposed before
            ' the new one is made.
            If Not bPictureValid OrElse mPicture Is Nothing Then
                If mPicture IsNot Nothing Then mPicture.Dispose()
                mPicture = CreateMetafile(CurrentResolution)
                bPictureValid = True
            End If
            Return mPicture
        End Get
    End Property

    <Description("Control generated Windows Enhanced Metafile based strictly on the sizes selected by the user.")> _
    Public ReadOnly Property IndependentEMF() As Metafile
        Get
            ' Always drawn at 96 DPI, whatever the Resolution setting is.
            If Not bIndependentEMFValid OrElse mIndependentEMF Is Nothing Then
                ' Disposed before replacement, just as in Picture.
                If mIndependentEMF IsNot Nothing Then mIndependentEMF.Dispose()
                mIndependentEMF = CreateMetafile(96)
                bIndependentEMFValid = True
            End If
            Return mIndependentEMF
        End Get
    End Property

    ''' <summary>
    ''' Paints at the screen resolution; the client area follows the drawing when
    ''' FitControlToBarcode is set.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        g.PageUnit = GraphicsUnit.Pixel
        ' The clear is skipped for a transparent background, so whatever lies behind the control
        ' shows through.
        If backgroundColor <> Color.Transparent Then g.Clear(backgroundColor)
        PaintAll(g, g.DpiX, True)
        g.ResetTransform()
        ' The client size follows RotatedSize after each paint while FitControlToBarcode is true.
        If autoSize Then Me.ClientSize = RotatedSize()
    End Sub

    Public Sub RefreshPrinterDPI()
        Try
            Dim pageSet As New Printing.PageSettings()
            ' PageSettings refers to the default printer.
            Dim res As Single = pageSet.PrinterResolution.X
            DefaultPrinterResolution = If(res > 0, res, 600)
            If mPrinterGraphics Is Nothing Then mPrinterGraphics = pageSet.PrinterSettings.CreateMeasurementGraphics()
        Catch
            ' Any failure, such as no printer being installed, falls back to 600 DPI.
            DefaultPrinterResolution = 600
        End Try
        ' Sets the resolution whatever UserResolution is, which also replaces the -1 sentinel.
        CurrentResolution = DefaultPrinterResolution
    End Sub

    Public Sub ShowPropertiesDialogBox()
        ' Units default to centimetres.
        ShowPropertiesDialogBox(PropertyPage.supportedUnits.cm)
    End Sub

    Public Sub ShowPropertiesDialogBox(ByVal units As PropertyPage.supportedUnits)
        ' The dialog gets this control and is disposed once its modal showing returns.
        Dim pDialog As New PropertyPage.frmBarcodeProperties(Me, True)
        pDialog.showPropertyDialogBox(units)
        pDialog.Dispose()
    End Sub

#Region "Public Properties"

    <Description("Integer that determines the specific resolution, in DPI, to use when displaying the barcode.")> _
    Public Property ResolutionCustomDPI() As Single
        Get
            ' Truncated to two decimals: 600.456 becomes 600.45. Reading it may resolve the
            ' sentinel first.
            Return CInt(Fix(CurrentResolution * 100)) / 100.0F
        End Get
        Set(ByVal Value As Single)
            ' Only a Custom resolution takes the value.
            If UserResolution = Resolutions.Custom AndAlso Value > 0 Then CurrentResolution = Value
            ' The images are invalidated even when the value was not taken.
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("Determines what value to use for resolution.  Screen = Display Resolution, Printer = Default Printer Resolution, Custom = Setting in ResolutionCustomDPI.")> _
    Public Property Resolution() As Resolutions
        Get
            Return UserResolution
        End Get
        Set(ByVal Value As Resolutions)
            ' Selecting the current mode again does nothing, so setting Printer twice does not
            ' re-query the printer.
            If Value = UserResolution Then Exit Property
            UserResolution = Value
            ' Custom leaves the current resolution unchanged until ResolutionCustomDPI is set.
            If Value = Resolutions.Printer Then
                RefreshPrinterDPI()
            ElseIf Value = Resolutions.Screen Then
                Using GR As Graphics = Me.CreateGraphics
                    CurrentResolution = GR.DpiX
                End Using
            End If
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    ''' <summary>
    ''' Like the other setters here, it marks the images invalid only while DoPaint is true.
    ''' </summary>
    <Description("The symbology drawn: a GS1 DataBar, a linear component, or a MicroPDF417 or PDF417 symbol.")> _
    Public Property SymbologyID() As Symbologies
        Get
            Return mSymbologyID
        End Get
        Set(ByVal Value As Symbologies)
            mSymbologyID = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("Determines the color of the barcode.")> _
    Public Overrides Property ForeColor() As Color
        Get
            ' ForeColor and BackColor are kept in barColor and backgroundColor, which the painting
            ' code reads.
            Return barColor
        End Get
        Set(ByVal Value As Color)
            barColor = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("Determines the background color of the barcode.")> _
    Public Overrides Property BackColor() As Color
        Get
            Return backgroundColor
        End Get
        Set(ByVal Value As Color)
            backgroundColor = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("The font of the human readable text.")> _
    Public Overrides Property Font() As Font
        Get
            Return MyBase.Font
        End Get
        Set(ByVal Value As Font)
            MyBase.Font = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    ''' <summary>
    ''' Shadows hides the base member, so code holding the control as its base type reaches the base
    ''' member and skips the invalidation below.
    ''' </summary>
    <Description("The number of degrees that the image should be rotated., of the RotationAngles enum.")> _
    Public Shadows Property RotationAngle() As RotationAngles
        Get
            Return MyBase.rotationAngle
        End Get
        Set(ByVal Value As RotationAngles)
            MyBase.rotationAngle = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("Where the human readable text is drawn.")> _
    Public Property ShowTextLocation() As HRTextPositions
        Get
            ' textOnTop true maps to Top and false to Bottom.
            Return If(textOnTop, HRTextPositions.Top, HRTextPositions.Bottom)
        End Get
        Set(ByVal Value As HRTextPositions)
            textOnTop = (Value = HRTextPositions.Top)
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    ''' <summary>
    ''' While this is false, setters leave the cached images flagged valid. Setting it back to
    ''' true invalidates everything once.
    ''' </summary>
    <Description("If true the barcode UI will be updated on each property change.")> _
    Public Property DoPaint() As Boolean
        Get
            Return mDoPaint
        End Get
        Set(ByVal Value As Boolean)
            ' Setting false does not invalidate, so images read in the meantime stay the last ones
            ' built.
            mDoPaint = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("Fit painting area with equal margin on all sides of the bar code.")> _
    Public Property FitControlToBarcode() As Boolean
        Get
            Return autoSize
        End Get
        Set(ByVal Value As Boolean)
            ' Takes effect on the next OnPaint, which resizes the client area.
            autoSize = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("The width of the bars in the bar code.  This is commonly called the X dimension.")> _
    Public Property XDimensionCM() As Single
        Get
            ' X_Dimension is in centimetres, and XDimensionMILS converts to and from the same
            ' field.
            Return X_Dimension
        End Get
        Set(ByVal Value As Single)
            ' Values below 0.0001 cm are ignored.
            If Value >= 0.0001 Then X_Dimension = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("The mils measured equivalent of XDimensionCM.")> _
    Public Property XDimensionMILS() As Single
        Get
            ' Example: 0.0254 cm / 0.00254 = 10 mils.
            Return X_Dimension / 0.00254F
        End Get
        Set(ByVal Value As Single)
            ' 1 mil is 0.00254 cm; values below 1 are ignored.
            If Value >= 1 Then X_Dimension = Value * 0.00254F
            ' Example: 10 mils is stored as 0.0254 cm.
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("Determines if a tilde followed by three digits is read as the character of that ASCII code.")> _
    Public Shadows Property ApplyTilde() As Boolean
        Get
            Return mApplyTilde
        End Get
        Set(ByVal Value As Boolean)
            ' EncodeData runs ProcessTilde on a copy, so DataToEncode keeps its tildes.
            mApplyTilde = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("The height of the bars, in CM.")> _
    Public Shadows Property BarHeightCM() As Single
        Get
            Return MyBase.barHeightCM
        End Get
        Set(ByVal Value As Single)
            MyBase.barHeightCM = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("The caption to be placed above the barcode.")> _
    Public Shadows Property CaptionAbove() As String
        Get
            Return MyBase.captionAbove
        End Get
        Set(ByVal Value As String)
            MyBase.captionAbove = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("The caption to be placed below the barcode.")> _
    Public Shadows Property CaptionBelow() As String
        Get
            Return MyBase.captionBelow
        End Get
        Set(ByVal Value As String)
            MyBase.captionBelow = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("The alignment of the text of the caption below the barcode.")> _
    Public Shadows Property CaptionBottomAlignment() As System.Drawing.StringAlignment
        Get
            Return MyBase.captionBottomAlignment
        End Get
        Set(ByVal Value As System.Drawing.StringAlignment)
            MyBase.captionBottomAlignment = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("The font color of the caption below the barcode.")> _
    Public Shadows Property CaptionBottomColor() As System.Drawing.Color
        Get
            Return MyBase.captionBottomColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            MyBase.captionBottomColor = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("The amount of space, in CM, between the bottom of the barcode and the top of the bottom caption.")> _
    Public Shadows Property CaptionBottomSpace() As Single
        Get
            Return MyBase.captionBottomSpace
        End Get
        Set(ByVal Value As Single)
            MyBase.captionBottomSpace = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("The font of the caption above the barcode.")> _
    Public Shadows Property CaptionFontAbove() As System.Drawing.Font
        Get
            Return MyBase.captionFontAbove
        End Get
        Set(ByVal Value As System.Drawing.Font)
            MyBase.captionFontAbove = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("The font of the caption below the barcode.")> _
    Public Shadows Property CaptionFontBelow() As System.Drawing.Font
        Get
            Return MyBase.captionFontBelow
        End Get
        Set(ByVal Value As System.Drawing.Font)
            MyBase.captionFontBelow = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("The alignment of the text of the caption above the barcode.")> _
    Public Shadows Property CaptionTopAlignment() As System.Drawing.StringAlignment
        Get
            Return MyBase.captionTopAlignment
        End Get
        Set(ByVal Value As System.Drawing.StringAlignment)
            MyBase.captionTopAlignment = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("The font color of the caption above the barcode.")> _
    Public Shadows Property CaptionTopColor() As System.Drawing.Color
        Get
            Return MyBase.captionTopColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            MyBase.captionTopColor = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("The amount of space, in CM, between the bottom of the top caption and the top of the barcode.")> _
    Public Shadows Property CaptionTopSpace() As Single
        Get
            Return MyBase.captionTopSpace
        End Get
        Set(ByVal Value As Single)
            MyBase.captionTopSpace = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("The number of characters grouped together in the human readable text (0 for none).")> _
    Public Shadows Property CharacterGrouping() As Integer
        Get
            Return mCharacterGrouping
        End Get
        Set(ByVal Value As Integer)
            ' Example: "0952123454321" with grouping 4 shows as "0952 1234 5432 1".
            mCharacterGrouping = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("The Code 128 character set of a Code128 linear component.")> _
    Public Shadows Property Code128Set() As Code128CharacterSets
        Get
            Return mCode128Set
        End Get
        Set(ByVal Value As Code128CharacterSets)
            ' Read only when the symbology is Code128, and passed to Code128Encode.
            mCode128Set = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("The AI element string encoded in the 2D component of a composite symbol.")> _
    Public Shadows Property CompositeData() As String
        Get
            Return mCompositeData
        End Get
        Set(ByVal Value As String)
            ' Must begin with "(" or AddCompositeComponent sets error 11. Empty text turns the
            ' composite off even with IsComposite set.
            mCompositeData = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("If true the DataBar rows take the heights the specification suggests instead of BarHeightCM.")> _
    Public Shadows Property DataBarSuggestedHeight() As Boolean
        Get
            Return MyBase.suggestedHeight
        End Get
        Set(ByVal Value As Boolean)
            MyBase.suggestedHeight = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("A string representation of the data that will be encoded into the barcode.")> _
    Public Shadows Property DataToEncode() As String
        Get
            Return mDataToEncode
        End Get
        Set(ByVal Value As String)
            mDataToEncode = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("Segments (characters) per row of GS1 DataBar Expanded Stacked; 0 draws DataBar Expanded in one row.")> _
    Public Shadows Property ExpandedStackedSegments() As Integer
        Get
            Return mExpandedStackedSegments
        End Get
        Set(ByVal Value As Integer)
            ' Passed straight to EncodeExpanded and read only for DatabarExpanded.
            mExpandedStackedSegments = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("If true the human readable text shows the application identifiers in brackets.")> _
    Public Shadows Property IncludeAIinHRText() As Boolean
        Get
            Return MyBase.IncludeAI
        End Get
        Set(ByVal Value As Boolean)
            ' For Code 128, true keeps the brackets in HRText and false strips them.
            MyBase.IncludeAI = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("If true the human readable text of a composite symbol ends with the linkage flag.")> _
    Public Shadows Property IncludeLinkageFlaginHRText() As Boolean
        Get
            Return mIncludeLinkageFlag
        End Get
        Set(ByVal Value As Boolean)
            ' " |" is appended only after a composite encoded without error, and it takes part in
            ' character grouping.
            mIncludeLinkageFlag = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("If true the symbol is drawn with a 2D composite component holding CompositeData.")> _
    Public Shadows Property IsComposite() As Boolean
        Get
            Return mIsComposite
        End Get
        Set(ByVal Value As Boolean)
            ' Has no effect while CompositeData is empty.
            mIsComposite = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("Margin between the left side of the controls drawing area and the beginning of the bar code.")> _
    Public Shadows Property LeftMarginCM() As Single
        Get
            Return MyBase.leftMarginCM
        End Get
        Set(ByVal Value As Single)
            MyBase.leftMarginCM = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("The number of data columns of a MicroPDF417 or PDF417 symbol (0 chooses).")> _
    Public Shadows Property PDFColumns() As Integer
        Get
            Return mPDFColumns
        End Get
        Set(ByVal Value As Integer)
            ' A standalone MicroPDF417 clamps this to 0–4.
            mPDFColumns = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("The error correction level of a PDF417 symbol.")> _
    Public Shadows Property PDFErrorCorrectionLevel() As PDF417.ErrorCorrectionLevels
        Get
            Return mPDFErrorCorrectionLevel
        End Get
        Set(ByVal Value As PDF417.ErrorCorrectionLevels)
            ' Passed to PDF417.Encode only, not to MicroPDF417.
            mPDFErrorCorrectionLevel = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("The compaction mode of a MicroPDF417 or PDF417 symbol.")> _
    Public Shadows Property PDFMode() As MicroPDF417.MicroPDF417_CompactionModes
        Get
            Return mPDFMode
        End Get
        Set(ByVal Value As MicroPDF417.MicroPDF417_CompactionModes)
            ' Binary is the only mode that changes encoding: it forces byte compaction, while
            ' other modes try text compaction first.
            mPDFMode = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("The number of rows of a PDF417 symbol (0 chooses).")> _
    Public Shadows Property PDFRows() As Integer
        Get
            Return mPDFRows
        End Get
        Set(ByVal Value As Integer)
            ' Passed only to PDF417.Encode.
            mPDFRows = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("If true the human readable text is drawn.")> _
    Public Shadows Property ShowText() As Boolean
        Get
            Return MyBase.showText
        End Get
        Set(ByVal Value As Boolean)
            MyBase.showText = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("The space, in CM, before an add-on symbol.")> _
    Public Shadows Property SuppSeparationCM() As Single
        Get
            Return mSuppSeparationCM
        End Get
        Set(ByVal Value As Single)
            mSuppSeparationCM = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("The color of the human readable text.")> _
    Public Shadows Property TextFontColor() As System.Drawing.Color
        Get
            Return MyBase.textColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            MyBase.textColor = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("The space, in CM, between the bars and the human readable text.")> _
    Public Shadows Property TextMarginCM() As Single
        Get
            Return MyBase.textMarginCM
        End Get
        Set(ByVal Value As Single)
            MyBase.textMarginCM = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("Margin between the top of controls drawing area and the top of the barcode.")> _
    Public Shadows Property TopMarginCM() As Single
        Get
            Return MyBase.topMarginCM
        End Get
        Set(ByVal Value As Single)
            MyBase.topMarginCM = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("If true a PDF417 symbol is drawn truncated (compact), without right row indicators.")> _
    Public Shadows Property TruncatePDF417() As Boolean
        Get
            Return mTruncatePDF417
        End Get
        Set(ByVal Value As Boolean)
            ' Passed only to PDF417.Encode, not to MicroPDF417.
            mTruncatePDF417 = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("The number system (0 or 1) of a UPC-E linear component.")> _
    Public Shadows Property UPCESystem() As String
        Get
            Return mUPCESystem
        End Get
        Set(ByVal Value As String)
            ' Only "1" selects number system 1 when six digits are given, and any other string
            ' gives 0. Seven- or eight-digit data carries its own system digit.
            mUPCESystem = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <Description("The height of a PDF417 row in X dimensions.")> _
    Public Shadows Property XtoYRatio() As Integer
        Get
            Return mXtoYRatio
        End Get
        Set(ByVal Value As Integer)
            ' Used as the height of each standalone MicroPDF417 or PDF417 row, raised to 1 if
            ' lower.
            mXtoYRatio = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property
#End Region

#Region "Show Demo MSGBOX"

    ''' <summary>
    ''' The modal reminder is skipped only when the stored time lies strictly within the past hour.
    ''' A missing value converts to zero, a timestamp in the future fails the check, and any
    ''' registry error still shows the form.
    ''' </summary>
    Private Sub demoMessage()
        Dim objSubKey As RegistryKey
        Dim LastDate As Long
        ' The current time as a FILETIME number, compared with the stored one and written back
        ' after the form is shown.
        Dim tNow As Long = Date.Now.ToFileTime

        Try
            objSubKey = Registry.CurrentUser.OpenSubKey("Software", True)
            ' Creating the subkey first lets the OpenSubKey below find it.
            objSubKey.CreateSubKey("MidaDex.com\FormsControl")

            objSubKey = Registry.CurrentUser.OpenSubKey("Software\MidaDex.com\FormsControl", True)
            LastDate = Convert.ToDouble(objSubKey.GetValue("Demo Version"))

            ' The empty Then branch skips the form when the stored time falls in the last hour.
            If Date.FromFileTime(LastDate).AddHours(1) > Date.FromFileTime(tNow) AndAlso _
                Date.FromFileTime(LastDate) < Date.FromFileTime(tNow) Then
            Else
                Dim demoForm As New DemoForm.frmDemo
                ' Modal, so construction waits until the form is closed.
                demoForm.ShowDialog()

                ' A failed write is ignored, so the form shows again on the next construction.
                Try
                    objSubKey = Registry.CurrentUser.OpenSubKey("Software", True)
                    objSubKey.CreateSubKey("MidaDex.com\FormsControl")

                    objSubKey = Registry.CurrentUser.OpenSubKey("Software\MidaDex.com\FormsControl", True)
                    ' The time is stored as a Long FILETIME value.
                    objSubKey.SetValue("Demo Version", tNow)
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
            ' Failures of the form itself are also swallowed, so construction goes on.
            Try
                Dim demoForm As New DemoForm.frmDemo
                demoForm.ShowDialog()
            Catch
            End Try
        End Try
    End Sub

#End Region

End Class
End Namespace
