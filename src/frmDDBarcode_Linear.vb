' Edits a linear barcode element by borrowing the four tab pages of a barcode property form and
' applying them back to the element. The component constructor builds that form around the
' element's barcode, adds its tabs, then loads their values. applyAll pushes each tab into the
' barcode, has the element pull the values, then lets the base dialog apply.
Partial Public Class frmDDBarcode_Linear
    Inherits frmDDLinkedSubComponent

#Region "Global Variables"

    ''' <summary>
    ''' Set only by the component constructor and stays Nothing after the parameterless one.
    ''' </summary>
    Private mBarcodeForm As Windows.Forms.LinearBarCode.PropertyPage.frmBarcodeProperties

#End Region

    Public Sub New()
        On Error GoTo errorOut

        Me.InitializeComponent()
        mBarcodeForm = Nothing

        Exit Sub
errorOut:
        Debugger.errorOut("frmDDBarcode_Linear:New", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' The dialog of one DDBarcode_Linear: its control's own property page is built for the element's
    ''' barcode and its size, encoding, text and colour tabs join this dialog before the values are loaded.
    ''' </summary>
    Public Sub New(ByVal srcControl As DDSubComponent)
        ' Runs InitializeComponent first, so TabControl1 and tpValue exist before tabs are added
        ' and selected.
        Me.New()
        On Error GoTo errorOut

        myDDSubComponent = srcControl
        mBarcodeForm = New Windows.Forms.LinearBarCode.PropertyPage.frmBarcodeProperties(CType(srcControl, DDBarcode_Linear).Barcode, False)
        addPropertyPageTabs(mBarcodeForm.get_SizeTabPage, mBarcodeForm.get_EncodingTabPage, mBarcodeForm.get_TextTabPage, mBarcodeForm.get_ColorTabPage)
        ReInitializePropertyPageValues(True)
        Exit Sub
errorOut:
        Debugger.errorOut("frmDDBarcode_Linear:New", False, True, 0, Nothing)
    End Sub

    Public Overrides Sub ReInitializePropertyPageValues(ByVal ParentPagesToo As Boolean)
        Dim cMethod As String = ""
        Dim cTime As Date = Now
        ' Base pages reload only on request; the barcode tabs reload every time, in the
        ' component's units.
        If ParentPagesToo = True Then
            MyBase.ReInitializePropertyPageValues(ParentPagesToo)
        End If
        mBarcodeForm.ReInitializePropertyPageValues(myDDSubComponent.Units)
        TabControl1.SelectedTab = tpValue
    End Sub

    Protected Overrides Sub applyAll()
        On Error GoTo errorOut

        Dim mcCast As DDBarcode_Linear = myDDSubComponent
        If Not mBarcodeForm Is Nothing Then
            ' The tabs write into the barcode before the element pulls its values, so the pull
            ' sees these edits.
            mBarcodeForm.apply_SizeProperites()
            mBarcodeForm.apply_EncodingProperites()
            mBarcodeForm.apply_TextProperites()
            mBarcodeForm.apply_ColorProperites()
        End If
        mcCast.pullAllValuesFromSourceControl()
        MyBase.applyAll()

        Exit Sub
errorOut:
        Debugger.errorOut("frmDDBarcode_Linear:applyAll", False, True, 0, Nothing)
    End Sub

End Class
