Imports MidaDex.Windows.Forms.Databar_Barcode.PropertyPage

''' <summary>
''' Property dialog of a GS1 DataBar element: the size, encoding, text, colour, PDF417 and
''' composite tabs of the control's own property page, besides the value, place and anchor.
''' </summary>
Public Class frmDDBarCode_Databar
    Private mBarcodeForm As frmBarcodeProperties

    Public Sub New()
        On Error GoTo errorhandler
        InitializeComponent()
        mBarcodeForm = Nothing
        Exit Sub
errorhandler:
        errorOut("frmDDBarCode_Databar:New", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' The control's property page is built for the element's barcode and its tabs join this
    ''' dialog before the values are loaded.
    ''' </summary>
    Public Sub New(ByVal srcControl As DDSubComponent)
        Me.New()
        On Error GoTo errorhandler

        myDDSubComponent = srcControl
        mBarcodeForm = New frmBarcodeProperties(CType(srcControl, DDBarCode_Databar).Barcode, False)
        addPropertyPageTabs(mBarcodeForm.get_SizeTabPage, mBarcodeForm.get_EncodingTabPage, mBarcodeForm.get_TextTabPage, _
                            mBarcodeForm.get_ColorTabPage, mBarcodeForm.get_PDF417TabPage, mBarcodeForm.get_DATABARCompositeTabPage)
        ReInitializePropertyPageValues(True)
        Exit Sub
errorhandler:
        errorOut("frmDDBarCode_Databar:New", False, True, 0, Nothing)
    End Sub

    Public Overrides Sub ReInitializePropertyPageValues(ByVal ParentPagesToo As Boolean)
        If ParentPagesToo Then MyBase.ReInitializePropertyPageValues(ParentPagesToo)
        mBarcodeForm.ReInitializePropertyPageValues(Me.myDDSubComponent.Units)
        ' The dialog always reopens on the Value tab.
        Me.TabControl1.SelectedTab = tpValue
    End Sub

    ''' <summary>
    ''' The property page's settings go to the control before the base apply runs; the PDF417 and
    ''' composite settings follow the encoding, as the page's own Apply orders them.
    ''' </summary>
    Protected Overrides Sub applyAll()
        On Error GoTo errorhandler
        If Not Me.mBarcodeForm Is Nothing Then
            Me.mBarcodeForm.apply_SizeProperites()
            Me.mBarcodeForm.apply_EncodingProperites()
            Me.mBarcodeForm.apply_TextProperites()
            Me.mBarcodeForm.apply_ColorProperites()
            Me.mBarcodeForm.apply_PDF_Properties()
            Me.mBarcodeForm.apply_DATABAR_Properties()
            ' The Composites tab's data is the element's composite value, Me(2).
            CType(myDDSubComponent, DDLinkedSubComponent).LinkedDataValues(2).mStandardValue = Me.mBarcodeForm.txtCompositeData.Text
        End If
        MyBase.applyAll()
        Exit Sub
errorhandler:
        errorOut("frmDDBarCode_Databar:applyAll", False, True, 0, Nothing)
    End Sub

End Class
