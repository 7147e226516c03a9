Imports MidaDex.Windows.Forms.PDF417Barcode.PropertyPage
Partial Public Class frmDDBarcode_PDF417
    Inherits MidaDex.frmDDLinkedSubComponent

    ''' <summary>
    ''' Embedded barcode property page, released in Dispose; applyAll skips it while it is Nothing.
    ''' </summary>
    Private mBarcodeForm As frmBarcodeProperties

    Public Sub New()
        MyBase.New()
        On Error GoTo errHandler

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        mBarcodeForm = Nothing
        Exit Sub
errHandler:
        Debugger.errorOut("frmDDBarcode_PDF417:New", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' The dialog of one DDBarcode_PDF417: its control's own property page is built for the element's
    ''' barcode and its PDF417, size and colour tabs join this dialog before the values are loaded.
    ''' </summary>
    Public Sub New(ByVal srcControl As DDSubComponent)
        Me.New()
        On Error GoTo errHandler

        myDDSubComponent = srcControl
        mBarcodeForm = New frmBarcodeProperties(CType(srcControl, DDBarcode_PDF417).Barcode, False)
        addPropertyPageTabs(mBarcodeForm.tpPDF417, mBarcodeForm.tpSize, mBarcodeForm.tpColor)
        ReInitializePropertyPageValues(True)
        Exit Sub
errHandler:
        Debugger.errorOut("frmDDBarcode_PDF417:New", False, True, 0, Nothing)
    End Sub

    Public Overrides Sub ReInitializePropertyPageValues(ByVal ParentPagesToo As Boolean)
        If ParentPagesToo Then MyBase.ReInitializePropertyPageValues(ParentPagesToo)

        mBarcodeForm.ReInitializePropertyPageValues(myDDSubComponent.Units)

        Me.TabControl1.SelectedTab = Me.tpValue
    End Sub

    Protected Overrides Sub applyAll()
        ' Any error is reported through Debugger.errorOut and skips the remaining steps, base
        ' apply included.
        On Error GoTo errHandler
        Dim DDControl As DDBarcode_PDF417 = myDDSubComponent

        If Not (mBarcodeForm Is Nothing) Then
            ' Size, color and PDF417 settings are applied before the base class applies its own.
            mBarcodeForm.apply_SizeProperites()
            mBarcodeForm.apply_ColorProperites()
            mBarcodeForm.apply_PDF_Properties()

        End If

        MyBase.applyAll()
        Exit Sub
errHandler:
        Debugger.errorOut("frmDDBarcode_PDF417:applyAll", False, True, 0, Nothing)
    End Sub
End Class
