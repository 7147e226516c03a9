Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Namespace Windows.Forms.DataMatrixBarcode
    Public Class CalculateSizePaint : Inherits DataMatrixEncoder
        ''' <summary>
        ''' Only the name and style of this font are used; the stamp's size is computed in
        ''' PaintDemo.
        ''' </summary>
        Friend DemoFont As Font = New Font("Arial", 10, GraphicsUnit.Pixel)
        Private bm As Bitmap

#Region "Global Variables"
        Friend DemoText As String = "DEMO"
        Friend mXOffset As Single = 0
        Friend mYOffset As Single = 0
        Friend IMBTextXCoord As Single = 0
        Friend oneBitPerPixelImage As Boolean = False
        Friend rotationAngle As RotationAngles = RotationAngles.Zero_Degrees
        Friend backgroundColor As Color = Color.White
        Friend barColor As Color = Color.Black
        Friend CaptionTextFontHeightAbove As Single = 0
        Friend CaptionTextFontHeightBelow As Single = 0
        Friend captionFontAbove As Font = New Font("Arial", 10, GraphicsUnit.Pixel)
        Friend captionFontBelow As Font = New Font("Arial", 10, GraphicsUnit.Pixel)
        Friend XCoordForBar As Single = 0
        Friend captionAbove As String = ""
        Friend captionBelow As String = ""
        Friend CanvasSize As New CanvasSizes()
        Friend captionTopSpacePixels As Single = 0
        Friend captionBottomSpacePixels As Single = 0
        Friend captionTopColor As Color = Color.Black
        Friend captionBottomColor As Color = Color.Black
        Friend captionTopAlignment As StringAlignment = StringAlignment.Center
        Friend captionBottomAlignment As StringAlignment = StringAlignment.Center
        Friend topMarginPixels As Single = 0
        Friend leftMarginPixels As Single = 0
        Friend XDimensionPixels As Single = 0
        Private actualCaptionFontAbove As Font = Nothing
        Private actualCaptionFontBelow As Font = Nothing
#End Region

#Region "CalcSize1"

#Region "Global Properties"

#Region "Margins"

        'Below are the private variables for the Margin values
        Private leftMarginCM As Single = 0.2
        Private topMarginCM As Single = 0.2

#Region "Top Margin in CM"
        'Public accessors for the top margin value in CM
        Friend Property inTopMarginCM() As Single
            Get
                inTopMarginCM = getDeci(topMarginCM, 1000, 1000)
            End Get

            Set(ByVal Value As Single)
                ' The margins have no range check here; negative values are clamped to 0 when
                ' converted to pixels.
                topMarginCM = Value
            End Set
        End Property
#End Region

#Region "LeftMarginCM"
        'Public accessors for the left margin value in CM
        Friend Property inLeftMarginCM() As Single
            Get
                inLeftMarginCM = getDeci(leftMarginCM, 1000, 1000)
            End Get

            Set(ByVal Value As Single)
                leftMarginCM = Value
            End Set
        End Property
#End Region
#End Region

#Region "X_Dimension"
        'Private variable for the X_Dimension in CM
        Private X_Dimension As Single = 0.06 'Initialize with X_Dimension of .06 CM
        'Private variable for the Xdimension in Mils
        Private X_Dimension_Mils As Single = X_Dimension / 0.00254F

#Region "Xdimension MILS"
        'Public accessors for the X_Dimension in Mils
        Friend Property inXDimensionMILS() As Single
            Get
                inXDimensionMILS = getDeci(X_Dimension_Mils, 10000, 10000)
            End Get

            Set(ByVal Value As Single)
                Dim vltDim As Single = X_Dimension_Mils

                ' Values below 1 mil are ignored and the previous value is kept. One mil is
                ' 0.00254 cm, so 30 mils is 0.0762 cm.
                If Value >= 1 Then
                    X_Dimension_Mils = Value 'Set the value of the X_Dimension in mils
                    X_Dimension = Value * 0.00254F 'Set the X_Dimension in CM
                Else
                    X_Dimension_Mils = vltDim
                    X_Dimension = X_Dimension_Mils * 0.00254F
                End If
            End Set
        End Property
#End Region

#Region "X_Dimension CM"
        'Public accessors for the X_Dimension value
        Friend Property inXDimensionCM() As Single

            Get
                inXDimensionCM = getDeci(X_Dimension, 10000, 10000)
            End Get

            Set(ByVal Value As Single)
                Dim vltDim As Single = X_Dimension
                ' Values below 0.0001 cm are ignored. For example, 0.0254 cm is stored as 10 mils.
                If Value >= .0001 Then
                    X_Dimension = Value 'Set the value of the Xdimension in CM
                    X_Dimension_Mils = Value / 0.00254F 'Set the X_Dimension in mils
                Else
                    X_Dimension = vltDim
                    X_Dimension_Mils = X_Dimension / 0.00254F
                End If

            End Set
        End Property
#End Region

#End Region

#Region "Caption"
#Region "CaptionBottomSpace"
        'Private variable for the bottom space of the caption
        Private captionBottomSpace As Single = 0.1
        'Public accessors for the bottom space of the small text caption
        Friend Property inCaptionBottomSpace() As Single
            Get
                inCaptionBottomSpace = getDeci(captionBottomSpace, 100, 100)
            End Get

            Set(ByVal Value As Single)
                Dim vltSpace As Single = captionBottomSpace

                ' Only values from 0 to 3.0 cm inclusive are accepted; any other value is silently
                ' ignored.
                If Value >= 0 AndAlso Value <= 3.0 Then
                    captionBottomSpace = Value
                Else
                    captionBottomSpace = vltSpace
                End If

            End Set
        End Property
#End Region

#Region "CaptionTopSpace"
        'Private variable for the top space of the caption
        Private captionTopSpace As Single = 0.1
        'Public accessors for the top space of the small text caption
        Friend Property inCaptionTopSpace() As Single
            Get
                inCaptionTopSpace = getDeci(captionTopSpace, 100, 100)
            End Get

            Set(ByVal Value As Single)
                Dim vltSpace As Single = captionTopSpace

                If Value >= 0 AndAlso Value <= 3.0 Then
                    captionTopSpace = Value
                Else
                    captionTopSpace = vltSpace
                End If

            End Set
        End Property
#End Region
#End Region

#End Region


#Region "Calculation Code"


#Region "CalculateSizesPixels"
        Friend Sub CalculateSizesPixels(ByVal PixelResolution As Single)
            Dim vltSize As Single

            'Calculate the captionTopSpace value in Pixels
            captionTopSpacePixels = Math.Round(captionTopSpace * PixelResolution, 0)

            If captionTopSpacePixels < 0 Then
                captionTopSpacePixels = 0
            End If

            'Calculate the captionBottomSpace value in Pixels
            captionBottomSpacePixels = Math.Round(captionBottomSpace * PixelResolution, 0)

            If captionBottomSpacePixels < 0 Then
                captionBottomSpacePixels = 0
            End If

            vltSize = X_Dimension * PixelResolution 'Calculate X_Dimension into pixels
            XDimensionPixels = Math.Round(vltSize, 0) 'Round the value for X_Dimension

            ' A module narrower than one pixel would disappear, so the X dimension is never less
            ' than 1 pixel.
            If XDimensionPixels < 1 Then
                XDimensionPixels = 1 'Ensure the xDimension is at least 1 pixel
            End If

            topMarginPixels = Math.Round(topMarginCM * PixelResolution, 0) 'Calculate topMargin into pixels
            If topMarginPixels < 0 Then 'make sure margins aren't less than zero
                topMarginPixels = 0
            End If

            leftMarginPixels = Math.Round(leftMarginCM * PixelResolution, 0) 'Calculate leftMargin into pixels
            If leftMarginPixels < 0 Then 'Make sure margin isn't less than zero
                leftMarginPixels = 0
            End If

        End Sub
#End Region

#Region "CalculateSizesInches"
        ''' <summary>
        ''' These fields keep their Pixels names but hold inches here. Nothing is rounded, and the 1
        ''' pixel minimum does not apply.
        ''' </summary>
        Friend Sub CalculateSizesInches()

            'Calculate caption spaces into inches
            captionTopSpacePixels = captionTopSpace / 2.54F 'Calculate the caption top space into inches
            captionBottomSpacePixels = captionBottomSpace / 2.54F 'Calculate the caption bottom space into inches

            XDimensionPixels = X_Dimension / 2.54F 'Calculate the Xdimension into inches

            topMarginPixels = topMarginCM / 2.54F 'Calculate the top margin into inches

            leftMarginPixels = leftMarginCM / 2.54F 'Calculate the left margin into inches

        End Sub
#End Region

#Region "Private Function to return CaptionHeight"
        Private Function getCaptionAboveHeight() As Single
            'If the caption above is actually something, we need to add additional space for it
            If captionAbove.Length > 0 Then
                ' An empty caption takes no vertical space.
                getCaptionAboveHeight = CaptionTextFontHeightAbove + captionTopSpacePixels
            Else
                getCaptionAboveHeight = 0.0
            End If
        End Function
#End Region

#Region "OneBitpPerPixel"
        Friend Function OneBitPerPixel(ByVal bmpPicture As Bitmap) As Bitmap
            Dim mySource As Bitmap = bmpPicture
            Dim myTemp As Bitmap
            Dim myGraphic As Graphics
            Dim bmData As BitmapData
            Dim bmData1 As BitmapData
            Dim iXTraverse As Integer
            Dim iYTraverse As Integer

            ' Any other format is redrawn into 32bpp premultiplied ARGB, so every pixel is exactly
            ' 4 bytes in B, G, R, A order. The bitmap that was passed in is disposed in either
            ' case, so the caller must not use it afterwards.
            If mySource.PixelFormat <> PixelFormat.Format32bppPArgb Then
                myTemp = New Bitmap(mySource.Width, mySource.Height, PixelFormat.Format32bppPArgb)
                myGraphic = Graphics.FromImage(myTemp)
                myGraphic.DrawImage(mySource, New Rectangle(0, 0, mySource.Width, mySource.Height), _
                    0, 0, mySource.Width, mySource.Height, GraphicsUnit.Pixel)
                mySource.Dispose()
                myGraphic.Dispose()
                mySource = myTemp
            End If

            bmpPicture = mySource

            bmData = mySource.LockBits(New Rectangle(0, 0, mySource.Width, mySource.Height), _
                ImageLockMode.ReadOnly, mySource.PixelFormat)

            ' A new 1bpp bitmap starts with every bit at zero, so only pixels brighter than 0.5
            ' are set to palette index 1. Each call replaces the bitmap held in bm.
            bm = New Bitmap(bmpPicture.Width, bmpPicture.Height, PixelFormat.Format1bppIndexed)

            bmData1 = bm.LockBits(New Rectangle(0, 0, bm.Width, bm.Height), ImageLockMode.ReadWrite, _
                    PixelFormat.Format1bppIndexed)

            Dim dt1 As DateTime = DateTime.Now

            For iYTraverse = 0 To mySource.Height - 1
                For iXTraverse = 0 To mySource.Width - 1
                    ' Offsets +2, +1 and +0 are red, green and blue. Because the values are
                    ' premultiplied, partly transparent pixels read darker than their colour, and
                    ' fully transparent pixels read as black.
                    Dim iIndex As Integer = iYTraverse * bmData.Stride + iXTraverse * 4

                    Dim R As Integer = Marshal.ReadByte(bmData.Scan0, iIndex + 2)
                    Dim G As Integer = Marshal.ReadByte(bmData.Scan0, iIndex + 1)
                    Dim B As Integer = Marshal.ReadByte(bmData.Scan0, iIndex)
                    Dim col As Color = Color.FromArgb(R, G, B)

                    If col.GetBrightness > 0.5 Then
                        'white
                        SetIndexedPixel(iXTraverse, iYTraverse, bmData1, True)
                    End If
                Next
            Next

            bm.UnlockBits(bmData1)
            mySource.UnlockBits(bmData)
            mySource.Dispose()          ' the PArgb copy, or the PArgb input itself

            Return bm
        End Function
#End Region

#Region "SetIndexedPixel"
        Protected Sub SetIndexedPixel(ByVal x As Integer, ByVal y As Integer, ByVal bmd As BitmapData, ByVal pixel As Boolean)
            ' In a 1bpp row each byte holds eight pixels. The row offset uses Stride because rows
            ' can be padded past Width/8. For example, x = 10 selects byte 1 of the row.
            Dim index As Integer = y * bmd.Stride + (x >> 3)
            Dim p As Byte = Marshal.ReadByte(bmd.Scan0, index)
            ' The most significant bit is the leftmost pixel. For example, x = 10 gives x And 7 =
            ' 2, so the mask is &H20.
            Dim mask As Byte = CType(&H80 >> (x And &H7), Byte)
            If pixel = True Then
                p = p Or mask
            Else
                ' Xor with &HFF inverts the mask, so this clears only this pixel's bit and leaves
                ' the other seven unchanged.
                p = p And (mask Xor CType(&HFF, Byte))
            End If
            Marshal.WriteByte(bmd.Scan0, index, p)
        End Sub
#End Region

#Region "GetFontDecentInPixels"
        Friend Function GetFontDecentInPixels(ByVal FontToCheck As Font) As Integer
            Dim cellDescent As Integer = FontToCheck.FontFamily.GetCellDescent(FontStyle.Regular)
            ' The descent in design units is scaled by Size over em height, then truncated. For
            ' example, size 20, descent 400 and em 2048 give 3.9, which becomes 3.
            Return CInt(Fix(FontToCheck.Size * cellDescent / FontToCheck.FontFamily.GetEmHeight(FontStyle.Regular)))
        End Function
#End Region

#Region "GetFontHeightPixels"
        Friend Function GetFontHeightPixels(ByVal inFont As Font, ByVal res As Single) As Integer
            Return CInt(Fix(inFont.GetHeight(res))) + GetFontDecentInPixels(inFont)
        End Function
#End Region

#Region "SetCaptionFont"
        Friend Sub SetCaptionFont(ByVal grfx As System.Drawing.Graphics, ByVal fltResolution As Single)

#Region "Setting Caption font"

            ' The previous font is disposed before it is replaced, so repeated calls do not keep
            ' old font handles alive.
            If actualCaptionFontAbove IsNot Nothing Then
                actualCaptionFontAbove.Dispose()
            End If

#Region "Setting Font Above"

            'If this is not being displayed on a printer we'll need to convert the font height to 96 dpi
            If grfx.PageUnit <> GraphicsUnit.Inch Then

                'Adjust the size to actual pixels
                Dim fontPtSize As Single
                'This area will set the size of the new font if we measure in pixels
                'Capture the font size
                Dim origMultiplier As Single
                Dim dpiAdjustment As Single
                Dim newMultiplier As Single
                Dim newFontPtSize As Integer

                fontPtSize = CaptionFontAbove.Size

                'Get the original multiplier
                origMultiplier = 72 / fontPtSize

                dpiAdjustment = fltResolution / 96

                ' Resolutions below 96 dpi never shrink the font; they are treated as 96.
                If dpiAdjustment < 1 Then
                    dpiAdjustment = 1
                End If

                ' This equals size * 96 / 72 * dpiAdjustment, so the font's Size is treated as
                ' points whatever its Unit is. For example, size 10 at 300 dpi gives 13.33 * 3.125
                ' = 41.67, which truncates to a 41 pixel font.
                newMultiplier = 96 / origMultiplier * dpiAdjustment
                'Calculate the new font size
                newFontPtSize = CInt(Fix(newMultiplier))

                ' If a font cannot be created from the caption font's name and style, Arial at the
                ' same pixel size is used instead.
                Try
                    actualCaptionFontAbove = New Font(captionFontAbove.Name, newFontPtSize, captionFontAbove.Style, GraphicsUnit.Pixel)
                Catch ex As Exception
                    actualCaptionFontAbove = New Font("Arial", newFontPtSize, GraphicsUnit.Pixel)
                End Try
                'This area will set the size of the new font if we measure in inches
            Else

                Try
                    actualCaptionFontAbove = New Font(captionFontAbove.Name, captionFontAbove.Size, captionFontAbove.Style)
                Catch ex As Exception
                    actualCaptionFontAbove = New Font("Arial", 10)
                End Try

            End If

            'Setting Caption Text Height
            If grfx.PageUnit = GraphicsUnit.Pixel Then
                ' In pixel mode the height is the truncated line height plus the descent, which
                ' leaves extra room below the text.
                CaptionTextFontHeightAbove = CInt(Fix(actualCaptionFontAbove.GetHeight(fltResolution)))
                CaptionTextFontHeightAbove += GetFontDecentInPixels(actualCaptionFontAbove)
            Else
                'Get cell height
                Dim intLineSpacing As Single
                'Capture EMheight
                Dim intEMHeight As Single
                Dim numerator As Single
                intLineSpacing = captionFontAbove.FontFamily.GetLineSpacing(captionFontAbove.Style)
                intEMHeight = captionFontAbove.FontFamily.GetEmHeight(captionFontAbove.Style)

                numerator = captionFontAbove.Size

                ' Line spacing and em height are in design units, so this yields inches with Size
                ' taken as points. For example, size 12, spacing 2400 and em 2048 give 12 / 72 /
                ' 2048 * 2400 = 0.195 in.
                CaptionTextFontHeightAbove = intLineSpacing * (numerator / 72 / intEMHeight)

            End If

#End Region

#Region "Setting Font Below"

            If actualCaptionFontBelow IsNot Nothing Then
                actualCaptionFontBelow.Dispose()
            End If

            'If this is not being displayed on a printer we'll need to convert the font height to 96 dpi
            If grfx.PageUnit <> GraphicsUnit.Inch Then

                'Adjust the size to actual pixels
                Dim fontPtSize As Single
                'This area will set the size of the new font if we measure in pixels
                'Capture the font size
                Dim origMultiplier As Single
                Dim dpiAdjustment As Single
                Dim newMultiplier As Single
                Dim newFontPtSize As Integer

                fontPtSize = captionFontBelow.Size

                'Get the original multiplier
                origMultiplier = 72 / fontPtSize

                dpiAdjustment = fltResolution / 96

                If dpiAdjustment < 1 Then
                    dpiAdjustment = 1
                End If

                newMultiplier = 96 / origMultiplier * dpiAdjustment
                'Calculate the new font size
                newFontPtSize = CInt(Fix(newMultiplier))

                Try
                    actualCaptionFontBelow = New Font(captionFontBelow.Name, newFontPtSize, captionFontBelow.Style, GraphicsUnit.Pixel)
                Catch ex As Exception
                    actualCaptionFontBelow = New Font("Arial", newFontPtSize, GraphicsUnit.Pixel)
                End Try
                'This area will set the size of the new font if we measure in inches
            Else

                Try
                    actualCaptionFontBelow = New Font(captionFontBelow.Name, captionFontBelow.Size, captionFontBelow.Style)
                Catch ex As Exception
                    actualCaptionFontBelow = New Font("Arial", 10)
                End Try
            End If

            'Setting Caption Text Height
            If grfx.PageUnit = GraphicsUnit.Pixel Then
                CaptionTextFontHeightBelow = CInt(Fix(actualCaptionFontBelow.GetHeight(fltResolution)))
                CaptionTextFontHeightBelow += GetFontDecentInPixels(actualCaptionFontBelow)
            Else
                'Get cell height
                Dim intLineSpacing As Single
                'Capture EMheight
                Dim intEMHeight As Single
                Dim numerator As Single
                intLineSpacing = captionFontBelow.FontFamily.GetLineSpacing(captionFontBelow.Style)
                intEMHeight = captionFontBelow.FontFamily.GetEmHeight(captionFontBelow.Style)

                numerator = captionFontBelow.Size

                CaptionTextFontHeightBelow = intLineSpacing * (numerator / 72 / intEMHeight)

            End If
#End Region
#End Region

        End Sub
#End Region

#Region "GetDeci"
        Private Function getDeci(ByVal val As Single, ByVal divF As Single, ByVal divI As Integer) As Single
            'Get the denominator for the val
            getDeci = (CInt(Fix(val * divI)) / divF)
        End Function
#End Region

#Region "DrawTopCaption"
        Friend Sub DrawTopCaption(ByVal grfx As Graphics)

            'Save the current state of the Smoothing mode
            Dim capSmooth As Drawing2D.SmoothingMode = grfx.SmoothingMode
            Dim capHint As Drawing.Text.TextRenderingHint = grfx.TextRenderingHint
            grfx.TextContrast = 6
            grfx.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            grfx.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit

            Dim mybrush As SolidBrush = New SolidBrush(captionTopColor)

            ' The rectangle spans the whole canvas width, so the alignment setting places the
            ' caption relative to the canvas and not to the matrix.
            Dim TopCapRectF As New System.Drawing.RectangleF(mXOffset, mYOffset + topMarginPixels, CanvasSize.Width, CaptionTextFontHeightAbove)

            ' GenericTypographic returns a new instance on each call, which is why it is disposed
            ' here.
            Dim TopCaptionFf As StringFormat = StringFormat.GenericTypographic()
            TopCaptionFf.Alignment = captionTopAlignment
            TopCaptionFf.FormatFlags = StringFormatFlags.MeasureTrailingSpaces
            'This writes the Text on the barcode
            grfx.DrawString(captionAbove, actualCaptionFontAbove, mybrush, TopCapRectF, TopCaptionFf)

            'Clean up resources
            mybrush.Dispose()
            mybrush = Nothing
            TopCaptionFf.Dispose()

            grfx.SmoothingMode = capSmooth
            grfx.TextRenderingHint = capHint

        End Sub
#End Region

#Region "DrawBottomCaption"
        Friend Sub DrawBottomCaption(ByVal grfx As Graphics)

            'Save the current state of the Smoothing mode
            Dim capSmooth As Drawing2D.SmoothingMode = grfx.SmoothingMode
            Dim capHint As Drawing.Text.TextRenderingHint = grfx.TextRenderingHint
            grfx.TextContrast = 6
            grfx.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            grfx.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit

            ' The brush is created with the background colour but recoloured to the caption colour
            ' before drawing.
            Dim mybrush As SolidBrush = New SolidBrush(backgroundColor)
            Dim capBottomYPosition As Single = 0.0

            ' The caption's top edge is the top margin, plus the top caption block when present,
            ' plus the bottom spacing, plus the matrix height. For example, 24 + 0 + 12 + 7 * 14 =
            ' 134, plus 1 in pixel mode.
            capBottomYPosition += topMarginPixels

            If CaptionAbove <> "" Then
                capBottomYPosition += captionTopSpacePixels + CaptionTextFontHeightAbove
            End If

            If captionBelow <> "" Then
                capBottomYPosition += captionBottomSpacePixels
            End If

            capBottomYPosition += XDimensionPixels * ConfigurationSettings.Rows

            If grfx.PageUnit = GraphicsUnit.Pixel Then
                capBottomYPosition += 1
            End If

            Dim CapRect As New System.Drawing.RectangleF(mXOffset, capBottomYPosition + mYOffset, CanvasSize.Width, CaptionTextFontHeightBelow)

            Dim stringF As StringFormat = StringFormat.GenericTypographic
            stringF.FormatFlags = StringFormatFlags.MeasureTrailingSpaces
            stringF.Alignment = captionBottomAlignment
            mybrush.Color = CaptionBottomColor

            'This writes the Text on the bottom of the barcode
            grfx.DrawString(captionBelow, actualCaptionFontBelow, mybrush, CapRect, stringF)


            'Clean up resources
            mybrush.Dispose()
            mybrush = Nothing


            grfx.SmoothingMode = capSmooth
            grfx.TextRenderingHint = capHint


        End Sub
#End Region

#Region "Paint Demo"
        Friend Sub PaintDemo(ByVal grfx As Graphics, ByVal fltResolution As Single)
            ' The seed is the current second, so calls within the same second draw the same value.
            ' The stamp is drawn when the value exceeds 0.6, which is roughly 40% of calls.
            Dim rnd As New System.Random(System.DateTime.Now.Second)
            Dim myRand As Double = rnd.NextDouble

            If myRand > 0.6 Then

                Dim DemoText As String = "DEMO"
                Dim myDemoFont As Font = Nothing

#Region "Set up required objects"

                Dim myDemoBrush As New SolidBrush(backgroundColor)
                Dim sFormat As StringFormat = StringFormat.GenericTypographic
                sFormat.Alignment = StringAlignment.Center
                sFormat.FormatFlags = StringFormatFlags.MeasureTrailingSpaces

                ' These settings are not restored, so later drawing on grfx stays antialiased.
                grfx.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                grfx.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit


                'Adjust the size to actual pixels
                Dim fontPtSize As Single
                'Capture the font size
                Dim origMultiplier As Single
                Dim dpiAdjustment As Single
                Dim newMultiplier As Single
                Dim newFontPtSize As Integer
                ' The stamp's font size scales with the module size. For example, 0.06 cm * 130 =
                ' 7.8, which at 300 dpi becomes 7.8 * 96 / 72 * 3.125 = 32.5, truncated to 32
                ' pixels.
                Dim demoWidth As Single = inXDimensionCM * 130

                fontPtSize = demoWidth

                'Get the original multiplier
                origMultiplier = 72 / fontPtSize

                dpiAdjustment = fltResolution / 96

                If dpiAdjustment < 1 Then
                    dpiAdjustment = 1
                End If

                newMultiplier = 96 / origMultiplier * dpiAdjustment
                'Calculate the new font size
                newFontPtSize = CInt(Fix(newMultiplier))

                myDemoFont = New Font(DemoFont.Name, newFontPtSize, DemoFont.Style, GraphicsUnit.Pixel)

                Dim demoWidthPixels As Single = MeasureStringOnPageUnits(grfx, myDemoFont, DemoText)
                Dim demoHeightPixels As Single = 0.0

                If grfx.PageUnit = GraphicsUnit.Pixel Then
                    demoHeightPixels = myDemoFont.GetHeight(fltResolution)
                Else
                    'Get cell height
                    Dim intLineSpacing As Single
                    'Capture EMheight
                    Dim intEMHeight As Single
                    Dim numerator As Single
                    intLineSpacing = myDemoFont.FontFamily.GetLineSpacing(myDemoFont.Style)
                    intEMHeight = myDemoFont.FontFamily.GetEmHeight(myDemoFont.Style)

                    numerator = myDemoFont.Size

                    demoHeightPixels = intLineSpacing * (numerator / 72 / intEMHeight)

                End If

                Dim demoGraphXPos As Single = (CanvasSize.Width - demoWidthPixels) / 2
                Dim demoGraphYPos As Single = (CanvasSize.Height - demoHeightPixels) / 2

                'if only caption below is used
                If Not captionBelow = "" AndAlso captionAbove = "" Then
                    demoGraphYPos -= (captionBottomSpacePixels + CaptionTextFontHeightBelow) / 2
                ElseIf Not captionAbove = "" AndAlso captionBelow = "" Then
                    demoGraphYPos += (captionTopSpacePixels + CaptionTextFontHeightAbove + topMarginPixels) / 2

                ElseIf Not captionAbove = "" AndAlso Not captionBelow = "" Then
                    demoGraphYPos -= (captionBottomSpacePixels + CaptionTextFontHeightBelow) / 2
                    demoGraphYPos += (captionTopSpacePixels + CaptionTextFontHeightAbove + topMarginPixels) / 2

                End If

#End Region
                Dim demoRect As New System.Drawing.RectangleF(demoGraphXPos + mXOffset, demoGraphYPos + mYOffset, demoWidthPixels, demoHeightPixels)
                ' The rectangle is filled with the background colour first, so the black text
                ' stays readable over the modules.
                grfx.FillRectangle(myDemoBrush, demoRect)

                myDemoBrush.Color = Color.Black
                grfx.DrawString(DemoText, myDemoFont, myDemoBrush, demoRect, sFormat)

                'Clean up resources
                myDemoFont.Dispose()
                myDemoFont = Nothing
                myDemoBrush.Dispose()
                myDemoBrush = Nothing
            End If
        End Sub
#End Region

#Region "Rotate the Image"
        Public Sub RotateTheImage(ByVal grfx As Graphics)
            Select Case rotationAngle
                Case RotationAngles.Ninety_Degrees
                    ' Each rotation is preceded by a translation so the rotated drawing lands
                    ' inside the surface. For 90 and 270 degrees width and height swap, so the
                    ' target must be Height wide and Width high. These transforms add to any
                    ' transform already on grfx.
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
#End Region

#Region "MeasureStringOnPageUnits Function"
        'This function was created to capture the difference between the length of a string
        'when measured with an SDK method like Graphics.DrawString()
        'versus when measured with Graphics.MeasureString().  Differences occur as the string.trimStart and .Trim
        'Create differences in string length but are not measured be the MeasureString Methods
        Friend Function MeasureStringOnPageUnits(ByVal lclGrfx As System.Drawing.Graphics, ByVal lclFont As Font, ByVal StringToMeasure As String) As Single

            Dim vltSize As New SizeF

            vltSize = lclGrfx.MeasureString(StringToMeasure, lclFont)

            'In order to format pixel fonts properly, we need to return to code
            'Function which returns the number of pixels stored in the .Width
            'property of the SizeF sturcture as integer instead of Single
            If lclGrfx.PageUnit = GraphicsUnit.Pixel Then
                ' In pixel mode the width is truncated to a whole number of pixels.
                MeasureStringOnPageUnits = CInt(Fix(vltSize.Width))
            Else
                MeasureStringOnPageUnits = vltSize.Width
            End If

        End Function
#End Region

#Region "CreateBitmap"
        'This is the heart of the barcode creating code
        Friend Function CreateBitmap(ByVal bmpPicture As Bitmap, ByVal resolution As Integer) As Bitmap
            Dim grfx As Graphics = Nothing
            ' The input resolution is in dots per inch, while all stored sizes are in centimetres,
            ' so this gives pixels per centimetre. For example, 300 dpi becomes 118.11 px/cm, and
            ' the default 0.06 cm module becomes 7.09, which rounds to 7 pixels.
            Dim fltResolution As Single = resolution / 2.54F


            'Calculate the pixel size
            CalculateSizesPixels(fltResolution)

            Dim bitmapToDraw()() As Integer = EncodeMatrix()

            'Create the image temporarily
            Dim measureBitmap As New Bitmap(1, 1)
            'Set the bitmap resolution
            measureBitmap.SetResolution(resolution, resolution)

            'Create an object to do the drawing
            grfx = Graphics.FromImage(measureBitmap)

            'Set the units of measure ie. Inches, Pixels, etc.
            'Setting to pixels should prevent anti-aliasing issues
            grfx.PageUnit = GraphicsUnit.Pixel
            'Set the scale of the image to the graphics unit.
            grfx.PageScale = 1.0

            'Set the caption font to grfx
            SetCaptionFont(grfx, resolution)

            'Set the canvasSize
            CalculateCanvasSize(grfx)

            'Create the actual bitmap
            Try
                ' Both canvas dimensions are truncated to whole pixels. If the bitmap cannot be
                ' created, the Catch path returns an image holding only the message text, not the
                ' barcode.
                bmpPicture = New Bitmap(CInt(Fix(canvasSize.Width)), CInt(Fix(canvasSize.Height)))
                'Set the bitmap resolution
                bmpPicture.SetResolution(resolution, resolution)
            Catch
                Dim DirectionalTextMessage As String = "The pixel size of the image has been exceeded. Please reduce the values of either the Xdimension, or the Image Resolution."
                Dim fltHeight As Single
                Dim fltWidth As Single

                'Create an image to and graphic objects in order to measure the strings
                fltHeight = grfx.MeasureString(DirectionalTextMessage, captionFontBelow).Height
                fltWidth = grfx.MeasureString(DirectionalTextMessage, captionFontBelow).Width
                grfx.Dispose()
                measureBitmap.Dispose()

                bmpPicture = New Bitmap(CInt(Fix(fltWidth)), CInt(Fix(fltHeight)))
                'Set the bitmap resolution
                bmpPicture.SetResolution(resolution, resolution)

                'Create an object to do the drawing
                grfx = Graphics.FromImage(bmpPicture)

                'Set the units of measure ie. Inches, Pixels, etc.
                'Setting to pixels should prevent anti-aliasing issues with directional text
                grfx.PageUnit = GraphicsUnit.Pixel
                'Set the scale of the image to the graphics unit.
                grfx.PageScale = 1.0
                'Fill the rectangle with a solid brush
                Using whiteBrush As New SolidBrush(Color.White), blackBrush As New SolidBrush(Color.Black)
                    grfx.FillRectangle(whiteBrush, 0, 0, fltWidth, fltHeight)
                    'Draw the 'please reduce the Xdimension' to the image
                    grfx.DrawString(DirectionalTextMessage, captionFontBelow, blackBrush, 0, 0)
                End Using
                grfx.Dispose()
                grfx = Nothing

                Return bmpPicture

            End Try

            'Reset the grfx object
            grfx.Dispose()
            grfx = Nothing
            measureBitmap.Dispose()
            grfx = Graphics.FromImage(bmpPicture)

            ' With a transparent background the canvas is cleared to white. Light modules are
            ' filled with the transparent brush, which leaves that white showing.
            If backgroundColor <> Color.Transparent Then
                grfx.Clear(backgroundColor)
            Else
                grfx.Clear(Color.White)
            End If

            'Set the units of measure ie. Inches, Pixels, etc.
            'Setting to pixels should prevent anti-aliasing issues
            grfx.PageUnit = GraphicsUnit.Pixel
            'Set the scale of the image to the graphics unit.
            grfx.PageScale = 1.0

            'Draw the Barcode
            PaintMatrixBarcode(grfx, bitmapToDraw, False)

            If captionAbove <> "" Then
                'Draw the BigCaption above the human readable text
                DrawTopCaption(grfx)
            End If

            If captionBelow <> "" Then
                'Draw the human readable text
                DrawBottomCaption(grfx)
            End If

            PaintDemo(grfx, resolution)

            ' Rotation is applied to the finished bitmap, so all layout above is computed for the
            ' unrotated symbol.
            Select Case rotationAngle
                Case RotationAngles.Ninety_Degrees
                    bmpPicture.RotateFlip(RotateFlipType.Rotate90FlipNone)
                Case RotationAngles.One_Hundred_Eighty_Degrees
                    bmpPicture.RotateFlip(RotateFlipType.Rotate180FlipNone)
                Case RotationAngles.Two_Hundred_Seventy_Degrees
                    bmpPicture.RotateFlip(RotateFlipType.Rotate270FlipNone)
            End Select

            'Clean up resources
            grfx.Dispose()
            grfx = Nothing

            Return bmpPicture

        End Function
#End Region

#Region "DrawErrorText"
        Friend Sub DrawErrorText(ByVal grfx As Graphics, ByVal TextToDraw As String, ByVal resolution As Integer, _
                                 ByVal doPaint As Boolean)
            Dim bBrush As Brush
            bBrush = New SolidBrush(barColor)

            SetCaptionFont(grfx, resolution)
            ' fnt is the shared actualCaptionFontAbove and is disposed below, so SetCaptionFont
            ' must run again before the top caption is drawn.
            Dim fnt As Font = actualCaptionFontAbove
            If grfx.PageUnit = GraphicsUnit.Inch Then
                grfx.PageUnit = GraphicsUnit.Pixel
            End If

            ' CanvasSize is overwritten with the size of the error text.
            CanvasSize.Width = grfx.MeasureString(TextToDraw, fnt).Width
            CanvasSize.Height = grfx.MeasureString(TextToDraw, fnt).Height

            Dim myRectF As New System.Drawing.RectangleF(mXOffset, mYOffset, CanvasSize.Width, CanvasSize.Height)

            If doPaint Then
                grfx.FillRectangle(New SolidBrush(backgroundColor), myRectF)
                grfx.DrawString(TextToDraw, fnt, bBrush, myRectF)
            End If

            'Dispose of object afterward
            bBrush.Dispose()
            bBrush = Nothing
            fnt.Dispose()
            fnt = Nothing

        End Sub
#End Region

#Region "CalculateCanvasSize"
        ''' <summary>
        ''' SetCaptionFont must run first, because the widths are measured with the actual caption
        ''' fonts. This also rewrites leftMarginPixels, so it has to run before PaintMatrixBarcode.
        ''' </summary>
        Friend Sub CalculateCanvasSize(ByVal grfx As Graphics)

            'Get the width of the image including margins
            canvasSize.Width = (leftMarginPixels * 2) + (XDimensionPixels * ConfigurationSettings.Columns)
            canvasSize.Height = (topMarginPixels * 2) + (XDimensionPixels * ConfigurationSettings.Rows)

            If captionAbove <> "" Then
                'Add space for the caption above
                canvasSize.Height += captionTopSpacePixels + CaptionTextFontHeightAbove
            End If

            If captionBelow <> "" Then
                canvasSize.Height += captionBottomSpacePixels + CaptionTextFontHeightBelow
            End If

            Dim origWidth As Single
            Dim captionWidth As Single

            origWidth = canvasSize.Width - (2 * leftMarginPixels)
            captionWidth = 0

            captionWidth = getStringSize(grfx, captionBelow, actualCaptionFontBelow).Width
            ' A caption wider than the canvas becomes the canvas width, and the left margin is
            ' recomputed so the matrix stays centred. For example, 14 columns of 7 px is 98, plus
            ' 24 px margins on each side gives 146. A 200 px caption makes the canvas 200 and the
            ' left margin (200 - 98) / 2 = 51.
            If canvasSize.Width < captionWidth _
                AndAlso captionBelow <> "" Then
                canvasSize.Width = captionWidth
                leftMarginPixels = (canvasSize.Width - origWidth) / 2
            End If

            ' This check runs after the bottom caption, so the wider of the two captions decides
            ' the final width. Both checks use the same origWidth.
            captionWidth = getStringSize(grfx, captionAbove, actualCaptionFontAbove).Width
            If canvasSize.Width < captionWidth _
               AndAlso captionAbove <> "" Then
                canvasSize.Width = captionWidth
                leftMarginPixels = (canvasSize.Width - origWidth) / 2
            End If

        End Sub
#End Region

#Region "PaintMatrixBarcode"
        Friend Sub PaintMatrixBarcode(ByVal grfx As Graphics, ByVal bitmapToDraw()() As Integer, ByVal bRotate As Boolean)

            Dim xStart As Single = 0
            Dim yStart As Single = 0

            ' In pixel mode the margins are truncated and the drawing offsets are added. In inch
            ' mode the offsets are not applied.
            If grfx.PageUnit = GraphicsUnit.Inch Then
                xStart = leftMarginPixels
                yStart = topMarginPixels
            Else
                xStart = CInt(Fix(leftMarginPixels)) + mXOffset
                yStart = CInt(Fix(topMarginPixels)) + mYOffset
            End If

            If captionAbove <> "" Then
                'Add space for the caption above
                yStart += captionTopSpacePixels + CaptionTextFontHeightAbove
            End If

            Dim x, y As Integer


            ' bitmapToDraw is indexed as (row)(column) and needs at least Rows by Columns entries.
            ' Any nonzero value is a dark module. Light modules are painted explicitly with the
            ' background colour.
            Dim darkBrush As New SolidBrush(barColor)
            Dim lightBrush As New SolidBrush(backgroundColor)
            For y = 0 To ConfigurationSettings.Rows - 1
                For x = 0 To ConfigurationSettings.Columns - 1
                    If bitmapToDraw(y)(x) <> 0 Then
                        grfx.FillRectangle(darkBrush, xStart + (XDimensionPixels * x), yStart + (XDimensionPixels * y), XDimensionPixels, XDimensionPixels)
                    Else
                        grfx.FillRectangle(lightBrush, xStart + (XDimensionPixels * x), yStart + (XDimensionPixels * y), XDimensionPixels, XDimensionPixels)
                    End If
                Next
            Next
            darkBrush.Dispose()
            lightBrush.Dispose()
        End Sub
#End Region

#Region "getStringSize as SizeF function"
        Private Function getStringSize(ByVal grfx As Graphics, ByVal StrToMeasure As String, ByVal StrFont As Font) As SizeF
            ' GenericTypographic measures without the default padding, so captions are measured
            ' tighter than with plain MeasureString.
            Dim f As StringFormat = StringFormat.GenericTypographic()
            Dim p2 As PointF = New PointF(0, 0)
            'Calculate the bottom string size
            getStringSize = grfx.MeasureString(StrToMeasure, StrFont, p2, f)
        End Function
#End Region

#End Region

#End Region
    End Class

End Namespace
