Imports System.Drawing.Drawing2D


Partial Public Class frmMidaDexMain
    Inherits System.Windows.Forms.RibbonForm
    Friend WithEvents ribOrbRecentItem8 As System.Windows.Forms.RibbonOrbRecentItem
    Friend WithEvents ribOrbRecentItem9 As System.Windows.Forms.RibbonOrbRecentItem
    Friend WithEvents ribOrbRecentItem10 As System.Windows.Forms.RibbonOrbRecentItem
    Friend WithEvents ribButDropDownQuickAccess_Open As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButDropDownQuickAccess_Save As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButDropDownQuickAccess_SaveAs As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButDropDownQuickAccess_Print As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButDropDownQuickAccess_PrintPreview As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButDropDownQuickAccess_Undo As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButDropDownQuickAccess_Redo As System.Windows.Forms.RibbonButton
    Friend WithEvents ribOrbMenuItemPrint As System.Windows.Forms.RibbonButton
    Friend WithEvents ribOrbMenuItemPrintPreview As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButQuickAccessSaveAs As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButListAlignment As System.Windows.Forms.RibbonButtonList
    Friend WithEvents RibbonSeparator7 As System.Windows.Forms.RibbonSeparator
    Friend WithEvents RibbonPanel2 As System.Windows.Forms.RibbonPanel
    Friend WithEvents ribButBringFront As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButSendBack As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButSelectAll As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButListOrdering As System.Windows.Forms.RibbonButtonList
    Friend WithEvents ribButBringForward As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButSendBackward As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButBringForward_dropdown As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButSendBackward_dropdown As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButBringFront_dropdown As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButSendBack_dropdown As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButAlignBoth_dropdown As System.Windows.Forms.RibbonButton
    Friend WithEvents ribPanelProperties As System.Windows.Forms.RibbonPanel
    Friend WithEvents ribButProperties As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButUndo As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButRedo As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButHelpManual As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButHelpOnline As System.Windows.Forms.RibbonButton
    Friend WithEvents ribPanelHelpReporting As System.Windows.Forms.RibbonPanel
    Friend WithEvents ribButHelpReportBug As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButHelpRequestFeature As System.Windows.Forms.RibbonButton
    Friend WithEvents ribPanelHelpExtras As System.Windows.Forms.RibbonPanel
    Friend WithEvents ribButHelpAbout As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButHelpOrder As System.Windows.Forms.RibbonButton
    Friend WithEvents ribOrbMenuItemLabelLayoutDropDown As System.Windows.Forms.RibbonOrbMenuItem
    Friend WithEvents ribTabWindow As System.Windows.Forms.RibbonTab
    Friend WithEvents ribPanelWindowArrangement As System.Windows.Forms.RibbonPanel
    Friend WithEvents ribButWindowCascade As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButWindowTileHorizontally As System.Windows.Forms.RibbonButton
    Friend WithEvents ribButWindowTileVertically As System.Windows.Forms.RibbonButton
    Friend WithEvents ribPannelWindowOpenDocs As System.Windows.Forms.RibbonPanel
    Friend WithEvents ribWindowcmboDocuments As System.Windows.Forms.RibbonComboBox
    Friend WithEvents miEditSpacing As System.Windows.Forms.MenuItem
    Friend WithEvents miEditSpacingHorizontal As System.Windows.Forms.MenuItem
    Friend WithEvents miEditSpacingVertical As System.Windows.Forms.MenuItem
    Friend WithEvents tbRotationSeperator1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSpacingHorizontal As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSpacingVertical As System.Windows.Forms.ToolBarButton
End Class
