' Renders a PDF417 symbol from the control's encoding properties onto the control surface, into
' enhanced metafiles, into bitmaps, or as a font-encoded string. Every public setter stores its
' value in a shared field and, while DoPaint is on, clears imagesValid; that drops the three
' cached images and repaints the control, and the Picture, IndependentEMF and BMPPicture getters
' rebuild their cache lazily on the next read. All drawing goes through PaintEntryPoint, which
' converts centimetre settings to pixels for a given dpi, encodes, rotates, and draws captions and
' symbol onto the supplied Graphics. The resolution comes from the screen, from a printer's
' measurement graphics, or from a custom DPI, and is cached in myresolution until reassigned.
' CanvasSizes is a plain width and height holder.
Option Strict Off
Option Explicit On
#Region "Imported Namespaces"
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.IO
Imports Microsoft.Win32
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Drawing.Text
#End Region
Namespace Windows.Forms.PDF417Barcode
#Region "PDF417Barcode"
<ToolboxBitmap(GetType(PDF417Barcode)), ToolboxItem(True)> _
Partial Public Class PDF417Barcode
    Inherits CalculateSizePaint
#Region "Variable Declarations"
    'Imaging objects
    Private privPicture As Metafile
    ''' <summary>
    ''' Metafile drawn at a fixed 96 dpi against a screen reference device, independent of the
    ''' Resolution setting.
    ''' </summary>
    Private privIndependentEMF As Metafile
    ''' <summary>
    ''' Each of these three flags marks whether its cache (independent EMF, Picture, bitmap) matches
    ''' the current properties; the getters set their own flag back to True after rebuilding.
    ''' </summary>
    Private bIndependentEMFValid As Boolean
    Private bPictureValid As Boolean
    Private bBMPPictureValid As Boolean
    Friend printerGraphicsValid As Boolean
#End Region
#Region "Properties"
    ''' <summary>
    ''' Reads True only when all three caches are valid. Writing sets all three flags together, so a
    ''' single False forces every image to be rebuilt on its next read.
    ''' </summary>
    Friend Property imagesValid() As Boolean
        Get
            Return bPictureValid AndAlso bIndependentEMFValid AndAlso bBMPPictureValid
        End Get
        Set(ByVal Value As Boolean)
            bPictureValid = Value
            bIndependentEMFValid = Value
            bBMPPictureValid = Value
            ' An instance built with New(True) sets invisibleInstance, so invalidating it never
            ' triggers a repaint; a hidden control also skips the repaint.
            If Value = False AndAlso Me.Visible AndAlso Not (invisibleInstance) Then
                Me.Refresh()
            End If
        End Set
    End Property
    ''' <summary>
    ''' A value of -1 tells the currentResolution getter to resolve the resolution from
    ''' UserResolution on the next read.
    ''' </summary>
    Private myresolution As Single = -1  ' -1 if not previously assigned
    Friend UserResolution As Resolutions  'The source option for resolution
    Friend mPrinterGraphics As System.Drawing.Graphics
    ''' <summary>
    ''' Holds dots per inch. The getter resolves it lazily only while myresolution is -1. Printer
    ''' mode relies on RefreshPrinterDPI to assign it through the setter. Screen mode reads the
    ''' screen DpiX. Custom mode starts at 96.
    ''' </summary>
    Friend Property currentResolution() As Single
        Get
            If myresolution = -1 Then
                If UserResolution = Resolutions.Printer Then
                    RefreshPrinterDPI()
                ElseIf UserResolution = Resolutions.Screen Then
                    Dim tg As System.Drawing.Graphics = Me.CreateGraphics()
                    Dim dpi As Single = tg.DpiX
                    tg.Dispose()
                    ' displayResolution is in pixels per centimetre; for example 96 dpi / 2.54
                    ' gives about 37.8.
                    displayResolution = dpi / 2.54 '(in Centimeters)
                    myresolution = dpi
                ElseIf UserResolution = Resolutions.Custom Then
                    myresolution = 96
                End If
            End If

            Return myresolution
        End Get
        Set(ByVal Value As Single)
            myresolution = Value
        End Set
    End Property
    Friend privBmpPicture As Bitmap
#End Region
#Region "Sizing and creation functions"
    ''' <summary>
    ''' Sets the client area to the canvas size, truncating fractional pixels. For 90 and 270
    ''' degrees the sides are swapped, so a 300 x 120 canvas rotated 90 degrees gives a 120 x 300
    ''' client area. CanvasSize must already be computed by PaintEntryPoint, which is why OnPaint
    ''' calls this after painting.
    ''' </summary>
    Friend Sub SizeControlArea(ByVal grfx As System.Drawing.Graphics)

        Dim pixelSize As New System.Drawing.Size(0, 0)
        If MyBase.rotationAngle = RotationAngles.No_Rotation Or MyBase.rotationAngle = RotationAngles.One_Hundred_Eighty_Degrees Then
            pixelSize.Width = CInt(Fix(CanvasSize.Width))
            pixelSize.Height = CInt(Fix(CanvasSize.Height))
        Else
            pixelSize.Width = CInt(Fix(CanvasSize.Height))
            pixelSize.Height = CInt(Fix(CanvasSize.Width))
        End If
        Me.ClientSize = pixelSize

    End Sub
    Friend invisibleInstance As Boolean
    Friend doNotClearGraphics As Boolean
    ''' <summary>
    ''' Builds privPicture. It takes a reference device context (the printer's measurement graphics
    ''' in Printer mode, otherwise the control's screen graphics), records a metafile against it,
    ''' and then paints the barcode into that metafile at currentResolution.
    ''' </summary>
    Friend Sub CreateImageObject()
        Dim g As System.Drawing.Graphics = Nothing
        Dim stream As MemoryStream = Nothing
        Dim mf As Metafile = Nothing
        Dim hdc As IntPtr
        If UserResolution = Resolutions.Printer Then
            Try
                ' The printer graphics object is created on first use. If it still can't be used,
                ' the Catch exits before privPicture is assigned, so callers see Nothing or the
                ' earlier value.
                If mPrinterGraphics Is Nothing Then RefreshPrinterDPI()
                hdc = mPrinterGraphics.GetHdc()
                stream = New MemoryStream()
                ' The metafile takes its reference frame and units from the printer's hdc, so the
                ' recorded image matches the printer's device resolution.
                mf = New Metafile(stream, hdc)
                mPrinterGraphics.ReleaseHdc(hdc)

            Catch
                Exit Sub
            End Try
        Else
            g = Me.CreateGraphics
            g.PageUnit = GraphicsUnit.Pixel
            g.PageScale = 1
            hdc = g.GetHdc()
            stream = New MemoryStream()
            mf = New Metafile(stream, hdc)
            g.ReleaseHdc(hdc)
            g.Dispose()
        End If
        ' A second Graphics is opened on the metafile itself; drawing through it records into the
        ' metafile rather than onto the device.
        g = Graphics.FromImage(mf)
        g.PageUnit = GraphicsUnit.Pixel
        g.PageScale = 1
        If backgroundColor <> System.Drawing.Color.Transparent Then g.Clear(backgroundColor)
        ' PaintEntryPoint is called with IsImageObject True, so a non-transparent background
        ' rectangle is recorded as part of the image.
        PaintEntryPoint(g, currentResolution, False, True)
        g.Dispose()
        g = Nothing

        'Save metafile to private variable.
        privPicture = CType(mf.Clone, Metafile)
        mf.Dispose()
        stream = Nothing
        mf = Nothing
        GC.Collect()
    End Sub
    Friend displayResolution As Single = 37.795277
    ''' <summary>
    ''' Builds privIndependentEMF against a screen reference, but paints at a fixed 96 dpi. Its size
    ''' therefore depends only on the centimetre and mil settings, not on the Resolution mode. The
    ''' recording metafile itself is stored; no clone is made.
    ''' </summary>
    Friend Sub CreateIndependentEMF()
        Dim g As System.Drawing.Graphics = Nothing
        Try
            ' The Catch retries the same call once, so a second failure propagates to the caller.
            g = Me.CreateGraphics
        Catch
            g = Me.CreateGraphics
        End Try
        g.PageUnit = GraphicsUnit.Inch
        g.PageScale = 1
        Dim hdc As IntPtr = g.GetHdc()
        Dim stream As New MemoryStream()
        Dim mf As New Metafile(stream, hdc)
        g.ReleaseHdc(hdc)
        g.Dispose()
        g = Graphics.FromImage(mf)
        g.PageUnit = GraphicsUnit.Pixel
        g.PageScale = 1
        If backgroundColor <> System.Drawing.Color.Transparent Then g.Clear(backgroundColor)

        'Must store the original transform in case paint does a rotate
        Dim originalTransform As System.Drawing.Drawing2D.Matrix = g.Transform()
        Me.PaintEntryPoint(g, 96, False, True)
        g.Transform = originalTransform
        g.Dispose()

        'Save metafile to private variable.  
        Me.privIndependentEMF = mf
        stream = Nothing
        mf = Nothing

    End Sub
#End Region
#Region "Control Methods"
    ''' <summary>
    ''' Paints directly on the control's surface at the screen's horizontal DPI, honouring the
    ''' autosize flag. It bypasses all cached images.
    ''' </summary>
    Public Sub RefreshImage()
        Dim g As Graphics = Me.CreateGraphics
        g.PageUnit = GraphicsUnit.Pixel
        g.PageScale = 1
        Me.PaintEntryPoint(g, g.DpiX, Me.autoSize, True)
        g.Dispose()
    End Sub
    ''' <summary>
    ''' Paints the barcode onto a caller's Graphics at a caller's offset. PaintEntryPoint adds
    ''' mXOffset and mYOffset after rotating, so the offsets are first mapped into the rotated
    ''' frame. At 90 degrees, an offset of (10, 20) becomes mXOffset 20 and mYOffset -10. The
    ''' offsets, the page unit, doNotClearGraphics and the resolution are restored afterward.
    ''' </summary>
    Public Sub PaintOnGraphics(ByVal grfx As Graphics, ByVal xOffset As Single, ByVal yOffset As Single)
        If MyBase.rotationAngle = RotationAngles.No_Rotation Then
            mXOffset = xOffset
            mYOffset = yOffset
        ElseIf MyBase.rotationAngle = RotationAngles.Ninety_Degrees Then
            mXOffset = yOffset
            mYOffset = -xOffset
        ElseIf MyBase.rotationAngle = RotationAngles.One_Hundred_Eighty_Degrees Then
            mXOffset = -xOffset
            mYOffset = -yOffset
        ElseIf MyBase.rotationAngle = RotationAngles.Two_Hundred_Seventy_Degrees Then
            mXOffset = -yOffset
            mYOffset = xOffset
        End If
        ' Prevents PaintEntryPoint from clearing the caller's surface, so other content already
        ' drawn there is kept.
        doNotClearGraphics = True

        Dim originalPageUnit As GraphicsUnit = grfx.PageUnit
        grfx.PageUnit = GraphicsUnit.Pixel
        ' Reading the property here can trigger its lazy resolution before the value is saved.
        Dim originalResolution As Single = Me.currentResolution
        ' For the duration of this paint, currentResolution holds the target's DpiX divided by
        ' 2.54; the saved value is put back at the end.
        currentResolution = grfx.DpiX / 2.54
        Me.PaintEntryPoint(grfx, grfx.DpiX, False, True)
        ' Clears the rotation left by PaintEntryPoint. This also clears any transform the caller
        ' had set on grfx before the call.
        grfx.ResetTransform()
        currentResolution = originalResolution
        doNotClearGraphics = False
        grfx.PageUnit = originalPageUnit
        mXOffset = 0
        mYOffset = 0
    End Sub
    ''' <summary>
    ''' Always regenerates the metafile rather than using the cache, then writes it to the path. Any
    ''' exception, including a missing metafile after a printer failure, makes it return False.
    ''' bPictureValid is not changed here.
    ''' </summary>
    Public Function SaveMetafile(ByVal FileNameAndPath As String) As Boolean
        Try
            If Not privPicture Is Nothing Then privPicture.Dispose()
            privPicture = Nothing
            CreateImageObject()
            privPicture.Save(FileNameAndPath)
            Return True
        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Regenerates the 96 dpi independent metafile and saves it, returning False on any exception.
    ''' </summary>
    Public Function SaveIndependentEMF(ByVal FileNameAndPath As String) As Boolean
        Try
            If Not privIndependentEMF Is Nothing Then privIndependentEMF.Dispose()
            privIndependentEMF = Nothing
            CreateIndependentEMF()
            privIndependentEMF.Save(FileNameAndPath)
            Return True
        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Regenerates privBmpPicture at the current resolution and writes it in the requested format.
    ''' CreateBitmap runs outside the Try, so a failure there propagates instead of returning False.
    ''' </summary>
    Public Function SaveImageAs(ByVal FileNameAndPath As String, ByVal imageFmt As ImageFormat) As Boolean
        CreateBitmap()
        Try
            ' When the background is transparent, the colour of pixel (1, 1) is used as the key
            ' colour and made transparent across the whole bitmap.
            If backgroundColor = System.Drawing.Color.Transparent Then
                Dim ColorKey As Color = privBmpPicture.GetPixel(1, 1)
                privBmpPicture.MakeTransparent(ColorKey)
            End If
            ' JPEG output uses quality 100 with the encoder at index 1 of the installed encoder
            ' list. Every other format is saved with its default encoder.
            If imageFmt Is ImageFormat.Jpeg Then
                Dim jgpEncoder As ImageCodecInfo() = ImageCodecInfo.GetImageEncoders()
                Dim imageQuality As Integer = 100
                Dim myEncoderParameters As New EncoderParameters()
                Dim myEncoderParameter As New EncoderParameter(Encoder.Quality, CLng(imageQuality))
                myEncoderParameters.Param(0) = myEncoderParameter
                privBmpPicture.Save(FileNameAndPath, jgpEncoder(1), myEncoderParameters)
            Else
                ' For BMP with one bit per pixel, the cached bitmap itself is replaced by the
                ' converted image, so BMPPicture then returns the monochrome version until it is
                ' rebuilt.
                If imageFmt Is ImageFormat.Bmp AndAlso MyBase.oneBitPerPixelImage = True Then
                    Me.privBmpPicture = OneBitPerPixel(Me.privBmpPicture)
                End If
                privBmpPicture.Save(FileNameAndPath, imageFmt)
            End If
            Return True
        Catch
            Return False
        End Try
    End Function
#Region "Paint methods"
    ''' <summary>
    ''' Drives every render, and the order of steps matters. First it sizes in pixels per centimetre
    ''' for the dpi (for example 96 gives about 37.8), or in inches when dpi is 0. It then sets the
    ''' caption font, encodes, and computes the canvas. Only after that does it fill the background,
    ''' rotate the Graphics, set the drawing origin to the margins plus offsets, and draw the top
    ''' caption, the symbol, the bottom caption and the demo overlay.
    ''' </summary>
    Private Sub PaintEntryPoint(ByVal grfx As System.Drawing.Graphics, ByVal dpi As Single, ByVal DoAutoSize As Boolean, ByVal IsImageObject As Boolean)
        ' Skipped when the background is transparent, or when the caller's surface must be
        ' preserved (PaintOnGraphics).
        If backgroundColor <> System.Drawing.Color.Transparent AndAlso Not doNotClearGraphics Then grfx.Clear(backgroundColor)
        If dpi <> 0 Then
            Dim pixelsPerCM As Single = dpi / 2.54F
            CalculateSizesPixels(pixelsPerCM)
        Else
            CalculateSizesInches()
        End If
        SetCaptionFont(grfx, dpi)
        EncodePDF417()
        CalculateCanvasSize(grfx)
        ' The fill happens before the rotation, in untransformed coordinates. Each branch undoes
        ' the mapping done in PaintOnGraphics: at 90 degrees, -mYOffset and mXOffset give back the
        ' caller's original x and y. Width and height are also swapped for 90 and 270 degrees, so
        ' the rectangle lands on the caller's offset.
        If IsImageObject AndAlso backgroundColor <> System.Drawing.Color.Transparent Then
            If MyBase.rotationAngle = RotationAngles.No_Rotation Then
                grfx.FillRectangle(New SolidBrush(backgroundColor), mXOffset, mYOffset, CanvasSize.Width, CanvasSize.Height)
            ElseIf MyBase.rotationAngle = RotationAngles.One_Hundred_Eighty_Degrees Then
                grfx.FillRectangle(New SolidBrush(backgroundColor), -mXOffset, -mYOffset, CanvasSize.Width, CanvasSize.Height)
            ElseIf MyBase.rotationAngle = RotationAngles.Ninety_Degrees Then
                grfx.FillRectangle(New SolidBrush(backgroundColor), -mYOffset, mXOffset, CanvasSize.Height, CanvasSize.Width)
            ElseIf MyBase.rotationAngle = RotationAngles.Two_Hundred_Seventy_Degrees Then
                grfx.FillRectangle(New SolidBrush(backgroundColor), mYOffset, -mXOffset, CanvasSize.Height, CanvasSize.Width)
            End If
        End If
        RotateTheImage(grfx)
        CurrentX = leftMarginPixels + mXOffset
        ' The top caption pushes the symbol down by its font height plus the caption spacing
        ' converted to pixels.
        CurrentY = topMarginPixels + mYOffset
        If MyBase.captionAbove <> "" Then
            DrawTopCaption(grfx)
            CurrentY += CaptionTextFontHeightAbove + captionTopSpacePixels
        End If
        PaintPDF417(grfx)
        DTEncodePDF417(UserData)
        If MyBase.captionBelow <> "" Then DrawBottomCaption(grfx)
        PaintDemo(grfx, dpi)
    End Sub
    Private Overloads Sub CreateBitmap()
        ' Fix truncates the resolution to whole dots per inch before passing it on; for example
        ' 599.8 becomes 599.
        privBmpPicture = CreateBitmap(privBmpPicture, CInt(Fix(currentResolution)))
    End Sub
#End Region
#End Region
#Region "Display Resolution"
    ''' <summary>
    ''' Last X resolution read from a printer; it defaults to 600 until a printer is queried.
    ''' </summary>
    Friend DefaultPrinterResolution As Single = 600
    Friend privResolutionPrinterToUse As String = ""
    ''' <summary>
    ''' Refreshes the printer resolution. With no printer name set, it reads the default page
    ''' settings and rebuilds the measurement graphics only when the X resolution differs from the
    ''' one stored. For example, 600 stored and a printer now reporting 1200 causes a rebuild and
    ''' invalidation, while 600 again only creates the graphics if they are missing. With a printer
    ''' name set, it switches to that printer, reverting if the printer is invalid, and always
    ''' invalidates. A non-positive resolution falls back to 600 for currentResolution.
    ''' </summary>
    Public Sub RefreshPrinterDPI()
        Try
            Dim ps As New PageSettings()
            Dim pr As PrinterResolution
            If privResolutionPrinterToUse = "" Then
                pr = ps.PrinterResolution
                If DefaultPrinterResolution <> pr.X Then
                    DefaultPrinterResolution = pr.X
                    If DefaultPrinterResolution > 0 Then
                        currentResolution = DefaultPrinterResolution
                        If Not mPrinterGraphics Is Nothing Then
                            mPrinterGraphics.Dispose()
                            mPrinterGraphics = Nothing
                        End If
                        mPrinterGraphics = ps.PrinterSettings.CreateMeasurementGraphics()
                    Else
                        currentResolution = 600
                    End If
                    If doPaintEnabled Then imagesValid = False
                Else
                    If mPrinterGraphics Is Nothing Then mPrinterGraphics = ps.PrinterSettings.CreateMeasurementGraphics()
                    currentResolution = If(DefaultPrinterResolution > 0, DefaultPrinterResolution, 600.0F)
                End If
            Else
                Dim prevPrinterName As String = ps.PrinterSettings.PrinterName
                Try
                    ' The measurement graphics are replaced only for a valid printer; if the name
                    ' is rejected, the resolution is then read from the printer that was selected
                    ' before.
                    ps.PrinterSettings.PrinterName = privResolutionPrinterToUse
                    If Not ps.PrinterSettings.IsValid Then
                        ps.PrinterSettings.PrinterName = prevPrinterName
                    Else
                        If Not mPrinterGraphics Is Nothing Then
                            mPrinterGraphics.Dispose()
                            mPrinterGraphics = Nothing
                        End If
                        mPrinterGraphics = ps.PrinterSettings.CreateMeasurementGraphics()
                    End If
                    pr = ps.PrinterResolution
                    DefaultPrinterResolution = pr.X
                    currentResolution = If(DefaultPrinterResolution > 0, DefaultPrinterResolution, 600.0F)
                Catch
                    ps.PrinterSettings.PrinterName = prevPrinterName
                    pr = ps.PrinterResolution
                    DefaultPrinterResolution = pr.X
                    currentResolution = If(DefaultPrinterResolution > 0, DefaultPrinterResolution, 600.0F)
                End Try
                If doPaintEnabled Then imagesValid = False
            End If
            ps = Nothing
            pr = Nothing
        Catch
            ' On an outer failure, only DefaultPrinterResolution is reset; currentResolution and
            ' mPrinterGraphics keep their earlier values.
            DefaultPrinterResolution = 600
        End Try
    End Sub
    ''' <summary>
    ''' An empty string means the default printer. The setter only records the new name and
    ''' invalidates; RefreshPrinterDPI uses it the next time it runs.
    ''' </summary>
    Public Property ResolutionPrinterToUse() As String
        Get
            Return privResolutionPrinterToUse
        End Get
        Set(ByVal Value As String)
            If privResolutionPrinterToUse <> Value Then
                privResolutionPrinterToUse = Value
                printerGraphicsValid = False
                imagesValid = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' The getter truncates to two decimals, so 96.4567 reads back as 96.45. The setter only
    ''' changes the value in Custom mode; in Screen and Printer mode the previous value is written
    ''' back. Images are invalidated in every mode while DoPaint is on.
    ''' </summary>
    <Description("Integer that determines the specific resolution, in DPI, to use when displaying the barcode.")> _
    Public Property ResolutionCustomDPI() As Single
        Get
            'return the value and limit it to no more than two digits
            Return Fix(currentResolution * 100) / 100
        End Get
        Set(ByVal Value As Single)
            Dim prevValue As Single = currentResolution
            If UserResolution = Resolutions.Printer OrElse UserResolution = Resolutions.Screen Then
                currentResolution = prevValue
            ElseIf UserResolution = Resolutions.Custom Then
                Try
                    currentResolution = Value
                Catch
                    'If an error happens, keep the original value
                    currentResolution = prevValue
                End Try
            End If
            If doPaintEnabled Then imagesValid = False
        End Set
    End Property
    ''' <summary>
    ''' The setter acts only when the mode actually changes. Printer mode queries the printer, and
    ''' Screen mode reads the screen DPI. Custom mode keeps the resolution already in effect, so
    ''' switching from Screen at 96 dpi leaves 96, unless it is still -1, in which case it becomes
    ''' 96.
    ''' </summary>
    <Description("Determines what value to use for resolution.  Screen = Display Resolution, Printer = Default Printer Resolution, Custom = Setting in ResolutionCustomDPI.")> _
    Public Property Resolution() As Resolutions
        Get
            Return UserResolution
        End Get
        Set(ByVal Value As Resolutions)
            Dim changed As Boolean
            changed = False
            If Value = Resolutions.Printer AndAlso UserResolution <> Resolutions.Printer Then
                changed = True
                UserResolution = Value
                RefreshPrinterDPI()
            ElseIf Value = Resolutions.Screen AndAlso UserResolution <> Resolutions.Screen Then
                changed = True
                UserResolution = Value
                Dim tg As System.Drawing.Graphics = Me.CreateGraphics()
                Dim dpi As Single = tg.DpiX
                tg.Dispose()
                displayResolution = dpi / 2.54 '(in Centimeters)
                currentResolution = dpi
            ElseIf Value = Resolutions.Custom AndAlso UserResolution <> Resolutions.Custom Then
                changed = True
                UserResolution = Value
                If currentResolution = -1 Then
                    currentResolution = 96
                End If
            End If

            If doPaintEnabled Then
                If changed Then imagesValid = False
            End If
        End Set
    End Property
#End Region
#Region "Image Source Properties"
    ''' <summary>
    ''' Stores the raw text. Tilde processing is applied separately by FontEncoder when ApplyTilde
    ''' is set.
    ''' </summary>
    <Description("A string representation of the data that will be encoded into the barcode."), Bindable(True)> _
    Public Property DataToEncode() As String
        Get
            Return UserData
        End Get
        Set(ByVal Value As String)
            UserData = Value
            If doPaintEnabled Then imagesValid = False
        End Set
    End Property
    ''' <summary>
    ''' Returns the same cached metafile until the flags are cleared. Invalidating does not dispose
    ''' the cache; the next read disposes the old instance before rebuilding, so references taken
    ''' earlier then point to a disposed object.
    ''' </summary>
    <Description("Control generated Windows Enhanced Metafile of the barcode.")> _
    Public ReadOnly Property Picture() As Metafile
        Get
            If bPictureValid = False OrElse privPicture Is Nothing Then
                If Not privPicture Is Nothing Then
                    privPicture.Dispose()
                    privPicture = Nothing
                End If
                CreateImageObject()
                bPictureValid = True
            End If
            Return privPicture
        End Get
    End Property
    ''' <summary>
    ''' Same lazy rebuild pattern as Picture, but built from the fixed 96 dpi rendering.
    ''' </summary>
    <Description("Control generated Windows Enhanced Metafile based strictly on the sizes selected by the user.")> _
    Public ReadOnly Property IndependentEMF() As Metafile
        Get
            If bIndependentEMFValid = False OrElse privIndependentEMF Is Nothing Then
                If Not privIndependentEMF Is Nothing Then
                    privIndependentEMF.Dispose()
                End If
                privIndependentEMF = Nothing
                CreateIndependentEMF()
                bIndependentEMFValid = True
            End If
            Return privIndependentEMF
        End Get
    End Property
    ''' <summary>
    ''' Same lazy rebuild pattern, producing a bitmap at the current resolution.
    ''' </summary>
    <Description("Control generated Windows Bitmap type image representing the barcode.")> _
    Public ReadOnly Property BMPPicture() As Bitmap
        Get
            If bBMPPictureValid = False OrElse privBmpPicture Is Nothing Then
                If Not privBmpPicture Is Nothing Then
                    privBmpPicture.Dispose()
                End If
                privBmpPicture = Nothing
                CreateBitmap()
                bBMPPictureValid = True
            End If
            Return privBmpPicture
        End Get
    End Property
#End Region
#Region "Image Processing Properties"
    ''' <summary>
    ''' Stored in barColor, the field the drawing code uses for the bars, rather than in the base
    ''' Control colour.
    ''' </summary>
    <Description("Determines the color of the barcode.")> _
    Overrides Public Property ForeColor() As Color
        Get
            Return barColor
        End Get
        Set(ByVal Value As Color)
            barColor = Value
            If doPaintEnabled Then imagesValid = False
        End Set
    End Property
    ''' <summary>
    ''' Stored in backgroundColor. Color.Transparent switches off the clears and fills in
    ''' PaintEntryPoint and turns on colour keying in SaveImageAs.
    ''' </summary>
    <Description("Determines the background color of the barcode.")> _
    Overrides Public Property BackColor() As Color
        Get
            Return backgroundColor
        End Get
        Set(ByVal Value As Color)
            backgroundColor = Value
            If doPaintEnabled Then imagesValid = False
        End Set
    End Property
    ''' <summary>
    ''' Also controls whether SizeControlArea swaps width and height, and how offsets are mapped in
    ''' PaintOnGraphics.
    ''' </summary>
    <Description("The number of degrees that the image should be rotated., of the RotationAngles enum.")> _
    Public Property RotationAngle() As RotationAngles
        Get
            Return MyBase.rotationAngle
        End Get
        Set(ByVal Value As RotationAngles)
            MyBase.rotationAngle = Value
            If doPaintEnabled Then imagesValid = False
        End Set
    End Property
    ''' <summary>
    ''' SaveImageAs applies this only when saving as BMP.
    ''' </summary>
    <Description("Converts a RGB image to 1 bit-per-pixel monochrome bitmap.")> _
    Public Property OneBitPerPixelImage() As Boolean
        Get
            Return MyBase.oneBitPerPixelImage
        End Get
        Set(ByVal Value As Boolean)
            MyBase.oneBitPerPixelImage = Value
            If doPaintEnabled Then imagesValid = False
        End Set
    End Property
    ''' <summary>
    ''' FontEncoder replaces the data with the result of ProcessTilde when this is set.
    ''' </summary>
    <Description("Determines if data after the tilde character and the next three digits should be interpreted as an ASCII code. Used only for Code128 Auto.")> _
    Public Property ApplyTilde() As Boolean
        Get
            Return MyBase.applyTilde
        End Get
        Set(ByVal Value As Boolean)
            MyBase.applyTilde = Value
            If doPaintEnabled Then imagesValid = False
        End Set
    End Property
    ''' <summary>
    ''' Reports privIsDemo, which starts as True.
    ''' </summary>
    <Description("Determines if the control is a demo or licensed version (Read-Only)")> _
    Public ReadOnly Property IsDemo() As Boolean
        Get
            Return privIsDemo
        End Get
    End Property
#End Region
#Region "Image Surroundings Properties"
    ''' <summary>
    ''' An empty string skips the top caption in PaintEntryPoint, and so removes its height and
    ''' spacing from the layout.
    ''' </summary>
    <Description("The caption to be placed above the barcode.")> _
    Public Property CaptionAbove() As String
        Get
            Return MyBase.captionAbove
        End Get
        Set(ByVal Value As String)
            MyBase.captionAbove = Value
            If doPaintEnabled Then imagesValid = False
        End Set
    End Property
    '
    <Description("The caption to be placed below the barcode.")> _
    Public Property CaptionBelow() As String
        Get
            Return MyBase.captionBelow
        End Get
        Set(ByVal Value As String)
            MyBase.captionBelow = Value
            If doPaintEnabled Then imagesValid = False
        End Set
    End Property
    '
    <Description("The font of the caption above the barcode.")> _
    Public Property CaptionFontAbove() As Font
        Get
            Return MyBase.captionFontAbove
        End Get
        Set(ByVal Value As Font)
            MyBase.captionFontAbove = Value
            If doPaintEnabled Then imagesValid = False
        End Set
    End Property
    '
    <Description("The font of the caption below the barcode.")> _
    Public Property CaptionFontBelow() As Font
        Get
            Return MyBase.captionFontBelow
        End Get
        Set(ByVal Value As Font)
            MyBase.captionFontBelow = Value
            If doPaintEnabled Then imagesValid = False
        End Set
    End Property
    '
    <Description("The amount of space, in CM, between the bottom of the top caption and the top of the barcode.")> _
    Public Property CaptionTopSpace() As Single
        Get
            Return inCaptionTopSpace
        End Get
        Set(ByVal Value As Single)
            inCaptionTopSpace = Value
            If doPaintEnabled Then imagesValid = False
        End Set
    End Property
    '
    <Description("The amount of space, in CM, between the bottom of the barcode and the top of the bottom caption.")> _
    Public Property CaptionBottomSpace() As Single
        Get
            Return inCaptionBottomSpace
        End Get
        Set(ByVal Value As Single)
            inCaptionBottomSpace = Value
            If doPaintEnabled Then imagesValid = False
        End Set
    End Property
    '
    <Description("The font color of the caption above the barcode.")> _
    Public Property CaptionTopColor() As Color
        Get
            Return MyBase.captionTopColor
        End Get
        Set(ByVal Value As Color)
            MyBase.captionTopColor = Value
            If doPaintEnabled Then imagesValid = False
        End Set
    End Property
    '
    <Description("The font color of the caption below the barcode.")> _
    Public Property CaptionBottomColor() As Color
        Get
            Return MyBase.captionBottomColor
        End Get
        Set(ByVal Value As Color)
            MyBase.captionBottomColor = Value
            If doPaintEnabled Then imagesValid = False
        End Set
    End Property
    <Description("The alignment of the text of the caption below the barcode.")> _
    Public Property CaptionBottomAlignment() As StringAlignment
        Get
            Return MyBase.captionBottomAlignment
        End Get
        Set(ByVal Value As StringAlignment)
            MyBase.captionBottomAlignment = Value
            If doPaintEnabled Then imagesValid = False
        End Set
    End Property
    <Description("The alignment of the text of the caption above the barcode.")> _
    Public Property CaptionTopAlignment() As StringAlignment
        Get
            Return MyBase.captionTopAlignment
        End Get
        Set(ByVal Value As StringAlignment)
            MyBase.captionTopAlignment = Value
            If doPaintEnabled Then imagesValid = False
        End Set
    End Property
#End Region
#Region "Control Layout Properties"
    ''' <summary>
    ''' OnPaint and RefreshImage pass this to PaintEntryPoint as the auto-size request.
    ''' </summary>
    Friend autoSize As Boolean = True   'Fits the control to the barcode
    Friend doPaintEnabled As Boolean = True
    ''' <summary>
    ''' While False, setters store values without invalidating, so several properties can be changed
    ''' and the caches stay stale. Setting it back to True invalidates once and repaints.
    ''' </summary>
    <Description("If true the barcode UI will be updated on each property change.")> _
    Public Property DoPaint() As Boolean
        Get
            Return doPaintEnabled
        End Get
        Set(ByVal Value As Boolean)
            doPaintEnabled = Value
            If doPaintEnabled Then imagesValid = False
        End Set
    End Property
    ''' <summary>
    ''' PaintEntryPoint starts drawing at the pixel equivalent of this margin plus any
    ''' PaintOnGraphics offset.
    ''' </summary>
    <Description("Margin between the left side of the controls drawing area and the beginning of the bar code.")> _
    Public Property LeftMarginCM() As Single
        Get
            Return inLeftMarginCM
        End Get
        Set(ByVal Value As Single)
            inLeftMarginCM = Value
            If doPaintEnabled Then imagesValid = False
        End Set
    End Property
    <Description("Margin between the top of controls drawing area and the top of the barcode.")> _
    Public Property TopMarginCM() As Single
        Get
            Return inTopMarginCM
        End Get
        Set(ByVal Value As Single)
            inTopMarginCM = Value
            If doPaintEnabled Then imagesValid = False
        End Set
    End Property
    <Description("Fit painting area with equal margin on all sides of the bar code.")> _
    Public Property FitControlToBarcode() As Boolean
        Get
            Return autoSize
        End Get
        Set(ByVal Value As Boolean)
            autoSize = Value
            If doPaintEnabled Then imagesValid = False
        End Set
    End Property
#End Region
#Region "Bar Code Specific Properties"
    <Description("The width of the bars in the bar code.  This is commonly called the X dimension.")> _
    Public Property XDimensionCM() As Single
        Get
            Return inXDimensionCM
        End Get
        Set(ByVal Value As Single)
            inXDimensionCM = Value
            If doPaintEnabled Then imagesValid = False
        End Set
    End Property
    ''' <summary>
    ''' Kept in its own field; this setter does not update XDimensionCM, nor does XDimensionCM
    ''' update this one.
    ''' </summary>
    <Description("The mils measured equivalent of XDimensionCM.")> _
    Public Property XDimensionMILS() As Single
        Get
            Return inXDimensionMILS
        End Get
        Set(ByVal Value As Single)
            inXDimensionMILS = Value
            If doPaintEnabled Then imagesValid = False
        End Set
    End Property
    <Description("Determines whether or not this barcode is a MacroPDF barcode. ")> _
    Public Property MacroPDFEnable() As Boolean
        Get
            Return bMacroPDFEnable
        End Get
        Set(ByVal Value As Boolean)
            bMacroPDFEnable = Value
            If doPaintEnabled Then imagesValid = False
        End Set
    End Property
    ''' <summary>
    ''' The setter stores the value as given and does not check the range stated in the description.
    ''' </summary>
    <Description("The MacroPDF Segment Index corresponding to this barcode.  Valid values are 0 to 99998")> _
    Public Property MacroPDFSegmentIndex() As Integer
        Get
            Return inMacroPDFSegmentIndex
        End Get
        Set(ByVal Value As Integer)
            inMacroPDFSegmentIndex = Value
            If doPaintEnabled Then imagesValid = False
        End Set
    End Property
    <Description("The MacroPDF File ID corresponding to this barcode.  Valid values are 0 to 899")> _
    Public Property MacroPDFFileID() As Integer
        Get
            Return inMacroPDFFileID
        End Get
        Set(ByVal Value As Integer)
            inMacroPDFFileID = Value
            If doPaintEnabled Then imagesValid = False
        End Set
    End Property
    <Description("Determines whether this MacroPDF barcode is the last in the series")> _
    Public Property MacroPDFLastSegment() As Boolean
        Get
            Return bMacroPDFLastSegment
        End Get
        Set(ByVal Value As Boolean)
            bMacroPDFLastSegment = Value
            If doPaintEnabled Then imagesValid = False
        End Set
    End Property
#End Region
#Region "PDF417 Properties"
    ''' <summary>
    ''' The row height of the symbol's cells is this multiple of the bar width.
    ''' </summary>
    <Description("The multiple of the XDimensionCM to produce the height of the cells that make up the barcode.")> _
    Public Overridable Property XtoYRatio() As Double
        Get
            Return inXtoYRatio
        End Get
        Set(ByVal Value As Double)
            inXtoYRatio = Value
            If doPaintEnabled Then imagesValid = False
        End Set
    End Property
    <Description("A truncated PDF417 symbol is more area efficient than normal PDF417. By selecting this option, the right hand side of the PDF417 is removed or truncated. This option should only be used in clean environments because zit is less immune to damage. ")> _
    Public Overridable Property Truncated() As Boolean
        Get
            Return MyBase.truncated
        End Get
        Set(ByVal Value As Boolean)
            MyBase.truncated = Value
            If doPaintEnabled Then imagesValid = False
        End Set
    End Property
    <Description("The number of rows in the PDF417 barcode.")> _
    Public Overridable Property PDFRows() As Integer
        Get
            Return inPDFRows
        End Get
        Set(ByVal Value As Integer)
            inPDFRows = Value
            If doPaintEnabled Then imagesValid = False
        End Set
    End Property
    '
    <Description("The number of columns in the PDF417 barcode.")> _
    Public Overridable Property PDFColumns() As Integer
        Get
            Return inPDFColumns
        End Get
        Set(ByVal Value As Integer)
            inPDFColumns = Value
            If doPaintEnabled Then imagesValid = False
        End Set
    End Property
    ''' <summary>
    ''' Stored as given, without range checking.
    ''' </summary>
    <Description("The level of error correction used to create the barcode.  This may be between 0 and 8")> _
    Public Overridable Property PDFErrorCorrectionLevel() As Integer
        Get
            Return inPDFErrorCorrectionLevel
        End Get
        Set(ByVal Value As Integer)
            inPDFErrorCorrectionLevel = Value
            If doPaintEnabled Then imagesValid = False
        End Set
    End Property
#End Region
#Region "PDF417 - Compaction Modes Property"
    <Description("The mode of compaction for the PDF417 barcode.")> _
    Public Overridable Property PDFMode() As PDF417Modes
        Get
            Return PDF417Mode
        End Get
        Set(ByVal Value As PDF417Modes)
            PDF417Mode = Value
            If doPaintEnabled Then imagesValid = False
        End Set
    End Property
#End Region
#Region "Private Functions"
    ''' <summary>
    ''' Reads a stored file time from the current user's registry and shows the modal demo dialog
    ''' when that time is at least one hour old, or is not earlier than now, and then records the
    ''' current time. A missing value converts to 0, which is far in the past, so the dialog shows.
    ''' Any registry failure also shows the dialog; a failure while writing the time back is
    ''' ignored.
    ''' </summary>
    Private Sub demoMessage()
        Dim demoVerTime, demoCurrTime As Long
        demoCurrTime = DateTime.Now.ToFileTime
        Dim keyUser As RegistryKey
        Try
            keyUser = Registry.CurrentUser.OpenSubKey("Software", True)
            keyUser.CreateSubKey("MidaDex.com\FormsControl")

            keyUser = Registry.CurrentUser.OpenSubKey("Software\MidaDex.com\FormsControl", True)
            demoVerTime = CLng(Fix(Convert.ToDouble(keyUser.GetValue("Demo Version"))))

            If (DateTime.FromFileTime(demoVerTime).AddHours(1) <= DateTime.FromFileTime(demoCurrTime)) OrElse DateTime.FromFileTime(demoVerTime) >= DateTime.FromFileTime(demoCurrTime) Then
                Dim demoFrm As New DemoForm.frmDemo
                demoFrm.ShowDialog()

                Try
                    keyUser = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software", True)
                    keyUser.CreateSubKey("MidaDex.com\FormsControl")

                    keyUser = Registry.CurrentUser.OpenSubKey("Software\MidaDex.com\FormsControl", True)
                    keyUser.SetValue("Demo Version", demoCurrTime)
                Catch
                End Try

            End If
        Catch
            Try
                Dim demoFrm As New DemoForm.frmDemo
                demoFrm.ShowDialog()
            Catch
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' A missing LastFreePopup value converts to DateTime.MinValue, which is earlier than today, so
    ''' the popup shows and today's date is written. An unparsable value lands in the Catch, which
    ''' also returns True.
    ''' </summary>
    Private Function showFreePopup() As Boolean
        'Code to limit number of popups to one per seats per day

        'The procedure does the following:
        '1. Reads the LastFreePopup value from the registry under HKCU\Software\MidaDex.com\LinearFormsControl
        '2. Compares the date value
        '   2.a If the date value is not yet today's date then
        '         return True and write the current date to the registry.
        '         This causes the popup to display once per DAY (per seat)
        '   2.b If the value is the same as today then don't show
        Try
            'Step 1 -------------------------------
            Dim currmtDate As DateTime = DateTime.Now
            Dim keyUser As RegistryKey

            keyUser = Registry.CurrentUser.OpenSubKey("Software", True)
            keyUser.CreateSubKey("MidaDex.com\LinearFormsControl")

            keyUser = Registry.CurrentUser.OpenSubKey("Software\MidaDex.com\LinearFormsControl", True)
            Dim currSeatString As String = DirectCast(keyUser.GetValue("LastFreePopup"), String)

            'Compare the date part only in the step that follows
            'Step 2.a -----------------------------
            If currmtDate.Date > Convert.ToDateTime(currSeatString).Date Then
                keyUser.SetValue("LastFreePopup", currmtDate)
                ' Step 2.b -----------------------------
                Return True   'Show the popup in this seat
            Else
                Return False     'Do not show the popup in this seat
            End If
        Catch
            'If cannot access registry then
            'go ahead and show the popup
            Return True
        End Try
    End Function
#End Region
#Region "Protected Overridable Methods"
    ''' <summary>
    ''' Paints the control at the screen's horizontal DPI, then resizes the client area to the
    ''' freshly computed canvas, so that resizing must follow the paint.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As System.Drawing.Graphics
        g = e.Graphics
        g.PageUnit = GraphicsUnit.Pixel
        g.PageScale = 1
        PaintEntryPoint(g, g.DpiX, autoSize, False)
        SizeControlArea(g)
        MyBase.OnPaint(e)
    End Sub
    ''' <summary>
    ''' Creates a new encoder on every call; derived classes can override this to change the
    ''' encoding.
    ''' </summary>
    Protected Friend Overridable Function DTEncodePDF417(ByVal UserData As String) As String
        Dim enc As PDF417Encoder = New PDF417Encoder()
        Return enc.DTEncodePDF417(UserData)
    End Function
#End Region
#Region "Public Methods"
    ''' <summary>
    ''' Produces the font-encoded string for the given options without touching the control's
    ''' visible settings. It saves the settings, applies the arguments, appends the demo marker
    ''' through appDemo, and applies tilde processing if requested. It then runs PaintPDF417 with no
    ''' Graphics and takes its result from DTEncodePDF417, before restoring the saved settings. The
    ''' assignments go through property setters, so while DoPaint is on each one clears imagesValid
    ''' and can repaint the control.
    ''' </summary>
    Public Function FontEncoder(ByVal DataToEncode As String, ByVal EccLevel As Integer, ByVal NumColumns As Integer, ByVal NumRows As Integer, ByVal Truncate As Boolean, ByVal PDFMode As PDF417Modes, ByVal ApplyTilde As Boolean) As String
        Dim prevPDFErrorCorrectionLevel As Integer = PDFErrorCorrectionLevel
        Dim prevPDFColumns As Integer = PDFColumns
        Dim prevPDFRows As Integer = PDFRows
        Dim prevTruncated As Boolean = MyBase.truncated
        Dim prevPDFMode As PDF417Modes = PDF417Mode
        Dim prevApplyTilde As Boolean = MyBase.applyTilde
        Dim prevUserData As String = UserData

        PDF_ECLevel = EccLevel
        PDFErrorCorrectionLevel = EccLevel
        PDFColumns = NumColumns
        PDFRows = NumRows
        MyBase.truncated = Truncate
        PDF417Mode = PDFMode
        MyBase.applyTilde = ApplyTilde
        DataToEncode = appDemo.appendDemo(DataToEncode)
        UserData = DataToEncode
        'Process Tilde Character
        If MyBase.applyTilde = True Then
            UserData = ProcessTilde()
        Else
            UserData = DataToEncode
        End If
        Dim result As String = ""
        privDoPaint = True
        ' PaintPDF417 receives Nothing here, so only its encoding work matters; its return value
        ' is replaced by the DTEncodePDF417 result on the next line.
        Dim g As Graphics = Nothing ' We use the Graphics null here
        'because we're going to use the value of the return (result)
        'in order to create the string and thus have no need to paint
        'on the graphics object itself
        result = Me.PaintPDF417(g)
        result = DTEncodePDF417(UserData)

        privDoPaint = True

        PDFErrorCorrectionLevel = prevPDFErrorCorrectionLevel
        PDFColumns = prevPDFColumns
        PDFRows = prevPDFRows
        MyBase.truncated = prevTruncated
        PDF417Mode = prevPDFMode
        MyBase.applyTilde = prevApplyTilde
        UserData = prevUserData

        Return result
    End Function
    ''' <summary>
    ''' Sets MacroPDF mode and the segment fields, calls FontEncoder with the remaining arguments,
    ''' and then restores the previous MacroPDF fields.
    ''' </summary>
    Public Function fontEncodeMacroPDF(ByVal DataToEncode As String, ByVal EccLevel As Integer, ByVal NumColumns As Integer, ByVal NumRows As Integer, ByVal Truncate As Boolean, ByVal Mode As PDF417Modes, ByVal ApplyTilde As Boolean, ByVal MacroSegIndex As Integer, ByVal MacroFileId As Integer, ByVal MacroLastIndex As Boolean) As String
        Dim prevbMacroPDFEnable As Boolean = bMacroPDFEnable
        Dim previnMacroPDFSegmentIndex As Integer = MacroPDFSegmentIndex
        Dim prevbMacroPDFLastSegment As Boolean = bMacroPDFLastSegment
        Dim previnMacroPDFFileID As Integer = MacroPDFFileID
        bMacroPDFEnable = True
        MacroPDFSegmentIndex = MacroSegIndex
        bMacroPDFLastSegment = MacroLastIndex
        MacroPDFFileID = MacroFileId
        Dim s As String = FontEncoder(DataToEncode, EccLevel, NumColumns, NumRows, Truncate, Mode, ApplyTilde)
        bMacroPDFEnable = prevbMacroPDFEnable
        MacroPDFSegmentIndex = previnMacroPDFSegmentIndex
        bMacroPDFLastSegment = prevbMacroPDFLastSegment
        MacroPDFFileID = previnMacroPDFFileID
        Return s
    End Function
    ''' <summary>
    ''' Opens the same dialog with centimetre units.
    ''' </summary>
    Public Sub ShowPropertiesDialogBox()
        'show property dialog box using the default cm units
        ShowPropertiesDialogBox(PropertyPage.supportedUnits.cm)
    End Sub
    ''' <summary>
    ''' The dialog is shown and then disposed within this call.
    ''' </summary>
    Public Sub ShowPropertiesDialogBox(ByVal units As PropertyPage.supportedUnits)
        Dim frmb As New PropertyPage.frmBarcodeProperties(Me, True)
        frmb.showPropertyDialogBox(units)
        frmb.Dispose()
    End Sub
#End Region
#Region "Boilerplate Windows Form Designer Code"
    ''' <summary>
    ''' Designer constructor. It runs the demo check, which can show a modal dialog during
    ''' construction, then enables transparent backgrounds before the colours are set. InitBlock
    ''' then seeds the resolution from the screen.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        demoMessage()

        ' The control's style bits must be adjusted to indicate that 
        ' this control supports a transparent background color.
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)

        'Initialize default bar code settings
        ForeColor = Drawing.Color.Black
        BackColor = Drawing.Color.White


        Call InitBlock()

    End Sub
    ''' <summary>
    ''' Constructor for off-screen use. It skips InitializeComponent and sets invisibleInstance
    ''' last, so invalidations during InitBlock can still repaint; later ones do not.
    ''' </summary>
    Public Sub New(ByVal InvisibleInstance As Boolean)
        MyBase.New()
        demoMessage()

        ' The control's style bits must be adjusted to indicate that 
        ' this control supports a transparent background color.
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)

        'Initialize default bar code settings
        ForeColor = Drawing.Color.Black
        BackColor = Drawing.Color.White


        Call InitBlock()

        'Set invisible instance after initialize block
        Me.invisibleInstance = True
    End Sub
    Private Sub PDF417Barcode_Load(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Seeds currentResolution and displayResolution from the screen's DPI. Because this assigns
    ''' myresolution directly, the lazy branch in the currentResolution getter is not taken
    ''' afterward unless -1 is assigned again.
    ''' </summary>
    Private Sub InitBlock()
        ForeColor = Drawing.Color.Black
        BackColor = Drawing.Color.White
        BackColor = Drawing.Color.White
        Dim g As Graphics = Me.CreateGraphics
        Dim dpi As Single = g.DpiX
        g.Dispose()
        g = Nothing
        currentResolution = dpi
        displayResolution = dpi / 2.54 '(in Centimeters)
    End Sub

#End Region
    Private privIsDemo As Boolean = True

    ''' <summary>
    ''' FontEncoder uses this to append the demo marker to the data before encoding.
    ''' </summary>
    Private appDemo As New AppendDemo

End Class
#End Region
#Region "CanvasSizes class"
''' <summary>
''' Mutable pair of Single values; neither setter validates or constrains its input.
''' </summary>
Friend Class CanvasSizes
    Friend Sub New()
    End Sub
    Private mWidth As Single
    Friend Property Width() As Single
        Get
            Return mWidth
        End Get
        Set(ByVal Value As Single)
            mWidth = Value
        End Set
    End Property
    Private mHeight As Single
    Friend Property Height() As Single
        Get
            Return mHeight
        End Get
        Set(ByVal Value As Single)
            mHeight = Value
        End Set
    End Property
End Class
#End Region
End Namespace
