' Declares the application's main window: a ribbon-styled form that also holds a classic MainMenu,
' two ToolBars and a line context menu. These controls cover file handling, editing, ordering,
' rotation, alignment, adding text, images, barcodes, shapes and lines, zoom, units and window
' tiling. The constructor builds the controls and attaches the form and timer handlers. It then
' chooses ribbon or classic presentation from a setting on MidaDexApp and refreshes the menu and
' button state. When a file name is passed in, opening it is deferred to the Load event through
' the recent-files click handler.
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Threading
Imports System.Security
Imports Microsoft.Win32

Partial Public Class frmMidaDexMain
    Inherits System.Windows.Forms.RibbonForm

    ''' <summary>
    ''' Public XML node kept on the main form rather than on any child window, so it lasts as long
    ''' as the main window does; it is Nothing until some code assigns it.
    ''' </summary>
    Public globalxmlClipboard As System.Xml.XmlNode
    ''' <summary>
    ''' Win32 message number for WM_SETREDRAW; sent through SendMessage, a wParam of 0 stops a
    ''' window repainting and a nonzero wParam lets it repaint again.
    ''' </summary>
    Private Const WM_SETREDRAW As Integer = 11

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Ribbon buttons; the fields from MainMenu1 onward are the classic menu and toolbar set, and
    ''' WithEvents lets handlers bind to any of them with Handles clauses.
    ''' </summary>
    Friend WithEvents ribButSpacingHorizontal As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButSpacingVertically As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButClassicView As System.Windows.Forms.RibbonButton
    ''' <summary>
    ''' Root of the classic menu tree; the mi-prefixed items below are its File, Edit, View, Tools,
    ''' Window and Help entries and their submenus.
    ''' </summary>
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents miFile As System.Windows.Forms.MenuItem
    Friend WithEvents miFileNew As System.Windows.Forms.MenuItem
    Friend WithEvents miFileOpen As System.Windows.Forms.MenuItem
    Friend WithEvents miFileClose As System.Windows.Forms.MenuItem
    Friend WithEvents miFileSave As System.Windows.Forms.MenuItem
    Friend WithEvents miFilePrint As System.Windows.Forms.MenuItem
    Friend WithEvents miFileExit As System.Windows.Forms.MenuItem
    Friend WithEvents miEdit As System.Windows.Forms.MenuItem
    Friend WithEvents miEditOrder As System.Windows.Forms.MenuItem
    Friend WithEvents miOrderBringFront As System.Windows.Forms.MenuItem
    Friend WithEvents miEditOrderSendBack As System.Windows.Forms.MenuItem
    Friend WithEvents miEditRotate As System.Windows.Forms.MenuItem
    Friend WithEvents miEditRotateClockwise As System.Windows.Forms.MenuItem
    Friend WithEvents miEditRotateFlip As System.Windows.Forms.MenuItem
    Friend WithEvents miEditRotateCounterClockwise As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAlign As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAlignHorizontal As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAlignHorizontalTop As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAlignHorizontalMiddle As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAlignHorizontalBottom As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAlignVertical As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAlignVerticalLeft As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAlignVerticalMiddle As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAlignVerticalRight As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAlignCenter As System.Windows.Forms.MenuItem
    Friend WithEvents miEditProperties As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Separator items keep the spelling used in their names, so code that refers to them must use
    ''' the same spelling.
    ''' </summary>
    Friend WithEvents miFileSeperator1 As System.Windows.Forms.MenuItem
    Friend WithEvents miFileSeperator2 As System.Windows.Forms.MenuItem
    Friend WithEvents miEditSeperator1 As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAddItem As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAddItemText As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAddItemImage As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAddItemBarcode As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAddItemShape As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAddItemShapeEllipse As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAddItemShapeRectangle As System.Windows.Forms.MenuItem
    Friend WithEvents miEditSeperator2 As System.Windows.Forms.MenuItem
    Friend WithEvents miEditCopy As System.Windows.Forms.MenuItem
    Friend WithEvents miEditPaste As System.Windows.Forms.MenuItem
    Friend WithEvents miEditSeperator3 As System.Windows.Forms.MenuItem
    Friend WithEvents miEditUndo As System.Windows.Forms.MenuItem
    Friend WithEvents miEditSeperator4 As System.Windows.Forms.MenuItem
    Friend WithEvents miEditRedo As System.Windows.Forms.MenuItem
    Friend WithEvents miHelp As System.Windows.Forms.MenuItem
    Friend WithEvents miHelpSeperator1 As System.Windows.Forms.MenuItem
    Friend WithEvents miHelpAbout As System.Windows.Forms.MenuItem
    Friend WithEvents miWindow As System.Windows.Forms.MenuItem
    Friend WithEvents miWindowTileHoritonally As System.Windows.Forms.MenuItem
    Friend WithEvents miWindowTileVertically As System.Windows.Forms.MenuItem
    Friend WithEvents miWindowCascade As System.Windows.Forms.MenuItem
    Friend WithEvents miEditSeperator5 As System.Windows.Forms.MenuItem
    Friend WithEvents miEditDelete As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Classic top toolbar; the tbb- and tb-prefixed buttons that follow are its entries, with
    ''' images drawn from imglstToolBar1.
    ''' </summary>
    Friend WithEvents tbTopToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents tbbNew As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbOpen As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbSeparator1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents imglstToolBar1 As System.Windows.Forms.ImageList
    Friend WithEvents tbSave As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbPrint As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbUndo As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbRedo As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSeparator2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbPrintPreview As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbAddText As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbAddImage As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbAddBarcode As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbAddShapeEllipse As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbAddShapeRectangle As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSeparator3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSeparator4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbDelete As System.Windows.Forms.ToolBarButton
    Friend WithEvents miFilePrintPreview As System.Windows.Forms.MenuItem
    Friend WithEvents miTools As System.Windows.Forms.MenuItem
    Friend WithEvents miEditSelectAll As System.Windows.Forms.MenuItem
    Friend WithEvents tbCopy As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbPaste As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSeparator5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSeparator6 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbZoomIn As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbZoomOut As System.Windows.Forms.ToolBarButton
    Friend WithEvents miView As System.Windows.Forms.MenuItem
    Friend WithEvents miViewZoomIn As System.Windows.Forms.MenuItem
    Friend WithEvents miViewZoomOut As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents miViewUnitsInInches As System.Windows.Forms.MenuItem
    Friend WithEvents miViewUnitsInCentimeters As System.Windows.Forms.MenuItem
    Friend WithEvents miHelpOnlineHelp As System.Windows.Forms.MenuItem
    Friend WithEvents miHelpOrderCopies As System.Windows.Forms.MenuItem
    Friend WithEvents miFileLabelStockProperties As System.Windows.Forms.MenuItem
    Friend WithEvents miFileSaveAs As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Its Tick event is wired to Timer1_Tick with AddHandler in the constructor, not through a
    ''' Handles clause.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' Second classic toolbar, holding the alignment and rotation buttons, whose images come from
    ''' imglstAlignment_Rotation.
    ''' </summary>
    Friend WithEvents tbLeftToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents tbAlignLefts As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbAlignCenters As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbAlignRights As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbAlignSeperator1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbAlignTops As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbAlignMiddles As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbAlignBottoms As System.Windows.Forms.ToolBarButton
    Friend WithEvents miToolsExportLabel As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents miViewShowGridLines As System.Windows.Forms.MenuItem
    Friend WithEvents miToolsConfigurePrinter As System.Windows.Forms.MenuItem
    Friend WithEvents tbAddLine As System.Windows.Forms.ToolBarButton
    Friend WithEvents miEditAddItemLine As System.Windows.Forms.MenuItem
    Friend WithEvents imglstAlignment_Rotation As System.Windows.Forms.ImageList
    Friend WithEvents tbAlignRotationSeperator1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbRotationRotateClockwise As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbRotationRotateCounterCLockwise As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' Context menu offering horizontal and vertical line items, separate from the Edit &gt; Add
    ''' Item line entries.
    ''' </summary>
    Friend WithEvents cmLines As System.Windows.Forms.ContextMenu
    Friend WithEvents miHorizontalLine As System.Windows.Forms.MenuItem
    Friend WithEvents miVerticalLine As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAddItemLineHorizontal As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAddItemLineVertical As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAddItemLineDiagonal As MenuItem
    Friend WithEvents miFilePrinterSelection As MenuItem
    ''' <summary>
    ''' Toolbar buttons for each barcode symbology, matched by the miEditAddItemBarcode menu items
    ''' just below.
    ''' </summary>
    Friend WithEvents tbAddBarcode_DataMatrix As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbAddBarcode_PDF417 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbAddBarcode_Maxicode As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbADDBarCode_Databar As System.Windows.Forms.ToolBarButton
    Friend WithEvents miEditAddItemBarcodeLinear As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAddItemBarcodePDF417 As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAddItemBarcodeMaxicode As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAddItemBarcodeDataMatrix As System.Windows.Forms.MenuItem
    Friend WithEvents miEditAddItemBarcodeRSS As System.Windows.Forms.MenuItem
    Friend WithEvents miToolsDataSetsCreateExternalData As System.Windows.Forms.MenuItem

    ''' <summary>
    ''' Public flag for the current presentation; being a Boolean field with no initializer, it
    ''' starts as False.
    ''' </summary>
    Public useRibbonsTheme As Boolean
    ''' <summary>
    ''' Private flag with no initializer, so it starts as False until some code sets it.
    ''' </summary>
    Private ribbonFontsOK As Boolean

    ''' <summary>
    ''' Starts as False, as a Boolean field with no initializer does.
    ''' </summary>
    Private firstResizeSinceMaximizing As Boolean

    ''' <summary>
    ''' Controls tied to the active document, declared public so other code can reach them; each is
    ''' Nothing until created and assigned.
    ''' </summary>
    Public activeDocumentLabelNumber_Label As Label
    Public activeDocumentLabelNumber_NumericUpDown As NumericUpDown
    ''' <summary>
    ''' One declaration creates three Button fields, all Nothing until assigned.
    ''' </summary>
    Public activeDocument_Close, activeDocument_MinimizeView, activeDocument_NormalView As Button

    ''' <summary>
    ''' Ansi import of user32 SendMessageA with every argument and the result typed as Integer; it
    ''' is meant to pair with WM_SETREDRAW to switch window painting off and back on.
    ''' </summary>
    Public Declare Ansi Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    ''' <summary>
    ''' The main window, in the look the user chose last; a file name given at the start is opened
    ''' once the window has loaded, as a recent file is.
    ''' </summary>
    Public Sub New(ByVal fileName As String)
        InitializeComponent()
        ' Handlers are attached after InitializeComponent because Timer1 only exists once that
        ' call has run; AddHandler on Timer1.Tick before it would throw a NullReferenceException.
        AddHandler Activated, AddressOf frmMidaDexMain_Activated
        AddHandler Paint, AddressOf frmMidaDexMain_Paint
        AddHandler Shown, AddressOf frmMidaDexMain_Shown
        AddHandler SizeChanged, AddressOf frmMidaDexMain_SizeChanged
        AddHandler MdiChildActivate, AddressOf frmMidaDexMain_MdiChildActivate
        AddHandler Timer1.Tick, AddressOf Timer1_Tick
        ' The quick access toolbar is set up before either presentation is applied, so it is in
        ' place whichever branch runs next.
        initializeQuickAccessToolBar()
        ' Reads the stored presentation choice; InitializeComponent has already created both the
        ' ribbon and the classic controls, and one of these calls picks which set is used.
        If MidaDexApp.registryUseRibbonsTheme Then
            setRibbonTheme()
        Else
            setClassicView()
        End If
        ' Runs after the presentation is chosen, so the menu items and toolbar buttons in use are
        ' refreshed before the window first appears.
        UpdateMainMenuItemsAndToolBarButtons()
        ' In Visual Basic, comparing a string with "" is also true for Nothing, so both a missing
        ' and an empty file name skip the open.
        If fileName <> "" Then
            ' The lambda runs when the form raises Load rather than inside the constructor. It
            ' hands the recent-files handler a new MenuItem whose text is the file name, so a
            ' start-up file takes the same path as a file picked from the recent list.
            AddHandler Load, Sub() miFileRecentFilesX_Click(New MenuItem(fileName), EventArgs.Empty)
        End If
    End Sub

End Class
