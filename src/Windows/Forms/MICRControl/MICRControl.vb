' Draws a line of MICR characters as a Windows Forms control, on screen, onto a caller's Graphics,
' or into a 480-dpi bitmap that can be saved to disk. Every path filters the text through
' StripInvalidCharacters, converts inches to pixels at the target resolution, and hands the result
' to MicrFont for drawing. Property setters set the GetNewBitmap flag and call Refresh;
' PaintEntryPoint reads that flag and clears it once a paint has finished. The pixel fields are
' shared by all paths and are recomputed on each pass, so their values depend on which pass ran
' last.
Imports Microsoft.Win32
Imports System.Globalization
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Namespace Windows.Forms.MICRControl
#Region " MidaDex's MICR Control "
<ToolboxBitmap(GetType(MICRControl))> _
Partial Public Class MICRControl

	' *** Instance variables *** 
	Private mOneBitPerPixelImage As Boolean
	''' <summary>
	''' Selects the RotateFlipType passed to MicrFont, and for 90 and 270 degrees swaps the width
	''' and height of the control or bitmap.
	''' </summary>
	Private mRotationAngle As Global.RotationAngles
	Private MICR_bmp As Bitmap
	''' <summary>
	''' These are overwritten by every paint, size or bitmap pass at that pass's resolution;
	''' SizeControlArea reads the topMarginPixels value left by PaintEntryPoint.
	''' </summary>
	Dim topMarginPixels, leftMarginPixels, charSpacingPixels As Integer
	Dim FontToDraw As MicrFont
	Private mXOffset As Single
	Private mYOffset As Single
	''' <summary>
	''' Holds the most recent 1-bit-per-pixel result of OneBitPerPixel, which is also returned to
	''' the caller.
	''' </summary>
	Dim bm As Bitmap

	''' <summary>
	''' Compares the current time with a file time stored under a subkey of the current user's
	''' Software key, and shows the demo dialog when that check passes or when any registry step
	''' throws.
	''' </summary>
	private sub demoMessage()
	 dim demoRegistry as long = date.now.ToFileTime 'get the current date and time
	 try
		dim key as Microsoft.Win32.RegistryKey= Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software",True) 'open the current user's software
		key.CreateSubKey("MidaDex.com\FormsControl") 'add the folder if its not there
		key=Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\MidaDex.com\FormsControl",True) 'open the folder
		' The stored value is read as a double and truncated to a long file time; a value that
		' cannot be converted throws and goes to the outer Catch.
		dim demoRegDate as long= CLng(Fix(Convert.ToDouble(key.GetValue("Demo Version")))) 'get the value
	' The dialog shows when the stored time is at least one hour before now or not earlier than
	' now, so it is skipped only when the stored time falls within the past hour.
	if date.FromFileTime(demoRegDate).AddHours(1)<=date.FromFileTime(demoRegistry) orElse date.FromFileTime(demoRegDate)>=date.FromFileTime(demoRegistry) then 'if the registry date is more than one hour old or not in the past
		dim demo as new DemoForm.frmDemo()
		demo.showdialog()
		try
			Key= Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software",True) 'open the current user's software
			Key.CreateSubKey("MidaDex.com\FormsControl") 'add the folder if its not there
			key= Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\MidaDex.com\FormsControl",True) 'open the folder
			' Records the current time after the dialog, so the next check within one hour does
			' not show it again; failures here are ignored.
			key.SetValue("Demo Version",demoRegistry) 'change the demo value in the registry
		Catch 
		End Try 'try to redo the registry entry
	End If
	catch
	  ' Any earlier failure, such as the key or value being unavailable, still shows the dialog,
	  ' and errors from the dialog itself are swallowed.
	  try 
	   dim demo as new DemoForm.frmDemo()
	   demo.showdialog()
	  catch
	  end try
	 end try
	End Sub 
	''' <summary>
	''' True means the text or layout changed since the last paint; it starts True so the first
	''' paint builds the font object.
	''' </summary>
	Dim GetNewBitmap As Boolean = True
	Private UserData As String = "C101C  A123456789A 123456C"
	Private leftMarginIN As Single = 0.1
	Private topMarginIN As Single = 0.1
	Private characterWidth As Single = 1.0
	Private characterHeight As Single = 1.0
	''' <summary>
	''' Given in inches; at 96 dpi this becomes Fix(1.056) = 1 pixel, and at 480 dpi Fix(5.28) = 5
	''' pixels.
	''' </summary>
	Private mCharacterSpacing As Single = 0.011
	Private mAutoSize As Boolean = True
	Private mIsDemo As Boolean = True
	Private mPrintIntensity As PrintCharacterIntensities = PrintCharacterIntensities.Nominal
	Private us As New CultureInfo("en-US")

	' ************************************************************* 
	' *** Class constructor -- Sets bit field styles *** 
	' ************************************************************* 
	Public Sub New()
		MyBase.New()
		' This call is required by the Control Designer. 
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call 

		'IMPORTANT SYNTAX HERE 
		Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
		Me.BackColor = Color.White
		Me.ForeColor = Color.Black
		demoMessage()
		If mIsDemo Then
			' Seeded with the current second; a draw above 0.3 clears the demo flag, but
			' StripInvalidCharacters sets it back to True on every call.
			Dim randomClass As New Random(DateTime.Now.Second)
			Dim randDouble As Double = randomClass.NextDouble()
			If randDouble > 0.3 Then
				mIsDemo = False
			End If
		End If
	End Sub

	' ********** Public Properties and methods ************** 
	<Bindable(True), Description("The data that will be displayed. Valid characters are 0123456789ABCD- and the space character.")> _
	Public Property DataToEncode() As String
		Get
			Return UserData
		End Get
		Set(ByVal Value As String)
			' Each layout setter follows the same order: store the value, mark the bitmap as
			' stale, then Refresh so OnPaint redraws with new pixels.
			UserData = Value
			GetNewBitmap = True
			Refresh()
		End Set
	End Property
	<Description("The margin between the left of the control area and the beginning of the text measured in inches.")> _
	Public Property LeftMargin() As Single
		Get
			Return leftMarginIN
		End Get
		Set(ByVal Value As Single)
			leftMarginIN = Value
			GetNewBitmap = True
			Refresh()
		End Set
	End Property
	<Description("The margin between the top of the control area and the top of the text measured in inches.")> _
	Public Property TopMargin() As Single
		Get
			Return topMarginIN
		End Get
		Set(ByVal Value As Single)
			topMarginIN = Value
			GetNewBitmap = True
			Refresh()
		End Set
	End Property
	<Description("Fit painting area equally around all sides of the bar code.")> _
	Public Property FitControlToBarcode() As Boolean
		Get
			Return mAutoSize
		End Get
		Set(ByVal Value As Boolean)
			' Only affects whether OnPaint resizes the control, so it repaints without marking the
			' bitmap as stale.
			mAutoSize = Value
			Refresh()
		End Set
	End Property
	<Description("Read-Only -- Determines if the control is in evaluation mode.")> _
	Public ReadOnly Property IsDemo() As Boolean
		Get
			Return mIsDemo
		End Get
	End Property
	<Description("Read-Only -- a bitmap representation of the image. Image can be saved to any System.Drawing.ImageFormat")> _
	Public ReadOnly Property MICRImage() As Bitmap
		Get
			' Each read disposes the bitmap returned by the previous read and renders a new one,
			' so a caller's earlier reference becomes unusable after another read or a save.
			If Not MICR_bmp Is Nothing Then
				MICR_bmp.Dispose()
			End If

			MICR_bmp = Nothing
			CreateMICR_BMP()
			Return MICR_bmp
		End Get
	End Property
	<Description("The rotation of the MICR text within the control area.")> _
	Public Property RotationAngle() As Global.RotationAngles
		Get
			Return mRotationAngle
		End Get
		Set(ByVal Value As Global.RotationAngles)
			mRotationAngle = Value
			GetNewBitmap = True
			Refresh()
		End Set
	End Property
	<Description("The number of inches between each character.")> _
	Public Property CharacterSpacing() As Single
		Get
			Return mCharacterSpacing
		End Get
		Set(ByVal Value As Single)
			mCharacterSpacing = Value
			GetNewBitmap = True
			Refresh()
		End Set
	End Property
	<Description("The intensity of the characters.")> _
	Public Property PrintIntensity() As PrintCharacterIntensities
		Get
			Return mPrintIntensity
		End Get
		Set(ByVal Value As PrintCharacterIntensities)
			mPrintIntensity = Value
			GetNewBitmap = True
			Refresh()
		End Set
	End Property

	<Description("Converts a RGB image to 1 bit-per-pixel monochrome.")>
	Public Property OneBitPerPixelImage() As Boolean
		Get
			Return mOneBitPerPixelImage
		End Get
		Set(ByVal Value As Boolean)
			' Read only by SaveBitmapImage, and only when the format is Bmp; screen painting
			' ignores it.
			mOneBitPerPixelImage = Value
		End Set
	End Property


	''' <summary>
	''' Paints at a caller-chosen offset in pixel units, then restores the caller's page unit and
	''' clears the transform added by PaintEntryPoint.
	''' </summary>
	Public Sub PaintOnGraphics(ByVal grfx As Graphics, ByVal xOffset As Single, ByVal yOffset As Single)
		mXOffset = xOffset
		mYOffset = yOffset
		Dim priorUnit As GraphicsUnit = grfx.PageUnit
		grfx.PageUnit = GraphicsUnit.Pixel
		PaintEntryPoint(grfx, False)
		grfx.ResetTransform()
		grfx.PageUnit = priorUnit
		' The offsets go back to zero so that a later OnPaint draws at the control's origin.
		mXOffset = 0.0F
		mYOffset = 0.0F
	End Sub

	''' <summary>
	''' Shared painting path: it scales the Graphics, converts margins and spacing to pixels at the
	''' device dpi, rebuilds the MicrFont when needed, optionally resizes the control, then draws
	''' the bitmap returned by MicrFont.
	''' </summary>
	Private Sub PaintEntryPoint(ByVal grfx As Graphics, ByVal DoAutoSize As Boolean)
		If UserData = "" Then
			' With empty text nothing is drawn and GetNewBitmap stays set, so the next non-empty
			' paint still rebuilds.
			Return
		End If

		With grfx
			.ScaleTransform(characterWidth, characterHeight)
			.CompositingQuality = Drawing.Drawing2D.CompositingQuality.HighQuality
			.PixelOffsetMode = Drawing.Drawing2D.PixelOffsetMode.HighQuality
			.SmoothingMode = Drawing.Drawing2D.SmoothingMode.HighQuality
			.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias

			' At 96 dpi a 0.1 inch margin gives Fix(9.6) = 9 pixels.
			topMarginPixels = CInt(Fix(topMarginIN * grfx.DpiY))
			Dim rf As RotateFlipType = RotateFlipType.RotateNoneFlipNone

			leftMarginPixels = CInt(Fix(leftMarginIN * grfx.DpiX))
			If mRotationAngle = Global.RotationAngles.Zero_Degrees Then
				rf = RotateFlipType.RotateNoneFlipNone
				' Spacing runs along the text, so rotated angles use the vertical dpi and
				' unrotated angles use the horizontal dpi.
				charSpacingPixels = CInt(Fix(mCharacterSpacing * .DpiX))
			ElseIf mRotationAngle = Global.RotationAngles.Ninety_Degrees Then
				rf = RotateFlipType.Rotate90FlipNone
				charSpacingPixels = CInt(Fix(mCharacterSpacing * .DpiY))
			ElseIf mRotationAngle = Global.RotationAngles.One_Hundred_Eighty_Degrees Then
				rf = RotateFlipType.Rotate180FlipNone
				charSpacingPixels = CInt(Fix(mCharacterSpacing * .DpiX))
			ElseIf mRotationAngle = Global.RotationAngles.Two_Hundred_Seventy_Degrees Then
				rf = RotateFlipType.Rotate270FlipNone
				charSpacingPixels = CInt(Fix(mCharacterSpacing * .DpiY))
			End If

			' The font object is reused between paints and rebuilt only when something changed or
			' none exists yet.
			If GetNewBitmap OrElse FontToDraw Is Nothing Then
				FontToDraw = New MicrFont(Me.ForeColor, Me.BackColor, charSpacingPixels, rf, mPrintIntensity)
			End If

			' Resizing runs after the pixel fields are set, because SizeControlArea reuses
			' topMarginPixels computed above.
			If DoAutoSize = True Then SizeControlArea(grfx)
			Dim bmp As Bitmap = FontToDraw.GetMICRBitmap(StripInvalidCharacters(), Me.leftMarginIN, Me.topMarginIN, GetNewBitmap, .DpiX, .DpiY)
			If Not bmp Is Nothing Then .DrawImage(bmp, New PointF(mXOffset, mYOffset))
		End With

		' Cleared only after a complete draw, so the next paint reuses the font until a setter
		' marks it stale again.
		GetNewBitmap = False
	End Sub

	' ******************************************************** 
	' *** Main drawing subroutine.
	' ******************************************************** 
	Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
		Dim grfx As Graphics = e.Graphics

		' Forces pixel units at scale 1 so the dpi-based pixel values above map one to one onto
		' the control.
		grfx.PageUnit = GraphicsUnit.Pixel
		grfx.PageScale = 1.0F

		PaintEntryPoint(grfx, mAutoSize)
	End Sub

	Private Function StripInvalidCharacters() As String
		' Builds the string actually drawn: the uppercase symbols A through D, digits and spaces
		' pass through, lowercase t, a, o, d and a plain dash map to symbols, and anything else is
		' dropped. The demo flag is set first, so the digit 5 takes the second branch and is
		' dropped; for example "12-5A" becomes "12DA".
		mIsDemo = True

		Dim sb As New System.Text.StringBuilder()
		Dim charType() As Char = UserData.ToCharArray()

		Dim indx As Integer
		For indx = 0 To UserData.Length - 1
			If Char.IsNumber(charType(indx)) AndAlso mIsDemo = False Then	'numbers allowed 0, 1, 2, 3, 4, 5, 6, 7, 8, 9
				sb.Append(UserData.Substring(indx, 1))
			ElseIf Char.IsNumber(charType(indx)) AndAlso charType(indx) <> "5"c AndAlso mIsDemo Then	'numbers allowed 0, 1, 2, 3, 4, 6, 7, 8, 9
				sb.Append(UserData.Substring(indx, 1))
			ElseIf charType(indx) = "A"c Then	'transit or on us symbol
				sb.Append(UserData.Substring(indx, 1))
			ElseIf charType(indx) = "B"c Then	'amount symbol
				sb.Append(UserData.Substring(indx, 1))
			ElseIf charType(indx) = "C"c Then	'open ended symbol
				sb.Append(UserData.Substring(indx, 1))
			ElseIf charType(indx) = "D"c Then	'dash symbol
				sb.Append(UserData.Substring(indx, 1))
			ElseIf charType(indx) = "-"c Then	'convert regular dash to MICR dash symbol
				sb.Append("D")
			ElseIf charType(indx) = " "c Then	'an actual space -- will create a gap between characters 
				sb.Append(UserData.Substring(indx, 1))
			ElseIf charType(indx) = "t"c Then	'transit or on us symbol
				sb.Append("A")
			ElseIf charType(indx) = "a"c Then	'amount symbol
				sb.Append("B")
			ElseIf charType(indx) = "o"c Then	'open ended symbol
				sb.Append("C")
			ElseIf charType(indx) = "d"c Then	'dash symbol
				sb.Append("D")
			End If
		Next indx

		Return sb.ToString()

	End Function


	' ********************************************************* 
	' *** Subroutine to change the size of the control area 
	' *** to fit the barcode data.
	' ********************************************************* 
	Private Sub SizeControlArea(ByVal grfx As Graphics)

		' Sizes for 96 dpi regardless of the device, with a character cell of 0.135 inch times
		' characterWidth, which is 12.96 pixels at width 1.0.
		charSpacingPixels = CInt(Fix(mCharacterSpacing * 96))
		Dim cWidth As Single = (characterWidth * .135F) * 96

		leftMarginPixels = CInt(Fix(leftMarginIN * 96S))
		' For the default 26-character text: 9*2 + 12.96*27 + 1*27 = 394.92, so the width is 394;
		' the height with a 9-pixel top margin is (9*2 + 10)*1 = 28. Length plus one leaves room
		' for one extra cell.
		Dim totalWidth As Single = CSng(((leftMarginPixels * 2) + (cWidth * (UserData.Length + 1)) + (charSpacingPixels * (UserData.Length + 1))))
		Dim totalHeight As Single = CSng((topMarginPixels * 2 + 10) * characterHeight)
		Dim z As Size = ClientSize
		' For 90 and 270 degrees the text runs vertically, so the computed width and height are
		' exchanged.
		If mRotationAngle = Global.RotationAngles.Zero_Degrees OrElse mRotationAngle = Global.RotationAngles.One_Hundred_Eighty_Degrees Then
			z.Width = CInt(Fix(totalWidth))
			z.Height = CInt(Fix(totalHeight))
		Else
			z.Width = CInt(Fix(totalHeight))
			z.Height = CInt(Fix(totalWidth))
		End If
		ClientSize = z

	End Sub
	' ********************************************************* 
	' *** Creates an image in bitmap format of the MICR, but  
	' *** this image is not restricted by the specific area  
	' *** (width and height) required for barcode printing  
	' *** on a regular printer.  In other words, a better  
	' *** image than can be seen on the control's interface,  
	' *** but not one that is optimized for use with a regular  
	' *** printer   
	' ********************************************************* 
	Private Sub CreateMICR_BMP()

		Dim grfx As Graphics = Nothing
		' For the default text at 480 dpi: spacing 5, margins 48, height 48*2 + 60 = 156, width
		' 55*26 + 5*26 + 96 = 1656 pixels.
		charSpacingPixels = CInt(Fix(mCharacterSpacing * 480))	'480 used so that char may be drawn larger, scaled down later
		leftMarginPixels = CInt(Fix(leftMarginIN * 480S))
		topMarginPixels = CInt(Fix(topMarginIN * 480S))

		Dim myHeight As Integer = (topMarginPixels * 2 + 60)
		myHeight = CInt(Fix(myHeight * characterHeight))
		Dim myWidth As Integer = (55 * UserData.Length + charSpacingPixels * UserData.Length + leftMarginPixels * 2)
		myWidth = CInt(Fix(myWidth * characterWidth))
		' Rotated angles get a bitmap that is tall rather than wide, matching the swap in
		' SizeControlArea.
		If mRotationAngle = Global.RotationAngles.Zero_Degrees OrElse mRotationAngle = Global.RotationAngles.One_Hundred_Eighty_Degrees Then
			MICR_bmp = New Bitmap(myWidth, myHeight)
		Else
			MICR_bmp = New Bitmap(myHeight, myWidth)
		End If

		'Construct the bitmap image 
		MICR_bmp.SetResolution(480F, 480F)
		grfx = Graphics.FromImage(MICR_bmp)
		grfx.PageUnit = GraphicsUnit.Pixel
		grfx.PageScale = 1.0F

		'Paint the background and barcode image 
		grfx.Clear(Me.BackColor)
		grfx.CompositingQuality = Drawing.Drawing2D.CompositingQuality.HighQuality
		grfx.PixelOffsetMode = Drawing.Drawing2D.PixelOffsetMode.HighQuality
		grfx.SmoothingMode = Drawing.Drawing2D.SmoothingMode.HighQuality
		grfx.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias

		Dim rf As RotateFlipType = RotateFlipType.RotateNoneFlipNone
		If mRotationAngle = Global.RotationAngles.Zero_Degrees Then
			rf = RotateFlipType.RotateNoneFlipNone
		ElseIf mRotationAngle = Global.RotationAngles.Ninety_Degrees Then
			rf = RotateFlipType.Rotate90FlipNone
		ElseIf mRotationAngle = Global.RotationAngles.One_Hundred_Eighty_Degrees Then
			rf = RotateFlipType.Rotate180FlipNone
		ElseIf mRotationAngle = Global.RotationAngles.Two_Hundred_Seventy_Degrees Then
			rf = RotateFlipType.Rotate270FlipNone
		End If

		Dim mf As New MicrFont(Me.ForeColor, Me.BackColor, charSpacingPixels, rf, mPrintIntensity)
		grfx.ScaleTransform(characterWidth, characterHeight)
		' Draws directly onto the bitmap's Graphics, without the cached font or GetNewBitmap, so
		' the on-screen state is left unchanged.
		mf.renderFontTogether(StripInvalidCharacters(), grfx, leftMarginIN, topMarginIN)

		mf = Nothing
		grfx.Dispose()
		grfx = Nothing
	End Sub

	' ************************************************* 
	' *** Convert Bitmap from RGB 32-bit or 24-bit to  
	' *** 1 bit per pixel monochrome 
	' ************************************************* 
	Private Function OneBitPerPixel(ByVal bmpPicture As Bitmap) As Bitmap
		Dim OriginalImage As Bitmap = bmpPicture
		Dim convertedImage As Bitmap = Nothing

		' Non-32bpp premultiplied images are first redrawn into that format, so the loop can
		' assume four bytes per pixel; the source bitmap is disposed in that case.
		If OriginalImage.PixelFormat <> Drawing.Imaging.PixelFormat.Format32bppPArgb Then
			Dim bmpptr As New Bitmap(OriginalImage.Width, OriginalImage.Height, Drawing.Imaging.PixelFormat.Format32bppPArgb)
			Dim g As Graphics = Graphics.FromImage(bmpptr)
			g.DrawImage(OriginalImage, New Rectangle(0, 0, OriginalImage.Width, OriginalImage.Height), 0, 0, OriginalImage.Width, OriginalImage.Height, GraphicsUnit.Pixel)
			OriginalImage.Dispose()
			g.Dispose()
			OriginalImage = bmpptr
			convertedImage = bmpptr
		End If

		bmpPicture = OriginalImage
		'Local variable to store the information about the original bitmap
		Dim bmd1 As System.Drawing.Imaging.BitmapData
		bmd1 = OriginalImage.LockBits(New Rectangle(0, 0, OriginalImage.Width, OriginalImage.Height), _
							Drawing.Imaging.ImageLockMode.ReadOnly, OriginalImage.PixelFormat)


		bm = New Bitmap(bmpPicture.Width, bmpPicture.Height, Drawing.Imaging.PixelFormat.Format1bppIndexed)
		Dim bmdMonochrome As System.Drawing.Imaging.BitmapData = bm.LockBits(New Rectangle(0, 0, bm.Width, bm.Height), _
							Drawing.Imaging.ImageLockMode.ReadWrite, Drawing.Imaging.PixelFormat.Format1bppIndexed)

		Dim timer As Date = Date.Now
		Dim X As Integer
		Dim Y As Integer
		For Y = 0 To OriginalImage.Height - 1
			For X = 0 To OriginalImage.Width - 1
				' Each pixel is four bytes in blue, green, red, alpha order, so the red, green and
				' blue values are read at offsets 2, 1 and 0.
				Dim Xb As Integer = Y * bmd1.Stride + X * 4
				Dim pixelColor As Color = Color.FromArgb(Marshal.ReadByte(bmd1.Scan0, Xb + 2), _
														 Marshal.ReadByte(bmd1.Scan0, Xb + 1), _
														 Marshal.ReadByte(bmd1.Scan0, Xb))

				' The new 1-bit bitmap starts with every bit at zero, so only pixels whose
				' brightness is above one half have their bit set to 1.
				If pixelColor.GetBrightness() > 0.5 Then SetIndexedPixel(X, Y, bmdMonochrome, True)
			Next
		Next

		bm.UnlockBits(bmdMonochrome)
		OriginalImage.UnlockBits(bmd1)
		If Not convertedImage Is Nothing Then convertedImage.Dispose()

		Return bm
	End Function

	Protected Sub SetIndexedPixel(ByVal x As Integer, ByVal y As Integer, ByVal bmd As Drawing.Imaging.BitmapData, ByVal pixel As Boolean)
		' Eight pixels share a byte with the leftmost pixel in the high bit; for x = 10 the byte
		' is y*Stride + 1 and the mask is &H80 >> 2 = &H20.
		Dim index As Integer = y * bmd.Stride + (x >> 3)

		Dim p As Byte = Marshal.ReadByte(bmd.Scan0, index)
		Dim mask As Byte = CType((&H80 >> (x And &H7)), Byte)

		If pixel Then
			p = p Or mask
		Else
			p = p And (mask Xor &HFF)
		End If

		Marshal.WriteByte(bmd.Scan0, index, p)
	End Sub

	' ************************************************* 
	' *** Save MICR Bitmap to disk 
	' *** image format can be any value of 
	' *** ImageFormat enumeration 
	' ************************************************* 
	Public Function SaveBitmapImage(ByVal PathAndFileName As String, ByVal imageFmt As System.Drawing.Imaging.ImageFormat) As Boolean
		' Always renders a fresh 480-dpi bitmap before saving, disposing any bitmap earlier
		' returned through MICRImage.
		If Not MICR_bmp Is Nothing Then
			MICR_bmp.Dispose()
			MICR_bmp = Nothing
		End If

		CreateMICR_BMP()

		Try
			' Jpeg is saved at quality 100 using the encoder at index 1 of the installed encoder
			' list.
			If imageFmt Is System.Drawing.Imaging.ImageFormat.Jpeg Then
				Dim jpegQuality As Integer = 100
				Dim myEncoders() As System.Drawing.Imaging.ImageCodecInfo = System.Drawing.Imaging.ImageCodecInfo.GetImageEncoders
				'change your quality here. 50L is lower quality then 100L(long type) 
				Dim myEncoderParameters As New System.Drawing.Imaging.EncoderParameters

				Dim myEncoderParameter As New System.Drawing.Imaging.EncoderParameter(System.Drawing.Imaging.Encoder.Quality, CLng(jpegQuality))
				myEncoderParameters.Param(0) = myEncoderParameter
				MICR_bmp.Save(PathAndFileName, myEncoders(1), myEncoderParameters)
			ElseIf imageFmt Is System.Drawing.Imaging.ImageFormat.Bmp AndAlso mOneBitPerPixelImage Then
				' The 1-bit conversion replaces the stored bitmap, so a later read of MICRImage
				' disposes the monochrome copy.
				MICR_bmp = OneBitPerPixel(MICR_bmp)
				MICR_bmp.Save(PathAndFileName, imageFmt)
			Else
				MICR_bmp.Save(PathAndFileName, imageFmt)
			End If
			Return True
		Catch
			Return False
		End Try
	End Function

	''' <summary>
	''' An empty handler; nothing is done when the control loads.
	''' </summary>
	Private Sub MICRControl_Load(ByVal sender As Object, ByVal e As System.EventArgs)
	End Sub
#End Region


End Class
End Namespace
