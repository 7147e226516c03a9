' SCAFFOLDING ONLY: placeholder declarations of the classes that the open issues fill in, so that the
' rest of the first commit compiles meanwhile. Each one leaves this file when its issue lands.
Namespace Global.System.Windows.Forms
    Public Class Ribbon : Inherits Control
        Public Property CaptionBarHeight As Object
        Public Property Renderer As Object
        Public Property TabsMargin As Object
        Public Property Tabs As Object
        Public Property QuickAcessToolbar As Object
        Public Property OrbImage As Object
        Public Property OrbDropDown As Object
        Public Property Minimized As Object
        Public Property ActiveTab As Object
        Public Event ActiveTabChanged As EventHandler
        Public Event OrbClicked As EventHandler
    End Class
    Public Class RibbonForm : Inherits Form
        Public Property Ribbon As Ribbon
        Public Property Helper As New RibbonFormHelper
    End Class
    Public Class RibbonFormHelper
        Public Sub SetMargins(ByVal p As Padding)
        End Sub
        Public Property Ribbon As Ribbon
        Public Property MarginsChecked As Boolean
        Public Function WndProc(ByRef m As Message) As Boolean
        End Function
    End Class
    Public Class RibbonTab
        Public Sub Activate()
        End Sub
        Public Property Visible As Object
        Public Property Text As Object
        Public Property Panels As Object
        Public Event ActiveChanged As EventHandler
    End Class
    Public Class RibbonPanel
        Public Property Bounds As Object
        Public Property Visible As Object
        Public Property ButtonMoreEnabled As Object
        Public Property Text As Object
        Public Property Items As Object
        Public Property Image As Object
        Public Property ButtonMoreVisible As Object
        Public Event Click As EventHandler
    End Class
    Public Class RibbonItem
        Public Enum RibbonItemTextAlignment
            Left
            Center
            Right
        End Enum
        Public Event Click As EventHandler
        Public Event CheckBoxCheckChanged As EventHandler
        Public Event DropDownShowing As EventHandler
    End Class
    Public Class RibbonItemCollection : Inherits List(Of RibbonItem)
    End Class
    Public Class RibbonButton : Inherits RibbonItem
        Public Event MouseUp As MouseEventHandler
        Public Sub New(Optional ByVal t As String = "")
        End Sub
        Public Property Visible As Object
        Public Property CheckedGroup As Object
        Public Property Style As Object
        Public Property TextAlignment As Object
        Public Property DropDownItems As Object
        Public Property MaxSizeMode As Object
        Public Property DrawIconsBar As Object
        Public Property Checked As Object
        Public Property CheckOnClick As Object
        Public Property ToolTipTitle As Object
        Public Property ToolTip As Object
        Public Property Text As Object
        Public Property SmallImage As Object
        Public Property MinSizeMode As Object
        Public Property Image As Object
        Public Property DropDownArrowDirection As Object
        Public Property Enabled As Object
    End Class
    Public Class RibbonButtonList : Inherits RibbonItem
        Public Property ToolTipTitle As Object
        Public Property ToolTip As Object
        Public Property Text As Object
        Public Property MinSizeMode As Object
        Public Property MaxSizeMode As Object
        Public Property ItemsWideInMediumMode As Object
        Public Property ItemsWideInLargeMode As Object
        Public Property ItemsSizeInDropwDownMode As Object
        Public Property Image As Object
        Public Property FlowToBottom As Object
        Public Property DropDownItems As Object
        Public Property ButtonsSizeMode As Object
        Public Property Buttons As Object
    End Class
    Public Class RibbonCheckBox : Inherits RibbonItem
        Public Property Visible As Object
        Public Property CheckedGroup As Object
        Public Property Text As Object
        Public Property Checked As Object
    End Class
    Public Class RibbonComboBox : Inherits RibbonItem
        Public Property DropDownItems As Object
        Public Property TextBoxWidth As Object
        Public Property TextBoxText As Object
        Public Property Text As Object
    End Class
    Public Class RibbonSeparator : Inherits RibbonItem
    End Class
    Public Class RibbonOrbMenuItem : Inherits RibbonButton
        Public Property Style As Object
        Public Property DropDownItems As Object
        Public Property Text As Object
        Public Property SmallImage As Object
        Public Property Image As Object
        Public Property DropDownArrowDirection As Object
        Public Property Enabled As Object
    End Class
    Public Class RibbonOrbRecentItem : Inherits RibbonButton
        Public Property SmallImage As Object
        Public Property Image As Object
        Public Property ToolTip As Object
        Public Property Text As Object
        Public Property Enabled As Object
    End Class
    Public Class RibbonOrbOptionButton : Inherits RibbonButton
        Public Property Text As Object
        Public Property SmallImage As Object
        Public Property Image As Object
    End Class
    Public Class RibbonElementPaintEventArgs : Inherits EventArgs
    End Class
    Public Class RibbonElementMeasureSizeEventArgs : Inherits EventArgs
    End Class
    Public Delegate Sub RibbonElementPopupEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Class RibbonProfessionalRenderer
        Public Property ColorTable As Object
    End Class
    Public Class RibbonProfesionalRendererColorTableBlack
    End Class
    Public Enum RibbonElementSizeMode
        None
        Medium
        Compact
        Large
    End Enum
End Namespace
Namespace Global.System.Windows.Forms.RibbonHelpers
    Public Class WinApi
        Public Structure MARGINS
            Public a As Integer
            Public Sub New(ByVal l As Integer, ByVal r As Integer, ByVal t As Integer, ByVal b As Integer)
            End Sub
        End Structure
        Public Shared Sub FillForGlass(ByVal g As Graphics, ByVal r As Rectangle)
        End Sub
        Public Shared Function DwmExtendFrameIntoClientArea(ParamArray a() As Object) As Object
        End Function
        Public Shared Property IsVista As Object
    End Class
End Namespace
Namespace Windows.Forms.LinearBarCode
    Public Class LinearEncoder : Inherits UserControl
        Public symbology As Symbologies
        Public Property applyTilde As Object
        Public Property fiveSuplement As Object
        Public Property setUPCEEven As Object
        Public Property setUPCEOdd As Object
        Public Property UPCESystem1 As Object
        Public Property UPCESystem0 As Object
        Public Property setEANRight As Object
        Public Property setEANLeftB As Object
        Public Property setEANCode As Object
        Public Property setEANLeftA As Object
        Public Property setUPCARight As Object
        Public Property setUPCALeft As Object
        Public Property setPOSTNET As Object
        Public Property setPLANET As Object
        Public Property CODE93_BAR_PATTERN As Object
        Public Property CODE11_BAR_PATTERN As Object
        Public Property set11 As Object
        Public Property setCODABAR As Object
        Public Property CODABAR_BAR_PATTERN As Object
        Public Property setMSI As Object
        Public Property set25 As Object
        Public Property set128 As Object
        Public Property set128C As Object
        Public Property set128A As Object
        Public Property set128B As Object
        Public Property CODE128_BAR_PATTERN As Object
        Public Property set39 As Object
        Public Property CODE39_BAR_PATTERN As Object
        Public Property TELEPEN_STOP As Object
        Public Property TELEPEN_START As Object
        Public Property setTELEPEN As Object
        Public Property findChar As Object
        Public Property EnsureNumber As Object
        Public Property set93 As Object
        Public Property UPCEANSupplement As Object
        Public Property blnUPCEANSupplement5 As Object
        Public Property blnUPCEANSupplement2 As Object
        Public Property checkCharacter As Object
        Public Function ClearTableValues(ParamArray a() As Object) As Object
        End Function
        Public Property HRText As Object
        Public Property EncodedData As Object
        Public Function EncodeDataForBarcoding(ParamArray a() As Object) As Object
        End Function
        Public Property DataErrors As Object
        Public Function InitializeComponent(ParamArray a() As Object) As Object
        End Function
        Public Property UserData As Object
        Public Property Code128CharacterSet As Object
        Public Property inCODABARStopChar As Object
        Public Property inCODABARStartChar As Object
        Public Property inUPCESystem As Object
        Public Property inCheckCharacterInText As Object
    End Class
End Namespace
Namespace Windows.Forms.Databar_Barcode
    Public Class Databar : Inherits UserControl
        Public Property ApplyTilde As Object
        Public Property CaptionAbove As Object
        Public Property CaptionBelow As Object
        Public Property CaptionBottomAlignment As Object
        Public Property CaptionBottomColor As Object
        Public Property CaptionTopAlignment As Object
        Public Property CaptionTopColor As Object
        Public Property Code128Set As Object
        Public Property CompositeData As Object
        Public Property DataBarSuggestedHeight As Object
        Public Property DataToEncode As Object
        Public Property DoPaint As Object
        Public Property ExpandedStackedSegments As Object
        Public Property FitControlToBarcode As Object
        Public Property IncludeAIinHRText As Object
        Public Property IncludeLinkageFlaginHRText As Object
        Public Property IndependentEMF As Object
        Public Property IsComposite As Object
        Public Property PDFColumns As Object
        Public Property PDFErrorCorrectionLevel As Object
        Public Property PDFMode As Object
        Public Property PDFRows As Object
        Public Property Picture As Object
        Public Property Resolution As Object
        Public Property ResolutionCustomDPI As Object
        Public Property RotationAngle As Object
        Public Property ShowText As Object
        Public Property ShowTextLocation As Object
        Public Property SymbologyID As Object
        Public Property TextFontColor As Object
        Public Property TruncatePDF417 As Object
        Public Property UPCESystem As Object
        Public Property XtoYRatio As Object
        Public Property CaptionBottomSpace As Single
        Public Property CaptionTopSpace As Single
        Public Property LeftMarginCM As Single
        Public Property TopMarginCM As Single
        Public Property XDimensionCM As Single
        Public Property XDimensionMILS As Single
        Public Property BarHeightCM As Single
        Public Property SuppSeparationCM As Single
        Public Property TextMarginCM As Single
        Public Property CharacterGrouping As Single
        Public Property CaptionFontAbove As Font
        Public Property CaptionFontBelow As Font
        Public Sub PaintOnGraphics(ByVal g As Graphics, ByVal x As Single, ByVal y As Single)
        End Sub
        Public Enum Resolutions
            Custom
            Screen
            Printer
        End Enum
        Public Enum Code128CharacterSets
            Auto
            A
            B
            C
        End Enum
        Public Enum RotationAngles
            Zero_Degrees
            Ninety_Degrees
            One_Hundred_Eighty_Degrees
            Two_Hundred_Seventy_Degrees
        End Enum
        Public Enum HRTextPositions
            Top
            Bottom
            Above
            Below
        End Enum
        Public Enum Symbologies
            Databar
            DatabarTruncated
            DatabarStacked
            DatabarStackedOmnidirectional
            DatabarLimited
            DatabarExpanded
            Ean13
            Ean8
            UPCa
            UPCe
            Code128
            MicroPDF417
            PDF417
        End Enum
        Public Enum UPCESystems
            System0
            System1
        End Enum
    End Class
    Public Class PDF417
        Public Enum ErrorCorrectionLevels
            Zero
            One
            Two
            Three
            Four
            Five
            Six
            Seven
            Eight
        End Enum
    End Class
    Public Class MicroPDF417
        Public Enum MicroPDF417_CompactionModes
            Binary
            Text
        End Enum
    End Class
End Namespace
Namespace Windows.Forms.Databar_Barcode.PropertyPage
    Partial Class frmBarcodeProperties
        Private Sub InitializeComponent()
        End Sub
        Public Sub New(ByVal srcBarCode As Databar, ByVal Captions As Boolean)
        End Sub
    End Class
End Namespace
Namespace Windows.Forms.AztecBarcode.PropertyPage
    Partial Class frmBarcodeProperties
        Private Sub InitializeComponent()
        End Sub
    End Class
    Public Class Debugger
        Public Shared Sub errorOut(ByVal headerMesg As String, ByVal ex As Exception)
        End Sub
    End Class
End Namespace
Namespace Windows.Forms.AztecBarcode
    Partial Public Class AztecBarcode
        Private Sub InitializeComponent()
        End Sub
    End Class
End Namespace
Namespace Windows.Forms.DataMatrixBarcode
    Partial Public Class DataMatrixBarcode
        Private Sub InitializeComponent()
        End Sub
    End Class
End Namespace
Namespace Windows.Forms.DataMatrixBarcode.PropertyPage
    Public Class frmBarcodeProperties : Inherits Form
        Public Sub New(ParamArray a() As Object)
        End Sub
        Public Sub ReInitializePropertyPageValues(ParamArray a() As Object)
        End Sub
        Public Function showPropertyDialogBox(ParamArray a() As Object) As Object
        End Function
        Public Sub apply_SizeProperites()
        End Sub
        Public Sub apply_ColorProperites()
        End Sub
        Public Sub apply_PDF_Properties()
        End Sub
        Public Sub apply_QRCode_Properties()
        End Sub
        Public Sub apply_DataMatrix_Properties()
        End Sub
        Public Function get_DataMatrixTabPage() As TabPage
        End Function
        Public Function get_ColorTabPage() As TabPage
        End Function
    End Class
End Namespace
Public Class frmSplash : Inherits Form
End Class
Partial Public Class DDCanvas
    Public Function undo() As String
        Throw New NotImplementedException()
    End Function
    Public Function redo() As String
        Throw New NotImplementedException()
    End Function
End Class
Partial Public Class frmPrintOptions
    Public Sub New(ByVal options As PrintOptions)
        Throw New NotImplementedException()
    End Sub
End Class
Partial Public Class frmLabelCreationWizardOptions
    Public Sub New(ByVal options As PrintOptions)
        Throw New NotImplementedException()
    End Sub
End Class
Partial Public Class frmLabelCreationWizardLabelStockPicker
    Public Sub New(ByVal wizardMode As Boolean, ByVal options As PrintOptions)
        Throw New NotImplementedException()
    End Sub
End Class
Partial Public Class frmLabelCreationWizardStockDefinition
    Public Sub New(ByVal stock As StockDefn, ByVal units As supportedUnits, ByVal wizardMode As Boolean, ByVal printerName As String)
        Throw New NotImplementedException()
    End Sub
End Class
Partial Public Class frmExternalDataEditor
    Public Sub New()
        Throw New NotImplementedException()
    End Sub
    Public Sub New(ByVal data As LinkedData)
        Throw New NotImplementedException()
    End Sub
End Class
Partial Public Class frmPrinterConfig
    Public Sub New(ByVal units As supportedUnits, ByVal printerName As String)
        Throw New NotImplementedException()
    End Sub
End Class
Partial Public Class DesignSpace
    Public Sub loadFromFile(ByVal fileName As String)
        Throw New NotImplementedException()
    End Sub
End Class
Namespace Windows.Forms.LinearBarCode.PropertyPage
    Partial Public Class NumberBox
        Public Property NumberBoxStyle As NumberBoxStyles
    End Class
    Public Enum NumberBoxStyles
        Positive
    End Enum
End Namespace
Namespace Windows.Forms.LinearBarCode.PropertyPage
    Partial Public Class frmBarcodeProperties
        Public Sub New(ParamArray a() As Object)
        End Sub
    End Class
End Namespace
