Namespace Windows.Forms.MICRControl
''' <summary>
''' Draws a MICR line in the E-13B character set (ISO 1004 / ANSI X9.100-160): the digits 0 to 9
''' and the symbols A transit, B amount, C on-us and D dash, as the control's data uses them.
''' Each character is laid on the E-13B grid of 0.013 in squares, 9 squares (0.117 in) high, in a
''' cell of 0.114 in. The cell plus the character spacing is the 0.125 in pitch (8 characters per
''' inch) at the control's default spacing of 0.011 in. Characters stand right-aligned in their
''' cell, so their right edges keep the pitch. A space leaves an empty cell; any other character
''' has no E-13B shape and is dropped, as the control drops it.
''' </summary>
Public Class MicrFont
	Private Const GridInches As Single = 0.013F
	Private Const GridRows As Integer = 9
	Private Const CellInches As Single = 0.114F

	' Rows top to bottom, separated by "/"; "#" is ink, one per 0.013 in square.
	Private Shared ReadOnly Shapes As New Dictionary(Of Char, String) From {
		{"0"c, ".####./##..##/##..##/##..##/##..##/##..##/##..##/##..##/.####."},
		{"1"c, "###./..#./..#./..#./..#./.###/.###/.###/.###"},
		{"2"c, "#####/....#/....#/....#/#####/##.../##.../##.../#####"},
		{"3"c, "#####./....#./....#./..####/....##/....##/....##/....##/######"},
		{"4"c, "##...../##...../##...../##..##./##..##./#######/....##./....##./....##."},
		{"5"c, "#####/#..../#..../#..../#####/..###/..###/..###/#####"},
		{"6"c, "##..../##..../##..../##..../######/##..##/##..##/##..##/######"},
		{"7"c, "######/....##/....##/....##/...##./...##./..###./..###./..###."},
		{"8"c, ".####./.#..#./.#..#./.#..#./######/##..##/##..##/##..##/######"},
		{"9"c, "######/#...##/#...##/#...##/######/....##/....##/....##/....##"},
		{"A"c, "...###/##.###/##.###/##..../##..../##..../##.###/##.###/...###"},
		{"B"c, ".....##/.....##/......./...#.../...#.../...#.../...#.../##...../##....."},
		{"C"c, "....###/#.#.###/#.#.###/#.#..../#.#..../#.#..../#.#..../#.#..../#.#...."},
		{"D"c, "......./......./......./##.##.#/##.##.#/##.##.#/......./......./......."}}

	Private mForeColor As Color
	Private mBackColor As Color
	Private mCharSpacingPixels As Integer
	Private mRotateFlip As RotateFlipType
	Private mPrintIntensity As PrintCharacterIntensities
	Private mBitmap As Bitmap

	Public Sub New(ByVal foreColor As Color, ByVal backColor As Color, ByVal charSpacingPixels As Integer, ByVal rotateFlip As RotateFlipType, ByVal printIntensity As PrintCharacterIntensities)
		mForeColor = foreColor
		mBackColor = backColor
		mCharSpacingPixels = charSpacingPixels
		mRotateFlip = rotateFlip
		mPrintIntensity = printIntensity
	End Sub

	''' <summary>
	''' Returns the text on a bitmap of the back color, with the margins (inches) on both sides, at
	''' the resolution of the graphics it is for (the character spacing is in its pixels), else at
	''' the display's. The last bitmap is reused unless newBitmap is True or the resolution changed.
	''' </summary>
	Public Function GetMICRBitmap(ByVal text As String, ByVal left As Single, ByVal top As Single, ByVal newBitmap As Boolean, Optional ByVal dpiX As Single = 0, Optional ByVal dpiY As Single = 0) As Bitmap
		If dpiX <= 0 OrElse dpiY <= 0 Then
			Using screen As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(screen)
				dpiX = g.DpiX
				dpiY = g.DpiY
			End Using
		End If
		If newBitmap OrElse mBitmap Is Nothing OrElse mBitmap.HorizontalResolution <> dpiX OrElse mBitmap.VerticalResolution <> dpiY Then
			If Not mBitmap Is Nothing Then mBitmap.Dispose()
			mBitmap = Render(text, dpiX, dpiY, left, top, mBackColor)
		End If
		Return mBitmap
	End Function

	''' <summary>
	''' Draws the text at the graphics' resolution from its origin, margins (inches) included.
	''' </summary>
	Public Sub renderFontTogether(ByVal text As String, ByVal grfx As Graphics, ByVal left As Single, ByVal top As Single)
		Using bmp As Bitmap = Render(text, grfx.DpiX, grfx.DpiY, left, top, Color.Transparent)
			Dim state As Drawing2D.GraphicsState = grfx.Save()
			grfx.PageUnit = GraphicsUnit.Pixel
			grfx.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
			grfx.PixelOffsetMode = Drawing2D.PixelOffsetMode.Half
			grfx.DrawImage(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height))
			grfx.Restore(state)
		End Using
	End Sub

	''' <summary>
	''' Lays the characters out left to right, then turns the bitmap. At 90 and 270 degrees the
	''' text runs along the Y resolution.
	''' </summary>
	Private Function Render(ByVal text As String, ByVal dpiX As Single, ByVal dpiY As Single, ByVal left As Single, ByVal top As Single, ByVal background As Color) As Bitmap
		Dim turned As Boolean = (CInt(mRotateFlip) And 1) = 1
		Dim runDpi As Single = If(turned, dpiY, dpiX)
		Dim crossDpi As Single = If(turned, dpiX, dpiY)
		Dim leftPx As Integer = CInt(Fix(left * runDpi))
		Dim topPx As Integer = CInt(Fix(top * crossDpi))
		Dim unitX As Single = GridInches * runDpi
		Dim unitY As Single = GridInches * crossDpi
		Dim cell As Single = CellInches * runDpi

		Dim glyphs As New List(Of Char)
		For Each c As Char In If(text, "")
			If c = " "c OrElse Shapes.ContainsKey(c) Then glyphs.Add(c)
		Next
		Dim n As Integer = glyphs.Count
		Dim textWidth As Integer = If(n = 0, 0, CInt(Math.Round(n * cell)) + (n - 1) * mCharSpacingPixels)
		Dim bmp As New Bitmap(Math.Max(1, 2 * leftPx + textWidth), Math.Max(1, 2 * topPx + CInt(Math.Round(GridRows * unitY))))
		bmp.SetResolution(dpiX, dpiY)

		Using g As Graphics = Graphics.FromImage(bmp)
			g.Clear(background)
			Using ink As New SolidBrush(InkColor())
				For i As Integer = 0 To n - 1
					If glyphs(i) = " "c Then Continue For
					' The right edge of the cell; the shape's columns are counted back from it.
					Dim right As Integer = leftPx + CInt(Math.Round((i + 1) * cell)) + i * mCharSpacingPixels
					Dim rows() As String = Shapes(glyphs(i)).Split("/"c)
					Dim w As Integer = rows(0).Length
					For r As Integer = 0 To GridRows - 1
						Dim y0 As Integer = topPx + CInt(Math.Round(r * unitY))
						Dim y1 As Integer = topPx + CInt(Math.Round((r + 1) * unitY))
						For k As Integer = 0 To w - 1
							If rows(r)(k) = "#"c Then
								Dim x0 As Integer = right - CInt(Math.Round((w - k) * unitX))
								Dim x1 As Integer = right - CInt(Math.Round((w - k - 1) * unitX))
								g.FillRectangle(ink, x0, y0, x1 - x0, y1 - y0)
							End If
						Next
					Next
				Next
			End Using
		End Using

		bmp.RotateFlip(mRotateFlip)
		Return bmp
	End Function

	''' <summary>
	''' E-13B allows a signal level from 50% to 200% of nominal: Minimum puts half the nominal ink
	''' between the back and fore colors, Maximum twice as much (up to full), Nominal the fore color.
	''' </summary>
	Private Function InkColor() As Color
		Dim amount As Single = 1.0F
		If mPrintIntensity = PrintCharacterIntensities.Minimum Then amount = 0.5F
		If mPrintIntensity = PrintCharacterIntensities.Maximum Then amount = 2.0F
		Return Color.FromArgb(Mix(mBackColor.A, mForeColor.A, amount), Mix(mBackColor.R, mForeColor.R, amount), _
							  Mix(mBackColor.G, mForeColor.G, amount), Mix(mBackColor.B, mForeColor.B, amount))
	End Function

	Private Shared Function Mix(ByVal back As Integer, ByVal fore As Integer, ByVal amount As Single) As Integer
		Return Math.Max(0, Math.Min(255, CInt(Math.Round(back + (fore - back) * amount))))
	End Function
End Class
End Namespace
