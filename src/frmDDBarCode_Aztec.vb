Imports MidaDex.Windows.Forms.AztecBarcode.PropertyPage
Public Class frmDDBarCode_Aztec
    Private mBarcodeForm As frmBarcodeProperties

    Public Sub New()
        'This call is required by the Windows Form Designer.
        On Error GoTo errorhandler
        InitializeComponent()
        mBarcodeForm = Nothing
        Exit Sub
errorhandler:
        errorOut("frmDDBarcode_Aztec:New", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' The dialog of one DDBarCode_Aztec: its control's own property page is built for the element's
    ''' barcode and its Aztec and colour tabs join this dialog before the values are loaded.
    ''' </summary>
    Public Sub New(ByVal srcControl As DDSubComponent)
        Me.New()
        On Error GoTo errorhandler

        myDDSubComponent = srcControl
        mBarcodeForm = New frmBarcodeProperties(CType(srcControl, DDBarCode_Aztec).Barcode, False)
        addPropertyPageTabs(mBarcodeForm.get_AZTECTabPage, mBarcodeForm.get_ColorTabPage)
        ReInitializePropertyPageValues(True)
        Exit Sub
errorhandler:
        errorOut("frmDDBarcode_Aztec:New", False, True, 0, Nothing)
    End Sub
    Public Overrides Sub ReInitializePropertyPageValues(ByVal ParentPagesToo As Boolean)
        If ParentPagesToo Then MyBase.ReInitializePropertyPageValues(ParentPagesToo)
        mBarcodeForm.ReInitializePropertyPageValues(Me.myDDSubComponent.Units)
        ' The dialog always reopens on the Value tab.
        Me.TabControl1.SelectedTab = tpValue
    End Sub

    Protected Overrides Sub applyAll()
        On Error GoTo errorhandler
        Dim dd As DDBarCode_Aztec = Me.myDDSubComponent
        ' The barcode sub-form may be Nothing, as New leaves it.
        If Not Me.mBarcodeForm Is Nothing Then
            Me.mBarcodeForm.apply_ColorProperites()
            Me.mBarcodeForm.apply_AZTEC_Properties()
        End If
        ' Color and Aztec settings are applied before the base apply runs.
        MyBase.applyAll()
        Exit Sub
errorhandler:
        errorOut("frmDDBarcode_Aztec:applyAll", False, True, 0, Nothing)
    End Sub

End Class
