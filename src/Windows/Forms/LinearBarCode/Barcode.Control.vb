' Constructs the barcode control and connects its painting to the shared rendering path. Both
' constructors call demoMessage, set black-on-white colours and run InitBlock, which reads the
' screen DPI into currentResolution and displayResolution and builds a pixel-unit text font.
' OnPaint renders through PaintEntryPoint at the device DPI, then resizes the client area to the
' canvas that rendering computed. Dispose releases the cached bitmap and the designer container.
Imports Microsoft.Win32

Namespace Windows.Forms.LinearBarCode

Partial Public Class Barcode
    Inherits CalculateSizePaint

    ''' <summary>
    ''' Backing field for currentResolution; -1 means not yet determined, so the getter resolves it
    ''' from UserResolution on the next read.
    ''' </summary>
    Private myresolution As Single = -1
    Friend DefaultPrinterResolution As Single = 600.0
    Friend mResolutionPrinterToUse As String = ""
    ''' <summary>
    ''' Pixels per centimetre, not dots per inch: 96 / 2.54 ≈ 37.795. InitBlock and the
    ''' currentResolution getter replace it with the measured DPI divided by 2.54.
    ''' </summary>
    Friend displayResolution As Single = 37.795277 '96 dpi
    Friend autoSize As Boolean = True
    Friend mdoPaint As Boolean = True

    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        demoMessage()
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        Me.ForeColor = Color.Black
        Me.BackColor = Color.White
        InitBlock()

    End Sub
    ''' <summary>
    ''' Builds a control without designer initialization; invisibleInstance stops imagesValid from
    ''' calling Refresh when images are invalidated.
    ''' </summary>
    Public Sub New(ByVal InvisibleInstance As Boolean)
        demoMessage()
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        Me.ForeColor = Color.Black
        Me.BackColor = Color.White
        InitBlock()
        Me.invisibleInstance = True
    End Sub


    Private Sub Barcode_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub InitBlock()
        If mIsFree Then
            MyBase.checkCharacter = False
            CheckCharacterInText = True
            SymbologyID = Symbologies.Code39
        End If
        Me.ForeColor = Color.Black
        Me.BackColor = Color.White
        Me.BackColor = Color.White
        ' A temporary Graphics supplies the screen DPI and is disposed at once; at 96 dpi
        ' displayResolution becomes about 37.8 pixels per cm.
        Dim myGraphics As System.Drawing.Graphics = Me.CreateGraphics
        Dim tdpi As Single = myGraphics.DpiX
        myGraphics.Dispose()
        myGraphics = Nothing
        currentResolution = tdpi
        displayResolution = (tdpi / 2.54F)
        ' The font is rebuilt in pixel units to match the pixel-based layout used by
        ' PaintEntryPoint.
        textFont = New System.Drawing.Font(Me.Font.FontFamily, Me.Font.Size, Me.Font.Style, System.Drawing.GraphicsUnit.Pixel)
    End Sub
#Region " Component Designer generated code "
    Private components As System.ComponentModel.Container
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub
    ' Clean up any resources being used.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (mBmpPicture Is Nothing) Then
                mBmpPicture.Dispose()
            End If
            mBmpPicture = Nothing
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
#End Region

    Private Function showFreePopup() As Boolean
        Try
            Dim currentTime As Date = Date.Now
            Dim mKey As RegistryKey
            mKey = Registry.CurrentUser.OpenSubKey("Software", True)
            mKey.CreateSubKey("MidaDex.com\LinearFormsControl")
            mKey = Registry.CurrentUser.OpenSubKey("Software\MidaDex.com\LinearFormsControl", True)
            Dim fileTime As String = CStr(mKey.GetValue("LastFreePopup"))
            If currentTime.Date > Convert.ToDateTime(fileTime).Date Then
                mKey.SetValue("LastFreePopup", currentTime)
                Return True
            Else
                Return False
            End If
        Catch
            Return True
        End Try
    End Function


    Private mIsFree As Boolean
    Private showFreeForm As Boolean

    ''' <summary>
    ''' SizeControlArea reads the CanvasSize computed by PaintEntryPoint, so it must run after the
    ''' paint; autoSize decides whether sizes are recomputed.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim grfx As System.Drawing.Graphics = e.Graphics
        grfx.PageUnit = GraphicsUnit.Pixel
        grfx.PageScale = 1
        PaintEntryPoint(grfx, grfx.DpiX, autoSize, False)
        SizeControlArea(grfx)
        MyBase.OnPaint(e)

    End Sub

    Public Overloads Sub ShowPropertiesDialogBox()
        ShowPropertiesDialogBox(PropertyPage.supportedUnits.cm)
    End Sub

    Public Overloads Sub ShowPropertiesDialogBox(ByVal units As PropertyPage.supportedUnits)
        ' The dialog is disposed as soon as showPropertyDialogBox returns.
        Dim dlg As New PropertyPage.frmBarcodeProperties(Me, True)
        dlg.showPropertyDialogBox(units)
        dlg.Dispose()
    End Sub

End Class

End Namespace
