' A Windows Forms control that draws an Aztec matrix barcode on its surface and also produces it
' as a device-dependent enhanced metafile, a fixed 96-DPI metafile or a bitmap. Nearly every
' public property writes its value into base-class state and, while DoPaint is on, clears the
' three image-valid flags together; that repaints a visible control and forces each cached image
' to be rebuilt the next time it is read. All drawing goes through PaintEntryPoint, which derives
' the layout sizes for a DPI, encodes the data into a module matrix, then fills the background,
' rotates, and draws the captions, the matrix and the demo mark. The Resolution mode (printer,
' screen or custom) decides the DPI that CurrentResolution reports, and printer DPI is read from a
' measurement Graphics of the named or default printer. Both constructors first run a demo dialog
' that is gated by a timestamp kept in the current user's registry.
#Region "Imports"

Imports System.Text
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.IO

Imports Microsoft.Win32
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing

#End Region

#Region "Private Classes"
Namespace Windows.Forms.AztecBarcode
''' <summary>
''' Mutable width and height pair; both values start at zero and are stored exactly as set.
''' </summary>
Friend Class CanvasSizes
#Region "Sizes"
    Private mWidth As Single = 0
    Private mHeight As Single = 0

    Friend Sub New()
    End Sub

    Friend Property Width() As Single
        Get
            Width = mWidth
        End Get
        Set(ByVal Value As Single)
            mWidth = Value
        End Set
    End Property

    Friend Property Height() As Single
        Get
            Height = mHeight
        End Get
        Set(ByVal Value As Single)
            mHeight = Value
        End Set
    End Property

#End Region
End Class

<ToolboxBitmap(GetType(AztecBarcode)), ToolboxItem(True)> _
Partial Public Class AztecBarcode
    Inherits CalculateSizePaint

    ''' <summary>
    ''' Cached metafile behind Picture, recorded against the printer or the screen depending on the
    ''' Resolution mode.
    ''' </summary>
    Private mPicture As Metafile
    ''' <summary>
    ''' Cached metafile behind IndependentEMF, always painted at 96 DPI.
    ''' </summary>
    Private mIndependentEMF As Metafile

    ''' <summary>
    ''' One validity flag per cached image; imagesValid reads and writes all three at once.
    ''' </summary>
    Private bIndependentEMFValid As Boolean = False
    Private bPictureValid As Boolean = False
    Private bBMPPictureValid As Boolean = False
    ''' <summary>
    ''' -1 means not yet resolved; the CurrentResolution getter fills it lazily for the current
    ''' mode.
    ''' </summary>
    Private myresolution As Single = -1.0F
    Friend printerGraphicsValid As Boolean = False
    Friend UserResolution As Resolutions = Resolutions.Printer
    Friend mPrinterGraphics As Graphics = Nothing
    ''' <summary>
    ''' Fallback DPI that is also the last printer X resolution seen; RefreshPrinterDPI compares
    ''' against it to detect a change.
    ''' </summary>
    Friend DefaultPrinterResolution As Single = 600.0F
    ''' <summary>
    ''' Empty means the default printer is used for DPI and measurement graphics.
    ''' </summary>
    Friend mResolutionPrinterToUse As String = ""
    Friend mBmpPicture As Bitmap = Nothing
    Friend invisibleInstance As Boolean = False
    ''' <summary>
    ''' Pixels per centimetre; the start value is 96 DPI divided by 2.54, giving 37.795277.
    ''' </summary>
    Friend displayResolution As Single = 37.795277F
    Friend autoSize As Boolean = True
    Friend mDoPaint As Boolean = True
    ''' <summary>
    ''' True only while PaintOnGraphics runs, so PaintEntryPoint leaves the caller's existing
    ''' drawing in place.
    ''' </summary>
    Friend doNotClearGraphics As Boolean = False
    Private mIsDemo As Boolean = True

    ''' <summary>
    ''' True only when all three images are valid. Writing False also refreshes a visible, normal
    ''' instance, so every property change that invalidates shows up on screen at once.
    ''' </summary>
    Friend Property imagesValid() As Boolean
        Get
            Return bPictureValid AndAlso bIndependentEMFValid AndAlso bBMPPictureValid
        End Get
        Set(ByVal Value As Boolean)
            bPictureValid = Value
            bIndependentEMFValid = Value
            bBMPPictureValid = Value
            If Not Value AndAlso Me.Visible AndAlso Not invisibleInstance Then
                Me.Refresh()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Lazily resolves the DPI on first read. Printer mode gets it from RefreshPrinterDPI; if that
    ''' fails inside its own Try the value stays -1 and -1 is returned. Screen mode reads DpiX and
    ''' also updates displayResolution, e.g. 96 DPI gives 37.795 px/cm. Custom mode falls back to
    ''' 96. InitBlock sets a real value during construction, so this branch runs only after the
    ''' value is set back to -1.
    ''' </summary>
    Friend Property CurrentResolution() As Single
        Get
            Dim GR As Graphics
            Dim screenDpi As Single

            If myresolution = -1.0F Then
                If UserResolution = Resolutions.Printer Then
                    RefreshPrinterDPI()
                ElseIf UserResolution = Resolutions.Screen Then
                    GR = Me.CreateGraphics
                    screenDpi = GR.DpiX
                    GR.Dispose()
                    displayResolution = screenDpi / 2.54F
                    myresolution = screenDpi
                ElseIf UserResolution = Resolutions.Custom Then
                    myresolution = 96.0F
                End If
            End If
            Return myresolution
        End Get
        Set(ByVal Value As Single)
            myresolution = Value
        End Set
    End Property

    ''' <summary>
    ''' The demo dialog runs before any setup, then colours are set and InitBlock seeds the
    ''' resolution from the screen.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        'Show the Demo Message
        demoMessage()

        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        ForeColor = Color.Black
        BackColor = Color.White
        InitBlock()
    End Sub

    ''' <summary>
    ''' Sets invisibleInstance to True after InitBlock, so later invalidations on this instance
    ''' never call Refresh.
    ''' </summary>
    Sub New(ByVal InvisibleInstance As Boolean)
        'Show the Demo Message
        demoMessage()

        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        ForeColor = Color.Black
        BackColor = Color.White
        InitBlock()
        Me.invisibleInstance = True
    End Sub

    Private Sub AztecBarcode_Load(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Seeds both resolution fields from the screen DPI of a throwaway Graphics; e.g. 120 DPI gives
    ''' CurrentResolution 120 and displayResolution 47.24 px/cm.
    ''' </summary>
    Private Sub InitBlock()
        Dim GR As System.Drawing.Graphics
        Dim resolution As Single

        ForeColor = Color.Black
        BackColor = Color.White
        BackColor = Color.White
        GR = Me.CreateGraphics
        resolution = GR.DpiX
        GR.Dispose()
        GR = Nothing
        Me.CurrentResolution = resolution
        displayResolution = resolution / 2.54F
    End Sub

    ''' <summary>
    ''' ClientSize follows the canvas, with width and height swapped at 90 and 270 degrees so the
    ''' rotated drawing fits; e.g. a 200 by 80 canvas at 90 degrees gives an 80 by 200 client area.
    ''' Fix truncates, so 199.7 becomes 199.
    ''' </summary>
    Friend Sub SizeControlArea(ByVal grfx As Graphics)
        Dim areaSize As New Size(0, 0)

        If MyBase.rotationAngle = RotationAngles.Zero_Degrees _
            OrElse MyBase.rotationAngle = RotationAngles.One_Hundred_Eighty_Degrees Then
            areaSize.Width = CInt(Fix(CanvasSize.Width))
            areaSize.Height = CInt(Fix(CanvasSize.Height))
        Else
            areaSize.Width = CInt(Fix(CanvasSize.Height))
            areaSize.Height = CInt(Fix(CanvasSize.Width))
        End If
        Me.ClientSize = areaSize
    End Sub

    ''' <summary>
    ''' In Printer mode the metafile uses the printer measurement graphics as its reference device,
    ''' so its frame matches printer DPI. Otherwise the control's screen surface is used. The
    ''' previous mPicture is disposed first. If printer graphics cannot be obtained, the method
    ''' returns without building, and mPicture stays Nothing.
    ''' </summary>
    Friend Sub CreateImageObject()
        If mPicture IsNot Nothing Then mPicture.Dispose()
        mPicture = Nothing
        Dim GR As Graphics = Nothing
        Dim stream As MemoryStream = Nothing
        Dim emf As Metafile = Nothing
        Dim hdc As IntPtr

        If UserResolution = Resolutions.Printer Then
            Try
                If mPrinterGraphics Is Nothing Then RefreshPrinterDPI()
                ' The HDC only supplies the reference device for the metafile; it is released
                ' right after, because a Graphics cannot be used while its HDC is held.
                hdc = mPrinterGraphics.GetHdc()
                stream = New MemoryStream()
                emf = New Metafile(stream, hdc)
                mPrinterGraphics.ReleaseHdc(hdc)
            Catch
                Return
            End Try
        Else
            GR = Me.CreateGraphics
            GR.PageUnit = GraphicsUnit.Pixel
            GR.PageScale = 1
            hdc = GR.GetHdc()
            stream = New MemoryStream()
            emf = New Metafile(stream, hdc)
            GR.ReleaseHdc(hdc)
            GR.Dispose()
        End If

        ' Drawing records into the metafile through a Graphics created from it, in pixel units at
        ' CurrentResolution.
        GR = Graphics.FromImage(emf)
        GR.PageUnit = GraphicsUnit.Pixel
        GR.PageScale = 1
        If backgroundColor <> Color.Transparent Then GR.Clear(backgroundColor)
        PaintEntryPoint(GR, CurrentResolution, False, True)
        GR.Dispose()
        GR = Nothing
        ' GDI+ completes the recording only when its Graphics is disposed, which is why the
        ' dispose comes before the clone; the clone is kept and the original is released.
        mPicture = CType(emf.Clone(), Metafile)
        emf.Dispose()
        stream = Nothing
        emf = Nothing
        GC.Collect()
    End Sub

    ''' <summary>
    ''' Always painted at 96 DPI, whatever the Resolution setting is, so the output depends only on
    ''' the user-chosen dimensions. If the first CreateGraphics throws, one retry is made, and a
    ''' second failure propagates to the caller. The previous mIndependentEMF is disposed first.
    ''' </summary>
    Friend Sub CreateIndependentEMF()
        If mIndependentEMF IsNot Nothing Then mIndependentEMF.Dispose()
        mIndependentEMF = Nothing
        Dim GR As Graphics = Nothing

        Try
            GR = Me.CreateGraphics
        Catch ex As Exception
            GR = Me.CreateGraphics
        End Try
        ' The reference Graphics is switched to inches before its HDC is taken, while the
        ' recording Graphics below uses pixels.
        GR.PageUnit = GraphicsUnit.Inch
        GR.PageScale = 1
        Dim hdc As IntPtr = GR.GetHdc()
        Dim stream As New MemoryStream()
        Dim emf As New Metafile(stream, hdc)
        GR.ReleaseHdc(hdc)
        GR.Dispose()

        GR = Graphics.FromImage(emf)
        GR.PageUnit = GraphicsUnit.Pixel
        GR.PageScale = 1
        If backgroundColor <> Color.Transparent Then GR.Clear(backgroundColor)
        ' PaintEntryPoint applies the rotation to the Graphics transform, so the transform is
        ' saved and put back before disposal.
        Dim savedTransform As Matrix = GR.Transform
        PaintEntryPoint(GR, 96, False, True)
        GR.Transform = savedTransform
        GR.Dispose()
        ' Unlike CreateImageObject, the recorded metafile itself is cached rather than a clone.
        mIndependentEMF = emf
        stream = Nothing
        emf = Nothing
    End Sub

    ''' <summary>
    ''' Draws straight onto the control surface at screen DPI with autosize, without touching any
    ''' cached image; the next OnPaint redraws it normally.
    ''' </summary>
    Public Sub RefreshImage()
        Dim GR As Graphics = Me.CreateGraphics
        GR.PageUnit = GraphicsUnit.Pixel
        GR.PageScale = 1
        PaintEntryPoint(GR, GR.DpiX, autoSize, True)
        GR.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the barcode onto a caller's Graphics at an offset. The offset is mapped into the
    ''' rotated frame PaintEntryPoint draws in; e.g. at 90 degrees a request of (10, 20) is stored
    ''' as mXOffset 20 and mYOffset -10.
    ''' </summary>
    Public Sub PaintOnGraphics(ByVal grfx As Graphics, ByVal xOffset As Single, ByVal yOffset As Single)
        Dim previousUnit As GraphicsUnit
        Dim previousResolution As Single

        If MyBase.rotationAngle = RotationAngles.Zero_Degrees Then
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

        ' Page unit, resolution and the clear flag are saved, changed for the paint, and restored
        ' afterwards. ResetTransform removes the rotation, but it also discards any transform the
        ' caller had set before the call.
        doNotClearGraphics = True
        previousUnit = grfx.PageUnit
        grfx.PageUnit = GraphicsUnit.Pixel
        previousResolution = CurrentResolution
        CurrentResolution = grfx.DpiX / 2.54F
        PaintEntryPoint(grfx, grfx.DpiX, False, True)
        grfx.ResetTransform()
        CurrentResolution = previousResolution
        doNotClearGraphics = False
        grfx.PageUnit = previousUnit
        ' Offsets go back to zero so later control paints and image builds start at the origin.
        mXOffset = 0
        mYOffset = 0
    End Sub

    ''' <summary>
    ''' Rebuilds the metafile before saving. Any exception gives False, including the case where
    ''' printer graphics could not be obtained and mPicture is Nothing.
    ''' </summary>
    Public Function SaveMetafile(ByVal FileNameAndPath As String) As Boolean
        Try
            CreateImageObject()
            mPicture.Save(FileNameAndPath)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the 96-DPI metafile and saves it; any failure, including the retried
    ''' CreateGraphics, gives False.
    ''' </summary>
    Public Function SaveIndependentEMF(ByVal FileNameAndPath As String) As Boolean
        Try
            CreateIndependentEMF()
            mIndependentEMF.Save(FileNameAndPath)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function SaveImageAs(ByVal FileNameAndPath As String, ByVal imageFmt As ImageFormat) As Boolean
        ' CreateBitmap runs outside the Try, so a failure while building the bitmap propagates
        ' instead of returning False.
        CreateBitmap()
        Try
            Dim transparentColor As Color
            Dim encoders As ImageCodecInfo()
            Dim quality As Integer
            Dim encoderParams As EncoderParameters
            Dim qualityParam As EncoderParameter

            ' With a transparent background, the colour found at pixel (1, 1) is made transparent
            ' wherever it appears in the bitmap.
            If backgroundColor = Color.Transparent Then
                transparentColor = mBmpPicture.GetPixel(1, 1)
                mBmpPicture.MakeTransparent(transparentColor)
            End If

            ' Formats are matched by reference, so the caller must pass the shared
            ' ImageFormat.Jpeg or ImageFormat.Bmp instances for these branches to apply. JPEG
            ' output is written at quality 100.
            If imageFmt Is ImageFormat.Jpeg Then
                encoders = ImageCodecInfo.GetImageEncoders()
                quality = 100
                encoderParams = New EncoderParameters()
                qualityParam = New EncoderParameter(System.Drawing.Imaging.Encoder.Quality, CLng(quality))
                encoderParams.Param(0) = qualityParam
                mBmpPicture.Save(FileNameAndPath, encoders(1), encoderParams)
            Else
                ' The 1-bit conversion applies only to BMP output and replaces the cached bitmap
                ' with the converted one.
                If imageFmt Is ImageFormat.Bmp AndAlso MyBase.oneBitPerPixelImage Then
                    mBmpPicture = OneBitPerPixel(mBmpPicture)
                End If
                mBmpPicture.Save(FileNameAndPath, imageFmt)
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Brings the printer DPI and measurement graphics up to date for the named printer, or for the
    ''' default printer when no name is set. On the default path, work is done only when the
    ''' reported X resolution differs from the stored one. For example, a stored 600 with a printer
    ''' reporting 1200 stores 1200, recreates the graphics, sets the resolution and invalidates the
    ''' images.
    ''' </summary>
    Public Sub RefreshPrinterDPI()
        Try
            Dim pageSet As New PageSettings()
            Dim printerRes As PrinterResolution
            Dim previousPrinter As String

            If mResolutionPrinterToUse = "" Then
                printerRes = pageSet.PrinterResolution
                If DefaultPrinterResolution <> printerRes.X Then
                    DefaultPrinterResolution = printerRes.X
                    If DefaultPrinterResolution > 0 Then
                        CurrentResolution = DefaultPrinterResolution
                        If mPrinterGraphics IsNot Nothing Then
                            mPrinterGraphics.Dispose()
                            mPrinterGraphics = Nothing
                        End If
                        mPrinterGraphics = pageSet.PrinterSettings.CreateMeasurementGraphics()
                    Else
                        ' A non-positive reported resolution falls back to 600 and leaves no new
                        ' measurement graphics.
                        CurrentResolution = 600
                    End If
                    If mDoPaint Then imagesValid = False
                Else
                    ' Unchanged resolution: only makes sure a measurement Graphics exists and
                    ' re-applies the stored DPI.
                    If mPrinterGraphics Is Nothing Then
                        mPrinterGraphics = pageSet.PrinterSettings.CreateMeasurementGraphics()
                    End If
                    CurrentResolution = If(DefaultPrinterResolution > 0, DefaultPrinterResolution, 600.0F)
                End If
            Else
                previousPrinter = pageSet.PrinterSettings.PrinterName
                Try
                    pageSet.PrinterSettings.PrinterName = mResolutionPrinterToUse
                    ' An invalid printer name reverts to the previous printer and keeps the old
                    ' measurement graphics, but the DPI is still read from whichever printer is
                    ' now selected.
                    If Not pageSet.PrinterSettings.IsValid Then
                        pageSet.PrinterSettings.PrinterName = previousPrinter
                    Else
                        If mPrinterGraphics IsNot Nothing Then
                            mPrinterGraphics.Dispose()
                            mPrinterGraphics = Nothing
                        End If
                        mPrinterGraphics = pageSet.PrinterSettings.CreateMeasurementGraphics()
                    End If
                    printerRes = pageSet.PrinterResolution
                    DefaultPrinterResolution = printerRes.X
                    CurrentResolution = If(DefaultPrinterResolution > 0, DefaultPrinterResolution, 600.0F)
                Catch
                    pageSet.PrinterSettings.PrinterName = previousPrinter
                    printerRes = pageSet.PrinterResolution
                    DefaultPrinterResolution = printerRes.X
                    CurrentResolution = If(DefaultPrinterResolution > 0, DefaultPrinterResolution, 600.0F)
                End Try
                If mDoPaint Then imagesValid = False
            End If
            pageSet = Nothing
            printerRes = Nothing
        Catch ex As Exception
            ' An outer failure sets only the stored DPI to 600; CurrentResolution is left as it
            ' was.
            DefaultPrinterResolution = 600
        End Try
    End Sub

    ''' <summary>
    ''' The single drawing routine for the screen, metafiles, bitmaps and foreign Graphics. Layout
    ''' sizes are derived before the caption font is set, and both happen before the empty-data
    ''' check. With no data, or when encoding returns Nothing, the surface keeps only the background
    ''' clear.
    ''' </summary>
    Private Sub PaintEntryPoint(ByVal grfx As Graphics, ByVal dpi As Single, ByVal DoAutoSize As Boolean, ByVal IsImageObject As Boolean)
        Dim pixelsPerCM As Single
        Dim barcodeMatrix As Integer()()

        ' No clear when the background is transparent or the caller's drawing must be kept.
        If backgroundColor <> Color.Transparent AndAlso Not doNotClearGraphics Then grfx.Clear(backgroundColor)

        ' A DPI of zero switches the layout to inch-based sizes; otherwise e.g. 600 DPI gives
        ' 236.22 pixels per centimetre.
        If dpi <> 0 Then
            pixelsPerCM = dpi / 2.54F
            CalculateSizesPixels(pixelsPerCM)
        Else
            CalculateSizesInches()
        End If

        SetCaptionFont(grfx, dpi)
        If UserData.Length = 0 Then Return

        barcodeMatrix = EncodeMatrix()
        If barcodeMatrix Is Nothing Then Return

        CalculateCanvasSize(grfx)

        ' Only image builds get an explicit background rectangle. Its origin and size follow the
        ' same rotation mapping as PaintOnGraphics, with width and height swapped at 90 and 270
        ' degrees.
        If IsImageObject AndAlso backgroundColor <> Color.Transparent Then
            Using bgBrush As New SolidBrush(backgroundColor)
                If MyBase.rotationAngle = RotationAngles.Zero_Degrees Then
                    grfx.FillRectangle(bgBrush, mXOffset, mYOffset, CanvasSize.Width, CanvasSize.Height)
                ElseIf MyBase.rotationAngle = RotationAngles.One_Hundred_Eighty_Degrees Then
                    grfx.FillRectangle(bgBrush, -mXOffset, -mYOffset, CanvasSize.Width, CanvasSize.Height)
                ElseIf MyBase.rotationAngle = RotationAngles.Ninety_Degrees Then
                    grfx.FillRectangle(bgBrush, -mYOffset, mXOffset, CanvasSize.Height, CanvasSize.Width)
                ElseIf MyBase.rotationAngle = RotationAngles.Two_Hundred_Seventy_Degrees Then
                    grfx.FillRectangle(bgBrush, mYOffset, -mXOffset, CanvasSize.Height, CanvasSize.Width)
                End If
            End Using
        End If

        ' The rotation is applied after the background fill, so the captions, the matrix and the
        ' demo mark are all drawn rotated.
        RotateTheImage(grfx)
        If MyBase.captionAbove <> "" Then
            DrawTopCaption(grfx)
        End If
        PaintMatrixBarcode(grfx, barcodeMatrix, True)
        If MyBase.captionBelow <> "" Then
            DrawBottomCaption(grfx)
        End If
        PaintDemo(grfx, dpi)
    End Sub

    ''' <summary>
    ''' The base class builds the bitmap at the current DPI truncated to an integer, e.g. 600.7
    ''' becomes 600.
    ''' </summary>
    Private Overloads Sub CreateBitmap()
        mBmpPicture = MyBase.CreateBitmap(mBmpPicture, CInt(Fix(CurrentResolution)))
    End Sub

    ''' <summary>
    ''' Returns True at most once per calendar day, storing today in the current user's registry
    ''' when it does. A missing value converts to the minimum date and so gives True; an unreadable
    ''' value throws and gives True without storing.
    ''' </summary>
    Private Function showFreePopup() As Boolean
        ' This version allows the popup to display once a day
        Try

            Dim objSubKey As RegistryKey
            'Get Current Date
            Dim CurrentDateAndTime As Date = Date.Now

            objSubKey = Registry.CurrentUser.OpenSubKey("Software", True)
            objSubKey.CreateSubKey("MidaDex.com\LinearFormsControl")
            objSubKey = Registry.CurrentUser.OpenSubKey("Software\MidaDex.com\LinearFormsControl", True)
            Dim formsRegistry As String = objSubKey.GetValue("LastFreePopup")

            If CurrentDateAndTime.Date > Convert.ToDateTime(formsRegistry).Date Then
                'Add the current date to the registry
                objSubKey.SetValue("LastFreePopup", CurrentDateAndTime)
                Return True
            Else
                Return False
            End If
        Catch
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Paint method called when the control is displayed.
    ''' </summary>
    Protected Overrides Sub OnPaint(e As System.Windows.Forms.PaintEventArgs)
        Dim g As Graphics

        g = e.Graphics
        g.PageUnit = GraphicsUnit.Pixel
        g.PageScale = 1
        ' Screen paints pass False for the image flag, so the surface is cleared but no background
        ' rectangle is filled.
        PaintEntryPoint(g, g.DpiX, autoSize, False)
        ' The client area is resized from the canvas computed during this paint.
        SizeControlArea(g)
        g = Nothing
    End Sub

    Public Function FontEncode(ByVal DataToEncode As String _
                               , ByVal ProcessTilde As Boolean _
                               , ByVal ErrorCorrectionLevel As Integer _
                               , ByVal ReadIntialization As Boolean) As String
        ' Returns the encoded text from the base class without touching the control's own
        ' properties or images.
        Return MyBase.FontEncodeAztec(DataToEncode, _
                                  ProcessTilde, _
                                  ErrorCorrectionLevel, _
                                  ReadIntialization)
    End Function

    Public Sub ShowPropertiesDialogBox()
        ShowPropertiesDialogBox(PropertyPage.supportedUnits.cm)
    End Sub

    Public Sub ShowPropertiesDialogBox(ByVal units As PropertyPage.supportedUnits)
        ' The dialog is bound to this control and is disposed once showPropertyDialogBox returns.
        Dim pDialog As New PropertyPage.frmBarcodeProperties(Me, True)

        pDialog.showPropertyDialogBox(units)
        pDialog.Dispose()
    End Sub

#Region "Public Properties"

    Public Property ResolutionPrinterToUse() As String
        Get
            Return mResolutionPrinterToUse

        End Get
        Set(ByVal Value As String)
            ' Only a real change has an effect. The new printer is read the next time
            ' RefreshPrinterDPI runs, and images are invalidated even while DoPaint is off.
            If mResolutionPrinterToUse <> Value Then
                mResolutionPrinterToUse = Value
                printerGraphicsValid = False
                imagesValid = False
            End If
        End Set
    End Property

    <Description("Integer that determines the specific resolution, in DPI, to use when displaying the barcode.")> _
    Public Property ResolutionCustomDPI() As Single
        Get
            ' Truncated to two decimals, e.g. 96.4567 reads as 96.45.
            ResolutionCustomDPI = CInt(Fix(CurrentResolution * 100)) / 100.0F
        End Get
        Set(ByVal Value As Single)
            Dim prevResolution As Single = CurrentResolution

            ' In Printer or Screen mode the written value is dropped and the previous DPI is put
            ' back; only Custom mode accepts it.
            If UserResolution = Resolutions.Printer _
                Or UserResolution = Resolutions.Screen Then

                CurrentResolution = prevResolution

            ElseIf UserResolution = Resolutions.Custom Then
                Try
                    CurrentResolution = Value
                Catch
                    CurrentResolution = prevResolution
                End Try
            End If

            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only a change of mode has an effect. Printer mode reads the printer DPI, Screen mode
    ''' re-reads the screen DPI, and Custom mode keeps the current DPI unless it is still the -1
    ''' sentinel, which becomes 96.
    ''' </summary>
    <Description("Determines what value to use for resolution.  Screen = Display Resolution, Printer = Default Printer Resolution, Custom = Setting in ResolutionCustomDPI.")> _
    Public Shadows Property Resolution() As Resolutions
        Get
            Resolution = UserResolution
        End Get
        Set(ByVal Value As Resolutions)
            Dim invalidateImages As Boolean = False
            Dim GR As System.Drawing.Graphics
            Dim screenDpi As Single

            If Value = Resolutions.Printer _
                AndAlso UserResolution <> Resolutions.Printer Then

                invalidateImages = True
                UserResolution = Value
                RefreshPrinterDPI()

            ElseIf Value = Resolutions.Screen Then

                If UserResolution <> Resolutions.Screen Then
                    invalidateImages = True
                    UserResolution = Value

                    GR = Me.CreateGraphics
                    screenDpi = GR.DpiX
                    GR.Dispose()
                    displayResolution = screenDpi / 2.54F
                    Me.CurrentResolution = screenDpi
                End If

            ElseIf Value = Resolutions.Custom Then

                If UserResolution <> Resolutions.Custom Then
                    invalidateImages = True
                    UserResolution = Value
                    If Me.CurrentResolution = -1 Then
                        Me.CurrentResolution = 96
                    End If
                End If
            End If

            If mDoPaint AndAlso invalidateImages Then
                imagesValid = False
            End If

        End Set
    End Property

    ''' <summary>
    ''' An empty string makes PaintEntryPoint stop before any barcode or caption is drawn.
    ''' </summary>
    <Description("A string representation of the data that will be encoded into the barcode.")> _
    <System.ComponentModel.Bindable(True)> _
    Public Shadows Property DataToEncode() As String
        Get
            DataToEncode = UserData
        End Get
        Set(ByVal Value As String)
            UserData = Value
            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rebuilt when invalid or Nothing. The flag is set even when CreateImageObject gave up, so
    ''' Nothing can be returned, and the Nothing check retries on the next read.
    ''' </summary>
    <Description("Control generated Windows Enhanced Metafile of the barcode.")> _
    Public Shadows ReadOnly Property Picture() As Metafile
        Get
            If bPictureValid = False OrElse mPicture Is Nothing Then
                CreateImageObject()
                bPictureValid = True
            End If


            Picture = mPicture
        End Get
    End Property

    ''' <summary>
    ''' Unlike Picture, a failure while building propagates from the getter.
    ''' </summary>
    <Description("Control generated Windows Enhanced Metafile based strictly on the sizes selected by the user.")> _
    Public ReadOnly Property IndependentEMF As Metafile
        Get
            If Not bIndependentEMFValid OrElse mIndependentEMF Is Nothing Then

                CreateIndependentEMF()
                bIndependentEMFValid = True

            End If

            Return mIndependentEMF
        End Get
    End Property

    ''' <summary>
    ''' The old bitmap is disposed before rebuilding, so a reference obtained from an earlier read
    ''' becomes unusable after any invalidation.
    ''' </summary>
    <Description("Control generated Windows Bitmap type image representing the barcode.")> _
    Public Shadows ReadOnly Property BMPPicture() As Bitmap
        Get
            If bBMPPictureValid = False OrElse mBmpPicture Is Nothing Then
                If mBmpPicture Is Nothing = False Then
                    mBmpPicture.Dispose()
                End If
                mBmpPicture = Nothing

                CreateBitmap()
                bBMPPictureValid = True

            End If
            BMPPicture = mBmpPicture
        End Get
    End Property

    ''' <summary>
    ''' Maps to the bar colour rather than the control's own ForeColor.
    ''' </summary>
    <Description("Determines the color of the barcode.")> _
    Public Overrides Property ForeColor() As Color
        Get
            ForeColor = barColor
        End Get

        Set(ByVal Value As System.Drawing.Color)
            barColor = Value
            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Transparent turns off every background clear and fill, and makes SaveImageAs key
    ''' transparency from a pixel.
    ''' </summary>
    <Description("Determines the background color of the barcode.")> _
    Public Overrides Property BackColor() As Color
        Get
            BackColor = backgroundColor
        End Get

        Set(ByVal Value As System.Drawing.Color)
            backgroundColor = Value
            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    <Description("The number of degrees that the image should be rotated., of the RotationAngles enum.")> _
    Public Shadows Property RotationAngle() As RotationAngles
        Get
            RotationAngle = MyBase.rotationAngle
        End Get

        Set(ByVal Value As RotationAngles)
            MyBase.rotationAngle = Value
            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    <Description("Converts a RGB image to 1 bit-per-pixel monochrome bitmap.")> _
    Public Shadows Property OneBitPerPixelImage() As Boolean
        Get
            OneBitPerPixelImage = MyBase.oneBitPerPixelImage
        End Get

        Set(ByVal Value As Boolean)
            MyBase.oneBitPerPixelImage = Value
            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    <Description("Determines if data after the tilde character and the next three digits should be interpreted as an ASCII code. Used only for Code128 Auto.")> _
    Public Shadows Property ApplyTilde() As Boolean
        Get
            ApplyTilde = MyBase.applyTilde
        End Get

        Set(ByVal Value As Boolean)
            MyBase.applyTilde = Value
            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    <Description("Determines if the control is a demo or licensed version (Read-Only)")> _
    Public Overloads ReadOnly Property IsDemo() As Boolean
        Get
            IsDemo = mIsDemo
        End Get
    End Property

    <Description("The caption to be placed above the barcode.")> _
    Public Shadows Property CaptionAbove() As String
        Get
            CaptionAbove = MyBase.captionAbove
        End Get

        Set(ByVal Value As String)
            MyBase.captionAbove = Value
            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    <Description("The caption to be placed below the barcode.")> _
    Public Shadows Property CaptionBelow() As String
        Get
            CaptionBelow = MyBase.captionBelow
        End Get

        Set(ByVal Value As String)
            MyBase.captionBelow = Value

            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    <Description("The font of the caption above the barcode.")> _
    Public Shadows Property CaptionFontAbove() As System.Drawing.Font
        Get
            CaptionFontAbove = MyBase.captionFontAbove
        End Get

        Set(ByVal Value As System.Drawing.Font)
            MyBase.captionFontAbove = Value

            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    <Description("The font of the caption below the barcode.")> _
    Public Shadows Property CaptionFontBelow() As System.Drawing.Font
        Get
            CaptionFontBelow = MyBase.captionFontBelow
        End Get

        Set(ByVal Value As System.Drawing.Font)
            MyBase.captionFontBelow = Value

            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    <Description("The amount of space, in CM, between the bottom of the top caption and the top of the barcode.")> _
    Public Property CaptionTopSpace() As Single
        Get
            CaptionTopSpace = inCaptionTopSpace
        End Get

        Set(ByVal Value As Single)
            inCaptionTopSpace = Value

            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    <Description("The amount of space, in CM, between the bottom of the barcode and the top of the bottom caption.")> _
    Public Property CaptionBottomSpace() As Single
        Get
            CaptionBottomSpace = inCaptionBottomSpace
        End Get

        Set(ByVal Value As Single)
            inCaptionBottomSpace = Value

            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    <Description("The font color of the caption above the barcode.")> _
    Public Shadows Property CaptionTopColor() As System.Drawing.Color
        Get
            CaptionTopColor = MyBase.captionTopColor
        End Get

        Set(ByVal Value As System.Drawing.Color)
            MyBase.captionTopColor = Value

            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    <Description("The font color of the caption below the barcode.")> _
    Public Shadows Property CaptionBottomColor() As System.Drawing.Color
        Get
            CaptionBottomColor = MyBase.captionBottomColor
        End Get

        Set(ByVal Value As System.Drawing.Color)
            MyBase.captionBottomColor = Value

            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    <Description("The alignment of the text of the caption below the barcode.")> _
    Public Shadows Property CaptionBottomAlignment() As System.Drawing.StringAlignment
        Get
            CaptionBottomAlignment = MyBase.captionBottomAlignment
        End Get

        Set(ByVal Value As System.Drawing.StringAlignment)
            MyBase.captionBottomAlignment = Value

            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    <Description("The alignment of the text of the caption above the barcode.")> _
    Public Shadows Property CaptionTopAlignment() As System.Drawing.StringAlignment
        Get
            CaptionTopAlignment = MyBase.captionTopAlignment
        End Get

        Set(ByVal Value As System.Drawing.StringAlignment)
            MyBase.captionTopAlignment = Value

            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Turning it on invalidates the images at once. While it is off, the other setters skip
    ''' invalidation, so cached images can stay stale until it is turned back on.
    ''' </summary>
    <Description("If true the barcode UI will be updated on each property change.")> _
    Public Overloads Property DoPaint() As Boolean
        Get
            DoPaint = mDoPaint
        End Get

        Set(ByVal Value As Boolean)
            mDoPaint = Value

            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    <Description("Margin between the left side of the controls drawing area and the beginning of the bar code.")> _
    Public Shadows Property LeftMarginCM() As Single
        Get
            LeftMarginCM = inLeftMarginCM
        End Get

        Set(ByVal Value As Single)
            inLeftMarginCM = Value

            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    <Description("Margin between the top of controls drawing area and the top of the barcode.")> _
    Public Shadows Property TopMarginCM() As Single
        Get
            TopMarginCM = inTopMarginCM
        End Get

        Set(ByVal Value As Single)
            inTopMarginCM = Value

            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored in autoSize, which OnPaint and RefreshImage pass to PaintEntryPoint.
    ''' </summary>
    <Description("Fit painting area with equal margin on all sides of the bar code.")> _
    Public Shadows Property FitControlToBarcode() As Boolean
        Get
            FitControlToBarcode = autoSize
        End Get

        Set(ByVal Value As Boolean)
            autoSize = Value

            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    <Description("The width of the bars in the bar code.  This is commonly called the X dimension.")> _
    Public Shadows Property XDimensionCM() As Single
        Get
            XDimensionCM = inXDimensionCM
        End Get

        Set(ByVal Value As Single)
            inXDimensionCM = Value

            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored separately; this setter does not update XDimensionCM.
    ''' </summary>
    <Description("The mils measured equivalent of XDimensionCM.")> _
    Public Property XDimensionMILS() As Single
        Get
            XDimensionMILS = inXDimensionMILS
        End Get

        Set(ByVal Value As Single)
            inXDimensionMILS = Value

            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

#End Region

#Region "PAP - Aztec Public Properties"

    <Description("Specifies the message appended across multiple symbols. (default = null) Only valid if NumberOfSymbols is greater than 1.")> _
    Public Overloads Property MessageAppend() As String
        Get
            MessageAppend = msgApp
        End Get

        Set(ByVal Value As String)
            msgApp = Value

            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as given, with no range check in this setter.
    ''' </summary>
    <Description("Specifies the minimum error correction percentage.")> _
    Public Overloads Property ErrorCorrectionLevel() As Integer
        Get
            ErrorCorrectionLevel = inErrorCorrectionLevel
        End Get

        Set(ByVal Value As Integer)
            inErrorCorrectionLevel = Value
            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    <Description("Invokes MessageAppend across the specified number of symbols. (default = 1)")> _
    Public Overloads Property NumberOfSymbols() As Integer
        Get
            NumberOfSymbols = inNumberOfSymbols
        End Get

        Set(ByVal Value As Integer)
            inNumberOfSymbols = Value
            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    <Description("The mode of compaction used to encode data in the symbol. (default = Auto)")> _
    Public Shadows Property EncodingMode() As EncodingModes
        Get
            EncodingMode = MyBase.encodingMode
        End Get

        Set(ByVal Value As EncodingModes)
            MyBase.encodingMode = Value
            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    <Description("Creates a reader initialization symbol. (default = false)")> _
    Public Overloads Property readerInitialization() As Boolean
        Get
            readerInitialization = readerIni
        End Get

        Set(ByVal Value As Boolean)
            readerIni = Value
            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

#End Region

#Region "Show Demo MSGBOX"

    ''' <summary>
    ''' Shows the demo dialog unless it was last shown less than an hour ago. The last showing is
    ''' stored as a FILETIME in the current user's registry, and a missing value reads as zero, so
    ''' the dialog is shown. Any registry failure also shows the dialog, and errors from that
    ''' fallback are swallowed.
    ''' </summary>
    Private Sub demoMessage()
        'Dimensions
        Dim objSubKey As RegistryKey
        Dim LastDate As Long
        Dim tNow As Long = Date.Now.ToFileTime

        'Create the key in the Windows Registry
        Try
            objSubKey = Registry.CurrentUser.OpenSubKey("Software", True)
            objSubKey.CreateSubKey("MidaDex.com\FormsControl")

            objSubKey = Registry.CurrentUser.OpenSubKey("Software\MidaDex.com\FormsControl", True)
            LastDate = Convert.ToDouble(objSubKey.GetValue("Demo Version"))

            ' The empty branch suppresses the dialog. Shown 30 minutes ago, both tests pass and
            ' nothing happens; shown 2 hours ago, or at a time later than now, the dialog appears
            ' and the current time is stored.
            If Date.FromFileTime(LastDate).AddHours(1) > Date.FromFileTime(tNow) AndAlso _
                Date.FromFileTime(LastDate) < Date.FromFileTime(tNow) Then
            Else
                Dim demoForm As New DemoForm.frmDemo
                demoForm.ShowDialog()

                Try
                    'CREATE THE DATE IN THE REGISTRY
                    objSubKey = Registry.CurrentUser.OpenSubKey("Software", True)
                    objSubKey.CreateSubKey("MidaDex.com\FormsControl")

                    objSubKey = Registry.CurrentUser.OpenSubKey("Software\MidaDex.com\FormsControl", True)
                    objSubKey.SetValue("Demo Version", tNow)
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
            Try
                'Show the Demo Form
                Dim demoForm As New DemoForm.frmDemo
                demoForm.ShowDialog()
            Catch
            End Try
        End Try
    End Sub

#End Region

End Class

End Namespace
#End Region
