' Turns encoded barcode data into a finished bitmap. It converts the centimetre settings to pixel
' sizes, scales the caption and human-readable fonts to the target resolution, works out the
' canvas size for the chosen symbology, and then paints the captions, text, bars, bearer bars and
' an optional demo stamp. CreateBitmap runs these steps in order: encode, CalculateSizesPixels,
' SetCaptionFont and SetHRTextFont on a 1×1 scratch Graphics, CalculateCanvasSize, then all
' drawing on the real bitmap and a final RotateFlip. The painting routines share state through
' fields. XCoordForBar is a running x pen that CalculateCanvasSize resets and every bar routine
' advances. topMarginPixels and barHeightPixels are shifted for top text and add-on symbols and
' then put back, so the size, font and canvas steps must run again before each new paint.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Text
Imports System.Runtime.InteropServices

Namespace Windows.Forms.LinearBarCode


''' <summary>
''' Holds every layout setting for one barcode image in two forms: centimetre inputs in private
''' fields, edited through the in* properties, and derived pixel fields that the paint routines
''' read. The drawing routines change these shared fields as they go (pen position, margins, bar
''' heights), so calls on one instance must run one after another and never overlap.
''' </summary>
Public Class CalculateSizePaint
    Inherits LinearEncoder

    ''' <summary>
    ''' Horizontal offset added to every x coordinate that is drawn, so the whole symbol can be
    ''' shifted on the target Graphics. The code here only reads it; its value stays whatever the
    ''' caller set, and a Single defaults to 0.
    ''' </summary>
    Friend mXOffset As Single
    ''' <summary>
    ''' Vertical counterpart of mXOffset. It is added to every y coordinate of captions, text, bars
    ''' and bearer bars.
    ''' </summary>
    Friend mYOffset As Single

    ''' <summary>
    ''' Left x of the Intelligent Mail human-readable text. At the end of CalculateCanvasSize it is
    ''' set to XCoordForBar for that symbology and to 0 for all others; DrawHRText adds mXOffset to
    ''' it.
    ''' </summary>
    Friend IMBTextXCoord As Single
    Friend oneBitPerPixelImage As Boolean
    ''' <summary>
    ''' Chooses the RotateFlip applied at the end of CreateBitmap and the transform that
    ''' RotateTheImage sets up. Any value other than the three named angles leaves the image
    ''' unrotated.
    ''' </summary>
    Friend rotationAngle As RotationAngles
    ''' <summary>
    ''' Height of the top caption line. SetCaptionFont sets it in pixels (line height plus descent)
    ''' for pixel page units, or in inches from font metrics otherwise. getCaptionAboveHeight,
    ''' DrawTopCaption and the canvas height all depend on it.
    ''' </summary>
    Friend CaptionTextFontHeightAbove As Single
    ''' <summary>
    ''' Bottom-caption counterpart of CaptionTextFontHeightAbove. It is added to the canvas height
    ''' and used as the height of the bottom caption's layout rectangle.
    ''' </summary>
    Friend CaptionTextFontHeightBelow As Single
    ''' <summary>
    ''' Running x pen position for bars. CalculateCanvasSize sets it to the left margin, or to a
    ''' centred start when a caption or the text is wider than the symbol.
    ''' CalculateUPCEANTextPositions reads it as the first text position, and every DrawBar,
    ''' DrawPostNetBar and DrawIntelligentMailBar call moves it right by the element width. For that
    ''' reason, text positions must be computed before PaintBarcode runs.
    ''' </summary>
    Friend XCoordForBar As Single
    ''' <summary>
    ''' Pixel gap between the top caption and the bars. CalculateSizesPixels stores whole pixels
    ''' here; CalculateSizesInches stores inches in the same field.
    ''' </summary>
    Friend captionTopSpacePixels As Single
    Friend captionBottomSpacePixels As Single
    ''' <summary>
    ''' Top quiet zone in pixels. CreateBitmap pushes it down temporarily when text sits above the
    ''' bars, and the add-on routines shift it while drawing, so it only holds the clean margin
    ''' right after CalculateSizesPixels.
    ''' </summary>
    Friend topMarginPixels As Single
    ''' <summary>
    ''' Left quiet zone in pixels. CalculateCanvasSize adds the vertical bearer-bar width to it, and
    ''' the canvas width starts at twice this value, so one margin lies on each side.
    ''' </summary>
    Friend leftMarginPixels As Single
    ''' <summary>
    ''' Narrow module width. CalculateSizesPixels keeps it at one pixel or more, so narrow bars are
    ''' always drawn; every width in this class is built from it or from wideBarWidthPixels.
    ''' </summary>
    Friend XDimensionPixels As Single
    ''' <summary>
    ''' Normal bar height. It is shortened temporarily for add-on symbols and lengthened per bar for
    ''' guard bars inside DrawBar.
    ''' </summary>
    Friend barHeightPixels As Single
    ''' <summary>
    ''' Height of the human-readable line, set by SetHRTextFont. Guard bars extend half of it below
    ''' the normal bars, and the EAN/UPC canvas adds that half when needed.
    ''' </summary>
    Friend HRTextFontHeight As Single
    ''' <summary>
    ''' Device-scaled human-readable font built by SetHRTextFont, which disposes the previous
    ''' instance before replacing it.
    ''' </summary>
    Friend textFont As Font
    ''' <summary>
    ''' Fraction of extra width given to white elements only; 0 turns the feature off. With 0.25, a
    ''' 4-pixel space is drawn 5 pixels wide, and CalculateCanvasSize adds the same extra width so
    ''' the canvas still fits.
    ''' </summary>
    Friend whiteBarIncrease As Single
    ''' <summary>
    ''' Pixel gap between the bars and the human-readable text. DrawHRText, DrawBottomCaption and
    ''' the canvas height all add it when text is shown.
    ''' </summary>
    Friend hrMarginPixels As Single
    ''' <summary>
    ''' Wide element width, derived from the rounded narrow width times narrow2WideRatio, so it
    ''' changes whenever either one changes.
    ''' </summary>
    Friend wideBarWidthPixels As Single
    ''' <summary>
    ''' Pixel gap between the main EAN/UPC symbol and its 2- or 5-digit add-on.
    ''' </summary>
    Friend supSeparationPixels As Single
    ''' <summary>
    ''' Tall postal bar height. For Postnet and Planet it comes from postnetHeightTallBar;
    ''' DrawIntelligentMailBar overwrites it with three short heights.
    ''' </summary>
    Friend postNetTallBarHeightPixels As Single
    Friend postNetShortBarHeightPixels As Single
    ''' <summary>
    ''' Horizontal gap after each postal bar. DrawPostNetBar and DrawIntelligentMailBar add it after
    ''' every bar's width.
    ''' </summary>
    Friend postNetSpacingPixels As Single
    ''' <summary>
    ''' Owned by this class. SetCaptionFont disposes it before replacing it, and DrawErrorText
    ''' disposes it after drawing, so SetCaptionFont must run again before the next caption draw.
    ''' </summary>
    Private actualCaptionFontAbove As Font ' font for calculations of size
    Private actualCaptionFontBelow As Font ' font for calculations of size

    ''' <summary>
    ''' Group size for the human-readable text. inCharacterGrouping keeps it at 0 (no grouping) or 3
    ''' to 5, and SpliceText inserts a space after each group.
    ''' </summary>
    Private spacingNumber As Integer
    ''' <summary>
    ''' Vertical bearer-bar thickness in X-dimension multiples, kept between 0 and 10 by its
    ''' property.
    ''' </summary>
    Private bearerBarVertical As Single
    ''' <summary>
    ''' Horizontal bearer-bar thickness in X-dimension multiples, kept between 0 and 10. One
    ''' thickness is added to the canvas height.
    ''' </summary>
    Private bearerBarHorizontal As Single
    ''' <summary>
    ''' Holds the bitmap most recently returned by OneBitPerPixel; each call replaces it.
    ''' </summary>
    Private bm As Bitmap

#Region " private bearer bar settings "

    ''' <summary>
    ''' Top margin in centimetres. The getter truncates to three decimals through getDeci; the
    ''' setter stores the value unchanged.
    ''' </summary>
    Friend Property inTopMarginCM() As Single
        Get
            ' For example, 0.2567 is multiplied by 1000 and truncated to 256, then divided by
            ' 1000, giving 0.256.
            inTopMarginCM = getDeci(topMarginCM, 1000, 1000)
        End Get
        Set(ByVal Value As Single)
            topMarginCM = Value
        End Set
    End Property

    ''' <summary>
    ''' Left margin in centimetres. While a vertical bearer bar is on, the margin is never allowed
    ''' below ten X dimensions.
    ''' </summary>
    Friend Property inLeftMarginCM() As Single
        Get
            inLeftMarginCM = getDeci(leftMarginCM, 1000, 1000)
        End Get
        Set(ByVal Value As Single)
            leftMarginCM = Value
            ' With X_Dimension 0.03 cm and bearer bars on, any value below 0.3 cm becomes 0.3 cm.
            ' Without bearer bars, any value is stored, including a negative one.
            If Value < (10 * X_Dimension) AndAlso bearerBarVertical > 0 Then
                leftMarginCM = 10 * X_Dimension
            End If
        End Set
    End Property

    ''' <summary>
    ''' X dimension in mils (thousandths of an inch). The getter truncates to four decimals. The
    ''' setter keeps the cm and mil fields in step through 1 mil = 0.00254 cm.
    ''' </summary>
    Friend Property inXDimensionMILS() As Single
        Get
            inXDimensionMILS = getDeci(X_Dimension_Mils, 10000, 10000)
        End Get
        Set(ByVal Value As Single)
            Dim lclOldXDimensionMils As Single = X_Dimension_Mils
            ' Values under 1 mil are rejected and the previous mil value is kept. X_Dimension is
            ' still recomputed from it, so the two fields stay consistent.
            If Value >= 1 Then
                X_Dimension_Mils = Value
                ' For example, 10 mils gives 0.0254 cm.
                X_Dimension = Value * 0.00254!
            Else
                X_Dimension_Mils = lclOldXDimensionMils
                X_Dimension = X_Dimension_Mils * 0.00254!
            End If
        End Set
    End Property

    ''' <summary>
    ''' X dimension in centimetres, kept in step with the mil value. The getter truncates to four
    ''' decimals.
    ''' </summary>
    Friend Property inXDimensionCM() As Single
        Get
            inXDimensionCM = getDeci(X_Dimension, 10000, 10000)
        End Get
        Set(ByVal Value As Single)
            Dim lclOldXDimension As Single = X_Dimension
            ' Values below 0.0001 cm are ignored. The old value is restored and the mil value is
            ' recalculated from it.
            If Value >= 0.0001 Then
                ' prevent setting less than 0.0001 it will have rounding error
                X_Dimension = Value
                ' For example, 0.0254 cm divided by 0.00254 gives 10 mils.
                X_Dimension_Mils = Value / 0.00254!
            Else
                X_Dimension = lclOldXDimension
                X_Dimension_Mils = X_Dimension / 0.00254!
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gap in centimetres between the bars and the bottom caption. Only values from 0 to 3 are
    ''' accepted; anything else leaves the old value. The getter truncates to two decimals.
    ''' </summary>
    Friend Property inCaptionBottomSpace() As Single
        Get
            inCaptionBottomSpace = getDeci(captionBottomSpace, 100, 100)
        End Get
        Set(ByVal Value As Single)
            ' Saving the old value makes the else branch an explicit no-op, so values outside the
            ' range never reach the field.
            Dim lclSafeOldValue As Single = captionBottomSpace
            If Value >= 0 AndAlso Value <= 3 Then
                captionBottomSpace = Value
            Else
                captionBottomSpace = lclSafeOldValue
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gap in centimetres between the top caption and the bars. It follows the same 0 to 3 rule and
    ''' two-decimal truncation as the bottom space.
    ''' </summary>
    Friend Property inCaptionTopSpace() As Single
        Get
            inCaptionTopSpace = getDeci(captionTopSpace, 100, 100)
        End Get
        Set(ByVal Value As Single)
            Dim lclSafeOldValue As Single = captionTopSpace
            If Value >= 0 AndAlso Value <= 3 Then
                captionTopSpace = Value
            Else
                captionTopSpace = lclSafeOldValue
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sets the white-bar widening factor from a Single. The value is turned into text, a trailing
    ''' percent sign is stripped, and the text is parsed again. The stored value is always below 1
    ''' or exactly 0.
    ''' </summary>
    Friend Property inWhiteBarIncrease() As Single
        Get
            inWhiteBarIncrease = whiteBarIncrease
        End Get
        Set(ByVal Value As Single)
            Dim tempLacalVal As String = Value.ToString
            ' When the text ends in "%", the digits before it get a leading point, so "25%" would
            ' become ".25". Any other text is parsed as it stands.
            If tempLacalVal.IndexOf("%") > -1 AndAlso _
                tempLacalVal.IndexOf("%") = (tempLacalVal.Length - 1) Then
                'the character was the last character, so strip it off
                tempLacalVal = "." & Value.ToString.Substring(0, tempLacalVal.Length - 1)
            End If
            If EnsureNumber(tempLacalVal) = True Then
                Dim tempVal As Single
                tempVal = Convert.ToSingle(tempLacalVal)
                ' Values of 1 or more reset the factor to 0 instead of being clamped. Values below
                ' 1, including negative ones, are stored unchanged.
                If tempVal < 1 Then
                    whiteBarIncrease = tempVal
                Else
                    whiteBarIncrease = 0
                End If
            Else
                whiteBarIncrease = 0
            End If
        End Set
    End Property

    ''' <summary>
    ''' Postal bar spacing in centimetres. The getter truncates to three decimals; the setter stores
    ''' the raw value with no range check.
    ''' </summary>
    Friend Property inPostnetSpacing() As Single
        Get
            inPostnetSpacing = getDeci(postnetSpacing, 1000, 1000)
        End Get
        Set(ByVal Value As Single)
            postnetSpacing = Value
        End Set
    End Property

    ''' <summary>
    ''' Gap in centimetres between the bars and the human-readable text, stored in hrMargin and
    ''' truncated to three decimals when read.
    ''' </summary>
    Friend Property inTextMarginCM() As Single
        Get
            inTextMarginCM = getDeci(hrMargin, 1000, 1000)
        End Get
        Set(ByVal Value As Single)
            hrMargin = Value
        End Set
    End Property

    ''' <summary>
    ''' Vertical bearer-bar thickness as a whole number of X dimensions. The getter truncates the
    ''' stored Single.
    ''' </summary>
    Friend Property inBearerBarVertical() As Integer
        Get
            inBearerBarVertical = CInt(Fix(bearerBarVertical))
        End Get
        Set(ByVal Value As Integer)
            Dim tempVal As Single = Value
            ' Clamps the value to 0 to 10, so 15 becomes 10 and -2 becomes 0.
            If tempVal > 10 Then
                tempVal = 10
            End If
            If tempVal < 0 Then
                tempVal = 0
            End If
            bearerBarVertical = tempVal
            ' When bearer bars turn on and the margin is under ten X dimensions, the margin
            ' becomes ten X dimensions plus the bar thickness. With X 0.03 cm and a thickness of
            ' 2, that is 0.3 + 0.06 = 0.36 cm.
            If leftMarginCM < (10 * X_Dimension) AndAlso bearerBarVertical > 0 Then
                leftMarginCM = (10 * X_Dimension) + (bearerBarVertical * X_Dimension)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Horizontal bearer-bar thickness, clamped to 0 to 10 X dimensions. It has no effect on the
    ''' margins.
    ''' </summary>
    Friend Property inBearerBarHorizontal() As Integer
        Get
            inBearerBarHorizontal = CInt(Fix(bearerBarHorizontal))
        End Get
        Set(ByVal Value As Integer)
            Dim tempVal As Integer = Value
            If tempVal > 10 Then
                tempVal = 10
            End If
            If tempVal < 0 Then
                tempVal = 0
            End If
            bearerBarHorizontal = Convert.ToSingle(tempVal)
        End Set
    End Property

    ''' <summary>
    ''' Selects the symbology. Choosing Telepen also forces the narrow-to-wide ratio to 3. Switching
    ''' away later does not restore the earlier ratio.
    ''' </summary>
    Friend Property inSymbology() As Symbologies
        Get
            inSymbology = symbology
        End Get
        Set(ByVal Value As Symbologies)
            symbology = Value
            If Value = Symbologies.Telepen Then
                narrow2WideRatio = 3
            End If
        End Set
    End Property

    ''' <summary>
    ''' Number of characters per group in the human-readable text. Only 3, 4 or 5 are kept; any
    ''' other value turns grouping off by storing 0.
    ''' </summary>
    Friend Property inCharacterGrouping() As Integer
        Get
            inCharacterGrouping = spacingNumber
        End Get
        Set(ByVal Value As Integer)

            Dim tempVal As Single = Value
            If tempVal < 3 OrElse tempVal > 5 Then
                tempVal = 0
            End If
            spacingNumber = CInt(tempVal)
        End Set
    End Property

    ''' <summary>
    ''' Gap in centimetres before an EAN/UPC add-on, truncated to three decimals when read.
    ''' </summary>
    Friend Property inSuppSeparationCM() As Single
        Get
            inSuppSeparationCM = getDeci(supSeparationCM, 1000, 1000)
        End Get
        Set(ByVal Value As Single)
            supSeparationCM = Value
        End Set
    End Property

    ''' <summary>
    ''' Human-readable text position. For EAN-13, EAN-8, UPC-A and UPC-E it is always forced to
    ''' Bottom, which depends on the current symbology, so set inSymbology first.
    ''' </summary>
    Friend Property inShowTextLocation() As HRTextPositions
        Get
            inShowTextLocation = showTextLocation
        End Get
        Set(ByVal Value As HRTextPositions)
            If inSymbology = Symbologies.Ean13 OrElse _
                inSymbology = Symbologies.Ean8 OrElse _
                inSymbology = Symbologies.UPCa OrElse _
                inSymbology = Symbologies.UPCe Then
                showTextLocation = HRTextPositions.Bottom
            Else
                showTextLocation = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Ratio of wide to narrow elements. The getter truncates to one decimal, so 2.55 reads back as
    ''' 2.5.
    ''' </summary>
    Friend Property inNarrowToWideRatio() As Single
        Get
            inNarrowToWideRatio = getDeci(narrow2WideRatio, 10, 10)
        End Get
        Set(ByVal Value As Single)
            Dim lclSafeOldValue As Single = narrow2WideRatio
            ' Ratios of 1 or less are rejected, because a wide element must be wider than a narrow
            ' one.
            If Value <= 1 Then
                narrow2WideRatio = lclSafeOldValue
            Else
                narrow2WideRatio = Value
            End If
            If inSymbology = Symbologies.Telepen Then
                'telepen has specific requirement in relationship
                'between bars, so narrow2Wide ratio always set to 3
                narrow2WideRatio = 3
            End If
        End Set
    End Property

    ''' <summary>
    ''' Tall postal bar height in centimetres, truncated to four decimals when read. The setter has
    ''' no range check.
    ''' </summary>
    Friend Property inPostnetHeightTall() As Single
        Get
            inPostnetHeightTall = getDeci(postnetHeightTallBar, 10000, 10000)
        End Get
        Set(ByVal Value As Single)
            postnetHeightTallBar = Value
        End Set
    End Property
    ''' <summary>
    ''' Short postal bar height in centimetres. It is also the unit height for the Intelligent Mail
    ''' bar shapes.
    ''' </summary>
    Friend Property inPostnetHeightShort() As Single
        Get
            inPostnetHeightShort = getDeci(postnetHeightShortBar, 10000, 10000)
        End Get
        Set(ByVal Value As Single)
            postnetHeightShortBar = Value
        End Set
    End Property

    ''' <summary>
    ''' Bar height in centimetres. Values under 0.02 cm are ignored so the bars never collapse. The
    ''' getter truncates to three decimals.
    ''' </summary>
    Friend Property inBarHeightCM() As Single
        Get
            inBarHeightCM = getDeci(barHeightCM, 1000, 1000)
        End Get
        Set(ByVal Value As Single)
            Dim lclSafeOldValue As Single = barHeightCM
            If Value >= 0.02 Then
                barHeightCM = Value
            Else
                barHeightCM = lclSafeOldValue
            End If
        End Set
    End Property

#End Region


    ''' <summary>
    ''' PixelResolution is in pixels per centimetre; CreateBitmap passes dpi / 2.54. Each centimetre
    ''' field is multiplied, rounded to a whole pixel, and floored at 0 or 1. At 300 dpi (118.11
    ''' px/cm): the 0.2 cm margins become 24, the 0.1 cm spaces 12, the 1 cm bars 118, the 0.5 cm
    ''' add-on gap 59, and the 0.03 cm X dimension 4.
    ''' </summary>
    Friend Sub CalculateSizesPixels( _
        ByVal PixelResolution As Single)

        ' Math.Round with 0 digits rounds halves to the even neighbour, so 2.5 becomes 2 and 3.5
        ' becomes 4.
        captionTopSpacePixels = Math.Round(captionTopSpace * PixelResolution, 0)
        If captionTopSpacePixels < 0 Then
            captionTopSpacePixels = 0
        End If

        captionBottomSpacePixels = Math.Round(captionBottomSpace * PixelResolution, 0)
        If captionBottomSpacePixels < 0 Then
            captionBottomSpacePixels = 0
        End If

        ' At 96 dpi, 0.03 cm is 1.13 pixels, which rounds to 1. Below about 0.0132 cm at that
        ' resolution the result would round to 0, and the floor below lifts it back to 1.
        Dim lclTempVal As Single = X_Dimension * PixelResolution
        XDimensionPixels = Math.Round(lclTempVal, 0)
        If XDimensionPixels < 1 Then
            XDimensionPixels = 1
        End If

        topMarginPixels = Math.Round(topMarginCM * PixelResolution, 0)
        If topMarginPixels < 0 Then
            topMarginPixels = 0
        End If

        leftMarginPixels = Math.Round(leftMarginCM * PixelResolution, 0)
        If leftMarginPixels < 0 Then
            leftMarginPixels = 0
        End If

        hrMarginPixels = Math.Round(hrMargin * PixelResolution, 0)
        If hrMarginPixels < 0 Then
            hrMarginPixels = 0
        End If

        ' Bars and postal heights are floored at 1 pixel, while margins and spaces may be 0, so a
        ' symbol always keeps visible height.
        barHeightPixels = Math.Round(barHeightCM * PixelResolution, 0)
        If barHeightPixels < 1 Then
            barHeightPixels = 1
        End If

        ' Derived from the already rounded narrow width, so the ratio acts on whole pixels. A
        ' 3-pixel X with ratio 2.5 gives 7.5, which rounds to 8.
        wideBarWidthPixels = Math.Round(XDimensionPixels * narrow2WideRatio, 0)

        ' With the defaults at 300 dpi, the tall bar is 38 pixels, the short bar 15 and the
        ' spacing 8.
        postNetTallBarHeightPixels = Math.Round(postnetHeightTallBar * PixelResolution, 0)
        If postNetTallBarHeightPixels < 1 Then
            postNetTallBarHeightPixels = 1
        End If

        postNetShortBarHeightPixels = Math.Round(postnetHeightShortBar * PixelResolution, 0)
        If postNetShortBarHeightPixels < 1 Then
            postNetShortBarHeightPixels = 1
        End If

        postNetSpacingPixels = Math.Round(postnetSpacing * PixelResolution, 0)
        If postNetSpacingPixels < 1 Then
            postNetSpacingPixels = 1
        End If

        supSeparationPixels = Math.Round(supSeparationCM * PixelResolution, 0)
        If supSeparationPixels < 1 Then
            supSeparationPixels = 1
        End If
    End Sub

    ''' <summary>
    ''' Converts the same centimetre settings to inches (divide by 2.54) and stores them in the
    ''' "Pixels" fields, with no rounding and no minimums. For example, a 1 cm bar height becomes
    ''' 0.3937. Any later pixel-based code would read these fields as inches.
    ''' </summary>
    Friend Sub CalculateSizesInches()

        captionTopSpacePixels = captionTopSpace / 2.54!
        captionBottomSpacePixels = captionBottomSpace / 2.54!
        XDimensionPixels = X_Dimension / 2.54!
        topMarginPixels = topMarginCM / 2.54!
        leftMarginPixels = leftMarginCM / 2.54!
        barHeightPixels = barHeightCM / 2.54!
        wideBarWidthPixels = XDimensionPixels * narrow2WideRatio
        postNetTallBarHeightPixels = postnetHeightTallBar / 2.54!
        postNetShortBarHeightPixels = postnetHeightShortBar / 2.54!
        postNetSpacingPixels = postnetSpacing / 2.54!
        supSeparationPixels = supSeparationCM / 2.54!
        hrMarginPixels = hrMargin / 2.54!
    End Sub


    ''' <summary>
    ''' Vertical space taken by the top caption: its font height plus the gap, or 0 when there is no
    ''' caption. DrawBar, DrawPostNetBar, DrawHRText, DrawBearerBars, PaintDemo and the canvas
    ''' height all use it, so they agree on where the bars start.
    ''' </summary>
    Private Function getCaptionAboveHeight() As Single
        If captionAbove.Length <> 0 Then
            getCaptionAboveHeight = CaptionTextFontHeightAbove + captionTopSpacePixels
        Else
            getCaptionAboveHeight = 0
        End If
    End Function

    ''' <summary>
    ''' Converts any bitmap to 1 bit per pixel. It first redraws the bitmap into 32bppPArgb if
    ''' needed, then reads each pixel and sets the output bit only for pixels brighter than half.
    ''' The returned bitmap is new; a converted input is disposed here, so the caller must not use
    ''' the bitmap it passed in afterwards.
    ''' </summary>
    Friend Function OneBitPerPixel( _
        ByVal bmpPicture As Bitmap) As Bitmap

        Dim blnIndexedBitmap As Bitmap = bmpPicture
        Dim blnPargbBitmap As Bitmap = Nothing
        Dim blnPargbBitmapGraphics As Graphics
        Dim blnPargbBitmapData As BitmapData
        Dim blnIndexedBitmapData As BitmapData
        Dim blnRowOffset As Integer
        Dim blnColumnOffset As Integer
        Dim blnTransparencyColor As System.Drawing.Color
        Dim blnLightness As Single

        Const lightnessThreshold = 0.5F  'no shading in 1 bit per pixel.  Only black and white

        ' An input that is already 32bppPArgb is read directly and is not disposed. Any other
        ' format is drawn into a new premultiplied bitmap, so the loop can assume 4 bytes per
        ' pixel.
        If blnIndexedBitmap.PixelFormat <> PixelFormat.Format32bppPArgb Then
            blnPargbBitmap = New Bitmap(blnIndexedBitmap.Width, _
                blnIndexedBitmap.Height, PixelFormat.Format32bppPArgb)
            blnPargbBitmapGraphics = Graphics.FromImage(blnPargbBitmap)

            blnPargbBitmapGraphics.DrawImage(blnIndexedBitmap, _
                        New Rectangle(0, 0, blnIndexedBitmap.Width, blnIndexedBitmap.Height), _
                        0, 0, blnIndexedBitmap.Width, blnIndexedBitmap.Height, GraphicsUnit.Pixel)

            blnIndexedBitmap.Dispose()
            blnPargbBitmapGraphics.Dispose()

            blnIndexedBitmap = blnPargbBitmap
        End If

        bmpPicture = blnIndexedBitmap

        blnPargbBitmapData = blnIndexedBitmap.LockBits( _
            New Rectangle(0, 0, blnIndexedBitmap.Width, blnIndexedBitmap.Height), _
                ImageLockMode.ReadOnly, blnIndexedBitmap.PixelFormat)
        ' A new Format1bppIndexed bitmap starts with every bit 0, which is black in the default
        ' palette, so only the white pixels need writing.
        bm = New Bitmap(bmpPicture.Width, bmpPicture.Height, PixelFormat.Format1bppIndexed)

        blnIndexedBitmapData = bm.LockBits(New Rectangle(0, 0, bm.Width, bm.Height), ImageLockMode.ReadWrite, PixelFormat.Format1bppIndexed)
        Dim sTime As System.DateTime = System.DateTime.Now

        Dim y = 0
        Dim x = 0
        ' The loop reads every pixel once; its cost grows with width × height.
        For y = 0 To blnIndexedBitmap.Height - 1
            x = 0
            Do While x < blnIndexedBitmap.Width
                ' The row start uses Stride, because rows may be padded beyond width × 4 bytes;
                ' the column offset is 4 bytes per pixel.
                blnRowOffset = (y * blnPargbBitmapData.Stride)
                blnColumnOffset = (x * 4)

                ' In memory a 32bpp pixel is laid out blue, green, red, alpha, so offset +2 is
                ' red, +1 green and +0 blue. Alpha is ignored. A fully transparent premultiplied
                ' pixel has zero colour channels and therefore comes out black.
                blnTransparencyColor = Color.FromArgb(Marshal.ReadByte(blnPargbBitmapData.Scan0, _
                        blnRowOffset + blnColumnOffset + 2), _
                        Marshal.ReadByte(blnPargbBitmapData.Scan0, blnRowOffset + blnColumnOffset + 1), _
                        Marshal.ReadByte(blnPargbBitmapData.Scan0, blnRowOffset + blnColumnOffset))
                ' GetBrightness returns (max + min) / 2 of the RGB channels on a 0 to 1 scale. Mid
                ' grey 128 gives about 0.502 and turns white; 127 gives about 0.498 and stays
                ' black.
                blnLightness = blnTransparencyColor.GetBrightness()

                If blnLightness > lightnessThreshold Then
                    SetIndexedPixel(x, y, blnIndexedBitmapData, True)
                Else
                    'don't set the other pixels because they are already black
                    'this shortens processing time
                End If
                x += 1
            Loop
        Next y

        ' Both bitmaps are unlocked before the temporary 32bpp copy is disposed, so neither keeps
        ' a lock after the call.
        bm.UnlockBits(blnIndexedBitmapData)
        blnIndexedBitmap.UnlockBits(blnPargbBitmapData)
        If blnPargbBitmap IsNot Nothing Then blnPargbBitmap.Dispose()

        'return result
        OneBitPerPixel = bm

    End Function

    ''' <summary>
    ''' Writes one pixel into locked 1-bit-per-pixel data. It reads the byte that holds the pixel,
    ''' changes just that bit, and writes the byte back, so the other seven pixels in the byte are
    ''' kept.
    ''' </summary>
    Protected Sub SetIndexedPixel( _
        ByVal x As Integer, _
        ByVal y As Integer, _
        ByVal bmd As System.Drawing.Imaging.BitmapData, _
        ByVal pixel As Boolean)

        ' For x = 10 on row 2: the byte index is 2 × Stride + (10 >> 3) = 2 × Stride + 1, and the
        ' mask is &H80 >> (10 And 7) = &H20. The leftmost pixel of each byte is the high bit.
        Dim blnByteData As Integer
        Dim blnByteValue As Byte
        Dim blnBitValue As Byte

        'Get byte index from x-coordinate and multiply y - coordinate by scanline:
        blnByteData = y * bmd.Stride + (x >> 3)

        'Get byte value from the bitmap:
        blnByteValue = Marshal.ReadByte(bmd.Scan0, blnByteData)

        'Create an initial pixelmask:
        blnBitValue = Convert.ToByte(&H80 >> (x And 7))

        'Force masked pixel bits to 1:
        If pixel Then
            blnByteValue = blnByteValue Or blnBitValue

            'Force masked pixel bits to 0:
        Else
            blnByteValue = blnByteValue And Not blnBitValue
        End If

        'Write byte back to indexed data:
        Marshal.WriteByte(bmd.Scan0, blnByteData, blnByteValue)

    End Sub

    ''' <summary>
    ''' Returns the font's descent in the font's own unit (pixels for the pixel-unit fonts built
    ''' here), truncated. It scales the design-unit cell descent by Size / EmHeight; a size of 40
    ''' with descent 400 of em 2000 gives 8. The Regular style metrics are used whatever the font's
    ''' style.
    ''' </summary>
    Friend Function GetFontDecentInPixels( _
        ByVal FontToCheck As Font) As Integer

        Dim lclCellDescent As Integer = _
            FontToCheck.FontFamily.GetCellDescent(FontStyle.Regular)

        GetFontDecentInPixels = CInt(Fix(FontToCheck.Size * lclCellDescent / FontToCheck.FontFamily.GetEmHeight(FontStyle.Regular)))
    End Function

    ''' <summary>
    ''' font height includes the decent
    ''' </summary>
    Friend Function GetFontHeightPixels(ByVal inFont As Font, ByVal res As Single) As Integer
        ' Truncated line height at the given resolution plus the truncated descent, so each part
        ' is rounded down separately before the two are added.
        GetFontHeightPixels = CInt(Fix(inFont.GetHeight(res))) + GetFontDecentInPixels(inFont)
    End Function

    ''' <summary>
    ''' Builds the actual top and bottom caption fonts for the target Graphics and stores their
    ''' heights. In Inch page units the designer's font is copied; otherwise its Size is read as
    ''' points and converted to a pixel size for the resolution. Both caption fonts are rebuilt on
    ''' every call and the old ones disposed.
    ''' </summary>
    Friend Sub SetCaptionFont( _
        ByVal grfx As Graphics, _
        ByVal fltResolution As Single)

        ' Above Font
        Dim fltFontSizeAbove As Single    'in points
        Dim IDA_DPI As Single             'inches
        Dim GFX_DPI As Single             'inches
        Dim GFX_FontSizeAbove As Single   'points

        ' The previous font is disposed before it is replaced, so repeated calls do not leak font
        ' handles.
        If Not actualCaptionFontAbove Is Nothing Then
            actualCaptionFontAbove.Dispose()
        End If


        If grfx.PageUnit = GraphicsUnit.Inch Then
            ' Creating the font can throw when the family name is unusable; the catch falls back
            ' to 10-point Arial and keeps nothing of the original style.
            Try
                actualCaptionFontAbove = New Font( _
                    captionFontAbove.Name, _
                    captionFontAbove.Size, _
                    captionFontAbove.Style)
            Catch
                actualCaptionFontAbove = New Font( _
                    "Arial", _
                    10)
            End Try
        Else
            'get font height
            fltFontSizeAbove = captionFontAbove.Size

            ' Points per inch divided by the point size. With 10 points this is 7.2.
            IDA_DPI = 72 / fltFontSizeAbove

            'calculate the DPI of the DPI pages when printing
            GFX_DPI = fltResolution / 96

            'if DPI < 1 then make DPI = 1
            If GFX_DPI < 1 Then
                GFX_DPI = 1
            End If

            'calculate font size to print given the resolution being printed on
            GFX_FontSizeAbove = Int(96 / IDA_DPI * GFX_DPI)

            Try
                actualCaptionFontAbove = New Font( _
                    captionFontAbove.Name, _
                    GFX_FontSizeAbove, _
                    captionFontAbove.Style, GraphicsUnit.Pixel)
            Catch
                'captionFontAbove is not a font, so select Arial
                actualCaptionFontAbove = New Font("Arial", _
                    GFX_FontSizeAbove, GraphicsUnit.Pixel)
            End Try
        End If

        ' In pixel units the height is the truncated GetHeight plus the descent. Otherwise it is
        ' in inches: line spacing times size/72 divided by the em height. A 10-point font with a
        ' line-spacing-to-em ratio of 1.15 gives about 0.16 inch.
        If grfx.PageUnit = GraphicsUnit.Pixel Then
            'this now includes the decsent length
            CaptionTextFontHeightAbove = CInt(Fix(actualCaptionFontAbove.GetHeight(fltResolution)))
            CaptionTextFontHeightAbove += GetFontDecentInPixels(actualCaptionFontAbove)
        Else
            ' This branch reads the metrics of captionFontAbove, not of the scaled font, because
            ' the inch height is worked out from the point size directly.
            Dim fltLineSpacing As Single = captionFontAbove.FontFamily.GetLineSpacing(captionFontAbove.Style)
            Dim fltEmHeight As Single = captionFontAbove.FontFamily.GetEmHeight(captionFontAbove.Style)
            Dim fltSize As Single = captionFontAbove.Size
            CaptionTextFontHeightAbove = fltLineSpacing * (fltSize / 72 / fltEmHeight)
        End If

        'Below Font
        Dim fltFontSizeBelow As Single    'in points
        Dim BELOW_IDA_DPI As Single             'inches
        Dim BELOW_GFX_DPI As Single             'inches
        Dim BELOW_GFX_FontSizeBelow As Single   'points

        ' Same steps as for the top caption, applied to the bottom caption font and its height.
        If Not actualCaptionFontBelow Is Nothing Then
            actualCaptionFontBelow.Dispose()
        End If

        If grfx.PageUnit = GraphicsUnit.Inch Then
            Try
                actualCaptionFontBelow = New Font( _
                    captionFontBelow.Name, _
                    captionFontBelow.Size, _
                    captionFontBelow.Style)
            Catch
                actualCaptionFontBelow = New Font( _
                    "Arial", _
                    10)
            End Try
        Else
            'get font height
            fltFontSizeBelow = captionFontBelow.Size

            ' For example, 12 points gives 6, and at 300 dpi 96/6 × 3.125 = 50 pixels.
            BELOW_IDA_DPI = 72 / fltFontSizeBelow

            'calculate to DPI of the DPI pages when printing
            BELOW_GFX_DPI = fltResolution / 96

            If BELOW_GFX_DPI < 1 Then
                BELOW_GFX_DPI = 1
            End If

            'calculate font size to print given the resolution being printed on
            BELOW_GFX_FontSizeBelow = Int(96 / BELOW_IDA_DPI * BELOW_GFX_DPI)

            Try
                actualCaptionFontBelow = New Font( _
                        captionFontBelow.Name, _
                        BELOW_GFX_FontSizeBelow, _
                        captionFontBelow.Style, GraphicsUnit.Pixel)
            Catch
                'captionFontBelow is not a font, so select Arial
                actualCaptionFontBelow = New Font("Arial", _
                    BELOW_GFX_FontSizeBelow, GraphicsUnit.Pixel)
            End Try
        End If

        ' The bottom caption height is used for its layout rectangle in DrawBottomCaption and
        ' added to the canvas height in CalculateCanvasSize.
        If grfx.PageUnit = GraphicsUnit.Pixel Then
            CaptionTextFontHeightBelow = CInt(Fix(actualCaptionFontBelow.GetHeight(fltResolution)))
            CaptionTextFontHeightBelow += GetFontDecentInPixels(actualCaptionFontBelow)
        Else
            Dim fltLineSpacing As Single = captionFontBelow.FontFamily.GetLineSpacing(captionFontBelow.Style)
            Dim fltEmHeight As Single = captionFontBelow.FontFamily.GetEmHeight(captionFontBelow.Style)
            Dim fltSize As Single = captionFontBelow.Size
            CaptionTextFontHeightBelow = fltLineSpacing * (fltSize / 72 / fltEmHeight)
        End If
    End Sub

    ''' <summary>
    ''' Truncates toward zero rather than rounding: Fix(val × divI) / divF. With divI = divF = 100,
    ''' 1.239 becomes 123 / 100 = 1.23, and -1.239 becomes -1.23.
    ''' </summary>
    Private Function getDeci(ByVal val As Single, ByVal divF As Single, _
                            ByVal divI As Integer) As Single
        Return CInt(Fix(val * divI)) / divF
    End Function

    ''' <summary>
    ''' Draws the top caption in a rectangle the full canvas width wide, starting at the top margin,
    ''' so its alignment setting places it relative to the whole image and not just the bars. The
    ''' smoothing and text hints are saved and put back afterwards.
    ''' </summary>
    Friend Sub DrawTopCaption(ByVal grfx As Graphics)

        'do not change from AntiAlias
        'text will not render correctly at smaller sizes
        'when Highquality is used.
        Dim hq As SmoothingMode = grfx.SmoothingMode
        Dim textQuality As TextRenderingHint = grfx.TextRenderingHint

        ' Anti-aliasing is applied just for this text; the caller's previous smoothing mode and
        ' text rendering hint are restored at the end.
        grfx.TextContrast = 6
        grfx.SmoothingMode = SmoothingMode.AntiAlias
        grfx.TextRenderingHint = TextRenderingHint.AntiAliasGridFit

        'set caption top fonts
        Dim txtbrush As SolidBrush = New SolidBrush(captionTopColor)
        ' The y uses topMarginPixels as it stands, so this must run before CreateBitmap shifts the
        ' margin for top text.
        Dim captionTopRect As RectangleF = New RectangleF( _
             mXOffset, _
             mYOffset + topMarginPixels, _
             CanvasSize.Width, _
             CaptionTextFontHeightAbove)
        ' Assigning FormatFlags replaces all the flags GenericTypographic brings with it, leaving
        ' only MeasureTrailingSpaces, so trailing spaces count when the line is aligned.
        Dim sf As StringFormat = StringFormat.GenericTypographic
        sf.Alignment = captionTopAlignment
        sf.FormatFlags = StringFormatFlags.MeasureTrailingSpaces

        grfx.DrawString( _
            captionAbove, _
            actualCaptionFontAbove, _
            txtbrush, _
            captionTopRect, _
            sf)

        txtbrush.Dispose()
        txtbrush = Nothing
        sf.Dispose()

        grfx.SmoothingMode = hq
        grfx.TextRenderingHint = textQuality
    End Sub

    ''' <summary>
    ''' Draws the bottom caption below everything else. Its y is built by adding up, in layout
    ''' order, every block drawn above it, and that sum must match the heights CalculateCanvasSize
    ''' adds or the caption will overlap or drift.
    ''' </summary>
    Friend Sub DrawBottomCaption( _
        ByVal grfx As Graphics)

        'do not change from AntiAlias
        'text will not render correctly at smaller sizes
        'when Highquality is used.
        Dim hq As SmoothingMode = grfx.SmoothingMode
        Dim textQuality As TextRenderingHint = grfx.TextRenderingHint

        grfx.TextContrast = 6
        grfx.SmoothingMode = SmoothingMode.AntiAlias
        grfx.TextRenderingHint = TextRenderingHint.AntiAliasGridFit


        ' The brush is created with the background colour and switched to captionBottomColor just
        ' before drawing; only the final colour is used.
        Dim txtbrush As SolidBrush = New SolidBrush(backgroundColor)
        Dim captionBottomY As Single = 0
        captionBottomY += topMarginPixels
        ' Sample sum at 300 dpi with no top caption: top margin 24 + caption gap 12 + bars 118 +
        ' text 40 + text margin 12 + 1 = 207 pixels from the top.
        If captionAbove <> "" Then
            captionBottomY += captionTopSpacePixels + CaptionTextFontHeightAbove
        End If
        If captionBelow <> "" Then
            captionBottomY += captionBottomSpacePixels
        End If
        ' Postal symbologies use the tall postal height instead of barHeightPixels, since that is
        ' how tall those bars are drawn.
        If symbology <> Symbologies.Postnet AndAlso _
            symbology <> Symbologies.Planet AndAlso _
            symbology <> Symbologies.IntelligentMail Then
            captionBottomY += barHeightPixels
        Else
            captionBottomY += postNetTallBarHeightPixels
        End If
        If showText Then
            captionBottomY += HRTextFontHeight
            captionBottomY += hrMarginPixels
            ' For EAN/UPC the guard bars reach half a text line below the bars. That extra room is
            ' added when the text sits on top or is hidden; with text at the bottom, the text line
            ' already covers it.
            If showTextLocation = HRTextPositions.Top AndAlso _
                (symbology = Symbologies.UPCe OrElse _
                symbology = Symbologies.UPCa OrElse _
                symbology = Symbologies.Ean8 OrElse _
                symbology = Symbologies.Ean13) Then
                captionBottomY += HRTextFontHeight * 0.5F
            End If
        Else
            If symbology = Symbologies.UPCe OrElse _
                symbology = Symbologies.UPCa OrElse _
                symbology = Symbologies.Ean8 OrElse _
                symbology = Symbologies.Ean13 Then
                captionBottomY += HRTextFontHeight * 0.5F
            End If
        End If
        ' One extra pixel in pixel page units keeps the caption from touching whatever is drawn
        ' just above it.
        If grfx.PageUnit = GraphicsUnit.Pixel Then
            captionBottomY += 1
        End If

        Dim captionBottomRect As RectangleF = New RectangleF( _
            mXOffset, _
            captionBottomY + mYOffset, _
            CanvasSize.Width, _
            CaptionTextFontHeightBelow)

        Dim sf As StringFormat = StringFormat.GenericTypographic
        sf.FormatFlags = StringFormatFlags.MeasureTrailingSpaces
        sf.Alignment = captionBottomAlignment
        txtbrush.Color = captionBottomColor
        grfx.DrawString( _
            captionBelow, _
            actualCaptionFontBelow, _
            txtbrush, _
            captionBottomRect, _
            sf)
        txtbrush.Dispose()
        txtbrush = Nothing

        grfx.SmoothingMode = hq
        grfx.TextRenderingHint = textQuality

    End Sub

    ''' <summary>
    ''' Stamps the word "DEMO" over the top of the bars about four times in ten. The random source
    ''' is seeded with the current second, so calls within the same second make the same choice.
    ''' </summary>
    Friend Sub PaintDemo( _
        ByVal grfx As Graphics, _
        ByVal fltResolution As Single)

        Dim rand As Random = New Random(DateTime.Now.Second)
        Dim randomDirection As Double = rand.NextDouble

        Dim demoString As String
        Dim lclDemoFont As Font
        Dim demoBrush As SolidBrush
        Dim sf As StringFormat

        ' NextDouble is in [0, 1), so values above 0.6 happen with a probability of about 0.4.
        If randomDirection > 0.6 Then
            demoString = "DEMO"
            lclDemoFont = Nothing
            demoBrush = New SolidBrush(backgroundColor)
            sf = StringFormat.GenericTypographic
            sf.Alignment = StringAlignment.Center
            sf.FormatFlags = StringFormatFlags.MeasureTrailingSpaces

            grfx.SmoothingMode = SmoothingMode.AntiAlias
            grfx.TextRenderingHint = TextRenderingHint.AntiAliasGridFit

            ' change the demo text to an appropriate size for the dpi
            Dim fltDemoFontSize As Single = 12 ' 12 pt font
            Dim IDA_DPI As Single = 72 / fltDemoFontSize
            Dim GFX_DPI As Single = fltResolution / 96  ' calculate the DPI of the DPI pages when printing
            If GFX_DPI < 1 Then
                GFX_DPI = 1 ' if DPI < 1 then make DPI = 1
            End If

            Dim GFX_FontSize As Single = Int(96 / IDA_DPI * GFX_DPI)
            lclDemoFont = New Font(DemoFont.Name, GFX_FontSize, DemoFont.Style, GraphicsUnit.Pixel)

            ' The stamp's width comes from MeasureStringOnPageUnits and its left edge centres it
            ' on the canvas: (CanvasSize.Width − width) / 2.
            Dim DemoTextWidth As Single = MeasureStringOnPageUnits(grfx, lclDemoFont, demoString)
            Dim DemoTextHeight As Single = 0
            If grfx.PageUnit = GraphicsUnit.Pixel Then
                DemoTextHeight = lclDemoFont.GetHeight(fltResolution)
            Else
                Dim fltLineSpacing As Single = lclDemoFont.FontFamily.GetLineSpacing(lclDemoFont.Style)
                Dim fltEmHeight As Single = lclDemoFont.FontFamily.GetEmHeight(lclDemoFont.Style)
                Dim fltSize As Single = lclDemoFont.Size
                DemoTextHeight = fltLineSpacing * (fltSize / 72 / fltEmHeight)
            End If

            Dim DemoLeft As Single = (CanvasSize.Width - DemoTextWidth) / 2
            Dim DemoTop As Single

            ' Places the stamp one pixel above the first bar row, just under the top caption, so
            ' it covers the top of the bars.
            DemoTop = topMarginPixels + getCaptionAboveHeight() - 1

            Dim DemoRect As RectangleF = New RectangleF(DemoLeft + mXOffset, _
                 DemoTop + mYOffset, DemoTextWidth, DemoTextHeight)

            ' The box is filled with the background colour first, so the black text stays readable
            ' over the bars.
            grfx.FillRectangle(demoBrush, DemoRect)

            demoBrush.Color = Color.Black
            grfx.DrawString(demoString, lclDemoFont, demoBrush, DemoRect, sf)
            lclDemoFont.Dispose()
            lclDemoFont = Nothing
            demoBrush.Dispose()
            demoBrush = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Sets up a Graphics transform so content drawn in unrotated canvas coordinates lands in the
    ''' positive quadrant after rotating. For 90 degrees a point (x, y) maps to (Height − y, x), so
    ''' on a 200×100 canvas, (0,0) goes to (100,0) and (200,100) goes to (0,200).
    ''' </summary>
    Public Sub RotateTheImage(ByVal grfx As System.Drawing.Graphics)
        'Set the origin and rotation point of the image
        Select Case rotationAngle
            ' Each rotation is paired with a translation by the matching canvas side, so nothing
            ' is drawn at negative coordinates. Angles other than these three leave the transform
            ' unchanged.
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
    ''' Measures string width with MeasureString's default format, which adds some padding, unlike
    ''' getStringSize's typographic measure. In pixel units the width is truncated to whole pixels,
    ''' so bar positions computed from it stay on the pixel grid.
    ''' </summary>
    Friend Function MeasureStringOnPageUnits( _
        ByVal lclGrfx As Graphics, _
        ByVal lclFont As Font, _
        ByVal StringToMeasure As String) As Single

        Dim lclStringSize As SizeF = lclGrfx.MeasureString(StringToMeasure, lclFont)
        If lclGrfx.PageUnit = GraphicsUnit.Pixel Then
            MeasureStringOnPageUnits = CInt(Fix(lclStringSize.Width))
        Else
            MeasureStringOnPageUnits = lclStringSize.Width
        End If
    End Function

    ''' <summary>
    ''' Builds and returns the finished barcode bitmap at the given dpi. The incoming bmpPicture is
    ''' replaced, never drawn on or disposed. Check-character settings changed here are saved first
    ''' and restored on both the success and the error exit.
    ''' </summary>
    Friend Function CreateBitmap( _
        ByVal bmpPicture As Bitmap, _
            ByVal resolution As Integer) As Bitmap

        Dim grfx As Graphics = Nothing
        ' Fresh position and error objects for each call, so values from an earlier image cannot
        ' leak into this one.
        UPC_HR_TextPosition = New UPCHRTextPositions
        UPC_HR_TextPosition.Clear()
        DataErrors = New SymbologyDataErrors
        DataErrors.Clear()
        ' These two settings are changed below just for this render; the saved copies are written
        ' back before every return.
        Dim existingCheckDigitSetting As Boolean = inCheckCharacterInText
        Dim existingCheckCharacterENabled As Boolean = checkCharacter
        ' For Code128, EAN and UPC a check character is always generated. Code128 keeps it out of
        ' the readable text; EAN and UPC show it.
        If (inSymbology = Symbologies.Code128) OrElse _
            (inSymbology = Symbologies.Ean13) OrElse _
            (inSymbology = Symbologies.Ean8) OrElse _
            (inSymbology = Symbologies.UPCa) OrElse _
            (inSymbology = Symbologies.UPCe) Then
            'Code128, EAN and UPC are the only properly formatted symbologies
            'for this product, so it is better to leave the check digits to the
            'program to set, with the user taking over this role later when
            'properly formatted
            checkCharacter = True
            If inSymbology = Symbologies.Code128 Then
                inCheckCharacterInText = False
            ElseIf inSymbology = Symbologies.Ean13 OrElse _
                    inSymbology = Symbologies.Ean8 OrElse _
                    inSymbology = Symbologies.UPCa OrElse _
                    inSymbology = Symbologies.UPCe Then
                inCheckCharacterInText = True
            End If
        End If
        ' Encoding has to follow the check-character overrides, because it reads them, and precede
        ' all sizing, which reads EncodedData and DataErrors.
        EncodeDataForBarcoding()

        ' Pixels per centimetre: 300 dpi / 2.54 = 118.11.
        Dim conv As Single = resolution / 2.54!
        'calculate graphics pixel device resolution is in inches so divide by 2.54
        'to get inches from cm
        CalculateSizesPixels(conv)

        ' A 1×1 bitmap with the target resolution gives a Graphics whose DPI matches the output,
        ' so fonts and strings are measured as they will be drawn before the real image size is
        ' known.
        Dim smallImage As Bitmap
        smallImage = New Bitmap(1, 1)
        smallImage.SetResolution(resolution, resolution)
        grfx = Graphics.FromImage(smallImage)
        grfx.PageUnit = GraphicsUnit.Pixel
        grfx.PageScale = 1
        ' Fonts must be set before CalculateCanvasSize, because the canvas uses their heights and
        ' the EAN/UPC widths measure digits with textFont.
        SetCaptionFont(grfx, resolution)
        SetHRTextFont(grfx, resolution)
        CalculateCanvasSize(grfx)
        ' A bitmap too large to allocate throws here; the catch returns a small bitmap with an
        ' explanation instead, and the caller gets no exception.
        Try
            bmpPicture = New Bitmap(CInt(Fix(CanvasSize.Width)), CInt(Fix(CanvasSize.Height)))
            bmpPicture.SetResolution(resolution, resolution)
        Catch
            'error from too large of an image
            Dim errorDescription As String = "The pixel size of the image has " & _
                    "been exceeded. Please reduce the values of either the " & _
                    "Xdimension, or the Image Resolution."
            ' The error image is sized exactly to the message measured in the bottom caption font,
            ' then filled white and written in black.
            Dim errorSize As SizeF = grfx.MeasureString(errorDescription, captionFontBelow)
            Dim errorHeight As Single = errorSize.Height
            Dim errorWidth As Single = errorSize.Width
            grfx.Dispose()
            smallImage.Dispose()
            smallImage = New Bitmap(CInt(Fix(errorWidth)), CInt(Fix(errorHeight)))
            smallImage.SetResolution(resolution, resolution)
            grfx = Graphics.FromImage(smallImage)
            grfx.PageUnit = GraphicsUnit.Pixel
            grfx.PageScale = 1
            Using whiteBrush As New SolidBrush(Color.White), blackBrush As New SolidBrush(Color.Black)
                grfx.FillRectangle(whiteBrush, 0, 0, errorWidth, errorHeight)
                grfx.DrawString(errorDescription, captionFontBelow, blackBrush, 0, 0)
            End Using
            grfx.Dispose()
            ' The same restore and clean-up as the normal exit, so the error path leaves the
            ' settings as it found them.
            inCheckCharacterInText = existingCheckDigitSetting
            checkCharacter = existingCheckCharacterENabled
            ClearTableValues()
            Return smallImage
        End Try
        ' The scratch Graphics and bitmap are released once measuring is done; all drawing from
        ' here on targets bmpPicture.
        grfx.Dispose()
        grfx = Nothing
        smallImage.Dispose()
        smallImage = Nothing

        grfx = Graphics.FromImage(bmpPicture)
        ' A transparent background is painted white, so the output bitmap never has transparent
        ' areas from Clear.
        If backgroundColor <> Color.Transparent Then
            grfx.Clear(backgroundColor)
        Else
            grfx.Clear(Color.White)
        End If
        grfx.PageUnit = GraphicsUnit.Pixel
        grfx.PageScale = 1

        ' Bars are drawn only when there is encoded data and no error; otherwise the else branch
        ' replaces the image with the error text.
        If EncodedData.ToString <> "" AndAlso DataErrors.ErrorDescription = "" Then
            ' The original top margin is kept because top text pushes topMarginPixels down for the
            ' bars, and the bottom caption needs the unshifted value.
            Dim topMarginTemp As Single = topMarginPixels
            'set the image output values (graphic for barcode)
            If captionAbove <> "" Then
                DrawTopCaption(grfx)
            End If
            ' Text positions are computed while XCoordForBar still holds the left start;
            ' PaintBarcode moves it afterwards.
            CalculateUPCEANTextPositions(grfx, textFont, EncodedData.ToString)

            ' With text on top, the text is drawn at the unshifted margin, then the margin grows
            ' by the text height plus its gap so the bars start below the text. For example, 24 +
            ' 40 + 12 = 76.
            If showText AndAlso showTextLocation = HRTextPositions.Top Then
                DrawHRText(grfx, HRText.ToString, resolution)
                topMarginPixels = topMarginTemp
                topMarginPixels += HRTextFontHeight
                topMarginPixels += hrMarginPixels
            End If
            PaintBarcode(grfx)
            If showText AndAlso showTextLocation = HRTextPositions.Bottom Then
                DrawHRText(grfx, HRText.ToString, resolution)
            End If

            ' The margin is reset first because DrawBottomCaption adds up every block, including
            ' the top text, from the original margin.
            If captionBelow <> "" Then
                topMarginPixels = topMarginTemp
                DrawBottomCaption(grfx)
            End If

            ' Drawn after the bars so the stamp covers them.
            PaintDemo(grfx, resolution)

            'rotate image as required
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
        Else
            'set the image output values for error text
            DrawErrorText(grfx, DataErrors.ErrorDescription, resolution, False)
            grfx.Dispose()
            bmpPicture.Dispose()
            'now we have the size, we create the proper image and call the method to create the error text
            bmpPicture = New Bitmap(CInt(Fix(CanvasSize.Width)), CInt(Fix(CanvasSize.Height)))

            grfx = Graphics.FromImage(bmpPicture)
            DrawErrorText(grfx, DataErrors.ErrorDescription, resolution, True)
            grfx.Dispose()
            grfx = Nothing
        End If
        ' Restored after every successful or error render, so the user's check-character choices
        ' are unchanged after the call.
        inCheckCharacterInText = existingCheckDigitSetting
        checkCharacter = existingCheckCharacterENabled
        ClearTableValues()
        Return bmpPicture

    End Function

    ''' <summary>
    ''' Sizes CanvasSize to a message in the top caption font and, when doPaint is true, fills the
    ''' background and draws the message in the bar colour at the offset origin. Calling it once
    ''' without painting is how CreateBitmap learns the size.
    ''' </summary>
    Friend Sub DrawErrorText(ByVal grfx As Graphics, _
        ByVal TextToDraw As String, _
        ByVal resolution As Integer, ByVal doPaint As Boolean)

        'Create the brush to draw with.
        Dim br As Brush = New SolidBrush(barColor)

        ' The font is rebuilt on each call because it is disposed at the end of this method.
        SetCaptionFont(grfx, resolution)
        Dim errorFont As Font = actualCaptionFontAbove

        ' Inch page units are switched to pixels so the measured size can be used directly as
        ' bitmap dimensions.
        If grfx.PageUnit = GraphicsUnit.Inch Then
            grfx.PageUnit = GraphicsUnit.Pixel
        End If

        Dim textSize As SizeF = grfx.MeasureString(TextToDraw, errorFont)
        CanvasSize.Width = textSize.Width
        CanvasSize.Height = textSize.Height

        Dim textRect As System.Drawing.RectangleF = New RectangleF( _
                mXOffset, _
                mYOffset, _
                CanvasSize.Width, _
                CanvasSize.Height)

        If doPaint Then
            grfx.FillRectangle(New SolidBrush(backgroundColor), textRect)
            grfx.DrawString(TextToDraw, errorFont, br, textRect)
        End If
        br.Dispose()
        br = Nothing
        ' errorFont is the same object as actualCaptionFontAbove, so disposing it here leaves the
        ' top caption font unusable until SetCaptionFont runs again.
        errorFont.Dispose()
        errorFont = Nothing

    End Sub

    ''' <summary>
    ''' Works out the x positions of the EAN/UPC text groups by walking the module layout from
    ''' XCoordForBar: the start guard, each group of 7-module digits, the centre guard, and the
    ''' add-on. When white bars are widened, each step also adds half its module count times the
    ''' widening, matching how the bars are spread.
    ''' </summary>
    Friend Sub CalculateUPCEANTextPositions(ByVal lclGrfx As Graphics, ByVal lclFont As Font, ByVal TextToCheck As String)
        Dim CurxCoord As Single = 0
        Dim suppX As Single = 0
        Dim charSize As Single = 0

        ' Text starts where the bars start, so this must run before PaintBarcode advances
        ' XCoordForBar.
        UPC_HR_TextPosition.FirstCharacterStart = XCoordForBar
        Select Case symbology
            Case Symbologies.UPCa
                ' UPC-A sample with start 24, digit width 20, X 4 and no widening: the second
                ' group starts at 24 + 20 + 12 = 56, ends at 56 + 168 = 224, the third group spans
                ' 244 to 412, and the last digit sits at 412 + 16 = 428.
                charSize = MeasureStringOnPageUnits(lclGrfx, lclFont, TextToCheck.Substring(0, 1))
                CurxCoord = UPC_HR_TextPosition.FirstCharacterStart + charSize + (3 * XDimensionPixels)
                If whiteBarIncrease > 0 Then
                    CurxCoord += ((3 / 2) * (XDimensionPixels * whiteBarIncrease))
                End If

                UPC_HR_TextPosition.SecondCharacterStart = CurxCoord
                CurxCoord += 42 * XDimensionPixels
                If whiteBarIncrease > 0 Then
                    CurxCoord += 21 * XDimensionPixels * whiteBarIncrease
                End If
                UPC_HR_TextPosition.SecondCharacterEnd = CurxCoord
                CurxCoord += 5 * XDimensionPixels
                If whiteBarIncrease > 0 Then
                    CurxCoord += ((5 / 2) * (XDimensionPixels * whiteBarIncrease))
                End If
                UPC_HR_TextPosition.ThirdCharacterStart = CurxCoord
                CurxCoord += 42 * XDimensionPixels
                If whiteBarIncrease > 0 Then
                    CurxCoord += 21 * XDimensionPixels * whiteBarIncrease
                End If
                UPC_HR_TextPosition.ThirdCharacterEnd = CurxCoord
                CurxCoord += 4 * XDimensionPixels
                If whiteBarIncrease > 0 Then
                    CurxCoord += 3 * XDimensionPixels * whiteBarIncrease
                End If
                UPC_HR_TextPosition.FourthCharacterStart = CurxCoord

                ' The add-on text is centred over the add-on bars: start = ((suppX − CurxCoord) −
                ' text width) / 2 + CurxCoord. With a 76-pixel span and 30-pixel text, it starts
                ' 23 pixels in.
                If blnUPCEANSupplement2 OrElse blnUPCEANSupplement5 Then
                    'A 2-digit add-on is positioned further left and slightly higher than a 5-digit add-on,
                    CurxCoord = UPC_HR_TextPosition.FourthCharacterStart + supSeparationPixels
                    ' A 2-digit add-on is 19 modules wide here and a 5-digit add-on 46, so they
                    ' get different centring spans.
                    If blnUPCEANSupplement2 Then
                        suppX = CurxCoord + (19 * XDimensionPixels)
                        If whiteBarIncrease > 0 Then
                            suppX += (10 * XDimensionPixels * whiteBarIncrease)
                        End If
                    ElseIf blnUPCEANSupplement5 Then
                        suppX = CurxCoord + (46 * XDimensionPixels)
                        If whiteBarIncrease > 0 Then
                            suppX += ((46 / 2) * (XDimensionPixels * whiteBarIncrease))
                        End If
                    End If
                    charSize = MeasureStringOnPageUnits(lclGrfx, lclFont, UPCEANSupplement)
                    UPC_HR_TextPosition.SupplementStart = (((suppX - CurxCoord) - charSize) / 2) + CurxCoord
                End If
                Exit Sub
            ' UPC-E has one six-digit group between the leading and trailing digits;
            ' ThirdCharacterStart is used for the trailing digit.
            Case Symbologies.UPCe
                charSize = MeasureStringOnPageUnits(lclGrfx, lclFont, TextToCheck.Substring(0, 1))
                CurxCoord = UPC_HR_TextPosition.FirstCharacterStart + charSize + (4 * XDimensionPixels)
                If whiteBarIncrease > 0 Then
                    CurxCoord += (4 / 2) * (XDimensionPixels * whiteBarIncrease)
                End If
                UPC_HR_TextPosition.SecondCharacterStart = CurxCoord
                CurxCoord += 43 * XDimensionPixels
                If whiteBarIncrease > 0 Then
                    CurxCoord += (45 / 2) * (XDimensionPixels * whiteBarIncrease)
                End If
                UPC_HR_TextPosition.SecondCharacterEnd = CurxCoord
                CurxCoord += 6 * XDimensionPixels
                If whiteBarIncrease > 0 Then
                    CurxCoord += (3 / 2) * (XDimensionPixels * whiteBarIncrease)
                End If
                UPC_HR_TextPosition.ThirdCharacterStart = CurxCoord

                ' UPC-E add-on positions are measured from the trailing digit position plus the
                ' separation gap.
                If blnUPCEANSupplement2 OrElse blnUPCEANSupplement5 Then
                    'A 2-digit add-on is positioned further left and slightly higher than a 5-digit add-on,
                    CurxCoord = UPC_HR_TextPosition.ThirdCharacterStart + supSeparationPixels
                    If blnUPCEANSupplement2 Then
                        suppX = CurxCoord + (19 * XDimensionPixels)
                        If whiteBarIncrease > 0 Then
                            CurxCoord += 10 * XDimensionPixels * whiteBarIncrease
                        End If
                    ElseIf blnUPCEANSupplement5 Then
                        suppX = CurxCoord + (46 * XDimensionPixels)
                        If whiteBarIncrease > 0 Then
                            CurxCoord += (46 / 2) * XDimensionPixels * whiteBarIncrease
                        End If
                    End If
                    charSize = MeasureStringOnPageUnits(lclGrfx, lclFont, UPCEANSupplement)
                    UPC_HR_TextPosition.SupplementStart = (((suppX - CurxCoord) - charSize) / 2) + CurxCoord
                End If
                Exit Sub
            ' EAN-8 has no leading digit, so the walk starts from the bar start plus the 3-module
            ' guard and leaves FirstCharacterStart unused for text.
            Case Symbologies.Ean8
                'guard bar
                CurxCoord += UPC_HR_TextPosition.FirstCharacterStart + 3 * XDimensionPixels
                If whiteBarIncrease > 0 Then
                    CurxCoord += (3 / 2) * (XDimensionPixels * whiteBarIncrease)
                End If
                UPC_HR_TextPosition.SecondCharacterStart = CurxCoord
                CurxCoord += 28 * XDimensionPixels
                If whiteBarIncrease > 0 Then
                    CurxCoord += (28 / 2) * (XDimensionPixels * whiteBarIncrease)
                End If
                UPC_HR_TextPosition.SecondCharacterEnd = CurxCoord
                CurxCoord += 5 * XDimensionPixels
                If whiteBarIncrease > 0 Then
                    CurxCoord += (5 / 2) * (XDimensionPixels * whiteBarIncrease)
                End If
                UPC_HR_TextPosition.ThirdCharacterStart = CurxCoord
                ' 7 × 4 modules is one group of four digits.
                CurxCoord += (7 * 4) * XDimensionPixels
                If whiteBarIncrease > 0 Then
                    CurxCoord += ((28 / 2) * (XDimensionPixels * whiteBarIncrease))
                End If
                UPC_HR_TextPosition.ThirdCharacterEnd = CurxCoord

                ' EAN add-ons start after the 3-module end guard and the separation gap, and use
                ' 20 or 47 module spans.
                If blnUPCEANSupplement2 OrElse blnUPCEANSupplement5 Then
                    'A 2-digit add-on is positioned further left and slightly higher than a 5-digit add-on,
                    CurxCoord = UPC_HR_TextPosition.ThirdCharacterEnd + (3 * XDimensionPixels) + supSeparationPixels
                    If blnUPCEANSupplement2 Then
                        suppX = CurxCoord + (20 * XDimensionPixels)
                        If whiteBarIncrease > 0 Then
                            CurxCoord += (10 * XDimensionPixels * whiteBarIncrease)
                        End If
                    ElseIf blnUPCEANSupplement5 Then
                        suppX = CurxCoord + (47 * XDimensionPixels)
                        If whiteBarIncrease > 0 Then
                            CurxCoord += ((47 / 2) * (XDimensionPixels * whiteBarIncrease))
                        End If
                    End If
                    charSize = MeasureStringOnPageUnits(lclGrfx, lclFont, UPCEANSupplement)
                    UPC_HR_TextPosition.SupplementStart = (((suppX - CurxCoord) - charSize) / 2) + CurxCoord
                End If
                Exit Sub

            ' EAN-13 walk: leading digit width, start guard and gap, six digits of 42 modules, a
            ' 5-module centre, and six more digits.
            Case Symbologies.Ean13
                charSize = MeasureStringOnPageUnits(lclGrfx, lclFont, TextToCheck.Substring(0, 1))
                CurxCoord = UPC_HR_TextPosition.FirstCharacterStart + charSize + (4 * XDimensionPixels)
                If whiteBarIncrease > 0 Then
                    CurxCoord += (4 / 2) * (XDimensionPixels * whiteBarIncrease)
                End If
                UPC_HR_TextPosition.SecondCharacterStart = CurxCoord
                CurxCoord += 42 * XDimensionPixels
                If whiteBarIncrease > 0 Then
                    CurxCoord += (42 / 2) * (XDimensionPixels * whiteBarIncrease)
                End If
                UPC_HR_TextPosition.SecondCharacterEnd = CurxCoord
                CurxCoord += 5 * XDimensionPixels
                If whiteBarIncrease > 0 Then
                    CurxCoord += (5 / 2) * (XDimensionPixels * whiteBarIncrease)
                End If
                UPC_HR_TextPosition.ThirdCharacterStart = CurxCoord
                CurxCoord += (6 * 7) * XDimensionPixels
                If whiteBarIncrease > 0 Then
                    CurxCoord += (42 / 2) * (XDimensionPixels * whiteBarIncrease)
                End If
                UPC_HR_TextPosition.ThirdCharacterEnd = CurxCoord
                ' EAN-13 has no trailing digit outside the bars, so the fourth position is 0.
                UPC_HR_TextPosition.FourthCharacterStart = 0

                If blnUPCEANSupplement2 OrElse blnUPCEANSupplement5 Then
                    'A 2-digit add-on is positioned further left and slightly higher than a 5-digit add-on,
                    CurxCoord = UPC_HR_TextPosition.ThirdCharacterEnd + (3 * XDimensionPixels) + supSeparationPixels
                    If blnUPCEANSupplement2 Then
                        suppX = CurxCoord + (20 * XDimensionPixels)
                        If whiteBarIncrease > 0 Then
                            CurxCoord += (10 * XDimensionPixels * whiteBarIncrease)
                        End If
                    ElseIf blnUPCEANSupplement5 Then
                        suppX = CurxCoord + (47 * XDimensionPixels)
                        If whiteBarIncrease > 0 Then
                            CurxCoord += ((47 / 2) * (XDimensionPixels * whiteBarIncrease))
                        End If
                    End If
                    charSize = MeasureStringOnPageUnits(lclGrfx, lclFont, UPCEANSupplement)
                    UPC_HR_TextPosition.SupplementStart = (((suppX - CurxCoord) - charSize) / 2) + CurxCoord
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Groups the human readable text by inserting a space after every
    ''' spacingNumber printable characters.
    ''' </summary>
    Private Function SpliceText(ByVal input As System.Text.StringBuilder) As System.Text.StringBuilder
        'no grouping, so return the string
        If spacingNumber = 0 Then
            ' Both early returns hand back the same StringBuilder, so the caller gets its text
            ' unchanged.
            Return input
        End If

        'these types do not have grouping allowed on the text
        If inSymbology = Symbologies.IntelligentMail OrElse _
            inSymbology = Symbologies.UPCa OrElse _
            inSymbology = Symbologies.UPCe OrElse _
            inSymbology = Symbologies.Ean13 OrElse _
            inSymbology = Symbologies.Ean8 Then
            Return input
        End If


        ' Only characters from 32 to 127 are copied; control characters and anything above are
        ' dropped. After each input character, a space is appended whenever the count of copied
        ' characters is a multiple of spacingNumber. With 3, "ABCDEFG" becomes "ABC DEF G" and
        ' "ABCDEF" ends with a trailing space.
        Dim lclStanalone As New System.Text.StringBuilder
        Dim lclStandaloneMTrack As Integer = 0
        For j As Integer = 0 To input.Length - 1
            Dim ByteValue As Char
            ByteValue = input(j)
            If (AscW(ByteValue) > 31 AndAlso AscW(ByteValue) < 128) Then
                lclStanalone.Append(input(j))
                lclStandaloneMTrack += 1
            End If
            ' The test runs for dropped characters too, so a control character right after a
            ' group, or at the start while the count is 0, adds an extra space.
            If (lclStandaloneMTrack Mod spacingNumber) = 0 Then
                lclStanalone.Append(Convert.ToChar(32))
            End If
        Next
        Return lclStanalone
    End Function

    ''' <summary>
    ''' Draws the human-readable text. Most symbologies get one line centred across the canvas, or
    ''' left-aligned at IMBTextXCoord for Intelligent Mail. EAN/UPC get separate pieces placed at
    ''' the positions from CalculateUPCEANTextPositions, with the add-on digits drawn above the
    ''' add-on bars.
    ''' </summary>
    Friend Sub DrawHRText(ByVal grfx As Graphics, _
        ByVal TextToDraw As String, ByVal dpi As Single)
        ' Grouping is applied before drawing, so measured widths elsewhere (based on HRText) do
        ' not include the inserted spaces.
        TextToDraw = SpliceText(New System.Text.StringBuilder(TextToDraw)).ToString
        'do not change from AntiAlias
        'text will not render correctly at smaller sizes
        'when Highquality is used.
        Dim hq As SmoothingMode = grfx.SmoothingMode
        Dim textQuality As TextRenderingHint = grfx.TextRenderingHint
        Dim sf As StringFormat = StringFormat.GenericTypographic

        grfx.SmoothingMode = SmoothingMode.AntiAlias
        grfx.TextRenderingHint = TextRenderingHint.AntiAliasGridFit
        Dim br As Brush = New SolidBrush(fontColor)
        Dim CurXCoord As Single = 0
        Dim CurYCoord As Single = 0
        ' The caption height is the starting y for every branch. The EAN/UPC branch reassigns
        ' CurYCoord below and adds the caption height back only when a caption exists.
        CurYCoord += getCaptionAboveHeight()

        ' A one-element array used as a reusable PointF for the single-point DrawString calls.
        Dim CharLocs(0) As PointF
        CharLocs(0).X = CurXCoord
        CharLocs(0).Y = CurYCoord
        If symbology <> Symbologies.UPCa AndAlso _
            symbology <> Symbologies.UPCe AndAlso _
            symbology <> Symbologies.Ean8 AndAlso _
            symbology <> Symbologies.Ean13 Then
            ' With text at the bottom, y passes the margin, the bars, one horizontal bearer
            ' thickness and the text gap. With text on top, y is the margin minus one bearer
            ' thickness, so the top bearer bar sits between the text and the bars.
            If showTextLocation = HRTextPositions.Bottom Then
                CurYCoord += topMarginPixels
                If symbology <> Symbologies.Postnet AndAlso _
                    symbology <> Symbologies.Planet AndAlso _
                    symbology <> Symbologies.IntelligentMail Then
                    CurYCoord += barHeightPixels + (bearerBarHorizontal * XDimensionPixels)
                Else
                    CurYCoord += postNetTallBarHeightPixels
                End If
                CurYCoord += hrMarginPixels
            Else
                CurYCoord += topMarginPixels - (bearerBarHorizontal * XDimensionPixels)
            End If
            ' Intelligent Mail text is left-aligned at the bar start; the other symbologies are
            ' centred in a rectangle the canvas width wide.
            If symbology = Symbologies.IntelligentMail Then
                sf.Alignment = StringAlignment.Near

                grfx.DrawString(TextToDraw, textFont, br, _
                    New PointF(mXOffset + IMBTextXCoord, CurYCoord + mYOffset), sf)
            Else
                sf.Alignment = StringAlignment.Center
                sf.FormatFlags = StringFormatFlags.MeasureTrailingSpaces

                Dim HRRect As RectangleF = New RectangleF(mXOffset, _
                        CurYCoord + mYOffset, _
                        CanvasSize.Width, _
                        HRTextFontHeight)
                grfx.DrawString(TextToDraw, textFont, br, HRRect, sf)
            End If

        Else
            'UPC HR Text handled differently because it is formatted differently and it has a supplement
            Dim textWidthCalc As Single = 0
            ' The EAN/UPC pieces are centred in rectangles spanning each digit group, so widening
            ' the white bars also widens and re-centres the text groups.
            Dim rectangleUPCE As New RectangleF(0, 0, 0, 0)
            If showTextLocation = HRTextPositions.Bottom Then
                CurYCoord = topMarginPixels + barHeightPixels + hrMarginPixels
            Else
                CurYCoord = topMarginPixels
            End If
            If captionAbove <> "" Then
                CurYCoord += getCaptionAboveHeight()
            End If

            ' The add-on digits always go at the top margin, above the add-on bars, which the
            ' supplement routines move down by one text line when the text is at the bottom.
            If blnUPCEANSupplement2 OrElse blnUPCEANSupplement5 Then
                CharLocs(0).X = UPC_HR_TextPosition.SupplementStart + mXOffset
                CharLocs(0).Y = topMarginPixels + mYOffset
                'if getCaptionAboveHeight > 0 then add the height
                If captionAbove <> "" Then
                    CharLocs(0).Y += getCaptionAboveHeight()
                End If
                grfx.DrawString(UPCEANSupplement, textFont, br, CharLocs(0))
            End If

            sf.Alignment = StringAlignment.Center
            sf.FormatFlags = StringFormatFlags.MeasureTrailingSpaces

            ' Character slices: UPC-A 0 | 1–5 | 6–10 | 11, UPC-E 0 | 1–6 | 7, EAN-8 0–3 | 4–7,
            ' EAN-13 0 | 1–6 | 7–12. A shorter text makes Substring throw
            ' ArgumentOutOfRangeException.
            Select Case symbology
                Case Symbologies.UPCa
                    CharLocs(0).X = UPC_HR_TextPosition.FirstCharacterStart + mXOffset
                    CharLocs(0).Y = CurYCoord + mYOffset

                    grfx.DrawString(TextToDraw.Substring(0, 1), textFont, br, CharLocs(0))
                    textWidthCalc = UPC_HR_TextPosition.SecondCharacterEnd - _
                        UPC_HR_TextPosition.SecondCharacterStart
                    'drawContainter width includes any increased characters if any
                    'and centers the charactesr to the white space
                    rectangleUPCE = New RectangleF(UPC_HR_TextPosition.SecondCharacterStart + mXOffset, _
                        CurYCoord + mYOffset, _
                        textWidthCalc, _
                        HRTextFontHeight)
                    grfx.DrawString(TextToDraw.Substring(1, 5), textFont, br, rectangleUPCE, sf)
                    textWidthCalc = UPC_HR_TextPosition.ThirdCharacterEnd - _
                        UPC_HR_TextPosition.ThirdCharacterStart
                    'drawContainter width includes any increased characters if any
                    'and centers the charactesr to the white space
                    rectangleUPCE = New RectangleF(UPC_HR_TextPosition.ThirdCharacterStart + mXOffset, _
                        CurYCoord + mYOffset, _
                        textWidthCalc, _
                        HRTextFontHeight)
                    grfx.DrawString(TextToDraw.Substring(6, 5), textFont, br, rectangleUPCE, sf)

                    CharLocs(0).X = UPC_HR_TextPosition.FourthCharacterStart + mXOffset
                    CharLocs(0).Y = CurYCoord + mYOffset
                    grfx.DrawString(TextToDraw.Substring(11, 1), textFont, br, CharLocs(0))
                Case Symbologies.UPCe

                    CharLocs(0).X = UPC_HR_TextPosition.FirstCharacterStart + mXOffset
                    CharLocs(0).Y = CurYCoord + mYOffset
                    grfx.DrawString(TextToDraw.Substring(0, 1), textFont, br, CharLocs(0))

                    textWidthCalc = UPC_HR_TextPosition.SecondCharacterEnd - _
                    UPC_HR_TextPosition.SecondCharacterStart
                    'drawContainter width includes any increased characters if any
                    'and centers the charactesr to the white space
                    rectangleUPCE = New RectangleF(UPC_HR_TextPosition.SecondCharacterStart + mXOffset, _
                            CurYCoord + mYOffset, _
                            textWidthCalc, _
                            HRTextFontHeight)
                    grfx.DrawString(TextToDraw.Substring(1, 6), textFont, br, rectangleUPCE, sf)

                    CharLocs(0).X = UPC_HR_TextPosition.ThirdCharacterStart + mXOffset
                    CharLocs(0).Y = CurYCoord + mYOffset
                    grfx.DrawString(TextToDraw.Substring(7, 1), textFont, br, CharLocs(0))
                Case Symbologies.Ean8
                    textWidthCalc = UPC_HR_TextPosition.SecondCharacterEnd - _
                        UPC_HR_TextPosition.SecondCharacterStart
                    'drawContainter width includes any increased characters if any
                    'and centers the charactesr to the white space
                    rectangleUPCE = New RectangleF(UPC_HR_TextPosition.SecondCharacterStart + mXOffset, _
                        CurYCoord + mYOffset, _
                        textWidthCalc, _
                        HRTextFontHeight)
                    grfx.DrawString(TextToDraw.Substring(0, 4), textFont, br, rectangleUPCE, sf)
                    textWidthCalc = UPC_HR_TextPosition.ThirdCharacterEnd - _
                        UPC_HR_TextPosition.ThirdCharacterStart
                    'drawContainter width includes any increased characters if any
                    'and centers the charactesr to the white space
                    rectangleUPCE = New RectangleF(UPC_HR_TextPosition.ThirdCharacterStart + mXOffset, _
                        CurYCoord + mYOffset, _
                        textWidthCalc, _
                        HRTextFontHeight)
                    grfx.DrawString(TextToDraw.Substring(4, 4), textFont, br, rectangleUPCE, sf)
                Case Symbologies.Ean13
                    CharLocs(0).X = UPC_HR_TextPosition.FirstCharacterStart + mXOffset
                    CharLocs(0).Y = CurYCoord + mYOffset
                    grfx.DrawString(TextToDraw.Substring(0, 1), textFont, br, CharLocs(0))

                    'drawContainter width includes any increased characters if any
                    'and centers the charactesr to the white space
                    textWidthCalc = UPC_HR_TextPosition.SecondCharacterEnd - _
                        UPC_HR_TextPosition.SecondCharacterStart
                    rectangleUPCE = New RectangleF(UPC_HR_TextPosition.SecondCharacterStart + mXOffset, _
                        CurYCoord + mYOffset, _
                        textWidthCalc, _
                        HRTextFontHeight)
                    grfx.DrawString(TextToDraw.Substring(1, 6), textFont, br, rectangleUPCE, sf)

                    textWidthCalc = UPC_HR_TextPosition.ThirdCharacterEnd - _
                        UPC_HR_TextPosition.ThirdCharacterStart
                    rectangleUPCE = New RectangleF(UPC_HR_TextPosition.ThirdCharacterStart + mXOffset, _
                        CurYCoord + mYOffset, _
                        textWidthCalc, _
                        HRTextFontHeight)
                    grfx.DrawString(TextToDraw.Substring(7, 6), textFont, br, rectangleUPCE, sf)
            End Select
        End If

        br.Dispose()
        br = Nothing

        grfx.SmoothingMode = hq
        grfx.TextRenderingHint = textQuality
    End Sub

    ''' <summary>
    ''' Works out CanvasSize for the current settings, all in pixels: both margins, each symbology's
    ''' module widths plus any white-bar widening, then heights for the bars, text and captions. It
    ''' also sets the starting XCoordForBar. It changes leftMarginPixels, so it must follow a fresh
    ''' CalculateSizesPixels on every render.
    ''' </summary>
    Friend Sub CalculateCanvasSize(ByVal grfx As Graphics)

        If DataErrors.ErrorDescription.Length = 0 Then

            Dim charSize As Single = 0
            ' The vertical bearer width is added to leftMarginPixels itself, so doubling the
            ' margin below makes room for a bearer bar on each side.
            If inBearerBarVertical > 0 Then
                leftMarginPixels += (XDimensionPixels * bearerBarVertical)
            End If
            ' The starting height has two top margins and one horizontal bearer thickness.
            CanvasSize.Height = (topMarginPixels * 2)
            CanvasSize.Height += (XDimensionPixels * bearerBarHorizontal)
            CanvasSize.Width = (leftMarginPixels * 2)

            Dim barPattern As String = ""
            Dim spacePattern As String = ""
            Dim CharTable As String()() = set93
            ' Some branches below set whiteBarIncrease to 0 for an erroring symbol; the saved copy
            ' is used to put it back.
            Dim tempWhiteBarIncrease As Single = whiteBarIncrease

            Select Case symbology
                ' Code 39: each character has 6 narrow and 3 wide elements plus a narrow gap
                ' between characters. 5 characters with X 4 and wide 8 give 5×24 + 5×24 + 4×4 =
                ' 256 pixels.
                Case Symbologies.Code39
                    'start/stop delimeter correct
                    'module checked with correct seal size
                    CanvasSize.Width += (EncodedData.Length * (6 * XDimensionPixels))
                    CanvasSize.Width += (EncodedData.Length * (3 * wideBarWidthPixels))
                    ' When widened, every white element of every character is widened, and so are
                    ' the gaps between characters.
                    If whiteBarIncrease > 0 Then
                        barPattern = CODE39_BAR_PATTERN
                        CharTable = set39
                        Me.increaseWhiteSpaceOnly(CharTable, barPattern)
                        CanvasSize.Width += ((EncodedData.Length - 1) * (XDimensionPixels + (XDimensionPixels * whiteBarIncrease)))
                    Else
                        CanvasSize.Width += ((EncodedData.Length - 1) * XDimensionPixels)
                    End If
                    CanvasSize.Height += barHeightPixels
                Case Symbologies.Code39Ext
                    'start/stop delimeter correct
                    'module checked with correct seal size
                    CanvasSize.Width += (EncodedData.Length * (6 * XDimensionPixels))
                    CanvasSize.Width += (EncodedData.Length * (3 * wideBarWidthPixels))
                    If whiteBarIncrease > 0 Then
                        barPattern = CODE39_BAR_PATTERN
                        CharTable = set39
                        Me.increaseWhiteSpaceOnly(CharTable, barPattern)
                        CanvasSize.Width += ((EncodedData.Length - 1) * (XDimensionPixels + (XDimensionPixels * whiteBarIncrease)))
                    Else
                        CanvasSize.Width += ((EncodedData.Length - 1) * XDimensionPixels)
                    End If
                    CanvasSize.Height += barHeightPixels
                ' Code 93: 9 modules for the start, 10 more as the existing comment notes, and 9
                ' per data character. Underscores are removed before counting because the
                ' two-character escape pairs draw as one character. Six characters without "_" at
                ' X 4 give 36 + 40 + 4 × 36 = 220.
                Case Symbologies.Code93, Symbologies.Code93Ext
                    'start delimiter 111141, stop delimiter 1111411
                    'add up module size
                    CanvasSize.Width += 9 * XDimensionPixels  'start/stop delimeters
                    CanvasSize.Width += (10 * XDimensionPixels) 'check digits
                    Dim lclWithoutUnderscores As String = ""
                    If EncodedData.ToString.IndexOf("_") = -1 Then
                        'standard
                        CanvasSize.Width += ((EncodedData.Length - 2) * (9 * XDimensionPixels))
                    Else
                        lclWithoutUnderscores = EncodedData.ToString.Replace("_", "")
                        CanvasSize.Width += ((lclWithoutUnderscores.Length - 2) * (9 * XDimensionPixels))
                    End If
                    If whiteBarIncrease > 0 Then
                        CharTable = set93

                        barPattern = CODE39_BAR_PATTERN

                        'replace the double pair characters
                        EncodedData.Replace("!", "_1")
                        EncodedData.Replace("#", "_2")
                        EncodedData.Replace("&", "_3")
                        EncodedData.Replace("@", "_4")

                        'Added underscore logic to account for double pair characters
                        'If the character is not "_" then it will look up the normal
                        'Code 93 character w/o underscore

                        For i As Integer = 0 To EncodedData.Length - 1
                            Dim tt As Integer = 0
                            Dim spacePatternStart As String = CharTable(tt)(1)
                            If EncodedData.ToString.Substring(i, 1) = "(" Then
                                barPattern = "bwbwbw"
                                spacePatternStart = "111141"
                            ElseIf EncodedData.ToString.Substring(i, 1) = ")" Then
                                barPattern = "bwbwbwb"
                                spacePatternStart = "1111411"
                            ElseIf EncodedData.ToString.Substring(i, 1) = "_" Then
                                'Added underscore to account for double pair characters
                                barPattern = CODE93_BAR_PATTERN
                                tt = findChar(CharTable, EncodedData.ToString.Substring(i, 2))
                                spacePatternStart = CharTable(tt)(1)
                                i += 1 'needed to advance the array, "CHar table", for the next for
                            Else
                                barPattern = CODE93_BAR_PATTERN
                                tt = findChar(CharTable, EncodedData.ToString.Substring(i, 1))
                                spacePatternStart = CharTable(tt)(1)
                            End If

                            ' Each white element adds widening in proportion to its width: "n" or
                            ' "1" adds one X times the factor, "w" adds the wide width, and "2" to
                            ' "4" add that many X.
                            For k As Integer = 0 To spacePatternStart.Length - 1
                                If barPattern.Substring(k, 1).Equals("w") AndAlso spacePatternStart.Substring(k, 1).Equals("n") Then
                                    CanvasSize.Width += (XDimensionPixels * whiteBarIncrease)
                                End If

                                If barPattern.Substring(k, 1).Equals("w") AndAlso spacePatternStart.Substring(k, 1).Equals("w") Then
                                    CanvasSize.Width += (whiteBarIncrease * wideBarWidthPixels)
                                End If
                                If barPattern.Substring(k, 1).Equals("w") AndAlso spacePatternStart.Substring(k, 1).Equals("1") Then
                                    CanvasSize.Width += (whiteBarIncrease * XDimensionPixels)
                                End If
                                If barPattern.Substring(k, 1).Equals("w") AndAlso spacePatternStart.Substring(k, 1).Equals("2") Then
                                    CanvasSize.Width += (whiteBarIncrease * (2 * XDimensionPixels))
                                End If
                                If barPattern.Substring(k, 1).Equals("w") AndAlso spacePatternStart.Substring(k, 1).Equals("3") Then
                                    CanvasSize.Width += (whiteBarIncrease * (3 * XDimensionPixels))
                                End If
                                If barPattern.Substring(k, 1).Equals("w") AndAlso spacePatternStart.Substring(k, 1).Equals("4") Then
                                    CanvasSize.Width += (whiteBarIncrease * (4 * XDimensionPixels))
                                End If
                            Next
                        Next
                    End If
                    CanvasSize.Height += barHeightPixels
                ' Interleaved 2 of 5: start 4X, stop 2X + W, and 2W + 3X per digit. Eight
                ' characters with 2 delimiters, X 4 and W 8 give 16 + 16 + 6 × 28 = 200.
                Case Symbologies.Interleaved25
                    '[start]([code])[check sum][stop]
                    'add up module size
                    CanvasSize.Width += (4 * XDimensionPixels)         'start = 4 x
                    CanvasSize.Width += ((2 * XDimensionPixels) + wideBarWidthPixels) 'stop = 2 x & 1 w
                    CanvasSize.Width += ((EncodedData.Length - 2) * ((2 * wideBarWidthPixels) + (3 * XDimensionPixels)))    'code
                    If whiteBarIncrease > 0 Then
                        CharTable = set25       ' use the interleaved 2of5 character table
                        CanvasSize.Width += ((2 * XDimensionPixels) * whiteBarIncrease)
                        CanvasSize.Width += (XDimensionPixels * whiteBarIncrease)
                        ' The loop steps two digits at a time (i += 1 plus Next), because each
                        ' pair draws bars from the first digit and spaces from the second. Only
                        ' the second digit's elements are widened.
                        For i As Integer = 1 To (EncodedData.Length - 2)
                            spacePattern = ""
                            Dim barValue As Integer = 0
                            Dim spaceValue As Integer = 0
                            Dim barPatt As String = EncodedData.ToString.Substring(i, 1)
                            spacePattern = EncodedData.ToString.Substring(i + 1, 1)
                            barValue = findChar(CharTable, EncodedData.ToString.Substring(i, 1))
                            spaceValue = findChar(CharTable, EncodedData.ToString.Substring(i + 1, 1))
                            barPatt = CharTable(barValue)(1)
                            spacePattern = CharTable(spaceValue)(1)

                            For n As Integer = 0 To 4
                                barPattern = "w"
                                If spacePattern.Substring(n, 1).Equals("n") Then
                                    CanvasSize.Width += (XDimensionPixels * whiteBarIncrease)
                                End If
                                If spacePattern.Substring(n, 1).Equals("w") Then
                                    CanvasSize.Width += (whiteBarIncrease * wideBarWidthPixels)
                                End If
                            Next
                            i += 1
                        Next
                    End If
                    CanvasSize.Height += barHeightPixels
                ' Code 11: the delimiters are 4X + 2W. A data character adds its element widths
                ' plus a trailing narrow gap, and only odd positions (white) are widened.
                Case Symbologies.Code11
                    '[start]([code])[check sum][stop]
                    'add up module size
                    For v As Integer = 0 To EncodedData.Length - 1
                        If EncodedData.ToString.Substring(v, 1) = "(" OrElse EncodedData.ToString.Substring(v, 1) = ")" Then
                            CanvasSize.Width += 4 * XDimensionPixels + 2 * wideBarWidthPixels
                            If whiteBarIncrease > 0 Then
                                CanvasSize.Width += (2 * whiteBarIncrease * XDimensionPixels) + (whiteBarIncrease * wideBarWidthPixels)
                            End If
                        Else
                            Dim ShortHandSpacePattern As Integer
                            Dim spacePatt As String
                            ShortHandSpacePattern = findChar(set11, EncodedData.ToString.Substring(v, 1))
                            spacePatt = set11(ShortHandSpacePattern)(1) & "n"

                            For s As Integer = 0 To spacePatt.Length - 1
                                Dim barPatt As String
                                barPatt = "b"
                                ' s Mod 2 converts to Boolean, so any odd s counts as true and
                                ' marks a white element; even positions are bars.
                                If s Mod 2 Then
                                    If s > 0 Then
                                        barPatt = "w"
                                    End If
                                End If
                                If spacePatt.Substring(s, 1) = "w" Then
                                    CanvasSize.Width += wideBarWidthPixels
                                    If whiteBarIncrease > 0 AndAlso barPatt.Equals("w") Then
                                        'only increase wide bars that are white
                                        CanvasSize.Width += wideBarWidthPixels * whiteBarIncrease
                                    End If
                                ElseIf spacePatt.Substring(s, 1) = "n" Then
                                    CanvasSize.Width += XDimensionPixels
                                    If whiteBarIncrease > 0 AndAlso barPatt.Equals("w") Then
                                        'only increase narrow bars that are white
                                        CanvasSize.Width += XDimensionPixels * whiteBarIncrease
                                    End If
                                End If
                            Next
                        End If
                    Next
                    CanvasSize.Height += barHeightPixels
                ' Codabar: every character except the last gets a trailing narrow gap, matching
                ' PaintCodabarNew, so the widths match what is drawn.
                Case Symbologies.Codabar
                    '[start]([code])[check sum][stop]
                    'add up module size
                    For v As Integer = 0 To EncodedData.Length - 1
                        Dim ShortHandSpacePattern As Integer
                        ShortHandSpacePattern = findChar(setCODABAR, EncodedData.ToString.Substring(v, 1))
                        spacePattern = ""
                        If v < EncodedData.Length - 1 Then
                            spacePattern = setCODABAR(ShortHandSpacePattern)(1) & "n"
                        Else
                            spacePattern = setCODABAR(ShortHandSpacePattern)(1)
                        End If

                        'width adds must match draw width modules/mils
                        For s As Integer = 0 To spacePattern.Length - 1
                            Dim barPatt As String
                            barPatt = "b"
                            If s Mod 2 Then
                                If s > 0 Then
                                    barPatt = "w"
                                End If
                            End If
                            If spacePattern.Substring(s, 1) = "w" Then
                                If barPatt.Equals("w") Then
                                    'only increase wide bars that are white
                                    CanvasSize.Width += wideBarWidthPixels * whiteBarIncrease
                                End If
                                CanvasSize.Width += wideBarWidthPixels
                            ElseIf spacePattern.Substring(s, 1) = "n" Then
                                If barPatt.Equals("w") Then
                                    'only increase narrow bars that are white
                                    CanvasSize.Width += (whiteBarIncrease * XDimensionPixels)
                                End If
                                CanvasSize.Width += XDimensionPixels
                            End If
                        Next
                    Next
                    CanvasSize.Height += barHeightPixels
                ' MSI: start W + X, stop W + 2X, and 4X + 4W per data character; the loop then
                ' adds widening for the white elements only.
                Case Symbologies.MSI
                    'start pattern = 1 w + 1 x
                    'stop pattern = 1 w + 2 x
                    'Each character results in 4 x + 4 w
                    'add up module size
                    CanvasSize.Width += XDimensionPixels + wideBarWidthPixels
                    CanvasSize.Width += (wideBarWidthPixels + (2 * XDimensionPixels))
                    CanvasSize.Width += (EncodedData.Length - 2) * ((4 * XDimensionPixels) + (4 * wideBarWidthPixels))
                    CanvasSize.Height += barHeightPixels
                    For v As Integer = 0 To EncodedData.Length - 1
                        Dim ShortHandSpacePattern As Integer
                        If v = 0 Then
                            barPattern = "bw"
                            spacePattern = "wn"
                        ElseIf v = EncodedData.Length - 1 Then
                            barPattern = "bwb"
                            spacePattern = "nwn"
                        Else
                            ShortHandSpacePattern = findChar(setMSI, EncodedData.ToString.Substring(v, 1))
                            barPattern = "bwbwbwbw"
                            spacePattern = setMSI(ShortHandSpacePattern)(1)
                        End If
                        For c As Integer = 0 To spacePattern.Length - 1
                            Dim BarPatt As String
                            BarPatt = "b"
                            If 1 = c Mod 2 Then
                                If c > 0 Then
                                    BarPatt = "w"
                                End If
                            End If
                            If spacePattern.Substring(c, 1) = "w" Then
                                If whiteBarIncrease > 0 AndAlso BarPatt.Equals("w") Then
                                    'only increase wide bars that are white
                                    CanvasSize.Width += wideBarWidthPixels * whiteBarIncrease
                                End If
                            ElseIf spacePattern.Substring(c, 1) = "n" Then
                                If whiteBarIncrease > 0 AndAlso BarPatt.Equals("w") Then
                                    'only increase narrow bars that are white
                                    CanvasSize.Width += (XDimensionPixels * whiteBarIncrease)
                                End If
                            End If
                        Next
                    Next
                ' Industrial 2 of 5 uses the fixed widths in the comments; with widening, every
                ' wide white is treated as widened, 5 per digit.
                Case Symbologies.Ind25
                    '[start]([code])[stop]
                    'add up module size
                    CanvasSize.Width += XDimensionPixels + (5 * wideBarWidthPixels)
                    CanvasSize.Width += XDimensionPixels + (4 * wideBarWidthPixels)
                    'For each character there is a start bar, stop bar, and two 2 wide bars and two space bars
                    CanvasSize.Width += ((EncodedData.Length - 2) * ((2 * wideBarWidthPixels) + (3 * XDimensionPixels)))
                    CanvasSize.Width += (EncodedData.Length - 2) * 5 * wideBarWidthPixels
                    If whiteBarIncrease > 0 Then
                        'For each start / stop bars
                        CanvasSize.Width += (wideBarWidthPixels * 3 * whiteBarIncrease)
                        CanvasSize.Width += (wideBarWidthPixels * 2 * whiteBarIncrease)
                        CanvasSize.Width += ((EncodedData.Length - 2) * (wideBarWidthPixels * whiteBarIncrease * 5))
                    End If
                    CanvasSize.Height += barHeightPixels
                ' Matrix 2 of 5: start and stop are W + 5X each, data digits are 2W + 3X plus a
                ' narrow gap, and the fixed 6 X-widths of widening cover the start and stop
                ' spaces.
                Case Symbologies.Mat25
                    'start pattern = 1 w + 5x
                    'stop pattern = 1 w + 5x
                    'add up module size
                    CanvasSize.Width += wideBarWidthPixels + (5 * XDimensionPixels)
                    CanvasSize.Width += wideBarWidthPixels + (5 * XDimensionPixels)
                    CanvasSize.Width += (XDimensionPixels * whiteBarIncrease * 6)
                    CanvasSize.Width += (EncodedData.Length - 2) * ((2 * wideBarWidthPixels) + (3 * XDimensionPixels))
                    CanvasSize.Width += (EncodedData.Length - 2) * XDimensionPixels
                    If whiteBarIncrease > 0 Then
                        For x As Integer = 1 To EncodedData.Length - 2
                            Dim SHSP As Integer = findChar(set25, EncodedData.ToString.Substring(x, 1))
                            barPattern = "bwbwbwbw"
                            spacePattern = set25(SHSP)(1) & "n"
                            For c As Integer = 0 To spacePattern.Length - 1
                                Dim BarPatt As String
                                BarPatt = "b"
                                If 1 = c Mod 2 Then
                                    If c > 0 Then
                                        BarPatt = "w"
                                    End If
                                End If
                                If spacePattern.Substring(c, 1) = "w" Then
                                    If whiteBarIncrease > 0 AndAlso BarPatt.Equals("w") Then
                                        'only increase wide bars that are white
                                        CanvasSize.Width += wideBarWidthPixels * whiteBarIncrease
                                    End If
                                ElseIf spacePattern.Substring(c, 1) = "n" Then
                                    If whiteBarIncrease > 0 AndAlso BarPatt.Equals("w") Then
                                        'only increase narrow bars that are white
                                        CanvasSize.Width += (XDimensionPixels * whiteBarIncrease)
                                    End If
                                End If
                            Next
                            CanvasSize.Width += (XDimensionPixels * whiteBarIncrease)
                        Next
                    End If
                    CanvasSize.Height += barHeightPixels
                ' Postal width is 2X for the frame bars plus 5 bars per digit, each X plus
                ' spacing, plus one spacing. With 7 characters, X 2 and spacing 4: 4 + 25 × 6 + 4
                ' = 158, which is 27 bars × 6 minus the trailing gap.
                Case Symbologies.Postnet
                    CanvasSize.Width += 2 * XDimensionPixels
                    CanvasSize.Width += (EncodedData.Length - 2) * 5 * (XDimensionPixels + postNetSpacingPixels)
                    CanvasSize.Width += postNetSpacingPixels
                    CanvasSize.Height += postNetTallBarHeightPixels
                Case Symbologies.Planet
                    CanvasSize.Width += 2 * XDimensionPixels
                    CanvasSize.Width += (EncodedData.Length - 2) * 5 * (XDimensionPixels + postNetSpacingPixels)
                    CanvasSize.Width += postNetSpacingPixels
                    CanvasSize.Height += postNetTallBarHeightPixels
                ' Code 128: every symbol is 11 modules; the extra 2X covers the longer stop. In
                ' set C, digit pairs count once, and the start characters count as 3. Set B with 6
                ' encoded characters at X 2 gives 132 + 4 = 136.
                Case Symbologies.Code128
                    If Code128CharacterSet <> Code128CharacterSets.C Then
                        CanvasSize.Width += (11 * XDimensionPixels) * EncodedData.Length
                    Else
                        Dim length As Integer = (EncodedData.Length - 3) \ 2
                        CanvasSize.Width += (11 * (XDimensionPixels)) * (3)  'start = 3 CODE C characters
                        CanvasSize.Width += (11 * XDimensionPixels) * length
                    End If
                    CanvasSize.Width += (XDimensionPixels * 2)
                    If whiteBarIncrease > 0 Then
                        barPattern = CODE128_BAR_PATTERN
                        Dim BarValue As String = ""
                        Dim SmallLatterB() As String = set128B
                        Dim set128Patterns() As String = set128
                        If Code128CharacterSet = Code128CharacterSets.A Then
                            SmallLatterB = set128A
                        ElseIf Code128CharacterSet = Code128CharacterSets.C Then
                            SmallLatterB = set128C
                        Else
                            SmallLatterB = set128B
                        End If
                        Dim encodedDataAsArray() As Char = EncodedData.ToString.ToCharArray
                        ' The widening walk repeats PaintCode128New's lookups: the second-to-last
                        ' character is looked up in set B, set C reads pairs and skips ahead, and
                        ' codes 203 to 206 add fixed amounts.
                        For t As Integer = 0 To EncodedData.Length - 1
                            Dim integerValueForTheNextFor As Integer = 0
                            barPattern = CODE128_BAR_PATTERN
                            If Code128CharacterSet = Code128CharacterSets.A AndAlso t = EncodedData.Length - 2 Then
                                SmallLatterB = set128B
                                integerValueForTheNextFor = findChar(SmallLatterB, EncodedData.ToString.Substring(t, 1))
                                SmallLatterB = set128A
                            ElseIf Code128CharacterSet = Code128CharacterSets.C AndAlso t = EncodedData.Length - 2 Then
                                SmallLatterB = set128B
                                integerValueForTheNextFor = findChar(SmallLatterB, EncodedData.ToString.Substring(t, 1))
                                SmallLatterB = set128C
                            ElseIf Code128CharacterSet = Code128CharacterSets.C AndAlso AscW(encodedDataAsArray(t)) <> 205 AndAlso AscW(encodedDataAsArray(t)) <> 206 Then
                                'non double digit characters to call SHIFT and CODE C
                                'if they are two digitis (%% or %^) and SHIFT or CODE C digit
                                'are not set individually
                                integerValueForTheNextFor = findChar(SmallLatterB, EncodedData.ToString.Substring(t, 2))
                                t += 1 'needed to advance the array, "CHar table", for the next for
                            Else
                                integerValueForTheNextFor = findChar(SmallLatterB, EncodedData.ToString.Substring(t, 1))
                            End If
                            Select Case AscW(encodedDataAsArray(t))
                                'increase where symbols are not used at all
                                Case 203
                                    'next is CODE C
                                    CanvasSize.Width += 7 * whiteBarIncrease * XDimensionPixels
                                Case 204
                                    'Shift
                                    CanvasSize.Width += 7 * whiteBarIncrease * XDimensionPixels
                                    'Note: shift does not occur before this because
                                    'the weight of the increase changes by the character type
                                Case 205
                                    'flip
                                    CanvasSize.Width += 5 * whiteBarIncrease * XDimensionPixels
                                Case 206
                                    'Code cetC
                                    CanvasSize.Width += 5 * whiteBarIncrease * XDimensionPixels
                                Case Else
                                    BarValue = set128Patterns(integerValueForTheNextFor)
                                    For k As Integer = 0 To barPattern.Length - 1
                                        If barPattern.Substring(k, 1).Equals("w") AndAlso BarValue.Substring(k, 1).Equals("1") Then
                                            CanvasSize.Width += (whiteBarIncrease * (XDimensionPixels))
                                        End If
                                        If barPattern.Substring(k, 1).Equals("w") AndAlso BarValue.Substring(k, 1).Equals("2") Then
                                            CanvasSize.Width += (whiteBarIncrease * (2 * XDimensionPixels))
                                        End If
                                        If barPattern.Substring(k, 1).Equals("w") AndAlso BarValue.Substring(k, 1).Equals("3") Then
                                            CanvasSize.Width += (whiteBarIncrease * (3 * XDimensionPixels))
                                        End If
                                        If barPattern.Substring(k, 1).Equals("w") AndAlso BarValue.Substring(k, 1).Equals("4") Then
                                            CanvasSize.Width += (whiteBarIncrease * (4 * XDimensionPixels))
                                        End If
                                    Next
                            End Select
                        Next
                    End If
                    CanvasSize.Height += barHeightPixels
                ' EAN-13 width: the measured width of the character at index 1, 23 guard modules,
                ' and 11 × 7 modules. With X 4 and a 20-pixel digit: 20 + 92 + 308 = 420.
                Case Symbologies.Ean13
                    If DataErrors.ErrorDescription <> "" Then
                        charSize = 0
                        whiteBarIncrease = 0
                    Else
                        charSize = MeasureStringOnPageUnits(grfx, textFont, EncodedData.ToString.Substring(1, 1))
                    End If
                    CanvasSize.Width += charSize                    'first character
                    CanvasSize.Width += (4 + 15 + 4) * XDimensionPixels   'start, single center, and stop 
                    CanvasSize.Width += 11 * (XDimensionPixels * 7)       '11 characters each 7 XDimensions
                    If blnUPCEANSupplement2 Then
                        CanvasSize.Width += supSeparationPixels + (20 * XDimensionPixels)
                    ElseIf blnUPCEANSupplement5 Then
                        CanvasSize.Width += supSeparationPixels + (47 * XDimensionPixels)
                    End If
                    CanvasSize.Height += barHeightPixels
                    ' With text on top, the guard bars still reach half a text line below the
                    ' bars, so that space is added here.
                    If showTextLocation = HRTextPositions.Top AndAlso showText Then
                        CanvasSize.Height += HRTextFontHeight * 0.5F
                    End If
                    'Now increase with the HR text width
                    If whiteBarIncrease > 0 Then
                        Dim BarValue As String = ""
                        Dim SHSP As Integer = 0
                        CharTable = setEANLeftA
                        '(1 bar + 1 char) "Start Character"
                        XCoordForBar += charSize + XDimensionPixels
                        CanvasSize.Width += (XDimensionPixels * whiteBarIncrease)
                        'Added for entire first character
                        Dim sc As String = setEANCode(System.Convert.ToInt32(EncodedData.ToString.Substring(0, 1)))
                        BarValue = "wbwb"

                        SHSP = findChar(setEANLeftA, EncodedData.ToString.Substring(1, 1))
                        spacePattern = setEANLeftA(SHSP)(1)
                        For k As Integer = 0 To BarValue.Length - 1
                            If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("1") Then
                                CanvasSize.Width += (whiteBarIncrease * (XDimensionPixels))
                            End If
                            If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("2") Then
                                CanvasSize.Width += (whiteBarIncrease * (2 * XDimensionPixels))
                            End If
                            If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("3") Then
                                CanvasSize.Width += (whiteBarIncrease * (3 * XDimensionPixels))
                            End If
                            If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("4") Then
                                CanvasSize.Width += (whiteBarIncrease * (4 * XDimensionPixels))
                            End If
                        Next

                        For i As Integer = 2 To 11
                            If i <= 6 Then
                                CharTable = setEANLeftA
                                If sc.Substring(i - 2, 1) = "B" Then
                                    CharTable = setEANLeftB
                                End If
                                BarValue = "wbwb"
                            Else
                                CharTable = setEANRight
                                BarValue = "bwbw"
                            End If

                            SHSP = findChar(CharTable, EncodedData.ToString.Substring(i, 1))
                            Dim spacePattern1 As String = ""
                            spacePattern1 = CharTable(SHSP)(1)

                            For k As Integer = 0 To spacePattern1.Length - 1
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern1.Substring(k, 1).Equals("1") Then
                                    CanvasSize.Width += (whiteBarIncrease * (XDimensionPixels))
                                End If
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern1.Substring(k, 1).Equals("2") Then
                                    CanvasSize.Width += (whiteBarIncrease * (2 * XDimensionPixels))
                                End If
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern1.Substring(k, 1).Equals("3") Then
                                    CanvasSize.Width += (whiteBarIncrease * (3 * XDimensionPixels))
                                End If
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern1.Substring(k, 1).Equals("4") Then
                                    CanvasSize.Width += (whiteBarIncrease * (4 * XDimensionPixels))
                                End If
                            Next

                            'Add the center guard after the 6th character
                            If i = 6 Then
                                BarValue = "wbwbw"
                                spacePattern1 = "nnnnn"
                                CanvasSize.Width += (3 * XDimensionPixels) * whiteBarIncrease
                            End If

                        Next

                        CharTable = setEANRight
                        BarValue = "bwbw"
                        SHSP = findChar(CharTable, EncodedData.ToString.Substring(12, 1))
                        spacePattern = CharTable(SHSP)(1)
                        For k As Integer = 0 To spacePattern.Length - 1
                            If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("1") Then
                                CanvasSize.Width += (whiteBarIncrease * (XDimensionPixels))
                            End If
                            If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("2") Then
                                CanvasSize.Width += (whiteBarIncrease * (2 * XDimensionPixels))
                            End If
                            If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("3") Then
                                CanvasSize.Width += (whiteBarIncrease * (3 * XDimensionPixels))
                            End If
                            If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("4") Then
                                CanvasSize.Width += (whiteBarIncrease * (4 * XDimensionPixels))
                            End If
                        Next

                        'The stop code
                        BarValue = "bwb"
                        spacePattern = "nnn"
                        CanvasSize.Width += XDimensionPixels * whiteBarIncrease

                        ' The add-on blocks briefly change the top margin and bar height, as the
                        ' paint routine does, and restore them; only the width is affected here.
                        If blnUPCEANSupplement2 Then
                            'Change coordinates for just the Supplement (2)
                            XCoordForBar += supSeparationPixels
                            Dim barHeightTopMarginTemp As Single = topMarginPixels
                            Dim barHeightBarHeightTemp As Single = barHeightPixels
                            If showTextLocation = HRTextPositions.Bottom AndAlso showText Then
                                topMarginPixels += HRTextFontHeight + hrMarginPixels
                            End If
                            barHeightPixels -= HRTextFontHeight
                            ' 2-digit parity comes from the value mod 4: 0 gives OO, 1 OE, 2 EO, 3
                            ' EE. For example, 34 mod 4 = 2 gives EO.
                            Dim SuppValue As Integer = System.Convert.ToInt32(UPCEANSupplement)
                            Dim TypeCharacter As String = "OO"
                            If SuppValue Mod 4 = 1 Then
                                TypeCharacter = "OE"
                            End If
                            If SuppValue Mod 4 = 2 Then
                                TypeCharacter = "EO"
                            End If
                            If SuppValue Mod 4 = 3 Then
                                TypeCharacter = "EE"
                            End If
                            BarValue = ""
                            spacePattern = ""
                            CharTable = setUPCEOdd
                            'The start code
                            BarValue = "bwb"
                            spacePattern = "112"
                            'width incrase of the start characters
                            CanvasSize.Width += XDimensionPixels * whiteBarIncrease
                            If TypeCharacter.Substring(0, 1) = "E" Then
                                CharTable = setUPCEEven
                            Else
                                CharTable = setUPCEOdd
                            End If

                            SHSP = findChar(CharTable, UPCEANSupplement.Substring(0, 1))

                            'bar values handled specially here
                            BarValue = "wbwb"
                            spacePattern = CharTable(SHSP)(1)

                            For k As Integer = 0 To spacePattern.Length - 1
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("1") Then
                                    CanvasSize.Width += (whiteBarIncrease * (XDimensionPixels))
                                End If
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("2") Then
                                    CanvasSize.Width += (whiteBarIncrease * (2 * XDimensionPixels))
                                End If
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("3") Then
                                    CanvasSize.Width += (whiteBarIncrease * (3 * XDimensionPixels))
                                End If
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("4") Then
                                    CanvasSize.Width += (whiteBarIncrease * (4 * XDimensionPixels))
                                End If
                            Next

                            BarValue = "wb"
                            spacePattern = "11"
                            CanvasSize.Width += XDimensionPixels * whiteBarIncrease

                            If TypeCharacter.Substring(1, 1) = "E" Then
                                CharTable = setUPCEEven
                            Else
                                CharTable = setUPCEOdd
                            End If

                            SHSP = findChar(CharTable, UPCEANSupplement.Substring(1, 1))
                            'bar values handled specially here
                            BarValue = "wbwb"
                            spacePattern = CharTable(SHSP)(1)

                            For k As Integer = 0 To spacePattern.Length - 1
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("1") Then
                                    CanvasSize.Width += (whiteBarIncrease * (XDimensionPixels))
                                End If
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("2") Then
                                    CanvasSize.Width += (whiteBarIncrease * (2 * XDimensionPixels))
                                End If
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("3") Then
                                    CanvasSize.Width += (whiteBarIncrease * (3 * XDimensionPixels))
                                End If
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("4") Then
                                    CanvasSize.Width += (whiteBarIncrease * (4 * XDimensionPixels))
                                End If
                            Next
                            'ChangeBack
                            topMarginPixels = barHeightTopMarginTemp
                            barHeightPixels = barHeightBarHeightTemp
                        ElseIf blnUPCEANSupplement5 Then
                            'Change coordinates for just the Supplement (5)
                            XCoordForBar += supSeparationPixels
                            Dim barHeightTopMarginTemp As Single = topMarginPixels
                            Dim barHeightBarHeightTemp As Single = barHeightPixels
                            If showTextLocation = HRTextPositions.Bottom AndAlso showText Then
                                topMarginPixels += HRTextFontHeight + hrMarginPixels
                            End If
                            barHeightPixels -= HRTextFontHeight


                            Dim OneObject As Boolean = True
                            Dim Ones As Integer = 0
                            Dim Threes As Integer = 0
                            Dim ob As Integer
                            Dim k As Integer
                            ' Digits are read from the right; odd positions are weighted 3 and
                            ' even ones 9. For "12345": (5 + 3 + 1) × 3 + (4 + 2) × 9 = 81, and
                            ' its last digit, 1, selects the parity string.
                            For k = UPCEANSupplement.Length - 1 To 0 Step -1
                                If OneObject Then
                                    Ones += System.Convert.ToInt32(UPCEANSupplement.Substring(k, 1))
                                Else
                                    Threes += System.Convert.ToInt32(UPCEANSupplement.Substring(k, 1))
                                End If
                                OneObject = Not OneObject
                            Next k
                            Threes = Ones * 3 + Threes * 9
                            Dim NumberString As String = Threes.ToString
                            Dim FiveSuppWork As String = fiveSuplement(System.Convert.ToInt32(NumberString.Substring(NumberString.Length - 1)))
                            BarValue = ""
                            spacePattern = ""
                            CharTable = setUPCEOdd
                            SHSP = 0

                            BarValue = "bwb"
                            spacePattern = "112"
                            CanvasSize.Width += XDimensionPixels * whiteBarIncrease
                            For k = 0 To 4
                                CharTable = setUPCEOdd
                                If FiveSuppWork.Substring(k, 1) = "E" Then
                                    CharTable = setUPCEEven
                                End If
                                BarValue = "wbwb"

                                SHSP = findChar(CharTable, UPCEANSupplement.Substring(k, 1))
                                spacePattern = CharTable(SHSP)(1)
                                For ob = 0 To spacePattern.Length - 1
                                    If BarValue.Substring(ob, 1).Equals("w") AndAlso spacePattern.Substring(ob, 1).Equals("1") Then
                                        CanvasSize.Width += (whiteBarIncrease * (XDimensionPixels))
                                    End If
                                    If BarValue.Substring(ob, 1).Equals("w") AndAlso spacePattern.Substring(ob, 1).Equals("2") Then
                                        CanvasSize.Width += (whiteBarIncrease * (2 * XDimensionPixels))
                                    End If
                                    If BarValue.Substring(ob, 1).Equals("w") AndAlso spacePattern.Substring(ob, 1).Equals("3") Then
                                        CanvasSize.Width += (whiteBarIncrease * (3 * XDimensionPixels))
                                    End If
                                    If BarValue.Substring(ob, 1).Equals("w") AndAlso spacePattern.Substring(ob, 1).Equals("4") Then
                                        CanvasSize.Width += (whiteBarIncrease * (4 * XDimensionPixels))
                                    End If
                                Next

                                ' A 2-module separator sits between add-on digits but not after
                                ' the fifth, so four separators are widened.
                                If k < 4 Then
                                    CanvasSize.Width += (XDimensionPixels * whiteBarIncrease)
                                End If
                            Next
                            'ChangeBack
                            topMarginPixels = barHeightTopMarginTemp
                            barHeightPixels = barHeightBarHeightTemp
                        End If
                        whiteBarIncrease = tempWhiteBarIncrease
                    End If
                ' EAN-8 width: 11 guard modules plus 7 per encoded character; 8 characters at X 4
                ' give 44 + 224 = 268.
                Case Symbologies.Ean8
                    CanvasSize.Width += 11 * XDimensionPixels   'start, center space and stop
                    CanvasSize.Width += (EncodedData.Length * (7 * XDimensionPixels))     '8 characters each 7 XDimensions

                    If blnUPCEANSupplement2 Then
                        CanvasSize.Width += supSeparationPixels + (20 * XDimensionPixels)
                    ElseIf blnUPCEANSupplement5 Then
                        CanvasSize.Width += supSeparationPixels + (47 * XDimensionPixels)
                    End If
                    CanvasSize.Height += barHeightPixels
                    If showTextLocation = HRTextPositions.Top AndAlso showText Then
                        CanvasSize.Height += HRTextFontHeight * 0.5F
                    End If

                    CharTable = setEANLeftA
                    If whiteBarIncrease > 0 Then
                        Dim BarValue As String
                        Dim SHSP As Integer

                        BarValue = "bwb"
                        spacePattern = "nnn"
                        CanvasSize.Width += XDimensionPixels * whiteBarIncrease
                        For i As Integer = 0 To EncodedData.Length - 1
                            If i <= 3 Then
                                CharTable = setEANLeftA
                                BarValue = "wbwb"
                            ElseIf i > 3 Then
                                CharTable = setEANRight
                                BarValue = "bwbw"
                            End If
                            SHSP = findChar(CharTable, EncodedData.ToString.Substring(i, 1))
                            spacePattern = CharTable(SHSP)(1)
                            For k As Integer = 0 To spacePattern.Length - 1
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("1") Then
                                    CanvasSize.Width += (whiteBarIncrease * (XDimensionPixels))
                                End If
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("2") Then
                                    CanvasSize.Width += (whiteBarIncrease * (2 * XDimensionPixels))
                                End If
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("3") Then
                                    CanvasSize.Width += (whiteBarIncrease * (3 * XDimensionPixels))
                                End If
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("4") Then
                                    CanvasSize.Width += (whiteBarIncrease * (4 * XDimensionPixels))
                                End If
                            Next
                            ' After the fourth digit, the centre guard's white module gets
                            ' widened.
                            If i = 3 Then
                                BarValue = "wbwbw"
                                spacePattern = "nnnnn"
                                CanvasSize.Width += (XDimensionPixels * whiteBarIncrease)
                            End If
                        Next
                        BarValue = "bwb"
                        spacePattern = "nnn"
                        CanvasSize.Width += XDimensionPixels * whiteBarIncrease
                        If blnUPCEANSupplement2 Then
                            XCoordForBar += supSeparationPixels
                            Dim ss As Single = topMarginPixels
                            Dim bh As Single = barHeightPixels

                            If showTextLocation = HRTextPositions.Bottom AndAlso showText Then
                                topMarginPixels += HRTextFontHeight + hrMarginPixels
                            End If
                            barHeightPixels -= HRTextFontHeight

                            Dim suppValue As Integer = System.Convert.ToInt32(UPCEANSupplement)
                            Dim TypeCharacter As String = "OO"
                            If suppValue Mod 4 = 1 Then
                                TypeCharacter = "OE"
                            End If
                            If suppValue Mod 4 = 2 Then
                                TypeCharacter = "EO"
                            End If
                            If suppValue Mod 4 = 3 Then
                                TypeCharacter = "EE"
                            End If

                            BarValue = ""
                            spacePattern = ""
                            CharTable = setUPCEOdd

                            BarValue = "bwb"
                            spacePattern = "112"
                            CanvasSize.Width += XDimensionPixels * whiteBarIncrease

                            If TypeCharacter.Substring(0, 1) = "E" Then
                                CharTable = setUPCEEven
                            Else
                                CharTable = setUPCEOdd
                            End If

                            SHSP = findChar(CharTable, UPCEANSupplement.Substring(0, 1))
                            BarValue = "wbwb"

                            spacePattern = CharTable(SHSP)(1)
                            For k As Integer = 0 To spacePattern.Length - 1
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("1") Then
                                    CanvasSize.Width += (whiteBarIncrease * (XDimensionPixels))
                                End If
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("2") Then
                                    CanvasSize.Width += (whiteBarIncrease * (2 * XDimensionPixels))
                                End If
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("3") Then
                                    CanvasSize.Width += (whiteBarIncrease * (3 * XDimensionPixels))
                                End If
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("4") Then
                                    CanvasSize.Width += (whiteBarIncrease * (4 * XDimensionPixels))
                                End If
                            Next

                            CanvasSize.Width += (XDimensionPixels * whiteBarIncrease)

                            If TypeCharacter.Substring(1, 1) = "E" Then
                                CharTable = setUPCEEven
                            Else
                                CharTable = setUPCEOdd
                            End If

                            SHSP = findChar(CharTable, UPCEANSupplement.Substring(1, 1))
                            BarValue = "wbwb"
                            spacePattern = CharTable(SHSP)(1)

                            For k As Integer = 0 To spacePattern.Length - 1
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("1") Then
                                    CanvasSize.Width += (whiteBarIncrease * (XDimensionPixels))
                                End If
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("2") Then
                                    CanvasSize.Width += (whiteBarIncrease * (2 * XDimensionPixels))
                                End If
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("3") Then
                                    CanvasSize.Width += (whiteBarIncrease * (3 * XDimensionPixels))
                                End If
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("4") Then
                                    CanvasSize.Width += (whiteBarIncrease * (4 * XDimensionPixels))
                                End If
                            Next

                            'ChangeBack
                            topMarginPixels = ss
                            barHeightPixels = bh
                        ElseIf blnUPCEANSupplement5 Then
                            'Change coordinates for just the Supplement (5)
                            XCoordForBar += supSeparationPixels
                            Dim ss As Single = topMarginPixels
                            Dim bh As Single = barHeightPixels

                            If showTextLocation = HRTextPositions.Bottom AndAlso showText Then
                                topMarginPixels += HRTextFontHeight + hrMarginPixels
                            End If
                            barHeightPixels -= HRTextFontHeight


                            Dim OneObject As Boolean = True
                            Dim Ones As Integer = 0
                            Dim Threes As Integer = 0
                            Dim j As Integer
                            Dim k As Integer

                            For j = UPCEANSupplement.Length - 1 To 0 Step -1
                                If OneObject Then
                                    Ones += System.Convert.ToInt32(UPCEANSupplement.Substring(j, 1))
                                Else
                                    Threes += System.Convert.ToInt32(UPCEANSupplement.Substring(j, 1))
                                End If
                                OneObject = Not OneObject
                            Next j

                            Threes = ((Ones * 3) + (Threes * 9))
                            Dim NumberString As String = Threes.ToString
                            Dim FiveSuppWork As String = fiveSuplement(System.Convert.ToInt32(NumberString.Substring(NumberString.Length - 1)))
                            BarValue = ""
                            spacePattern = ""
                            CharTable = setUPCEOdd
                            SHSP = 0

                            BarValue = "bwb"
                            spacePattern = "112"
                            CanvasSize.Width += XDimensionPixels * whiteBarIncrease

                            For k = 0 To 4
                                CharTable = setUPCEOdd
                                If FiveSuppWork.Substring(k, 1) = "E" Then
                                    CharTable = setUPCEEven
                                End If
                                BarValue = "wbwb"

                                SHSP = findChar(CharTable, UPCEANSupplement.Substring(k, 1))
                                spacePattern = CharTable(SHSP)(1)

                                For l As Integer = 0 To spacePattern.Length - 1
                                    If BarValue.Substring(l, 1).Equals("w") AndAlso spacePattern.Substring(l, 1).Equals("1") Then
                                        CanvasSize.Width += (whiteBarIncrease * (XDimensionPixels))
                                    End If
                                    If BarValue.Substring(l, 1).Equals("w") AndAlso spacePattern.Substring(l, 1).Equals("2") Then
                                        CanvasSize.Width += (whiteBarIncrease * (2 * XDimensionPixels))
                                    End If
                                    If BarValue.Substring(l, 1).Equals("w") AndAlso spacePattern.Substring(l, 1).Equals("3") Then
                                        CanvasSize.Width += (whiteBarIncrease * (3 * XDimensionPixels))
                                    End If
                                    If BarValue.Substring(l, 1).Equals("w") AndAlso spacePattern.Substring(l, 1).Equals("4") Then
                                        CanvasSize.Width += (whiteBarIncrease * (4 * XDimensionPixels))
                                    End If
                                Next

                                If k < 4 Then
                                    CanvasSize.Width += (XDimensionPixels * whiteBarIncrease)
                                End If
                            Next
                            'ChangeBack
                            topMarginPixels = ss
                            barHeightPixels = bh
                        End If
                    End If
                ' UPC-E width: two measured digit widths, 12 guard modules, and 7 modules for each
                ' digit between the first and last.
                Case Symbologies.UPCe
                    If DataErrors.ErrorDescription <> "" Then
                        charSize = 0
                        whiteBarIncrease = 0
                    Else
                        charSize = MeasureStringOnPageUnits(grfx, textFont, EncodedData.ToString.Substring(1, 1))
                    End If
                    CanvasSize.Width += (charSize * 2)                    'characters sides
                    CanvasSize.Width += 12 * XDimensionPixels  'start, center, and stop modules
                    CanvasSize.Width += (7 * XDimensionPixels) * (EncodedData.Length - 2)   '6 characters each 7 XDimensions
                    If blnUPCEANSupplement2 Then
                        CanvasSize.Width += supSeparationPixels + (20 * XDimensionPixels)
                    ElseIf blnUPCEANSupplement5 Then
                        CanvasSize.Width += supSeparationPixels + (47 * XDimensionPixels)
                    End If
                    CanvasSize.Height += barHeightPixels
                    If showTextLocation = HRTextPositions.Top AndAlso showText Then
                        CanvasSize.Height += HRTextFontHeight * 0.5F
                    End If
                    If whiteBarIncrease > 0 Then
                        Dim BarValue As String = ""
                        spacePattern = ""
                        Dim SysNumber() As String = UPCESystem0
                        Dim ChosenNumber As String = ""
                        Dim IntValue As Integer = 0
                        ' The parity table comes from an explicit "1", or in AUTO mode from the
                        ' first digit of the user data; anything else uses system 0. This must
                        ' match PaintUPCENew or the width will not fit the bars.
                        If inUPCESystem.ToUpper = "AUTO" Then
                            If UserData.Substring(0, 1) = "0" Then
                                SysNumber = UPCESystem0
                            ElseIf UserData.Substring(0, 1) = "1" Then
                                SysNumber = UPCESystem1
                            End If
                        Else
                            If inUPCESystem = "1" Then
                                SysNumber = UPCESystem1
                            Else
                                SysNumber = UPCESystem0
                            End If
                        End If

                        ' The last encoded digit picks the parity string, one letter per middle
                        ' digit: "O" uses the odd table and "E" the even one.
                        IntValue = System.Convert.ToInt32(EncodedData.ToString.Substring(EncodedData.Length - 1, 1))
                        ChosenNumber = SysNumber(IntValue)
                        Dim SizeOfFirstCharacter As Single = MeasureStringOnPageUnits(grfx, textFont, EncodedData.ToString.Substring(0, 1))
                        XCoordForBar += SizeOfFirstCharacter + XDimensionPixels

                        CanvasSize.Width += XDimensionPixels * whiteBarIncrease
                        Dim tempCharSet As String()()
                        For i As Integer = 1 To EncodedData.Length - 2
                            If ChosenNumber.Substring(i - 1, 1) = "O" Then
                                tempCharSet = setUPCEOdd
                            Else
                                tempCharSet = setUPCEEven
                            End If

                            IntValue = findChar(tempCharSet, EncodedData.ToString.Substring(i, 1))
                            BarValue = "wbwb"
                            spacePattern = tempCharSet(IntValue)(1)
                            For k As Integer = 0 To spacePattern.Length - 1
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("1") Then
                                    CanvasSize.Width += (whiteBarIncrease * (XDimensionPixels))
                                End If
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("2") Then
                                    CanvasSize.Width += (whiteBarIncrease * (2 * XDimensionPixels))
                                End If
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("3") Then
                                    CanvasSize.Width += (whiteBarIncrease * (3 * XDimensionPixels))
                                End If
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("4") Then
                                    CanvasSize.Width += (whiteBarIncrease * (4 * XDimensionPixels))
                                End If
                            Next
                        Next

                        ' The stop guard's three white modules are widened.
                        CanvasSize.Width += (XDimensionPixels * whiteBarIncrease * 3)
                        If blnUPCEANSupplement2 Then
                            XCoordForBar += supSeparationPixels
                            Dim ss As Single = topMarginPixels
                            Dim bh As Single = barHeightPixels

                            If showTextLocation = HRTextPositions.Bottom AndAlso showText Then
                                topMarginPixels += HRTextFontHeight + hrMarginPixels
                            End If
                            barHeightPixels -= HRTextFontHeight

                            'Change coordinates for just the Supplement(2)
                            Dim suppValue As Integer = System.Convert.ToInt32(UPCEANSupplement)
                            Dim TypeCharacter As String = "OO"
                            If suppValue Mod 4 = 1 Then
                                TypeCharacter = "OE"
                            End If
                            If suppValue Mod 4 = 2 Then
                                TypeCharacter = "EO"
                            End If
                            If suppValue Mod 4 = 3 Then
                                TypeCharacter = "EE"
                            End If
                            BarValue = ""
                            spacePattern = ""
                            CharTable = setUPCEOdd
                            'The start code
                            BarValue = "bwb"
                            spacePattern = "112"
                            'width incrase of the start characters
                            CanvasSize.Width += XDimensionPixels * whiteBarIncrease
                            If TypeCharacter.Substring(0, 1) = "E" Then
                                CharTable = setUPCEEven
                            Else
                                CharTable = setUPCEOdd
                            End If

                            IntValue = findChar(CharTable, UPCEANSupplement.Substring(0, 1))

                            'bar values handled specially here
                            BarValue = "wbwb"
                            spacePattern = CharTable(IntValue)(1)

                            For k As Integer = 0 To spacePattern.Length - 1
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("1") Then
                                    CanvasSize.Width += (whiteBarIncrease * (XDimensionPixels))
                                End If
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("2") Then
                                    CanvasSize.Width += (whiteBarIncrease * (2 * XDimensionPixels))
                                End If
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("3") Then
                                    CanvasSize.Width += (whiteBarIncrease * (3 * XDimensionPixels))
                                End If
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("4") Then
                                    CanvasSize.Width += (whiteBarIncrease * (4 * XDimensionPixels))
                                End If
                            Next

                            CanvasSize.Width += XDimensionPixels * whiteBarIncrease
                            If TypeCharacter.Substring(1, 1) = "E" Then
                                CharTable = setUPCEEven
                            Else
                                CharTable = setUPCEOdd
                            End If

                            IntValue = findChar(CharTable, UPCEANSupplement.Substring(1, 1))
                            'bar values handled specially here
                            BarValue = "wbwb"
                            spacePattern = CharTable(IntValue)(1)
                            For k As Integer = 0 To spacePattern.Length - 1
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("1") Then
                                    CanvasSize.Width += (whiteBarIncrease * (XDimensionPixels))
                                End If
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("2") Then
                                    CanvasSize.Width += (whiteBarIncrease * (2 * XDimensionPixels))
                                End If
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("3") Then
                                    CanvasSize.Width += (whiteBarIncrease * (3 * XDimensionPixels))
                                End If
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("4") Then
                                    CanvasSize.Width += (whiteBarIncrease * (4 * XDimensionPixels))
                                End If
                            Next
                            'ChangeBack
                            topMarginPixels = ss
                            barHeightPixels = bh
                        ElseIf blnUPCEANSupplement5 Then
                            XCoordForBar += supSeparationPixels
                            Dim ss As Single = topMarginPixels
                            Dim bh As Single = barHeightPixels

                            If showTextLocation = HRTextPositions.Bottom AndAlso showText Then
                                topMarginPixels += HRTextFontHeight + hrMarginPixels
                            End If
                            barHeightPixels -= HRTextFontHeight


                            Dim OneObject As Boolean = True
                            Dim Ones As Integer = 0
                            Dim Threes As Integer = 0
                            Dim g As Integer
                            Dim k As Integer
                            For g = UPCEANSupplement.Length - 1 To 0 Step -1
                                If OneObject Then
                                    Ones += System.Convert.ToInt32(UPCEANSupplement.Substring(g, 1))
                                Else
                                    Threes += System.Convert.ToInt32(UPCEANSupplement.Substring(g, 1))
                                End If
                                OneObject = Not OneObject
                            Next g
                            Threes = ((Ones * 3) + (Threes * 9))
                            Dim NumberString As String = Threes.ToString
                            Dim FiveSuppWork As String = fiveSuplement(System.Convert.ToInt32(NumberString.Substring(NumberString.Length - 1)))

                            BarValue = ""
                            spacePattern = ""
                            CharTable = setUPCEOdd
                            IntValue = 0
                            BarValue = "bwb"
                            spacePattern = "112"
                            CanvasSize.Width += XDimensionPixels * whiteBarIncrease
                            For k = 0 To 4
                                CharTable = setUPCEOdd
                                If FiveSuppWork.Substring(k, 1) = "E" Then
                                    CharTable = setUPCEEven
                                End If
                                BarValue = "wbwb"

                                IntValue = findChar(CharTable, UPCEANSupplement.Substring(k, 1))
                                spacePattern = CharTable(IntValue)(1)
                                For l As Integer = 0 To spacePattern.Length - 1
                                    If BarValue.Substring(l, 1).Equals("w") AndAlso spacePattern.Substring(l, 1).Equals("1") Then
                                        CanvasSize.Width += (whiteBarIncrease * (XDimensionPixels))
                                    End If
                                    If BarValue.Substring(l, 1).Equals("w") AndAlso spacePattern.Substring(l, 1).Equals("2") Then
                                        CanvasSize.Width += (whiteBarIncrease * (2 * XDimensionPixels))
                                    End If
                                    If BarValue.Substring(l, 1).Equals("w") AndAlso spacePattern.Substring(l, 1).Equals("3") Then
                                        CanvasSize.Width += (whiteBarIncrease * (3 * XDimensionPixels))
                                    End If
                                    If BarValue.Substring(l, 1).Equals("w") AndAlso spacePattern.Substring(l, 1).Equals("4") Then
                                        CanvasSize.Width += (whiteBarIncrease * (4 * XDimensionPixels))
                                    End If
                                Next
                                If k < 4 Then
                                    CanvasSize.Width += (XDimensionPixels * whiteBarIncrease)
                                End If
                            Next
                            'ChangeBack
                            topMarginPixels = ss
                            barHeightPixels = bh
                        End If
                    End If
                    whiteBarIncrease = tempWhiteBarIncrease

                ' UPC-A width: two measured digit widths, 13 guard modules, and 7 per encoded
                ' digit. 12 digits at X 4 with a 20-pixel digit give 40 + 52 + 336 = 428.
                Case Symbologies.UPCa
                    If DataErrors.ErrorDescription <> "" Then
                        charSize = 0
                    Else
                        charSize = MeasureStringOnPageUnits(grfx, textFont, EncodedData.ToString.Substring(1, 1))
                    End If
                    CanvasSize.Width += (charSize * 2)                    'first character
                    CanvasSize.Width += 13 * XDimensionPixels  'start, center, and stop modules
                    CanvasSize.Width += (EncodedData.Length * (7 * XDimensionPixels))    'characters each 7 XDimensions
                    If blnUPCEANSupplement2 Then
                        CanvasSize.Width += supSeparationPixels + (20 * XDimensionPixels)
                    ElseIf blnUPCEANSupplement5 Then
                        CanvasSize.Width += supSeparationPixels + (47 * XDimensionPixels)
                    End If
                    CanvasSize.Height += barHeightPixels
                    If showTextLocation = HRTextPositions.Top AndAlso showText Then
                        CanvasSize.Height += HRTextFontHeight * 0.5F
                    End If

                    'padding - account for single character
                    If whiteBarIncrease > 0 Then
                        Dim BarValue As String = ""
                        spacePattern = ""
                        Dim IntValue As Integer = 0
                        If DataErrors.ErrorDescription <> "" Then
                            charSize = 0
                        Else
                            charSize = MeasureStringOnPageUnits(grfx, textFont, EncodedData.ToString.Substring(1, 1))
                        End If
                        XCoordForBar += charSize
                        CanvasSize.Width += XDimensionPixels * whiteBarIncrease
                        For i As Integer = 0 To EncodedData.Length - 1
                            If i <= 5 Then
                                CharTable = setUPCALeft
                                BarValue = "wbwb"
                            Else
                                CharTable = setUPCARight
                                BarValue = "bwbw"
                            End If
                            IntValue = findChar(CharTable, EncodedData.ToString.Substring(i, 1))
                            spacePattern = CharTable(IntValue)(1)
                            For k As Integer = 0 To spacePattern.Length - 1
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("1") Then
                                    CanvasSize.Width += (whiteBarIncrease * (XDimensionPixels))
                                End If
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("2") Then
                                    CanvasSize.Width += (whiteBarIncrease * (2 * XDimensionPixels))
                                End If
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("3") Then
                                    CanvasSize.Width += (whiteBarIncrease * (3 * XDimensionPixels))
                                End If
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("4") Then
                                    CanvasSize.Width += (whiteBarIncrease * (4 * XDimensionPixels))
                                End If

                            Next
                            ' After the sixth digit, the centre guard's three white modules are
                            ' widened.
                            If i = 5 Then
                                CanvasSize.Width += (3 * XDimensionPixels) * whiteBarIncrease
                            End If
                        Next
                        CanvasSize.Width += (XDimensionPixels * whiteBarIncrease)
                        If blnUPCEANSupplement2 Then
                            XCoordForBar += supSeparationPixels
                            Dim ss As Single = topMarginPixels
                            Dim bh As Single = barHeightPixels

                            If showTextLocation = HRTextPositions.Bottom AndAlso showText Then
                                topMarginPixels += HRTextFontHeight + hrMarginPixels
                            End If
                            barHeightPixels -= HRTextFontHeight

                            Dim suppValue As Integer = System.Convert.ToInt32(UPCEANSupplement)
                            Dim TypeCharacter As String = "OO"
                            If suppValue Mod 4 = 1 Then
                                TypeCharacter = "OE"
                            End If
                            If suppValue Mod 4 = 2 Then
                                TypeCharacter = "EO"
                            End If
                            If suppValue Mod 4 = 3 Then
                                TypeCharacter = "EE"
                            End If
                            BarValue = ""
                            spacePattern = ""
                            CharTable = setUPCEOdd
                            'The start code
                            BarValue = "bwb"
                            spacePattern = "112"
                            'width increase of the start characters
                            CanvasSize.Width += XDimensionPixels * whiteBarIncrease
                            If TypeCharacter.Substring(0, 1) = "E" Then
                                CharTable = setUPCEEven
                            Else
                                CharTable = setUPCEOdd
                            End If

                            IntValue = findChar(CharTable, UPCEANSupplement.Substring(0, 1))
                            BarValue = "wbwb"
                            spacePattern = CharTable(IntValue)(1)
                            For k As Integer = 0 To spacePattern.Length - 1
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("1") Then
                                    CanvasSize.Width += (whiteBarIncrease * (XDimensionPixels))
                                End If
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("2") Then
                                    CanvasSize.Width += (whiteBarIncrease * (2 * XDimensionPixels))
                                End If
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("3") Then
                                    CanvasSize.Width += (whiteBarIncrease * (3 * XDimensionPixels))
                                End If
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("4") Then
                                    CanvasSize.Width += (whiteBarIncrease * (4 * XDimensionPixels))
                                End If
                            Next

                            CanvasSize.Width += (XDimensionPixels * whiteBarIncrease)
                            If TypeCharacter.Substring(1, 1) = "E" Then
                                CharTable = setUPCEEven
                            Else
                                CharTable = setUPCEOdd
                            End If
                            IntValue = findChar(CharTable, UPCEANSupplement.Substring(1, 1))
                            BarValue = "wbwb"
                            spacePattern = CharTable(IntValue)(1)
                            For k As Integer = 0 To spacePattern.Length - 1
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("1") Then
                                    CanvasSize.Width += (whiteBarIncrease * (XDimensionPixels))
                                End If
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("2") Then
                                    CanvasSize.Width += (whiteBarIncrease * (2 * XDimensionPixels))
                                End If
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("3") Then
                                    CanvasSize.Width += (whiteBarIncrease * (3 * XDimensionPixels))
                                End If
                                If BarValue.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("4") Then
                                    CanvasSize.Width += (whiteBarIncrease * (4 * XDimensionPixels))
                                End If
                            Next
                            'ChangeBack
                            topMarginPixels = ss
                            barHeightPixels = bh
                        ElseIf blnUPCEANSupplement5 Then
                            'Change coordinates for just the Supplement (5)
                            XCoordForBar += supSeparationPixels
                            Dim ss As Single = topMarginPixels
                            Dim bh As Single = barHeightPixels
                            If showTextLocation = HRTextPositions.Bottom AndAlso showText Then
                                topMarginPixels += HRTextFontHeight + hrMarginPixels
                            End If
                            barHeightPixels -= HRTextFontHeight


                            Dim OneObject As Boolean = True
                            Dim Ones As Integer = 0
                            Dim Threes As Integer = 0
                            Dim g As Integer
                            Dim k As Integer
                            For g = UPCEANSupplement.Length - 1 To 0 Step -1
                                If OneObject Then
                                    Ones += System.Convert.ToInt32(UPCEANSupplement.Substring(g, 1))
                                Else
                                    Threes += System.Convert.ToInt32(UPCEANSupplement.Substring(g, 1))
                                End If
                                OneObject = Not OneObject
                            Next g
                            Threes = ((Ones * 3) + (Threes * 9))
                            Dim NumberString As String = Threes.ToString
                            Dim FiveSuppWork As String = fiveSuplement(System.Convert.ToInt32(NumberString.Substring(NumberString.Length - 1)))

                            BarValue = ""
                            spacePattern = ""
                            CharTable = setUPCEOdd
                            IntValue = 0

                            'The start code
                            BarValue = "bwb"
                            spacePattern = "112"
                            'width increase of the start characters
                            CanvasSize.Width += XDimensionPixels * whiteBarIncrease
                            For k = 0 To 4
                                CharTable = setUPCEOdd
                                If FiveSuppWork.Substring(k, 1) = "E" Then
                                    CharTable = setUPCEEven
                                End If
                                BarValue = "wbwb"
                                IntValue = findChar(CharTable, UPCEANSupplement.Substring(k, 1))
                                spacePattern = CharTable(IntValue)(1)
                                For l As Integer = 0 To spacePattern.Length - 1
                                    If BarValue.Substring(l, 1).Equals("w") AndAlso spacePattern.Substring(l, 1).Equals("1") Then
                                        CanvasSize.Width += (whiteBarIncrease * (XDimensionPixels))
                                    End If
                                    If BarValue.Substring(l, 1).Equals("w") AndAlso spacePattern.Substring(l, 1).Equals("2") Then
                                        CanvasSize.Width += (whiteBarIncrease * (2 * XDimensionPixels))
                                    End If
                                    If BarValue.Substring(l, 1).Equals("w") AndAlso spacePattern.Substring(l, 1).Equals("3") Then
                                        CanvasSize.Width += (whiteBarIncrease * (3 * XDimensionPixels))
                                    End If
                                    If BarValue.Substring(l, 1).Equals("w") AndAlso spacePattern.Substring(l, 1).Equals("4") Then
                                        CanvasSize.Width += (whiteBarIncrease * (4 * XDimensionPixels))
                                    End If
                                Next
                                If k < 4 Then
                                    CanvasSize.Width += (XDimensionPixels * whiteBarIncrease)
                                End If
                            Next
                            'ChangeBack
                            topMarginPixels = ss
                            barHeightPixels = bh
                        End If
                    End If

                Case Symbologies.Telepen
                    ' The start pattern's base widths. Each data character that follows takes its
                    ' pattern from setTELEPEN by character code 0 to 127, odd positions white.
                    For i As Integer = 0 To TELEPEN_START.Length - 1
                        ' The start pattern's whites are counted at base width only; the stop
                        ' pattern below widens them.
                        If TELEPEN_START.Substring(i, 1) = "w" Then
                            CanvasSize.Width += (wideBarWidthPixels)
                        ElseIf TELEPEN_START.Substring(i, 1) = "n" Then
                            CanvasSize.Width += (XDimensionPixels)
                        End If
                    Next i

                    Dim ByteValue As Integer
                    Dim EncodedDataAsArray() As Char = EncodedData.ToString.ToCharArray
                    For t As Integer = 0 To EncodedData.Length - 1
                        Dim spaceValue As String
                        ByteValue = AscW(EncodedDataAsArray(t))
                        ' Codes above 127 add no elements.
                        If ByteValue >= 0 AndAlso ByteValue <= 127 Then
                            spaceValue = setTELEPEN(ByteValue)
                            For k As Integer = 0 To spaceValue.Length - 1
                                Dim BarPatt As String = "b"
                                If 1 = k Mod 2 Then
                                    If k > 0 Then
                                        BarPatt = "w"
                                    End If
                                End If
                                If spaceValue.Substring(k, 1) = "w" Then
                                    CanvasSize.Width += (wideBarWidthPixels)
                                    If BarPatt.Equals("w") AndAlso whiteBarIncrease > 0 Then
                                        'only increase wide bars that are white
                                        CanvasSize.Width += whiteBarIncrease * wideBarWidthPixels
                                    End If
                                ElseIf spaceValue.Substring(k, 1) = "n" Then
                                    CanvasSize.Width += (XDimensionPixels)
                                    If BarPatt.Equals("w") AndAlso whiteBarIncrease > 0 Then
                                        'only increase narrow bars that are white
                                        CanvasSize.Width += whiteBarIncrease * XDimensionPixels
                                    End If
                                End If
                            Next k
                        End If
                    Next

                    For i As Integer = 0 To TELEPEN_STOP.Length - 1
                        Dim bp As String = "b"
                        If 1 = i Mod 2 Then
                            If i > 0 Then
                                bp = "w"
                            End If
                        End If
                        If TELEPEN_STOP.Substring(i, 1) = "w" Then
                            CanvasSize.Width += (wideBarWidthPixels)
                            If bp.Equals("w") AndAlso whiteBarIncrease > 0 Then
                                'only increase wide bars that are white
                                CanvasSize.Width += whiteBarIncrease * wideBarWidthPixels
                            End If
                        ElseIf TELEPEN_STOP.Substring(i, 1) = "n" Then
                            CanvasSize.Width += (XDimensionPixels)
                            If bp.Equals("w") AndAlso whiteBarIncrease > 0 Then
                                'only increase narrow bars that are white
                                CanvasSize.Width += whiteBarIncrease * XDimensionPixels
                            End If
                        End If
                    Next i

                    CanvasSize.Height += barHeightPixels

                ' Intelligent Mail: bar plus spacing for each character, minus the last spacing,
                ' and three short heights for the full ascender-to-descender bar. 65 bars at X 2
                ' and spacing 4 give 65 × 6 − 4 = 386.
                Case Symbologies.IntelligentMail
                    CanvasSize.Width += EncodedData.Length * (XDimensionPixels + postNetSpacingPixels)
                    CanvasSize.Width -= postNetSpacingPixels
                    CanvasSize.Height += postNetShortBarHeightPixels * 3
            End Select
            'finished width calculations

            'start height calculations
            If showText Then
                ' Text adds its gap and line height. Without text, EAN/UPC still add half a line
                ' for the guard bars.
                CanvasSize.Height += hrMarginPixels
                CanvasSize.Height += HRTextFontHeight
            Else
                If showText = False AndAlso _
                    (symbology = Symbologies.UPCe OrElse _
                    symbology = Symbologies.UPCa OrElse _
                    symbology = Symbologies.Ean8 OrElse _
                    symbology = Symbologies.Ean13) Then
                    CanvasSize.Height += HRTextFontHeight * 0.5F
                End If
            End If

            ' Caption heights are added last, matching getCaptionAboveHeight and
            ' DrawBottomCaption.
            If captionAbove <> "" Then
                CanvasSize.Height += getCaptionAboveHeight()
            End If

            If captionBelow <> "" Then
                CanvasSize.Height += captionBottomSpacePixels + CaptionTextFontHeightBelow
            End If

            'start width and height calcuations
            'Make border in canvas for text of quites zones extending beyond the width of the barcode
            Dim LclCanWidth As Single = CanvasSize.Width - (2 * leftMarginPixels)
            XCoordForBar = leftMarginPixels

            Dim minimumWidth As Single
            minimumWidth = 0
            'all symbologies should be padded on the left by leftMarginPixels
            If CanvasSize.Width < getStringSize(grfx, captionBelow, actualCaptionFontBelow).Width AndAlso captionBelow <> "" Then 'larger
                CanvasSize.Width = getStringSize(grfx, captionBelow, actualCaptionFontBelow).Width
                XCoordForBar = (CanvasSize.Width - LclCanWidth) / 2
            End If

            If CanvasSize.Width < getStringSize(grfx, captionAbove, actualCaptionFontAbove).Width AndAlso captionAbove <> "" Then 'larger
                CanvasSize.Width = getStringSize(grfx, captionAbove, actualCaptionFontAbove).Width
                XCoordForBar = (CanvasSize.Width - LclCanWidth) / 2
            End If

            If CanvasSize.Width < getStringSize(grfx, HRText.ToString, textFont).Width AndAlso showText Then 'larger
                CanvasSize.Width = getStringSize(grfx, HRText.ToString, textFont).Width
                ' Intelligent Mail is not centred; it keeps the left margin and gains margins on
                ' both sides of the wider text.
                If inSymbology <> Symbologies.IntelligentMail Then
                    XCoordForBar = (CanvasSize.Width - LclCanWidth) / 2
                Else
                    CanvasSize.Width += leftMarginPixels * 2
                End If
            End If

            If symbology = Symbologies.IntelligentMail Then
                IMBTextXCoord = XCoordForBar
            Else
                IMBTextXCoord = 0
            End If
            'finished width and height calculations
        Else
            ' For an encoding error the canvas is just the error text measured in textFont.
            CanvasSize.Height = getStringSize(grfx, DataErrors.ErrorDescription, textFont).Height
            CanvasSize.Width = getStringSize(grfx, DataErrors.ErrorDescription, textFont).Width
        End If
    End Sub

    ''' <summary>
    ''' Adds widening for every white element of every encoded character, as Code 39 needs: narrow
    ''' whites add one X times the factor, wide whites the wide width times the factor. Each
    ''' character must be in the table and its pattern no longer than LclBarPattern.
    ''' </summary>
    Private Sub increaseWhiteSpaceOnly(ByVal CharacterSetTable As String()(), ByVal LclBarPattern As String)
        For i As Integer = 0 To EncodedData.Length - 1
            Dim ss As Integer = 0
            ss = findChar(CharacterSetTable, EncodedData.ToString.Substring(i, 1))
            Dim spacePattern As String = CharacterSetTable(ss)(1)
            For k As Integer = 0 To spacePattern.Length - 1
                If LclBarPattern.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("n") Then
                    CanvasSize.Width += (XDimensionPixels * whiteBarIncrease)
                End If
                If LclBarPattern.Substring(k, 1).Equals("w") AndAlso spacePattern.Substring(k, 1).Equals("w") Then
                    CanvasSize.Width += (whiteBarIncrease * wideBarWidthPixels)
                End If
            Next
        Next
    End Sub


    ''' <summary>
    ''' Draws the bearer bars over the finished symbol: vertical bars at both canvas edges and
    ''' horizontal bars above and below the bars. They span the bar height, plus a text line and one
    ''' X for EAN/UPC, whose guards extend downward.
    ''' </summary>
    Private Sub DrawBearerBars(ByVal grfx As Graphics)
        ' Draw the vertical and horizontal bearer bars

        Dim bearerBarBrush As SolidBrush = New SolidBrush(barColor)

        Dim barOffsetHR As Single = 0
        Dim BarHeight As Single = barHeightPixels
        ' Postal symbologies use the tall height and Intelligent Mail three short heights, so the
        ' bearer bars frame the bars actually drawn.
        If symbology = Symbologies.Postnet OrElse symbology = Symbologies.Planet Then
            BarHeight = postNetTallBarHeightPixels
        End If
        If symbology = Symbologies.IntelligentMail Then
            BarHeight = postNetShortBarHeightPixels * 3
        End If

        If symbology = Symbologies.UPCa OrElse _
            symbology = Symbologies.UPCe OrElse _
            symbology = Symbologies.Ean8 OrElse _
            symbology = Symbologies.Ean13 Then
            barOffsetHR = HRTextFontHeight + XDimensionPixels
        End If

        ' The top uses the current topMarginPixels, which CreateBitmap has already pushed down
        ' when the text is on top, so the bearers frame the bars rather than the text.
        Dim top As Single = mYOffset + topMarginPixels + getCaptionAboveHeight()

        If inBearerBarVertical > 0 Then
            ' Raising the margin here comes after CalculateCanvasSize, so it does not change the
            ' canvas already computed.
            If leftMarginPixels < (10 * XDimensionPixels) Then
                leftMarginPixels = (10 * XDimensionPixels)
            End If
            'left
            grfx.FillRectangle(bearerBarBrush, _
                mXOffset, _
                top, _
                     (XDimensionPixels * bearerBarVertical), _
                     (BarHeight + barOffsetHR))

            'right
            grfx.FillRectangle(bearerBarBrush, _
                mXOffset + CanvasSize.Width - (XDimensionPixels * bearerBarVertical), _
                top, _
                     (XDimensionPixels * bearerBarVertical), _
                     (BarHeight + barOffsetHR))
        End If

        ' Horizontal bars span the whole canvas width. The bottom one starts just below the bar
        ' block, at top plus height.
        If bearerBarHorizontal > 0 Then
            'top
            grfx.FillRectangle(bearerBarBrush, _
                mXOffset, _
                top, _
                     CanvasSize.Width, _
                     (XDimensionPixels * bearerBarHorizontal))

            'bottom
            grfx.FillRectangle(bearerBarBrush, _
                mXOffset, _
                top + BarHeight + barOffsetHR, _
                     CanvasSize.Width, _
                     (XDimensionPixels * bearerBarHorizontal))
        End If
        bearerBarBrush.Dispose()
    End Sub

    ''' <summary>
    ''' Sends the drawing to the routine for the current symbology, each of which draws from
    ''' XCoordForBar and advances it. Bearer bars are drawn afterwards, over the bars. An unlisted
    ''' symbology draws only the bearer bars.
    ''' </summary>
    Friend Sub PaintBarcode(ByVal grfx As Graphics)

        Select Case symbology
            Case Symbologies.Code39
                PaintCode39New(grfx)
            Case Symbologies.Code128
                PaintCode128New(grfx)
            Case Symbologies.Interleaved25
                PaintI2of5New(grfx)
            Case Symbologies.Code39Ext
                PaintCode39EXTNew(grfx)
            Case Symbologies.Code93
                PaintCode93New(grfx)
            Case Symbologies.Code93Ext
                PaintCode93EXTNew(grfx)
            Case Symbologies.Code11
                PaintCode11New(grfx)
            Case Symbologies.Codabar
                PaintCodabarNew(grfx)
            Case Symbologies.Ind25
                PaintInd2of5New(grfx)
            Case Symbologies.MSI
                PaintMSINew(grfx)
            Case Symbologies.Mat25
                PaintMatrix2Of5New(grfx)
            Case Symbologies.Planet
                PaintPlanetNew(grfx)
            Case Symbologies.Postnet
                PaintPostnetNew(grfx)
            Case Symbologies.UPCa
                PaintUPCANew(grfx)
            Case Symbologies.UPCe
                PaintUPCENew(grfx)
            Case Symbologies.Ean8
                PaintEAN8New(grfx)
            Case Symbologies.Ean13
                PaintEAN13New(grfx)
            Case Symbologies.Telepen
                PaintTelepen(grfx)
            Case Symbologies.IntelligentMail
                PaintIntelligentMail(grfx)
        End Select

        'bearer bars
        DrawBearerBars(grfx)
    End Sub

    ''' <summary>
    ''' Each EncodedData character is a bar-shape letter handed to DrawIntelligentMailBar, which
    ''' advances the pen by one bar and one spacing.
    ''' </summary>
    Private Sub PaintIntelligentMail(ByVal grfx As Graphics)
        For j As Integer = 0 To EncodedData.Length - 1
            DrawIntelligentMailBar(grfx, EncodedData(j))
        Next j
    End Sub

#Region " new "

    ''' <summary>
    ''' Telepen: the start pattern, then each character's elements from setTELEPEN by code,
    ''' alternating black and white, then the stop pattern. Telepen characters follow each other
    ''' with no gap. Codes above 127 draw nothing.
    ''' </summary>
    Private Sub PaintTelepen(ByVal grfx As Graphics)
        'Add the Start Data
        Dim barpattern As String = ""
        ' Element widths for each character come from setTELEPEN, indexed by the character code; a
        ' code above 127 is skipped and draws nothing.
        Dim spaceValue As String = ""
        Dim CharTable() As String = setTELEPEN

        DrawBar(grfx, "bwbwbwbwbwbw", TELEPEN_START, False)

        Dim ByteValue As Integer
        Dim EncodedDataAsArray() As Char = EncodedData.ToString.ToCharArray
        For t As Integer = 0 To EncodedData.Length - 1
            ByteValue = AscW(EncodedDataAsArray(t))
            If ByteValue >= 0 AndAlso ByteValue <= 127 Then
                spaceValue = CharTable(ByteValue)
                barpattern = "b"
                Dim barLoop As Boolean = True
                ' Builds an alternating colour string as long as the element string, starting with
                ' a bar: "nnw" gives "bwb". DrawBar needs both strings the same length.
                For k As Integer = 2 To spaceValue.Length
                    If barLoop Then
                        barpattern += "w"
                        barLoop = False
                    Else
                        barpattern += "b"
                        barLoop = True
                    End If
                Next k
                DrawBar(grfx, barpattern, spaceValue, False)
            End If
        Next

        'Add the stop code
        DrawBar(grfx, "bwbwbwbwbwb", TELEPEN_STOP, False)

    End Sub

    ''' <summary>
    ''' Code 39: one DrawBar call per character with the shared colour pattern, then one plain
    ''' narrow gap. That gap is not widened, whatever the white-bar factor.
    ''' </summary>
    Private Sub PaintCode39New(ByVal grfx As Graphics)
        'Add the Start and Stop Data
        Dim barpattern As String = CODE39_BAR_PATTERN
        Dim spaceValue As String = ""
        Dim CharTable As String()() = set39
        For i As Integer = 0 To EncodedData.Length - 1
            Dim ShortHand As Integer = 0
            ShortHand = findChar(CharTable, EncodedData.ToString.Substring(i, 1))
            spaceValue = CharTable(ShortHand)(1)
            DrawBar(grfx, barpattern, spaceValue, False)
            XCoordForBar += XDimensionPixels
        Next
    End Sub

    ''' <summary>
    ''' Code 128: draws each symbol from set128 by its index in the chosen set (A, B or C). Set C
    ''' takes digit pairs, the second-to-last character is looked up in set B, and codes 203 to 206
    ''' use fixed patterns.
    ''' </summary>
    Private Sub PaintCode128New(ByVal grfx As Graphics)
        'Add the Start and Stop Data
        Dim barpattern As String = CODE128_BAR_PATTERN
        Dim spacePattern As String = ""

        'get char set
        Dim smallLatterBString() As String = set128B

        If Code128CharacterSet = Code128CharacterSets.A Then
            smallLatterBString = set128A
        ElseIf Code128CharacterSet = Code128CharacterSets.C Then
            smallLatterBString = set128C
        Else
            smallLatterBString = set128B
        End If
        Dim set128Patterns() As String = set128
        Dim encodedDataAsArray() As Char = EncodedData.ToString.ToCharArray
        For i As Integer = 0 To EncodedData.Length - 1
            Dim integerValueForTheNextFor As Integer = 0
            barpattern = CODE128_BAR_PATTERN
            ' Any lookup or drawing exception is caught, and that symbol is simply not drawn; the
            ' loop goes on with the next character.
            Try
                'If the last character in Code128 A is not a control character (uppercase character)
                'we need to allow lowercase characters in the last position when Code A
                'has been selected
                If Code128CharacterSet = Code128CharacterSets.A AndAlso i = EncodedData.Length - 2 Then
                    smallLatterBString = set128B
                    integerValueForTheNextFor = findChar(smallLatterBString, EncodedData.ToString.Substring(i, 1))
                    smallLatterBString = set128A
                ElseIf Code128CharacterSet = Code128CharacterSets.C AndAlso i = EncodedData.Length - 2 Then
                    smallLatterBString = set128B
                    integerValueForTheNextFor = findChar(smallLatterBString, EncodedData.ToString.Substring(i, 1))
                    smallLatterBString = set128C
                ElseIf Code128CharacterSet = Code128CharacterSets.C AndAlso AscW(encodedDataAsArray(i)) <> 205 AndAlso AscW(encodedDataAsArray(i)) <> 206 Then
                    'non double digit characters to call SHIFT and CODE C
                    'if they are two digitis (%% or %^) and SHIFT or CODe C digit
                    'are not set individually
                    integerValueForTheNextFor = findChar(smallLatterBString, EncodedData.ToString.Substring(i, 2))
                    i += 1 'needed to advance the array, "CHar table", for the next for
                Else
                    integerValueForTheNextFor = findChar(smallLatterBString, EncodedData.ToString.Substring(i, 1))
                End If

                'space Pattern
                Select Case AscW(encodedDataAsArray(i))
                    'the following values are the Unicode values for the special characters
                    Case 203
                        barpattern = "bwbwbw"
                        spacePattern = "211412"
                    Case 204
                        barpattern = "bwbwbw"
                        spacePattern = "211214"
                    Case 205
                        barpattern = "bwbwbw"
                        spacePattern = "211232"
                    Case 206
                        barpattern = "bwbwbwb"
                        spacePattern = "2331112"
                    Case Else
                        spacePattern = set128Patterns(integerValueForTheNextFor)
                End Select

                DrawBar(grfx, barpattern, spacePattern, False)
            Catch
            End Try
        Next

        smallLatterBString = Nothing
        encodedDataAsArray = Nothing

    End Sub

    ''' <summary>
    ''' Interleaved 2 of 5: narrow start "bwbw", stop "bwb" with a wide first bar, and digit pairs
    ''' between them. The first digit of a pair sets the bar widths, the second the space widths,
    ''' alternating over 5 elements each.
    ''' </summary>
    Private Sub PaintI2of5New(ByVal grfx As Graphics)
        'Add the Start and Stop Data
        'this type of barcode has space values
        Dim barpattern As String = ""
        Dim spacePattern As String = ""
        Dim CharTable As String()() = set25
        For i As Integer = 0 To EncodedData.Length - 1
            If i = 0 Then
                'Start pattern
                barpattern = "bwbw"
                spacePattern = "nnnn"
                DrawBar(grfx, barpattern, spacePattern, False)
            ElseIf i = EncodedData.Length - 1 Then
                barpattern = "bwb"
                spacePattern = "wnn"
                DrawBar(grfx, barpattern, spacePattern, False)
            Else
                Dim spacePat As String = ""
                Dim spacePat2 As String = ""
                Dim barValue As Integer = 0
                Dim spaceValue As Integer = 0
                spacePat = EncodedData.ToString.Substring(i, 1)
                spacePat2 = EncodedData.ToString.Substring(i + 1, 1)
                barValue = findChar(CharTable, EncodedData.ToString.Substring(i, 1))
                spaceValue = findChar(CharTable, EncodedData.ToString.Substring(i + 1, 1))
                spacePat = CharTable(barValue)(1)
                spacePat2 = CharTable(spaceValue)(1)
                For k As Integer = 0 To 4
                    barpattern = "b"
                    DrawBar(grfx, barpattern, spacePat.Substring(k, 1), False)

                    barpattern = "w"
                    DrawBar(grfx, barpattern, spacePat2.Substring(k, 1), False)
                Next
                ' Skips the pair's second digit. The data between the delimiters must have an even
                ' digit count, or the last digit pairs with the stop character.
                i += 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Draws one run of elements. BarColorPattern says black ("b") or white ("w") at each position,
    ''' and WideNarrowPattern gives its width: "n" or "1" is X, "w" is wide, "2" to "4" are
    ''' multiples of X. Black elements are filled; every element advances XCoordForBar.
    ''' </summary>
    Private Sub DrawBar( _
        ByVal grfx As Graphics, _
            ByVal BarColorPattern As String, _
            ByVal WideNarrowPattern As String, _
            ByVal GuardBar As Boolean)


        ' The loop follows BarColorPattern, so WideNarrowPattern must be at least as long or
        ' Substring throws. An unknown width letter gives width 0.
        For i As Integer = 0 To BarColorPattern.Length - 1

            Dim BarWidth As Single = 0                                  'variable to increase the generic bar width
            Dim BarHeight As Single = 0                                 'variable to set the bar height

            'Set the width for normal, wide, and multiples of one thourgh four
            If WideNarrowPattern.Substring(i, 1) = "n" Then BarWidth = XDimensionPixels
            If WideNarrowPattern.Substring(i, 1) = "w" Then BarWidth = wideBarWidthPixels
            If WideNarrowPattern.Substring(i, 1) = "1" Then BarWidth = XDimensionPixels
            If WideNarrowPattern.Substring(i, 1) = "2" Then BarWidth = (XDimensionPixels * 2)
            If WideNarrowPattern.Substring(i, 1) = "3" Then BarWidth = (XDimensionPixels * 3)
            If WideNarrowPattern.Substring(i, 1) = "4" Then BarWidth = (XDimensionPixels * 4)

            'Set the BarHeight
            If GuardBar Then
                BarHeight = barHeightPixels + (HRTextFontHeight * 0.5F)
            Else
                BarHeight = barHeightPixels
            End If

            ' With X 4, wide 8 and a factor of 0.25, "bwb"/"nwn" fills 4, skips 8 × 1.25 = 10,
            ' fills 4, advancing the pen 18 pixels.
            If BarColorPattern.Substring(i, 1) = "b" Then
                Dim xCoord As Single = XCoordForBar + mXOffset
                Dim yCoord As Single = topMarginPixels + mYOffset
                ' Every bar shares the same top: margin plus top caption height. The temporary
                ' margin changes in the add-on routines therefore move whole add-on symbols.
                yCoord += getCaptionAboveHeight()
                Dim br As SolidBrush = New SolidBrush(barColor)
                grfx.FillRectangle(br, xCoord, yCoord, BarWidth, BarHeight)
                br.Dispose()
                br = Nothing
                'Add the white space to the next character location
                XCoordForBar += BarWidth
            Else
                'add the white space to the bar so oversized symbols do not bleed outside the quite zone
                Dim whiteBarIncreaseTemp As Single = BarWidth
                If whiteBarIncrease > 0 Then
                    whiteBarIncreaseTemp = BarWidth + (BarWidth * whiteBarIncrease)
                End If
                XCoordForBar += whiteBarIncreaseTemp
            End If
        Next
    End Sub

    ''' <summary>
    ''' Draws postal bars for a string of "1" (tall) and "0" (short). Short bars start lower by the
    ''' height difference, so all bottoms line up: with tall 38 and short 15, a short bar starts 23
    ''' pixels below a tall one. Both code kinds use the same geometry; they differ only in their
    ''' tables.
    ''' </summary>
    Private Sub DrawPostNetBar( _
        ByVal grfx As Graphics, _
            ByVal BarHeightPattern As String, _
            ByVal PlanetCode As Boolean)

        Dim BarHeight As Single = 0                                  'bar Height
        Dim CurYCoord As Single = 0                                  'current Y coordinate

        ' Y and height are kept between loop passes, so a character other than "0" or "1" repeats
        ' the previous bar's shape; at the start it draws a bar of height 0.
        For n As Integer = 0 To BarHeightPattern.Length - 1
            If PlanetCode = False Then
                If BarHeightPattern.Substring(n, 1) = "1" Then
                    CurYCoord = topMarginPixels
                    BarHeight = postNetTallBarHeightPixels
                ElseIf BarHeightPattern.Substring(n, 1) = "0" Then
                    CurYCoord = topMarginPixels + (postNetTallBarHeightPixels - postNetShortBarHeightPixels)
                    BarHeight = postNetShortBarHeightPixels
                End If
            ElseIf PlanetCode = True Then
                If BarHeightPattern.Substring(n, 1) = "1" Then
                    CurYCoord = topMarginPixels
                    BarHeight = postNetTallBarHeightPixels
                ElseIf BarHeightPattern.Substring(n, 1) = "0" Then
                    CurYCoord = topMarginPixels + (postNetTallBarHeightPixels - postNetShortBarHeightPixels)
                    BarHeight = postNetShortBarHeightPixels
                End If
            End If

            CurYCoord += getCaptionAboveHeight()
            'Draw Code
            Using br As New SolidBrush(barColor)
                grfx.FillRectangle(br, XCoordForBar + mXOffset, _
                                  CurYCoord + mYOffset, _
                                  XDimensionPixels, BarHeight)
            End Using

            ' Each bar advances the pen by one bar width plus the postal spacing.
            XCoordForBar += XDimensionPixels
            XCoordForBar += postNetSpacingPixels

        Next
    End Sub

    ''' <summary>
    ''' Draws one Intelligent Mail bar in units of the short height h: "F" covers 0 to 3h, "A" 0 to
    ''' 2h, "D" h to 3h, and "T" h to 2h. With h = 10, a tracker bar covers y 10 to 20 below the
    ''' margin.
    ''' </summary>
    Private Sub DrawIntelligentMailBar( _
        ByVal grfx As Graphics, _
            ByVal barPattern As Char)

        ' Sets the tall postal height to three units so DrawBottomCaption and DrawHRText, which
        ' use the tall height for this symbology, match the drawn bars.
        postNetTallBarHeightPixels = (postNetShortBarHeightPixels * 3)

        Dim BarHeight As Single = 0
        Dim CurYCoord As Double = 0

        If barPattern = "F"c Then
            'ascender and descender bar (case F)
            'the start of the bar
            CurYCoord = topMarginPixels

            'height of bar
            BarHeight = (postNetShortBarHeightPixels * 3)
        ElseIf barPattern = "D"c Then
            'descender only bar
            'the start of the bar
            CurYCoord = topMarginPixels + postNetShortBarHeightPixels
            'height of bar
            BarHeight = (postNetShortBarHeightPixels * 2)
        ElseIf barPattern = "A"c Then
            'ascender only bar
            'the start of the bar
            CurYCoord = topMarginPixels

            'height of bar
            BarHeight = (postNetShortBarHeightPixels * 2)
        ElseIf barPattern = "T"c Then
            'tracker bar
            'the start of the bar
            CurYCoord = topMarginPixels + postNetShortBarHeightPixels

            'height of bar
            BarHeight = (postNetShortBarHeightPixels)
        End If
        ' Adds the same caption offset as getCaptionAboveHeight when a caption exists.
        If captionAbove <> "" Then
            CurYCoord += captionTopSpacePixels + CaptionTextFontHeightAbove
        End If
        Using br As New SolidBrush(barColor)
            grfx.FillRectangle(br, _
                XCoordForBar + mXOffset, _
                CSng(CurYCoord) + mYOffset, _
                XDimensionPixels, BarHeight)
        End Using

        XCoordForBar += (XDimensionPixels + postNetSpacingPixels)
    End Sub

    ''' <summary>
    ''' Code 39 extended is drawn the same way as Code 39: each encoded character is looked up in
    ''' set39 and followed by one narrow gap.
    ''' </summary>
    Private Sub PaintCode39EXTNew(ByVal grfx As Graphics)
        'Add the Start and Stop Data
        Dim barpattern As String = CODE39_BAR_PATTERN
        Dim spacePattern As String = ""
        Dim tempCharSet As String()()
        tempCharSet = set25
        For i As Integer = 0 To EncodedData.Length - 1
            Dim barValue As Integer = 0
            barValue = findChar(set39, EncodedData.ToString.Substring(i, 1))

            spacePattern = set39(barValue)(1)
            DrawBar(grfx, barpattern, spacePattern, False)
            XCoordForBar += XDimensionPixels
        Next
    End Sub

    ''' <summary>
    ''' MSI: the start is bar-space "wn", the stop bar-space-bar "nwn", and each data character has
    ''' 8 elements from setMSI.
    ''' </summary>
    Private Sub PaintMSINew(ByVal grfx As Graphics)
        Dim barPattern As String = ""
        Dim spacePattern As String = ""
        Dim CharTable As String()() = setMSI
        Dim barValue As Integer = 0
        For i As Integer = 0 To EncodedData.Length - 1
            'Start and stop pattern
            If i = 0 Then
                barPattern = "bw"
                spacePattern = "wn"
            ElseIf i = EncodedData.Length - 1 Then
                barPattern = "bwb"
                spacePattern = "nwn"
            Else
                barValue = findChar(setMSI, EncodedData.ToString.Substring(i, 1))
                barPattern = "bwbwbwbw"
                spacePattern = setMSI(barValue)(1)
            End If
            DrawBar(grfx, barPattern, spacePattern, False)
        Next
    End Sub

    ''' <summary>
    ''' Industrial 2 of 5: fixed start and stop runs. Each data digit draws its 5 bar widths from
    ''' set25, each followed by a wide white gap.
    ''' </summary>
    Private Sub PaintInd2of5New(ByVal grfx As Graphics)
        'Add the Start and Stop pattern
        Dim barpattern As String = ""
        Dim spacePattern As String = ""
        Dim CharTable As String()() = set25
        Dim barValue As Integer = 0
        For i As Integer = 0 To EncodedData.Length - 1
            If EncodedData.ToString.Substring(i, 1) = "(" Then
                barpattern = "bwbwbw"
                spacePattern = "wwwwnw"
                DrawBar(grfx, barpattern, spacePattern, False)
            ElseIf EncodedData.ToString.Substring(i, 1) = ")" Then
                barpattern = "bwbwb"
                spacePattern = "wwnww"
                DrawBar(grfx, barpattern, spacePattern, False)
            Else
                barValue = findChar(CharTable, EncodedData.ToString.Substring(i, 1))

                spacePattern = set25(barValue)(1)
                For v As Integer = 0 To spacePattern.Length - 1
                    DrawBar(grfx, "b", spacePattern.Substring(v, 1), GuardBar:=False)
                    DrawBar(grfx, "w", "w", GuardBar:=False)
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Codabar: each character gets a trailing narrow white, except the last, which is drawn with a
    ''' 7-element pattern and no trailing gap. This matches the canvas width calculation.
    ''' </summary>
    Private Sub PaintCodabarNew(ByVal grfx As Graphics)
        'Add the Start and Stop Data
        Dim barpattern As String = CODABAR_BAR_PATTERN
        Dim spacePattern As String = ""
        Dim CharTable As String()() = setCODABAR
        Dim barValue As Integer = 0
        For k As Integer = 0 To EncodedData.Length - 1
            'add a narrow white to the right unless it is the last char
            barValue = findChar(CharTable, EncodedData.ToString.Substring(k, 1))

            If k < EncodedData.Length - 1 Then
                spacePattern = CharTable(barValue)(1) & "n"
            Else
                barpattern = "bwbwbwb" 'Start and stop code (should have 7 bars)
                spacePattern = CharTable(barValue)(1)
            End If

            DrawBar(grfx, barpattern, spacePattern, False)
        Next
    End Sub

    ''' <summary>
    ''' Code 11: both delimiters draw the same 6-element run. Data characters get their pattern from
    ''' set11 plus a trailing narrow white.
    ''' </summary>
    Private Sub PaintCode11New(ByVal grfx As Graphics)
        'Add the Start and Stop Data
        Dim barpattern As String = ""
        Dim spacePattern As String = ""
        Dim CharTable As String()() = set11
        Dim barValue As Integer = 0

        For q As Integer = 0 To EncodedData.Length - 1
            If EncodedData.ToString.Substring(q, 1) = "(" Then
                barpattern = "bwbwbw"
                spacePattern = "nnwwnn"
            ElseIf EncodedData.ToString.Substring(q, 1) = ")" Then
                barpattern = "bwbwbw"
                spacePattern = "nnwwnn"
            Else
                'draw the narrow white (n) after each character
                barpattern = CODE11_BAR_PATTERN
                barValue = findChar(CharTable, EncodedData.ToString.Substring(q, 1))
                spacePattern = CharTable(barValue)(1) & "n"
            End If
            DrawBar(grfx, barpattern, spacePattern, False)
        Next
    End Sub

    ''' <summary>
    ''' Code 93: the four special characters are first rewritten to "_1" to "_4" in EncodedData,
    ''' then each "_x" pair is looked up as one table entry.
    ''' </summary>
    Private Sub PaintCode93New(ByVal grfx As Graphics)
        'Add the Start and Stop Data
        Dim barPattern As String = ""
        Dim spacePattern As String = ""
        Dim CharTable As String()() = set93
        Dim barValue As Integer = 0

        EncodedData.Replace("!", "_1")
        EncodedData.Replace("#", "_2")
        EncodedData.Replace("&", "_3")
        EncodedData.Replace("@", "_4")


        'Added underscore logic to account for Code 93 Extended characters
        'If the character is not "_" then it will look up the normal
        'Code 93 character w/o underscore

        For i As Integer = 0 To EncodedData.Length - 1
            If EncodedData.ToString.Substring(i, 1) = "(" Then
                barPattern = "bwbwbw"
                spacePattern = "111141"
            ElseIf EncodedData.ToString.Substring(i, 1) = ")" Then
                barPattern = "bwbwbwb"
                spacePattern = "1111411"
            ElseIf EncodedData.ToString.Substring(i, 1) = "_" Then
                barPattern = CODE93_BAR_PATTERN
                barValue = findChar(CharTable, EncodedData.ToString.Substring(i, 2))
                spacePattern = CharTable(barValue)(1)
                ' Skips the pair's second character, which was consumed with the underscore.
                i += 1 'needed to advance the array, "CHar table", for the next for
            Else
                barPattern = CODE93_BAR_PATTERN
                barValue = findChar(CharTable, EncodedData.ToString.Substring(i, 1))
                spacePattern = CharTable(barValue)(1)
            End If
            DrawBar(grfx, barPattern, spacePattern, False)
        Next
    End Sub

    ''' <summary>
    ''' Same steps as PaintCode93New; this symbology differs only in how EncodedData was built
    ''' before drawing.
    ''' </summary>
    Private Sub PaintCode93EXTNew(ByVal grfx As Graphics)
        'Add the Start and Stop Data
        Dim barPattern As String = ""
        Dim spacePattern As String = ""
        Dim CharTable As String()() = set93
        Dim barValue As Integer = 0

        Dim i As Integer = 0

        EncodedData.Replace("!", "_1")
        EncodedData.Replace("#", "_2")
        EncodedData.Replace("&", "_3")
        EncodedData.Replace("@", "_4")
        For i = 0 To EncodedData.Length - 1
            If EncodedData.ToString.Substring(i, 1) = "(" Then
                barPattern = "bwbwbw"
                spacePattern = "111141"
            ElseIf EncodedData.ToString.Substring(i, 1) = ")" Then
                barPattern = "bwbwbwb"
                spacePattern = "1111411"
            ElseIf EncodedData.ToString.Substring(i, 1) = "_" Then
                barPattern = CODE93_BAR_PATTERN
                barValue = findChar(CharTable, EncodedData.ToString.Substring(i, 2))
                spacePattern = CharTable(barValue)(1)
                i += 1 'needed to advance the array, "CHar table", for the next for
            Else
                barPattern = CODE93_BAR_PATTERN
                barValue = findChar(CharTable, EncodedData.ToString.Substring(i, 1))
                spacePattern = CharTable(barValue)(1)
            End If
            DrawBar(grfx, barPattern, spacePattern, False)
        Next
    End Sub

    ''' <summary>
    ''' Matrix 2 of 5: start and stop draw the same run. Each digit's 5-element pattern gets a
    ''' trailing narrow white, making 6 elements to match the colour pattern.
    ''' </summary>
    Private Sub PaintMatrix2Of5New(ByVal grfx As Graphics)
        'Add the Start and Stop Data
        Dim barPattern As String = ""
        Dim spacePattern As String = ""
        Dim CharTable As String()() = set25
        Dim barValue As Integer = 0

        For i As Integer = 0 To EncodedData.Length - 1
            'Start and stop pattern
            If i = 0 Then
                barPattern = "bwbwbw"
                spacePattern = "wnnnnn"
            ElseIf i = EncodedData.Length - 1 Then
                barPattern = "bwbwbw"
                spacePattern = "wnnnnn"
            Else
                barPattern = "bwbwbw"
                barValue = findChar(CharTable, EncodedData.ToString.Substring(i, 1))
                spacePattern = CharTable(barValue)(1) & "n"
            End If

            DrawBar(grfx, barPattern, spacePattern, False)
        Next
    End Sub

    ''' <summary>
    ''' Planet: delimiters and "*" draw one tall frame bar; every other character draws its table
    ''' string of tall and short bars.
    ''' </summary>
    Private Sub PaintPlanetNew(ByVal grfx As Graphics)
        Dim barValue As Integer = 0
        Dim Lclset As String()() = setPLANET
        Dim barCalc As String = ""
        For i As Integer = 0 To EncodedData.Length - 1
            If EncodedData.ToString.Substring(i, 1) = "(" OrElse EncodedData.ToString.Substring(i, 1) = ")" Then
                barCalc = "1"
            ElseIf EncodedData.ToString.Substring(i, 1) = "*" Then
                '*==tail ON top
                barCalc = "1"
            Else
                barValue = findChar(Lclset, EncodedData.ToString.Substring(i, 1))
                barCalc = Lclset(barValue)(1)
            End If

            DrawPostNetBar(grfx, barCalc, True)
        Next
    End Sub

    ''' <summary>
    ''' Postnet: delimiters draw one tall frame bar; digits draw their table bars.
    ''' </summary>
    Private Sub PaintPostnetNew(ByVal grfx As Graphics)
        Dim barValue As Integer = 0
        Dim Lclset As String()() = setPOSTNET

        Dim barCalc As String = ""
        For i As Integer = 0 To EncodedData.Length - 1
            If EncodedData.ToString.Substring(i, 1) = "(" OrElse EncodedData.ToString.Substring(i, 1) = ")" Then
                barCalc = "1"
            Else
                barValue = findChar(Lclset, EncodedData.ToString.Substring(i, 1))
                barCalc = Lclset(barValue)(1)
            End If

            DrawPostNetBar(grfx, barCalc, False)
        Next
    End Sub

    ''' <summary>
    ''' UPC-A: the pen first skips one digit width, measured from the character at index 1, for the
    ''' leading text digit. Then come the guards, six left digits (white first), the centre guard,
    ''' six right digits (black first), the end guard and any add-on. The guards pass GuardBar =
    ''' True to extend below.
    ''' </summary>
    Private Sub PaintUPCANew(ByVal grfx As Graphics)
        'Add the Start and Stop Data
        Dim barpattern As String = ""
        Dim spacePattern As String = ""
        Dim tempCharSet As String()()
        Dim barValue As Integer = 0

        'Add space for the first character
        Dim sizeOfFirstCharacter As Single = MeasureStringOnPageUnits(grfx, _
            textFont, EncodedData.ToString.Substring(1, 1))
        XCoordForBar += sizeOfFirstCharacter

        barpattern = "bwb"
        spacePattern = "nnn"
        DrawBar(grfx, barpattern, spacePattern, True)
        For i As Integer = 0 To EncodedData.Length - 1
            If i <= 5 Then
                tempCharSet = setUPCALeft
                barpattern = "wbwb"
            Else
                tempCharSet = setUPCARight
                barpattern = "bwbw"
            End If
            barValue = findChar(tempCharSet, EncodedData.ToString.Substring(i, 1))
            spacePattern = tempCharSet(barValue)(1)

            DrawBar(grfx, barpattern, spacePattern, False)
            Select Case i
                'define Case for clarity
                Case 5
                    barpattern = "wbwbw"
                    spacePattern = "nnnnn"
                    DrawBar(grfx, barpattern, spacePattern, True)
            End Select
        Next
        barpattern = "bwb"
        spacePattern = "nnn"
        DrawBar(grfx, barpattern, spacePattern, True)
        If blnUPCEANSupplement2 Then
            PaintUPCEANSupplement2(grfx)
        ElseIf blnUPCEANSupplement5 Then
            PaintUPCEANSupplement5(grfx)
        End If
    End Sub

    ''' <summary>
    ''' EAN-13: the leading digit is not drawn as bars. It picks a parity string from setEANCode,
    ''' which chooses set A or B for indices 2 to 6; index 1 always uses set A.
    ''' </summary>
    Private Sub PaintEAN13New(ByVal grfx As Graphics)
        'Add the Start and Stop Data
        Dim barpattern As String = ""
        Dim spacePattern As String = ""
        Dim spaceValue As Integer = 0
        Dim CharTable As String()() = setEANLeftA
        Dim sizeOfFirstCharacter As Single = MeasureStringOnPageUnits(grfx, _
            textFont, EncodedData.ToString.Substring(1, 1))
        '1 character + 1 bar character gap
        XCoordForBar += sizeOfFirstCharacter + XDimensionPixels
        barpattern = "bwb"
        spacePattern = "nnn"
        DrawBar(grfx, barpattern, spacePattern, True)
        'Added for entire first character
        Dim startCharacter As String = setEANCode(System.Convert.ToInt32(EncodedData.ToString.Substring(0, 1)))
        barpattern = "wbwb"
        'the rest of the left side bars are derived by the startCharacter var for first character
        spaceValue = findChar(setEANLeftA, EncodedData.ToString.Substring(1, 1))
        spacePattern = setEANLeftA(spaceValue)(1)
        DrawBar(grfx, barpattern, spacePattern, False)

        For i As Integer = 2 To 11
            If i <= 6 Then
                CharTable = setEANLeftA
                If startCharacter.Substring(i - 2, 1) = "B" Then
                    CharTable = setEANLeftB
                End If
                barpattern = "wbwb"
            Else
                CharTable = setEANRight
                barpattern = "bwbw"
            End If

            spaceValue = findChar(CharTable, EncodedData.ToString.Substring(i, 1))
            spacePattern = CharTable(spaceValue)(1)
            DrawBar(grfx, barpattern, spacePattern, False)
            Select Case i
                'define Case for clarity
                Case 6
                    barpattern = "wbwbw"
                    spacePattern = "nnnnn"
                    DrawBar(grfx, barpattern, spacePattern, True)

            End Select
        Next
        CharTable = setEANRight
        barpattern = "bwbw"
        ' The thirteenth character is drawn from the right table just before the end guard.
        spaceValue = findChar(CharTable, EncodedData.ToString.Substring(12, 1))
        spacePattern = CharTable(spaceValue)(1)
        DrawBar(grfx, barpattern, spacePattern, False)
        barpattern = "bwb"
        spacePattern = "nnn"
        DrawBar(grfx, barpattern, spacePattern, True)
        If blnUPCEANSupplement2 Then
            PaintUPCEANSupplement2(grfx)
        ElseIf blnUPCEANSupplement5 Then
            PaintUPCEANSupplement5(grfx)

        End If
    End Sub

    ''' <summary>
    ''' EAN-8: guard, four left digits (white first), centre guard, four right digits (black first),
    ''' end guard, then any add-on. No leading text digit is skipped.
    ''' </summary>
    Private Sub PaintEAN8New(ByVal grfx As Graphics)
        'Add the Start and Stop Data
        Dim barpattern As String = ""
        Dim spacePattern As String = ""
        Dim spaceValue As Integer = 0
        Dim CharTable As String()() = setEANLeftA
        barpattern = "bwb"
        spacePattern = "nnn"
        DrawBar(grfx, barpattern, spacePattern, True)
        For i As Integer = 0 To EncodedData.Length - 1
            If i <= 3 Then
                CharTable = setEANLeftA
                barpattern = "wbwb"
            ElseIf i > 3 Then
                CharTable = setEANRight
                barpattern = "bwbw"
            End If
            spaceValue = findChar(CharTable, EncodedData.ToString.Substring(i, 1))
            spacePattern = CharTable(spaceValue)(1)
            DrawBar(grfx, barpattern, spacePattern, False)
            Select Case i
                'define Case for clarity
                Case 3
                    barpattern = "wbwbw"
                    spacePattern = "nnnnn"
                    DrawBar(grfx, barpattern, spacePattern, True)
            End Select
        Next
        barpattern = "bwb"
        spacePattern = "nnn"
        DrawBar(grfx, barpattern, spacePattern, True)
        If blnUPCEANSupplement2 Then
            PaintUPCEANSupplement2(grfx)
        ElseIf blnUPCEANSupplement5 Then
            PaintUPCEANSupplement5(grfx)

        End If
    End Sub

    ''' <summary>
    ''' UPC-E: the parity table comes from inUPCESystem or, in AUTO mode, from the first user digit.
    ''' The last encoded digit selects a parity string that sets odd or even patterns for the middle
    ''' digits.
    ''' </summary>
    Private Sub PaintUPCENew(ByVal grfx As Graphics)
        'Add the Start and Stop Data
        Dim barpattern As String = ""
        Dim spacePattern As String = ""
        Dim CharSet() As String = UPCESystem0
        Dim tempCharSet As String()()
        Dim spaceValue As String = ""
        Dim intValue As Integer = 0

        If inUPCESystem.ToUpper = "AUTO" Then
            If UserData.Substring(0, 1) = "0" Then
                CharSet = UPCESystem0

            ElseIf UserData.Substring(0, 1) = "1" Then
                CharSet = UPCESystem1

            End If
        Else
            If inUPCESystem = "1" Then
                CharSet = UPCESystem1
            Else
                CharSet = UPCESystem0
            End If
        End If

        ' The last character must be a digit within the parity table, or Convert or the index
        ' throws.
        intValue = System.Convert.ToInt32(EncodedData.ToString.Substring(EncodedData.Length - 1, 1))
        spaceValue = CharSet(intValue)
        Dim sizeOfFirstCharacter As Single = MeasureStringOnPageUnits(grfx, textFont, EncodedData.ToString.Substring(0, 1))
        'increment by first character and 1 bar
        XCoordForBar += sizeOfFirstCharacter + XDimensionPixels

        barpattern = "bwb"
        spacePattern = "nnn"
        DrawBar(grfx, barpattern, spacePattern, True)
        For i As Integer = 1 To EncodedData.Length - 2
            If spaceValue.Substring(i - 1, 1) = "O" Then
                tempCharSet = setUPCEOdd
            Else
                tempCharSet = setUPCEEven
            End If
            intValue = findChar(tempCharSet, EncodedData.ToString.Substring(i, 1))
            barpattern = "wbwb"
            spacePattern = tempCharSet(intValue)(1)
            DrawBar(grfx, barpattern, spacePattern, False)
        Next
        'Add the stop code
        barpattern = "wbwbwb"
        spacePattern = "nnnnnn"
        DrawBar(grfx, barpattern, spacePattern, True)
        If blnUPCEANSupplement2 Then
            PaintUPCEANSupplement2(grfx)
        ElseIf blnUPCEANSupplement5 Then
            PaintUPCEANSupplement5(grfx)

        End If
    End Sub

    ''' <summary>
    ''' Draws the 2-digit add-on after the separation gap. The bars are shortened by one text line,
    ''' and when the text is at the bottom they are moved down by that line plus its gap, leaving
    ''' room for the add-on digits on top. Margin and height are restored at the end.
    ''' </summary>
    Private Sub PaintUPCEANSupplement2(ByVal grfx As Graphics)
        'Change coordinates for just the Supplement (2)
        XCoordForBar += supSeparationPixels
        Dim ss As Single = topMarginPixels
        Dim bh As Single = barHeightPixels

        If showTextLocation = HRTextPositions.Bottom AndAlso showText Then
            topMarginPixels += HRTextFontHeight + hrMarginPixels
        End If
        barHeightPixels -= HRTextFontHeight

        ' UPCEANSupplement must be all digits or Convert throws. The value mod 4 picks the parity
        ' pair.
        Dim SuppValue As Integer = System.Convert.ToInt32(UPCEANSupplement)
        Dim TypeCharacter As String = "OO"
        If SuppValue Mod 4 = 1 Then
            TypeCharacter = "OE"
        End If
        If SuppValue Mod 4 = 2 Then
            TypeCharacter = "EO"
        End If
        If SuppValue Mod 4 = 3 Then
            TypeCharacter = "EE"
        End If
        Dim barpattern As String = ""
        Dim spacePattern As String = ""
        Dim CharTable As String()() = setUPCEOdd
        'The start code
        barpattern = "bwb"
        spacePattern = "112"
        DrawBar(grfx, barpattern, spacePattern, True)

        If TypeCharacter.Substring(0, 1) = "E" Then
            CharTable = setUPCEEven
        Else
            CharTable = setUPCEOdd
        End If

        'The rest of the charactesr in the supplement for the first part of the code
        Dim intValue As Integer = findChar(CharTable, UPCEANSupplement.Substring(0, 1))

        'bar values handled specially here
        barpattern = "wbwb"
        spacePattern = CharTable(intValue)(1)
        DrawBar(grfx, barpattern, spacePattern, True)

        ' The 2-module separator between the two add-on digits.
        barpattern = "wb"
        spacePattern = "11"
        DrawBar(grfx, barpattern, spacePattern, True)

        If TypeCharacter.Substring(1, 1) = "E" Then
            CharTable = setUPCEEven
        Else
            CharTable = setUPCEOdd
        End If

        intValue = findChar(CharTable, UPCEANSupplement.Substring(1, 1))
        'bar values handled specially here
        barpattern = "wbwb"
        spacePattern = CharTable(intValue)(1)
        DrawBar(grfx, barpattern, spacePattern, True)

        'ChangeBack
        topMarginPixels = ss
        barHeightPixels = bh
    End Sub

    ''' <summary>
    ''' Draws the 5-digit add-on the same way as the 2-digit one. The parity string comes from a
    ''' weighted digit sum, and a 2-module separator sits between digits.
    ''' </summary>
    Private Sub PaintUPCEANSupplement5(ByVal grfx As Graphics)
        XCoordForBar += supSeparationPixels
        Dim ss As Single = topMarginPixels
        Dim bh As Single = barHeightPixels

        If showTextLocation = HRTextPositions.Bottom AndAlso showText Then
            topMarginPixels += HRTextFontHeight + hrMarginPixels
        End If
        barHeightPixels -= HRTextFontHeight

        Dim objectFirstPosition As Boolean = True
        Dim first As Integer = 0
        Dim last As Integer = 0
        Dim k As Integer

        ' From the right, digits alternate into first (weight 3) and last (weight 9). "12345"
        ' gives 9 × 3 + 6 × 9 = 81, and its last digit, 1, selects the parity string.
        For k = UPCEANSupplement.Length - 1 To 0 Step -1
            If objectFirstPosition Then
                first += System.Convert.ToInt32(UPCEANSupplement.Substring(k, 1))
            Else
                last += System.Convert.ToInt32(UPCEANSupplement.Substring(k, 1))
            End If
            objectFirstPosition = Not objectFirstPosition
        Next k

        last = first * 3 + last * 9
        Dim NumberString As String = last.ToString
        Dim FiveSuppWork As String = fiveSuplement(System.Convert.ToInt32(NumberString.Substring(NumberString.Length - 1)))

        Dim barpattern As String = ""
        Dim spacePattern As String = ""
        Dim CharTable As String()() = setUPCEOdd
        Dim IntValue As Integer = 0

        'The start code
        barpattern = "bwb"
        spacePattern = "112"
        DrawBar(grfx, barpattern, spacePattern, True)
        For m As Integer = 0 To 4
            'assume odd
            CharTable = setUPCEOdd
            If FiveSuppWork.Substring(m, 1) = "E" Then
                CharTable = setUPCEEven
            End If
            barpattern = "wbwb"
            IntValue = findChar(CharTable, UPCEANSupplement.Substring(m, 1))
            spacePattern = CharTable(IntValue)(1)
            DrawBar(grfx, barpattern, spacePattern, True)
            If m < 4 Then
                DrawBar(grfx, "wb", "11", True)
            End If
        Next
        'ChangeBack
        topMarginPixels = ss
        barHeightPixels = bh
    End Sub

#End Region

#Region " calc "

    ''' <summary>
    ''' set the HRText(textFont) font in either Pixel or Page Format
    ''' </summary>
    ''' <param name="grfx">Pixel or Inch</param>
    Friend Sub SetHRTextFont( _
        ByVal grfx As Graphics, _
        ByVal fltResolution As Single)

        ' Builds textFont for the target Graphics: a copy of hrFont in Inch page units, otherwise
        ' hrFont.Size read as points and turned into pixels as Int(size × 4/3 × max(dpi/96, 1)). A
        ' 10-point font at 300 dpi becomes 41 pixels.
        Dim fltFontSize As Single                     'in points
        Dim IDA_DPI As Single                         'idealized DPI (inches)
        Dim DPI As Single                             'DPI of the target device (inches)
        Dim FontSize As Single                        'font size (points)

        ' The old font is disposed before it is replaced, since this runs on every render.
        If Not textFont Is Nothing Then
            textFont.Dispose()
        End If

        If grfx.PageUnit = GraphicsUnit.Inch Then
            Try
                textFont = New Font( _
                    hrFont.Name, _
                    hrFont.Size, _
                    hrFont.Style)
            Catch
                ' The fallback keeps the size but not the style of hrFont.
                textFont = New Font( _
                    "Arial", _
                    hrFont.Size)
            End Try
        Else

            'get font height
            fltFontSize = hrFont.Size

            IDA_DPI = 72 / fltFontSize

            'calculate the DPI of the DPI pages when printing
            DPI = fltResolution / 96

            'if DPI < 1 then make DPI = 1
            If DPI < 1 Then
                DPI = 1
            End If

            'calculate font size to print given the resolution being printed on
            FontSize = Int(96 / IDA_DPI * DPI)

            Try
                textFont = New Font( _
                    hrFont.Name, _
                    FontSize, _
                    hrFont.Style, GraphicsUnit.Pixel)
            Catch
                'hrFont is not a font, so select Arial
                textFont = New Font("Arial", _
                                        FontSize, GraphicsUnit.Pixel)
            End Try

        End If

        'get the HRText font height
        If grfx.PageUnit = GraphicsUnit.Pixel Then
            'does not include the decensder, so get decender from font
            HRTextFontHeight = CInt(Fix(textFont.GetHeight(fltResolution)))
            HRTextFontHeight += GetFontDecentInPixels(textFont)
        Else
            Dim fltLineSpacing As Single = textFont.FontFamily.GetLineSpacing(textFont.Style)
            Dim fltEmHeight As Single = textFont.FontFamily.GetEmHeight(textFont.Style)
            Dim fltSize As Single = textFont.Size
            HRTextFontHeight = fltLineSpacing * (fltSize / 72 / fltEmHeight)
        End If

    End Sub

    ''' <summary>
    ''' Measures with GenericTypographic, so no padding is added, unlike MeasureStringOnPageUnits.
    ''' CalculateCanvasSize uses it to compare caption and text widths against the canvas.
    ''' </summary>
    Private Function getStringSize( _
    ByVal grfx As Graphics, ByVal StrToMeasure As String, ByVal StrFont As Font) As SizeF

        Dim sf As StringFormat = StringFormat.GenericTypographic
        Dim lclPointF As New PointF(0, 0)
        getStringSize = grfx.MeasureString(StrToMeasure, StrFont, lclPointF, sf)
    End Function

#End Region

#Region " variables "


#Region " serialized values "

    ''' <summary>
    ''' Default demo text.
    ''' </summary>
    Friend DemoText As String = "DEMO"

    ''' <summary>
    ''' A Transparent value here is painted as white when CreateBitmap clears the bitmap.
    ''' </summary>
    Friend backgroundColor As Color = Color.White
    Friend barColor As Color = Color.Black

    ''' <summary>
    ''' The caption fonts are created in pixel units, but SetCaptionFont reads their Size as points
    ''' when scaling, so a Size of 10 becomes 41 pixels at 300 dpi.
    ''' </summary>
    Friend captionFontAbove As Font = New Font("Arial", 10, GraphicsUnit.Pixel)    'Set font
    Friend captionFontBelow As Font = New Font("Arial", 10, GraphicsUnit.Pixel)    'Set font
    Friend captionAbove As String = ""
    Friend captionBelow As String = ""
    ''' <summary>
    ''' Canvas width and height in pixels. CalculateCanvasSize and DrawErrorText overwrite them on
    ''' every render, and the draw routines use the width for full-width text and bearer bars.
    ''' </summary>
    Friend CanvasSize As CanvasSizes = New CanvasSizes

    Friend captionTopColor As Color = Color.Black
    Friend captionBottomColor As Color = Color.Black

    Friend captionTopAlignment As StringAlignment = StringAlignment.Center
    Friend captionBottomAlignment As StringAlignment = StringAlignment.Center

    ''' <summary>
    ''' Replaced with a new instance at the start of every CreateBitmap.
    ''' </summary>
    Friend UPC_HR_TextPosition As UPCHRTextPositions = New UPCHRTextPositions

    Friend showText As Boolean = True
    Friend showTextLocation As HRTextPositions = HRTextPositions.Bottom
    Friend hrFont As Font = New Font("Arial", 10, GraphicsUnit.Pixel)
    Friend fontColor As Color = Color.Black

    ''' <summary>
    ''' Centimetre margins: 0.2 cm is 24 pixels at 300 dpi.
    ''' </summary>
    Private leftMarginCM As Single = 0.2!
    Private topMarginCM As Single = 0.2!

    ''' <summary>
    ''' Centimetre caption gaps, limited to 0 to 3 by their properties.
    ''' </summary>
    Private captionTopSpace As Single = 0.1!
    Private captionBottomSpace As Single = 0.1!

    ''' <summary>
    ''' The default X dimension of 0.03 cm, which is about 11.8 mils.
    ''' </summary>
    Private X_Dimension As Single = 0.03!
    ''' <summary>
    ''' Field initializers run in declaration order, so X_Dimension is already set when this line
    ''' computes mils from it.
    ''' </summary>
    Private X_Dimension_Mils As Single = X_Dimension / 0.00254!

    'for function purposes, the height in cm and mils is always for an X=1cm(.4in) per Symbol Prodeture
    Private postnetHeightTallBar As Single = 0.3226! '0.3226 cm or 127 mils
    ''' <summary>
    ''' Wide elements are twice the narrow width by default; Telepen forces 3.
    ''' </summary>
    Private narrow2WideRatio As Single = 2
    Private postnetHeightShortBar As Single = 0.127! '0.127 cm or 50 mils
    ''' <summary>
    ''' Postal spacing in centimetres: 0.066 cm is 8 pixels at 300 dpi.
    ''' </summary>
    Private postnetSpacing As Single = 0.066!
    Private hrMargin As Single = 0.1!
    Private barHeightCM As Single = 1!
    ''' <summary>
    ''' Add-on gap in centimetres: 0.5 cm is 59 pixels at 300 dpi.
    ''' </summary>
    Private supSeparationCM As Single = 0.5!

    ''' <summary>
    ''' Only the name and style of this font are used; PaintDemo sets its own size.
    ''' </summary>
    Friend DemoFont As Font = New Font("Arial", 10, GraphicsUnit.Pixel)

#End Region


#End Region

End Class
End Namespace
