' SCAFFOLDING ONLY: placeholder declarations of the classes that the open issues fill in, so that the
' rest of the first commit compiles meanwhile. Each one leaves this file when its issue lands.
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
    End Class
End Namespace
Public Class frmSplash : Inherits Form
End Class
Public Class frmDDSubComponent : Inherits frmRoundedDialog
    Friend WithEvents nbLeft As NumberBox = New NumberBox
    Friend WithEvents nbTop As NumberBox = New NumberBox
    Friend WithEvents nbWidth As NumberBox = New NumberBox
    Friend WithEvents nbHeight As NumberBox = New NumberBox
    Friend WithEvents lblLeft As System.Windows.Forms.Label = New System.Windows.Forms.Label
    Friend WithEvents lblTop As System.Windows.Forms.Label = New System.Windows.Forms.Label
    Friend WithEvents lblWidth As System.Windows.Forms.Label = New System.Windows.Forms.Label
    Friend WithEvents lblHeight As System.Windows.Forms.Label = New System.Windows.Forms.Label
    Friend WithEvents lblLeftUnits As System.Windows.Forms.Label = New System.Windows.Forms.Label
    Friend WithEvents lblTopUnits As System.Windows.Forms.Label = New System.Windows.Forms.Label
    Friend WithEvents lblWidthUnits As System.Windows.Forms.Label = New System.Windows.Forms.Label
    Friend WithEvents lblHeightUnits As System.Windows.Forms.Label = New System.Windows.Forms.Label
    Friend WithEvents lblAngle As System.Windows.Forms.Label = New System.Windows.Forms.Label
    Friend WithEvents lblAnchor As System.Windows.Forms.Label = New System.Windows.Forms.Label
    Friend WithEvents cmbAngle As System.Windows.Forms.ComboBox = New System.Windows.Forms.ComboBox
    Friend WithEvents tpAnchor As System.Windows.Forms.TabPage = New System.Windows.Forms.TabPage
    Friend WithEvents tpPosition As System.Windows.Forms.TabPage = New System.Windows.Forms.TabPage
    Friend WithEvents butOK As System.Windows.Forms.Button = New System.Windows.Forms.Button
    Friend WithEvents butApply As System.Windows.Forms.Button = New System.Windows.Forms.Button
    Friend WithEvents butCancel As System.Windows.Forms.Button = New System.Windows.Forms.Button
    Friend WithEvents butAnchorTopLeft As System.Windows.Forms.Button = New System.Windows.Forms.Button
    Friend WithEvents butAnchorTopCenter As System.Windows.Forms.Button = New System.Windows.Forms.Button
    Friend WithEvents butAnchorTopRight As System.Windows.Forms.Button = New System.Windows.Forms.Button
    Friend WithEvents butAnchorMiddleLeft As System.Windows.Forms.Button = New System.Windows.Forms.Button
    Friend WithEvents butAnchorMiddleCenter As System.Windows.Forms.Button = New System.Windows.Forms.Button
    Friend WithEvents butAnchorMiddleRight As System.Windows.Forms.Button = New System.Windows.Forms.Button
    Friend WithEvents butAnchorBottomLeft As System.Windows.Forms.Button = New System.Windows.Forms.Button
    Friend WithEvents butAnchorBottomCenter As System.Windows.Forms.Button = New System.Windows.Forms.Button
    Friend WithEvents butAnchorBottomRight As System.Windows.Forms.Button = New System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl = New System.Windows.Forms.TabControl
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox = New System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip = New System.Windows.Forms.ToolTip
    Public myDDSubComponent As DDSubComponent
    Public Sub New()
    End Sub
    Public Sub New(ByVal dd As DDSubComponent)
        myDDSubComponent = dd
    End Sub
    Public Overridable Sub ReInitializePropertyPageValues(ByVal ParentPagesToo As Boolean)
    End Sub
    Protected Overridable Sub applyAll()
    End Sub
End Class
Public Class frmDDLinkedSubComponent : Inherits frmDDSubComponent
    Protected Sub applyDDLinkedSubComponentHelper(ByVal x As Object)
    End Sub
    Friend WithEvents tpValue As System.Windows.Forms.TabPage = New System.Windows.Forms.TabPage
    Friend WithEvents cmboValueType As System.Windows.Forms.ComboBox = New System.Windows.Forms.ComboBox
    Friend WithEvents cmboTableName As System.Windows.Forms.ComboBox = New System.Windows.Forms.ComboBox
    Friend WithEvents gbStandardValue As System.Windows.Forms.GroupBox = New System.Windows.Forms.GroupBox
    Friend WithEvents gbIncrementedValue As System.Windows.Forms.GroupBox = New System.Windows.Forms.GroupBox
    Friend WithEvents gbformulaValue As System.Windows.Forms.GroupBox = New System.Windows.Forms.GroupBox
    Friend WithEvents gbLinkedValue As System.Windows.Forms.GroupBox = New System.Windows.Forms.GroupBox
    Friend WithEvents gbGlobalAppendValues As System.Windows.Forms.GroupBox = New System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox = New System.Windows.Forms.GroupBox
    Friend WithEvents tx_SV_StandardValue As System.Windows.Forms.TextBox = New System.Windows.Forms.TextBox
    Friend WithEvents txPrefix As System.Windows.Forms.TextBox = New System.Windows.Forms.TextBox
    Friend WithEvents txSuffix As System.Windows.Forms.TextBox = New System.Windows.Forms.TextBox
    Friend WithEvents txExample As System.Windows.Forms.TextBox = New System.Windows.Forms.TextBox
    Friend WithEvents txValue As System.Windows.Forms.TextBox = New System.Windows.Forms.TextBox
    Friend WithEvents nb_fv_StartValue As NumberBox = New NumberBox
    Friend WithEvents nbStepValue As NumberBox = New NumberBox
    Friend WithEvents FormulaControl1 As FormulaControl = New FormulaControl
    Friend WithEvents nudSourceColumn As System.Windows.Forms.NumericUpDown = New System.Windows.Forms.NumericUpDown
    Friend WithEvents nudStartIndex As System.Windows.Forms.NumericUpDown = New System.Windows.Forms.NumericUpDown
    Friend WithEvents nudLength As System.Windows.Forms.NumericUpDown = New System.Windows.Forms.NumericUpDown
    Friend WithEvents chFullLinkedCell As System.Windows.Forms.CheckBox = New System.Windows.Forms.CheckBox
    Friend WithEvents DataGrid1 As System.Windows.Forms.DataGrid = New System.Windows.Forms.DataGrid
    Friend WithEvents lblExample As System.Windows.Forms.Label = New System.Windows.Forms.Label
    Friend WithEvents lblFullLinkedCell As System.Windows.Forms.Label = New System.Windows.Forms.Label
    Friend WithEvents lblLength As System.Windows.Forms.Label = New System.Windows.Forms.Label
    Friend WithEvents lblPrefix As System.Windows.Forms.Label = New System.Windows.Forms.Label
    Friend WithEvents lblSourceColumn As System.Windows.Forms.Label = New System.Windows.Forms.Label
    Friend WithEvents lblStartIndex As System.Windows.Forms.Label = New System.Windows.Forms.Label
    Friend WithEvents lblStartValue As System.Windows.Forms.Label = New System.Windows.Forms.Label
    Friend WithEvents lblStepValue As System.Windows.Forms.Label = New System.Windows.Forms.Label
    Friend WithEvents lblSuffix As System.Windows.Forms.Label = New System.Windows.Forms.Label
    Friend WithEvents lblTableName As System.Windows.Forms.Label = New System.Windows.Forms.Label
    Friend WithEvents lblValue As System.Windows.Forms.Label = New System.Windows.Forms.Label
    Friend WithEvents lblValueType As System.Windows.Forms.Label = New System.Windows.Forms.Label
    Public Sub New()
    End Sub
    Public Sub New(ByVal dd As DDSubComponent)
        MyBase.New(dd)
    End Sub
End Class
Public Class frmDDText : Inherits frmDDLinkedSubComponent
    Public Sub New(ByVal dd As DDSubComponent)
    End Sub
End Class
Public Class frmDDLine : Inherits frmDDSubComponent
    Public Sub New(ByVal dd As DDSubComponent)
    End Sub
End Class
Public Class frmDDShape : Inherits frmDDSubComponent
    Public Sub New(ByVal dd As DDSubComponent)
    End Sub
End Class
Public Class frmDDBarcode_DataMatrix : Inherits frmDDLinkedSubComponent
    Public Sub New(ByVal dd As DDSubComponent)
    End Sub
End Class
Public Class frmDDBarCode_Databar : Inherits frmDDLinkedSubComponent
    Public Sub New(ByVal dd As DDSubComponent)
    End Sub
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
Partial Public Class frmDDBarCode_Aztec
    Public Sub New(ByVal dd As DDSubComponent)
        Throw New NotImplementedException()
    End Sub
End Class
Partial Public Class frmDDBarCode_QRCode
    Public Sub New(ByVal dd As DDSubComponent)
        Throw New NotImplementedException()
    End Sub
End Class
Partial Public Class frmDDBarcode_Linear
    Public Sub New(ByVal dd As DDSubComponent)
        Throw New NotImplementedException()
    End Sub
End Class
Partial Public Class frmDDBarcode_Maxicode
    Public Sub New(ByVal dd As DDSubComponent)
        Throw New NotImplementedException()
    End Sub
End Class
Partial Public Class frmDDBarcode_PDF417
    Public Sub New(ByVal dd As DDSubComponent)
        Throw New NotImplementedException()
    End Sub
End Class
Partial Public Class frmDDImage
    Public Sub New(ByVal dd As DDSubComponent)
        Throw New NotImplementedException()
    End Sub
End Class
Partial Public Class frmDDMicr
    Public Sub New(ByVal dd As DDSubComponent)
        Throw New NotImplementedException()
    End Sub
End Class
Partial Public Class frmDDMicr
    Private Sub FillComboBoxFontName(ByVal x As String)
    End Sub
End Class
