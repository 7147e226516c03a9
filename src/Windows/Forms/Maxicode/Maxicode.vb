Option Strict On
Option Explicit On
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.ComponentModel

Namespace Windows.Forms.Maxicode
''' <summary>
''' Drag-and-drop MaxiCode control. Three cached images (Picture, IndependentEMF, BMPPicture) are
''' rebuilt lazily after any property change invalidates them.
''' </summary>
<System.ComponentModel.ToolboxItem(True), ToolboxBitmap(GetType(Maxicode))> Public Class Maxicode
    Inherits CalculateSizePaint

    Friend bmpImage As System.Drawing.Bitmap

    Dim mPicture As System.Drawing.Imaging.Metafile
    Dim mIndependentEMF As System.Drawing.Imaging.Metafile
    Dim bIndependentEMFValid As Boolean
    Dim bPictureValid As Boolean
    Dim bBMPPictureValid As Boolean

    Friend printerGraphicsValid As Boolean
    ''' <summary>
    ''' -1 means "not yet resolved"; the resolutionDPI getter fills it in on first read according to
    ''' UserResolution.
    ''' </summary>
    Dim myresolution As Single = -1

    ''' <summary>
    ''' Starts at 600 so that RefreshPrinterDPI only recreates the printer graphics and invalidates
    ''' the images when the printer reports a different X resolution.
    ''' </summary>
    Friend DefaultPrinterResolution As Single = 600
    Friend UserResolution As Resolutions
    Friend mResolutionPrinterToUse As String = ""
    ''' <summary>
    ''' Pixels per centimetre; it always holds DPI / 2.54, so 37.795277 matches 96 DPI (96 / 2.54 =
    ''' 37.7953).
    ''' </summary>
    Friend displayResolution As Single = 37.795277F
    Friend mPrinterGraphics As System.Drawing.Graphics
    Friend autoSize As Boolean = True
    Friend mDoPaint As Boolean = True
    ''' <summary>
    ''' Set only by the invisible-instance constructor; it stops invalidation from calling Refresh
    ''' on a control that is never shown.
    ''' </summary>
    Friend invisibleInstance As Boolean
    Dim mIsDemo As Boolean = True

    ''' <summary>
    ''' True only when all three cached images are valid. Setting it sets all three at once.
    ''' </summary>
    Friend Property imagesValid() As Boolean
        Get
            If bPictureValid AndAlso bIndependentEMFValid Then
                Return bBMPPictureValid
            End If
            Return False
        End Get
        Set(ByVal value As Boolean)
            bPictureValid = value
            bIndependentEMFValid = value
            bBMPPictureValid = value
            ' Repaints only on invalidation, and only for a visible control that is not an
            ' invisible instance.
            If Not value AndAlso Me.Visible AndAlso Not invisibleInstance Then
                Me.Refresh()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter has side effects when the value is still -1. Printer mode asks the printer, which
    ''' assigns this property. Screen mode also updates displayResolution. Custom mode falls back to
    ''' 96.
    ''' </summary>
    Friend Property resolutionDPI() As Single
        Get
            If myresolution = -1.0F Then
                If UserResolution = Resolutions.Printer Then
                    RefreshPrinterDPI()
                ElseIf UserResolution = Resolutions.Screen Then
                    Dim grfx As Graphics = Me.CreateGraphics()
                    Dim newDPI As Single = grfx.DpiX
                    grfx.Dispose()
                    displayResolution = newDPI / 2.54F
                    myresolution = newDPI
                ElseIf UserResolution = Resolutions.Custom Then
                    myresolution = 96.0F
                End If
            End If
            Return myresolution
        End Get
        Set(ByVal value As Single)
            myresolution = value
        End Set
    End Property

    Friend Sub SizeControlArea(ByVal grfx As Graphics)
        Dim cs As New Size(0, 0)

        ' For 90 and 270 degrees the symbol is turned on its side, so the client area swaps the
        ' canvas width and height.
        If rotationAngle = RotationAngles.None OrElse rotationAngle = RotationAngles.One_Hundred_Eighty_Degrees Then
            cs.Width = CInt(Fix(CanvasSize.Width))
            cs.Height = CInt(Fix(CanvasSize.Height))
        Else
            cs.Width = CInt(Fix(CanvasSize.Height))
            cs.Height = CInt(Fix(CanvasSize.Width))
        End If

        ClientSize = cs
    End Sub
    ''' <summary>
    ''' Builds the device-referenced metafile behind Picture, using the printer HDC in Printer mode
    ''' and the screen HDC otherwise. The previous mPicture is disposed first.
    ''' </summary>
    Friend Sub CreateImageObject()

        If mPicture IsNot Nothing Then mPicture.Dispose()
        mPicture = Nothing
        Dim picGrfx As Graphics = Nothing
        Dim memStream As System.IO.MemoryStream = Nothing
        Dim nativeMetafile As System.Drawing.Imaging.Metafile = Nothing
        Dim hdc As IntPtr


        ' Any failure in the printer branch returns with mPicture still Nothing, as cleared above,
        ' so SaveMetafile then fails on Nothing and returns False.
        If UserResolution = Resolutions.Printer Then
            Try
                If mPrinterGraphics Is Nothing Then
                    RefreshPrinterDPI()
                End If
                hdc = mPrinterGraphics.GetHdc
                memStream = New System.IO.MemoryStream
                nativeMetafile = New System.Drawing.Imaging.Metafile(memStream, hdc)
                ' The HDC must be released before the Graphics is used again; the metafile keeps
                ' only the reference-device information.
                mPrinterGraphics.ReleaseHdc(hdc)
            Catch
                Return
            End Try
        Else

            picGrfx = Me.CreateGraphics()
            picGrfx.PageUnit = GraphicsUnit.Pixel
            picGrfx.PageScale = 1
            hdc = picGrfx.GetHdc
            memStream = New System.IO.MemoryStream
            nativeMetafile = New System.Drawing.Imaging.Metafile(memStream, hdc)
            picGrfx.ReleaseHdc(hdc)
            picGrfx.Dispose()
        End If


        picGrfx = Graphics.FromImage(nativeMetafile)
        picGrfx.PageUnit = GraphicsUnit.Pixel
        picGrfx.PageScale = 1

        If backgroundColor <> Color.Transparent Then
            picGrfx.Clear(backgroundColor)
        End If

        PaintEntryPoint(picGrfx, Me.resolutionDPI, False, True)
        picGrfx.Dispose()
        picGrfx = Nothing
        ' The clone is kept and the drawing metafile is disposed, so the stream-backed original is
        ' not held by the control.
        mPicture = CType(nativeMetafile.Clone, Metafile)
        nativeMetafile.Dispose()
        memStream = Nothing
        nativeMetafile = Nothing

        System.GC.Collect()
    End Sub
    ''' <summary>
    ''' Builds the metafile behind IndependentEMF. It always paints at 96 DPI whatever the
    ''' Resolution setting, so its size follows only the user's measurements. The previous
    ''' mIndependentEMF is disposed first.
    ''' </summary>
    Friend Sub CreateIndependentEMF()
        If mIndependentEMF IsNot Nothing Then mIndependentEMF.Dispose()
        mIndependentEMF = Nothing
        Dim picGrfx As Graphics = Nothing
        Try
            ' CreateGraphics is tried a second time; a second failure propagates to the caller.
            picGrfx = Me.CreateGraphics()
        Catch
            'try again
            picGrfx = Me.CreateGraphics()
        End Try

        picGrfx.PageUnit = GraphicsUnit.Inch
        picGrfx.PageScale = 1
        Dim hdc As IntPtr = picGrfx.GetHdc
        Dim memStream As New System.IO.MemoryStream
        Dim emf As New Metafile(memStream, hdc)
        picGrfx.ReleaseHdc(hdc)
        picGrfx.Dispose()
        picGrfx = Graphics.FromImage(emf)
        picGrfx.PageUnit = GraphicsUnit.Pixel
        picGrfx.PageScale = 1

        If backgroundColor <> Color.Transparent Then
            picGrfx.Clear(backgroundColor)
        End If

        ' RotateTheImage inside PaintEntryPoint changes the transform, so it is restored before
        ' the Graphics is disposed.
        Dim oldTx As System.Drawing.Drawing2D.Matrix = picGrfx.Transform
        PaintEntryPoint(picGrfx, 96, False, True)
        picGrfx.Transform = oldTx
        picGrfx.Dispose()
        mIndependentEMF = emf
        memStream = Nothing
        emf = Nothing
    End Sub
    ''' <summary>
    ''' Causes the control to repaint itself to the control's CreateGraphics.  This allows you to paint the barcode to your own graphics object.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RefreshImage()
        Dim picGrfx As Graphics
        picGrfx = Me.CreateGraphics()
        picGrfx.PageUnit = GraphicsUnit.Pixel
        picGrfx.PageScale = 1
        PaintEntryPoint(picGrfx, picGrfx.DpiX, Me.autoSize, True)
        picGrfx.Dispose()
    End Sub
    ''' <summary>
    ''' Paints the barcode on an existing graphics object.  This is most often used to draw directly to a printer.  This subroutine uses the barcode's current properties and resolution
    ''' </summary>
    ''' <param name="grfx">The Graphics object to paint the barcode on</param>
    ''' <param name="xOffset">Where the left most edge of the quiet area, in pixels</param>
    ''' <param name="yOffset">Where the top most edge of the quiet area, in pixels</param>
    ''' <remarks></remarks>
    Public Sub PaintOnGraphics(ByVal grfx As Graphics, ByVal xOffset As Single, ByVal yOffset As Single)

        ' Maps the caller's offset into the rotated coordinate frame used by RotateTheImage. At 90
        ' degrees, xOffset 10 and yOffset 20 become mXOffset 20 and mYOffset -10.
        If rotationAngle = RotationAngles.None Then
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

        ' Keeps PaintEntryPoint from clearing the caller's surface, so other content already drawn
        ' on a page survives.
        doNotClearGraphics = True

        Dim oldPageUnit As GraphicsUnit = grfx.PageUnit
        grfx.PageUnit = GraphicsUnit.Pixel
        Dim oldResolution As Single = Me.resolutionDPI
        resolutionDPI = grfx.DpiX / 2.54F
        PaintEntryPoint(grfx, grfx.DpiX, False, True)
        ' Undoes the rotation transform left by PaintEntryPoint. Any transform the caller had set
        ' is not restored.
        grfx.ResetTransform()
        resolutionDPI = oldResolution
        doNotClearGraphics = False
        grfx.PageUnit = oldPageUnit
        ' Offsets go back to zero so that later on-screen paints start at the origin.
        mXOffset = 0
        mYOffset = 0
    End Sub
    ''' <summary>
    ''' Saves the barcode to a windows metafile (.WMF).
    ''' </summary>
    ''' <param name="FileNameAndPath">The path and filename of the windows metafile(.WMF) to save.  This method will overwrite any file that already exists.</param>
    ''' <returns>Returns true if the save completed sucessfully</returns>
    ''' <remarks></remarks>
    Public Function SaveMetafile(ByVal FileNameAndPath As String) As Boolean
        Try
            ' CreateImageObject clears mPicture first, so a silent failure inside it surfaces here
            ' as a False result rather than saving a stale image.
            CreateImageObject()
            mPicture.Save(FileNameAndPath)
            Return True
        Catch
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Saves the barcode to a windows enhanced metafile (.EMF).
    ''' </summary>
    ''' <param name="FileNameAndPath">The path and filename of the windows enhanced metafile(.EMF) to save.  This method will overwrite any file that already exists.</param>
    ''' <returns>Returns true if the save completed sucessfully</returns>
    ''' <remarks></remarks>
    Public Function SaveIndependentEMF(ByVal FileNameAndPath As String) As Boolean
        Try
            CreateIndependentEMF()
            mIndependentEMF.Save(FileNameAndPath)
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>Saves the barcode to a Bmp, Jpg, Gif, Tif (no PNG) file</summary>
    ''' <param name="FileNameAndPath">The path and filename of the image file to save.  This method will overwrite any file that already exists.</param>
    ''' <param name="imageFmt">Determines the image format See also System.Drawing.Imaging.ImageFormat</param>
    ''' <returns>Returns true if the save completed sucessfully</returns>
    ''' <example>
    '''SB.SaveImageAs("C:\temp.bmp", System.Drawing.Imaging.ImageFormat.Bmp)
    ''' </example>
    Public Function SaveImageAs(ByVal FileNameAndPath As String, ByVal imageFmt As System.Drawing.Imaging.ImageFormat) As Boolean
        ' Regenerates bmpImage on every call. It sits outside the Try, so failures while building
        ' the bitmap propagate instead of returning False.
        CreateBitmap()
        Try
            ' The pixel at (1,1) is taken as the background and made transparent. Every pixel of
            ' that colour becomes transparent. A bitmap under 2x2 pixels throws here and the call
            ' returns False.
            If backgroundColor = Color.Transparent Then
                Dim MakeTransparentColor As Color = bmpImage.GetPixel(1, 1)
                bmpImage.MakeTransparent(MakeTransparentColor)
            End If
            If imageFmt Is ImageFormat.Jpeg Then
                'save at highest JPEG quality (you can change the compression value for lower quality by changing the value jpegQuality= 100 to a lower value)
                Dim info() As System.Drawing.Imaging.ImageCodecInfo
                info = System.Drawing.Imaging.ImageCodecInfo.GetImageEncoders()
                Dim jpegQuality As Integer = 100
                Dim encoderParams As New System.Drawing.Imaging.EncoderParameters
                Dim encoderParam As New System.Drawing.Imaging.EncoderParameter(System.Drawing.Imaging.Encoder.Quality, CLng(jpegQuality))
                encoderParams.Param(0) = encoderParam
                ' The encoder is chosen by its position in the GetImageEncoders list, not by its
                ' MIME type.
                bmpImage.Save(FileNameAndPath, info(1), encoderParams)
            Else
                ' Conversion to 1 bit per pixel happens only for BMP output with
                ' OneBitPerPixelImage set. The converted image replaces the cached bmpImage.
                If Not imageFmt Is Imaging.ImageFormat.Bmp OrElse Not Me.oneBitPerPixelImage Then
                Else
                    bmpImage = OneBitPerPixel(bmpImage)
                End If
                bmpImage.Save(FileNameAndPath, imageFmt)
            End If
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Call this sub to refresh the most recent printer DPI resolution.  It is not necessary to call this sub if the resolution is set to screen or custom. If the resolution is printer you may call this sub at any time but this step can be timely.
    ''' </summary>
    Public Sub RefreshPrinterDPI()
        ' Any failure leaves resolutionDPI unchanged and only resets DefaultPrinterResolution to
        ' 600.
        Try
            Dim pageSetup As New Printing.PageSettings
            Dim pr As Printing.PrinterResolution
            ' An empty name means the default printer.
            If mResolutionPrinterToUse = "" Then
                pr = pageSetup.PrinterResolution
                If DefaultPrinterResolution <> pr.X Then
                    'printer resolution has changed
                    'maintain resolution
                    DefaultPrinterResolution = pr.X
                    ' A non-positive X resolution is not a usable DPI, so 600 is used instead.
                    If DefaultPrinterResolution > 0 Then
                        resolutionDPI = DefaultPrinterResolution
                        If mPrinterGraphics IsNot Nothing Then
                            mPrinterGraphics.Dispose()
                            mPrinterGraphics = Nothing
                        End If
                        mPrinterGraphics = pageSetup.PrinterSettings.CreateMeasurementGraphics()
                    Else
                        resolutionDPI = 600
                    End If
                    If mDoPaint Then
                        imagesValid = False
                    End If


                Else
                    ' Resolution is unchanged, so only a missing measurement graphics is created
                    ' and the images stay valid.
                    If mPrinterGraphics Is Nothing Then
                        mPrinterGraphics = pageSetup.PrinterSettings.CreateMeasurementGraphics()
                    End If
                    resolutionDPI = If(DefaultPrinterResolution > 0, DefaultPrinterResolution, 600.0F)

                End If
            Else
                'set to a particular printer
                Dim origPrinterName As String = pageSetup.PrinterSettings.PrinterName
                Try
                    pageSetup.PrinterSettings.PrinterName = mResolutionPrinterToUse

                    ' An unknown printer name reverts to the original printer and keeps the
                    ' existing measurement graphics. The resolution is still read, from the
                    ' original printer.
                    If Not pageSetup.PrinterSettings.IsValid Then
                        pageSetup.PrinterSettings.PrinterName = origPrinterName
                    Else
                        If mPrinterGraphics IsNot Nothing Then
                            mPrinterGraphics.Dispose()
                            mPrinterGraphics = Nothing
                        End If
                        mPrinterGraphics = pageSetup.PrinterSettings.CreateMeasurementGraphics()
                    End If


                    pr = pageSetup.PrinterResolution
                    DefaultPrinterResolution = pr.X
                    resolutionDPI = If(DefaultPrinterResolution > 0, DefaultPrinterResolution, 600.0F)
                Catch
                    ' On any error the original printer is restored and its resolution is used,
                    ' with the same 600 fallback.
                    pageSetup.PrinterSettings.PrinterName = origPrinterName
                    pr = pageSetup.PrinterResolution
                    DefaultPrinterResolution = pr.X
                    resolutionDPI = If(DefaultPrinterResolution > 0, DefaultPrinterResolution, 600.0F)
                End Try
                If mDoPaint Then
                    imagesValid = False
                End If
            End If

            pageSetup = Nothing
            pr = Nothing
        Catch
            DefaultPrinterResolution = 600
        End Try
    End Sub
    ''' <summary>
    ''' Paints the specific barcode.
    ''' </summary>
    ''' <param name="grfx">Graphics engine to paint the barcode on</param>
    ''' <param name="dpi">The DPI resolution of the image.</param>
    ''' <param name="DoAutoSize">When True accepts the generated image size.  When False accepts user generated image size.</param>
    ''' <param name="IsImageObject">When true custom sized containers will be cleared before paint, creating the transparent control area.  When false, only the barcode is painted on the control.</param>
    ''' <remarks></remarks>
    Private Sub PaintEntryPoint(ByVal grfx As Graphics, ByVal dpi As Single, ByVal DoAutoSize As Boolean, ByVal IsImageObject As Boolean)
        ' Callers that draw onto shared surfaces set doNotClearGraphics; a transparent background
        ' is never cleared.
        If backgroundColor <> Color.Transparent AndAlso Not doNotClearGraphics Then
            grfx.Clear(backgroundColor)
        End If

        ' Font and measurements must be set before anything below reads TopQuietAreaPixels,
        ' CanvasSize or the caption heights.
        SetCaptionFont(grfx, dpi)

        SetMeasurements(dpi, grfx)

        Dim YMod As Single = TopQuietAreaPixels + mYOffset
        Dim XMod As Single = mXOffset

        ' The background rectangle is filled before RotateTheImage, in unrotated coordinates. For
        ' 90 and 270 degrees the offsets and the width and height are swapped to cover the turned
        ' symbol.
        If IsImageObject AndAlso backgroundColor <> Color.Transparent Then
            Using bgBrush As New SolidBrush(Me.backgroundColor)
            If rotationAngle = RotationAngles.None Then
                grfx.FillRectangle(bgBrush, mXOffset, mYOffset, CanvasSize.Width, CanvasSize.Height)
            ElseIf rotationAngle = RotationAngles.One_Hundred_Eighty_Degrees Then
                grfx.FillRectangle(bgBrush, -mXOffset, -mYOffset, CanvasSize.Width, CanvasSize.Height)
            ElseIf rotationAngle = RotationAngles.Ninety_Degrees Then
                grfx.FillRectangle(bgBrush, -mYOffset, mXOffset, CanvasSize.Height, CanvasSize.Width)
            ElseIf rotationAngle = RotationAngles.Two_Hundred_Seventy_Degrees Then
                grfx.FillRectangle(bgBrush, mYOffset, -mXOffset, CanvasSize.Height, CanvasSize.Width)
            End If
            End Using
        End If

        RotateTheImage(grfx)

        ' A caption above pushes the symbol down by its font height plus its spacing.
        If captionAbove <> "" Then
            DrawTopCaption(grfx)
            YMod += CaptionTextFontHeightAbove + captionTopSpacePixels
        End If


        Dim codewords() As SByte = EncodeCodewords(UserData)
        DrawMaxicodeLayout(grfx, codewords, _
        DoAutoSize, YMod, XMod)
        DrawFinderPattern(grfx, dpi, True)


        If captionBelow <> "" Then
            DrawBottomCaption(grfx)
        End If

        ' Drawn last so the demo overlay sits on top of the symbol and captions.
        PaintDemo(grfx, dpi)
    End Sub

    ''' <summary>
    ''' Create a new graphics object and receive the scale of the graphics object
    ''' </summary>
    Private Overloads Sub CreateBitmap()
        ' Uses the truncated current resolution, so 300.7 DPI builds the bitmap at 300.
        bmpImage = CreateBitmap(bmpImage, CInt(Fix(resolutionDPI)))
    End Sub


    ''' <summary>
    ''' When resolution is set to printer, this string represents the desired printer to use in acquiring the resolution.  When an empty string is provided "" the resolution will be that of the default resolution.
    ''' </summary>
    Public Property ResolutionPrinterToUse() As String
        Get
            Return mResolutionPrinterToUse
        End Get
        Set(ByVal Value As String)
            ' Only a real change drops the printer graphics and the cached images.
            If mResolutionPrinterToUse <> Value Then
                mResolutionPrinterToUse = Value
                Me.printerGraphicsValid = False
                Me.imagesValid = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer that determines the specific resolution, in DPI, to use when displaying the barcode.
    ''' </summary>
    <Description("Integer that determines the specific resolution, in DPI, to use when displaying the barcode.")> _
    Public Property ResolutionCustomDPI() As Single
        Get
            ' Truncated to two decimals: 300.456 is reported as 300.45.
            Return CInt(Fix(resolutionDPI * 100)) / 100.0F
        End Get
        Set(ByVal value As Single)
            Dim currDPI As Single = Me.resolutionDPI
            ' The value is accepted only in Custom mode. In Printer or Screen mode the current
            ' resolution is kept, though the images are still invalidated.
            If UserResolution = Resolutions.Printer OrElse UserResolution = Resolutions.Screen Then
                resolutionDPI = currDPI
            ElseIf UserResolution = Resolutions.Custom Then
                Try
                    resolutionDPI = value
                Catch
                    resolutionDPI = currDPI
                End Try
            End If
            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' Determines what value to use for resolution.  Screen = Display Resolution, Printer = Default Printer Resolution, Custom = Setting in ResolutionCustomDPI.
    ''' </summary>
    <Description("Determines what value to use for resolution.  Screen = Display Resolution, Printer = Default Printer Resolution, Custom = Setting in ResolutionCustomDPI.")> _
    Public Property Resolution() As Resolutions
        Get
            Return UserResolution
        End Get
        Set(ByVal Value As Resolutions)
            Dim changed As Boolean = False

            ' Each branch runs only when the mode actually changes, so setting the same mode again
            ' neither re-reads the DPI nor invalidates.
            If Value = Resolutions.Printer AndAlso UserResolution <> Resolutions.Printer Then
                changed = True
                UserResolution = Value
                RefreshPrinterDPI()
            ElseIf Value = Resolutions.Screen AndAlso Me.UserResolution <> Resolutions.Screen Then
                changed = True
                UserResolution = Value
                Dim grfx As Graphics = Me.CreateGraphics()
                Dim newDPI As Single = grfx.DpiX
                grfx.Dispose()
                displayResolution = newDPI / 2.54F
                resolutionDPI = newDPI
            ElseIf Value = Resolutions.Custom AndAlso Me.UserResolution <> Resolutions.Custom Then
                changed = True
                UserResolution = Value
                ' Custom keeps whatever resolution was already in effect; 96 is used only when
                ' none was ever set.
                If resolutionDPI = -1 Then resolutionDPI = 96.0F
                'nothing required, use existing resolution
            End If
            If mDoPaint Then
                If changed Then
                    imagesValid = False
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' A string representation of the data that will be encoded into the barcode.
    ''' </summary>
    <Description("A string representation of the data that will be encoded into the barcode."), Bindable(True)> Public Property DataToEncode() As String
        Get
            Return UserData
        End Get
        Set(ByVal Value As String)
            UserData = Value
            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Control generated Windows Enhanced Metafile of the barcode.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <Description("Control generated Windows Enhanced Metafile of the barcode.")> _
    Public ReadOnly Property Picture() As System.Drawing.Imaging.Metafile
        Get
            ' Rebuilt when invalid or missing. If CreateImageObject bails out this returns Nothing
            ' and the next read tries again.
            If Not bPictureValid OrElse mPicture Is Nothing Then
                CreateImageObject()
                bPictureValid = True
            End If
            Return mPicture
        End Get
    End Property
    ''' <summary>
    ''' Control generated Windows Enhanced Metafile based strictly on the sizes selected by the user.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <Description("Control generated Windows Enhanced Metafile based strictly on the sizes selected by the user.")> _
    Public ReadOnly Property IndependentEMF() As System.Drawing.Imaging.Metafile
        Get
            ' The same lazy rebuild as Picture; the old metafile is disposed before it is
            ' replaced.
            If Not bIndependentEMFValid OrElse mIndependentEMF Is Nothing Then
                CreateIndependentEMF()
                bIndependentEMFValid = True
            End If
            Return mIndependentEMF
        End Get
    End Property
    ''' <summary>
    ''' Control generated Windows Bitmap type image representing the barcode.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <Description("Control generated Windows Bitmap type image representing the barcode.")> _
    Public ReadOnly Property BMPPicture() As System.Drawing.Bitmap
        Get
            ' Callers receive the cached bitmap itself. It is disposed when invalidated, so a
            ' reference held across property changes can become unusable.
            If Not bBMPPictureValid OrElse bmpImage Is Nothing Then
                If bmpImage IsNot Nothing Then bmpImage.Dispose()
                bmpImage = Nothing
                CreateBitmap()
                bBMPPictureValid = True
            End If
            Return bmpImage
        End Get
    End Property
    ''' <summary>
    ''' Determines the color of the barcode.
    ''' </summary>
    <Description("Determines the color of the barcode.")>
    Public Overrides Property ForeColor As Color
        Get
            Return barColor
        End Get
        Set(ByVal Value As Color)
            ' As in every setter below, invalidation is skipped while DoPaint is False. The images
            ' then stay stale until DoPaint is set True again.
            barColor = Value
            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Determines the background color of the barcode.
    ''' </summary>
    <Description("Determines the background color of the barcode.")>
    Public Overrides Property BackColor As Color
        Get
            Return backgroundColor
        End Get
        Set(ByVal Value As Color)
            backgroundColor = Value
            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' The number of degrees that the image should be rotated., of the RotationAngles enum.
    ''' </summary>
    <Description("The number of degrees that the image should be rotated., of the RotationAngles enum.")> _
    Public Property RotationAngle() As RotationAngles
        Get
            Return MyBase.rotationAngle
        End Get
        Set(ByVal Value As RotationAngles)
            MyBase.rotationAngle = Value
            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    ''' <summary>Converts a RGB image to 1 bit-per-pixel monochrome bitmap.</summary>
    <Description("Converts a RGB image to 1 bit-per-pixel monochrome bitmap.")> _
    Public Property OneBitPerPixelImage() As Boolean
        Get
            Return MyBase.oneBitPerPixelImage
        End Get
        Set(ByVal value As Boolean)
            MyBase.oneBitPerPixelImage = value
            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' Determines if data after the tilde character and the next three digits should be interpreted as an ASCII code. Used only for Code128 Auto.
    ''' </summary>
    <Description("Determines if data after the tilde character and the next three digits should be interpreted as an ASCII code. Used only for Code128 Auto.")> _
    Public Property ApplyTilde() As Boolean
        Get
            Return MyBase.applyTilde
        End Get
        Set(ByVal value As Boolean)
            MyBase.applyTilde = value
            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Determines if the control is a demo or licensed version (Read-Only)
    ''' </summary>
    <Description("Determines if the control is a demo or licensed version (Read-Only)")> _
    Public ReadOnly Property IsDemo() As Boolean
        Get
            Return mIsDemo
        End Get
    End Property


    ''' <summary>
    ''' The caption to be placed above the barcode.
    ''' </summary>
    <Description("The caption to be placed above the barcode.")> _
    Public Property CaptionAbove() As String
        Get
            Return MyBase.captionAbove
        End Get
        Set(ByVal Value As String)
            MyBase.captionAbove = Value
            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' The caption to be placed below the barcode.
    ''' </summary>
    <Description("The caption to be placed below the barcode.")> _
    Public Property CaptionBelow() As String
        Get
            Return MyBase.captionBelow
        End Get
        Set(ByVal Value As String)
            MyBase.captionBelow = Value
            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' The font of the caption above the barcode.
    ''' </summary>
    <Description("The font of the caption above the barcode.")> _
    Public Property CaptionFontAbove() As Font
        Get
            Return MyBase.captionFontAbove
        End Get
        Set(ByVal Value As Font)
            MyBase.captionFontAbove = Value
            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' The font of the caption below the barcode.
    ''' </summary>
    <Description("The font of the caption below the barcode.")> _
    Public Property CaptionFontBelow() As Font
        Get
            Return MyBase.captionFontBelow
        End Get
        Set(ByVal Value As Font)
            MyBase.captionFontBelow = Value
            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' The amount of space, in CM, between the bottom of the top caption and the top of the barcode.
    ''' </summary>
    <Description("The amount of space, in CM, between the bottom of the top caption and the top of the barcode.")> _
    Public Property CaptionTopSpace() As Single
        Get
            Return inCaptionTopSpace
        End Get
        Set(ByVal Value As Single)
            inCaptionTopSpace = Value
            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' The amount of space, in CM, between the bottom of the barcode and the top of the bottom caption.
    ''' </summary>
    <Description("The amount of space, in CM, between the bottom of the barcode and the top of the bottom caption.")> _
    Public Property CaptionBottomSpace() As Single
        Get
            Return inCaptionBottomSpace
        End Get
        Set(ByVal Value As Single)
            inCaptionBottomSpace = Value
            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property


    ''' <summary>
    ''' The font color of the caption above the barcode.
    ''' </summary>
    <Description("The font color of the caption above the barcode.")> _
    Public Property CaptionTopColor() As Color
        Get
            Return MyBase.captionTopColor
        End Get
        Set(ByVal Value As Color)
            MyBase.captionTopColor = Value
            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property


    ''' <summary>
    ''' The font color of the caption below the barcode.
    ''' </summary>
    <Description("The font color of the caption below the barcode.")> _
    Public Property CaptionBottomColor() As Color
        Get
            Return MyBase.captionBottomColor
        End Get
        Set(ByVal Value As Color)
            MyBase.captionBottomColor = Value
            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' The alignment of the text of the caption below the barcode.
    ''' </summary>
    <Description("The alignment of the text of the caption below the barcode.")> _
    Public Property CaptionBottomAlignment() As StringAlignment
        Get
            Return MyBase.captionBottomAlignment
        End Get
        Set(ByVal Value As StringAlignment)
            MyBase.captionBottomAlignment = Value
            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' The alignment of the text of the caption above the barcode.
    ''' </summary>
    <Description("The alignment of the text of the caption above the barcode.")> _
    Public Property CaptionTopAlignment() As StringAlignment
        Get
            Return MyBase.captionTopAlignment
        End Get
        Set(ByVal Value As StringAlignment)
            MyBase.captionTopAlignment = Value
            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' If true the barcode UI will be updated on each property change.
    ''' </summary>
    <Description("If true the barcode UI will be updated on each property change.")> _
    Public Property DoPaint() As Boolean
        Get
            Return mDoPaint
        End Get
        Set(ByVal Value As Boolean)
            ' Turning DoPaint on invalidates everything, which applies any changes made while it
            ' was off.
            mDoPaint = Value
            If mDoPaint Then imagesValid = False
        End Set
    End Property

    ''' <summary>
    ''' The method of encoding for a Maxicode barcode.
    ''' </summary>
    <Description("The method of encoding for a Maxicode barcode.")> _
    Public Property EncodingMode() As EncodingModes
        Get
            Return MyBase.encodingMode
        End Get
        Set(ByVal Value As EncodingModes)
            MyBase.encodingMode = Value
            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Three digit code representing the USPS Country Code.
    ''' </summary>
    <Description("Three digit code representing the USPS Country Code.")> _
    Public Property CountryCode() As String
        Get
            Return inCountryCode
        End Get
        Set(ByVal Value As String)
            inCountryCode = Value
            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' Three digit code representing the class of Service.
    ''' </summary>
    <Description("Three digit code representing the class of Service.")> _
    Public Property ServiceClass() As String
        Get
            Return inServiceClass
        End Get
        Set(ByVal Value As String)
            inServiceClass = Value
            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Destination Zip Code
    ''' </summary>
    <Description("Destination Zip Code")> _
    Public Property ZipCode() As String
        Get
            Return MyBase.zipCode
        End Get
        Set(ByVal Value As String)
            MyBase.zipCode = Value
            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' Used for Structured Append:  Number of Symbols in structured appended mode.
    ''' </summary>
    <Description("Used for Structured Append:  Number of Symbols in structured appended mode.")> _
    Public Property NumberOfCodes() As Integer
        Get
            Return MyBase.numberOfCodes
        End Get
        Set(ByVal Value As Integer)
            MyBase.numberOfCodes = Value
            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' Used for Structured Append:  Position of this symbol in the sequence of the structured appended.
    ''' </summary>
    <Description("Used for Structured Append:  Position of this symbol in the sequence of the structured appended.")> _
    Public Property PositionOfCode() As Integer
        Get
            Return MyBase.positionOfCode
        End Get
        Set(ByVal Value As Integer)
            MyBase.positionOfCode = Value
            If mDoPaint Then
                imagesValid = False
            End If
        End Set
    End Property

#Region "Private Subs"

    Private Sub demoMessage()
        'Demo mode functionality
        Dim now As Long = DateTime.Now.ToFileTime
        Dim lastPopup As Long
        Dim regKey As Microsoft.Win32.RegistryKey
        Try
            regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software", True)
            regKey.CreateSubKey(String.Concat("MidaDex.com\FormsControl"))
            regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\MidaDex.com\FormsControl", True)
            ' A missing value converts to 0, the earliest file time, so the first run always shows
            ' the reminder.
            lastPopup = CLng(Fix(Convert.ToDouble(regKey.GetValue("Demo Version"))))


            ' The reminder shows when at least an hour has passed since the stored time, or when
            ' the stored time is not earlier than now (for example after the clock was set back).
            If (System.DateTime.FromFileTime(lastPopup).AddHours(1) <= System.DateTime.FromFileTime(now)) _
            OrElse System.DateTime.FromFileTime(lastPopup) >= System.DateTime.FromFileTime(now) Then
                Dim demoWindow As New DemoForm.frmDemo()
                demoWindow.ShowDialog()
                Try
                    'write the new time
                    regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software", True)
                    regKey.CreateSubKey(String.Concat("MidaDex.com\FormsControl"))
                    regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\MidaDex.com\FormsControl", True)
                    regKey.SetValue("Demo Version", CObj(now))
                Catch
                    'most likely running from CD with no write access
                End Try
            Else
                'do nothing, because no message should be raised by this instance
            End If

        Catch

            ' If the registry cannot be read at all, the reminder is shown anyway.
            Try
                Dim demoWindow As New DemoForm.frmDemo()
                demoWindow.ShowDialog()
            Catch
                'catchs paranoid security settings, blocking registry access
            End Try
        End Try
    End Sub


#End Region


    Friend doNotClearGraphics As Boolean
    ''' <summary>
    ''' Designer constructor: demo check, colours, layout, then screen-DPI defaults. The colour
    ''' setters only Refresh when the control is visible.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()
        demoMessage()
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        ForeColor = System.Drawing.Color.Black
        BackColor = System.Drawing.Color.White
        If layout Is Nothing Then
            createLayout()
        End If
        InitBlock()
    End Sub
    ''' <summary>
    ''' Invisible-instance constructor for drawing without a visible control. It skips
    ''' InitializeComponent, and the parameter value is ignored: the flag is always set True.
    ''' </summary>
    Public Sub New(ByVal InvisibleInstance As Boolean)
        MyBase.New()
        'demo message?
        demoMessage()
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        ForeColor = System.Drawing.Color.Black
        BackColor = System.Drawing.Color.White
        If layout Is Nothing Then
            createLayout()
        End If
        InitBlock()
        Me.invisibleInstance = True
    End Sub
    Private Sub Maxicode_Load(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' The resolution always starts at the screen DPI whatever UserResolution is. At 96 DPI,
    ''' displayResolution becomes 37.795 pixels per cm.
    ''' </summary>
    Private Sub InitBlock()
        'Try and keep these defaults equal to those that are in the ShapeText class
        ForeColor = System.Drawing.Color.Black
        BackColor = System.Drawing.Color.White


        BackColor = System.Drawing.Color.White

        Dim TestGraphics As Graphics = Me.CreateGraphics
        Dim ThisDPI As Single = TestGraphics.DpiX
        TestGraphics.Dispose()
        TestGraphics = Nothing
        resolutionDPI = ThisDPI
        displayResolution = ThisDPI / 2.54F

    End Sub

    ''' <summary>
    ''' Returns a value indicating if it's time to show the free message.
    ''' </summary>
    ''' <returns>Boolean, true if free message is good to show.</returns>
    ''' <remarks></remarks>
    Private Function showFreePopup() As Boolean

        ' At most once per calendar day. An unreadable stored value or a registry failure returns
        ' True.
        Try

            Dim now As Date = Date.Now
            Dim regKey As Microsoft.Win32.RegistryKey

            regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software", True)
            regKey.CreateSubKey(String.Concat("MidaDex.com\LinearFormsControl"))
            regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\MidaDex.com\LinearFormsControl", True)
            Dim lastPopup As String = CStr(regKey.GetValue("LastFreePopup"))
            If now.Date > Convert.ToDateTime(lastPopup).Date Then
                regKey.SetValue("LastFreePopup", now)
                Return True
            Else

                Return False
            End If
        Catch

            Return True
        End Try

    End Function

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim grfx As System.Drawing.Graphics = e.Graphics

        grfx.PageUnit = GraphicsUnit.Pixel
        grfx.PageScale = 1

        ' Screen paints honour autoSize and do not fill the canvas background, leaving the area
        ' around the symbol transparent.
        PaintEntryPoint(grfx, grfx.DpiX, Me.autoSize, False)

        ' Must follow the paint, because CanvasSize is computed during PaintEntryPoint.
        SizeControlArea(grfx)
        grfx = Nothing
    End Sub
    ''' <summary>
    ''' Displays a Property Dialog to allow the user to set or change properties.
    ''' </summary>
    Public Shadows Sub ShowPropertiesDialogBox()
        ' Defaults the dialog to centimetres.
        ShowPropertiesDialogBox(PropertyPage.supportedUnits.cm)

    End Sub
    ''' <summary>
    ''' Displays a Property Dialog to allow the user to set or change properties.
    ''' </summary>
    Public Shadows Sub ShowPropertiesDialogBox(ByVal units As PropertyPage.supportedUnits)
        Dim inputForm As New PropertyPage.frmBarcodeProperties(Me, True)
        inputForm.showPropertyDialogBox(units)
        inputForm.Dispose()
    End Sub
End Class
End Namespace
