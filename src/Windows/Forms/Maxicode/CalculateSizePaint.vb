' Renders a MaxiCode symbol into a bitmap. It sizes a hexagon grid from a fixed symbol width, adds
' captions above and below when they are set, draws the encoded modules, the concentric finder
' rings and an occasional demo stamp, and then turns the image by the chosen angle. CreateBitmap
' drives the sequence, and the order matters: SetCaptionFont must run before SetMeasurements,
' because the canvas height includes the caption heights it computes. DrawMaxicodeLayout must run
' before DrawFinderPattern, because it records the centre that the rings are drawn around. The
' measurement fields are shared state, rewritten on each render, with separate branches for pixel,
' inch and millimetre page units. OneBitPerPixel can then reduce a rendered image to a 1-bit
' indexed bitmap using a brightness threshold.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Drawing

Namespace Windows.Forms.Maxicode

''' <summary>
''' Builds on the inherited layout table, EncodeCodewords, UserData and HEX_SEPARATOR, which the
''' layout and measurement methods below read.
''' </summary>
Public Class CalculateSizePaint
    Inherits MaxicodeEncoder

    Friend DemoText As String = "DEMO"
    Friend backgroundColor As Color = Color.White
    Friend barColor As Color = Color.Black
    ''' <summary>
    ''' Caption fonts as the user set them; SetCaptionFont derives the fonts actually drawn from
    ''' these, reading their Size value as points.
    ''' </summary>
    Friend captionFontAbove As New Font("Arial", 10, GraphicsUnit.Pixel)
    Friend captionFontBelow As New Font("Arial", 10, GraphicsUnit.Pixel)
    Friend captionAbove As String = ""
    Friend captionBelow As String = ""
    ''' <summary>
    ''' Overall drawing size in page units; SetMeasurements sets it from the grid and captions,
    ''' DrawErrorText overwrites it with a measured message size, and caption and demo placement
    ''' read it.
    ''' </summary>
    Friend CanvasSize As New CanvasSizes
    Friend captionTopColor As Color = Color.Black
    Friend captionBottomColor As Color = Color.Black
    Friend captionTopAlignment As StringAlignment = StringAlignment.Center
    Friend captionBottomAlignment As StringAlignment = StringAlignment.Center
    Private leftMarginCM As Single = 0.2
    Private topMarginCM As Single = 0.2
    ''' <summary>
    ''' Caption gaps are multiplied directly by the resolution in SetMeasurements, so 0.1 at 300 dpi
    ''' becomes a 30-pixel gap; the setters keep them between 0 and 3.
    ''' </summary>
    Private captionTopSpace As Single = 0.1
    Private captionBottomSpace As Single = 0.1
    ''' <summary>
    ''' The X dimension is held in centimetres and in mils (1 mil = 0.00254 cm); the default 0.03 cm
    ''' starts at about 11.81 mils, and both properties below update the pair together.
    ''' </summary>
    Private X_Dimension As Single = 0.03
    Private X_Dimension_Mils As Single = X_Dimension / 0.00254
    ''' <summary>
    ''' Symbol width in millimetres; SetMeasurements divides it by 29 to get the hexagon width, 25.5
    ''' / 29 ≈ 0.879.
    ''' </summary>
    Private L As Single = 25.5

    Friend DemoFont As New Font("Arial", 10, GraphicsUnit.Pixel)
    ''' <summary>
    ''' Offsets added to drawing coordinates so the symbol can be placed anywhere on a Graphics;
    ''' CenterXPos and CenterYPos are stored without them and DrawFinderPattern adds them back.
    ''' </summary>
    Friend mXOffset As Single = 0
    Friend mYOffset As Single = 0
    Friend IMBTextXCoord As Single
    Friend oneBitPerPixelImage As Boolean

    ''' <summary>
    ''' Read by CreateBitmap and RotateTheImage; any value other than the three named angles leaves
    ''' the image unrotated.
    ''' </summary>
    Friend rotationAngle As RotationAngles

    ''' <summary>
    ''' Caption heights from SetCaptionFont: whole pixels plus descent on pixel pages, otherwise
    ''' line spacing converted from points to inches.
    ''' </summary>
    Friend CaptionTextFontHeightAbove As Single
    Friend CaptionTextFontHeightBelow As Single

    Friend XCoordForBar As Single
    Friend captionTopSpacePixels As Single
    Friend captionBottomSpacePixels As Single
    ''' <summary>
    ''' Quiet areas set by SetMeasurements: one hexagon width at each side and one row step at top
    ''' and bottom.
    ''' </summary>
    Private SideQuietAreaPixels As Single
    Friend TopQuietAreaPixels As Single
    ''' <summary>
    ''' The fonts actually drawn, rebuilt by SetCaptionFont on each call after the previous instance
    ''' is disposed.
    ''' </summary>
    Private actualCaptionFontAbove As Font
    Private actualCaptionFontBelow As Font

    Friend Sub New()
        ' Creates the module layout table only when layout is still Nothing.
        If layout Is Nothing Then createLayout()
    End Sub

#Region "measurements in CM & Mils converted to the other"

    ''' <summary>
    ''' The getters truncate rather than round through getDeci; a stored margin of 0.2049 reads back
    ''' as 0.204.
    ''' </summary>
    Friend Property inTopMarginCM() As Single
        Get
            Return getDeci(topMarginCM, 1000, 1000)
        End Get
        Set(ByVal value As Single)
            topMarginCM = value
        End Set
    End Property

    Friend Property inLeftMarginCM() As Single
        Get
            Return getDeci(leftMarginCM, 1000, 1000)
        End Get
        Set(ByVal value As Single)
            leftMarginCM = value
        End Set
    End Property

    ''' <summary>
    ''' Values below 1 mil are refused and the previous value kept; an accepted value also
    ''' recomputes the centimetre width, e.g. 10 mils becomes 0.0254 cm. The getter truncates to
    ''' four decimals.
    ''' </summary>
    Friend Property inXDimensionMILS() As Single
        Get
            Return getDeci(X_Dimension_Mils, 10000, 10000)
        End Get
        Set(ByVal value As Single)
            Dim r As Single = X_Dimension_Mils
            If value >= 1 Then
                X_Dimension_Mils = value
                X_Dimension = value * 0.00254
            Else
                X_Dimension_Mils = r
                X_Dimension = X_Dimension_Mils * 0.00254
            End If
        End Set
    End Property

    ''' <summary>
    ''' Widths under 0.0001 cm are refused and the previous pair kept; otherwise both units are set,
    ''' e.g. 0.0254 cm becomes 10 mils.
    ''' </summary>
    Friend Property inXDimensionCM() As Single
        Get
            Return getDeci(X_Dimension, 10000, 10000)
        End Get
        Set(ByVal value As Single)
            Dim r As Single = X_Dimension
            If value >= 0.1 / 1000 Then
                X_Dimension = value
                X_Dimension_Mils = value / 0.00254
            Else
                X_Dimension = r
                X_Dimension_Mils = X_Dimension / 0.00254
            End If
        End Set
    End Property

    ''' <summary>
    ''' Accepts 0 to 3 inclusive and silently keeps the old gap for anything else; the getter
    ''' truncates to two decimals.
    ''' </summary>
    Friend Property inCaptionBottomSpace() As Single
        Get
            Return getDeci(captionBottomSpace, 100, 100)
        End Get
        Set(ByVal value As Single)
            Dim r As Single = captionBottomSpace
            If (value >= 0 And value <= 3) Then
                captionBottomSpace = value
            Else
                captionBottomSpace = r
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same 0 to 3 range check as the bottom gap.
    ''' </summary>
    Friend Property inCaptionTopSpace() As Single
        Get
            Return getDeci(captionTopSpace, 100, 100)
        End Get
        Set(ByVal value As Single)
            Dim r As Single = captionTopSpace
            If (value >= 0 And value <= 3) Then
                captionTopSpace = value
            Else
                captionTopSpace = r
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Thresholds each pixel's brightness into a new 1-bit indexed bitmap by writing directly into
    ''' locked bitmap memory.
    ''' </summary>
    Friend Function OneBitPerPixel(ByVal bmpPicture As Bitmap) As Bitmap

        Dim bmpNew24 As Bitmap
        ' Any format other than 32bpp premultiplied ARGB is first redrawn into one so the loop can
        ' assume four bytes per pixel; in that case the caller's bitmap is disposed and replaced.
        If (bmpPicture.PixelFormat <> PixelFormat.Format32bppPArgb) Then
            bmpNew24 = New Bitmap(bmpPicture.Width, bmpPicture.Height, PixelFormat.Format32bppPArgb)
            Dim grfx As Graphics = Graphics.FromImage(bmpNew24)
            grfx.DrawImage(bmpPicture, New Rectangle(0, 0, bmpPicture.Width, bmpPicture.Height), 0, 0, bmpPicture.Width, bmpPicture.Height, GraphicsUnit.Pixel)
            bmpPicture.Dispose()

            grfx.Dispose()
            bmpPicture = bmpNew24
        End If

        Dim bmd32 As BitmapData = bmpPicture.LockBits(New Rectangle(0, 0, bmpPicture.Width, bmpPicture.Height), ImageLockMode.[ReadOnly], bmpPicture.PixelFormat)
        ' The result is also kept in the bm field, so a later call replaces it.
        bm = New Bitmap(bmpPicture.Width, bmpPicture.Height, PixelFormat.Format1bppIndexed)
        Dim bmd1 As BitmapData = bm.LockBits(New Rectangle(0, 0, bm.Width, bm.Height), ImageLockMode.ReadWrite, PixelFormat.Format1bppIndexed)

        For y As Integer = 0 To bmpPicture.Height - 1
            For x As Integer = 0 To bmpPicture.Width - 1
                ' Byte offset of pixel x in row y, where the stride covers any row padding; bytes
                ' lie in memory as blue, green, red, so o+2 is red and o is blue, and alpha is
                ' ignored.
                Dim o As Integer = y * bmd32.Stride + x * 4
                Dim c As Color = Color.FromArgb(CInt(Marshal.ReadByte(bmd32.Scan0, o + 2)), CInt(Marshal.ReadByte(bmd32.Scan0, o + 1)), CInt(Marshal.ReadByte(bmd32.Scan0, o)))
                ' Only pixels with HSL brightness above 0.5 get their bit set; darker pixels keep
                ' whatever index the new bitmap starts with.
                If c.GetBrightness > 0.5 Then SetIndexedPixel(x, y, bmd1, True)
            Next
        Next

        ' Both bitmaps must be unlocked before the result is returned or drawn on.
        bm.UnlockBits(bmd1)
        bmpPicture.UnlockBits(bmd32)

        Return bm
    End Function

    ''' <summary>
    ''' Sets or clears one bit in locked 1-bit data, with eight pixels per byte, most significant
    ''' bit first: for x = 10 the byte is y*stride + 1 and the mask is &amp;H80 &gt;&gt; 2 =
    ''' &amp;H20.
    ''' </summary>
    Protected Sub SetIndexedPixel(ByVal x As Integer, ByVal y As Integer, ByVal bmd As BitmapData, ByVal pixel As Boolean)
        Dim index As Integer = y * bmd.Stride + (x >> 3)
        Dim p As Byte = Marshal.ReadByte(bmd.Scan0, index)
        Dim mask As Byte = CByte(&H80 >> (x And &H7))

        If pixel Then
            p = p Or mask
        Else
            ' Clearing uses the inverted mask so the other seven pixels in the byte keep their
            ' bits.
            p = p And CByte(mask Xor &HFF)
        End If

        Marshal.WriteByte(bmd.Scan0, index, p)
    End Sub

    ''' <summary>
    ''' Scales the family's cell descent from design units to the font size and truncates; size 10
    ''' with descent 400 and em height 2000 gives 2. The result is in the font's own unit.
    ''' </summary>
    Friend Function GetFontDecentInPixels(ByVal FontToCheck As Font) As Integer
        Dim fontDescent As Integer = FontToCheck.FontFamily.GetCellDescent(FontStyle.Regular)
        Return CInt(Fix(FontToCheck.Size * fontDescent / FontToCheck.FontFamily.GetEmHeight(FontStyle.Regular)))
    End Function

    ''' <summary>
    ''' Line height at the given resolution truncated to whole units, plus the descent from
    ''' GetFontDecentInPixels.
    ''' </summary>
    Friend Function GetFontHeightPixels(ByVal inFont As Font, ByVal res As Single) As Integer
        Return CInt(Fix(inFont.GetHeight(res))) + GetFontDecentInPixels(inFont)
    End Function

    'set the font for the caption text
    Friend Sub SetCaptionFont(ByVal grfx As Graphics, ByVal fltResolution As Single)
        ' Runs on every render, so the previous drawing font is disposed before it is replaced;
        ' CreateBitmap calls this before SetMeasurements, which adds the heights computed here to
        ' the canvas.
        If actualCaptionFontAbove IsNot Nothing Then actualCaptionFontAbove.Dispose()
        ' In inch mode the font is rebuilt in its default point unit and GDI+ does the scaling; a
        ' name that fails to construct falls back to 10-point Arial.
        If grfx.PageUnit = GraphicsUnit.Inch Then
            Try
                actualCaptionFontAbove = New Font(captionFontAbove.Name, captionFontAbove.Size, captionFontAbove.Style)
            Catch
                actualCaptionFontAbove = New Font("Arial", 10)
            End Try
        Else
            Dim fontInPoints As Single = captionFontAbove.Size
            ' The pixel size works out to points × max(96, resolution) / 72: for 10 at 300 dpi,
            ' 72/10 = 7.2 and 96/7.2 × 3.125 ≈ 41.7, truncated to 41; below 96 dpi the factor
            ' clamps to 1, giving 13.
            Dim emSize As Single = 72 / fontInPoints
            Dim fntRef As Single = fltResolution / 96
            If fntRef < 1 Then fntRef = 1
            Dim newFontSize As Integer = CInt(Fix(96 / emSize * fntRef))
            Try
                actualCaptionFontAbove = New Font(captionFontAbove.Name, newFontSize, captionFontAbove.Style, GraphicsUnit.Pixel)
            Catch
                actualCaptionFontAbove = New Font("Arial", newFontSize, GraphicsUnit.Pixel)
            End Try
        End If

        ' Pixel pages get a whole-pixel height plus descent; other units get line spacing scaled
        ' from points to inches (size / 72 per em).
        If grfx.PageUnit = GraphicsUnit.Pixel Then
            CaptionTextFontHeightAbove = CInt(Fix(actualCaptionFontAbove.GetHeight(fltResolution)))
            CaptionTextFontHeightAbove += GetFontDecentInPixels(actualCaptionFontAbove)
        Else
            Dim fontLS As Single = captionFontAbove.FontFamily.GetLineSpacing(captionFontAbove.Style)
            Dim fontEmHeight As Single = captionFontAbove.FontFamily.GetEmHeight(captionFontAbove.Style)
            Dim fntSize As Single = captionFontAbove.Size
            CaptionTextFontHeightAbove = fontLS * (fntSize / 72 / fontEmHeight)
        End If

        ' The caption below repeats the same steps with its own font and height field.
        If actualCaptionFontBelow IsNot Nothing Then actualCaptionFontBelow.Dispose()
        If grfx.PageUnit = GraphicsUnit.Inch Then
            Try
                actualCaptionFontBelow = New Font(captionFontBelow.Name, captionFontBelow.Size, captionFontBelow.Style)
            Catch
                actualCaptionFontBelow = New Font("Arial", 10)
            End Try
        Else
            Dim fontInPoints As Single = captionFontBelow.Size
            Dim emSize As Single = 72 / fontInPoints
            Dim fntRef As Single = fltResolution / 96
            If fntRef < 1 Then fntRef = 1
            Dim newFontSize As Integer = CInt(Fix(96 / emSize * fntRef))
            Try
                actualCaptionFontBelow = New Font(captionFontBelow.Name, newFontSize, captionFontBelow.Style, GraphicsUnit.Pixel)
            Catch
                actualCaptionFontBelow = New Font("Arial", newFontSize, GraphicsUnit.Pixel)
            End Try
        End If

        If grfx.PageUnit = GraphicsUnit.Pixel Then
            CaptionTextFontHeightBelow = CInt(Fix(actualCaptionFontBelow.GetHeight(fltResolution)))
            CaptionTextFontHeightBelow += GetFontDecentInPixels(actualCaptionFontBelow)
        Else
            Dim fontLS As Single = captionFontBelow.FontFamily.GetLineSpacing(captionFontBelow.Style)
            Dim fontEmHeight As Single = captionFontBelow.FontFamily.GetEmHeight(captionFontBelow.Style)
            Dim fntSize As Single = captionFontBelow.Size
            CaptionTextFontHeightBelow = fontLS * (fntSize / 72 / fontEmHeight)
        End If
    End Sub

    ''' <summary>
    ''' Truncates toward zero to a fixed number of decimals: 11.811023 × 10000 = 118110.23, which
    ''' becomes 118110 and then 11.811. Every call here passes the same value for both divisors.
    ''' </summary>
    Private Function getDeci(ByVal val As Single, ByVal divF As Single, ByVal divI As Integer) As Single
        Return CInt(Fix(val * divI)) / divF
    End Function

#Region "PAINT THE CAPTION"

    ''' <summary>
    ''' Draws the upper caption in a band as wide as the canvas, starting below the top quiet area.
    ''' It needs the font, height and canvas set by SetCaptionFont and SetMeasurements, and it
    ''' restores smoothing and the text hint for later drawing.
    ''' </summary>
    Friend Sub DrawTopCaption(ByVal grfx As Graphics)
        Dim sm As SmoothingMode = grfx.SmoothingMode
        Dim tr As TextRenderingHint = grfx.TextRenderingHint
        grfx.TextContrast = 6
        grfx.SmoothingMode = SmoothingMode.AntiAlias
        grfx.TextRenderingHint = TextRenderingHint.AntiAliasGridFit

        Dim b As New SolidBrush(captionTopColor)
        Dim r As New RectangleF(mXOffset, TopQuietAreaPixels + mYOffset, CanvasSize.Width, CaptionTextFontHeightAbove)
        ' GenericTypographic removes the default padding so the text sits at the band edge, and
        ' MeasureTrailingSpaces keeps trailing blanks in the alignment.
        Dim stringFormatting As StringFormat = StringFormat.GenericTypographic
        stringFormatting.Alignment = captionTopAlignment
        stringFormatting.FormatFlags = StringFormatFlags.MeasureTrailingSpaces
        grfx.DrawString(captionAbove, actualCaptionFontAbove, b, r, stringFormatting)
        b.Dispose()
        b = Nothing
        stringFormatting.Dispose()

        grfx.SmoothingMode = sm
        grfx.TextRenderingHint = tr
    End Sub

    Friend Sub DrawBottomCaption(ByVal grfx As Graphics)
        Dim sm As SmoothingMode = grfx.SmoothingMode
        Dim tr As TextRenderingHint = grfx.TextRenderingHint
        grfx.TextContrast = 6
        grfx.SmoothingMode = SmoothingMode.AntiAlias
        grfx.TextRenderingHint = TextRenderingHint.AntiAliasGridFit
        ' The brush starts in the background colour and is switched to the caption colour before
        ' drawing.
        Dim b As New SolidBrush(backgroundColor)
        Dim topPos As Single = 0
        ' Places the band so it ends one quiet area above the canvas bottom; a 400-pixel canvas
        ' with a 30-pixel caption and a 9-pixel quiet area starts it at 361, or 362 on pixel
        ' pages.
        topPos = CanvasSize.Height - CaptionTextFontHeightBelow - TopQuietAreaPixels

        If grfx.PageUnit = GraphicsUnit.Pixel Then
            topPos += 1
        End If

        Dim r As New RectangleF(mXOffset, topPos + mYOffset, CanvasSize.Width, CaptionTextFontHeightBelow)
        Dim stringFormatting As StringFormat = StringFormat.GenericTypographic
        stringFormatting.FormatFlags = StringFormatFlags.MeasureTrailingSpaces
        stringFormatting.Alignment = captionBottomAlignment
        b.Color = captionBottomColor
        grfx.DrawString(captionBelow, actualCaptionFontBelow, b, r, stringFormatting)
        b.Dispose()
        b = Nothing
        stringFormatting.Dispose()
        grfx.SmoothingMode = sm
        grfx.TextRenderingHint = tr
    End Sub

#End Region

    Friend Sub PaintDemo(ByVal grfx As Graphics, ByVal fltResolution As Single)
        ' Stamps the word DEMO in a background-filled box near the grid centre, but only when the
        ' random draw exceeds 0.6. The generator is seeded with the current second, so calls
        ' within the same second share the outcome.
        Dim rnd As New Random(DateTime.Now.Second)
        Dim n As Double = rnd.NextDouble()
        If n > 0.6 Then
            Dim drawText As String = "DEMO"
            Dim smallFont As Font = Nothing

            Dim diffBrush As New SolidBrush(backgroundColor)
            Dim textFormat As StringFormat = StringFormat.GenericTypographic
            textFormat.Alignment = StringAlignment.Center ' Center the text horizontally
            textFormat.FormatFlags = StringFormatFlags.MeasureTrailingSpaces
            grfx.SmoothingMode = SmoothingMode.AntiAlias
            grfx.TextRenderingHint = TextRenderingHint.AntiAliasGridFit
            ' A fixed 12-point size is scaled with the caption formula: 16 pixels up to 96 dpi and
            ' 50 at 300 dpi.
            Dim fontInPoints As Single = 12
            Dim emSize As Single = 72 / fontInPoints
            Dim fntRef As Single = fltResolution / 96
            If fntRef < 1 Then fntRef = 1
            Dim newFontSize As Integer = CInt(Fix(96 / emSize * fntRef))
            smallFont = New Font(DemoFont.Name, newFontSize, DemoFont.Style, GraphicsUnit.Pixel)
            Dim stringWidth As Single = MeasureStringOnPageUnits(grfx, smallFont, drawText)
			Dim stringHeight As Single = 0
			
			' Height follows the caption rule: pixel height on pixel pages, otherwise line spacing
			' converted from points to inches.
			If grfx.PageUnit  = GraphicsUnit.Pixel then
				stringHeight = smallFont.GetHeight(fltResolution)
			Else
				Dim fntLS As Single = smallFont.FontFamily.GetLineSpacing(smallFont.Style)
				Dim fntEmHeight As Single = smallFont.FontFamily.GetEmHeight(smallFont.Style)
				Dim fSize As Single = smallFont.Size
				stringHeight = fntLS * (fSize / 72 / fntEmHeight)
			End If
			
            Dim rectX As Single = (CanvasSize.Width - stringWidth) / 2
            Dim rectY As Single = (CanvasSize.Height - stringHeight) / 2

            ' Recentres the box on the grid rather than the whole canvas: a caption below lifts it
            ' by half that caption block, and one above lowers it by half. A 400 canvas with
            ' 40-high text gives 180, and a 30-pixel top caption with a 10-pixel gap moves it to
            ' 200.
            If captionBelow <> "" AndAlso captionAbove = "" Then
                rectY = rectY - (captionBottomSpacePixels + CaptionTextFontHeightBelow) / 2
            ElseIf captionAbove <> "" AndAlso captionBelow = "" Then
                rectY = rectY + (captionTopSpacePixels + CaptionTextFontHeightAbove) / 2
            ElseIf captionAbove <> "" AndAlso captionBelow <> "" Then
                rectY = rectY - (captionBottomSpacePixels + CaptionTextFontHeightBelow) / 2
                rectY = rectY + (captionTopSpacePixels + CaptionTextFontHeightAbove) / 2
            End If
            Dim rect As New RectangleF(rectX + mXOffset, rectY + mYOffset, stringWidth, stringHeight)
            ' The box is filled in the background colour so the word stays readable over the
            ' modules, then the same brush is recoloured black for the text.
            grfx.FillRectangle(diffBrush, rect)
            diffBrush.Color = Color.Black
            grfx.DrawString(drawText, smallFont, diffBrush, rect, textFormat)
            smallFont.Dispose()
            smallFont = Nothing

            diffBrush.Dispose()
            diffBrush = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Prepares a Graphics so later drawing comes out rotated; the translation moves the rotated
    ''' canvas back into positive coordinates. For 90 degrees the shift is the canvas height,
    ''' because the rotated width equals the old height. Other angles leave the transform untouched.
    ''' </summary>
    Public Sub RotateTheImage(ByVal grfx As Graphics)
        Select Case rotationAngle
            Case RotationAngles.Ninety_Degrees 'Rotate 90 degrees
                grfx.TranslateTransform(CanvasSize.Height, 0)
                grfx.RotateTransform(90)
            Case RotationAngles.One_Hundred_Eighty_Degrees 'Rotate 180 degrees
                grfx.TranslateTransform(CanvasSize.Width, CanvasSize.Height)
                grfx.RotateTransform(180)
            Case RotationAngles.Two_Hundred_Seventy_Degrees 'Rotate 270 degrees
                grfx.TranslateTransform(0, CanvasSize.Width)
                grfx.RotateTransform(270)
        End Select
    End Sub

    ''' <summary>
    ''' Returns only the width; on pixel pages it is truncated to whole pixels so the centring
    ''' arithmetic works in integers. MeasureString includes GDI+'s default padding.
    ''' </summary>
    Friend Function MeasureStringOnPageUnits(ByVal lclGrfx As Graphics, ByVal lclFont As Font, ByVal StringToMeasure As String) As Single
        Dim sF As SizeF = lclGrfx.MeasureString(StringToMeasure, lclFont)
        If lclGrfx.PageUnit = GraphicsUnit.Pixel Then
            Return CInt(Fix(sF.Width))
        Else
            Return sF.Width
        End If
    End Function

    ''' <summary>
    ''' Renders the whole symbol at the given dpi into a new bitmap, which replaces the argument. A
    ''' 1×1 scratch bitmap supplies a pixel-unit Graphics, so fonts and sizes are computed before
    ''' the real canvas exists.
    ''' </summary>
    Friend Function CreateBitmap(ByVal bmpPicture As Bitmap, ByVal resolution As Integer) As Bitmap
        Dim grfx As Graphics = Nothing
        Dim b As New Bitmap(1, 1)
        b.SetResolution(resolution, resolution)
        grfx = Graphics.FromImage(b)
        grfx.PageUnit = GraphicsUnit.Pixel
        grfx.PageScale = 1

        ' Order matters: SetMeasurements adds the caption heights computed here to the canvas
        ' height.
        SetCaptionFont(grfx, resolution)
        SetMeasurements(resolution, grfx)

        ' Start positions for the grid; DrawMaxicodeLayout adds one row step before it draws the
        ' first row.
        Dim yCoordCenter As Single = TopQuietAreaPixels + mYOffset
        Dim xCoordCenter As Single = mXOffset

        ' If the canvas is too large for the bitmap constructor, it throws; the Catch then returns
        ' a bitmap holding an explanatory message, sized to the measured text.
        Try
            bmpPicture = New Bitmap(CInt(Fix(CanvasSize.Width)), CInt(Fix(CanvasSize.Height)))
            bmpPicture.SetResolution(resolution, resolution)
        Catch
            Dim drawText As String = "The pixel size of the image has been exceeded. Please reduce the values of either the Xdimension, or the Image Resolution."
            Dim textHeight As Single = grfx.MeasureString(drawText, captionFontBelow).Height
            Dim textWidth As Single = grfx.MeasureString(drawText, captionFontBelow).Width
            grfx.Dispose()
            b.Dispose()
            b = New Bitmap(CInt(Fix(textWidth)), CInt(Fix(textHeight)))
            b.SetResolution(resolution, resolution)
            grfx = Graphics.FromImage(b)
            grfx.PageUnit = GraphicsUnit.Pixel
            grfx.PageScale = 1
            Using whiteBrush As New SolidBrush(Color.White)
                grfx.FillRectangle(whiteBrush, 0, 0, textWidth, textHeight)
            End Using
            Using blackBrush As New SolidBrush(Color.Black)
                grfx.DrawString(drawText, captionFontBelow, blackBrush, 0, 0)
            End Using
            grfx.Dispose()
            Return b
        End Try
        grfx.Dispose()
        grfx = Nothing
        b.Dispose()

        grfx = Graphics.FromImage(bmpPicture)
        ' A transparent background is painted white, while the finder rings and demo box still use
        ' backgroundColor itself.
        If backgroundColor <> Color.Transparent Then
            grfx.Clear(backgroundColor)
        Else
            grfx.Clear(Color.White)
        End If
        grfx.PageUnit = GraphicsUnit.Pixel
        grfx.PageScale = 1

        ' The top caption pushes the grid down by its height plus gap; the bottom caption needs no
        ' shift because it is placed from the canvas bottom.
        If captionAbove <> "" Then
            DrawTopCaption(grfx)
            yCoordCenter += CaptionTextFontHeightAbove + captionTopSpacePixels
        End If

        ' Encodes the inherited user data and paints the modules; this must come before the finder
        ' pattern, which reads the centre stored during layout.
        Dim arrMaxicodeData As SByte() = EncodeCodewords(Me.UserData)
        DrawMaxicodeLayout(grfx, arrMaxicodeData, False, yCoordCenter, xCoordCenter)

        If resolution >= 203 Then
            DrawFinderPattern(grfx, resolution, False)
        Else
            DrawFinderPattern(grfx, resolution, True)
        End If

        If captionBelow <> "" Then
            DrawBottomCaption(grfx)
        End If
        ' The demo stamp is drawn after the symbol and captions so it sits above them.
        PaintDemo(grfx, resolution)

        ' RotateFlip turns the finished bitmap and swaps width and height for 90 and 270 degrees;
        ' any other angle leaves it as drawn.
        Select Case rotationAngle
            Case RotationAngles.Ninety_Degrees 'Rotate 90 degrees

                bmpPicture.RotateFlip(RotateFlipType.Rotate90FlipNone)
            Case RotationAngles.One_Hundred_Eighty_Degrees 'Rotate 180 degrees

                bmpPicture.RotateFlip(RotateFlipType.Rotate180FlipNone)
            Case RotationAngles.Two_Hundred_Seventy_Degrees 'Rotate 270 degrees

                bmpPicture.RotateFlip(RotateFlipType.Rotate270FlipNone)
        End Select

        grfx.Dispose()
        grfx = Nothing

        Return bmpPicture
    End Function

#Region "DRAW ERROR"

    'draw error
    Friend Sub DrawErrorText(ByVal grfx As Graphics, ByVal TextToDraw As String, ByVal resolution As Integer, ByVal doPaint As Boolean)
        ' Sizes the canvas to a message and paints it in the bar colour over the background only
        ' when doPaint is True; otherwise it only measures. An inch-unit Graphics is switched to
        ' pixels and left that way for the caller.
        Dim brshBarcode As Brush = New SolidBrush(barColor)
        SetCaptionFont(grfx, resolution)
        Dim lclFont As Font = actualCaptionFontAbove
        If grfx.PageUnit = GraphicsUnit.Inch Then
            grfx.PageUnit = GraphicsUnit.Pixel
        End If

        ' The canvas takes the measured message size, in pixels after any switch from inches.
        CanvasSize.Width = grfx.MeasureString(TextToDraw, lclFont).Width
        CanvasSize.Height = grfx.MeasureString(TextToDraw, lclFont).Height

        Dim r As New RectangleF(mXOffset, mYOffset, CanvasSize.Width, CanvasSize.Height)
        If doPaint Then
            grfx.FillRectangle(New SolidBrush(backgroundColor), r)
            grfx.DrawString(TextToDraw, lclFont, brshBarcode, r)
        End If
        brshBarcode.Dispose()
        brshBarcode = Nothing

        lclFont.Dispose()
        lclFont = Nothing
    End Sub

#End Region

#Region "Helper functions"

    ''' <summary>
    ''' Walks the 33 rows of the hexagon grid, staggering odd and even rows, and fills each dark
    ''' module. Positions rejected by ShouldDrawHexagon form the central hole for the finder rings.
    ''' The coordinate arguments are ByVal, so the caller's values are unchanged.
    ''' </summary>
    Friend Sub DrawMaxicodeLayout(ByVal grfx As Graphics, ByVal DataToPaint As SByte(), ByVal SizeArea As Boolean, ByVal YCoordCenter As Single, ByVal XCoordCenter As Single)

        ' One brush fills every dark hexagon of the layout.
        Dim hexBrush As New SolidBrush(barColor)
        For StringRowNumber As Integer = 1 To 33

            ' Each row moves down one module height plus the vertical gap rather than a full
            ' hexagon height, so rows interlock.
            YCoordCenter = YCoordCenter + ModuleHeight_YPixels + VerticalSpacePixels

            Dim ModuleNumberPerRow As Integer = Nothing

            ' Odd rows hold 30 modules starting half a hexagon width in; even rows hold 29
            ' starting a full width in, which offsets them by half a module.
            If StringRowNumber Mod 2 = 0 Then
                ModuleNumberPerRow = 29
                XCoordCenter = HexWidthPixels + SideQuietAreaPixels + mXOffset
            Else
                XCoordCenter = HexWidthPixels / 2 + SideQuietAreaPixels + mXOffset
                ModuleNumberPerRow = 30
            End If

            For ModuleNumber As Integer = 1 To ModuleNumberPerRow

                'draw the full half-hexagon that represent one module

                If ShouldDrawHexagon(StringRowNumber, ModuleNumber) Then
                    ' layout is indexed column first, then row. An entry of -1 draws a hexagon
                    ' shrunk by HEX_SEPARATOR, and 0 draws nothing.
                    If layout(ModuleNumber - 1)(StringRowNumber - 1) = -1 Then 'is separator
                        DrawHexagon(grfx, hexBrush, XCoordCenter, YCoordCenter, HexHeightPixels - MidaDex.Windows.Forms.Maxicode.MaxicodeEncoder.HEX_SEPARATOR)
                    ElseIf layout(ModuleNumber - 1)(StringRowNumber - 1) > 0 Then 'is bit color
                        'Find the bit value and set the color according to its value
                        'i represents the index of the array
                        Dim i As Integer = (layout(ModuleNumber - 1)(StringRowNumber - 1) - 1) \ 6
                        ' Positive entries pack a codeword index and a bit position: entry 14
                        ' gives i = 13 \ 6 = 2 and v = 14 − 12 = 2, so the module shows bit 16 of
                        ' codeword 2. Values of v from 1 to 6 map to bits 32 down to 1.
                        Dim v As Integer = layout(ModuleNumber - 1)(StringRowNumber - 1) - (i * 6)
                        Dim currbitValue As SByte = 0
                        If v = 1 Then currbitValue = CSByte(32)
                        If v = 2 Then currbitValue = CSByte(16)
                        If v = 3 Then currbitValue = CSByte(8)
                        If v = 4 Then currbitValue = CSByte(4)
                        If v = 5 Then currbitValue = CSByte(2)
                        If v = 6 Then currbitValue = CSByte(1)

                        'Module is black if the pattern of its 1's equals the value of currbitValue
                        If (DataToPaint(i) And currbitValue) > 0 Then
                            DrawHexagon(grfx, hexBrush, XCoordCenter, YCoordCenter, HexHeightPixels)
                        End If
                    End If
                ElseIf StringRowNumber = 17 AndAlso ModuleNumber = 15 Then
                    ' Row 17, module 15 lies in the hole and marks the symbol centre; the offsets
                    ' are removed here and added back when the rings are drawn.
                    CenterXPos = XCoordCenter - mXOffset
                    CenterYPos = YCoordCenter - mYOffset
                End If

                ' Advances by one width plus the horizontal gap whether or not a module was drawn,
                ' keeping the columns aligned.
                XCoordCenter = XCoordCenter + HexWidthPixels + HorizontalSpacePixels

            Next

        Next
        hexBrush.Dispose()

        YCoordCenter = YCoordCenter + HexHeightPixels

    End Sub

    'draw the Maxicode EyeFinder Pattern 
    Friend Sub DrawFinderPattern(ByVal grfx As Graphics, ByVal imgRes As Single, ByVal IncreaseCenter As Boolean)
        ' Draws six concentric discs around the stored centre, largest first, alternating bar and
        ' background colours. Each smaller disc paints over the middle of the one before, which
        ' leaves rings.
        Dim r1 As Single = 0
        Dim r2 As Single = 0
        Dim r3 As Single = 0
        Dim r4 As Single = 0
        Dim r5 As Single = 0
        Dim r6 As Single = 0
        ' Pixels per millimetre are taken as resolution / 25; at 300 dpi that is 12, so r6 =
        ' CInt(46.44) = 46 and r1 = Fix(6.12) = 6.
        Dim oneMMInPixels As Single = imgRes / 25

        If grfx.PageUnit = GraphicsUnit.Pixel Then
            ' From 200 dpi the radii are rounded (CInt rounds halves to even), with r1 using a
            ' truncated per-millimetre value; below 200 all are truncated.
            If imgRes >= 200 Then
                r1 = CInt(Fix(0.51 * CInt(Fix(oneMMInPixels))))
                r2 = CInt(1.18 * oneMMInPixels)
                r3 = CInt(1.86 * oneMMInPixels)
                r4 = CInt(2.53 * oneMMInPixels)
                r5 = CInt(3.2 * oneMMInPixels)
                r6 = CInt(3.87 * oneMMInPixels)
            Else
                r1 = CInt(Fix(0.51F * oneMMInPixels))
                r2 = CInt(Fix(1.18F * oneMMInPixels))
                r3 = CInt(Fix(1.86F * oneMMInPixels))
                r4 = CInt(Fix(2.53F * oneMMInPixels))
                r5 = CInt(Fix(3.2F * oneMMInPixels))
                r6 = CInt(Fix(3.87F * oneMMInPixels))
            End If
        Else
            ' Other page units use these fixed radii directly as page units.
            r1 = 0.71F
            r2 = 1.38F
            r3 = 2.06F
            r4 = 2.73F
            r5 = 3.4F
            r6 = 4.07F
        End If

        Dim x As Single = 0
        Dim y As Single = 0
        Dim Rwidth As Single = 0
        Dim Rheight As Single = 0

        ' Bounding square of the disc: its corner is the centre minus the radius and its side
        ' twice the radius, truncated to whole pixels on pixel pages.
        If grfx.PageUnit = GraphicsUnit.Pixel Then
            x = CInt(Fix(CenterXPos - r6))
            y = CInt(Fix(CenterYPos - r6))
            Rwidth = CInt(Fix(r6 * 2))
            Rheight = CInt(Fix(r6 * 2))
        Else
            x = CenterXPos - r6
            y = CenterYPos - r6
            Rwidth = r6 * 2
            Rheight = r6 * 2
        End If

        ' Only on pixel pages between 203 and 600 dpi, and only with IncreaseCenter, each disc
        ' grows 5 pixels on every side, so ring thickness stays the same.
        If imgRes <= 600 AndAlso imgRes >= 203 Then
            If grfx.PageUnit = GraphicsUnit.Pixel Then
                If IncreaseCenter Then
                    x = x - 5
                    y = y - 5
                    Rwidth = Rwidth + 10
                    Rheight = Rheight + 10
                End If
            End If
        End If

        Dim barBrush As New SolidBrush(barColor)
        Dim backBrush As New SolidBrush(backgroundColor)
        ' A sweep of -360 from 0 fills a whole ellipse, here a circle.
        grfx.FillPie(barBrush, x + mXOffset, y + mYOffset, Rwidth, Rheight, 0, -360)

        If grfx.PageUnit = GraphicsUnit.Pixel Then
            x = CInt(Fix(CenterXPos - r5))
            y = CInt(Fix(CenterYPos - r5))
            Rwidth = CInt(Fix(r5 * 2))
            Rheight = CInt(Fix(r5 * 2))
        Else
            x = CenterXPos - r5
            y = CenterYPos - r5
            Rwidth = r5 * 2
            Rheight = r5 * 2
        End If

        If imgRes <= 600 AndAlso imgRes >= 203 Then
            If grfx.PageUnit = GraphicsUnit.Pixel Then
                If IncreaseCenter Then
                    x = x - 5
                    y = y - 5
                    Rwidth = Rwidth + 10
                    Rheight = Rheight + 10
                End If
            End If
        End If

        grfx.FillPie(backBrush, x + mXOffset, y + mYOffset, Rwidth, Rheight, 0, -360)

        If grfx.PageUnit = GraphicsUnit.Pixel Then
            x = CInt(Fix(CenterXPos - r4))
            y = CInt(Fix(CenterYPos - r4))
            Rwidth = CInt(Fix(r4 * 2))
            Rheight = CInt(Fix(r4 * 2))
        Else
            x = CenterXPos - r4
            y = CenterYPos - r4
            Rwidth = r4 * 2
            Rheight = r4 * 2
        End If

        If imgRes <= 600 AndAlso imgRes >= 203 Then
            If grfx.PageUnit = GraphicsUnit.Pixel Then
                If IncreaseCenter Then
                    x = x - 5
                    y = y - 5
                    Rwidth = Rwidth + 10
                    Rheight = Rheight + 10
                End If
            End If
        End If

        grfx.FillPie(barBrush, x + mXOffset, y + mYOffset, Rwidth, Rheight, 0, -360)

        If grfx.PageUnit = GraphicsUnit.Pixel Then
            x = CInt(Fix(CenterXPos - r3))
            y = CInt(Fix(CenterYPos - r3))
            Rwidth = CInt(Fix(r3 * 2))
            Rheight = CInt(Fix(r3 * 2))
        Else
            x = CenterXPos - r3
            y = CenterYPos - r3
            Rwidth = r3 * 2
            Rheight = r3 * 2
        End If

        If imgRes <= 600 AndAlso imgRes >= 203 Then
            If grfx.PageUnit = GraphicsUnit.Pixel Then
                If IncreaseCenter Then
                    x = x - 5
                    y = y - 5
                    Rwidth = Rwidth + 10
                    Rheight = Rheight + 10
                End If
            End If
        End If

        grfx.FillPie(backBrush, x + mXOffset, y + mYOffset, Rwidth, Rheight, 0, -360)

        If grfx.PageUnit = GraphicsUnit.Pixel Then
            x = CInt(Fix(CenterXPos - r2))
            y = CInt(Fix(CenterYPos - r2))
            Rwidth = CInt(Fix(r2 * 2))
            Rheight = CInt(Fix(r2 * 2))
        Else
            x = CenterXPos - r2
            y = CenterYPos - r2
            Rwidth = r2 * 2
            Rheight = r2 * 2
        End If

        If imgRes <= 600 AndAlso imgRes >= 203 Then
            If grfx.PageUnit = GraphicsUnit.Pixel Then
                If IncreaseCenter Then
                    x = x - 5
                    y = y - 5
                    Rwidth = Rwidth + 10
                    Rheight = Rheight + 10
                End If
            End If
        End If

        grfx.FillPie(barBrush, x + mXOffset, y + mYOffset, Rwidth, Rheight, 0, -360)

        If grfx.PageUnit = GraphicsUnit.Pixel Then
            x = CInt(Fix(CenterXPos - r1))
            y = CInt(Fix(CenterYPos - r1))
            Rwidth = CInt(Fix(r1 * 2))
            Rheight = CInt(Fix(r1 * 2))
        Else
            x = CenterXPos - r1
            y = CenterYPos - r1
            Rwidth = r1 * 2
            Rheight = r1 * 2
        End If

        If imgRes <= 600 AndAlso imgRes >= 203 Then
            If grfx.PageUnit = GraphicsUnit.Pixel Then
                If IncreaseCenter Then
                    x = x - 5
                    y = y - 5
                    Rwidth = Rwidth + 10
                    Rheight = Rheight + 10
                End If
            End If
        End If

        grfx.FillPie(backBrush, x + mXOffset, y + mYOffset, Rwidth, Rheight, 0, -360)
        barBrush.Dispose()
        backBrush.Dispose()
    End Sub

    'draw the color Hexagons that do not correspond to the Maxicode finder pattern area
    Private Sub DrawHexagon(ByVal grfx As Graphics, ByVal hexBrush As Brush, ByVal fltPox As Single, ByVal fltPoy As Single, ByVal fltH As Single)
        ' Pointy-topped hexagon of height fltH centred on the point: top and bottom vertices at
        ' ±fltH/2, side vertices at ±fltH/2·cos 30° across and ±fltH/4 down. The width is about
        ' 0.866·fltH; fltH 12 gives a half-width of about 5.2.
        Dim points() As PointF = { _
        New PointF(fltPox, fltPoy - fltH / 2), _
        New PointF(fltPox + fltH / 2 * CSng(Math.Cos(Math.PI / 6)), fltPoy - fltH / 4), _
        New PointF(fltPox + fltH / 2 * CSng(Math.Cos(Math.PI / 6)), fltPoy + fltH / 4), _
        New PointF(fltPox, fltPoy + fltH / 2), _
        New PointF(fltPox - fltH / 2 * CSng(Math.Cos(Math.PI / 6)), fltPoy + fltH / 4), _
        New PointF(fltPox - fltH / 2 * CSng(Math.Cos(Math.PI / 6)), fltPoy - fltH / 4)}

        grfx.FillPolygon(hexBrush, points)
    End Sub

    ''' <summary>
    ''' Returns False for the modules kept empty for the finder pattern. These form a block over
    ''' rows 12 to 22, symmetric about row 17, widest there (columns 10 to 20) and narrowest at rows
    ''' 12 and 22 (columns 12 to 16). Rows and columns are 1-based.
    ''' </summary>
    Private Function ShouldDrawHexagon(ByVal MaxiRowNumber As Integer, ByVal MaxiColumnNumber As Integer) As Boolean

        If MaxiRowNumber >= 12 AndAlso MaxiRowNumber <= 22 Then 'Rows that need to be trimmed

            If MaxiRowNumber = 12 OrElse MaxiRowNumber = 22 Then
                If MaxiColumnNumber >= 12 AndAlso MaxiColumnNumber <= 16 Then
                    Return False
                Else
                    Return True
                End If
            End If

            If MaxiRowNumber = 13 OrElse MaxiRowNumber = 21 Then
                If MaxiColumnNumber >= 12 AndAlso MaxiColumnNumber <= 18 Then
                    Return False
                Else
                    Return True
                End If
            End If

            If MaxiRowNumber = 14 OrElse MaxiRowNumber = 20 Then
                If MaxiColumnNumber >= 11 AndAlso MaxiColumnNumber <= 18 Then
                    Return False
                Else
                    Return True
                End If
            End If

            If MaxiRowNumber = 15 OrElse MaxiRowNumber = 19 Then
                If MaxiColumnNumber >= 11 AndAlso MaxiColumnNumber <= 19 Then
                    Return False
                Else
                    Return True
                End If
            End If

            If MaxiRowNumber = 16 OrElse MaxiRowNumber = 18 Then
                If MaxiColumnNumber >= 10 AndAlso MaxiColumnNumber <= 19 Then
                    Return False
                Else
                    Return True
                End If
            End If

            If MaxiRowNumber = 17 Then
                If MaxiColumnNumber >= 10 AndAlso MaxiColumnNumber <= 20 Then
                    Return False
                Else
                    Return True
                End If
            End If

            Return True

        Else 'Rows that do not need to be trimmed
            Return True
        End If

    End Function

    'Set the absolute values
    Friend Sub SetMeasurements(ByVal CurrentResolution As Single, ByVal grfx As Graphics)
        ' Derives module sizes from L: width 25.5/29 ≈ 0.879 mm, hexagon height 2/√3 of that ≈
        ' 1.01, row step 1.5/√3 ≈ 0.76 and grid height 32 steps = 24.32. The side quiet area is
        ' one width and the top quiet area one row step.
        HexWidthMM = Math.Round(L / 29, 3)
        SideQuietAreaMM = Math.Round(HexWidthMM, 2)

        HexHeightMM = (2 / CSng(Math.Sqrt(3))) * HexWidthMM
        HexHeightMM = Math.Round(HexHeightMM, 2)
        ModuleHeight_YMM = (1.5F / CSng(Math.Sqrt(3))) * HexWidthMM

        ModuleHeight_YMM = Math.Round(ModuleHeight_YMM, 2)

        TopQuietAreaMM = ModuleHeight_YMM

        MaxicodeHeightMM = 32 * ModuleHeight_YMM

        MaxicodeHeightMM = Math.Round(MaxicodeHeightMM, 2)

        ' Gaps between modules come from the inherited separator, except on inch pages, which use
        ' a fixed 0.004.
        If grfx.PageUnit = GraphicsUnit.Pixel Then
            HorizontalSpaceMM = HEX_SEPARATOR
            VerticalSpaceMM = HEX_SEPARATOR
        ElseIf grfx.PageUnit = GraphicsUnit.Inch Then
            HorizontalSpaceMM = 0.004
            VerticalSpaceMM = 0.004
        Else
            HorizontalSpaceMM = HEX_SEPARATOR
            VerticalSpaceMM = HEX_SEPARATOR
        End If

        ' Pixel pages convert millimetres using resolution / 25; at 300 dpi the width becomes
        ' Fix(10.55) = 10, the height Fix(12.12) = 12 and the row step Fix(9.12) = 9.
        If grfx.PageUnit = GraphicsUnit.Pixel Then
            HexWidthPixels = CInt(Fix(HexWidthMM / 25 * CurrentResolution))
            HexHeightPixels = CInt(Fix(HexHeightMM / 25 * CurrentResolution))
            ModuleHeight_YPixels = CInt(Fix(ModuleHeight_YMM / 25 * CurrentResolution))
            If ModuleHeight_YPixels < 1 Then ModuleHeight_YPixels = 1

            MaxicodeHeightPixels = CInt(Fix(MaxicodeHeightMM / 25 * CurrentResolution))

            SideQuietAreaPixels = HexWidthPixels
            TopQuietAreaPixels = ModuleHeight_YPixels

            ' Gap sizes depend on resolution. From 300 dpi they scale; up to 120 dpi modules touch
            ' across, with one pixel between rows. In between, a fixed 2-pixel horizontal gap is
            ' offset by narrowing each hexagon one pixel.
            If CurrentResolution >= 300 Then
                HorizontalSpacePixels = CInt(Fix(HorizontalSpaceMM / 25 * CurrentResolution))
                VerticalSpacePixels = CInt(Fix(VerticalSpaceMM / 25 * CurrentResolution))
            ElseIf CurrentResolution <= 120 Then
                HorizontalSpacePixels = 0
                VerticalSpacePixels = 1
            ElseIf CurrentResolution > 120 AndAlso CurrentResolution < 300 Then
                HorizontalSpacePixels = 2
                VerticalSpacePixels = 1
                HexWidthPixels = HexWidthPixels - 1
            End If

            ' Each size is clamped to at least one unit, so very low resolutions still give a
            ' drawable grid and canvas.
            If HexWidthPixels < 1 Then HexWidthPixels = 1
            If SideQuietAreaPixels < 1 Then SideQuietAreaPixels = 1
            If HexHeightPixels < 1 Then HexHeightPixels = 1
            If MaxicodeHeightPixels < 1 Then MaxicodeHeightPixels = 1
            If TopQuietAreaPixels < 1 Then TopQuietAreaPixels = 1

            ' Height is both quiet areas, half a hexagon for the last row's lower tip and 33 row
            ' steps, with one more step at 120 dpi or less. At 300 dpi with a 1-pixel row gap: 18
            ' + 6 + 10·33 = 354.
            If CurrentResolution <= 120 Then
                CanvasSize.Height = (TopQuietAreaPixels * 2) + (HexHeightPixels / 2) + ((ModuleHeight_YPixels + VerticalSpacePixels) * (34))
            Else
                CanvasSize.Height = (TopQuietAreaPixels * 2) + (HexHeightPixels / 2) + ((ModuleHeight_YPixels + VerticalSpacePixels) * (33))
            End If

            ' Width covers 30 hexagons, 29 gaps and both side quiet areas; at 300 dpi that is
            ' 10·30 + 2·10 = 320 plus the gaps.
            CanvasSize.Width = (HexWidthPixels * 30) + (SideQuietAreaPixels * 2) + (HorizontalSpacePixels * 29)
        ElseIf grfx.PageUnit = GraphicsUnit.Inch Then

            ' Inch pages multiply the millimetre values by the resolution without the /25
            ' conversion; from 203 dpi the width is rounded and both gaps are forced to 1.
            If CurrentResolution >= 203 Then
                HexWidthPixels = CInt(HexWidthMM * CurrentResolution)
            Else
                HexWidthPixels = CInt(Fix(HexWidthMM * CurrentResolution))
            End If
            HexHeightPixels = CInt(Fix(HexHeightMM * CurrentResolution))
            ModuleHeight_YPixels = CInt(Fix(ModuleHeight_YMM * CurrentResolution))
            MaxicodeHeightPixels = CInt(Fix(MaxicodeHeightMM * CurrentResolution))
            SideQuietAreaPixels = HexWidthPixels
            TopQuietAreaPixels = ModuleHeight_YPixels
            HorizontalSpacePixels = CInt(Fix(HorizontalSpaceMM * CurrentResolution))
            VerticalSpacePixels = CInt(Fix(VerticalSpaceMM * CurrentResolution))
            If CurrentResolution >= 203 Then
                HorizontalSpacePixels = 1
                VerticalSpacePixels = 1
            End If

            If HexWidthPixels < 1 Then HexWidthPixels = 1
            If SideQuietAreaPixels < 1 Then SideQuietAreaPixels = 1
            If HexHeightPixels < 1 Then HexHeightPixels = 1
            If MaxicodeHeightPixels < 1 Then MaxicodeHeightPixels = 1
            If TopQuietAreaPixels < 1 Then TopQuietAreaPixels = 1
            If VerticalSpacePixels < 1 AndAlso CurrentResolution <= 120 Then VerticalSpacePixels = 1

            CanvasSize.Height = (TopQuietAreaPixels * 2) + (HexHeightPixels / 2) + ((ModuleHeight_YPixels + VerticalSpacePixels) * (33))
            CanvasSize.Width = (HexWidthPixels * 30) + (SideQuietAreaPixels * 2) + (HorizontalSpacePixels * 29)
        ElseIf grfx.PageUnit = GraphicsUnit.Millimeter Then
            HexWidthPixels = HexWidthMM
            HexHeightPixels = HexHeightMM
            ModuleHeight_YPixels = ModuleHeight_YMM
            MaxicodeHeightPixels = MaxicodeHeightMM
            SideQuietAreaPixels = HexWidthPixels
            TopQuietAreaPixels = ModuleHeight_YPixels
            HorizontalSpacePixels = HorizontalSpaceMM
            VerticalSpacePixels = VerticalSpaceMM
            CanvasSize.Height = (TopQuietAreaPixels * 2) + (HexHeightPixels / 2) + ((ModuleHeight_YPixels + VerticalSpacePixels) * (33))
            CanvasSize.Width = (HexWidthPixels * 30) + (SideQuietAreaPixels * 2) + (HorizontalSpacePixels * 29)
        End If

        ' Caption gaps are scaled by the resolution on every page unit. They are added, with the
        ' caption heights, only for non-empty captions, and the width stays as is because captions
        ' span the canvas width.
        captionTopSpacePixels = CInt(Fix(captionTopSpace * CurrentResolution))
        captionBottomSpacePixels = CInt(Fix(captionBottomSpace * CurrentResolution))

        If captionTopSpacePixels < 0 Then captionTopSpacePixels = 0
        If captionBottomSpacePixels < 0 Then captionBottomSpacePixels = 0

        If captionAbove <> "" Then CanvasSize.Height += CaptionTextFontHeightAbove + captionTopSpacePixels
        If captionBelow <> "" Then CanvasSize.Height += CaptionTextFontHeightBelow + captionBottomSpacePixels

    End Sub

    ''' <summary>
    ''' Measures from the origin with typographic formatting, which leaves out the padding that
    ''' plain MeasureString adds.
    ''' </summary>
    Private Function getStringSize(ByVal grfx As Graphics, ByVal StrToMeasure As String, ByVal StrFont As Font) As SizeF
        Dim fmt As StringFormat = StringFormat.GenericTypographic
        Dim fmtPoint As New PointF(0, 0)
        Return grfx.MeasureString(StrToMeasure, StrFont, fmtPoint, fmt)
    End Function

#End Region

#Region "GLOBAL VARIABLES"

    ''' <summary>
    ''' Millimetre sizes from SetMeasurements, fixed by L and the page unit and independent of
    ''' resolution.
    ''' </summary>
    Private HexWidthMM As Single
    Private HexHeightMM As Single
    Private ModuleHeight_YMM As Single
    Private MaxicodeHeightMM As Single
    Private TopQuietAreaMM As Single
    Private SideQuietAreaMM As Single
    Private HorizontalSpaceMM As Single
    Private VerticalSpaceMM As Single
    ''' <summary>
    ''' Sizes in the current page unit, which are pixels only on pixel pages; they are recomputed
    ''' per render and read by the drawing methods.
    ''' </summary>
    Private HexWidthPixels As Single
    Private HexHeightPixels As Single
    Private ModuleHeight_YPixels As Single
    Private MaxicodeHeightPixels As Single
    Private HorizontalSpacePixels As Single
    Private VerticalSpacePixels As Single
    ''' <summary>
    ''' Symbol centre without offsets, written by DrawMaxicodeLayout and read by DrawFinderPattern.
    ''' </summary>
    Private CenterXPos As Single
    Private CenterYPos As Single
    ''' <summary>
    ''' The last 1-bit image produced by OneBitPerPixel.
    ''' </summary>
    Private bm As Bitmap

#End Region

End Class

End Namespace
