' A Windows Forms control that draws a Data Matrix barcode and can export it as a
' device-referenced metafile, a metafile drawn at a fixed 96 DPI, or a bitmap. Every drawing path
' (OnPaint, RefreshImage, PaintOnGraphics and the image builders) goes through PaintEntryPoint,
' which sizes elements from a DPI, encodes the data and then draws captions, the matrix and
' PaintDemo's output. Property setters write into inherited state and then set imagesValid to
' False, which drops all three cached images and refreshes the control; DoPaint False skips that
' step so several properties can change before one redraw. The working DPI lives in
' currentResolution, which is filled lazily from the printer, the screen or a fixed custom value,
' depending on Resolution.
Option Explicit On 

Imports Microsoft.Win32
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.IO

Namespace Windows.Forms.DataMatrixBarcode

    <ToolboxItem(True), ToolboxBitmap(GetType(MidaDex.Windows.Forms.DataMatrixBarcode.DataMatrixBarcode))> _
    Partial Public Class DataMatrixBarcode : Inherits CalculateSizePaint

        ''' <summary>
        ''' Metafile recorded against the printer or screen device and rebuilt by CreateImageObject.
        ''' That method disposes the previous instance, so a reference handed out by Picture becomes
        ''' unusable after the next rebuild.
        ''' </summary>
        Private mPicture As Metafile
        Private mIndependentEMF As Metafile
        ''' <summary>
        ''' These validity flags cover the three cached images. imagesValid reads them as one value,
        ''' where all must be True, and writes all three at once; each image getter sets only its
        ''' own flag after rebuilding.
        ''' </summary>
        Private bIndependentEMFValid As Boolean = False
        Private bPictureValid As Boolean = False
        Private bBMPPictureValid As Boolean = False
        ''' <summary>
        ''' -1 means not yet resolved: the currentResolution getter replaces it on first read,
        ''' according to UserResolution.
        ''' </summary>
        Private myresolution As Single = -1
        Friend printerGraphicsValid As Boolean = False
        Friend UserResolution As Resolutions = Resolutions.Printer
        Friend mPrinterGraphics As Graphics = Nothing
        ''' <summary>
        ''' Last X resolution seen for the default printer. RefreshPrinterDPI rebuilds the
        ''' measurement Graphics and invalidates images only when the reported value differs from
        ''' this one.
        ''' </summary>
        Friend DefaultPrinterResolution As Single = 600
        ''' <summary>
        ''' An empty string means use the default printer; any other value is tried as a printer
        ''' name in RefreshPrinterDPI.
        ''' </summary>
        Friend mResolutionPrinterToUse As String = ""
        Friend mBmpPicture As Bitmap = Nothing
        Friend invisibleInstance As Boolean = False
        ''' <summary>
        ''' Pixels per centimeter. The initial value is 96 / 2.54; InitBlock replaces it with the
        ''' real screen DPI divided by 2.54.
        ''' </summary>
        Friend displayResolution As Single = 37.795277
        Friend mAutoSize As Boolean = True
        Friend mDoPaint As Boolean = True
        ''' <summary>
        ''' True only while PaintOnGraphics runs, so PaintEntryPoint leaves a caller's existing
        ''' drawing intact.
        ''' </summary>
        Friend doNotClearGraphics As Boolean = False

        Private mIsDemo As Boolean = True

#Region "Constructors"
        Public Sub New()
            MyBase.New()

            InitializeComponent()

            ' The demo check runs first, before any drawing state is set, so its dialog can appear
            ' while the designer or form is still building the control.
            demoMessage()

            SetStyle(ControlStyles.SupportsTransparentBackColor, True)
            ForeColor = Color.Black
            BackColor = Color.White
            InitBlock()
        End Sub

        ''' <summary>
        ''' For instances not placed on a form. Setting invisibleInstance stops the imagesValid
        ''' setter from calling Refresh; the same color and resolution setup as the default
        ''' constructor still runs.
        ''' </summary>
        Public Sub New(ByVal InvisibleInstance As Boolean)
            demoMessage()
            SetStyle(ControlStyles.SupportsTransparentBackColor, True)

            ForeColor = Color.Black
            BackColor = Color.White
            InitBlock()

            Me.invisibleInstance = True
        End Sub

        Private Sub DataMatrixBarcode_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        End Sub

#End Region

        ''' <summary>
        ''' Reads the screen's horizontal DPI from a temporary Graphics. At 96 DPI it stores 96 in
        ''' currentResolution and 96 / 2.54 ≈ 37.795 pixels per centimeter in displayResolution.
        ''' Each color assignment passes through the overridden setters, which clear imagesValid.
        ''' </summary>
        Private Sub InitBlock()

            ForeColor = Color.Black
            BackColor = Color.White
            BackColor = Color.White

            Dim grfx As Graphics = CreateGraphics()
            Dim sngDpi As Single = grfx.DpiX
            grfx.Dispose()
            grfx = Nothing
            currentResolution = sngDpi
            displayResolution = sngDpi / 2.54!

        End Sub

#Region "Functions"

        ''' <summary>
        ''' Shows the frmDemo dialog at most about once an hour per user, using a file-time value
        ''' kept under HKEY_CURRENT_USER\Software. Any exception while reading the registry drops
        ''' into the outer Catch, which shows the dialog anyway.
        ''' </summary>
        Private Sub demoMessage()
            Dim lastDemoTime As Long
            Dim currentTime As Long = Date.Now.ToFileTime()
            Dim regKey As RegistryKey
            Dim frmDemoDialog As DemoForm.frmDemo

            Try
                ' The subkey is created first so that the OpenSubKey call below, which asks for
                ' write access, finds it.
                regKey = Registry.CurrentUser.OpenSubKey("Software", True)
                regKey.CreateSubKey("MidaDex.com\FormsControl")
                regKey = Registry.CurrentUser.OpenSubKey("Software\MidaDex.com\FormsControl", True)

                ' A missing value converts to 0, the earliest file time, so a first run always
                ' passes the one-hour test below.
                lastDemoTime = CLng(Fix(Convert.ToDouble(regKey.GetValue("Demo Version"))))

                ' The dialog appears when an hour or more has passed since the stored time, or
                ' when the stored time is not earlier than now. Example: stored 10:00 and current
                ' 10:30 gives no dialog; at 11:00, 10:00 + 1 h ≤ 11:00, so the dialog shows and
                ' 11:00 is stored.
                If Date.FromFileTime(lastDemoTime).AddHours(1) <= Date.FromFileTime(currentTime) OrElse Date.FromFileTime(lastDemoTime) >= Date.FromFileTime(currentTime) Then
                    frmDemoDialog = New DemoForm.frmDemo
                    frmDemoDialog.ShowDialog()

                    Try
                        regKey = Registry.CurrentUser.OpenSubKey("Software", True)
                        regKey.CreateSubKey("MidaDex.com\FormsControl")
                        regKey = Registry.CurrentUser.OpenSubKey("Software\MidaDex.com\FormsControl", True)
                        ' The new time is stored as a 64-bit file time; write failures are
                        ' swallowed so construction continues.
                        regKey.SetValue("Demo Version", currentTime)
                    Catch
                    End Try
                End If

            Catch
                Try
                    frmDemoDialog = New DemoForm.frmDemo
                    frmDemoDialog.ShowDialog()
                Catch
                End Try
            End Try

        End Sub

        ''' <summary>
        ''' Returns True at most once per calendar day. When today is later than the stored
        ''' LastFreePopup date, it saves now and returns True; a second call on the same day returns
        ''' False. A missing or unparsable value, or any registry error, lands in the Catch and
        ''' returns True.
        ''' </summary>
        Private Function showFreePopup() As Boolean

            Try
                Dim currentDate As Date = Date.Now
                Dim regKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software", True)

                regKey.CreateSubKey("MidaDex.com\LinearFormsControl")

                regKey = Registry.CurrentUser.OpenSubKey("Software\MidaDex.com\LinearFormsControl", True)

                Dim lastDatePopup As String = DirectCast(regKey.GetValue("LastFreePopup"), String)

                If currentDate.Date > Convert.ToDateTime(lastDatePopup).Date Then
                    regKey.SetValue("LastFreePopup", currentDate)
                    Return True
                Else
                    Return False
                End If

            Catch
                Return True
            End Try

        End Function


        ''' <summary>
        ''' Draws at the device DPI in pixel units, then, when FitControlToBarcode is on, resizes
        ''' the client area to the canvas PaintEntryPoint just computed. The order matters because
        ''' CanvasSize is only current after painting.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)

            Dim grfx As Graphics
            grfx = e.Graphics
            grfx.PageUnit = GraphicsUnit.Pixel
            grfx.PageScale = 1

            PaintEntryPoint(grfx, grfx.DpiX, mAutoSize, False)
            If mAutoSize Then
                SizeControlArea(grfx)
            End If

            grfx = Nothing

        End Sub


        Public Function FontEncode(ByVal DataToEncode As String, ByVal ProcessTilde As Boolean, ByVal em As EncodingModes, ByVal pf As PreferredFormats) As String
            Return FontEncodeDM(DataToEncode, ProcessTilde, em, pf)
        End Function

        ''' <summary>
        ''' The getter is True only when all three cached images are current. The setter writes one
        ''' value to all of them, so a False from any property change forces every image to be
        ''' rebuilt on its next read.
        ''' </summary>
        Friend Property imagesValid() As Boolean
            Get
                Return bPictureValid AndAlso bIndependentEMFValid AndAlso bBMPPictureValid
            End Get
            Set(ByVal Value As Boolean)
                bPictureValid = Value
                bIndependentEMFValid = Value
                bBMPPictureValid = Value
                ' Only a False write refreshes, and only for a visible control that is not an
                ' invisible instance; the resulting OnPaint redraws with the new settings.
                If Not Value AndAlso Visible Then
                    If Not invisibleInstance Then
                        Refresh()
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Lazily resolves the DPI when the cache holds -1. Printer mode delegates to
        ''' RefreshPrinterDPI, screen mode reads the display's DpiX, and custom mode starts at 96.
        ''' The setter stores any value as given.
        ''' </summary>
        Friend Property currentResolution() As Single
            Get
                If myresolution = -1 Then
                    If UserResolution = Resolutions.Printer Then
                        ' RefreshPrinterDPI assigns this property through the setter, which fills
                        ' myresolution and ends the lazy lookup without recursion.
                        RefreshPrinterDPI()
                    Else

                        'check screen resolution
                        If UserResolution = Resolutions.Screen Then
                            Dim grfx As Graphics
                            Dim sinDpi As Single
                            grfx = Me.CreateGraphics
                            sinDpi = grfx.DpiX
                            grfx.Dispose()
                            displayResolution = sinDpi / 2.54!
                            myresolution = sinDpi
                        Else

                            'if the user resolution is set as custom
                            If UserResolution = Resolutions.Custom Then

                                'set the resolution to a normal screen resolution
                                'the ResolutionCustomDPI property will set the resolution
                                'to get a readable nonzero resolution
                                myresolution = 96

                            End If

                        End If

                    End If

                End If

                Return myresolution

            End Get

            Set(ByVal Value As Single)
                myresolution = Value

            End Set

        End Property

        ''' <summary>
        ''' Truncates the canvas size to whole pixels, so 150.8 × 90.2 becomes 150 × 90. At 90 or
        ''' 270 degrees, width and height are swapped because the drawing is turned on its side.
        ''' </summary>
        Friend Sub SizeControlArea(ByVal grfx As Graphics)
            Dim controlSize As Size = New Size(0, 0)
            If MyBase.rotationAngle = RotationAngles.Zero_Degrees OrElse MyBase.rotationAngle = RotationAngles.One_Hundred_Eighty_Degrees Then
                controlSize.Width = CInt(Fix(CanvasSize.Width))
                controlSize.Height = CInt(Fix(CanvasSize.Height))
            Else
                controlSize.Width = CInt(Fix(CanvasSize.Height))
                controlSize.Height = CInt(Fix(CanvasSize.Width))

            End If

            ClientSize = controlSize
            Return

        End Sub

        ''' <summary>
        ''' Builds an EMF referenced to the printer's device context when Resolution is Printer,
        ''' otherwise to the screen, and then replays the full drawing into it at currentResolution.
        ''' </summary>
        Friend Sub CreateImageObject()

            ' The previous metafile is released before it is rebuilt.
            If Not mPicture Is Nothing Then
                mPicture.Dispose()
            End If
            mPicture = Nothing

            Dim grfx As Graphics = Nothing
            Dim hdc As IntPtr
            Dim s As MemoryStream = Nothing
            Dim bMeta As Metafile = Nothing

            If UserResolution = Resolutions.Printer Then
                Try
                    If mPrinterGraphics Is Nothing Then
                        RefreshPrinterDPI()
                    End If
                    ' The hdc serves only as the reference device for the new metafile and is
                    ' released right after, before anything is drawn into it.
                    hdc = mPrinterGraphics.GetHdc
                    s = New MemoryStream
                    bMeta = New Metafile(s, hdc)
                    mPrinterGraphics.ReleaseHdc(hdc)
                Catch
                    ' On failure mPicture stays Nothing, as cleared above, so SaveMetafile's Save
                    ' call then throws and it returns False.
                    Return
                End Try
            Else
                grfx = CreateGraphics()
                grfx.PageUnit = GraphicsUnit.Pixel
                grfx.PageScale = 1
                hdc = grfx.GetHdc
                s = New MemoryStream
                bMeta = New Metafile(s, hdc)
                grfx.ReleaseHdc(hdc)
                grfx.Dispose()

            End If

            ' Drawing goes through a Graphics opened on the metafile. Disposing that Graphics
            ' before Clone ends the recording, so the clone holds the finished picture.
            grfx = Graphics.FromImage(bMeta)
            grfx.PageUnit = GraphicsUnit.Pixel
            grfx.PageScale = 1

            If Not backgroundColor = Color.Transparent Then
                grfx.Clear(backgroundColor)
            End If

            'changed the last variable (isImageObject) to true to negate the 
            'sizing of the ctrl when the image object is being constructed 
            PaintEntryPoint(grfx, currentResolution, False, True)
            grfx.Dispose()
            grfx = Nothing

            ' Clone gives mPicture its own copy, which lets the recording metafile be disposed.
            mPicture = CType(bMeta.Clone, Metafile)

            'clean up
            bMeta.Dispose()
            s = Nothing
            bMeta = Nothing
            GC.Collect()

        End Sub

        ''' <summary>
        ''' Records a metafile against the screen device but paints it at a fixed 96 DPI rather than
        ''' currentResolution, so its content does not follow the Resolution setting.
        ''' </summary>
        Friend Sub CreateIndependentEMF()
            ' The previous metafile is released before it is rebuilt.
            If Not mIndependentEMF Is Nothing Then
                mIndependentEMF.Dispose()
            End If
            mIndependentEMF = Nothing

            Dim grfx As Graphics = Nothing

            Try

                grfx = CreateGraphics()

            Catch ex As Exception
                grfx = CreateGraphics()

            End Try

            grfx.PageUnit = GraphicsUnit.Inch
            grfx.PageScale = 1

            Dim hdc As IntPtr = grfx.GetHdc
            Dim s As New IO.MemoryStream
            Dim bMeta As New Imaging.Metafile(s, hdc)

            grfx.ReleaseHdc(hdc)
            grfx.Dispose()

            grfx = Graphics.FromImage(bMeta)
            grfx.PageUnit = GraphicsUnit.Pixel
            grfx.PageScale = 1

            If Not backgroundColor = Color.Transparent Then
                grfx.Clear(backgroundColor)
            End If

            ' Transform returns a copy. It is assigned back after painting so that whatever
            ' transform the drawing left on the Graphics is replaced.
            Dim matrix As Drawing2D.Matrix = grfx.Transform

            'changed the last variable (isImageObject) to true to negate the 
            'sizing of the ctrl when the image object is being constructed 
            PaintEntryPoint(grfx, 96, False, True)
            grfx.Transform = matrix
            grfx.Dispose()

            'set class level reference to the metafile
            mIndependentEMF = bMeta

            'clean up
            s = Nothing
            bMeta = Nothing

        End Sub

        ''' <summary>
        ''' Draws at once onto a new control Graphics, outside the paint cycle. IsImageObject True
        ''' makes PaintEntryPoint also fill the background rectangle.
        ''' </summary>
        Public Sub RefreshImage()
            Dim grfx As Graphics
            grfx = CreateGraphics()
            grfx.PageUnit = GraphicsUnit.Pixel
            grfx.PageScale = 1
            PaintEntryPoint(grfx, grfx.DpiX, mAutoSize, True)
            grfx.Dispose()
        End Sub

        ''' <summary>
        ''' Paints the barcode onto a caller's Graphics at the given offset. Member state (offsets,
        ''' resolution, clear flag) is changed for the duration and put back afterward, so the
        ''' control's own painting is unaffected.
        ''' </summary>
        Public Sub PaintOnGraphics(ByVal grfx As Graphics, ByVal xOffset As Single, ByVal yOffset As Single)
            'rotate offset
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

            'do not clear the graphics variable of the container
            doNotClearGraphics = True

            'set the scale and dpi of the custom graphics device
            Dim PUnit As System.Drawing.GraphicsUnit = grfx.PageUnit
            grfx.PageUnit = GraphicsUnit.Pixel
            ' currentResolution is swapped for the target device's DpiX divided by 2.54 while
            ' painting and then restored, so the cached images keep the control's own resolution.
            Dim saveDPI As Single = currentResolution
            currentResolution = grfx.DpiX / 2.54!

            PaintEntryPoint(grfx, grfx.DpiX, False, True)

            'put back resolution
            grfx.ResetTransform()
            currentResolution = saveDPI

            doNotClearGraphics = False
            grfx.PageUnit = PUnit

            mXOffset = 0
            mYOffset = 0
        End Sub

        ''' <summary>
        ''' Always rebuilds the metafile before saving, whatever bPictureValid says. Any failure in
        ''' building or saving, including an unwritable path, returns False instead of throwing.
        ''' </summary>
        Public Function SaveMetafile(ByVal FileNameAndPath As String) As Boolean
            Try
                'from class level
                CreateImageObject()
                mPicture.Save(FileNameAndPath)
                Return True
            Catch
                Return False
            End Try

        End Function

        ''' <summary>
        ''' Same as SaveMetafile, but for the fixed-96-DPI metafile, which is rebuilt on every call.
        ''' </summary>
        Public Function SaveIndependentEMF(ByVal FileNameAndPath As String) As Boolean
            Try
                'from class level
                CreateIndependentEMF()

                mIndependentEMF.Save(FileNameAndPath)
                Return True

            Catch
                Return False

            End Try

        End Function

        ''' <summary>
        ''' Rebuilds the bitmap before the Try, so exceptions from that step reach the caller, while
        ''' errors during saving return False.
        ''' </summary>
        Public Function SaveImageAs(ByVal FileNameAndPath As String, ByVal imageFmt As ImageFormat) As Boolean
            CreateBitmap()

            Try
                ' For a transparent background, the pixel at (1,1) is taken as the background
                ' color and every pixel of that color becomes transparent, which depends on that
                ' pixel lying outside the bars.
                If backgroundColor = Color.Transparent Then
                    Dim TransColor As System.Drawing.Color = mBmpPicture.GetPixel(1, 1)
                    mBmpPicture.MakeTransparent(TransColor)
                End If

                If imageFmt Is Imaging.ImageFormat.Jpeg Then

                    Dim jgpEncoder As Imaging.ImageCodecInfo()

                    jgpEncoder = Imaging.ImageCodecInfo.GetImageEncoders()

                    ' The JPEG quality parameter is fixed at the top of its 0–100 range.
                    Dim myQuality As Integer = 100

                    Dim myEncoderParameters As New Imaging.EncoderParameters
                    Dim myEncoderParameter As New Imaging.EncoderParameter(Imaging.Encoder.Quality, CLng(myQuality))
                    myEncoderParameters.Param(0) = myEncoderParameter


                    mBmpPicture.Save(FileNameAndPath, jgpEncoder(1), myEncoderParameters)

                ElseIf imageFmt Is ImageFormat.Bmp AndAlso MyBase.oneBitPerPixelImage Then

                    ' mBmpPicture is replaced by the 1-bit converted bitmap, so the cached
                    ' BMPPicture stays monochrome after this call.
                    mBmpPicture = OneBitPerPixel(mBmpPicture)
                    mBmpPicture.Save(FileNameAndPath, imageFmt)

                Else

                    mBmpPicture.Save(FileNameAndPath, imageFmt)
                End If

                Return True

            Catch ex As Exception
                Return False

            End Try

        End Function

        ''' <summary>
        ''' Chooses a printer, creates a measurement Graphics for it and sets currentResolution from
        ''' its X resolution, using 600 DPI when none is usable. Images are invalidated on the paths
        ''' below unless DoPaint is False.
        ''' </summary>
        Public Sub RefreshPrinterDPI()

            Try

                'validate the printer name that the user wants to use
                Dim pg As PageSettings
                Dim pr As PrinterResolution
                Dim PresentPrinter As String


                pg = New PageSettings


                If mResolutionPrinterToUse = "" Then

                    pr = pg.PrinterResolution

                    ' Example: with 600 cached and the default printer reporting 600, only the
                    ' Else branch runs, creating the measurement Graphics if it is missing. If the
                    ' printer reports 300, the cache becomes 300, the Graphics is rebuilt and
                    ' images are invalidated.
                    If Not DefaultPrinterResolution = pr.X Then
                        DefaultPrinterResolution = pr.X

                        ' A non-positive X falls back to 600 DPI.
                        If DefaultPrinterResolution > 0 Then
                            currentResolution = DefaultPrinterResolution

                            If Not mPrinterGraphics Is Nothing Then
                                mPrinterGraphics.Dispose()
                                mPrinterGraphics = Nothing
                            End If

                            mPrinterGraphics = pg.PrinterSettings.CreateMeasurementGraphics()

                        Else
                            currentResolution = 600
                        End If

                        'do not repaint the image if the user does not want it
                        'AND do not repaint the image if a property is being
                        'sent in a bulk update operation
                        If Not mDoPaint Then
                            Return
                        End If

                        imagesValid = False

                    Else
                        If mPrinterGraphics Is Nothing Then
                            mPrinterGraphics = pg.PrinterSettings.CreateMeasurementGraphics()

                        End If

                        currentResolution = If(DefaultPrinterResolution > 0, DefaultPrinterResolution, 600.0F)

                    End If
                Else

                    ' The current printer name is saved so it can be restored if the requested
                    ' name is invalid or switching throws.
                    PresentPrinter = pg.PrinterSettings.PrinterName

                    Try

                        pg.PrinterSettings.PrinterName = mResolutionPrinterToUse

                        ' An invalid name reverts to the previous printer and keeps the existing
                        ' measurement Graphics; a valid name replaces it with one for the named
                        ' printer.
                        If Not pg.PrinterSettings.IsValid Then
                            pg.PrinterSettings.PrinterName = PresentPrinter
                        Else
                            If Not mPrinterGraphics Is Nothing Then
                                mPrinterGraphics.Dispose()
                                mPrinterGraphics = Nothing
                            End If

                            mPrinterGraphics = pg.PrinterSettings.CreateMeasurementGraphics()
                        End If

                        ' Resolution is read after the switch, so it belongs to the named printer
                        ' when that name was valid, and otherwise to the previous printer.
                        pr = pg.PrinterResolution
                        DefaultPrinterResolution = pr.X

                        currentResolution = If(DefaultPrinterResolution > 0, DefaultPrinterResolution, 600.0F)

                    Catch
                        pg.PrinterSettings.PrinterName = PresentPrinter
                        pr = pg.PrinterResolution
                        DefaultPrinterResolution = pr.X

                        currentResolution = If(DefaultPrinterResolution > 0, DefaultPrinterResolution, 600.0F)

                    End Try

                    If Not mDoPaint Then
                        Return
                    End If

                    ' On the named-printer path, images are invalidated whether or not the
                    ' resolution changed.
                    imagesValid = False

                End If

                pg = Nothing
                pr = Nothing

            Catch
                ' Any other failure only resets the cached printer resolution; currentResolution
                ' and mPrinterGraphics are left as they were.
                DefaultPrinterResolution = 600
            End Try

        End Sub


        ''' <summary>
        ''' Shared drawing routine. It clears the background, sizes everything from dpi, encodes
        ''' UserData, computes the canvas, optionally fills it, then rotates and draws captions,
        ''' matrix and PaintDemo. DoAutoSize is passed by callers, and OnPaint and RefreshImage
        ''' resize the control afterward.
        ''' </summary>
        Private Sub PaintEntryPoint(ByVal grfx As Graphics, ByVal dpi As Single, ByVal DoAutoSize As Boolean, ByVal IsImageObject As Boolean)
            If (backgroundColor = Color.Transparent) OrElse doNotClearGraphics Then
            Else
                grfx.Clear(backgroundColor)

            End If

            Dim XL As Single
            ' Example: 600 DPI gives 600 / 2.54 ≈ 236.22 pixels per centimeter for
            ' CalculateSizesPixels; a dpi of 0 switches to CalculateSizesInches.
            If Not (dpi = 0) Then

                XL = dpi / 2.54!
                CalculateSizesPixels(XL)

            Else
                CalculateSizesInches()
            End If

            SetCaptionFont(grfx, dpi)

            ' Empty data ends painting after the background clear and font setup, leaving a blank
            ' surface; so does data for which EncodeMatrix returns Nothing.
            If UserData.Length = 0 Then
                Return
            End If

            Dim matrix2 As Integer()()
            matrix2 = EncodeMatrix()

            'check whether the data could not be encoded
            If Not (matrix2 Is Nothing) Then
            Else
                Return

            End If

            ' The canvas size is computed after encoding; SizeControlArea and the background fill
            ' below both depend on it.
            CalculateCanvasSize(grfx)

            'fill the background of an image object unless the background color is transparent
            If IsImageObject AndAlso Not backgroundColor = Color.Transparent Then

                ' At 180 degrees, with mXOffset 10 and mYOffset 20, the fill starts at (-10, -20).
                ' At 90 and 270 degrees the offsets are swapped and width and height trade places.
                If MyBase.rotationAngle = RotationAngles.Zero_Degrees Then
                    grfx.FillRectangle(New SolidBrush(backgroundColor), _
                            mXOffset, _
                            mYOffset, _
                            CanvasSize.Width, _
                            CanvasSize.Height)

                ElseIf MyBase.rotationAngle = RotationAngles.One_Hundred_Eighty_Degrees Then
                    grfx.FillRectangle(New SolidBrush(backgroundColor), _
                           -mXOffset, _
                           -mYOffset, _
                           CanvasSize.Width, _
                           CanvasSize.Height)

                ElseIf MyBase.rotationAngle = RotationAngles.Ninety_Degrees Then
                    grfx.FillRectangle(New SolidBrush(backgroundColor), _
                      -mYOffset, _
                      mXOffset, _
                      CanvasSize.Height, _
                      CanvasSize.Width)

                ElseIf MyBase.rotationAngle = RotationAngles.Two_Hundred_Seventy_Degrees Then
                    grfx.FillRectangle(New SolidBrush(backgroundColor), _
                         mYOffset, _
                         -mXOffset, _
                         CanvasSize.Height, _
                         CanvasSize.Width)

                End If
            End If

            ' Everything drawn after this call uses whatever transform RotateTheImage leaves on
            ' grfx.
            RotateTheImage(grfx)

            If Not MyBase.captionAbove = "" Then


                DrawTopCaption(grfx)

            End If

            PaintMatrixBarcode(grfx, matrix2, True)

            If Not MyBase.captionBelow = "" Then
                DrawBottomCaption(grfx)
            End If

            PaintDemo(grfx, dpi)

        End Sub

        ''' <summary>
        ''' Rebuilds the bitmap at currentResolution truncated to whole DPI, so 299.7 becomes 299,
        ''' passing the existing bitmap to the inherited overload.
        ''' </summary>
        Private Overloads Sub CreateBitmap()

            mBmpPicture = CreateBitmap(mBmpPicture, CInt(Fix(currentResolution)))

        End Sub

#End Region

#Region "Class Properties"

        Public Sub ShowPropertiesDialogBox()
            ' The dialog opens with its units set to centimeters.
            ShowPropertiesDialogBox(PropertyPage.supportedUnits.cm)

        End Sub

        Public Sub ShowPropertiesDialogBox(ByVal units As PropertyPage.supportedUnits)

            ' The dialog receives this control, is shown, and is disposed here once
            ' showPropertyDialogBox returns.
            Dim propertiesDialogBox As New PropertyPage.frmBarcodeProperties(Me, True)
            propertiesDialogBox.showPropertyDialogBox(units)
            propertiesDialogBox.Dispose()

        End Sub


#End Region

#Region "Properties"

        Public Property ResolutionPrinterToUse() As String
            Get
                Return mResolutionPrinterToUse

            End Get
            Set(ByVal Value As String)
                ' Only a changed name clears printerGraphicsValid and the images. The new printer
                ' is not read here; that happens on the next RefreshPrinterDPI call.
                If Not mResolutionPrinterToUse = Value Then
                    mResolutionPrinterToUse = Value
                    printerGraphicsValid = False
                    imagesValid = False
                End If
            End Set

        End Property

        <System.ComponentModel.Description("Integer that determines the specific resolution, in DPI, to use when displaying the barcode.")>
        Public Property ResolutionCustomDPI() As Single
            Get
                ' Truncates to two decimals: 96.456 is returned as 96.45.
                Return CInt(Fix(currentResolution * 100.0F)) / 100.0F

            End Get

            Set(ByVal Value As Single)
                Dim sngPrevious As Single = currentResolution
                ' The value takes effect only in Custom mode; in Printer or Screen mode the
                ' previous resolution is written back unchanged.
                If UserResolution = Resolutions.Printer OrElse UserResolution = Resolutions.Screen Then
                    currentResolution = sngPrevious
                Else

                    'check if in customized screen only if it was customized
                    If UserResolution = Resolutions.Custom Then

                        Try
                            currentResolution = Value

                        Catch
                            'restore the previous stored value
                            currentResolution = sngPrevious

                        End Try

                    End If

                End If

                If Not mDoPaint Then
                    Return
                End If

                ' Images are invalidated even when the value was ignored.
                imagesValid = False

            End Set


        End Property

        <System.ComponentModel.Description("Determines what value to use for resolution.  Screen = Display Resolution, Printer = Default Printer Resolution, Custom = Setting in ResolutionCustomDPI.")>
        Public Property Resolution() As Resolutions
            Get
                Return UserResolution
            End Get


            Set(ByVal Value As Resolutions)
                ' Work happens only when the mode changes. Setting the same mode again leaves
                ' RErase False, so nothing is repainted.
                Dim RErase As Boolean = False
                If Value = Resolutions.Printer AndAlso Not UserResolution = Resolutions.Printer Then
                    RErase = True
                    UserResolution = Value
                    ' UserResolution switches before RefreshPrinterDPI runs, and that call may
                    ' already invalidate the images itself.
                    RefreshPrinterDPI()

                ElseIf Value = Resolutions.Screen AndAlso Not UserResolution = Resolutions.Screen Then
                    'check screen resolution
                    RErase = True
                    UserResolution = Value

                    Dim grfx As Graphics
                    Dim sinDpi As Single
                    grfx = Me.CreateGraphics
                    sinDpi = grfx.DpiX
                    grfx.Dispose()
                    displayResolution = sinDpi / 2.54!
                    ' Screen mode uses the display's DPI directly and also updates the
                    ' pixels-per-centimeter value.
                    currentResolution = sinDpi

                ElseIf Value = Resolutions.Custom AndAlso Not UserResolution = Resolutions.Custom Then
                    'check if in customized screen only if it was customized
                    RErase = True
                    UserResolution = Value

                    If currentResolution = -1 Then
                        'set the resolution to a normal screen resolution
                        'the ResolutionCustomDPI property will set the resolution
                        'to get a readable nonzero resolution
                        currentResolution = 96
                    End If

                End If

                If Not mDoPaint OrElse Not RErase Then
                    Return
                End If

                imagesValid = False

            End Set

        End Property


        <System.ComponentModel.Bindable(True), _
        System.ComponentModel.Description("A string representation of the data that will be encoded into the barcode.")>
        Public Property DataToEncode() As String
            Get
                Return UserData
            End Get
            Set(ByVal Value As String)
                ' An empty string makes PaintEntryPoint draw only the background.
                UserData = Value
                If Not mDoPaint Then
                    Return
                End If
                imagesValid = False
            End Set

        End Property

        <System.ComponentModel.Description("Control generated Windows Enhanced Metafile of the barcode.")>
        Public ReadOnly Property Picture() As Metafile
            Get
                ' Rebuilt when invalidated or never created. bPictureValid becomes True even if
                ' the build failed, but the Nothing check makes the next read try again.
                If Not bPictureValid OrElse mPicture Is Nothing Then
                    CreateImageObject()
                    bPictureValid = True
                End If

                Return mPicture

            End Get

        End Property

        <System.ComponentModel.Description("Control generated Windows Enhanced Metafile based strictly on the sizes selected by the user.")>
        Public ReadOnly Property IndependentEMF() As Metafile
            Get
                ' CreateIndependentEMF disposes the previous metafile first, so a reference from
                ' an earlier read stops being usable after a rebuild.
                If Not bIndependentEMFValid OrElse mIndependentEMF Is Nothing Then
                    CreateIndependentEMF()
                    bIndependentEMFValid = True
                End If
                Return mIndependentEMF

            End Get
        End Property

        <System.ComponentModel.Description("Control generated Windows Bitmap type image representing the barcode.")>
        Public ReadOnly Property BMPPicture() As Bitmap
            Get
                If Not bBMPPictureValid OrElse mBmpPicture Is Nothing Then
                    ' The old bitmap is disposed before rebuilding, so the inherited CreateBitmap
                    ' receives Nothing as its first argument here.
                    If Not mBmpPicture Is Nothing Then
                        mBmpPicture.Dispose()
                        mBmpPicture = Nothing
                    End If
                    CreateBitmap()
                    bBMPPictureValid = True
                End If
                Return mBmpPicture

            End Get

        End Property

        <System.ComponentModel.Description("Determines the color of the barcode.")>
        Public Overrides Property ForeColor() As Color
            Get
                ' Maps the Control color onto the barcode's bar color; the base Control's
                ' ForeColor is not changed.
                Return barColor

            End Get
            Set(ByVal Value As Color)
                barColor = Value
                If Not mDoPaint Then : Exit Property : End If
                imagesValid = False

            End Set

        End Property

        <System.ComponentModel.Description("Determines the background color of the barcode.")>
        Public Overrides Property BackColor() As Color
            Get
                Return backgroundColor

            End Get

            Set(ByVal Value As Color)
                ' Color.Transparent skips the background clear and fill in PaintEntryPoint and the
                ' image builders, and makes SaveImageAs key out the background pixel.
                backgroundColor = Value

                If Not mDoPaint Then
                    Return

                End If
                imagesValid = False

            End Set

        End Property

        <System.ComponentModel.Description("The number of degrees that the image should be rotated., of the RotationAngles enum.")>
        Public Property RotationAngle() As RotationAngles
            Get
                Return MyBase.rotationAngle

            End Get
            Set(ByVal Value As RotationAngles)
                ' At 90 and 270 degrees, SizeControlArea and the background fill swap width and
                ' height, and PaintOnGraphics rotates its offsets to match.
                MyBase.rotationAngle = Value
                If Not mDoPaint Then
                    Return

                End If

                imagesValid = False

            End Set

        End Property

        <System.ComponentModel.Description("Converts a RGB image to 1 bit-per-pixel monochrome bitmap.")>
        Public Property OneBitPerPixelImage() As Boolean
            Get
                Return MyBase.oneBitPerPixelImage

            End Get
            Set(ByVal Value As Boolean)
                ' In this class, the flag is read only by SaveImageAs, and only when saving as
                ' BMP.
                MyBase.oneBitPerPixelImage = Value
                If Not mDoPaint Then
                    Return

                End If
                imagesValid = False

            End Set

        End Property

        <System.ComponentModel.Description("Determines if data after the tilde character and the next three digits should be interpreted as an ASCII code. Used only for Code128 Auto.")>
        Public Property ApplyTilde() As Boolean
            Get
                Return MyBase.applyTilde

            End Get
            Set(ByVal Value As Boolean)
                MyBase.applyTilde = Value
                If Not mDoPaint Then
                    Return

                End If
                imagesValid = False

            End Set

        End Property

        <System.ComponentModel.Description("Determines if the control is a demo or licensed version (Read-Only)")>
        Public ReadOnly Property IsDemo() As Boolean
            Get
                Return mIsDemo
            End Get
        End Property

        <System.ComponentModel.Description("The caption to be placed above the barcode.")>
        Public Property CaptionAbove() As String
            Get
                Return MyBase.captionAbove

            End Get
            Set(ByVal Value As String)
                MyBase.captionAbove = Value
                If Not mDoPaint Then
                    Return
                End If
                imagesValid = False

            End Set

        End Property

        <System.ComponentModel.Description("The caption to be placed below the barcode.")>
        Public Property CaptionBelow() As String
            Get
                Return MyBase.captionBelow

            End Get
            Set(ByVal Value As String)
                MyBase.captionBelow = Value
                If Not mDoPaint Then
                    Return
                End If
                imagesValid = False

            End Set

        End Property

        <System.ComponentModel.Description("The font of the caption above the barcode.")>
        Public Property CaptionFontAbove() As Font
            Get
                Return MyBase.captionFontAbove

            End Get
            Set(ByVal Value As Font)
                MyBase.captionFontAbove = Value
                If Not mDoPaint Then
                    Return
                End If
                imagesValid = False

            End Set

        End Property

        <System.ComponentModel.Description("The font of the caption below the barcode.")>
        Public Property CaptionFontBelow() As Font
            Get
                Return MyBase.captionFontBelow

            End Get
            Set(ByVal Value As Font)
                MyBase.captionFontBelow = Value
                If Not mDoPaint Then
                    Return
                End If
                imagesValid = False

            End Set

        End Property

        <System.ComponentModel.Description("The amount of space, in CM, between the bottom of the top caption and the top of the barcode.")>
        Public Property CaptionTopSpace() As Single
            Get
                Return inCaptionTopSpace

            End Get
            Set(ByVal Value As Single)
                inCaptionTopSpace = Value
                If Not mDoPaint Then
                    Return
                End If
                imagesValid = False

            End Set

        End Property

        <System.ComponentModel.Description("The amount of space, in CM, between the bottom of the barcode and the top of the bottom caption.")>
        Public Property CaptionBottomSpace() As Single
            Get
                Return inCaptionBottomSpace

            End Get
            Set(ByVal Value As Single)
                inCaptionBottomSpace = Value
                If Not mDoPaint Then
                    Return
                End If
                imagesValid = False

            End Set

        End Property

        <System.ComponentModel.Description("The font color of the caption above the barcode.")>
        Public Property CaptionTopColor() As Color
            Get
                Return MyBase.captionTopColor

            End Get

            Set(ByVal Value As Color)
                MyBase.captionTopColor = Value
                If Not mDoPaint Then
                    Return
                End If
                imagesValid = False

            End Set

        End Property

        <System.ComponentModel.Description("The font color of the caption below the barcode.")>
        Public Property CaptionBottomColor() As Color
            Get
                Return MyBase.captionBottomColor

            End Get

            Set(ByVal Value As Color)
                MyBase.captionBottomColor = Value
                If Not mDoPaint Then
                    Return
                End If
                imagesValid = False

            End Set

        End Property

        <System.ComponentModel.Description("The alignment of the text of the caption below the barcode.")>
        Public Property CaptionBottomAlignment() As System.Drawing.StringAlignment
            Get
                Return MyBase.captionBottomAlignment

            End Get
            Set(ByVal Value As System.Drawing.StringAlignment)
                MyBase.captionBottomAlignment = Value
                If Not mDoPaint Then
                    Return
                End If
                imagesValid = False

            End Set

        End Property


        <System.ComponentModel.Description("The alignment of the text of the caption above the barcode.")>
        Public Property CaptionTopAlignment() As System.Drawing.StringAlignment
            Get
                Return MyBase.captionTopAlignment

            End Get
            Set(ByVal Value As System.Drawing.StringAlignment)
                MyBase.captionTopAlignment = Value
                If Not mDoPaint Then
                    Return
                End If
                imagesValid = False

            End Set

        End Property

        <System.ComponentModel.Description("If true the barcode UI will be updated on each property change.")>
        Public Property DoPaint() As Boolean
            Get
                Return mDoPaint

            End Get
            Set(ByVal Value As Boolean)
                ' Setting False suspends the invalidate-and-refresh step in every setter so
                ' several values can be changed; setting True clears imagesValid once, redrawing
                ' with all of them together.
                mDoPaint = Value
                If Not mDoPaint Then
                    Return
                End If
                imagesValid = False

            End Set

        End Property

        <System.ComponentModel.Description("Margin between the left side of the controls drawing area and the beginning of the bar code.")>
        Public Property LeftMarginCM() As Single
            Get
                Return inLeftMarginCM

            End Get
            Set(ByVal Value As Single)
                inLeftMarginCM = Value
                If Not mDoPaint Then
                    Return
                End If
                imagesValid = False

            End Set

        End Property

        <System.ComponentModel.Description("Margin between the top of controls drawing area and the top of the barcode.")>
        Public Property TopMarginCM() As Single
            Get
                Return inTopMarginCM

            End Get
            Set(ByVal Value As Single)
                inTopMarginCM = Value
                If Not mDoPaint Then
                    Return
                End If
                imagesValid = False

            End Set

        End Property

        <System.ComponentModel.Description("Fit painting area with equal margin on all sides of the bar code.")>
        Public Property FitControlToBarcode() As Boolean
            Get
                Return mAutoSize

            End Get
            Set(ByVal Value As Boolean)
                ' Read by OnPaint and RefreshImage; when True, the client area is resized to the
                ' barcode canvas after each paint.
                mAutoSize = Value
                If Not mDoPaint Then
                    Return
                End If
                imagesValid = False

            End Set

        End Property

        <System.ComponentModel.Description("The width of the bars in the bar code.  This is commonly called the X dimension.")>
        Public Property XDimensionCM() As Single
            Get
                Return inXDimensionCM

            End Get
            Set(ByVal Value As Single)
                inXDimensionCM = Value
                If Not mDoPaint Then
                    Return
                End If
                imagesValid = False

            End Set

        End Property

        <System.ComponentModel.Description("The mils measured equivalent of XDimensionCM.")>
        Public Property XDimensionMILS() As Single
            Get
                Return inXDimensionMILS

            End Get
            Set(ByVal Value As Single)
                inXDimensionMILS = Value
                If Not mDoPaint Then
                    Return
                End If
                imagesValid = False

            End Set

        End Property

        <System.ComponentModel.Description("The method of encoding for the Data Matrix barcode.")>
        Public Property EncodingMode() As EncodingModes
            Get
                Return MyBase.encodingMode

            End Get
            Set(ByVal Value As EncodingModes)
                MyBase.encodingMode = Value
                If Not mDoPaint Then
                    Return
                End If
                imagesValid = False

            End Set

        End Property

        <System.ComponentModel.Description("The preferred matrix format for the display of the barcode.")>
        Public Property PreferredFormat() As PreferredFormats
            Get
                Return MyBase.preferredFormat

            End Get
            Set(ByVal Value As PreferredFormats)
                MyBase.preferredFormat = Value
                If Not mDoPaint Then
                    Return
                End If
                imagesValid = False

            End Set

        End Property

        <System.ComponentModel.Description("Returns the current format of the data matrix symbol.")>
        Public ReadOnly Property CurrentFormat() As PreferredFormats
            Get
                Return inCurrentFormat
            End Get
        End Property


#End Region

    End Class

End Namespace
