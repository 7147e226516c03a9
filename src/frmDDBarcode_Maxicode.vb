' Presents a Maxicode barcode's property pages inside a linked sub-component dialog. The barcode
' form's tabs are hosted alongside the inherited pages, loaded from the component's units, and
' applied before the base dialog applies its own values.
Imports System.Drawing.Drawing2D

Public Class frmDDBarcode_Maxicode
    Inherits MidaDex.frmDDLinkedSubComponent
    ''' <summary>
    ''' This stays Nothing after the parameterless constructor and is built only when a source
    ''' control is given.
    ''' </summary>
    Dim mBarcodeForm As Windows.Forms.Maxicode.PropertyPage.frmBarcodeProperties
    
    Public Sub New()
        On Error GoTo errorHandle        
        Call InitializeComponent()
        mBarcodeForm = Nothing
        Exit Sub
errorHandle:
    errorOut("frmDDBarcode_Maxicode:New", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' The dialog of one DDBarcode_Maxicode: its control's own property page is built for the element's
    ''' barcode and its Maxicode and colour tabs join this dialog before the values are loaded.
    ''' </summary>
    Public Sub New(ByVal srcControl As DDSubComponent)
        ' Me.New runs InitializeComponent first, so the tab control exists before the barcode tabs
        ' are added.
        Me.New()
        On Error GoTo errorHandle

        myDDSubComponent = srcControl
        ' If srcControl is not a DDBarcode_Maxicode, the cast fails and control jumps to
        ' errorHandle.
        mBarcodeForm = New Windows.Forms.Maxicode.PropertyPage.frmBarcodeProperties(CType(srcControl, DDBarcode_Maxicode).Barcode, False)
        addPropertyPageTabs(mBarcodeForm.get_MaxicodeTabPage, mBarcodeForm.get_ColorTabPage)
        ReInitializePropertyPageValues(True)
        Exit Sub
errorHandle:
        errorOut("frmDDBarcode_Maxicode:New", False, True, 0, Nothing)
    End Sub
    Protected Overrides Sub applyAll()
        On Error GoTo errorHandle
        Dim thisDDSubComponent As DDBarcode_Maxicode = CType(myDDSubComponent, DDBarcode_Maxicode)
        ' The barcode pages are skipped when no barcode form was built. Colour settings are
        ' applied before the Maxicode settings, and both are applied before the base pages.
        If Not (mBarcodeForm Is Nothing) Then
            mBarcodeForm.apply_ColorProperites()
            mBarcodeForm.apply_MX_Properties()
        End If

        MyBase.applyAll()
        Exit Sub
errorHandle:
    errorOut("frmDDBarcode_Maxicode:applyAll", False, True, 0, Nothing)
    End Sub
    Public Overrides Sub ReInitializePropertyPageValues(ByVal ParentPagesToo As Boolean)
        If ParentPagesToo Then Call MyBase.ReInitializePropertyPageValues(ParentPagesToo)
        ' The barcode pages are reloaded on every call, with the component's units passed in.
        Call mBarcodeForm.ReInitializePropertyPageValues(myDDSubComponent.Units)
        TabControl1.SelectedTab = tpValue
    End Sub
End Class
