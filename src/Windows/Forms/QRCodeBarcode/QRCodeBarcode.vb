' Renders a QR Code inside a Windows Forms control, and produces the same drawing as an enhanced
' metafile, a metafile at a fixed 96 DPI, a bitmap, image files, or on a caller's Graphics. Every
' output path calls PaintEntryPoint. It sizes the elements from a DPI value, encodes the data into
' a module matrix, fills and rotates the canvas, and then draws the captions and modules. Property
' setters write inherited fields and, while DoPaint is on, clear the shared validity flags. The
' Picture, IndependentEMF and BMPPicture getters rebuild their cached image only when its flag is
' false. The working resolution comes from the screen, a printer or a custom value, and is cached
' in myresolution.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Drawing.Imaging
Imports Microsoft.Win32
Imports System.Drawing.Printing
Imports System.IO

Namespace Windows.Forms.QRCodeBarcode

''' <summary>
''' The constructors show the demo dialog, set black-on-white colors, and seed the resolution from
''' the screen DPI before any property is read.
''' </summary>
<ToolboxBitmap(GetType(QRCodeBarcode)), ToolboxItem(True)> _
Public Class QRCodeBarcode

    ''' <summary>
    ''' Each flag belongs to one cached image (mIndependentEMF, mPicture, mBmpPicture); a false flag
    ''' makes the matching getter dispose the old image and rebuild it.
    ''' </summary>
    Private bIndependentEMFValid As Boolean = False
    Private bPictureValid As Boolean = False
    Private bBMPPictureValid As Boolean = False
    Private mPicture As Imaging.Metafile
    Private mIndependentEMF As Imaging.Metafile

    ''' <summary>
    ''' Reads true only when all three caches are flagged valid; the setter writes all three flags
    ''' at once, so one property change invalidates every output together.
    ''' </summary>
    Friend Property imagesValid() As Boolean
        Get
            Return bPictureValid And bIndependentEMFValid And bBMPPictureValid
        End Get
        Set(ByVal Value As Boolean)
            bPictureValid = Value
            bIndependentEMFValid = Value
            bBMPPictureValid = Value
            ' Only a shown, visible control is repainted; instances built with the
            ' invisibleInstance constructor never trigger Refresh from here.
            If Value = False AndAlso Visible = True AndAlso invisibleInstance = False Then
                Refresh()
            End If
        End Set
    End Property

    ' Engine controlling DPI.
    Private myresolution As Single = -1

    Friend printerGraphicsValid As Boolean = False

    ''' <summary>
    ''' The cached value is in dots per inch when computed here, and -1 means not yet known; the
    ''' constructors already assign a screen value through InitBlock, so the lazy branch runs only
    ''' after -1 is assigned again.
    ''' </summary>
    Friend Property currentResolution() As Single
        Get
            If myresolution = -1 Then
                If UserResolution <> Resolutions.Printer Then
                    If UserResolution <> Resolutions.Screen Then
                        If UserResolution = Resolutions.Custom Then
                            ' Custom mode with no stored value falls back to 96 DPI.
                            myresolution = 96
                        End If
                    Else
                        Dim g As Graphics = Me.CreateGraphics()
                        Dim myRes = g.DpiX
                        g.Dispose()
                        ' The screen path also refreshes displayResolution in dots per centimetre,
                        ' e.g. 96 DPI gives 96 / 2.54 ≈ 37.8.
                        displayResolution = myRes / 2.54F
                        myresolution = myRes
                    End If
                Else
                    ' RefreshPrinterDPI stores its result through the setter, so myresolution is
                    ' normally no longer -1 when the Return below runs.
                    RefreshPrinterDPI()
                End If
            End If

            Return myresolution
        End Get
        Set(ByVal Value As Single)
            myresolution = Value
        End Set
    End Property

    ''' <summary>
    ''' Selects which source feeds currentResolution; the Resolution property changes it and
    ''' recomputes the value.
    ''' </summary>
    Friend UserResolution As Resolutions = Resolutions.Printer

    ''' <summary>
    ''' Measurement Graphics for the chosen printer; in Printer mode CreateImageObject uses its
    ''' device context as the metafile reference. RefreshPrinterDPI replaces it.
    ''' </summary>
    Friend mPrinterGraphics As Graphics = Nothing
    ''' <summary>
    ''' Last horizontal resolution read from the printer, with 600 used whenever the printer reports
    ''' no positive value.
    ''' </summary>
    Friend DefaultPrinterResolution As Single = 600
    ''' <summary>
    ''' Empty means use the default printer; otherwise RefreshPrinterDPI tries this printer name
    ''' first.
    ''' </summary>
    Friend mResolutionPrinterToUse As String = ""

    Friend mBmpPicture As Bitmap = Nothing

    Friend invisibleInstance As Boolean = False
    Private mIsDemo As Boolean = True


    ''' <summary>
    ''' Equals 96 / 2.54, the per-centimetre value for 96 DPI, until a screen DPI query replaces it.
    ''' </summary>
    Friend displayResolution As Single = 37.795277

    ' Control the control's design size
    Friend Sub SizeControlArea(ByVal grfx As Graphics)
        ' Swaps width and height for 90 and 270 degree rotations. For example, a 200.7 x 150.2
        ' canvas at 90 degrees gives a ClientSize of 150 x 200, because Fix truncates.
        Dim ctlSize As Size = New Size(0, 0)

        If rotationAngle = RotationAngles.Zero_Degrees OrElse rotationAngle = RotationAngles.One_Hundred_Eighty_Degrees Then
            ctlSize.Width = CInt(Fix(CanvasSize.Width))
            ctlSize.Height = CInt(Fix(CanvasSize.Height))
        Else
            ctlSize.Width = CInt(Fix(CanvasSize.Height))
            ctlSize.Height = CInt(Fix(CanvasSize.Width))
        End If

        Me.ClientSize = ctlSize
    End Sub

    ' true/false--Should auto sizing be used to size the barcode.
    Friend autoSize As Boolean = True

    ' Indicates that Paint events should occur automatically when the resolution or data changes.
    Friend mDoPaint As Boolean = True
 
    ' If true data will not cleared before the control paints on it.
    Friend doNotClearGraphics As Boolean = False

    ''' <summary>
    ''' Rebuilds mPicture as a metafile recorded against either the printer or the screen device
    ''' context, so its device resolution matches the current Resolution mode.
    ''' </summary>
    Friend Sub CreateImageObject()

        'create the image object

        Dim g As Graphics = Nothing
        Dim stm As MemoryStream = Nothing
        Dim imgFile As Imaging.Metafile = Nothing
        Dim h As IntPtr

        If UserResolution = Resolutions.Printer Then
            Try
                ' The printer Graphics is created lazily. If it still cannot be obtained or its
                ' HDC fails, the method returns without touching mPicture.
                If mPrinterGraphics Is Nothing Then RefreshPrinterDPI()
                h = mPrinterGraphics.GetHdc()
                stm = New MemoryStream
                ' The HDC only serves as the reference device for the recording. It is released
                ' right after the Metafile is constructed, before any drawing happens.
                imgFile = New Imaging.Metafile(stm, h)
                mPrinterGraphics.ReleaseHdc(h)
            Catch
                Exit Sub
            End Try
        Else

            g = Me.CreateGraphics
            g.PageUnit = GraphicsUnit.Pixel
            g.PageScale = 1

            h = g.GetHdc
            stm = New MemoryStream
            imgFile = New Imaging.Metafile(stm, h)
            g.ReleaseHdc(h)
            g.Dispose()
        End If

        ' Drawing goes into the metafile through a Graphics opened on it; only after this Graphics
        ' is disposed is the recording complete enough to clone.
        g = Graphics.FromImage(imgFile)
        g.PageUnit = GraphicsUnit.Pixel
        g.PageScale = 1

        ' Transparent backgrounds skip the clear so the metafile keeps no background fill.
        If backgroundColor <> Color.Transparent Then g.Clear(backgroundColor)

        ' Draws at currentResolution without autosize and with the background rectangle
        ' (IsImageObject True).
        PaintEntryPoint(g, currentResolution, False, True)
        g.Dispose()

        g = Nothing

        ' The clone becomes the cached picture, and the recording object is disposed right away.
        mPicture = imgFile.Clone()
        imgFile.Dispose()
        stm = Nothing
        imgFile = Nothing

        System.GC.Collect()
    End Sub

    ' Since the graphics within this control can and do adjust based on DPI 
    ' settings.  This function creates an independent Metafile with a known 
    ' DPI setting.  This way the file can be reopened at any other control 
    ' instance and printed regardless of DPI and without reference to this 
    ' instance.
    Friend Sub CreateIndependentEMF()
        ' use the screen's DPI so the bar code looks good on the computer
        ' monitor in WYSIWYG mode
        Dim g As Graphics = Nothing

        Try
            g = Me.CreateGraphics()
        Catch
            g = Me.CreateGraphics()
        End Try

        ' The screen supplies the metafile's reference device, and the drawing below uses a fixed
        ' 96 DPI instead of currentResolution. The element sizes therefore do not depend on the
        ' Resolution mode.
        g.PageUnit = GraphicsUnit.Inch
        g.PageScale = 1

        Dim h = g.GetHdc
        Dim stm = New MemoryStream
        Dim imgFile = New Imaging.Metafile(stm, h)

        g.ReleaseHdc(h)
        g.Dispose()

        g = Graphics.FromImage(imgFile)
        g.PageUnit = GraphicsUnit.Pixel
        g.PageScale = 1

        If backgroundColor <> Color.Transparent Then g.Clear(backgroundColor)

        'be certain to save the transform so you don't interupt the rotations
        Dim myTransform As Drawing2D.Matrix = g.Transform

        ' After the paint, the transform saved before it is put back, because RotateTheImage
        ' changes g.Transform during the call.
        PaintEntryPoint(g, 96, False, True)

        'now set the transform back to the original value
        g.Transform = myTransform
        g.Dispose()

        ' The recorded metafile is stored directly as the cache, without the clone used in
        ' CreateImageObject.
        mIndependentEMF = imgFile

        stm = Nothing
        imgFile = Nothing

    End Sub

    ''' <summary>
    ''' Paints straight onto the control's surface at the screen DPI and honours autoSize, unlike
    ''' the image-producing methods.
    ''' </summary>
    Public Sub RefreshImage()
        'this fires from paint event, but handles autosize
        Dim g As Graphics = Me.CreateGraphics()
        g.PageUnit = GraphicsUnit.Pixel
        g.PageScale = 1
        PaintEntryPoint(g, g.DpiX, autoSize, True)
        g.Dispose()
    End Sub
    ''' <summary>
    ''' Maps the caller's offsets into the rotated coordinate space that PaintEntryPoint fills. For
    ''' example, at 90 degrees xOffset 10 and yOffset 20 become mXOffset 20 and mYOffset -10, and
    ''' the background rectangle is then filled at (-mYOffset, mXOffset) = (10, 20).
    ''' </summary>
    Public Sub PaintOnGraphics(ByVal grfx As Graphics, ByVal xOffset As Single, ByVal yOffset As Single)
        'this accounts for rotations

        If rotationAngle = RotationAngles.Zero_Degrees Then
            mXOffset = xOffset
            mYOffset = yOffset
        ElseIf rotationAngle = RotationAngles.Ninety_Degrees Then
            mXOffset = yOffset
            mYOffset = -xOffset
        ElseIf rotationAngle = RotationAngles.One_Hundred_Eighty_Degrees Then
            mXOffset = -xOffset
            mYOffset = -yOffset
        ElseIf rotationAngle = RotationAngles.Two_Hundred_Seventy_Degrees Then
            mXOffset = -yOffset
            mYOffset = xOffset
        End If

        ' Keeps the caller's existing content, because PaintEntryPoint clears the surface unless
        ' this flag is set.
        doNotClearGraphics = True

        Dim saveUnits As GraphicsUnit = grfx.PageUnit
        grfx.PageUnit = GraphicsUnit.Pixel

        ' The resolution is temporarily replaced with the target device's dots per centimetre
        ' (DpiX / 2.54) and restored after painting.
        Dim saveResolution As Single = currentResolution
        currentResolution = grfx.DpiX / 2.54F

        PaintEntryPoint(grfx, grfx.DpiX, False, True)
        ' Clears the rotation applied during painting so the caller's Graphics is not left
        ' transformed.
        grfx.ResetTransform()
        currentResolution = saveResolution
        doNotClearGraphics = False
        grfx.PageUnit = saveUnits

        ' Offsets are reset so that later paints on the control or into images start at the
        ' origin.
        mXOffset = 0
        mYOffset = 0

    End Sub
    ''' <summary>
    ''' Forces a fresh recording rather than the cached picture. If CreateImageObject leaves
    ''' mPicture empty, Save throws and the method returns False.
    ''' </summary>
    Public Function SaveMetafile(ByVal FileNameAndPath As String) As Boolean
        'save as EMF image
        Try
            If mPicture IsNot Nothing Then mPicture.Dispose()
            mPicture = Nothing

            CreateImageObject()
            mPicture.Save(FileNameAndPath)

            Return True
        Catch
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Same pattern as SaveMetafile, but it always rebuilds the fixed 96 DPI metafile before
    ''' writing it.
    ''' </summary>
    Public Function SaveIndependentEMF(ByVal FileNameAndPath As String) As Boolean
        'save as independent EMF image
        Try
            If mIndependentEMF IsNot Nothing Then mIndependentEMF.Dispose()
            mIndependentEMF = Nothing

            CreateIndependentEMF()
            mIndependentEMF.Save(FileNameAndPath)

            Return True
        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds the bitmap at the current resolution and then writes it in the requested raster
    ''' format; any failure returns False.
    ''' </summary>
    Public Function SaveImageAs(ByVal FileNameAndPath As String, ByVal imageFmt As Imaging.ImageFormat) As Boolean
        'used to save as any other image, other than windows metafile
        CreateBitmap()
        Try
            If backgroundColor = Color.Transparent Then
                ' Treats the colour of the pixel at (1,1) as the background and makes every pixel
                ' of that colour transparent.
                Dim BAcolor As Color = mBmpPicture.GetPixel(1, 1)
                mBmpPicture.MakeTransparent(BAcolor)
            End If

            ' The format is compared by object reference, so the JPEG branch runs only for the
            ' shared ImageFormat.Jpeg instance.
            If imageFmt Is Imaging.ImageFormat.Jpeg Then
                'JPEG can't be transparent
                Dim info As Imaging.ImageCodecInfo() = Imaging.ImageCodecInfo.GetImageEncoders()
                Dim quality As Integer = 100
                Dim encoderParams As System.Drawing.Imaging.EncoderParameters = New Imaging.EncoderParameters()
                ' JPEG output is encoded at the highest quality setting (100).
                Dim encoderParam As Imaging.EncoderParameter = New Imaging.EncoderParameter(Imaging.Encoder.Quality, CLng(quality))
                encoderParams.Param(0) = encoderParam
                mBmpPicture.Save(FileNameAndPath, info(1), encoderParams)
            Else
                ' The one-bit conversion applies only to BMP output, and it replaces the cached
                ' bitmap with the converted one.
                If imageFmt Is Imaging.ImageFormat.Bmp AndAlso oneBitPerPixelImage Then
                    mBmpPicture = OneBitPerPixel(mBmpPicture)
                End If

                mBmpPicture.Save(FileNameAndPath, imageFmt)
            End If
            Return True
        Catch
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Reads the horizontal DPI of the default printer, or of the printer named by
    ''' ResolutionPrinterToUse. It stores that DPI in DefaultPrinterResolution and currentResolution
    ''' and recreates the measurement Graphics. Whenever its result is 0 or negative, 600 is used
    ''' instead.
    ''' </summary>
    Public Sub RefreshPrinterDPI()
        Try
            Dim ps As New PageSettings
            Dim pr As PrinterResolution
            Dim savePrinterName As String

            If mResolutionPrinterToUse = "" Then
                pr = ps.PrinterResolution

                ' Only a change in the default printer's DPI recreates the Graphics and
                ' invalidates the images; when the DPI is unchanged, the values are just restored.
                If DefaultPrinterResolution <> pr.X Then
                    DefaultPrinterResolution = pr.X

                    If DefaultPrinterResolution > 0 Then
                        currentResolution = DefaultPrinterResolution

                        'Dispose of the old instance
                        If mPrinterGraphics Is Nothing = False Then
                            mPrinterGraphics.Dispose()
                            mPrinterGraphics = Nothing
                        End If

                        'now create a new one
                        mPrinterGraphics = ps.PrinterSettings.CreateMeasurementGraphics

                    Else
                        currentResolution = 600
                    End If

                    ' While DoPaint is on, a changed DPI rebuilds all cached images and repaints
                    ' the control.
                    If mDoPaint Then imagesValid = False
                Else
                    ' When the DPI is unchanged, the measurement Graphics is created only if it is
                    ' missing, and the existing one is kept.
                    If mPrinterGraphics Is Nothing Then
                        'create a new one
                        mPrinterGraphics = ps.PrinterSettings.CreateMeasurementGraphics
                    End If
                    currentResolution = If(DefaultPrinterResolution > 0, DefaultPrinterResolution, 600.0F)
                End If
            Else
                'they have other page setups, and we want this one
                savePrinterName = ps.PrinterSettings.PrinterName
                Try
                    ' Selecting a printer that is not installed makes IsValid false. The name is
                    ' then restored, and the resolution below is read from the original printer.
                    ps.PrinterSettings.PrinterName = mResolutionPrinterToUse

                    If ps.PrinterSettings.IsValid = False Then
                        ps.PrinterSettings.PrinterName = savePrinterName
                    Else
                        If Not mPrinterGraphics Is Nothing Then
                            mPrinterGraphics.Dispose()
                            mPrinterGraphics = Nothing
                        End If

                        mPrinterGraphics = ps.PrinterSettings.CreateMeasurementGraphics
                    End If

                    ' The resolution is read from whichever printer ended up selected, valid or
                    ' restored.
                    pr = ps.PrinterResolution
                    DefaultPrinterResolution = pr.X
                    currentResolution = If(DefaultPrinterResolution > 0, DefaultPrinterResolution, 600.0F)
                Catch
                    ' If switching printers throws, the method reverts to the saved printer name
                    ' and reads its resolution.
                    ps.PrinterSettings.PrinterName = savePrinterName
                    pr = ps.PrinterResolution
                    DefaultPrinterResolution = pr.X
                    currentResolution = If(DefaultPrinterResolution > 0, DefaultPrinterResolution, 600.0F)
                End Try

                If mDoPaint Then imagesValid = False
            End If

            ps = Nothing
            pr = Nothing
        Catch
            'if not supported return a 600DPI which is fairly common
            DefaultPrinterResolution = 600
        End Try
    End Sub

    ''' <summary>
    ''' Common drawing routine for every output. It clears the surface, computes the sizes for dpi,
    ''' sets the caption font, encodes the data, fills the canvas for image outputs, and then
    ''' rotates and draws the captions and modules.
    ''' </summary>
    Private Sub PaintEntryPoint(ByVal grfx As Graphics, ByVal dpi As Single, _
                                ByVal DoAutoSize As Boolean, ByVal IsImageObject As Boolean)

        ' Paint the bar code on grfx using the resolution in dpi.
        ' If DoAutoSize is true, expand the bar code to fill the display
        ' or printer area.

        If backgroundColor <> Color.Transparent AndAlso Not doNotClearGraphics Then grfx.Clear(backgroundColor)

        ' Make sure the sizes are reasonable.
        If dpi <> 0 Then
            ' Sizes are computed per centimetre; for example, 600 DPI gives about 236.2 dots per
            ' cm and 96 DPI about 37.8.
            Dim res As Single = dpi / 2.54F

            CalculateSizesPixels(res)
        Else
            ' A dpi of 0 switches to inch-based sizing instead of pixel sizing.
            CalculateSizesInches()
        End If

        ' The caption font is set before the empty-data check, so it is updated even when nothing
        ' is drawn.
        SetCaptionFont(grfx, dpi)

        ' With no data the surface has already been cleared, so the output is a blank background.
        If Me.UserData.Length = 0 Then Exit Sub 'don't print if no data

        Dim ModData As Integer()()
        ' A Nothing matrix means encoding produced nothing, and the method then draws nothing
        ' beyond the clear.
        ModData = EncodeMatrix()

        If Not ModData Is Nothing Then
            ' The canvas size must be computed before the fill and rotation, because both use
            ' CanvasSize.
            CalculateCanvasSize(grfx)

            If IsImageObject AndAlso backgroundColor <> Color.Transparent Then
                Using bgBrush As New SolidBrush(backgroundColor)
                    If rotationAngle = RotationAngles.Zero_Degrees Then
                        grfx.FillRectangle(bgBrush, mXOffset, mYOffset, _
                        CanvasSize.Width, CanvasSize.Height)
                    ElseIf rotationAngle = RotationAngles.One_Hundred_Eighty_Degrees Then
                        grfx.FillRectangle(bgBrush, -mXOffset, -mYOffset, _
                        CanvasSize.Width, CanvasSize.Height)
                    ElseIf rotationAngle = RotationAngles.Ninety_Degrees Then
                        ' Quarter-turn rotations swap the rectangle's width and height and negate
                        ' one offset. This matches the mapping done in PaintOnGraphics, so the
                        ' fill lands under the rotated barcode.
                        grfx.FillRectangle(bgBrush, -mYOffset, mXOffset, _
                        CanvasSize.Height, CanvasSize.Width)
                    ElseIf rotationAngle = RotationAngles.Two_Hundred_Seventy_Degrees Then
                        grfx.FillRectangle(bgBrush, mYOffset, -mXOffset, _
                        CanvasSize.Height, CanvasSize.Width)
                    End If
                End Using
            End If

            ' The rotation is applied after the background fill, so captions and modules are drawn
            ' in the rotated space.
            RotateTheImage(grfx)

            If captionAbove <> "" Then DrawTopCaption(grfx)

            'draw the barcode
            PaintMatrixBarcode(grfx, ModData, True)

            If captionBelow <> "" Then DrawBottomCaption(grfx)

            PaintDemo(grfx, dpi)
        End If
    End Sub
    Private Overloads Sub CreateBitmap()
        ' Passes the current resolution truncated to whole DPI (for example 600.9 becomes 600) and
        ' keeps the returned bitmap as the cache.
        mBmpPicture = Me.CreateBitmap(mBmpPicture, CInt(Fix(currentResolution)))
    End Sub

    Public Property ResolutionPrinterToUse() As String
        Get
            Return mResolutionPrinterToUse
        End Get
        Set(ByVal Value As String)
            ' Only a real change to the printer name marks the printer Graphics stale and
            ' invalidates the images.
            If mResolutionPrinterToUse <> Value Then
                mResolutionPrinterToUse = Value
                printerGraphicsValid = False
                imagesValid = False
            End If
        End Set
    End Property

    <System.ComponentModel.Description("Integer that determines the specific resolution, in DPI, to use when displaying the barcode.")> _
    Public Property ResolutionCustomDPI() As Single
        Get
            ' Truncates to two decimal places; for example, 96.456 is returned as 96.45.
            Return Fix(currentResolution * 100) / 100
        End Get
        Set(ByVal Value As Single)
            Dim saveRes As Single = currentResolution

            ' A new value is accepted only in Custom mode; in Screen or Printer mode the previous
            ' resolution is written back.
            If UserResolution <> Resolutions.Printer AndAlso _
                UserResolution <> Resolutions.Screen Then

                If UserResolution = Resolutions.Custom Then
                    Try
                        currentResolution = Value
                    Catch
                        currentResolution = saveRes
                    End Try
                End If
            Else
                currentResolution = saveRes
            End If

            ' Images are invalidated even when the value was rejected, as long as DoPaint is on.
            If mDoPaint Then imagesValid = False

        End Set
    End Property

    <System.ComponentModel.Description("Determines what value to use for resolution.  Screen = Display Resolution, Printer = Default Printer Resolution, Custom = Setting in ResolutionCustomDPI.")> _
    Public Property Resolution() As Resolutions
        Get
            Return UserResolution
        End Get
        Set(ByVal Value As Resolutions)
            ' Only switching to a different mode counts as a change. Re-selecting the current mode
            ' does not requery the printer or the screen.
            Dim changed As Boolean = False

            If Value = Resolutions.Printer AndAlso Not UserResolution = Resolutions.Printer Then
                changed = True
                UserResolution = Value

                RefreshPrinterDPI()

            ElseIf Value = Resolutions.Screen AndAlso Not UserResolution = Resolutions.Screen Then
                changed = True
                UserResolution = Value
                Dim g As Graphics = Me.CreateGraphics()
                Dim myRes = g.DpiX
                g.Dispose()
                displayResolution = myRes / 2.54F

                currentResolution = myRes
            ElseIf Value = Resolutions.Custom AndAlso Not UserResolution = Resolutions.Custom Then
                changed = True
                UserResolution = Value

                ' Entering Custom mode keeps the current resolution and uses 96 only when the
                ' value still reads -1.
                If Not currentResolution <> -1 Then currentResolution = 96

            End If
            If mDoPaint AndAlso changed Then imagesValid = False

        End Set
    End Property

    <System.ComponentModel.Bindable(True), System.ComponentModel.Description("A string representation of the data that will be encoded into the barcode.")> _
    Public Overloads Property DataToEncode() As String
        Get
            Return UserData
        End Get
        Set(ByVal Value As String)
            ' Changing the data, like every setter below, invalidates all three caches only while
            ' DoPaint is on; otherwise the cached images keep the old content.
            UserData = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property
    <System.ComponentModel.Description("Control generated Windows Enhanced Metafile of the barcode.")> _
    Public ReadOnly Property Picture() As System.Drawing.Imaging.Metafile
        Get
            ' Rebuilds when the flag is off or the cache is empty, disposing the stale metafile
            ' first.
            If Not (bPictureValid AndAlso mPicture IsNot Nothing) Then
                If Not mPicture Is Nothing Then
                    mPicture.Dispose()
                    mPicture = Nothing
                End If

                CreateImageObject()
                bPictureValid = True
            End If

            Return mPicture
        End Get
    End Property

    <System.ComponentModel.Description("Control generated Windows Enhanced Metafile based strictly on the sizes selected by the user.")> _
    Public ReadOnly Property IndependentEMF() As Imaging.Metafile
        Get
            ' Same lazy rebuild as Picture, but the fixed 96 DPI metafile is produced.
            If Not (bIndependentEMFValid AndAlso mIndependentEMF IsNot Nothing) Then
                If Not mIndependentEMF Is Nothing Then mIndependentEMF.Dispose()
                mIndependentEMF = Nothing
                CreateIndependentEMF()
                bIndependentEMFValid = True
            End If

            Return mIndependentEMF
        End Get
    End Property
    <System.ComponentModel.Description("Control generated Windows Bitmap type image representing the barcode.")> _
    Public ReadOnly Property BMPPicture() As Bitmap
        Get
            ' The bitmap is rebuilt at the current resolution whenever the cache is stale or
            ' missing.
            If Not (bBMPPictureValid AndAlso mBmpPicture IsNot Nothing) Then
                If Not mBmpPicture Is Nothing Then mBmpPicture.Dispose()
                mBmpPicture = Nothing
                CreateBitmap()
                bBMPPictureValid = True
            End If

            Return mBmpPicture
        End Get
    End Property

    <System.ComponentModel.Description("Determines the color of the barcode.")> _
    Public Overrides Property ForeColor() As System.Drawing.Color
        Get
            ' ForeColor and BackColor are stored in the barcode's own colour fields, which are
            ' what the painting code uses.
            Return barColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            barColor = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property
    <System.ComponentModel.Description("Determines the background color of the barcode.")> _
    Public Overrides Property BackColor() As System.Drawing.Color
        Get
            Return backgroundColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            ' Setting Transparent disables both the clear and the background fill, and makes
            ' SaveImageAs treat the corner colour as transparent.
            backgroundColor = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <System.ComponentModel.Description("The number of degrees that the image should be rotated., of the RotationAngles enum.")> _
    Public Shadows Property RotationAngle() As RotationAngles
        Get
            Return MyBase.rotationAngle
        End Get
        Set(ByVal Value As RotationAngles)
            MyBase.rotationAngle = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <System.ComponentModel.Description("Converts a RGB image to 1 bit-per-pixel monochrome bitmap.")> _
    Public Shadows Property OneBitPerPixelImage() As Boolean
        Get
            Return MyBase.oneBitPerPixelImage
        End Get
        Set(ByVal Value As Boolean)
            MyBase.oneBitPerPixelImage = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <System.ComponentModel.Description("Determines if a best pattern mask will be processed.")> _
    Public Property BestMask() As Boolean
        Get
            Return applyBestMask
        End Get
        Set(ByVal Value As Boolean)
            applyBestMask = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <System.ComponentModel.Description("Determines if data after the tilde character and the next three digits should be interpreted as an ASCII code. Used only for Code128 Auto.")> _
    Public Shadows Property ApplyTilde() As Boolean
        Get
            Return MyBase.applyTilde
        End Get
        Set(ByVal Value As Boolean)
            MyBase.applyTilde = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <System.ComponentModel.Description("Determines if the control is a demo or licensed version (Read-Only)")> _
   Public ReadOnly Property IsDemo() As Boolean
        Get
            Return mIsDemo
        End Get
    End Property

    <System.ComponentModel.Description("The caption to be placed above the barcode.")> _
    Public Shadows Property CaptionAbove() As String
        Get
            Return MyBase.captionAbove
        End Get
        Set(ByVal Value As String)
            MyBase.captionAbove = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property
    <System.ComponentModel.Description("The caption to be placed below the barcode.")> _
    Public Shadows Property CaptionBelow() As String
        Get
            Return MyBase.captionBelow
        End Get
        Set(ByVal Value As String)
            MyBase.captionBelow = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <System.ComponentModel.Description("The font of the caption above the barcode.")> _
    Public Shadows Property CaptionFontAbove() As Font
        Get
            Return MyBase.captionFontAbove
        End Get
        Set(ByVal Value As Font)
            MyBase.captionFontAbove = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <System.ComponentModel.Description("The font of the caption below the barcode.")> _
    Public Shadows Property CaptionFontBelow() As Font
        Get
            Return MyBase.captionFontBelow
        End Get
        Set(ByVal Value As Font)
            MyBase.captionFontBelow = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <System.ComponentModel.Description("The amount of space, in CM, between the bottom of the top caption and the top of the barcode.")> _
    Public Overloads Property CaptionTopSpace() As Single
        Get
            Return inCaptionTopSpace
        End Get
        Set(ByVal Value As Single)
            inCaptionTopSpace = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <System.ComponentModel.Description("The amount of space, in CM, between the bottom of the barcode and the top of the bottom caption.")> _
    Public Overloads Property CaptionBottomSpace() As Single
        Get
            Return inCaptionBottomSpace
        End Get
        Set(ByVal Value As Single)
            inCaptionBottomSpace = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property
    <System.ComponentModel.Description("The font color of the caption above the barcode.")> _
    Public Shadows Property CaptionTopColor() As Color
        Get
            Return MyBase.captionTopColor
        End Get
        Set(ByVal Value As Color)
            MyBase.captionTopColor = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property
    <System.ComponentModel.Description("The font color of the caption below the barcode.")> _
    Public Shadows Property CaptionBottomColor() As Color
        Get
            Return MyBase.captionBottomColor
        End Get
        Set(ByVal Value As Color)
            MyBase.captionBottomColor = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property
    <System.ComponentModel.Description("The alignment of the text of the caption below the barcode.")> _
    Public Shadows Property CaptionBottomAlignment() As StringAlignment
        Get
            Return MyBase.captionBottomAlignment
        End Get
        Set(ByVal Value As StringAlignment)
            MyBase.captionBottomAlignment = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property
    <System.ComponentModel.Description("The alignment of the text of the caption above the barcode.")> _
    Public Shadows Property CaptionTopAlignment() As StringAlignment
        Get
            Return MyBase.captionTopAlignment
        End Get
        Set(ByVal Value As StringAlignment)
            MyBase.captionTopAlignment = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property
    <System.ComponentModel.Description("If true the barcode UI will be updated on each property change.")> _
    Public Overloads Property DoPaint() As Boolean
        Get
            Return mDoPaint
        End Get
        Set(ByVal Value As Boolean)
            mDoPaint = Value
            ' Turning painting back on invalidates everything, so changes made while it was off
            ' appear at once.
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    ' Margins
    <System.ComponentModel.Description("Margin between the left side of the controls drawing area and the beginning of the bar code.")> _
    Public Overloads Property LeftMarginCM() As Single
        Get
            Return inLeftMarginCM
        End Get
        Set(ByVal Value As Single)
            inLeftMarginCM = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property
    <System.ComponentModel.Description("Margin between the top of controls drawing area and the top of the barcode.")> _
    Public Overloads Property TopMarginCM() As Single
        Get
            Return inTopMarginCM
        End Get
        Set(ByVal Value As Single)
            inTopMarginCM = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <System.ComponentModel.Description("Fit painting area with equal margin on all sides of the bar code.")> _
    Public Overloads Property FitControlToBarcode() As Boolean
        Get
            ' The same flag controls autosizing in OnPaint and RefreshImage; the image outputs
            ' always paint without autosize.
            Return autoSize
        End Get
        Set(ByVal Value As Boolean)
            autoSize = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property
    <System.ComponentModel.Description("The width of the bars in the bar code.  This is commonly called the X dimension.")> _
    Public Overloads Property XDimensionCM() As Single
        Get
            Return inXDimensionCM
        End Get
        Set(ByVal Value As Single)
            inXDimensionCM = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property
    <System.ComponentModel.Description("The mils measured equivalent of XDimensionCM.")> _
    Public Overloads Property XDimensionMILS() As Single
        Get
            ' Kept in its own field, separate from the centimetre value; this setter does not
            ' convert between the two.
            Return inXDimensionMILS
        End Get
        Set(ByVal Value As Single)
            inXDimensionMILS = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property
    <System.ComponentModel.Description("The method of encoding for the QRCode barcode.")> _
    Public Shadows Property EncodingMode() As EncodingModes
        Get
            Return MyBase.encodingMode
        End Get
        Set(ByVal Value As EncodingModes)
            MyBase.encodingMode = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <System.ComponentModel.Description("The level of error correction for the QRCode barcode.")> _
        Public Property ErrorCorrection() As ErrorCorrectionLevels
        Get
            Return ec
        End Get
        Set(ByVal Value As ErrorCorrectionLevels)
            ec = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    <System.ComponentModel.Description("The preferred version to be used for encoding the QRCode barcode.")> _
        Public Shadows Property Version() As Versions
        Get
            Return MyBase.version
        End Get
        Set(ByVal Value As Versions)
            MyBase.version = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    Private Sub QRCodeBarcode_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

#Region " Demo Message Code "
    ''' <summary>
    ''' Shows the demo dialog at most once per hour. A per-user registry value holds the file time
    ''' of the last display.
    ''' </summary>
    Private Sub demoMessage()
        Dim demoVersion As Long
        Dim currDateTime As Long
        Dim regKey As RegistryKey

        Try
            currDateTime = DateTime.Now.ToFileTime
            regKey = Registry.CurrentUser.OpenSubKey("Software", True)
            regKey.CreateSubKey("MidaDex.com\FormsControl")
            regKey = Registry.CurrentUser.OpenSubKey("Software\MidaDex.com\FormsControl", True)
            ' A missing value converts to 0, which is file time zero, so the dialog is shown.
            demoVersion = CType(regKey.GetValue("Demo Version"), Long)

            ' The dialog is skipped only when the stored time is in the past and less than one
            ' hour ago; a stored time in the future also shows it.
            If (DateTime.FromFileTime(demoVersion).AddHours(1) > DateTime.FromFileTime(currDateTime)) AndAlso (DateTime.FromFileTime(demoVersion) < DateTime.FromFileTime(currDateTime)) Then
                'don't show on this press
                Return 'exit the function
            Else
                'this is a new dialog
                Dim demo As New DemoForm.frmDemo
                demo.ShowDialog()

                Try
                    regKey = Registry.CurrentUser.OpenSubKey("Software", True)
                    regKey.CreateSubKey("MidaDex.com\FormsControl")
                    regKey = Registry.CurrentUser.OpenSubKey("Software\MidaDex.com\FormsControl", True)
                    regKey.SetValue("Demo Version", currDateTime)
                Catch
                End Try
            End If
        Catch
            ' Any registry failure still shows the dialog, and errors from the dialog itself are
            ' ignored.
            Try
                Dim demo As New DemoForm.frmDemo
                demo.ShowDialog()
            Catch
            End Try
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' The demo dialog appears before the colours and resolution are set, so it blocks construction
    ''' until it is closed.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        demoMessage()

        'Add any initialization after the InitializeComponent() call
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        ForeColor = Color.Black
        BackColor = Color.White
        InitBlock()
    End Sub
    ''' <summary>
    ''' Builds the control without InitializeComponent for off-screen image generation. The flag set
    ''' at the end stops the imagesValid setter from calling Refresh.
    ''' </summary>
    Public Sub New(ByVal InvisibleInstance As Boolean)
        MyBase.New()

        demoMessage()
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        ForeColor = Color.Black
        BackColor = Color.White
        InitBlock()

        Me.invisibleInstance = True
    End Sub
    ''' <summary>
    ''' Seeds currentResolution with the screen DPI and displayResolution with the per-centimetre
    ''' value, e.g. 120 DPI gives about 47.24.
    ''' </summary>
    Private Sub InitBlock()
        ' initialize some member variables
        ForeColor = Color.Black
        BackColor = Color.White
        BackColor = Color.White
        Dim g As Graphics = Me.CreateGraphics()

        Dim myres = g.DpiX
        g.Dispose()
        g = Nothing

        currentResolution = myres
        displayResolution = myres / 2.54F
    End Sub

    ''' <summary>
    ''' Returns True and stores today's date when the stored date is more than 180 days old. Any
    ''' failure, including a missing or unparsable value, also returns True.
    ''' </summary>
    Private Function showFreePopup() As Boolean
        Try
            Dim currDateTime As Date = Date.Now
            Dim regKey As RegistryKey
            regKey = Registry.CurrentUser.OpenSubKey("Software", True)
            regKey.CreateSubKey("MidaDex.com\LinearFormsControl")
            regKey = Registry.CurrentUser.OpenSubKey("Software\MidaDex.com\LinearFormsControl", True)

            Dim x As String = CType(regKey.GetValue("LastFreePopup"), String)
            If currDateTime.Date.AddDays(-180) > Convert.ToDateTime(x).Date Then
                regKey.SetValue("LastFreePopup", currDateTime)
                Return True
            Else
                Return False
            End If
        Catch
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Paints at the screen DPI with autosize and without the background rectangle, then resizes
    ''' the control to the computed canvas.
    ''' </summary>
    Protected Overloads Overrides Sub OnPaint(ByVal e As PaintEventArgs)

        ' All paining of the bar code occures in this event.  Will
        ' be called automatically by Windows.
        Dim grfx As Graphics = e.Graphics

        grfx.PageUnit = GraphicsUnit.Pixel
        grfx.PageScale = 1

        PaintEntryPoint(grfx, grfx.DpiX, autoSize, False)

        ' Resizing comes after painting because CanvasSize is computed during PaintEntryPoint.
        SizeControlArea(grfx)
    End Sub

    ''' <summary>
    ''' Returns the encoded text from FontEncodeQR for the given settings; it does not change the
    ''' control's properties or its images.
    ''' </summary>
    Public Shadows Function FontEncode(ByVal DataToEncode As String, ByVal ProcessTilde As Boolean, ByVal EncMode As EncodingModes, ByVal Version As Versions, ByVal ECLevel As ErrorCorrectionLevels, ByVal BestMask As Boolean, ByVal QuietZone As Integer) As String
        Return FontEncodeQR(DataToEncode, ProcessTilde, EncMode, Version, ECLevel, BestMask, QuietZone)
    End Function

    Public Sub ShowPropertiesDialogBox()
        ' Opens the properties dialog using centimetre units.
        Me.ShowPropertiesDialogBox(PropertyPage.supportedUnits.cm)
    End Sub

    Public Sub ShowPropertiesDialogBox(ByVal units As PropertyPage.supportedUnits)
        Dim frmBcProp As New PropertyPage.frmBarcodeProperties(Me, True)
        frmBcProp.showPropertyDialogBox(units)
        frmBcProp.Dispose()
    End Sub
End Class

''' <summary>
''' Mutable width and height holder for the canvas size, both starting at 0.
''' </summary>
Friend Class CanvasSizes
    Private mWidth As Single = 0
    Private mHeight As Single = 0

    Friend Sub New()
        MyBase.New()
    End Sub
    Friend Property Width() As Single
        Get
            Return mWidth
        End Get
        Set(ByVal Value As Single)
            mWidth = Value
        End Set
    End Property
    Friend Property Height() As Single
        Get
            Return mHeight
        End Get
        Set(ByVal Value As Single)
            mHeight = Value
        End Set
    End Property
End Class

End Namespace
