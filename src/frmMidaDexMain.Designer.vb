Partial Class frmMidaDexMain
    Inherits System.Windows.Forms.RibbonForm

    Public Sub ResumeDrawing(ByVal Target As Control, ByVal Redraw As Boolean)
        SendMessage(Target.Handle, WM_SETREDRAW, 1, 0)
        If Redraw = True Then Target.Refresh()
    End Sub


    Public Sub SuspendDrawing(ByVal Target As Control)

        SendMessage(Target.Handle, WM_SETREDRAW, 0, 0)

    End Sub
    Public Sub ResumeDrawing(ByVal Target As Control)
        Call ResumeDrawing(Target, True)
    End Sub


    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo errHandler

        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If

        MyBase.Dispose(disposing)
        Exit Sub
errHandler:
        errorOut("frmMidaDexMain:Dispose", False, True, 0, Nothing)
    End Sub

    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents miViewThemeChange As System.Windows.Forms.MenuItem
    Friend WithEvents ribPanelAdvancedView As System.Windows.Forms.RibbonPanel
    Friend WithEvents ribButQuickAccessPrintPreview As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButInsertImage As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButInsertBarcode As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButInsertPDF417Barcode As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButInsertMaxicodeBarcode As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButInsertDatamatrixBarcode As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButInsertAztecBarcode As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButInsertQRCodeBarcode As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButInsertRSSBarcode As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButInsertMICR As System.Windows.Forms.RibbonButton
    Friend WithEvents ribCbShowGridLines As System.Windows.Forms.RibbonCheckBox
    Friend WithEvents RibbonCheckBox2 As System.Windows.Forms.RibbonCheckBox
    Friend WithEvents ribPanelDelete As System.Windows.Forms.RibbonPanel
    Friend WithEvents ribButInsertLine As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButInsertLineVertical As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButInsertLineHorizontal As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButInsertEllipse As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButInsertRectangle As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButDelete As System.Windows.Forms.RibbonButton
    Friend WithEvents RibbonSeparator3 As System.Windows.Forms.RibbonSeparator
    Friend WithEvents RibbonSeparator4 As System.Windows.Forms.RibbonSeparator
    Friend WithEvents ribButQuickAccessUndo As System.Windows.Forms.RibbonButton
    Friend WithEvents ribPanelDatasets As System.Windows.Forms.RibbonPanel
    Friend WithEvents ribButDataSetsCreate As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButDataSetsEdit As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButDataSetsLink As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButDataSetsManage As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButDataSetsSync As System.Windows.Forms.RibbonButton
    Friend WithEvents ribPanelAdvancedTools As System.Windows.Forms.RibbonPanel
    Friend WithEvents ribButAdvancedToolsExportLabel As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButAdvancedToolsConfigurePrinter As System.Windows.Forms.RibbonButton
    Friend WithEvents ribCbThemeBlack As System.Windows.Forms.RibbonCheckBox
    Friend WithEvents ribCbThemeBlue As System.Windows.Forms.RibbonCheckBox
    Friend WithEvents ribButQuickAccessRedo As System.Windows.Forms.RibbonButton
    Friend WithEvents ribTabHelp As System.Windows.Forms.RibbonTab
    Friend WithEvents ribButAdvancedToolsRenderingOptions As System.Windows.Forms.RibbonButton
    Friend WithEvents ribOrbMenuItemSave As System.Windows.Forms.RibbonOrbMenuItem
    Friend WithEvents RibbonSeparator5 As System.Windows.Forms.RibbonSeparator
    Friend WithEvents ribOrbMenuItemSaveAs As System.Windows.Forms.RibbonOrbMenuItem
    Friend WithEvents ribOrbButExit As System.Windows.Forms.RibbonOrbOptionButton
    Friend WithEvents ribButDropDownQuickAccess_New As System.Windows.Forms.RibbonButton
    Friend WithEvents RibbonSeparator6 As System.Windows.Forms.RibbonSeparator
    Friend WithEvents ribOrbMenuItemPrintDropDown As System.Windows.Forms.RibbonOrbMenuItem
    Friend WithEvents ribOrbRecentItem2 As System.Windows.Forms.RibbonOrbRecentItem
    Friend WithEvents ribOrbRecentItem3 As System.Windows.Forms.RibbonOrbRecentItem
    Friend WithEvents ribOrbRecentItem4 As System.Windows.Forms.RibbonOrbRecentItem
    Friend WithEvents ribOrbRecentItem5 As System.Windows.Forms.RibbonOrbRecentItem
    Friend WithEvents ribOrbRecentItem6 As System.Windows.Forms.RibbonOrbRecentItem
    Friend WithEvents ribOrbRecentItem7 As System.Windows.Forms.RibbonOrbRecentItem

End Class
