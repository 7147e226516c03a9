' Renders and exports barcode images for the control. Three cached images (a device-referenced
' metafile, a 96 dpi independent EMF and a bitmap) carry validity flags that imagesValid sets
' together. currentResolution is resolved lazily from UserResolution: the printer through
' RefreshPrinterDPI, the screen DPI, or 96 for Custom. Every drawing goes through PaintEntryPoint,
' which resets error state, sizes from dpi, encodes and then draws captions, text and bars. Each
' save method rebuilds its image before writing it.
Namespace Windows.Forms.LinearBarCode

<System.Drawing.ToolboxBitmap(GetType(Barcode)), System.ComponentModel.ToolboxItem(True)> _
Partial Public Class Barcode
    Inherits CalculateSizePaint
    ''' <summary>
    ''' Metafile referenced to the screen or printer DC; CreateImageObject rebuilds it and
    ''' SaveMetafile writes it.
    ''' </summary>
    Private mPicture As System.Drawing.Imaging.Metafile

    '
    ' OLE Enhanced Metafile for the barcode independent of the Control's size.
    '
    Private mIndependentEMF As System.Drawing.Imaging.Metafile
#Region "Invalidate Images"
    Private bIndependentEMFValid As Boolean
    Private bPictureValid As Boolean
    Private bBMPPictureValid As Boolean
    Friend printerGraphicsValid As Boolean
    ' User-selected resolution to use when rendering images.
    Friend UserResolution As Resolutions
    ' Printer DC
    Friend mPrinterGraphics As System.Drawing.Graphics


    Friend mBmpPicture As System.Drawing.Bitmap

    Friend invisibleInstance As Boolean
    ''' <summary>
    ''' When True, PaintEntryPoint skips clearing the whole Graphics, so PaintOnGraphics can draw
    ''' onto a caller's surface without erasing it.
    ''' </summary>
    Friend doNotClearGraphics As Boolean

    ''' <summary>
    ''' Reads True only when all three images are valid. Setting False invalidates all of them and
    ''' refreshes a visible control that is not an invisible instance.
    ''' </summary>
    Friend Property imagesValid() As Boolean
        Get
            Return bPictureValid And bIndependentEMFValid And bBMPPictureValid
        End Get
        Set(ByVal value As Boolean)
            bPictureValid = value
            bIndependentEMFValid = value
            bBMPPictureValid = value
            If value = False Then
                If Me.Visible = True And invisibleInstance = False Then
                    Me.Refresh()
                End If

            End If
        End Set
    End Property

    ''' <summary>
    ''' Resolution in dpi for image rendering. While the field is -1, a read resolves it: Printer
    ''' calls RefreshPrinterDPI, Screen measures this control's DPI and also updates
    ''' displayResolution, Custom uses 96. Otherwise -1 is returned unchanged.
    ''' </summary>
    Friend Property currentResolution() As Single
        Get
            If myresolution = -1 Then
                If UserResolution = Resolutions.Printer Then
                    RefreshPrinterDPI()
                ElseIf UserResolution = Resolutions.Screen Then
                    Dim tgraphics As System.Drawing.Graphics = Me.CreateGraphics
                    Dim dpi As Single = tgraphics.DpiX
                    tgraphics.Dispose()
                    displayResolution = (dpi / 2.54F)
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
#End Region

    ''' <summary>
    ''' Swaps width and height for 90 and 270 degree rotations, e.g. a 200×80 canvas at 90 degrees
    ''' gives a client size of 80×200; Fix drops fractions.
    ''' </summary>
    Friend Sub SizeControlArea(ByVal grfx As System.Drawing.Graphics)
        Dim siz As New System.Drawing.Size

        If rotationAngle = MidaDex.Windows.Forms.LinearBarCode.RotationAngles.Normal OrElse rotationAngle = MidaDex.Windows.Forms.LinearBarCode.RotationAngles.One_Hundred_Eighty_Degrees Then
            siz.Width = CInt(Fix(CanvasSize.Width))
            siz.Height = CInt(Fix(CanvasSize.Height))
        Else
            siz.Width = CInt(Fix(CanvasSize.Height))
            siz.Height = CInt(Fix(CanvasSize.Width))
        End If
        Me.ClientSize = siz
    End Sub

    ''' <summary>
    ''' Builds mPicture as a metafile referenced to the printer DC when UserResolution is Printer,
    ''' otherwise to this control's screen DC, and paints into it at currentResolution. The DC
    ''' handle is needed only to create the metafile, so it is released before drawing. If the
    ''' printer graphics cannot be obtained, the method returns and mPicture is left unchanged.
    ''' </summary>
    Friend Sub CreateImageObject()
        Dim tgraphics As System.Drawing.Graphics = Nothing 'The Graphics object for our new EMF
        Dim memoryStream As System.IO.MemoryStream = Nothing 'The Stream where we will place the EMF
        Dim tmfse As System.Drawing.Imaging.Metafile = Nothing
        Dim hdc As IntPtr  ' Handle to the DC for the image or screen
        If UserResolution = Resolutions.Printer Then

            Try
                If (Me.mPrinterGraphics Is Nothing) Then RefreshPrinterDPI()
                hdc = mPrinterGraphics.GetHdc()
                memoryStream = New System.IO.MemoryStream
                tmfse = New System.Drawing.Imaging.Metafile(memoryStream, hdc)
                mPrinterGraphics.ReleaseHdc(hdc)
            Catch
                Exit Sub
            End Try
        Else
            tgraphics = Me.CreateGraphics
            tgraphics.PageUnit = GraphicsUnit.Pixel
            tgraphics.PageScale = 1
            hdc = tgraphics.GetHdc()
            memoryStream = New System.IO.MemoryStream
            tmfse = New System.Drawing.Imaging.Metafile(memoryStream, hdc)
            tgraphics.ReleaseHdc(hdc)
            tgraphics.Dispose()


        End If
        'create graphics for metafile 
        tgraphics = System.Drawing.Graphics.FromImage(tmfse)
        tgraphics.PageUnit = GraphicsUnit.Pixel
        tgraphics.PageScale = 1
        If backgroundColor <> Color.Transparent Then tgraphics.Clear(backgroundColor)
        ' IsImageObject True makes PaintEntryPoint fill the canvas rectangle; autoSize is passed
        ' as False.
        PaintEntryPoint(tgraphics, currentResolution, False, True)
        tgraphics.Dispose()
        tgraphics = Nothing
        ' The Graphics is disposed first so the recording is complete; a clone is kept and the
        ' original disposed.
        mPicture = CType(tmfse.Clone, System.Drawing.Imaging.Metafile)
        tmfse.Dispose()
        memoryStream = Nothing
        tmfse = Nothing
        GC.Collect()
    End Sub

    ''' <summary>
    ''' Builds mIndependentEMF with an inch-based reference frame and paints it at a fixed 96 dpi,
    ''' whatever currentResolution or the output device is.
    ''' </summary>
    Friend Sub CreateIndependentEMF()
        Dim tgraphics As System.Drawing.Graphics = Nothing 'The Graphics object for our new EMF
        Try
            tgraphics = Me.CreateGraphics
        Catch ex As System.Exception
            tgraphics = Me.CreateGraphics
        End Try
        tgraphics.PageUnit = GraphicsUnit.Inch
        tgraphics.PageScale = 1
        Dim hdc As IntPtr = tgraphics.GetHdc()
        Dim memoryStream As New System.IO.MemoryStream 'The Stream where we will place the EMF
        Dim tmfse As New System.Drawing.Imaging.Metafile(memoryStream, hdc)
        tgraphics.ReleaseHdc(hdc)
        tgraphics.Dispose()

        'create graphics for metafile 
        tgraphics = System.Drawing.Graphics.FromImage(tmfse)
        tgraphics.PageUnit = GraphicsUnit.Pixel
        tgraphics.PageScale = 1
        If backgroundColor <> Color.Transparent Then tgraphics.Clear(backgroundColor)
        ' The paint applies rotation transforms, so the saved transform is restored before
        ' disposal.
        Dim oldTransform As Drawing2D.Matrix = tgraphics.Transform()
        PaintEntryPoint(tgraphics, 96, False, True)
        tgraphics.Transform = oldTransform
        tgraphics.Dispose()
        mIndependentEMF = tmfse
        memoryStream = Nothing
        tmfse = Nothing
    End Sub

    ''' <summary>
    ''' Repaints onto the control outside the Paint event at screen DPI; unlike OnPaint it does not
    ''' resize the client area.
    ''' </summary>
    Public Overloads Sub RefreshImage()
        Dim tgraphics As System.Drawing.Graphics = Me.CreateGraphics
        tgraphics.PageUnit = GraphicsUnit.Pixel
        tgraphics.PageScale = 1
        PaintEntryPoint(tgraphics, tgraphics.DpiX, autoSize, True)
        tgraphics.Dispose()
    End Sub

    ''' <summary>
    ''' Draws onto any caller's Graphics at an offset. The offset is turned into the rotated frame,
    ''' e.g. at 90 degrees (10, 20) becomes mXOffset 20 and mYOffset -10. Page unit, resolution and
    ''' offsets are restored afterwards so later control paints are unaffected.
    ''' </summary>
    Public Sub PaintOnGraphics(ByVal grfx As System.Drawing.Graphics, ByVal xOffset As Single, ByVal yOffset As Single)
        If rotationAngle = RotationAngles.Normal Then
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
        doNotClearGraphics = True 'force to not cleargraphics
        Dim oldUnit As System.Drawing.GraphicsUnit = grfx.PageUnit
        grfx.PageUnit = GraphicsUnit.Pixel
        Dim oldDPI As Single = currentResolution
        currentResolution = grfx.DpiX / 2.54F 'used for all calculations in method
        PaintEntryPoint(grfx, grfx.DpiX, False, True)
        ' Leaves the caller's Graphics with an identity transform, not whatever transform it had
        ' before.
        grfx.ResetTransform()
        currentResolution = oldDPI 'return resolution setting
        doNotClearGraphics = False
        grfx.PageUnit = oldUnit
        mXOffset = 0
        mYOffset = 0
    End Sub

    ''' <summary>
    ''' Discards and rebuilds the metafile at current settings before saving. Any exception,
    ''' including a missing mPicture after CreateImageObject, is recorded in
    ''' DataErrors.ErrorDescription and gives False.
    ''' </summary>
    Public Function SaveMetafile(ByVal FileNameAndPath As String) As Boolean
        Try
            If mPicture IsNot Nothing Then mPicture.Dispose()
            mPicture = Nothing
            CreateImageObject() 'always create.  cant save old one because it does not look good.
            mPicture.Save(FileNameAndPath)
            Return True
        Catch ex As Exception
            DataErrors.ErrorDescription = ex.ToString
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as SaveMetafile, applied to the 96 dpi independent EMF.
    ''' </summary>
    Public Function SaveIndependentEMF(ByVal FileNameAndPath As String) As Boolean
        Try
            If mIndependentEMF IsNot Nothing Then mIndependentEMF.Dispose()
            mIndependentEMF = Nothing
            CreateIndependentEMF() 'always create.  cant save old one because it does not look good.
            mIndependentEMF.Save(FileNameAndPath)
            Return True
        Catch ex As Exception
            DataErrors.ErrorDescription = ex.ToString
            Return False
        End Try
    End Function

    ''' <summary>
    ''' CreateBitmap runs before the Try, so an exception there reaches the caller instead of giving
    ''' False.
    ''' </summary>
    Public Function SaveImageAs(ByVal FileNameAndPath As String, ByVal imageFmt As System.Drawing.Imaging.ImageFormat) As Boolean
        CreateBitmap() 'always create.  cant save old one because it does not look good
        Try
            If backgroundColor = Color.Transparent Then
                'get color in pixel 1,1
                mBmpPicture.MakeTransparent(mBmpPicture.GetPixel(1, 1))
            End If

            ' Is compares references, so only the shared ImageFormat.Jpeg instance selects this
            ' branch; JPEG is saved at quality 100 with the encoder at index 1.
            If imageFmt Is System.Drawing.Imaging.ImageFormat.Jpeg Then
                Dim iCodecs() As System.Drawing.Imaging.ImageCodecInfo = System.Drawing.Imaging.ImageCodecInfo.GetImageEncoders
                Dim myEncoderParameters As New System.Drawing.Imaging.EncoderParameters
                Dim EncoderQuality As Integer = 100
                Dim myEncoderParameter As New System.Drawing.Imaging.EncoderParameter(System.Drawing.Imaging.Encoder.Quality, CLng(EncoderQuality))
                myEncoderParameters.Param(0) = myEncoderParameter
                mBmpPicture.Save(FileNameAndPath, iCodecs(1), myEncoderParameters)
            Else
                If imageFmt Is Drawing.Imaging.ImageFormat.Bmp AndAlso oneBitPerPixelImage Then
                    ' Replaces the cached bitmap with its one-bit-per-pixel copy.
                    mBmpPicture = OneBitPerPixel(mBmpPicture)
                End If
                mBmpPicture.Save(FileNameAndPath, imageFmt) ' can change format to jpeg; png; etc.
            End If
            Return True
        Catch ex As Exception
            DataErrors.ErrorDescription = ex.ToString
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Sets DefaultPrinterResolution and currentResolution from a printer and keeps
    ''' mPrinterGraphics as its measurement Graphics. With no mResolutionPrinterToUse the default
    ''' printer is used, and graphics are rebuilt and images invalidated only when its X resolution
    ''' changed. An invalid named printer reverts to the previous name. A non-positive resolution
    ''' becomes 600 dpi.
    ''' </summary>
    Public Overloads Sub RefreshPrinterDPI()
        Try
            Dim tpagesettings As New System.Drawing.Printing.PageSettings
            Dim tprinterresolution As System.Drawing.Printing.PrinterResolution
            If Me.mResolutionPrinterToUse = "" Then
                tprinterresolution = tpagesettings.PrinterResolution
                ' E.g. with the field at 600 and a 1200 dpi default printer, this branch stores
                ' 1200, sets currentResolution to 1200 and rebuilds the measurement graphics.
                If Me.DefaultPrinterResolution <> tprinterresolution.X Then
                    Me.DefaultPrinterResolution = CSng(tprinterresolution.X)
                    If Me.DefaultPrinterResolution > 0 Then
                        currentResolution = Me.DefaultPrinterResolution
                        If mPrinterGraphics IsNot Nothing Then
                            mPrinterGraphics.Dispose()
                            mPrinterGraphics = Nothing
                        End If
                        mPrinterGraphics = tpagesettings.PrinterSettings.CreateMeasurementGraphics
                    Else
                        currentResolution = 600.0
                    End If
                    If Me.doPaint Then
                        Me.imagesValid = False
                    End If
                Else
                    If mPrinterGraphics Is Nothing Then
                        mPrinterGraphics = tpagesettings.PrinterSettings.CreateMeasurementGraphics
                    End If
                    currentResolution = If(Me.DefaultPrinterResolution > 0, Me.DefaultPrinterResolution, 600.0F)
                End If
            Else
                Dim oldPrinterName As String = tpagesettings.PrinterSettings.PrinterName
                Try
                    tpagesettings.PrinterSettings.PrinterName = mResolutionPrinterToUse
                    If tpagesettings.PrinterSettings.IsValid = False Then
                        tpagesettings.PrinterSettings.PrinterName = oldPrinterName
                    Else
                        If mPrinterGraphics IsNot Nothing Then
                            mPrinterGraphics.Dispose()
                            mPrinterGraphics = Nothing
                        End If
                        mPrinterGraphics = tpagesettings.PrinterSettings.CreateMeasurementGraphics
                    End If
                    tprinterresolution = tpagesettings.PrinterResolution
                    DefaultPrinterResolution = tprinterresolution.X
                    currentResolution = If(DefaultPrinterResolution > 0, DefaultPrinterResolution, 600.0F)
                Catch
                    tpagesettings.PrinterSettings.PrinterName = oldPrinterName
                    tprinterresolution = tpagesettings.PrinterResolution
                    DefaultPrinterResolution = tprinterresolution.X
                    currentResolution = If(DefaultPrinterResolution > 0, DefaultPrinterResolution, 600.0F)
                End Try
                If Me.doPaint Then
                    Me.imagesValid = False
                End If
            End If
            tpagesettings = Nothing
            tprinterresolution = Nothing
        Catch
            ' On an unexpected failure only DefaultPrinterResolution is reset; currentResolution
            ' stays as it was.
            DefaultPrinterResolution = 600
        End Try
    End Sub

    ''' <summary>
    ''' Shared rendering path for OnPaint, RefreshImage, PaintOnGraphics and the image builders. The
    ''' caption font is set before encoding and the text font after; the canvas is then sized and
    ''' captions, text and bars drawn. With no encoded data or an error, only the error text is
    ''' drawn. Check-character settings are saved first and restored at the end, so changes made
    ''' during encoding do not persist.
    ''' </summary>
    Private Sub PaintEntryPoint(ByVal grfx As System.Drawing.Graphics, _
            ByVal dpi As Single, ByVal DoAutoSize As Boolean, _
            ByVal IsImageObject As Boolean)

        ' Fresh text positions and error collection each paint, so a previous paint's results
        ' cannot carry over.
        UPC_HR_TextPosition = New UPCHRTextPositions
        UPC_HR_TextPosition.Clear()
        DataErrors = New SymbologyDataErrors
        DataErrors.Clear()
        Dim origCheckCharacterInText As Boolean = inCheckCharacterInText
        Dim origCheckCharacter As Boolean = MyBase.checkCharacter
        'first thing, clear the rectangle or background color
        If backgroundColor <> Color.Transparent AndAlso doNotClearGraphics = False Then
            grfx.Clear(backgroundColor)
        End If

        ' 0 selects inch-based sizing; otherwise dpi becomes pixels per cm, e.g. 300 dpi gives
        ' about 118.1.
        If Not (dpi = 0) Then 'dpi would be 0 if measured in inches
            Dim ppcm As Single = dpi / 2.54F
            CalculateSizesPixels(ppcm)
        Else
            CalculateSizesInches()
        End If
        SetCaptionFont(grfx, dpi)
        EncodeDataForBarcoding()
        SetHRTextFont(grfx, dpi)

        If EncodedData.ToString <> "" AndAlso DataErrors.ErrorDescription = "" Then
            CalculateCanvasSize(grfx)
            ' Text above the bars raises topMarginPixels, so the original is kept to restore
            ' before the bottom caption.
            Dim savedTopMargin As Single = topMarginPixels
            ' The fill runs before rotation, so the stored rotated offsets are mapped back: at 90
            ' degrees with mXOffset 20 and mYOffset -10 the rectangle starts at (10, 20), width
            ' and height swapped.
            If IsImageObject = True AndAlso backgroundColor <> Color.Transparent Then 'need to correct clearing the graphics here, seems to do both ways confusingly.
                Using bgBrush As New SolidBrush(backgroundColor)
                    If rotationAngle = RotationAngles.Normal Then
                        grfx.FillRectangle(bgBrush, _
                            mXOffset, mYOffset, _
                            CanvasSize.Width, CanvasSize.Height)
                    ElseIf rotationAngle = RotationAngles.One_Hundred_Eighty_Degrees Then
                        grfx.FillRectangle(bgBrush, _
                            -mXOffset, -mYOffset, _
                            CanvasSize.Width, CanvasSize.Height)
                    ElseIf rotationAngle = RotationAngles.Ninety_Degrees Then
                        grfx.FillRectangle(bgBrush, _
                            -mYOffset, mXOffset, _
                            CanvasSize.Height, CanvasSize.Width)
                    ElseIf rotationAngle = RotationAngles.Two_Hundred_Seventy_Degrees Then
                        grfx.FillRectangle(bgBrush, _
                            mYOffset, -mXOffset, _
                            CanvasSize.Height, CanvasSize.Width)
                    End If
                End Using

            End If
            ' Rotation follows the background fill, so captions, text and bars are all drawn in
            ' the rotated frame.
            RotateTheImage(grfx)
            If captionAbove <> "" Then
                DrawTopCaption(grfx)
            End If
            CalculateUPCEANTextPositions(grfx, textFont, EncodedData.ToString)
            If MyBase.showText = True AndAlso MyBase.showTextLocation = HRTextPositions.Above Then
                DrawHRText(grfx, HRText.ToString, dpi)
                ' PaintBarcode starts the bars below the top text. For example, a margin of 10
                ' plus text height 14 and text margin 3 gives 27 px; DrawBar adds the top caption
                ' (spacing 5, height 12), so the bars start at 44 px. The margin is restored
                ' before the bottom caption is drawn.
                topMarginPixels = savedTopMargin
                topMarginPixels += HRTextFontHeight
                topMarginPixels += hrMarginPixels
            End If

            PaintBarcode(grfx)


            If MyBase.showText = True AndAlso MyBase.showTextLocation = HRTextPositions.Bottom Then
                DrawHRText(grfx, HRText.ToString, dpi)
            End If
            If captionBelow <> "" Then
                topMarginPixels = savedTopMargin
                DrawBottomCaption(grfx)
            End If

            PaintDemo(grfx, dpi)
        Else
            ' The error description replaces the barcode, drawn at dpi truncated to an integer.
            DrawErrorText(grfx, DataErrors.ErrorDescription, CInt(Fix(dpi)), True)
        End If
        inCheckCharacterInText = origCheckCharacterInText
        MyBase.checkCharacter = origCheckCharacter

        ClearTableValues()
    End Sub

    Private Sub CreateBitmap()
        ' The current bitmap is passed to the base class, which returns the new one at
        ' currentResolution truncated to whole dpi.
        mBmpPicture = MyBase.CreateBitmap(mBmpPicture, CInt(Fix(currentResolution)))
    End Sub

End Class

End Namespace
