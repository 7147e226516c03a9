Imports MidaDex.Windows.Forms.QRCodeBarcode.PropertyPage
Partial Public Class frmDDBarCode_QRCode
    Inherits MidaDex.frmDDLinkedSubComponent

    ''' <summary>
    ''' Embedded barcode property page, released in Dispose.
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
        Debugger.errorOut("frmDDBarcode_QRCode:New", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' The dialog of one DDBarCode_QRCode: its control's own property page is built for the element's
    ''' barcode and its QR Code and colour tabs join this dialog before the values are loaded.
    ''' </summary>
    Public Sub New(ByVal srcControl As DDSubComponent)
        Me.New()
        On Error GoTo errHandler

        myDDSubComponent = srcControl
        mBarcodeForm = New frmBarcodeProperties(CType(srcControl, DDBarCode_QRCode).Barcode, False)
        addPropertyPageTabs(mBarcodeForm.get_QRCodeTabPage, mBarcodeForm.get_ColorTabPage)
        ReInitializePropertyPageValues(True)
        Exit Sub
errHandler:
        Debugger.errorOut("frmDDBarcode_QRCode:New", False, True, 0, Nothing)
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
        Dim DDControl As DDBarCode_QRCode = myDDSubComponent

        If Not (mBarcodeForm Is Nothing) Then
            ' Only color and QR Code settings are applied here, with no size step, before the base
            ' class applies its own.
            mBarcodeForm.apply_ColorProperites()
            mBarcodeForm.apply_QRCode_Properties()
        End If

        MyBase.applyAll()
        Exit Sub
errHandler:
        Debugger.errorOut("frmDDBarcode_QRCode:applyAll", False, True, 0, Nothing)
    End Sub


End Class
