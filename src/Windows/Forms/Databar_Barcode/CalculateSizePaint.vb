Option Explicit On
Imports System.Drawing.Drawing2D

Namespace Windows.Forms.Databar_Barcode
    ''' <summary>
    ''' Sizes and paints the rows produced by DatabarEncoder. Centimetre settings become pixel sizes
    ''' at the resolution painted, then the symbol, its human readable text and the captions are
    ''' drawn and the whole is rotated.
    ''' </summary>
    Public Class CalculateSizePaint
        Inherits DatabarEncoder

        ''' <summary>
        ''' Its appendDemo result on the human readable text becomes textToDraw in
        ''' CalculateCanvasSize, so whatever it adds is measured and drawn with that text.
        ''' </summary>
        Friend appDemo As New AppendDemo
        ''' <summary>
        ''' Added to every drawn position in PaintAll, DrawText and DrawErrorText, and to the
        ''' background fill, so the drawing can be placed anywhere on the target before rotation is
        ''' applied.
        ''' </summary>
        Friend mXOffset As Single = 0
        Friend mYOffset As Single = 0
        ''' <summary>
        ''' Chooses the transform in RotateTheImage and whether RotatedSize swaps width and height.
        ''' </summary>
        Friend rotationAngle As Databar.RotationAngles = Databar.RotationAngles.Zero_Degrees
        Friend backgroundColor As Color = Color.White
        Friend barColor As Color = Color.Black
        Friend textColor As Color = Color.Black
        ''' <summary>
        ''' Source fonts only: ScaledFont makes resolution-sized copies for drawing, and
        ''' captionFontBelow also serves for error text.
        ''' </summary>
        Friend captionFontAbove As Font = New Font("Arial", 9, GraphicsUnit.Pixel)
        Friend captionFontBelow As Font = New Font("Arial", 9, GraphicsUnit.Pixel)
        ''' <summary>
        ''' An empty caption takes no height and is not drawn.
        ''' </summary>
        Friend captionAbove As String = ""
        Friend captionBelow As String = ""
        Friend captionTopColor As Color = Color.Black
        Friend captionBottomColor As Color = Color.Black
        Friend captionTopAlignment As StringAlignment = StringAlignment.Center
        Friend captionBottomAlignment As StringAlignment = StringAlignment.Center
        Friend showText As Boolean = True
        Friend textOnTop As Boolean = False
        ''' <summary>
        ''' When True, stretching rows keep their own HeightX in modules instead of sharing
        ''' barHeightPixels.
        ''' </summary>
        Friend suggestedHeight As Boolean = False
        ''' <summary>
        ''' Unrotated size of the drawing in pixels, set by CalculateCanvasSize, by DrawErrorText,
        ''' or to 1 by 1 when there are no rows; RotateTheImage and RotatedSize read it, so it must
        ''' be set before either.
        ''' </summary>
        Friend CanvasSize As SizeF

        ''' <summary>
        ''' Left and top margins are applied on both sides of the canvas.
        ''' </summary>
        Friend leftMarginCM As Single = 0.2F
        Friend topMarginCM As Single = 0.2F
        Friend captionTopSpace As Single = 0.1F
        Friend captionBottomSpace As Single = 0.1F
        Friend textMarginCM As Single = 0.1F
        Friend barHeightCM As Single = 1.0F
        ''' <summary>
        ''' Width of one module in centimetres.
        ''' </summary>
        Friend X_Dimension As Single = 0.03F

        ' Sizes in pixels at the resolution being painted.
        Private xPixels, leftMarginPixels, topMarginPixels, textMarginPixels As Single
        Private captionTopSpacePixels, captionBottomSpacePixels, barHeightPixels As Single
        Private fontAbove, fontBelow, fontText As Font
        Private heightAbove, heightBelow, heightText As Single
        Private textToDraw As String = ""

        ''' <summary>
        ''' At 300 dpi pixelsPerCM is about 118.11, so the 0.03 cm module becomes 3.54, rounded to 4
        ''' pixels, and the 0.2 cm margin 23.6, rounded to 24.
        ''' </summary>
        Friend Sub CalculateSizesPixels(ByVal pixelsPerCM As Single)
            ' At 96 dpi the module is 1.13, rounded to 1; the floor of 1 keeps bars visible at
            ' very low resolutions.
            xPixels = Math.Max(1.0F, CSng(Math.Round(X_Dimension * pixelsPerCM)))
            leftMarginPixels = CSng(Math.Round(leftMarginCM * pixelsPerCM))
            topMarginPixels = CSng(Math.Round(topMarginCM * pixelsPerCM))
            textMarginPixels = CSng(Math.Round(textMarginCM * pixelsPerCM))
            captionTopSpacePixels = CSng(Math.Round(captionTopSpace * pixelsPerCM))
            captionBottomSpacePixels = CSng(Math.Round(captionBottomSpace * pixelsPerCM))
            barHeightPixels = CSng(Math.Round(barHeightCM * pixelsPerCM))
        End Sub

        ''' <summary>A font sized in points (or pixels at 96 dpi) scaled to the resolution.</summary>
        Private Shared Function ScaledFont(ByVal f As Font, ByVal dpi As Single) As Font
            ' At 300 dpi a 9-pixel font becomes 9*300/96 = 28.125 pixels and a 9-point font
            ' 9*300/72 = 37.5 pixels; the new font belongs to the caller.
            Dim px As Single = If(f.Unit = GraphicsUnit.Pixel, f.Size * dpi / 96.0F, f.SizeInPoints * dpi / 72.0F)
            Return New Font(f.FontFamily, Math.Max(1.0F, px), f.Style, GraphicsUnit.Pixel)
        End Function

        ''' <summary>Pixel heights of the rows, the linear rows following the bar height when asked.</summary>
        Private Function RowHeights() As Single()
            ' Stretching rows share barHeightPixels in proportion to HeightX: with 120 pixels and
            ' rows of HeightX 1 and 2, they get 40 and 80. Each is at least one module high; other
            ' rows are HeightX modules high.
            Dim h(EncodedRows.Count - 1) As Single
            Dim fixedSum As Single = 0, stretchX As Single = 0
            For Each r As SymbolRow In EncodedRows
                If r.Stretch Then stretchX += r.HeightX Else fixedSum += r.HeightX * xPixels
            Next
            For i As Integer = 0 To EncodedRows.Count - 1
                Dim r As SymbolRow = EncodedRows(i)
                If r.Stretch AndAlso Not suggestedHeight AndAlso stretchX > 0 Then
                    h(i) = Math.Max(xPixels, CSng(Math.Round(barHeightPixels * r.HeightX / stretchX)))
                Else
                    h(i) = r.HeightX * xPixels
                End If
            Next
            Return h
        End Function

        ''' <summary>
        ''' Every row is drawn from the same left edge, so a shorter row lines up on the left of the
        ''' widest one.
        ''' </summary>
        Private Function SymbolWidthModules() As Integer
            Dim w As Integer = 0
            For Each r As SymbolRow In EncodedRows
                w = Math.Max(w, r.Modules.Length)
            Next
            Return w
        End Function

        ''' <summary>
        ''' The previous scaled fonts are disposed before new ones are made, so the fields hold only
        ''' those for the latest resolution.
        ''' </summary>
        Friend Sub CalculateCanvasSize(ByVal grfx As Graphics, ByVal dpi As Single)
            If fontAbove IsNot Nothing Then fontAbove.Dispose()
            If fontBelow IsNot Nothing Then fontBelow.Dispose()
            If fontText IsNot Nothing Then fontText.Dispose()
            fontAbove = ScaledFont(captionFontAbove, dpi)
            fontBelow = ScaledFont(captionFontBelow, dpi)
            fontText = ScaledFont(Me.Font, dpi)
            ' The DEMO mark goes with the human readable text and shows even when the text is off.
            textToDraw = appDemo.appendDemo(If(showText, HRText, "")).TrimEnd(ControlChars.Cr, ControlChars.Lf)
            ' Each text band is its measured height plus its spacing, or zero when its text is
            ' empty.
            heightAbove = If(captionAbove <> "", grfx.MeasureString(captionAbove, fontAbove).Height + captionTopSpacePixels, 0)
            heightBelow = If(captionBelow <> "", grfx.MeasureString(captionBelow, fontBelow).Height + captionBottomSpacePixels, 0)
            heightText = If(textToDraw <> "", grfx.MeasureString(textToDraw, fontText).Height + textMarginPixels, 0)
            Dim symbolHeight As Single = 0
            For Each h As Single In RowHeights()
                symbolHeight += h
            Next
            ' The canvas is as wide as the widest of symbol and texts: 100 modules at 4 pixels
            ' give 400, plus 24-pixel margins each side, 448.
            Dim w As Single = SymbolWidthModules() * xPixels
            For Each t As KeyValuePair(Of String, Font) In New KeyValuePair(Of String, Font)() {
                New KeyValuePair(Of String, Font)(captionAbove, fontAbove), New KeyValuePair(Of String, Font)(captionBelow, fontBelow),
                New KeyValuePair(Of String, Font)(textToDraw, fontText)}
                If t.Key <> "" Then w = Math.Max(w, grfx.MeasureString(t.Key, t.Value).Width)
            Next
            CanvasSize = New SizeF(CSng(Math.Ceiling(w + 2 * leftMarginPixels)), CSng(Math.Ceiling(symbolHeight + heightAbove + heightBelow + heightText + 2 * topMarginPixels)))
        End Sub

        ''' <summary>
        ''' Encodes the data, then draws everything at the given resolution, offset by mXOffset and
        ''' mYOffset. An error in the data is drawn as its description.
        ''' </summary>
        Friend Sub PaintAll(ByVal grfx As Graphics, ByVal dpi As Single, ByVal clear As Boolean)
            ' EncodeData runs first, then sizes in pixels; dpi/2.54 turns pixels per inch into
            ' pixels per centimetre.
            EncodeData()
            CalculateSizesPixels(dpi / 2.54F)
            ' On a data error only the description is drawn; DrawErrorText sets CanvasSize, and
            ' there is no rotation or background.
            If mDataErrors.ErrorNumber <> 0 Then
                DrawErrorText(grfx, mDataErrors.ErrorDescription, dpi)
                Return
            End If
            If EncodedRows.Count = 0 Then
                CanvasSize = New SizeF(1, 1)
                Return
            End If
            ' CanvasSize must be known before RotateTheImage, which translates by it.
            CalculateCanvasSize(grfx, dpi)
            RotateTheImage(grfx)
            ' Without clear, or with a transparent background, the target's own pixels stay under
            ' the drawing.
            If clear AndAlso backgroundColor <> Color.Transparent Then
                Using b As New SolidBrush(backgroundColor)
                    grfx.FillRectangle(b, mXOffset, mYOffset, CanvasSize.Width, CanvasSize.Height)
                End Using
            End If
            Dim y As Single = mYOffset + topMarginPixels
            Dim symbolWidth As Single = SymbolWidthModules() * xPixels
            ' Centres the symbol to a whole pixel: a 448 canvas and a 400 symbol give x0 =
            ' mXOffset + 24.
            Dim x0 As Single = mXOffset + CSng(Math.Round((CanvasSize.Width - symbolWidth) / 2))
            ' Bands go top to bottom: caption above, text if on top, rows, text below, caption
            ' below; heightAbove already includes the space under the caption.
            If captionAbove <> "" Then
                DrawText(grfx, captionAbove, fontAbove, captionTopColor, captionTopAlignment, y)
                y += heightAbove
            End If
            If textOnTop AndAlso textToDraw <> "" Then
                DrawText(grfx, textToDraw, fontText, textColor, StringAlignment.Center, y)
                y += heightText
            End If
            Dim heights() As Single = RowHeights()
            Using bar As New SolidBrush(barColor)
                For i As Integer = 0 To EncodedRows.Count - 1
                    Dim m As String = EncodedRows(i).Modules
                    Dim j As Integer = 0
                    ' Each run of consecutive 1 modules is filled as one rectangle: in 0111001 one
                    ' rectangle covers modules 1 to 3 and one covers module 6; any other character
                    ' leaves the background.
                    While j < m.Length
                        If m(j) = "1"c Then
                            Dim k As Integer = j
                            While k < m.Length AndAlso m(k) = "1"c
                                k += 1
                            End While
                            grfx.FillRectangle(bar, x0 + j * xPixels, y, (k - j) * xPixels, heights(i))
                            j = k
                        Else
                            j += 1
                        End If
                    End While
                    y += heights(i)
                Next
            End Using
            If Not textOnTop AndAlso textToDraw <> "" Then
                ' The margin goes above text drawn below the symbol; heightText already includes
                ' it, so y then reaches the bottom of the text.
                DrawText(grfx, textToDraw, fontText, textColor, StringAlignment.Center, y + textMarginPixels)
                y += heightText
            End If
            If captionBelow <> "" Then
                DrawText(grfx, captionBelow, fontBelow, captionBottomColor, captionBottomAlignment, y + captionBottomSpacePixels)
            End If
        End Sub

        ''' <summary>
        ''' The layout rectangle spans the whole canvas width from mXOffset, so Near, Center and Far
        ''' align a text to the canvas rather than to the symbol.
        ''' </summary>
        Private Sub DrawText(ByVal grfx As Graphics, ByVal text As String, ByVal f As Font, ByVal c As Color, ByVal align As StringAlignment, ByVal y As Single)
            Using b As New SolidBrush(c), sf As New StringFormat()
                sf.Alignment = align
                grfx.DrawString(text, f, b, New RectangleF(mXOffset, y, CanvasSize.Width, grfx.MeasureString(text, f).Height + 1), sf)
            End Using
        End Sub

        ''' <summary>
        ''' The description is drawn at the offset in the below caption font and the bar colour, and
        ''' CanvasSize becomes its measured size rounded up, so RotatedSize reports the text's
        ''' extent.
        ''' </summary>
        Friend Sub DrawErrorText(ByVal grfx As Graphics, ByVal text As String, ByVal dpi As Single)
            Using f As Font = ScaledFont(captionFontBelow, dpi), b As New SolidBrush(barColor)
                Dim s As SizeF = grfx.MeasureString(text, f)
                CanvasSize = New SizeF(CSng(Math.Ceiling(s.Width)), CSng(Math.Ceiling(s.Height)))
                grfx.DrawString(text, f, b, mXOffset, mYOffset)
            End Using
        End Sub

        ''' <summary>Turns the drawing so that the rotated canvas starts at the origin.</summary>
        Friend Sub RotateTheImage(ByVal grfx As Graphics)
            ' The rotation is applied before the translation: at 90 degrees a point (x, y) goes to
            ' (Height - y, x), so a Width by Height canvas fills Height by Width from the origin;
            ' at 270 it goes to (y, Width - x).
            Select Case rotationAngle
                Case Databar.RotationAngles.Ninety_Degrees
                    grfx.TranslateTransform(CanvasSize.Height, 0)
                    grfx.RotateTransform(90)
                Case Databar.RotationAngles.One_Hundred_Eighty_Degrees
                    grfx.TranslateTransform(CanvasSize.Width, CanvasSize.Height)
                    grfx.RotateTransform(180)
                Case Databar.RotationAngles.Two_Hundred_Seventy_Degrees
                    grfx.TranslateTransform(0, CanvasSize.Width)
                    grfx.RotateTransform(270)
            End Select
        End Sub

        ''' <summary>Width and height of the drawing once rotated.</summary>
        Friend Function RotatedSize() As Size
            ' Quarter turns swap the sides; both are rounded up to whole pixels.
            If rotationAngle = Databar.RotationAngles.Ninety_Degrees OrElse rotationAngle = Databar.RotationAngles.Two_Hundred_Seventy_Degrees Then
                Return New Size(CInt(Math.Ceiling(CanvasSize.Height)), CInt(Math.Ceiling(CanvasSize.Width)))
            End If
            Return New Size(CInt(Math.Ceiling(CanvasSize.Width)), CInt(Math.Ceiling(CanvasSize.Height)))
        End Function

        ''' <summary>Overridden by the control: fills EncodedRows and HRText from its settings.</summary>
        Friend Overridable Sub EncodeData()
        End Sub
    End Class
End Namespace
