' Lays out and paints an Aztec symbol, with optional captions above and below, onto a Graphics or
' into a new bitmap, turning the stored centimetre settings into device sizes.
' CalculateSizesPixels (or CalculateSizesInches) converts those settings first. SetCaptionFont
' then builds the scaled caption fonts and their heights, and CalculateCanvasSize combines all of
' these with the inherited rows and cols. Only after those steps can the paint routines place the
' matrix, captions and demo text, because they all read the same computed fields and CanvasSize.
' CreateBitmap runs that sequence end to end at a chosen dpi and rotates the finished bitmap.
' OneBitPerPixel separately reduces a finished image to one bit per pixel.
Option Explicit On
Option Infer Off
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel
Imports System.Drawing.Printing
Namespace Windows.Forms.AztecBarcode
    Public Class CalculateSizePaint
        Inherits AztecBarcodeEncoder
        Friend DemoText As String = "DEMO"
        ''' <summary>
        ''' Extra offsets added to the matrix, caption and demo positions in pixel mode, so the
        ''' symbol can be drawn anywhere on a larger surface.
        ''' </summary>
        Friend mXOffset As Single = 0
        Friend mYOffset As Single = 0
        Friend IMBTextXCoord As Single = 0
        Friend oneBitPerPixelImage As Boolean = False
        ''' <summary>
        ''' Read by CreateBitmap, which rotates the finished bitmap, and by RotateTheImage, which
        ''' rotates a Graphics before drawing.
        ''' </summary>
        Friend rotationAngle As RotationAngles = RotationAngles.Zero_Degrees
        Friend backgroundColor As Color = Color.White
        Friend barColor As Color = Color.Black
        ''' <summary>
        ''' Heights of the caption text, filled in by SetCaptionFont: pixels when the page unit is
        ''' Pixel, inches otherwise.
        ''' </summary>
        Friend CaptionTextFontHeightAbove As Single = 0
        Friend CaptionTextFontHeightBelow As Single = 0
        ''' <summary>
        ''' Caption font settings. The Size is read as points by SetCaptionFont, which builds the
        ''' scaled fonts actually used for drawing from these.
        ''' </summary>
        Friend captionFontAbove As Font = New Font("Arial", 10, GraphicsUnit.Pixel)
        Friend captionFontBelow As Font = New Font("Arial", 10, GraphicsUnit.Pixel)
        Friend XCoordForBar As Single = 0 'printing variables
        Friend captionAbove As String = ""
        Friend captionBelow As String = ""
        ''' <summary>
        ''' Width and height of the whole drawing, set by CalculateCanvasSize (or by DrawErrorText
        ''' for an error message) and used to centre captions and demo text.
        ''' </summary>
        Friend CanvasSize As New CanvasSizes
        ''' <summary>
        ''' The fields from here to XDimensionPixels are outputs of CalculateSizesPixels or
        ''' CalculateSizesInches, so they hold pixels or inches depending on which one ran last.
        ''' </summary>
        Friend captionTopSpacePixels As Single = 0
        Friend captionBottomSpacePixels As Single = 0
        Friend captionTopColor As Color = Color.Black
        Friend captionBottomColor As Color = Color.Black
        Friend captionTopAlignment As StringAlignment = StringAlignment.Center
        Friend captionBottomAlignment As StringAlignment = StringAlignment.Center
        Friend topMarginPixels As Single = 0.0F
        Friend leftMarginPixels As Single = 0.0F
        Friend XDimensionPixels As Single = 0
        ''' <summary>
        ''' Scaled copies of the caption fonts, owned and disposed by this class and replaced on
        ''' each SetCaptionFont call.
        ''' </summary>
        Private actualCaptionFontAbove As Font = Nothing
        Private actualCaptionFontBelow As Font = Nothing
        ''' <summary>
        ''' Source measurements in centimetres, which the sizing methods convert to device units.
        ''' </summary>
        Private leftMarginCM As Single = 0.2F
        Private topMarginCM As Single = 0.2F
        Private captionTopSpace As Single = 0.1F
        Private captionBottomSpace As Single = 0.1F
        Private X_Dimension As Single = 0.06F
        ''' <summary>
        ''' Kept in step with X_Dimension by both X-dimension setters: 0.06 cm / 0.00254 ≈ 23.622
        ''' mils.
        ''' </summary>
        Private X_Dimension_Mils As Single = X_Dimension / 0.00254F
        Friend DemoFont As New System.Drawing.Font("Arial", 10, GraphicsUnit.Pixel)
        ''' <summary>
        ''' Holds the most recent 1-bit image built by OneBitPerPixel.
        ''' </summary>
        Private bm As Bitmap
        ''' <summary>
        ''' The top margin in Centimeters. This 
        ''' value gets "rounded" down as to only 
        ''' include three decimal places.
        ''' </summary>
        Friend Property inTopMarginCM() As Single
            Get
                ' For example, 0.2345 cm reads back as Fix(234.5)/1000 = 0.234; the stored value
                ' itself is not changed.
                Return getDeci(topMarginCM, 1000, 1000)
            End Get
            Set(ByVal Value As Single)
                ' No range check here, so a negative margin is stored as given and only clamped to
                ' zero later in CalculateSizesPixels.
                Me.topMarginCM = Value
            End Set
        End Property
        ''' <summary>
        ''' The left margin in Centimeters. This 
        ''' value gets "rounded" down as to only 
        ''' include three decimal places.
        ''' </summary>
        Friend Property inLeftMarginCM() As Single
            Get
                Return getDeci(leftMarginCM, 1000, 1000)
            End Get
            Set(ByVal Value As Single)
                Me.leftMarginCM = Value
            End Set
        End Property
        ''' <summary>
        ''' The X dimension in Mils. The minimum value 
        ''' is 1 mil. This Value is rounded down to only 
        ''' include four decimal places.
        ''' </summary>
        Friend Property inXDimensionMILS() As Single
            Get
                ' 23.6220472 mils reads back as Fix(236220.47)/10000 = 23.622.
                Return getDeci(X_Dimension_Mils, 10000, 10000)
            End Get
            Set(ByVal Value As Single)
                Dim oldXmils As Single = X_Dimension_Mils
                ' Values below 1 mil leave both fields unchanged (the old value is written back)
                ' without an exception. Accepted values also update the centimetre field so the
                ' two units stay consistent.
                If Value >= 1 Then
                    X_Dimension_Mils = Value
                    X_Dimension = Value * 0.00254F
                Else
                    X_Dimension_Mils = oldXmils
                    X_Dimension = X_Dimension_Mils * 0.00254F
                End If
            End Set
        End Property
        ''' <summary>
        ''' The X dimension in cm. The minimum value 
        ''' is .0001cm. This Value is rounded down to only 
        ''' include four decimal places.
        ''' </summary>
        Friend Property inXDimensionCM() As Single
            Get
                Return getDeci(X_Dimension, 10000, 10000)
            End Get
            Set(ByVal Value As Single)
                Dim oldVal As Single = X_Dimension
                ' Below 0.0001 cm the setter is ignored. Otherwise the mil field is recomputed,
                ' e.g. 0.0254 cm gives 10 mils.
                If Value >= 0.0001 Then
                    X_Dimension = Value
                    X_Dimension_Mils = Value / 0.00254F
                Else
                    X_Dimension = oldVal
                    X_Dimension_Mils = X_Dimension / 0.00254F
                End If
            End Set
        End Property
        ''' <summary>
        '''the bottom spacing on a 1 bar2 bar puttext caption
        '''This value is rounded down to only 
        ''' two decimal places
        ''' and can only be from 0 to 3
        ''' </summary>
        Friend Property inCaptionBottomSpace() As Single
            Get
                Return getDeci(captionBottomSpace, 100, 100)
            End Get
            Set(ByVal Value As Single)
                Dim oldCaptionSpace As Single = captionBottomSpace
                ' Out-of-range input is dropped silently and the previous spacing is kept.
                If Value >= 0 AndAlso Value <= 3 Then
                    captionBottomSpace = Value
                Else
                    captionBottomSpace = oldCaptionSpace
                End If
            End Set
        End Property
        ''' <summary>
        '''the top spacing on a 1 bar2 bar puttext caption
        '''This value is rounded down to only 
        ''' two decimal places
        ''' and can only be from 0 to 3
        ''' </summary>
        Friend Property inCaptionTopSpace() As Single
            Get
                Return getDeci(captionTopSpace, 100, 100)
            End Get
            Set(ByVal Value As Single)
                Dim oldCaptionSpace As Single = captionTopSpace
                If Value >= 0 AndAlso Value <= 3 Then
                    captionTopSpace = Value
                Else
                    captionTopSpace = oldCaptionSpace
                End If
            End Set
        End Property
        ''' <summary>
        ''' Calculates the size of the barcode in pixels from cm or inches
        ''' </summary>
        ''' <param name="PixelResolution">pixel resolution measured in cm or inches. If only the screen is drawn the resolution is 37.8 pixels/cm (96 pixels/inch)</param>
        Friend Sub CalculateSizesPixels(ByVal PixelResolution As Single)
            ' Every value is cm times pixels-per-cm, rounded to a whole pixel. Math.Round rounds a
            ' .5 midpoint to the even neighbour, so 2.5 becomes 2.
            Dim bcCord As Single

            ' At 96 dpi (37.795 px/cm) the default 0.1 cm spacing gives 3.78, which rounds to 4
            ' pixels.
            captionTopSpacePixels = CType(Math.Round(captionTopSpace * PixelResolution, 0), Single)
            If captionTopSpacePixels < 0 Then
                captionTopSpacePixels = 0
            End If
            captionBottomSpacePixels = CType(Math.Round(captionBottomSpace * PixelResolution, 0), Single)
            If captionBottomSpacePixels < 0 Then
                captionBottomSpacePixels = 0
            End If

            ' At 96 dpi the default 0.06 cm module gives 2.268, which rounds to 2. The floor of 1
            ' keeps very small modules visible instead of collapsing them to zero width.
            bcCord = X_Dimension * PixelResolution
            XDimensionPixels = CType(Math.Round(bcCord, 0), Single)
            If XDimensionPixels < 1 Then
                XDimensionPixels = 1
            End If
            ' The default 0.2 cm margin is 7.56 at 96 dpi, which rounds to 8 pixels. Negative
            ' margins, which the setters allow, are clamped to 0.
            topMarginPixels = CType(Math.Round(topMarginCM * PixelResolution, 0), Single)
            If topMarginPixels < 0 Then
                topMarginPixels = 0
            End If

            leftMarginPixels = CType(Math.Round(leftMarginCM * PixelResolution, 0), Single)
            If leftMarginPixels < 0.0F Then
                leftMarginPixels = 0.0F
            End If
        End Sub
        ''' <summary>
        ''' Fills the same fields as CalculateSizesPixels but with unrounded inch values (cm /
        ''' 2.54), for drawing on a Graphics whose page unit is Inch. For example, 0.06 cm becomes
        ''' 0.0236 inches.
        ''' </summary>
        Friend Sub CalculateSizesInches()

            captionTopSpacePixels = captionTopSpace / 2.54F
            captionBottomSpacePixels = captionBottomSpace / 2.54F
            XDimensionPixels = X_Dimension / 2.54F
            topMarginPixels = topMarginCM / 2.54F
            leftMarginPixels = leftMarginCM / 2.54F
        End Sub
        ''' <summary>
        ''' Returns the pixels required to draw an above top caption if it exists
        ''' </summary>
        ''' <returns>height of text and margin or zero</returns>
        Private Function getCaptionAboveHeight() As Single

            ' The height and the spacing are added only when there is caption text, so an empty
            ' caption takes no vertical room.
            If captionAbove.Length <> 0 Then
                Return CaptionTextFontHeightAbove + captionTopSpacePixels
            Else
                Return 0.0F
            End If
        End Function
        ''' <summary>
        ''' Returns a new Format1bppIndexed bitmap of the same size, stored in bm, in which each
        ''' pixel judged dark has its bit set and every other pixel keeps the zero bit of a freshly
        ''' created bitmap.
        ''' </summary>
        Friend Function OneBitPerPixel(ByVal bmpPicture As Bitmap) As Bitmap

            ' A bitmap in any other format is redrawn into a 32bppPArgb copy so the byte offsets
            ' below hold. The bitmap passed in is disposed in either case (with the copy, if one
            ' was made), so the caller must not use it afterwards.
            If bmpPicture.PixelFormat <> Imaging.PixelFormat.Format32bppPArgb Then
                Dim bmpClone As New System.Drawing.Bitmap(bmpPicture.Width, bmpPicture.Height, System.Drawing.Imaging.PixelFormat.Format32bppPArgb)
                Dim grClone As Graphics = Graphics.FromImage(bmpClone)
                grClone.DrawImage(bmpPicture, New Rectangle(0, 0, bmpPicture.Width, bmpPicture.Height), 0, 0, bmpPicture.Width, bmpPicture.Height, GraphicsUnit.Pixel)
                bmpPicture.Dispose()
                grClone.Dispose()
                bmpPicture = bmpClone
            End If

            ' The source is locked read-only in its own 32bppPArgb format, so each pixel occupies
            ' 4 bytes at Y * Stride + X * 4.
            Dim bmd As Imaging.BitmapData = bmpPicture.LockBits(New Rectangle(0, 0, bmpPicture.Width, bmpPicture.Height), Imaging.ImageLockMode.ReadOnly, bmpPicture.PixelFormat)

            bm = New System.Drawing.Bitmap(bmpPicture.Width, bmpPicture.Height, Imaging.PixelFormat.Format1bppIndexed)
            Dim bmd2 As Imaging.BitmapData = bm.LockBits(New Rectangle(0, 0, bm.Width, bm.Height), Imaging.ImageLockMode.ReadWrite, Imaging.PixelFormat.Format1bppIndexed)

            Dim dtStart As Date = Date.Now

            For Y As Integer = 0 To bmpPicture.Height - 1
                For X As Integer = 0 To bmpPicture.Width - 1
                    ' Bytes are stored blue, green, red, alpha, so offset +2 is red, +1 is green
                    ' and +0 is blue. Alpha is ignored.
                    Dim position As Integer = Y * bmd.Stride + X * 4
                    Dim pc As Color = Color.FromArgb(Runtime.InteropServices.Marshal.ReadByte(bmd.Scan0, position + 2), _
                                                    Runtime.InteropServices.Marshal.ReadByte(bmd.Scan0, position + 1), _
                                                    Runtime.InteropServices.Marshal.ReadByte(bmd.Scan0, position))

                    ' GetBrightness is the HSL lightness, (max + min) / 2 of the channels on a 0
                    ' to 1 scale. Gray 128 gives 0.502 and counts as white, while gray 127 gives
                    ' 0.498 and is marked.
                    Dim blnWhite As Boolean = pc.GetBrightness > 0.5F
                    If Not blnWhite Then
                        Me.SetIndexedPixel(X, Y, bmd2, True)
                    End If
                Next
            Next

            ' Both locks must be released before the source is disposed and the 1-bit bitmap is
            ' handed back.
            bm.UnlockBits(bmd2)
            bmpPicture.UnlockBits(bmd)
            bmpPicture.Dispose()

            Return bm
        End Function

        ''' <summary>
        ''' Sets or clears one pixel in locked 1bpp data. Each byte holds 8 pixels, with the
        ''' leftmost pixel in the high bit.
        ''' </summary>
        Protected Sub SetIndexedPixel(ByVal x As Integer, ByVal y As Integer, ByVal bmd As Imaging.BitmapData, ByVal pixel As Boolean)
            ' For x = 10 the byte is y * Stride + 1, and the mask below is 128 >> 2 = 32, the
            ' third bit from the left.
            Dim index As Integer = y * bmd.Stride + (x >> 3)
            Dim p As Byte = Runtime.InteropServices.Marshal.ReadByte(bmd.Scan0, index)

            Dim mask As Byte = CType(128 >> (x And 7), Byte)
            If (pixel) Then
                p = p Or mask
            Else
                ' Clearing ANDs with the inverted mask (32 Xor 255 = 223), which leaves the other
                ' seven pixels of the byte untouched.
                p = p And CType(mask Xor 255, Byte)
            End If
            Runtime.InteropServices.Marshal.WriteByte(bmd.Scan0, index, p)
        End Sub
        ''' <summary>
        ''' Gives the font's descent as Size * cell descent / em height, truncated, in the font's
        ''' own size unit. A 20-pixel font whose descent is a quarter of its em height yields 5.
        ''' </summary>
        Friend Function GetFontDecentInPixels(ByVal FontToCheck As Font) As Integer
            'Retrieves the height(in design units) of the portion of the fontcell.
            ' that lies below the baseline. GetCellDescent returns the value 506 
            ' Arial is height of the character cell portion that lies below
            ' the baseline for this font. 
            Dim fontDesent As Integer = FontToCheck.FontFamily.GetCellDescent(System.Drawing.FontStyle.Regular)

            ' Getting a Font's Height
            ' First, retrieve the size of the character cell in terms of design 
            ' units and convert this value to pixel units. The Arial font has a 
            ' character cell that is 1349 design units in height. This 
            ' corresponds to 18.0107 pixels at 96 pixels per inch. The font 
            ' designers didn't intend for the font to be rendered at this height;
            ' they intended for it to be rendered at some smaller size that fits
            ' within the cell. Given the original 10 point size of the font in 
            ' this example, the portion of the font that sits inside the cell, 
            ' corresponding to point size, is calculated by multiplying the point 
            ' size by the height of the Arial character cell and dividing by the 
            ' em height of the Arial font.  The results will be in typographic 
            ' points

            ' So, to calculate the descent of the font, multiply the font size 
            ' by the font descent and divide by the font em Height.  
            Return CType(Fix((FontToCheck.Size * fontDesent) / FontToCheck.FontFamily.GetEmHeight(System.Drawing.FontStyle.Regular)), Integer)
        End Function
        Friend Function GetFontHeightPixels(ByVal inFont As Font, ByVal res As Single) As Integer

            ' Truncated line height at the given resolution plus the descent, the same formula
            ' SetCaptionFont uses for caption heights in pixel mode.
            Return CInt(Fix(inFont.GetHeight(res))) + Me.GetFontDecentInPixels(inFont)
        End Function
        ''' <summary>
        ''' Rebuilds both scaled caption fonts for the target surface and measures their heights.
        ''' Call it after CalculateSizesPixels and before CalculateCanvasSize or any caption
        ''' drawing, since those read the fonts and heights it sets.
        ''' </summary>
        Friend Sub SetCaptionFont(ByVal grfx As Graphics, ByVal fltResolution As Single)

            If actualCaptionFontAbove Is Nothing = False Then actualCaptionFontAbove.Dispose()

            ' In Inch mode the font keeps its size in the constructor's default unit (points). If
            ' the named font cannot be created, it falls back to 10-point Arial.
            If grfx.PageUnit = GraphicsUnit.Inch Then

                Try
                    actualCaptionFontAbove = New Font(captionFontAbove.Name, captionFontAbove.Size, captionFontAbove.Style)
                Catch
                    actualCaptionFontAbove = New Font("Arial", 10)
                End Try

            Else
                ' Treats Size as points and converts it to pixels: Size * 96 / 72 * max(1, dpi /
                ' 96), truncated. A size of 10 gives 13 pixels at 96 dpi and 41 at 300 dpi (13.33
                ' * 3.125 = 41.67).
                Dim intSize As Single = captionFontAbove.Size
                Dim intSizeAsInches As Single = 72.0! / intSize
                Dim itemResAdj As Single = (fltResolution / 96.0!)
                If itemResAdj < 1 Then itemResAdj = 1
                Dim fontSizeInPixels As Single = CType(Fix(96.0! / intSizeAsInches * itemResAdj), Integer)

                Try
                    actualCaptionFontAbove = New Font(captionFontAbove.Name, fontSizeInPixels, captionFontAbove.Style, GraphicsUnit.Pixel)
                Catch
                    actualCaptionFontAbove = New Font("Arial", fontSizeInPixels, GraphicsUnit.Pixel)
                End Try


            End If


            If grfx.PageUnit = GraphicsUnit.Pixel Then

                ' In pixel mode the height is the truncated line height plus the descent, so text
                ' with descenders fits inside the caption rectangle.
                CaptionTextFontHeightAbove = CInt(Fix(actualCaptionFontAbove.GetHeight(fltResolution)))

                CaptionTextFontHeightAbove += Me.GetFontDecentInPixels(actualCaptionFontAbove)
            Else

                ' In other page units the height is line spacing * (Size / 72) / em height, which
                ' gives inches when Size is in points. It uses the unscaled caption font, because
                ' that calculation carries no resolution.
                Dim ls As Single = captionFontAbove.FontFamily.GetLineSpacing(captionFontAbove.Style)
                Dim emH As Single = captionFontAbove.FontFamily.GetEmHeight(captionFontAbove.Style)
                Dim Size As Single = captionFontAbove.Size

                CaptionTextFontHeightAbove = ls * ((Size / 72) / emH)

            End If

            ' Same procedure as for the top caption, applied to the bottom caption font and
            ' height.
            If actualCaptionFontBelow Is Nothing = False Then actualCaptionFontBelow.Dispose()

            If grfx.PageUnit = GraphicsUnit.Inch Then

                Try
                    actualCaptionFontBelow = New Font(captionFontBelow.Name, captionFontBelow.Size, captionFontBelow.Style)
                Catch
                    actualCaptionFontBelow = New Font("Arial", 10)
                End Try

            Else
                Dim intSize As Single = captionFontBelow.Size
                Dim intSizeAsInches As Single = 72.0! / intSize
                Dim itemResAdj As Single = (fltResolution / 96.0!)
                If itemResAdj < 1 Then itemResAdj = 1
                Dim fontSizeInPixels As Single = CType(Fix(96.0! / intSizeAsInches * itemResAdj), Integer)

                Try
                    actualCaptionFontBelow = New Font(captionFontBelow.Name, fontSizeInPixels, captionFontBelow.Style, GraphicsUnit.Pixel)
                Catch
                    actualCaptionFontBelow = New Font("Arial", fontSizeInPixels, GraphicsUnit.Pixel)
                End Try


            End If

            If grfx.PageUnit = GraphicsUnit.Pixel Then

                CaptionTextFontHeightBelow = CInt(Fix(actualCaptionFontBelow.GetHeight(fltResolution)))
                CaptionTextFontHeightBelow += Me.GetFontDecentInPixels(actualCaptionFontBelow)
            Else

                Dim ls As Single = captionFontBelow.FontFamily.GetLineSpacing(captionFontBelow.Style)
                Dim emH As Single = captionFontBelow.FontFamily.GetEmHeight(captionFontBelow.Style)
                Dim Size As Single = captionFontBelow.Size

                CaptionTextFontHeightBelow = ls * ((Size / 72) / emH)

            End If

        End Sub
        ''' <summary>
        ''' Returns the number truncated to a set number of places
        ''' </summary>
        Private Function getDeci(ByVal val As Single, ByVal divF As Single, ByVal divI As Integer) As Single

            ' Truncates toward zero rather than rounding: with divI = 100, 1.239 becomes
            ' Fix(123.9) / 100 = 1.23.
            Return CType(Fix(val * divI), Integer) / divF
        End Function
        ''' <summary>
        ''' Draws the top caption in a band that starts just below the top margin, spans the full
        ''' canvas width and is as tall as the caption text. Horizontal placement comes from
        ''' captionTopAlignment.
        ''' </summary>
        Friend Sub DrawTopCaption(ByVal grfx As System.Drawing.Graphics)

            Dim smoothingModeBackup As Drawing2D.SmoothingMode = grfx.SmoothingMode
            Dim textRenderingHintBackup As System.Drawing.Text.TextRenderingHint = grfx.TextRenderingHint
            grfx.TextContrast = 6
            grfx.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            grfx.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit
            Dim b As New System.Drawing.SolidBrush(Me.captionTopColor)
            Dim r As New System.Drawing.RectangleF( _
            mXOffset, _
            mYOffset + Me.topMarginPixels, _
            Me.CanvasSize.Width, _
            Me.CaptionTextFontHeightAbove)
            ' GenericTypographic measures and lays out without the extra padding of the default
            ' format, matching the getStringSize measurement used when the canvas was sized.
            Dim sf As StringFormat = StringFormat.GenericTypographic()
            sf.Alignment = captionTopAlignment
            sf.FormatFlags = StringFormatFlags.MeasureTrailingSpaces
            grfx.DrawString(Me.captionAbove, _
            Me.actualCaptionFontAbove, b, r, sf)
            b.Dispose()
            b = Nothing
            sf.Dispose()
            grfx.SmoothingMode = smoothingModeBackup
            grfx.TextRenderingHint = textRenderingHintBackup
        End Sub
        ''' <summary>
        ''' Draws the bottom caption in a band directly beneath the matrix, spanning the full canvas
        ''' width.
        ''' </summary>
        Friend Sub DrawBottomCaption(ByVal grfx As System.Drawing.Graphics)

            Dim smoothingModeBackup As Drawing2D.SmoothingMode = grfx.SmoothingMode
            Dim textRenderingHintBackup As System.Drawing.Text.TextRenderingHint = grfx.TextRenderingHint
            grfx.TextContrast = 6
            grfx.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            grfx.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit
            ' The brush is created with the background colour but is switched to
            ' captionBottomColor before any drawing, so only the caption colour is ever painted.
            Dim b As New System.Drawing.SolidBrush(backgroundColor)
            Dim addedHeight As Single = 0
            addedHeight += Me.topMarginPixels

            ' Vertical position = top margin + top caption block (if any) + bottom spacing +
            ' matrix height. For example, with a margin of 8, no top caption, spacing 4, a 2-pixel
            ' module and 15 rows: 8 + 4 + 30 + 1 = 43.
            If captionAbove <> "" Then addedHeight += captionTopSpacePixels + CaptionTextFontHeightAbove
            If captionBelow <> "" Then addedHeight += captionBottomSpacePixels

            addedHeight += XDimensionPixels * rows
            ' In pixel mode one extra pixel separates the caption from the last row of modules.
            If grfx.PageUnit = GraphicsUnit.Pixel Then addedHeight += 1

            Dim r As New System.Drawing.RectangleF( _
            mXOffset, _
           addedHeight + mYOffset, Me.CanvasSize.Width, _
            CaptionTextFontHeightBelow)
            Dim sf As StringFormat = StringFormat.GenericTypographic
            sf.FormatFlags = StringFormatFlags.MeasureTrailingSpaces
            sf.Alignment = captionBottomAlignment
            b.Color = captionBottomColor
            grfx.DrawString(captionBelow, _
            Me.actualCaptionFontBelow, b, r, sf)
            b.Dispose()
            b = Nothing
            grfx.SmoothingMode = smoothingModeBackup
            grfx.TextRenderingHint = textRenderingHintBackup
        End Sub
        ''' <summary>
        ''' Draws "DEMO" over the middle of the symbol on a background-coloured box, but only on
        ''' some calls.
        ''' </summary>
        Friend Sub PaintDemo(ByVal grfx As System.Drawing.Graphics, ByVal fltResolution As Single)

            ' Seeded with the current second, so calls within the same second make the same
            ' choice. Results of 0.6 or less return without drawing, leaving roughly 40% of calls
            ' that paint.
            Dim r As New Random(Date.Now.Second)
            Dim rou As Double = r.NextDouble
            If rou <= 0.6 Then Exit Sub
            Dim s As String = "DEMO"
            Dim lclFont As System.Drawing.Font = Nothing
            Dim b As New System.Drawing.SolidBrush(backgroundColor)

            Dim sf As StringFormat = StringFormat.GenericTypographic()
            sf.Alignment = System.Drawing.StringAlignment.Center
            sf.FormatFlags = StringFormatFlags.MeasureTrailingSpaces
            grfx.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            grfx.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit


            'draw the foreground text
            Dim fSize As Single = (Me.inXDimensionCM * 130)
            Dim intSize As Single = fSize
            Dim intSizeAsInches As Single = 72.0! / intSize
            Dim itemResAdj As Single = (fltResolution / 96.0!)
            If itemResAdj < 1 Then itemResAdj = 1
            Dim fltPixelsPerInch As Single = CType(Fix(96.0! / intSizeAsInches * itemResAdj), Integer)
            lclFont = New Font(Me.DemoFont.Name, fltPixelsPerInch, Me.DemoFont.Style, GraphicsUnit.Pixel)

            Dim x, y As Single

            Dim w As Single
            Dim h As Single
            ' The measured width is truncated in pixel mode, and the height uses the same pixel or
            ' inch formula as the captions, so the box matches the surface's page unit.
            w = MeasureStringOnPageUnits(grfx, lclFont, s)

            If grfx.PageUnit = GraphicsUnit.Pixel Then
                h = lclFont.GetHeight(fltResolution)
            Else
                Dim ls As Single = lclFont.FontFamily.GetLineSpacing(lclFont.Style)
                Dim emH As Single = lclFont.FontFamily.GetEmHeight(lclFont.Style)
                Dim Size As Single = lclFont.Size
                h = ls * ((Size / 72) / emH)
            End If
            ' The box starts out centred on the whole canvas, including the caption bands.
            x = (Me.CanvasSize.Width - w) / 2
            y = (Me.CanvasSize.Height - h) / 2

            'y is first calculated in center of the image. The (In/De)crease is to account
            'for the difference of the height. It needs to be centered in the above and
            'below text and not in the center of the image
            If captionBelow <> "" AndAlso captionAbove = "" Then
                ' With only a bottom caption of spacing 4 and height 16, the box moves up by 10,
                ' to the centre of the area above that caption.
                y -= ((captionBottomSpacePixels + CaptionTextFontHeightBelow) / 2)
            ElseIf captionAbove <> "" AndAlso captionBelow = "" Then
                y += ((captionTopSpacePixels + CaptionTextFontHeightAbove) / 2)

            ElseIf captionAbove <> "" AndAlso captionBelow <> "" Then
                y -= ((captionBottomSpacePixels + CaptionTextFontHeightBelow) / 2)
                y += ((captionTopSpacePixels + CaptionTextFontHeightAbove) / 2)

            End If

            Dim r2 As New System.Drawing.RectangleF(x + Me.mXOffset, y + Me.mYOffset, w, h)
            ' The background fill behind the box keeps the text readable over the dark modules.
            grfx.FillRectangle(b, r2)
            b.Color = Color.Black
            grfx.DrawString(s, lclFont, b, r2, sf)
            lclFont.Dispose()
            lclFont = Nothing


            b.Dispose()
            b = Nothing

        End Sub
        ''' <summary>
        ''' Rotates the image if the Rotation Property is set. 
        ''' </summary>
        ''' <param name="grfx">Graphics to rotate</param>
        Public Sub RotateTheImage(ByVal grfx As Graphics)

            Select Case rotationAngle
                Case RotationAngles.Ninety_Degrees
                    ' The rotation applies before the translation. At 90 degrees a point (x, y)
                    ' maps to (Height - y, x), so the result fills a surface that is
                    ' CanvasSize.Height wide.
                    Dim ptCenter As New PointF(Me.CanvasSize.Height, 0)
                    grfx.TranslateTransform(ptCenter.X, ptCenter.Y)
                    grfx.RotateTransform(90)
                Case RotationAngles.One_Hundred_Eighty_Degrees
                    ' At 180 degrees (x, y) maps to (Width - x, Height - y), which keeps the image
                    ' on the same-sized surface.
                    Dim ptCenter As New PointF(Me.CanvasSize.Width, Me.CanvasSize.Height)
                    grfx.TranslateTransform(ptCenter.X, ptCenter.Y)
                    grfx.RotateTransform(180)
                Case RotationAngles.Two_Hundred_Seventy_Degrees
                    ' At 270 degrees (x, y) maps to (y, Width - x).
                    Dim ptCenter As New PointF(0, Me.CanvasSize.Width)
                    grfx.TranslateTransform(ptCenter.X, ptCenter.Y)
                    grfx.RotateTransform(270)
            End Select
        End Sub
        ''' <summary>
        ''' Measures a string based on the graphics.pageunit
        ''' </summary>
        Friend Function MeasureStringOnPageUnits(ByVal lclGrfx As Graphics, ByVal lclFont As Font, ByVal StringToMeasure As String) As Single
            ' Uses MeasureString's default format, which adds padding, unlike getStringSize. In
            ' pixel mode the width is truncated to a whole pixel, so 41.7 becomes 41.
            Dim s As SizeF = lclGrfx.MeasureString(StringToMeasure, lclFont)
            If lclGrfx.PageUnit = GraphicsUnit.Pixel Then
                Return CType(Fix(s.Width), Integer)
            Else
                Return s.Width
            End If
        End Function
        ''' <summary>
        ''' Create a bitmap at a specified resolution using best resolution
        ''' </summary>
        ''' <param name="resolution">resolution measured  in dpi</param>
        ''' <returns>The drawn bitmap, or an image with an error message</returns>
        Friend Function CreateBitmap(ByVal bmpPicture As System.Drawing.Bitmap, ByVal resolution As Integer) As System.Drawing.Bitmap
            Dim grfx As Graphics = Nothing
            ' Converts dots per inch to pixels per centimetre, e.g. 300 / 2.54 = 118.11. At that
            ' density the default 0.06 cm module is 7 pixels and the 0.2 cm margins are 24.
            Dim PixelResolution As Single = resolution / 2.54F

            Me.CalculateSizesPixels(PixelResolution)

            Dim barcodeMatrix()() As Integer

            ' The matrix must be encoded before CalculateCanvasSize runs, since the canvas size
            ' depends on the inherited rows and cols.
            barcodeMatrix = Me.EncodeMatrix()

            ' A 1x1 scratch bitmap at the target resolution supplies a Graphics for font sizing
            ' and text measurement before the real bitmap's size is known.
            Dim imgDraw As Bitmap = New Bitmap(1, 1)
            imgDraw.SetResolution(resolution, resolution)

            grfx = Graphics.FromImage(imgDraw)
            grfx.PageUnit = GraphicsUnit.Pixel
            grfx.PageScale = 1.0F
            Me.SetCaptionFont(grfx, resolution)
            Me.CalculateCanvasSize(grfx)

            Dim s As String

            Try
                ' Allocation can throw for very large canvases. In that case an image containing
                ' only the error text is returned, sized to the text measured with the unscaled
                ' bottom caption font.
                bmpPicture = New Bitmap(CType(Fix(Me.CanvasSize.Width), Integer), CType(Fix(Me.CanvasSize.Height), Integer))
                bmpPicture.SetResolution(resolution, resolution)
            Catch
                s = "The pixel size of the image has been exceeded. Please reduce the values of either the Xdimension, or the Image Resolution."
                Dim h As Single = grfx.MeasureString(s, Me.captionFontBelow).Height
                Dim w As Single = grfx.MeasureString(s, Me.captionFontBelow).Width
                grfx.Dispose()
                imgDraw.Dispose()
                imgDraw = New Bitmap(CType(Fix(w), Integer), _
                            CType(Fix(h), Integer))
                imgDraw.SetResolution(resolution, resolution)
                grfx = Graphics.FromImage(imgDraw)
                grfx.PageUnit = GraphicsUnit.Pixel
                grfx.PageScale = 1.0F
                Using bgBrush As New SolidBrush(Color.White)
                    grfx.FillRectangle(bgBrush, 0, 0, w, h)
                End Using
                Using txtBrush As New SolidBrush(Color.Black)
                    grfx.DrawString(s, Me.captionFontBelow, _
                                    txtBrush, 0, 0)
                End Using
                grfx.Dispose()
                Return imgDraw
            End Try

            grfx.Dispose()
            grfx = Nothing
            imgDraw.Dispose()
            grfx = Graphics.FromImage(bmpPicture)
            ' A transparent background colour is replaced by white for the clear.
            If Me.backgroundColor <> Color.Transparent Then
                grfx.Clear(Me.backgroundColor)
            Else
                grfx.Clear(Color.White)
            End If
            grfx.PageUnit = GraphicsUnit.Pixel
            grfx.PageScale = 1.0F
            ' The matrix is drawn first, then the captions, then the demo text, so the demo box
            ' covers part of the symbol.
            Me.PaintMatrixBarcode(grfx, barcodeMatrix, False)
            If captionAbove <> "" Then Me.DrawTopCaption(grfx)
            If captionBelow <> "" Then Me.DrawBottomCaption(grfx)
            Me.PaintDemo(grfx, resolution)
            ' Rotation is applied to the finished bitmap with RotateFlip rather than through
            ' RotateTheImage. At 90 or 270 degrees this swaps the returned width and height.
            Select Case rotationAngle
                Case RotationAngles.Ninety_Degrees
                    bmpPicture.RotateFlip(System.Drawing.RotateFlipType.Rotate90FlipNone)
                Case RotationAngles.One_Hundred_Eighty_Degrees
                    bmpPicture.RotateFlip(System.Drawing.RotateFlipType.Rotate180FlipNone)
                Case RotationAngles.Two_Hundred_Seventy_Degrees
                    bmpPicture.RotateFlip(System.Drawing.RotateFlipType.Rotate270FlipNone)
            End Select
            grfx.Dispose()
            grfx = Nothing
            Return bmpPicture

        End Function

        ''' <summary>
        ''' Sizes the canvas to the message measured in the scaled top-caption font and, when
        ''' doPaint is True, paints the message on a background-coloured rectangle. The page unit is
        ''' switched to Pixel for the measurement and restored at the end.
        ''' </summary>
        Friend Sub DrawErrorText(ByVal grfx As Graphics, ByVal TextToDraw As String, ByVal resolution As Integer, ByVal doPaint As Boolean)


            Dim textBrush As Brush = New SolidBrush(Me.barColor)
            Me.SetCaptionFont(grfx, resolution)
            Dim lclFont As Font = actualCaptionFontAbove
            Dim oldPageUnit As GraphicsUnit = grfx.PageUnit
            If grfx.PageUnit = GraphicsUnit.Inch Then grfx.PageUnit = GraphicsUnit.Pixel
            ' CanvasSize is overwritten with the text's own size, so it no longer describes the
            ' barcode after this call.
            Me.CanvasSize.Width = grfx.MeasureString(TextToDraw, lclFont).Width
            Me.CanvasSize.Height = grfx.MeasureString(TextToDraw, lclFont).Height

            Dim lcr As New RectangleF(Me.mXOffset, Me.mYOffset, _
                    Me.CanvasSize.Width, Me.CanvasSize.Height)

            If Not doPaint = False Then
                Using bgBrush As New SolidBrush(Me.backgroundColor)
                    grfx.FillRectangle(bgBrush, lcr)
                End Using
                grfx.DrawString(TextToDraw, lclFont, textBrush, lcr)
            End If
            grfx.PageUnit = oldPageUnit
            textBrush.Dispose()
            textBrush = Nothing
            lclFont.Dispose()
            lclFont = Nothing
        End Sub

        Friend Sub CalculateCanvasSize(ByVal grfx As Graphics)
            ' The base size is two margins plus one module per column or row. For example, 2 * 24
            ' + 7 * 15 = 153 pixels for a 15-column symbol at 300 dpi.
            Me.CanvasSize.Width = Me.leftMarginPixels * 2 + Me.XDimensionPixels * Me.cols
            Me.CanvasSize.Height = Me.topMarginPixels * 2 + Me.XDimensionPixels * Me.rows

            If captionAbove <> "" Then Me.CanvasSize.Height += Me.captionTopSpacePixels + Me.CaptionTextFontHeightAbove
            If captionBelow <> "" Then Me.CanvasSize.Height += Me.captionBottomSpacePixels + Me.CaptionTextFontHeightBelow

            ' The matrix width alone, kept so the symbol can be re-centred if a caption turns out
            ' to be wider than the canvas.
            Dim bcwidth As Single = Me.CanvasSize.Width - (2 * Me.leftMarginPixels)
            Dim textWidth As Single = 0.0!

            textWidth = getStringSize(grfx, captionBelow, actualCaptionFontBelow).Width
            ' A wider caption widens the canvas, and the left margin becomes half the leftover
            ' width: text 200, matrix 105 gives a margin of 47.5. The top caption is checked
            ' against the possibly widened width, so the wider caption decides the final size.
            If Me.CanvasSize.Width < textWidth AndAlso captionBelow <> "" Then
                Me.CanvasSize.Width = textWidth
                ' This changes leftMarginPixels itself, so a second call without a fresh
                ' CalculateSizesPixels starts from the adjusted margin.
                Me.leftMarginPixels = (Me.CanvasSize.Width - bcwidth) / 2
            End If

            textWidth = getStringSize(grfx, captionAbove, actualCaptionFontAbove).Width
            If Me.CanvasSize.Width < textWidth AndAlso captionAbove <> "" Then
                Me.CanvasSize.Width = textWidth
                Me.leftMarginPixels = (Me.CanvasSize.Width - bcwidth) / 2
            End If
        End Sub

        ''' <summary>
        ''' Paints one square per cell, in the bar colour where the matrix value is non-zero and in
        ''' the background colour otherwise. The matrix needs at least rows rows of cols entries
        ''' each.
        ''' </summary>
        Friend Sub PaintMatrixBarcode(ByVal grfx As Graphics, ByVal bitmapToDraw()() As Integer, ByVal bRotate As Boolean)
            Dim curX As Single = 0
            Dim curY As Single = 0

            ' In Inch mode the margins are used as they are, without the offsets. In pixel mode
            ' they are truncated to whole pixels and the offsets are added.
            If grfx.PageUnit = GraphicsUnit.Inch Then
                curX = Me.leftMarginPixels
                curY = Me.topMarginPixels
            Else
                curX = CType(Fix(Me.leftMarginPixels), Integer) + Me.mXOffset
                curY = CType(Fix(Me.topMarginPixels), Integer) + Me.mYOffset
            End If

            If Not captionAbove = "" Then

                ' The matrix starts below the top caption band.
                curY += Me.captionTopSpacePixels + Me.CaptionTextFontHeightAbove

            End If

            Dim barBrush As New SolidBrush(Me.barColor)
            Dim bgBrush As New SolidBrush(Me.backgroundColor)
            For r As Integer = 0 To Me.rows - 1
                For c As Integer = 0 To Me.cols - 1
                    If Not bitmapToDraw(r)(c) = 0 Then

                        ' Cell (r, c) covers the square starting at curX + XDimensionPixels * c
                        ' and curY + XDimensionPixels * r, with a side of XDimensionPixels.
                        ' Adjacent cells therefore touch with no gap.
                        grfx.FillRectangle(barBrush, curX + (Me.XDimensionPixels * c), curY + (Me.XDimensionPixels * r), Me.XDimensionPixels, Me.XDimensionPixels)

                    Else
                        grfx.FillRectangle(bgBrush, curX + (Me.XDimensionPixels * c), curY + (Me.XDimensionPixels * r), Me.XDimensionPixels, Me.XDimensionPixels)

                    End If
                Next
            Next
            barBrush.Dispose()
            bgBrush.Dispose()

        End Sub

        ''' <summary>
        ''' Measures with GenericTypographic from the origin, without the default padding, matching
        ''' the format the caption drawing uses.
        ''' </summary>
        Private Function getStringSize(ByVal grfx As Graphics, ByVal StrToMeasure As String, ByVal StrFont As Font) As SizeF

            Dim strmFmt As StringFormat = StringFormat.GenericTypographic
            Dim pt As New PointF(0, 0)

            Return grfx.MeasureString(StrToMeasure, StrFont, pt, strmFmt)

        End Function
    End Class
End Namespace
