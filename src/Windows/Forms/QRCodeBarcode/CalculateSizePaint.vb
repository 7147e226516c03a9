' Lays out and paints a matrix barcode image with optional captions above and below, margins, a
' "DEMO" overlay drawn on a random share of calls, and rotation. Sizes are kept in centimeters,
' with the module size also in mils, and CalculateSizesPixels turns them into pixel fields for a
' pixels-per-centimeter resolution. SetCaptionFont then builds the fonts actually drawn and their
' heights, and CalculateCanvasSize combines all of these into CanvasSize. CreateBitmap runs those
' steps in that order on a throwaway 1x1 bitmap, then allocates the real bitmap, paints matrix,
' captions and overlay, and rotates it. The painting methods read the shared pixel,
' caption-height, offset and CanvasSize fields, so they rely on the sizing calls having run first.
Option Explicit On
Imports Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Text
Imports System.Runtime.InteropServices

Namespace Windows.Forms.QRCodeBarcode

    Public Class CalculateSizePaint
        Inherits QRCodeBarcodeEncoder

        Friend DemoText As String = "DEMO"

        ''' <summary>
        ''' Added to drawn X positions in pixel page units (captions, matrix, overlay, error text),
        ''' shifting the whole picture on the target Graphics.
        ''' </summary>
        Friend mXOffset As Single = 0.0!
        Friend mYOffset As Single = 0.0!
        Friend IMBTextXCoord As Single = 0.0!
        Friend oneBitPerPixelImage As Boolean = False
        ''' <summary>
        ''' Read both by RotateTheImage, which transforms a Graphics, and by CreateBitmap, which
        ''' flips the finished bitmap instead.
        ''' </summary>
        Friend rotationAngle As RotationAngles = RotationAngles.Zero_Degrees
        Friend backgroundColor As Color = Color.White
        Friend barColor As Color = Color.Black
        ''' <summary>
        ''' Holds the latest 1-bit image from OneBitPerPixel; the same object is returned to the
        ''' caller, so the field and the caller share it.
        ''' </summary>
        Private bm As Bitmap

        ''' <summary>
        ''' Set by SetCaptionFont: whole pixels plus descent when the page unit is Pixel, otherwise
        ''' a line height derived from the font's line spacing.
        ''' </summary>
        Friend CaptionTextFontHeightAbove As Single = 0.0!
        Friend CaptionTextFontHeightBelow As Single = 0.0!
        Friend captionFontAbove As Font = New Font("Arial", 10, GraphicsUnit.Pixel)
        Friend captionFontBelow As Font = New Font("Arial", 10, GraphicsUnit.Pixel)
        Friend XCoordForBar As Single = 0.0!

        Friend captionAbove As String = ""
        Friend captionBelow As String = ""
        ''' <summary>
        ''' Total drawing width and height, filled by CalculateCanvasSize or DrawErrorText and used
        ''' for caption widths, overlay centering and rotation offsets.
        ''' </summary>
        Friend CanvasSize As CanvasSizes = New CanvasSizes
        ''' <summary>
        ''' These pixel fields are produced by CalculateSizesPixels; CalculateSizesInches stores
        ''' inch values in the same fields instead.
        ''' </summary>
        Friend captionTopSpacePixels As Single = 0.0!
        Friend captionBottomSpacePixels As Single = 0.0!
        Friend captionTopColor As Color = Color.Black
        Friend captionBottomColor As Color = Color.Black
        Friend captionTopAlignment As StringAlignment = StringAlignment.Center
        Friend captionBottomAlignment As StringAlignment = StringAlignment.Center
        Friend topMarginPixels As Single = 0.0!
        Friend leftMarginPixels As Single = 0.0!
        Friend XDimensionPixels As Single = 0.0!

        ''' <summary>
        ''' The fonts actually drawn and measured, rebuilt from captionFontAbove/Below on every
        ''' SetCaptionFont call; they stay Nothing until that first call.
        ''' </summary>
        Private actualCaptionFontAbove As Font = Nothing
        Private actualCaptionFontBelow As Font = Nothing
        ''' <summary>
        ''' Margins, caption spacing and module size are kept in centimeters and only turned into
        ''' pixels on demand.
        ''' </summary>
        Private leftMarginCM As Single = 0.2!
        Private topMarginCM As Single = 0.2!
        Private captionTopSpace As Single = 0.1!
        Private captionBottomSpace As Single = 0.1!
        Private X_Dimension As Single = 0.06!
        ''' <summary>
        ''' One mil is 0.001 inch, which is 0.00254 cm, so the 0.06 cm default is about 23.6 mils;
        ''' both setters keep the two values in step.
        ''' </summary>
        Private X_Dimension_Mils As Single = X_Dimension / 0.00254!
        Friend DemoFont As Font = New Font("Arial", 10, GraphicsUnit.Pixel)

        Friend Property inTopMarginCM() As Single
            Get
                ' Truncates to three decimals, e.g. a stored 0.12345 reads back as 0.123.
                Return getDeci(Me.topMarginCM, 1000, 1000)
            End Get
            Set(ByVal Value As Single)
                Me.topMarginCM = Value
            End Set
        End Property

        Friend Property inLeftMarginCM() As Single
            Get
                Return getDeci(Me.leftMarginCM, 1000, 1000)
            End Get
            Set(ByVal Value As Single)
                Me.leftMarginCM = Value
            End Set
        End Property

        Friend Property inXDimensionMILS() As Single
            Get
                Return getDeci(Me.X_Dimension_Mils, 10000, 10000)
            End Get
            Set(ByVal Value As Single)
                ' Values under 1 mil are ignored: the old mils value is kept and centimeters
                ' recomputed from it. Example: 10 mils gives 0.0254 cm.
                Dim temp As Single = Me.X_Dimension_Mils

                If Value >= 1 Then
                    Me.X_Dimension_Mils = Value
                    Me.X_Dimension = Value * 0.00254!
                Else
                    Me.X_Dimension_Mils = temp
                    Me.X_Dimension = Me.X_Dimension_Mils * 0.00254!
                End If
            End Set
        End Property

        Friend Property inXDimensionCM() As Single ' centimeters
            Get
                ' Truncated to four decimals on read, which is also the value PaintDemo sizes its
                ' text from.
                Return getDeci(Me.X_Dimension, 10000, 10000)
            End Get
            Set(ByVal Value As Single)
                Dim temp As Single = Me.X_Dimension

                ' Values under 0.0001 cm are ignored and the previous size is kept, with mils
                ' recomputed from it.
                If Value >= 0.0001 Then
                    Me.X_Dimension = Value
                    Me.X_Dimension_Mils = Value / 0.00254!
                Else
                    Me.X_Dimension = temp
                    Me.X_Dimension_Mils = Me.X_Dimension / 0.00254!
                End If
            End Set
        End Property

        Friend Property inCaptionBottomSpace() As Single
            Get
                ' Read back truncated to two decimals; writes outside 0 to 3 cm leave the value
                ' unchanged.
                Return getDeci(Me.captionBottomSpace, 100, 100)
            End Get
            Set(ByVal Value As Single)
                Dim temp As Single = Me.captionBottomSpace

                If Value >= 0 AndAlso Value <= 3 Then
                    Me.captionBottomSpace = Value
                Else
                    Me.captionBottomSpace = temp
                End If
            End Set
        End Property

        Friend Property inCaptionTopSpace() As Single
            Get
                Return getDeci(Me.captionTopSpace, 100, 100)
            End Get
            Set(ByVal Value As Single)
                Dim temp As Single = Me.captionTopSpace

                If Value >= 0 AndAlso Value <= 3 Then
                    Me.captionTopSpace = Value
                Else
                    Me.captionTopSpace = temp
                End If
            End Set
        End Property

        ''' <summary>
        ''' PixelResolution is pixels per centimeter (CreateBitmap passes dpi / 2.54). At 96 dpi,
        ''' 37.8 px/cm: a 0.06 cm module is 2.27, rounded to 2; a 0.2 cm margin is 7.56, rounded to
        ''' 8; a 0.1 cm caption gap is 3.78, rounded to 4. Math.Round sends exact halves to the even
        ''' neighbor.
        ''' </summary>
        Friend Sub CalculateSizesPixels(ByVal PixelResolution As Single) ' pixels
            Me.captionTopSpacePixels = Math.Round(Me.captionTopSpace * PixelResolution, 0)

            If Me.captionTopSpacePixels < 0 Then
                Me.captionTopSpacePixels = 0
            End If

            Me.captionBottomSpacePixels = Math.Round(Me.captionBottomSpace * PixelResolution, 0)

            If Me.captionBottomSpacePixels < 0 Then
                Me.captionBottomSpacePixels = 0
            End If

            Dim Xdim As Single = Me.X_Dimension * CSng(PixelResolution)
            Me.XDimensionPixels = Math.Round(Xdim, 0)

            ' The module is never allowed below one pixel, otherwise a small X dimension at low
            ' resolution would round to 0 and the matrix would vanish.
            If Me.XDimensionPixels < 1 Then
                Me.XDimensionPixels = 1
            End If

            Me.topMarginPixels = Math.Round(CSng(Me.topMarginCM * PixelResolution), 0)

            If Me.topMarginPixels < 0 Then
                Me.topMarginPixels = 0
            End If

            Me.leftMarginPixels = Math.Round(CSng(Me.leftMarginCM * PixelResolution), 0)
            If Me.leftMarginPixels < 0 Then
                Me.leftMarginPixels = 0
            End If
        End Sub

        ''' <summary>
        ''' Converts the same centimeter values to inches without rounding or clamping, for Graphics
        ''' whose PageUnit is Inch, where PaintMatrixBarcode takes margins without truncation.
        ''' </summary>
        Friend Sub CalculateSizesInches() ' inches
            Me.captionTopSpacePixels = Me.captionTopSpace / 2.54!
            Me.captionBottomSpacePixels = Me.captionBottomSpace / 2.54!

            Me.XDimensionPixels = Me.X_Dimension / 2.54!

            Me.topMarginPixels = Me.topMarginCM / 2.54!
            Me.leftMarginPixels = Me.leftMarginCM / 2.54!
        End Sub

        ''' <summary>
        ''' Returns the vertical space a top caption takes (font height plus gap), or 0 when there
        ''' is no top caption.
        ''' </summary>
        Private Function getCaptionAboveHeight() As Single
            If Me.captionAbove.Length <> 0 Then
                Return Me.CaptionTextFontHeightAbove + Me.captionTopSpacePixels
            Else
                Return 0
            End If
        End Function

        ''' <summary>
        ''' Any input not in 32bppPArgb is redrawn into a new 32bppPArgb bitmap and the input is
        ''' disposed, so the caller's bitmap cannot be used after the call in that case; a
        ''' 32bppPArgb input is left undisposed.
        ''' </summary>
        Friend Function OneBitPerPixel(ByVal bmpPicture As Bitmap) As Bitmap

            Dim newBMP As Bitmap = Nothing
            If bmpPicture.PixelFormat <> PixelFormat.Format32bppPArgb Then
                'Convert the image to 32 bit pARgb

                newBMP = New Bitmap(bmpPicture.Width, bmpPicture.Height, PixelFormat.Format32bppPArgb)
                Dim g As Graphics = Graphics.FromImage(newBMP)
                g.DrawImage(bmpPicture, New Rectangle(0, 0, bmpPicture.Width, bmpPicture.Height), 0, 0, bmpPicture.Width, bmpPicture.Height, GraphicsUnit.Pixel)

                ' clean up
                bmpPicture.Dispose()
                g.Dispose()

                bmpPicture = newBMP
            End If

            Dim tmpBMP As Bitmap = bmpPicture
            ' The locked data is read as four bytes per pixel, which the conversion above
            ' guarantees.
            Dim bmd As BitmapData = tmpBMP.LockBits(New Rectangle(0, 0, tmpBMP.Width, tmpBMP.Height), ImageLockMode.[ReadOnly], tmpBMP.PixelFormat)

            ' A new 1bpp bitmap starts with every bit at 0 (palette index 0), so only the bits
            ' that must be 1 are written.
            bm = New Bitmap(bmpPicture.Width, bmpPicture.Height, PixelFormat.Format1bppIndexed)
            Dim bmd2 As BitmapData = bm.LockBits(New Rectangle(0, 0, bm.Width, bm.Height), ImageLockMode.ReadWrite, PixelFormat.Format1bppIndexed)
            Dim dtStart As DateTime = DateTime.Now

            For y As Integer = 0 To tmpBMP.Height - 1
                For x As Integer = 0 To tmpBMP.Width - 1

                    ' Stride is the padded byte length of one row; x * 4 steps over four-byte
                    ' pixels, whose bytes at offsets 0, 1, 2 are blue, green and red.
                    Dim index As Integer = y * bmd.Stride + (x * 4)
                    Dim newColor As Color = Color.FromArgb(Marshal.ReadByte(bmd.Scan0, index + 2), Marshal.ReadByte(bmd.Scan0, index + 1), Marshal.ReadByte(bmd.Scan0, index))

                    ' GetBrightness is (max + min) / 2 of the RGB channels on a 0..1 scale: gray
                    ' 127 gives 0.498 and sets the bit, gray 128 gives 0.502 and leaves it at 0.
                    If newColor.GetBrightness() <= 0.5 Then
                        SetIndexedPixel(x, y, bmd2, True)
                    End If
                Next
            Next

            bm.UnlockBits(bmd2)
            tmpBMP.UnlockBits(bmd)
            If newBMP IsNot Nothing Then newBMP.Dispose()
            Return bm

        End Function

        ''' <summary>
        ''' In 1bpp data each byte holds eight pixels, leftmost in the most significant bit. Example
        ''' x = 10: byte 10 &gt;&gt; 3 = 1 of the row, mask &amp;H80 &gt;&gt; 2 = &amp;H20. Clearing
        ''' uses &amp;H20 Xor &amp;HFF = &amp;HDF, so the other seven pixels in the byte are kept by
        ''' the read-modify-write.
        ''' </summary>
        Protected Sub SetIndexedPixel(ByVal x As Integer, ByVal y As Integer, ByVal bmd As BitmapData, ByVal pixel As Boolean)
            Dim index As Integer = y * bmd.Stride + (x >> 3)
            Dim p As Byte = Marshal.ReadByte(bmd.Scan0, index)
            Dim mask As Byte = CByte(&H80 >> (x And &H7))
            If pixel Then
                p = CByte(p Or mask)
            Else
                p = CByte(p And (mask Xor &HFF))
            End If
            Marshal.WriteByte(bmd.Scan0, index, p)
        End Sub

        ''' <summary>
        ''' Scales the family's design-unit descent by Size / em height and truncates, e.g. size 20,
        ''' descent 400, em 2000 gives 4. The result is in the font's own unit, so it is pixels only
        ''' for pixel-unit fonts.
        ''' </summary>
        Friend Function GetFontDecentInPixels(ByVal FontToCheck As Font) As Integer
            Dim fntDecent As Integer = FontToCheck.FontFamily.GetCellDescent(FontStyle.Regular)
            Return CInt(Fix(FontToCheck.Size * fntDecent / FontToCheck.FontFamily.GetEmHeight(FontStyle.Regular)))
        End Function

        Friend Function GetFontHeightPixels(ByVal inFont As Font, ByVal res As Single) As Integer
            ' Line height at the given resolution, truncated, plus the truncated descent.
            Return CInt(Fix(inFont.GetHeight(res))) + GetFontDecentInPixels(inFont)
        End Function

        ''' <summary>
        ''' For non-Inch page units the pixel size is Size * 96 / 72, multiplied by dpi / 96 when
        ''' that exceeds 1 and truncated. Example: Size 10 at 300 dpi gives 72 / 10 = 7.2, 96 / 7.2
        ''' = 13.33, times 3.125 = 41.67, so 41 pixels; at 96 dpi or less it is 13. fltResolution
        ''' here is dots per inch.
        ''' </summary>
        Friend Sub SetCaptionFont(ByVal grfx As Graphics, ByVal fltResolution As Single)
            'This section will allow the control's property to stay the way it was set
            If Me.actualCaptionFontAbove Is Nothing = False Then
                Me.actualCaptionFontAbove.Dispose()
            End If

            ' In Inch mode the font keeps its configured size with the default unit; if
            ' construction throws, Arial 10 is used instead.
            If grfx.PageUnit = GraphicsUnit.Inch Then
                Try
                    Me.actualCaptionFontAbove = New Font(Me.captionFontAbove.Name, Me.captionFontAbove.Size, Me.captionFontAbove.Style)

                Catch
                    Me.actualCaptionFontAbove = New Font("Arial", 10)
                End Try
            Else
                Dim DPIofScreen As Single = (72 / captionFontAbove.Size)
                Dim remainderDPI As Single = fltResolution / 96
                If remainderDPI < 1 Then
                    remainderDPI = 1
                End If

                Dim fontSize As Integer = CInt(Fix(96 / DPIofScreen * remainderDPI))
                Try
                    Me.actualCaptionFontAbove = New Font(Me.captionFontAbove.Name, fontSize, Me.captionFontAbove.Style, GraphicsUnit.Pixel)
                Catch
                    Me.actualCaptionFontAbove = New Font("Arial", fontSize, GraphicsUnit.Pixel)
                End Try
            End If

            ' Pixel mode measures the actual font; other modes compute line spacing * Size / 72 /
            ' em from the configured font, e.g. spacing 2355, em 2048, Size 10 gives about 0.16.
            If grfx.PageUnit = GraphicsUnit.Pixel Then
                Me.CaptionTextFontHeightAbove = CInt(Fix(actualCaptionFontAbove.GetHeight(fltResolution)))
                Me.CaptionTextFontHeightAbove += GetFontDecentInPixels(actualCaptionFontAbove)
            Else
                '---------------------------------------------------------------------------------
                ' Adjust spacing for text
                Dim captionFontSpacing As Single = captionFontAbove.FontFamily.GetLineSpacing(captionFontAbove.Style)
                Dim captionFontEmHeight As Single = captionFontAbove.FontFamily.GetEmHeight(captionFontAbove.Style)
                Dim captionFontSize As Single = captionFontAbove.Size
                CaptionTextFontHeightAbove = captionFontSpacing * (captionFontSize / 72 / captionFontEmHeight)
                '---------------------------------------------------------------------------------
            End If

            ' Same derivation as for the top caption, applied to the bottom font and its height
            ' field.
            If Me.actualCaptionFontBelow Is Nothing = False Then
                Me.actualCaptionFontBelow.Dispose()
            End If

            If grfx.PageUnit = GraphicsUnit.Inch Then
                Try

                    Me.actualCaptionFontBelow = New Font(Me.captionFontBelow.Name, Me.captionFontBelow.Size, Me.captionFontBelow.Style)
                Catch
                    Me.actualCaptionFontBelow = New Font("Arial", 10)
                End Try
            Else
                Dim DPIofScreen As Single = (72 / captionFontBelow.Size)
                Dim remainderDPI As Single = fltResolution / 96
                If remainderDPI < 1 Then
                    remainderDPI = 1
                End If

                Dim fontSize As Integer = CInt(Fix(96 / DPIofScreen * remainderDPI))
                Try
                    Me.actualCaptionFontBelow = New Font(Me.captionFontBelow.Name, fontSize, Me.captionFontBelow.Style, GraphicsUnit.Pixel)
                Catch
                    Me.actualCaptionFontBelow = New Font("Arial", fontSize, GraphicsUnit.Pixel)
                End Try
            End If

            If grfx.PageUnit = GraphicsUnit.Pixel Then
                Me.CaptionTextFontHeightBelow = CInt(Fix(actualCaptionFontBelow.GetHeight(fltResolution)))
                Me.CaptionTextFontHeightBelow += GetFontDecentInPixels(actualCaptionFontBelow)
            Else
                '---------------------------------------------------------------------------------
                ' Adjust spacing for text
                Dim captionFontSpacing As Single = captionFontBelow.FontFamily.GetLineSpacing(captionFontBelow.Style)
                Dim captionFontEmHeight As Single = captionFontBelow.FontFamily.GetEmHeight(captionFontBelow.Style)
                Dim captionFontSize As Single = captionFontBelow.Size
                CaptionTextFontHeightBelow = captionFontSpacing * (captionFontSize / 72 / captionFontEmHeight)
                '---------------------------------------------------------------------------------
            End If


        End Sub

        ''' <summary>
        ''' Truncates val * divI toward zero and divides by divF; with equal factors this cuts to
        ''' that many decimals, e.g. 0.12345 with 10000 gives 1234 / 10000 = 0.1234.
        ''' </summary>
        Private Function getDeci(ByVal val As Single, _
                                ByVal divF As Single, _
                                ByVal divI As Integer) As Single

            Return CSng(CInt(Fix(val * divI)) / divF)

        End Function

        ''' <summary>
        ''' Draws the top caption in a band starting at the top margin plus offsets, as wide as the
        ''' canvas and as tall as the caption font, aligned inside that width. Only SmoothingMode
        ''' and TextRenderingHint are saved and restored; TextContrast stays at 6.
        ''' </summary>
        Friend Sub DrawTopCaption(ByVal grfx As Graphics)
            Dim oSmoothMode As SmoothingMode = grfx.SmoothingMode
            Dim oTextRending As TextRenderingHint = grfx.TextRenderingHint
            grfx.TextContrast = 6
            grfx.SmoothingMode = SmoothingMode.AntiAlias
            grfx.TextRenderingHint = TextRenderingHint.AntiAliasGridFit

            Dim myBrush As SolidBrush = New SolidBrush(Me.captionTopColor)
            Dim myRectF As RectangleF
            myRectF = New RectangleF(Me.mXOffset, Me.mYOffset + Me.topMarginPixels, Me.CanvasSize.Width, Me.CaptionTextFontHeightAbove)
            Dim myFormat As StringFormat = StringFormat.GenericTypographic
            myFormat.Alignment = Me.captionTopAlignment
            myFormat.FormatFlags = StringFormatFlags.MeasureTrailingSpaces


            grfx.DrawString(Me.captionAbove, Me.actualCaptionFontAbove, myBrush, myRectF, myFormat)

            myBrush.Dispose()
            myBrush = Nothing
            myFormat.Dispose()

            'restore original settings
            grfx.SmoothingMode = oSmoothMode
            grfx.TextRenderingHint = oTextRending
        End Sub

        Friend Sub DrawBottomCaption(ByVal grfx As Graphics)

            Dim oSmoothMode As SmoothingMode = grfx.SmoothingMode
            Dim oTextRending As TextRenderingHint = grfx.TextRenderingHint
            grfx.TextContrast = 6
            grfx.SmoothingMode = SmoothingMode.AntiAlias
            grfx.TextRenderingHint = TextRenderingHint.AntiAliasGridFit

            Dim myBrush As SolidBrush = New SolidBrush(Me.backgroundColor)

            ' The bottom caption starts below the top margin, the top caption block if any, the
            ' bottom gap and the matrix. Example: margin 8, no top caption, gap 4, module 2, 21
            ' modules: 8 + 4 + 42 + 1 = 55 in pixel mode.
            Dim Yloc As Single = 0
            Yloc += Me.topMarginPixels

            If Me.captionAbove <> "" Then
                Yloc += Me.captionTopSpacePixels + Me.CaptionTextFontHeightAbove
            End If

            If Me.captionBelow <> "" Then
                Yloc += Me.captionBottomSpacePixels
            End If

            Yloc += (Me.XDimensionPixels * QRBmpSize)
            If grfx.PageUnit = GraphicsUnit.Pixel Then
                Yloc += 1
            End If

            Dim myRectF As RectangleF = New RectangleF(Me.mXOffset, Yloc + Me.mYOffset, Me.CanvasSize.Width, Me.CaptionTextFontHeightBelow)

            Dim myFormat As StringFormat = StringFormat.GenericTypographic
            myFormat.FormatFlags = StringFormatFlags.MeasureTrailingSpaces
            myFormat.Alignment = Me.captionBottomAlignment

            ' The brush was created with the background color; it is switched to the caption color
            ' before drawing.
            myBrush.Color = Me.captionBottomColor
            grfx.DrawString(Me.captionBelow, Me.actualCaptionFontBelow, myBrush, myRectF, myFormat)

            myBrush.Dispose()
            myBrush = Nothing
            'restore original settings
            grfx.SmoothingMode = oSmoothMode
            grfx.TextRenderingHint = oTextRending
        End Sub

        ''' <summary>
        ''' The Random is seeded with the current second, so calls within the same second make the
        ''' same choice; the overlay is drawn when NextDouble exceeds 0.6, roughly 40% of calls.
        ''' </summary>
        Friend Sub PaintDemo(ByVal grfx As Graphics, ByVal fltResolution As Single)
            Dim r As Random = New Random(DateTime.Now.Second)
            Dim decision = r.NextDouble()

            If decision > 0.6 Then
                Dim DemoText = "DEMO"
                Dim temp As Font = Nothing

                Dim myBrush As SolidBrush = New SolidBrush(Me.backgroundColor)
                Dim myFormat As StringFormat = StringFormat.GenericTypographic
                myFormat.Alignment = StringAlignment.Center
                myFormat.FormatFlags = StringFormatFlags.MeasureTrailingSpaces

                grfx.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
                grfx.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit


                ' The text scales with the module size: 0.06 cm * 130 = 7.8, 72 / 7.8 = 9.23, and
                ' 96 / 9.23 = 10.4, so 10 pixels at 96 dpi and 32 at 300 dpi (10.4 * 3.125 =
                ' 32.5).
                Dim DominantDimensionSize As Single = Me.inXDimensionCM * 130
                Dim DPImultiplier = 72 / DominantDimensionSize

                Dim remainderDPI As Single = fltResolution / 96
                If remainderDPI < 1 Then
                    remainderDPI = 1
                End If

                Dim fontSize As Integer = CInt(Fix(96 / DPImultiplier * remainderDPI))
                temp = New Font(Me.DemoFont.Name, fontSize, Me.DemoFont.Style, GraphicsUnit.Pixel)


                Dim DemoTextWidth As Single = CSng(MeasureStringOnPageUnits(grfx, temp, DemoText))
                Dim DemoTextHeight As Single = 0

                If grfx.PageUnit = GraphicsUnit.Pixel Then
                    DemoTextHeight = CSng(temp.GetHeight(fltResolution))
                Else
                    '---------------------------------------------------------------------------------
                    ' Adjust spacing for text
                    Dim factor As Single = temp.FontFamily.GetLineSpacing(temp.Style)
                    Dim em As Single = temp.FontFamily.GetEmHeight(temp.Style)
                    Dim size As Single = temp.Size
                    DemoTextHeight = factor * (size / 72 / em)
                    '---------------------------------------------------------------------------------
                End If

                ' Centered in the canvas, then moved by half of each caption block so it sits over
                ' the matrix: up for a bottom caption, down for a top caption plus top margin.
                Dim aX As Single = (CanvasSize.Width - DemoTextWidth) / 2
                Dim aY As Single = (CanvasSize.Height - DemoTextHeight) / 2

                If captionBelow <> "" AndAlso captionAbove = "" Then
                    aY -= (Me.captionBottomSpacePixels + Me.CaptionTextFontHeightBelow) / 2
                ElseIf captionAbove <> "" AndAlso captionBelow = "" Then
                    aY += (Me.captionTopSpacePixels + Me.CaptionTextFontHeightAbove + Me.topMarginPixels) / 2
                ElseIf captionAbove <> "" AndAlso captionBelow <> "" Then
                    aY -= (Me.captionBottomSpacePixels + Me.CaptionTextFontHeightBelow) / 2
                    aY += (Me.captionTopSpacePixels + Me.CaptionTextFontHeightAbove + Me.topMarginPixels) / 2
                End If

                Dim positionRect As New RectangleF(aX + mXOffset, aY + mYOffset, DemoTextWidth, DemoTextHeight)

                ' The text box is filled with the background first so the black text stays
                ' readable over the modules beneath it.
                grfx.FillRectangle(myBrush, positionRect)

                myBrush.Color = Color.Black
                grfx.DrawString(DemoText, temp, myBrush, positionRect, myFormat)

                temp.Dispose()
                temp = Nothing

                myBrush.Dispose()
                myBrush = Nothing

            End If

        End Sub

        ''' <summary>
        ''' The translation is applied after the rotation, bringing the rotated drawing back into
        ''' positive space. At 90 degrees a point (x, y) maps to (Height - y, x), so the canvas
        ''' lands in a Height by Width area. Zero degrees changes nothing; transforms accumulate on
        ''' grfx, so a second call rotates again.
        ''' </summary>
        Public Sub RotateTheImage(ByVal grfx As Graphics)
            Select Case Me.rotationAngle
                Case RotationAngles.Ninety_Degrees
                    grfx.TranslateTransform(Me.CanvasSize.Height, 0)
                    grfx.RotateTransform(90)
                Case RotationAngles.One_Hundred_Eighty_Degrees
                    grfx.TranslateTransform(Me.CanvasSize.Width, Me.CanvasSize.Height)
                    grfx.RotateTransform(180)
                Case RotationAngles.Two_Hundred_Seventy_Degrees
                    grfx.TranslateTransform(0, Me.CanvasSize.Width)
                    grfx.RotateTransform(270)
            End Select
        End Sub

        Friend Function MeasureStringOnPageUnits(ByVal lclGrfx As Graphics, _
                                                ByVal lclFont As Font, _
                                                ByVal StringToMeasure As String) As Single

            Dim strSS As SizeF

            strSS = lclGrfx.MeasureString(StringToMeasure, lclFont)

            ' In pixel mode the width is truncated to whole pixels; other units keep the fraction.
            If lclGrfx.PageUnit = GraphicsUnit.Pixel Then
                Return CInt(Fix(strSS.Width))
            Else
                Return strSS.Width
            End If

        End Function

        ''' <summary>
        ''' resolution is in dots per inch and fltResolution in pixels per centimeter. bmpPicture is
        ''' passed ByVal, so the caller must use the returned bitmap, not its own variable.
        ''' </summary>
        Friend Function CreateBitmap(ByVal bmpPicture As Bitmap, ByVal resolution As Integer) As Bitmap
            'bmpPicture a reference to an initaized bitmap
            'resolution resolution for the bitmap to be created. Use 96 for screen.
            Dim grfx As Graphics = Nothing
            Dim fltResolution As Single = resolution / 2.54!


            'get sizes of elements
            CalculateSizesPixels(fltResolution)

            'encode the bitmap
            Dim m_barcodeBitmap()() As Integer = EncodeMatrix()


            'get size of the canvasSize
            Dim tBMP As Bitmap = New Bitmap(1, 1)
            ' The throwaway bitmap carries the target resolution so fonts and caption widths are
            ' measured as they will be on the final image.
            tBMP.SetResolution(resolution, resolution)
            grfx = Graphics.FromImage(tBMP)

            grfx.PageUnit = GraphicsUnit.Pixel
            grfx.PageScale = 1
            SetCaptionFont(grfx, resolution)
            CalculateCanvasSize(grfx)

            Dim widthNeeded As Single = 0
            Dim heightNeeded As Single = 0
            'set up bitmap and graphics, var bmpPicture = a reference to the bitmap

            Try

                ' Canvas sizes are truncated to whole pixels; the Bitmap constructor throws when
                ' the size is too large or zero, which leads to the error image below.
                bmpPicture = New Bitmap(CInt(Fix(Me.CanvasSize.Width)), CInt(Fix(Me.CanvasSize.Height)))
                bmpPicture.SetResolution(resolution, resolution)
            Catch
                ' On failure a bitmap just big enough for this message, black on white in
                ' captionFontBelow, is returned in place of the barcode, with no rotation.
                Dim msg As String = _
                "The pixel size of the image has been exceeded. " & _
                "Please reduce the values of either the Xdimension, or the Image Resolution."
                Dim errorSize As SizeF = grfx.MeasureString(msg, captionFontBelow)
                heightNeeded = errorSize.Height
                widthNeeded = errorSize.Width
                grfx.Dispose()
                tBMP.Dispose()

                tBMP = New Bitmap(CInt(Fix(widthNeeded)), CInt(Fix(heightNeeded)))
                tBMP.SetResolution(resolution, resolution)
                grfx = Graphics.FromImage(tBMP)
                grfx.PageUnit = GraphicsUnit.Pixel
                grfx.PageScale = 1

                Dim whiteBrush As SolidBrush = New SolidBrush(Color.White)
                grfx.FillRectangle(whiteBrush, 0, 0, widthNeeded, heightNeeded)
                whiteBrush.Dispose()

                Dim blackBrush As SolidBrush = New SolidBrush(Color.Black)
                grfx.DrawString(msg, captionFontBelow, blackBrush, 0, 0)
                blackBrush.Dispose()
                grfx.Dispose()

                Return tBMP

            End Try
            grfx.Dispose()
            grfx = Nothing
            tBMP.Dispose()
            tBMP = Nothing

            grfx = Graphics.FromImage(bmpPicture)
            ' A transparent background is cleared to white instead; background modules then get a
            ' transparent brush, so the white shows through.
            If backgroundColor <> Color.Transparent Then
                grfx.Clear(Me.backgroundColor)
            Else
                grfx.Clear(Color.White)
            End If

            grfx.PageUnit = Drawing.GraphicsUnit.Pixel
            grfx.PageScale = 1

            'paint the bitmap
            PaintMatrixBarcode(grfx, m_barcodeBitmap, False)

            If Me.captionAbove <> "" Then
                DrawTopCaption(grfx)
            End If

            If Me.captionBelow <> "" Then
                DrawBottomCaption(grfx)
            End If
            ' PaintDemo receives dots per inch here, which its font sizing divides by 96.
            PaintDemo(grfx, resolution)


            ' Rotation is applied to the finished bitmap, so 90 and 270 degrees swap its width and
            ' height.
            Select Case Me.rotationAngle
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
        ''' Sizes the canvas to the measured text and, when doPaint is true, paints it on a
        ''' background box. SetCaptionFont runs before an Inch page unit is switched to Pixel, and
        ''' the switch is not undone.
        ''' </summary>
        Friend Sub DrawErrorText(ByVal grfx As Graphics, ByVal TextToDraw As String, ByVal resolution As Integer, ByVal doPaint As Boolean)

            Dim myBrush As Brush = New SolidBrush(barColor)
            SetCaptionFont(grfx, resolution)
            Dim myFont As Font = actualCaptionFontAbove
            ' Only inch mode is switched to pixels, and the switch happens before measuring.
            If grfx.PageUnit = GraphicsUnit.Inch Then grfx.PageUnit = GraphicsUnit.Pixel
            Dim textSize As SizeF = grfx.MeasureString(TextToDraw, myFont)
            CanvasSize.Width = textSize.Width
            CanvasSize.Height = textSize.Height
            Dim rect As New RectangleF(mXOffset, mYOffset, CanvasSize.Width, CanvasSize.Height)

            If doPaint = True Then
                Using bgBrush As New SolidBrush(backgroundColor)
                    grfx.FillRectangle(bgBrush, rect)
                End Using
                grfx.DrawString(TextToDraw, myFont, myBrush, rect)
            End If

            myBrush.Dispose()
            myBrush = Nothing

            ' myFont is the same object as actualCaptionFontAbove, so the field holds a disposed
            ' font until SetCaptionFont runs again, and captions must not be drawn before that.
            myFont.Dispose()
            myFont = Nothing
        End Sub

        ''' <summary>
        ''' Needs SetCaptionFont first, because both caption fonts are measured here. Example:
        ''' margins 8, module 2, 21 modules: 58 x 58; a bottom caption of height 14 with gap 4 makes
        ''' it 58 x 76.
        ''' </summary>
        Friend Sub CalculateCanvasSize(ByVal grfx As Graphics)

            CanvasSize.Width = (leftMarginPixels * 2) + (XDimensionPixels * QRBmpSize)
            CanvasSize.Height = (topMarginPixels * 2) + (XDimensionPixels * QRBmpSize)

            If captionAbove <> "" Then
                CanvasSize.Height += captionTopSpacePixels + CaptionTextFontHeightAbove
            End If

            If captionBelow <> "" Then
                CanvasSize.Height += captionBottomSpacePixels + CaptionTextFontHeightBelow
            End If

            ' BarWidth is the matrix width alone, so a caption wider than the canvas widens it and
            ' recenters the matrix: caption 80 gives a left margin of (80 - 42) / 2 = 19. The top
            ' caption is checked second and can only widen further.
            Dim BarWidth As Single = CanvasSize.Width - (2 * leftMarginPixels)
            Dim capWidth As Single = 0
            capWidth = getStringSize(grfx, captionBelow, actualCaptionFontBelow).Width
            If CanvasSize.Width < capWidth AndAlso captionBelow <> "" Then
                CanvasSize.Width = capWidth
                leftMarginPixels = (CanvasSize.Width - BarWidth) / 2
            End If

            capWidth = getStringSize(grfx, captionAbove, actualCaptionFontAbove).Width
            If CanvasSize.Width < capWidth AndAlso captionAbove <> "" Then
                CanvasSize.Width = capWidth
                leftMarginPixels = (CanvasSize.Width - BarWidth) / 2
            End If

        End Sub

        ''' <summary>
        ''' Every module is filled with either the bar or the background color, so the matrix fully
        ''' covers its area. The array is indexed [x][y]. Example: module (3, 5) with margins 8,
        ''' module size 2 and no caption is drawn at (14, 18).
        ''' </summary>
        Friend Sub PaintMatrixBarcode(ByVal grfx As Graphics, ByVal bitmapToDraw()() As Integer, ByVal bRotate As Boolean)
            'the bitmapToDraw is a reference to the matrix barcode that it is supposed to be created
            Dim XCoord As Single = 0
            Dim YCoord As Single = 0

            ' Inch mode uses margins as they are and ignores the offsets; pixel mode truncates
            ' margins to whole pixels and adds the offsets.
            If grfx.PageUnit = GraphicsUnit.Inch Then
                XCoord = Me.leftMarginPixels
                YCoord = Me.topMarginPixels
            Else
                XCoord = CInt(Fix(Me.leftMarginPixels)) + Me.mXOffset
                YCoord = CInt(Fix(Me.topMarginPixels)) + Me.mYOffset
            End If


            If captionAbove <> "" Then
                YCoord += captionTopSpacePixels + Me.CaptionTextFontHeightAbove
            End If

            Dim barBrush As SolidBrush = New SolidBrush(barColor)
            Dim bgBrush As SolidBrush = New SolidBrush(backgroundColor)
            Dim lclY As Integer
            For lclY = 0 To QRBmpSize - 1
                Dim lclX As Integer
                For lclX = 0 To QRBmpSize - 1
                    If bitmapToDraw(lclX)(lclY) <> 0 Then
                        grfx.FillRectangle(barBrush, XCoord + (XDimensionPixels * lclX), YCoord + (XDimensionPixels * lclY), XDimensionPixels, XDimensionPixels)
                    Else
                        grfx.FillRectangle(bgBrush, XCoord + (XDimensionPixels * lclX), YCoord + (XDimensionPixels * lclY), XDimensionPixels, XDimensionPixels)
                    End If
                Next
            Next
            barBrush.Dispose()
            bgBrush.Dispose()


        End Sub

        ''' <summary>
        ''' Measures with GenericTypographic from a point, so the width has no layout-rectangle
        ''' limit, unlike MeasureStringOnPageUnits, which uses the default format.
        ''' </summary>
        Private Function getStringSize(ByVal grfx As Graphics, ByVal StrToMeasure As String, ByVal StrFont As Font) As SizeF
            Dim format As StringFormat = StringFormat.GenericTypographic
            Dim pnt As PointF = New PointF(0, 0)
            Return grfx.MeasureString(StrToMeasure, StrFont, pnt, format)
        End Function
    End Class
End Namespace
