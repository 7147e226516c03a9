' Lays out and draws a PDF417 symbol from the inherited encoder's codewords, with optional
' captions above and below, a "DEMO" stamp shown at random, and an optional rotation. Sizes are
' kept in centimetres. CalculateSizesPixels (or CalculateSizesInches) converts them into the
' fields ending in Pixels. SetCaptionFont then builds the scaled caption fonts and their heights,
' and CalculateCanvasSize uses both results to size the canvas. CreateBitmap runs these steps in
' that order, then paints the top caption, the rows through PaintPDF417, the bottom caption and
' the stamp onto a cleared bitmap, and rotates it last. CurrentX and CurrentY are the shared pen
' position that the painting methods advance.
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D

Namespace Windows.Forms.PDF417Barcode
    Public Class CalculateSizePaint
        Inherits PDF417Encoder

        ' This class has some shared methods that help in Calculate Sizes and Paint of the generic
        ' PDF417 Barcode.

        Friend DemoText As String = "DEMO", backgroundColor As Color = Color.White, barColor As Color = Color.Black
        ''' <summary>
        ''' These configured caption fonts are sized in pixels. SetCaptionFont does not draw with
        ''' them directly; it builds rescaled copies in actualCaptionFontAbove and
        ''' actualCaptionFontBelow.
        ''' </summary>
        Friend captionFontAbove As Font = New Font("Arial", 10, GraphicsUnit.Pixel), captionFontBelow As Font = New Font("Arial", 10, GraphicsUnit.Pixel)
        Friend captionAbove As String = "", captionBelow As String = ""
        ''' <summary>
        ''' Filled by CalculateCanvasSize or DrawErrorText, and read by the caption, stamp and
        ''' rotation code to centre and position drawing across the full canvas.
        ''' </summary>
        Friend CanvasSize As New CanvasSizes
        Friend captionTopColor As Color = Color.Black, captionBottomColor As Color = Color.Black
        Friend captionTopAlignment As StringAlignment = StringAlignment.Center, captionBottomAlignment As StringAlignment = StringAlignment.Center

        ''' <summary>
        ''' Margins and caption gaps are held in centimetres and only become pixel or inch values
        ''' when CalculateSizesPixels or CalculateSizesInches runs.
        ''' </summary>
        Dim leftMarginCM As Single = 0.2, topMarginCM As Single = 0.2
        Dim captionTopSpace As Single = 0.1, captionBottomSpace As Single = 0.1
        ''' <summary>
        ''' The module width is kept in two units that the setters keep in step. At start-up the
        ''' mils value is 0.03 / 0.00254, about 11.81.
        ''' </summary>
        Dim X_Dimension As Single = 0.03, X_Dimension_Mils As Single = X_Dimension / 0.00254F

        Friend DemoFont As Font = New Font("Arial", 10, GraphicsUnit.Pixel)
        ''' <summary>
        ''' mXOffset and mYOffset are added to every drawing position, so the whole symbol can be
        ''' placed away from the graphics origin.
        ''' </summary>
        Friend mXOffset, mYOffset, IMBTextXCoord As Single
        Friend oneBitPerPixelImage As Boolean, rotationAngle As RotationAngles
        Friend CaptionTextFontHeightAbove, CaptionTextFontHeightBelow, XCoordForBar As Single
        ''' <summary>
        ''' These hold pixels after CalculateSizesPixels, but inches after CalculateSizesInches.
        ''' Every later layout method uses them as they stand.
        ''' </summary>
        Friend captionTopSpacePixels, captionBottomSpacePixels, topMarginPixels As Single, leftMarginPixels As Single
        Friend XDimensionPixels, barHeightPixels As Single
        ''' <summary>
        ''' The pen position. addBarWithHeight advances CurrentX by each bar width, and PaintPDF417
        ''' moves CurrentY down one row height per row.
        ''' </summary>
        Friend CurrentX, CurrentY As Single
        ''' <summary>
        ''' Created by SetCaptionFont, which disposes the previous instance before replacing it.
        ''' Both are used for drawing and for width measurement in CalculateCanvasSize.
        ''' </summary>
        Private actualCaptionFontAbove, actualCaptionFontBelow As Font
        ''' <summary>
        ''' Holds the 1-bit image returned by OneBitPerPixel; the caller receives this same
        ''' instance.
        ''' </summary>
        Private bm As Bitmap

        '---------------------------------------------------------------------------
        Friend Property inTopMarginCM() As Single
            Get
                ' getDeci cuts the value to three decimals by truncation, not rounding. For
                ' example, 0.12345 becomes Fix(123.45) / 1000 = 0.123.
                Return getDeci(topMarginCM, 1000, 1000)
            End Get
            Set(ByVal Value As Single)
                topMarginCM = Value
            End Set
        End Property

        Friend Property inLeftMarginCM() As Single
            Get
                Return getDeci(leftMarginCM, 1000, 1000)
            End Get
            Set(ByVal Value As Single)
                leftMarginCM = Value
            End Set
        End Property

        ''' <summary>
        ''' The getter reports mils cut to four decimals. The default 11.8110236 reads back as
        ''' 11.811.
        ''' </summary>
        Friend Property inXDimensionMILS() As Single
            Get
                Return getDeci(X_Dimension_Mils, 10000, 10000)
            End Get
            Set(ByVal Value As Single)
                Dim tmpX_Dimension_Mils As Single = X_Dimension_Mils
                ' Values below 1 mil are ignored. The else branch keeps the old mils and derives
                ' the centimetre value from it again. A value of 15, for example, gives
                ' X_Dimension = 0.0381 cm.
                If Value >= 1 Then
                    X_Dimension_Mils = Value
                    X_Dimension = Value * 0.00254F
                Else
                    X_Dimension_Mils = tmpX_Dimension_Mils
                    X_Dimension = X_Dimension_Mils * 0.00254F
                End If
            End Set
        End Property

        Friend Property inXDimensionCM() As Single
            Get
                Return getDeci(X_Dimension, 10000, 10000)
            End Get
            Set(ByVal Value As Single)
                Dim tmpX_Dimension As Single = X_Dimension
                ' Widths below 0.0001 cm leave the module size unchanged. Accepted values also
                ' refresh the mils value, for example 0.0254 cm becomes 10 mils.
                If Value >= 0.0001 Then
                    X_Dimension = Value
                    X_Dimension_Mils = Value / 0.00254F
                Else
                    X_Dimension = tmpX_Dimension
                    X_Dimension_Mils = X_Dimension / 0.00254F
                End If
            End Set
        End Property

        Friend Property inCaptionBottomSpace() As Single
            Get
                Return getDeci(captionBottomSpace, 100, 100)
            End Get
            Set(ByVal Value As Single)
                Dim tmpCaptionBottomSpace As Single = captionBottomSpace
                ' Gaps outside 0 to 3 cm, inclusive, are silently dropped and the old gap is kept.
                If (Value >= 0 AndAlso Value <= 3) Then
                    captionBottomSpace = Value
                Else
                    captionBottomSpace = tmpCaptionBottomSpace
                End If
            End Set
        End Property

        Friend Property inCaptionTopSpace() As Single
            Get
                Return getDeci(captionTopSpace, 100, 100)
            End Get
            Set(ByVal Value As Single)
                Dim tmpCaptionTopSpace As Single = captionTopSpace
                If (Value >= 0 AndAlso Value <= 3) Then
                    captionTopSpace = Value
                Else
                    captionTopSpace = tmpCaptionTopSpace
                End If
            End Set
        End Property
        '---------------------------------------------------------------------------

        Friend Sub CalculateSizesPixels(ByVal PixelResolution As Single)
            ' PixelResolution is pixels per centimetre; CreateBitmap passes dpi / 2.54. Math.Round
            ' uses round-half-to-even here, so 2.5 becomes 2.
            captionTopSpacePixels = System.Math.Round(captionTopSpace * PixelResolution, 0)
            If captionTopSpacePixels < 0 Then captionTopSpacePixels = 0

            captionBottomSpacePixels = System.Math.Round(captionBottomSpace * PixelResolution, 0)
            If captionBottomSpacePixels < 0 Then captionBottomSpacePixels = 0

            ' At 300 dpi there are about 118.11 pixels per centimetre. The default 0.03 cm module
            ' is then 3.54 pixels, which rounds to 4. A module is never allowed to drop below one
            ' pixel.
            Dim tmpXDimensionPixels As Single = X_Dimension * PixelResolution
            XDimensionPixels = System.Math.Round(tmpXDimensionPixels, 0)
            If XDimensionPixels < 1 Then XDimensionPixels = 1

            topMarginPixels = System.Math.Round(topMarginCM * PixelResolution, 0)
            If topMarginPixels < 0 Then topMarginPixels = 0

            leftMarginPixels = System.Math.Round(leftMarginCM * PixelResolution, 0)
            If leftMarginPixels < 0 Then leftMarginPixels = 0

            ' The row height is the whole-pixel module width times xToyRatio, truncated. With a 4
            ' pixel module and a ratio of 3, each row is 12 pixels tall.
            barHeightPixels = CInt(Fix(XDimensionPixels * xToyRatio))
            If barHeightPixels < 1 Then barHeightPixels = 1
        End Sub

        ''' <summary>
        ''' Converts the same centimetre values into inches by dividing by 2.54, with no rounding or
        ''' minimums. For example, a 0.2 cm margin becomes about 0.0787 inch. This suits a graphics
        ''' surface whose page unit is inches.
        ''' </summary>
        Friend Sub CalculateSizesInches()
            captionTopSpacePixels = captionTopSpace / 2.54F
            captionBottomSpacePixels = captionBottomSpace / 2.54F

            XDimensionPixels = X_Dimension / 2.54F

            topMarginPixels = topMarginCM / 2.54F
            leftMarginPixels = leftMarginCM / 2.54F

            barHeightPixels = (XDimensionPixels * CSng(xToyRatio))
        End Sub

        Private Function getCaptionAboveHeight() As Single
            If captionAbove.Length = 0 Then
                Return 0
            End If
            Return CaptionTextFontHeightAbove + captionTopSpacePixels
        End Function

        ''' <summary>
        ''' The source is first redrawn into a 32bppPArgb copy when it has another format. That lets
        ''' the loop below assume four bytes per pixel. When this happens, the bitmap passed in is
        ''' disposed, so the caller must not use it afterwards.
        ''' </summary>
        Friend Function OneBitPerPixel(ByVal bmpPicture As System.Drawing.Bitmap) As Bitmap
            'Paste the original image into the base image. Fix for indexed pictures
            Dim grOriginalPicture As Graphics, bmpOriginalPicture As Bitmap = bmpPicture
            Dim convertedPicture As Bitmap = Nothing

            If bmpOriginalPicture.PixelFormat <> Imaging.PixelFormat.Format32bppPArgb Then
                'Convert to a supported format: bmpPicture
                bmpPicture = New Bitmap(bmpOriginalPicture.Width, bmpOriginalPicture.Height, Imaging.PixelFormat.Format32bppPArgb)
                grOriginalPicture = Graphics.FromImage(bmpPicture)
                grOriginalPicture.DrawImage(bmpOriginalPicture, New Rectangle(0, 0, bmpOriginalPicture.Width, bmpOriginalPicture.Height), 0, 0, bmpOriginalPicture.Width, bmpOriginalPicture.Height, GraphicsUnit.Pixel)
                bmpOriginalPicture.Dispose()
                grOriginalPicture.Dispose()
                bmpOriginalPicture = bmpPicture
                convertedPicture = bmpPicture
            End If

            ' End of paste of original image

            Dim br As BitmapData = bmpOriginalPicture.LockBits(New Rectangle(0, 0, bmpOriginalPicture.Width, bmpOriginalPicture.Height), ImageLockMode.ReadOnly, bmpOriginalPicture.PixelFormat)
            ' The 1-bit result is kept in the bm field and handed back. Pixels at or below the
            ' brightness threshold are never written.
            bm = New Bitmap(bmpPicture.Width, bmpPicture.Height, Imaging.PixelFormat.Format1bppIndexed)
            Dim bd As BitmapData = bm.LockBits(New Rectangle(0, 0, bm.Width, bm.Height), ImageLockMode.ReadWrite, Imaging.PixelFormat.Format1bppIndexed)

            'save start time before everything else
            Dim startTime As DateTime = DateTime.Now

            Dim off As Integer
            For j As Integer = 0 To bmpOriginalPicture.Height - 1
                For i As Integer = 0 To bmpOriginalPicture.Width - 1
                    ' Each pixel takes four bytes in blue, green, red, alpha order, so off + 2 is
                    ' red and off is blue. Alpha is ignored. Because the data is premultiplied, a
                    ' fully transparent pixel reads as black.
                    off = j * br.Stride + i * 4

                    Dim pixel As Color = Color.FromArgb(Runtime.InteropServices.Marshal.ReadByte(br.Scan0, off + 2), Runtime.InteropServices.Marshal.ReadByte( _
                                    br.Scan0, off + 1), Runtime.InteropServices.Marshal.ReadByte(br.Scan0, off))

                    ' Pixels brighter than half get their bit set, which selects entry 1 of the
                    ' indexed palette.
                    If pixel.GetBrightness > 0.5 Then
                        SetIndexedPixel(i, j, bd, True)
                    End If
                Next
            Next

            bm.UnlockBits(bd)
            bmpOriginalPicture.UnlockBits(br)
            ' Only the intermediate copy made in this method is disposed. When no conversion was
            ' needed, the caller's bitmap is left as it was.
            If convertedPicture IsNot Nothing Then convertedPicture.Dispose()
            Return bm
        End Function

        ''' <summary>
        ''' In a 1 bit per pixel row, eight pixels share one byte, and the leftmost pixel is the
        ''' most significant bit. For x = 10, the byte is y * Stride + 1 and the mask is &amp;H80
        ''' &gt;&gt; 2 = &amp;H20.
        ''' </summary>
        Protected Sub SetIndexedPixel(ByVal x As Integer, ByVal y As Integer, ByVal bmd As BitmapData, ByVal pixel As Boolean)
            Dim index As Integer = y * bmd.Stride + (x >> 3)
            Dim p As Byte = Runtime.InteropServices.Marshal.ReadByte(bmd.Scan0, index)
            Dim mask As Byte = CByte(&H80 >> (x And &H7))
            If pixel Then
                p = p Or mask
            Else
                ' To clear the bit, the byte is ANDed with the inverted mask, which keeps the
                ' other seven pixels in that byte.
                p = p And CByte(mask Xor &HFF)
            End If
            Runtime.InteropServices.Marshal.WriteByte(bmd.Scan0, index, p)
        End Sub

        ''' <summary>
        ''' Scales the family's design-unit descent to the font's size and truncates it. For
        ''' example, a size 10 font with descent 400 and em height 2000 gives Fix(2.0) = 2. The
        ''' result is in the font's own unit, which is pixels for the pixel-sized fonts used here.
        ''' </summary>
        Friend Function GetFontDecentInPixels(ByVal FontToCheck As Font) As Integer
            Dim cellDescent As Integer = FontToCheck.FontFamily.GetCellDescent(FontStyle.Regular)
            Return CInt(Fix(FontToCheck.Size * cellDescent / FontToCheck.FontFamily.GetEmHeight(FontStyle.Regular)))
        End Function

        ''' <summary>
        ''' Line height at the given resolution, truncated, plus the descent from
        ''' GetFontDecentInPixels, which matches the measurement SetCaptionFont uses in pixel mode.
        ''' </summary>
        Friend Function GetFontHeightPixels(ByVal inFont As Font, ByVal res As Single) As Integer
            Return CInt(Fix(inFont.GetHeight(res))) + GetFontDecentInPixels(inFont)
        End Function

        ''' <summary>
        ''' Must run before CalculateCanvasSize and the caption drawing methods, because they read
        ''' the fonts and heights set here. The same steps run twice, once for the top caption and
        ''' once for the bottom caption.
        ''' </summary>
        Friend Sub SetCaptionFont(ByVal grfx As Graphics, ByVal fltResolution As Single)
            Dim FontSize As Single, ZoomFraction As Single, ZoomFactor As Single
            Dim FontSizeInPixels As Integer

            'Get the caption font if different
            If actualCaptionFontAbove IsNot Nothing Then actualCaptionFontAbove.Dispose()

            ' With inch units, the font is rebuilt at its configured size in the default unit, so
            ' the graphics object handles the scaling. Any failure while building it falls back to
            ' Arial 10.
            If grfx.PageUnit = GraphicsUnit.Inch Then
                Try
                    actualCaptionFontAbove = New Font(captionFontAbove.Name, captionFontAbove.Size, captionFontAbove.Style)
                Catch
                    actualCaptionFontAbove = New Font("Arial", 10)
                End Try
            Else
                FontSize = captionFontAbove.Size
                ' For other units, the pixel size is Fix(Size * 96 / 72 * zoom), where zoom is
                ' resolution / 96 but never below 1. Size 10 at 300 dpi gives 13.33 * 3.125 =
                ' 41.67, so 41 pixels.
                ZoomFraction = 72 / FontSize
                ZoomFactor = fltResolution / 96
                If ZoomFactor < 1 Then ZoomFactor = 1

                FontSizeInPixels = CInt(Fix(96 / ZoomFraction * ZoomFactor))

                Try
                    actualCaptionFontAbove = New Font(captionFontAbove.Name, FontSizeInPixels, captionFontAbove.Style, GraphicsUnit.Pixel)
                Catch 'problems, we do not have the font. Set it to Arial
                    actualCaptionFontAbove = New Font("Arial", FontSizeInPixels, GraphicsUnit.Pixel)
                End Try
            End If

            'Measure the font above
            If grfx.PageUnit = GraphicsUnit.Pixel Then
                ' Pixel height is the truncated line height plus the descent, so the caption box
                ' leaves room for descenders.
                CaptionTextFontHeightAbove = CInt(Fix(actualCaptionFontAbove.GetHeight(fltResolution)))
                CaptionTextFontHeightAbove += GetFontDecentInPixels(actualCaptionFontAbove)
            Else
                Dim faLine As Single = captionFontAbove.FontFamily.GetLineSpacing(captionFontAbove.Style)
                Dim faEmHeight As Single = captionFontAbove.FontFamily.GetEmHeight(captionFontAbove.Style)
                Dim faSizePts As Single = captionFontAbove.Size
                CaptionTextFontHeightAbove = faLine * (faSizePts / 72.0F / faEmHeight)
            End If

            'caption font below
            If actualCaptionFontBelow IsNot Nothing Then actualCaptionFontBelow.Dispose()

            If grfx.PageUnit = GraphicsUnit.Inch Then
                Try
                    actualCaptionFontBelow = New Font(captionFontBelow.Name, captionFontBelow.Size, captionFontBelow.Style)
                Catch
                    actualCaptionFontBelow = New Font("Arial", 10)
                End Try
            Else
                FontSize = captionFontBelow.Size
                ZoomFraction = 72 / FontSize
                ZoomFactor = fltResolution / 96
                If ZoomFactor < 1 Then ZoomFactor = 1

                FontSizeInPixels = CInt(Fix(96 / ZoomFraction * ZoomFactor))

                Try
                    actualCaptionFontBelow = New Font(captionFontBelow.Name, FontSizeInPixels, captionFontBelow.Style, GraphicsUnit.Pixel)
                Catch 'problems, we do not have the font. Set it to Arial
                    actualCaptionFontBelow = New Font("Arial", FontSizeInPixels, GraphicsUnit.Pixel)
                End Try
            End If

            'Measure the font below
            If grfx.PageUnit = GraphicsUnit.Pixel Then
                CaptionTextFontHeightBelow = CInt(Fix(actualCaptionFontBelow.GetHeight(fltResolution)))
                CaptionTextFontHeightBelow += GetFontDecentInPixels(actualCaptionFontBelow)
            Else
                Dim faLine As Single = captionFontBelow.FontFamily.GetLineSpacing(captionFontBelow.Style)
                Dim faEmHeight As Single = captionFontBelow.FontFamily.GetEmHeight(captionFontBelow.Style)
                Dim faSizePts As Single = captionFontBelow.Size
                CaptionTextFontHeightBelow = faLine * (faSizePts / 72.0F / faEmHeight)
            End If
        End Sub

        ''' <summary>
        ''' Truncates toward zero at the scale divI and then divides by divF. Every caller passes
        ''' the same value for both.
        ''' </summary>
        Private Function getDeci(ByVal val As Single, ByVal divF As Single, ByVal divI As Integer) As Single
            Return CInt(Fix(val * divI)) / divF
        End Function

        ''' <summary>
        ''' The previous smoothing and text hint are saved first and restored at the end, so later
        ''' bar drawing is not anti-aliased.
        ''' </summary>
        Friend Sub DrawTopCaption(ByVal grfx As Graphics)
            Dim sm As Drawing2D.SmoothingMode = grfx.SmoothingMode()
            Dim tr As System.Drawing.Text.TextRenderingHint = grfx.TextRenderingHint()
            grfx.TextContrast = 6

            grfx.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            grfx.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit

            Dim myBrush As New SolidBrush(captionTopColor)
            ' The text box spans the full canvas width starting at mXOffset, not the left margin.
            ' The alignment therefore places the caption relative to the whole canvas, just below
            ' the top margin.
            Dim rect As New RectangleF(mXOffset, mYOffset + topMarginPixels, CanvasSize.Width, CaptionTextFontHeightAbove)
            Dim stringFormat As StringFormat = StringFormat.GenericTypographic()

            stringFormat.Alignment = captionTopAlignment
            stringFormat.FormatFlags = StringFormatFlags.MeasureTrailingSpaces

            grfx.DrawString(captionAbove, actualCaptionFontAbove, myBrush, rect, stringFormat)
            myBrush.Dispose()
            myBrush = Nothing
            stringFormat.Dispose()

            grfx.SmoothingMode = sm
            grfx.TextRenderingHint = tr
        End Sub

        Friend Sub DrawBottomCaption(ByVal grfx As Graphics)
            Dim sm As Drawing2D.SmoothingMode = grfx.SmoothingMode()
            Dim tr As System.Drawing.Text.TextRenderingHint = grfx.TextRenderingHint()
            grfx.TextContrast = 6

            grfx.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            grfx.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit

            Dim myBrush As New SolidBrush(backgroundColor)
            Dim top As Single = 0

            ' The top edge is built by summing the blocks above the bottom caption: the top
            ' margin, the optional top caption with its gap, the bottom gap, and all rows. For
            ' example, 24 + (12 + 20) + 12 + 10 * 12 = 188, plus 1 in pixel mode.
            top += topMarginPixels
            If captionAbove <> "" Then top += captionTopSpacePixels + CaptionTextFontHeightAbove
            If captionBelow <> "" Then top += captionBottomSpacePixels
            top += runtimeRows * barHeightPixels

            'add 1 for a pixel line to avoid black lines
            If grfx.PageUnit = GraphicsUnit.Pixel Then top += 1

            Dim rect As New RectangleF(mXOffset, top + mYOffset, CanvasSize.Width, CaptionTextFontHeightBelow)
            Dim stringFormat As StringFormat = StringFormat.GenericTypographic
            stringFormat.FormatFlags = StringFormatFlags.MeasureTrailingSpaces
            stringFormat.Alignment = captionBottomAlignment

            ' The brush was created with the background colour and is recoloured here before the
            ' only draw that uses it.
            myBrush.Color = captionBottomColor
            grfx.DrawString(captionBelow, actualCaptionFontBelow, myBrush, rect, stringFormat)
            myBrush.Dispose()
            myBrush = Nothing
            stringFormat.Dispose()

            grfx.SmoothingMode = sm
            grfx.TextRenderingHint = tr
        End Sub

        Friend Sub PaintDemo(ByVal grfx As Graphics, ByVal fltResolution As Single)
            ' The random generator is seeded with the current second, so calls within the same
            ' second make the same choice. Only draws above 0.6 go on to paint the stamp.
            Dim r As New Random(DateTime.Now.Second)
            Dim rnum As Double = r.NextDouble
            If rnum <= 0.6 Then Exit Sub
            Dim txt As String = "DEMO"
            Dim faDemoFont As Font = Nothing

            Dim myBrush As New SolidBrush(backgroundColor)
            Dim stringFormat As StringFormat = StringFormat.GenericTypographic

            stringFormat.Alignment = StringAlignment.Center
            stringFormat.FormatFlags = StringFormatFlags.MeasureTrailingSpaces

            grfx.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            grfx.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit

            ' The stamp font uses the same pixel scaling as the captions at a fixed size of 12.
            ' That is 16 pixels at 96 dpi or below, and Fix(16 * 3.125) = 50 pixels at 300 dpi.
            Dim FontSize As Single = 12
            Dim ZoomFraction As Single = 72 / FontSize
            Dim ZoomFactor As Single = fltResolution / 96
            If ZoomFactor < 1 Then ZoomFactor = 1

            Dim FontSizeInPixels As Integer = CInt(Fix(96 / ZoomFraction * ZoomFactor))

            faDemoFont = New Font(DemoFont.Name, FontSizeInPixels, DemoFont.Style, GraphicsUnit.Pixel)

            Dim strWidth As Single = MeasureStringOnPageUnits(grfx, faDemoFont, txt)
            Dim strHeight As Single = 0
            If grfx.PageUnit = GraphicsUnit.Pixel Then
                strHeight = faDemoFont.GetHeight(fltResolution)
            Else
                Dim faLine As Single = faDemoFont.FontFamily.GetLineSpacing(faDemoFont.Style)
                Dim faEmHeight As Single = faDemoFont.FontFamily.GetEmHeight(faDemoFont.Style)
                Dim faSizePts As Single = faDemoFont.Size

                strHeight = faLine * (faSizePts / 72.0F / faEmHeight)
            End If

            ' The stamp is first centred on the whole canvas, then shifted by half of each caption
            ' block so it sits over the middle of the barcode area. With only a 30 pixel bottom
            ' caption block, it moves up 15.
            Dim xDem As Single = (CanvasSize.Width - strWidth) / 2.0F
            Dim yDem As Single = (CanvasSize.Height - strHeight) / 2.0F

            If captionBelow <> "" AndAlso captionAbove = "" Then
                yDem -= (captionBottomSpacePixels + CaptionTextFontHeightBelow) / 2.0F
            ElseIf captionAbove <> "" AndAlso captionBelow = "" Then
                yDem += (captionTopSpacePixels + CaptionTextFontHeightAbove) / 2.0F
            ElseIf captionAbove <> "" AndAlso captionBelow <> "" Then
                yDem -= (captionBottomSpacePixels + CaptionTextFontHeightBelow) / 2.0F
                yDem += (captionTopSpacePixels + CaptionTextFontHeightAbove) / 2.0F
            End If

            Dim rect2 As New RectangleF(xDem + mXOffset, yDem + mYOffset, strWidth, strHeight)

            ' A background-coloured box is filled behind the text, so bars under the stamp are
            ' blanked before the black text is drawn.
            grfx.FillRectangle(myBrush, rect2)

            myBrush.Color = Color.Black
            grfx.DrawString(txt, faDemoFont, myBrush, rect2, stringFormat)
            faDemoFont.Dispose()
            faDemoFont = Nothing
            myBrush.Dispose()
            myBrush = Nothing
        End Sub

        ''' <summary>
        ''' Each rotation is paired with a translation, so the rotated drawing lands back in
        ''' positive coordinates. For 90 degrees, a point (x, y) ends at (Height - y, x). At 90 and
        ''' 270 degrees, the target surface needs width and height swapped. Any other angle leaves
        ''' the transform as it was.
        ''' </summary>
        Public Sub RotateTheImage(ByVal grfx As Graphics)
            Select Case rotationAngle
                Case RotationAngles.Ninety_Degrees
                    grfx.TranslateTransform(CanvasSize.Height, 0)
                    grfx.RotateTransform(90)
                Case RotationAngles.One_Hundred_Eighty_Degrees
                    grfx.TranslateTransform(CanvasSize.Width, CanvasSize.Height)
                    grfx.RotateTransform(180)
                Case RotationAngles.Two_Hundred_Seventy_Degrees
                    grfx.TranslateTransform(0, CanvasSize.Width)
                    grfx.RotateTransform(270)
            End Select
        End Sub

        ''' <summary>
        ''' Uses the default string format, unlike getStringSize. In pixel mode the width is
        ''' truncated to whole pixels.
        ''' </summary>
        Friend Function MeasureStringOnPageUnits(ByVal lclGrfx As Graphics, ByVal lclFont As Font, ByVal StringToMeasure As String) As Single
            Dim lclSZF As SizeF = lclGrfx.MeasureString(StringToMeasure, lclFont)

            If lclGrfx.PageUnit = GraphicsUnit.Pixel Then
                Return CInt(Fix(lclSZF.Width))
            Else
                Return lclSZF.Width
            End If
        End Function

        Friend Function CreateBitmap(ByVal bmpPicture As System.Drawing.Bitmap, ByVal resolution As Integer) As System.Drawing.Bitmap
            Dim grfx As Graphics = Nothing
            Dim fltResolution As Single
            ' Resolution comes in dots per inch and is turned into pixels per centimetre, because
            ' all stored sizes are in centimetres.
            fltResolution = resolution / 2.54F

            'Set measurements to pixels
            CalculateSizesPixels(fltResolution)

            'create PDF417 codewords
            EncodePDF417()

            'compute the size of our resulting image 
            Dim bm As Bitmap
            ' A throwaway 1 by 1 bitmap at the target resolution gives a Graphics to measure fonts
            ' before the real canvas size is known.
            bm = New Bitmap(1, 1)
            bm.SetResolution(resolution, resolution)
            grfx = Graphics.FromImage(bm)

            'Set Units
            grfx.PageUnit = GraphicsUnit.Pixel
            grfx.PageScale = 1


            ' The dpi value, not the per-centimetre value, is passed here, because the font
            ' scaling divides by 96. The caption heights must exist before CalculateCanvasSize
            ' adds them.
            SetCaptionFont(grfx, resolution)
            CalculateCanvasSize(grfx)

            'Size the image
            Try
                ' Any bitmap bmpPicture referred to on entry is replaced. A canvas too large to
                ' allocate, or one that truncates to zero width or height, makes the constructor
                ' throw. Execution then goes to the Catch block below.
                bmpPicture = New Bitmap(CInt(Fix(CanvasSize.Width)), CInt(Fix(CanvasSize.Height)))
                bmpPicture.SetResolution(resolution, resolution)
            Catch
                ' On failure, the method returns a new bitmap sized to fit the error message in
                ' the bottom caption font, with black text on white, instead of the barcode.
                Dim strError As String = "The pixel size of the image has been exceeded. Please reduce the values of either the Xdimension, or the Image Resolution."
                Dim errorSize As SizeF = grfx.MeasureString(strError, captionFontBelow)
                Dim sHeight As Single = errorSize.Height
                Dim sWidth As Single = errorSize.Width
                grfx.Dispose()
                bm.Dispose()

                bm = New Bitmap(CInt(Fix(sWidth)), CInt(Fix(sHeight)))
                bm.SetResolution(resolution, resolution)
                grfx = Graphics.FromImage(bm)

                'Set Units
                grfx.PageUnit = GraphicsUnit.Pixel
                grfx.PageScale = 1

                Using whiteBrush As New SolidBrush(Color.White), blackBrush As New SolidBrush(Color.Black)
                    grfx.FillRectangle(whiteBrush, 0, 0, sWidth, sHeight)
                    grfx.DrawString(strError, captionFontBelow, blackBrush, 0, 0)
                End Using
                grfx.Dispose()

                Return bm
            End Try

            'Draw the image
            grfx.Dispose()
            grfx = Nothing
            bm.Dispose()
            grfx = Graphics.FromImage(bmpPicture)
            ' A transparent background is painted white instead, so the bitmap always starts
            ' opaque and only dark bars are drawn over it.
            If backgroundColor <> Color.Transparent Then
                grfx.Clear(backgroundColor)
            Else
                grfx.Clear(Color.White)
            End If

            'setting every thing as pixels. 
            grfx.PageUnit = GraphicsUnit.Pixel
            grfx.PageScale = 1

            ' The pen starts at the margins and is pushed down past the top caption. PaintPDF417
            ' then reads CurrentY as the first row's top.
            CurrentX = leftMarginPixels
            CurrentY = topMarginPixels
            If captionAbove <> "" Then
                DrawTopCaption(grfx)
                CurrentY += (CaptionTextFontHeightAbove + captionTopSpacePixels)
            End If
            PaintPDF417(grfx)

            If captionBelow <> "" Then DrawBottomCaption(grfx)

            ' The stamp is drawn after both captions so it lies on top of everything else.
            PaintDemo(grfx, resolution)

            ' Rotation is applied to the finished pixels rather than through a transform. For 90
            ' and 270 degrees, the returned bitmap therefore has its width and height swapped.
            Select Case rotationAngle
                Case RotationAngles.Ninety_Degrees
                    bmpPicture.RotateFlip(RotateFlipType.Rotate90FlipNone)
                Case RotationAngles.One_Hundred_Eighty_Degrees
                    bmpPicture.RotateFlip(RotateFlipType.Rotate180FlipNone)
                Case RotationAngles.Two_Hundred_Seventy_Degrees
                    bmpPicture.RotateFlip(RotateFlipType.Rotate270FlipNone)
            End Select

            grfx.Dispose()
            grfx = Nothing

            Return bmpPicture
        End Function

        ''' <summary>
        ''' Sizes the canvas to a plain text message and, when doPaint is True, draws it. With
        ''' doPaint False the method only measures. A Graphics set to inches is switched to pixels,
        ''' and that change stays on the caller's object.
        ''' </summary>
        Friend Sub DrawErrorText(ByVal grfx As Graphics, ByVal TextToDraw As String, ByVal resolution As Integer, ByVal doPaint As Boolean)
            Dim myBrush As Brush = New SolidBrush(barColor)

            SetCaptionFont(grfx, resolution)
            Dim CaptionFont As Font = actualCaptionFontAbove

            If grfx.PageUnit = GraphicsUnit.Inch Then
                grfx.PageUnit = GraphicsUnit.Pixel
            End If

            ' The canvas takes the size of the message, measured in pixels after any switch from
            ' inches.
            Dim textSize As SizeF = grfx.MeasureString(TextToDraw, CaptionFont)
            CanvasSize.Width = textSize.Width
            CanvasSize.Height = textSize.Height

            Dim rect As New RectangleF(mXOffset, mYOffset, CanvasSize.Width, CanvasSize.Height)
            If doPaint Then
                grfx.FillRectangle(New SolidBrush(backgroundColor), rect)
                grfx.DrawString(TextToDraw, CaptionFont, myBrush, rect)
            End If

            myBrush.Dispose()
            myBrush = Nothing
            CaptionFont.Dispose()
            CaptionFont = Nothing
        End Sub

        Friend Sub CalculateCanvasSize(ByVal grfx As Graphics)
            ' Each column is 17 modules. The fixed 69 covers the 17 module start pattern, two 17
            ' module row indicators and the 18 module stop pattern. For 4 columns with 4 pixel
            ' modules and 24 pixel margins, the width is 137 * 4 + 48 = 596.
            Dim BarCodeModules As Integer = numberPDF417Columns * 17 + 69
            If truncated Then BarCodeModules -= 32

            'calculation of Canvas X Size
            CanvasSize.Width = (BarCodeModules * XDimensionPixels + (2 * leftMarginPixels)) 'measure the width of PDF417Barcode

            'calculation of Canvas Y Size
            CanvasSize.Height = (runtimeRows * barHeightPixels + (2 * topMarginPixels))

            'measure the strings so they can be properly centered on the barcode
            If errorDescription <> "" Then CanvasSize.Width = grfx.MeasureString(errorDescription, captionFontAbove).Width
            ' Caption blocks are added only for non-empty captions, matching the checks
            ' CreateBitmap and DrawBottomCaption use when placing them.
            If captionAbove <> "" Then CanvasSize.Height += captionTopSpacePixels + CaptionTextFontHeightAbove
            If captionBelow <> "" Then CanvasSize.Height += captionBottomSpacePixels + CaptionTextFontHeightBelow

            ' The barcode's own width is kept so it can be re-centred if a caption forces a wider
            ' canvas.
            Dim barcodeWidth As Single = CanvasSize.Width - 2.0F * leftMarginPixels

            'Check the canvas size so the captions are also centered
            Dim currStrWidth As Single = 0
            ' When a caption is wider than the canvas, the canvas grows to that width and
            ' leftMarginPixels becomes the centring gap. Canvas 596, barcode 548 and caption 700
            ' give (700 - 548) / 2 = 76. The top caption is checked against the already widened
            ' canvas, so the wider caption wins.
            currStrWidth = Me.getStringSize(grfx, captionBelow, actualCaptionFontBelow).Width
            If CanvasSize.Width < currStrWidth AndAlso captionBelow <> "" Then
                CanvasSize.Width = currStrWidth
                leftMarginPixels = (CanvasSize.Width - barcodeWidth) / 2.0F
            End If
            currStrWidth = Me.getStringSize(grfx, captionAbove, actualCaptionFontAbove).Width
            If CanvasSize.Width < currStrWidth AndAlso captionAbove <> "" Then
                CanvasSize.Width = currStrWidth
                leftMarginPixels = (CanvasSize.Width - barcodeWidth) / 2.0F
            End If
        End Sub

        ''' <summary>
        ''' Draws runtimeRows rows from iarrCodeWords. Each row has a start pattern, a left row
        ''' indicator, one codeword per column, and then either a right indicator with the stop
        ''' pattern or a two-module end. The branches for privDoPaint False instead record modules
        ''' in debugTestArray and return them as text.
        ''' </summary>
        Protected Friend Overridable Function PaintPDF417(ByVal g As Graphics) As String
            privDoPaint = True

            'First we check for an internal error
            If errorDescription <> "" Then
                ' An error pending from encoding is drawn as text instead of the symbol and then
                ' cleared, so the next call paints normally.
                g.DrawString(errorDescription, captionFontAbove, New SolidBrush(barColor), mXOffset, mYOffset)
                errorDescription = ""
                Return ""
            End If

            'We need to track if any parameter will be modified
            Dim EClevelnotInRange As Boolean = False, numberColumnsNotInRange As Boolean = False
            Dim countARRcodewords As Integer = 0 'used for the painting() procedure
            Dim ModuleCount As New System.Text.StringBuilder  'Used to generate a string of the modules for 48 columns

            'We need a new variable to accumulate the modules printed and check for pattern
            If PDF_ECLevel = 0 Then EClevelnotInRange = True
            If numberPDF417Columns = 0 Then numberColumnsNotInRange = True

            'Paint the barcode
            Dim cluster, levelInfo As Integer, debugPattern As String = ""

            ' The first index is the row's cluster, the second a running module position starting
            ' at 1. The value 3 marks a bar module and 1 a space, because x alternates through 4 -
            ' x.
            Dim debugTestArray(2, 647) As Integer
            Dim debugPixelCount As Integer = 0

            For i As Integer = 0 To runtimeRows - 1
                ' Every row starts again at the left margin. Any re-centring from
                ' CalculateCanvasSize is included because it changed leftMarginPixels.
                CurrentX = leftMarginPixels + mXOffset

                cluster = i Mod 3
                ' The three row indicator values are built from different inputs: rowInfo from the row
                ' count, levelInfo from the error correction level and the row count, and
                ' numberPDF417Columns - 1 from the column count. Example: 12 rows, 4 columns and
                ' level 2 give rowInfo = 3, levelInfo = 2 * 3 + 2 = 8, and 3.
                levelInfo = (PDF_ECLevel * 3) + ((runtimeRows - 1) Mod 3)
                ' Integer division, so 12 rows give (12 - 1) \ 3 = 3.
                Dim rowInfo As Integer = (runtimeRows - 1) \ 3
                debugPixelCount = 1

                Dim x, y As Integer

                If privDoPaint = True Then
                    ' The start pattern is drawn as eight bar and space widths that add up to 17
                    ' modules.
                    paintCharWithHeight(g, "bwbwbwbw", toXSecuence(PDF417_START), CurrentY, barHeightPixels) '17 modules
                Else
                    x = 3

                    debugPattern = "81111113"
                    For iv As Integer = 0 To 7
                        For y = 1 To AscW(debugPattern(iv)) - 48
                            debugTestArray(cluster, debugPixelCount) = x
                            debugPixelCount += 1
                        Next

                        x = 4 - x
                    Next
                End If
                'the start pattern has 8 elements but is not in the table, so we need to produce it by this way.
                If privDoPaint = True Then
                    Select Case cluster
                        Case 0
                            ' The index adds 30 for every group of three rows. Example: row 4 is
                            ' cluster 1 of group 1, so its left indicator reads entry 30 + levelInfo.
                            paintCharWithHeight(g, "bwbwbwbw", toXSecuence(PDF417_BITS(cluster)(30 * (i \ 3) + rowInfo)), CurrentY, barHeightPixels)
                        Case 1
                            paintCharWithHeight(g, "bwbwbwbw", toXSecuence(PDF417_BITS(cluster)(30 * (i \ 3) + levelInfo)), CurrentY, barHeightPixels)
                        Case 2
                            paintCharWithHeight(g, "bwbwbwbw", toXSecuence(PDF417_BITS(cluster)(30 * (i \ 3) + numberPDF417Columns - 1)), CurrentY, barHeightPixels)
                    End Select 'left ROW indicator (cluster) 17 modules
                Else
                    x = 3

                    Select Case cluster
                        Case 0
                            debugPattern = toXSecuence(PDF417_BITS(cluster)(30 * (i \ 3) + rowInfo))
                        Case 1
                            debugPattern = toXSecuence(PDF417_BITS(cluster)(30 * (i \ 3) + levelInfo))
                        Case 2
                            debugPattern = toXSecuence(PDF417_BITS(cluster)(30 * (i \ 3) + numberPDF417Columns - 1))
                    End Select

                    For iv As Integer = 0 To 7
                        For y = 1 To AscW(debugPattern(iv)) - 48
                            debugTestArray(cluster, debugPixelCount) = x
                            debugPixelCount += 1
                        Next

                        x = 4 - x
                    Next
                End If
                'This will paint the left column of the code words
                '-----------------------------------------------------------------------------

                If privDoPaint = True Then
                    ' Codewords are read row by row, so row i uses entries i * numberPDF417Columns
                    ' up to the next row's start. All of them are taken from the table for this
                    ' row's cluster.
                    For iv As Integer = 0 To numberPDF417Columns - 1
                        paintCharWithHeight(g, "bwbwbwbw", toXSecuence(PDF417_BITS(cluster)(iarrCodeWords(countARRcodewords))), CurrentY, barHeightPixels) 'this will paint code words 17 modules x numberPDF417Columns
                        countARRcodewords += 1
                    Next
                Else
                    For iv As Integer = 0 To numberPDF417Columns - 1
                        x = 3
                        debugPattern = toXSecuence(PDF417_BITS(cluster)(iarrCodeWords(countARRcodewords)))
                        For yy As Integer = 0 To 7
                            For y = 1 To AscW(debugPattern(yy)) - 48
                                debugTestArray(cluster, debugPixelCount) = x
                                debugPixelCount += 1
                            Next
                            x = 4 - x
                        Next
                        countARRcodewords += 1
                    Next
                End If

                ' The right indicator rotates the three values used on the left. Cluster 0 shows
                ' the column count, cluster 1 the row count, and cluster 2 the level information.
                If truncated = False Then
                    If privDoPaint = True Then
                        Select Case cluster
                            Case 0
                                paintCharWithHeight(g, "bwbwbwbw", toXSecuence(PDF417_BITS(cluster)(30 * (i \ 3) + numberPDF417Columns - 1)), CurrentY, barHeightPixels)
                            Case 1
                                paintCharWithHeight(g, "bwbwbwbw", toXSecuence(PDF417_BITS(cluster)(30 * (i \ 3) + rowInfo)), CurrentY, barHeightPixels)
                            Case 2
                                paintCharWithHeight(g, "bwbwbwbw", toXSecuence(PDF417_BITS(cluster)(30 * (i \ 3) + levelInfo)), CurrentY, barHeightPixels)
                        End Select
                        ' Nine widths, 7+1+1+3+1+1+1+2+1, give the 18 module stop pattern, which
                        ' starts and ends on a bar.
                        paintCharWithHeight(g, "bwbwbwbwb", "711311121", CurrentY, barHeightPixels) 'stop pattern 18 modules
                    Else
                        x = 3

                        Select Case cluster
                            Case 0
                                debugPattern = toXSecuence(PDF417_BITS(cluster)(30 * (i \ 3) + numberPDF417Columns - 1))
                            Case 1
                                debugPattern = toXSecuence(PDF417_BITS(cluster)(30 * (i \ 3) + rowInfo))
                            Case 2
                                debugPattern = toXSecuence(PDF417_BITS(cluster)(30 * (i \ 3) + levelInfo))
                        End Select

                        'add last column byte
                        For iv As Integer = 0 To 7
                            For y = 1 To AscW(debugPattern(iv)) - 48
                                debugTestArray(cluster, debugPixelCount) = x
                                debugPixelCount += 1
                            Next

                            x = 4 - x
                        Next

                        'End of last column

                        'add the stop pattern (18 modules)
                        x = 3
                        debugPattern = "711311121"

                        For iv As Integer = 0 To 8
                            For y = 1 To AscW(debugPattern(iv)) - 48
                                debugTestArray(cluster, debugPixelCount) = x
                                debugPixelCount += 1
                            Next

                            x = 4 - x
                        Next 'End of stop
                    End If

                Else
                    If privDoPaint = True Then
                        ' With truncation, the right indicator and stop pattern are replaced by
                        ' one bar module and one space module.
                        paintCharWithHeight(g, "bw", "11", CurrentY, barHeightPixels) 'stop pattern 2 modules
                    Else
                        ' No stop pattern 2 modules
                        Dim xxx As Integer = 3

                        debugTestArray(cluster, debugPixelCount) = xxx
                        debugPixelCount += 1

                        xxx = 4 - xxx

                        debugTestArray(cluster, debugPixelCount) = xxx
                        debugPixelCount += 1
                    End If
                End If

                CurrentY += barHeightPixels
                If privDoPaint = False Then
                    ' Text is written after every third row and after the last row. Each module
                    ' position becomes one digit, built as 4 for a bar in the first row of the
                    ' group, 2 for the second and 1 for the third. A bar above a space above a
                    ' bar, for example, gives 5.
                    If cluster = 2 OrElse i = runtimeRows - 1 Then
                        For jj As Integer = 1 To debugPixelCount - 1
                            If debugTestArray(0, jj) = 3 Then
                                ' Rows beyond the current cluster are treated as spaces. Their
                                ' slots may still hold values from an earlier group, and a short
                                ' final group must not read them.
                                If cluster = 0 Then
                                    ModuleCount.Append("4")
                                ElseIf debugTestArray(1, jj) = 3 Then
                                    If cluster = 1 Then
                                        ModuleCount.Append("6")
                                    ElseIf debugTestArray(2, jj) = 3 Then
                                        ModuleCount.Append("7")
                                    Else
                                        ModuleCount.Append("6")
                                    End If
                                Else
                                    If cluster = 1 Then
                                        ModuleCount.Append("4")
                                    ElseIf debugTestArray(2, jj) = 3 Then
                                        ModuleCount.Append("5")
                                    Else
                                        ModuleCount.Append("4")
                                    End If
                                End If
                            Else
                                If cluster = 0 Then
                                    ModuleCount.Append("0")
                                ElseIf debugTestArray(1, jj) = 3 Then
                                    If cluster = 1 Then
                                        ModuleCount.Append("2")
                                    ElseIf debugTestArray(2, jj) = 3 Then
                                        ModuleCount.Append("3")
                                    Else
                                        ModuleCount.Append("2")
                                    End If
                                Else
                                    If cluster = 1 Then
                                        ModuleCount.Append("0")
                                    ElseIf debugTestArray(2, jj) = 3 Then
                                        ModuleCount.Append("1")
                                    Else
                                        ModuleCount.Append("0")
                                    End If
                                End If
                            End If
                        Next
                        ' Each group of up to three rows ends with a space and a CR LF, and the
                        ' whole text ends with a null character.
                        ModuleCount.Append(" "c)
                        ModuleCount.Append(ControlChars.Cr)
                        ModuleCount.Append(ControlChars.Lf)

                    End If
                End If
            Next 'processing rows

            If privDoPaint = False Then
                ModuleCount.Append(ControlChars.NullChar)
            End If

            If EClevelnotInRange = True Then PDF_ECLevel = 0
            If numberColumnsNotInRange = True Then numberPDF417Columns = 0

            ' The codewords are released after painting. iarrCodeWords must be filled again before
            ' another call; CreateBitmap runs EncodePDF417 before painting.
            iarrCodeWords = Nothing 'garbage collection, we need the most available memory to encode the module array

            If privDoPaint = False Then Return ModuleCount.ToString

            Return ""
        End Function

        ''' <summary>
        ''' The pen moves forward for spaces as well as bars, and only bars are filled. The gaps
        ''' show whatever background was cleared earlier.
        ''' </summary>
        Protected Friend Overridable Sub addBarWithHeight(ByVal grfx As Graphics, ByVal lclBarWidth As Single, ByVal black As Boolean, ByVal lclYCoord As Single, ByVal lclBarHeight As Single)
            If black AndAlso privDoPaint = True Then
                Using barBrush As New SolidBrush(barColor)
                    grfx.FillRectangle(barBrush, CurrentX, lclYCoord, lclBarWidth, lclBarHeight)
                End Using
            End If

            CurrentX += lclBarWidth
        End Sub

        ''' <summary>
        ''' patternColor gives the colour of each element and patternBars its width in modules. "n",
        ''' "w" and "1" all mean one module. A character outside these adds no width. The loop runs
        ''' over patternColor, so patternBars must be at least that long.
        ''' </summary>
        Protected Friend Overridable Sub paintCharWithHeight(ByVal g As Graphics, ByVal patternColor As String, ByVal patternBars As String, ByVal Y As Single, ByVal Height As Single)
            'adds a character by adding each individual bar
            Dim chColor, chBar As Char
            Dim i As Integer

            For i = 0 To patternColor.Length - 1
                chColor = patternColor(i)
                chBar = patternBars(i)

                If chBar = "n"c Then addBarWithHeight(g, XDimensionPixels, chColor = "b"c, Y, Height)
                If chBar = "w"c Then addBarWithHeight(g, XDimensionPixels, chColor = "b"c, Y, Height)
                If chBar = "1"c Then addBarWithHeight(g, XDimensionPixels, chColor = "b"c, Y, Height)
                If chBar = "2"c Then addBarWithHeight(g, XDimensionPixels * 2, chColor = "b"c, Y, Height)
                If chBar = "3"c Then addBarWithHeight(g, XDimensionPixels * 3, chColor = "b"c, Y, Height)
                If chBar = "4"c Then addBarWithHeight(g, XDimensionPixels * 4, chColor = "b"c, Y, Height)
                If chBar = "5"c Then addBarWithHeight(g, XDimensionPixels * 5, chColor = "b"c, Y, Height)
                If chBar = "6"c Then addBarWithHeight(g, XDimensionPixels * 6, chColor = "b"c, Y, Height)
                If chBar = "7"c Then addBarWithHeight(g, XDimensionPixels * 7, chColor = "b"c, Y, Height)
                If chBar = "8"c Then addBarWithHeight(g, XDimensionPixels * 8, chColor = "b"c, Y, Height)
            Next
        End Sub

        ''' <summary>
        ''' Measures with the typographic format from the origin, with no layout width, so the text
        ''' does not wrap. CalculateCanvasSize uses this to compare caption widths with the canvas.
        ''' </summary>
        Private Function getStringSize(ByVal grfx As Graphics, ByVal StrToMeasure As String, ByVal StrFont As Font) As SizeF
            Dim stringFormat As StringFormat = StringFormat.GenericTypographic
            Dim newPointF As New PointF(0, 0)

            Return grfx.MeasureString(StrToMeasure, StrFont, newPointF, stringFormat)
        End Function
    End Class
End Namespace
