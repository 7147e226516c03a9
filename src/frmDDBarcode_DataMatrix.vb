Imports MidaDex.Windows.Forms.DataMatrixBarcode.PropertyPage

''' <summary>
''' Property dialog of a DataMatrix element: the DataMatrix and colour tabs of the control's own
''' property page, besides the value, place and anchor.
''' </summary>
Public Class frmDDBarcode_DataMatrix
    Private mBarcodeForm As frmBarcodeProperties

    Public Sub New()
        On Error GoTo errorhandler
        InitializeComponent()
        mBarcodeForm = Nothing
        Exit Sub
errorhandler:
        errorOut("frmDDBarcode_DataMatrix:New", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' The control's property page is built for the element's barcode and its tabs join this
    ''' dialog before the values are loaded.
    ''' </summary>
    Public Sub New(ByVal srcControl As DDSubComponent)
        Me.New()
        On Error GoTo errorhandler

        myDDSubComponent = srcControl
        mBarcodeForm = New frmBarcodeProperties(CType(srcControl, DDBarcode_DataMatrix).Barcode, False)
        addPropertyPageTabs(mBarcodeForm.get_DataMatrixTabPage, mBarcodeForm.get_ColorTabPage)
        ReInitializePropertyPageValues(True)
        Exit Sub
errorhandler:
        errorOut("frmDDBarcode_DataMatrix:New", False, True, 0, Nothing)
    End Sub

    Public Overrides Sub ReInitializePropertyPageValues(ByVal ParentPagesToo As Boolean)
        If ParentPagesToo Then MyBase.ReInitializePropertyPageValues(ParentPagesToo)
        mBarcodeForm.ReInitializePropertyPageValues(Me.myDDSubComponent.Units)
        ' The dialog always reopens on the Value tab.
        Me.TabControl1.SelectedTab = tpValue
    End Sub

    ''' <summary>
    ''' Colour and DataMatrix settings are applied to the control before the base apply runs.
    ''' </summary>
    Protected Overrides Sub applyAll()
        On Error GoTo errorhandler
        If Not Me.mBarcodeForm Is Nothing Then
            Me.mBarcodeForm.apply_ColorProperites()
            Me.mBarcodeForm.apply_DataMatrix_Properties()
        End If
        MyBase.applyAll()
        Exit Sub
errorhandler:
        errorOut("frmDDBarcode_DataMatrix:applyAll", False, True, 0, Nothing)
    End Sub

End Class
