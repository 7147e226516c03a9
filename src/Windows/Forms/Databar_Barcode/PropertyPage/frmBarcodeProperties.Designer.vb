Namespace Windows.Forms.Databar_Barcode.PropertyPage
Partial Class frmBarcodeProperties
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        'release reference
        mBarcode = Nothing
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Protected TabControl1 As System.Windows.Forms.TabControl
    Friend tpPositionAndValue As System.Windows.Forms.TabPage
    Private txDataToEncode As System.Windows.Forms.TextBox
    Private lblDataToEncode As System.Windows.Forms.Label
    Private tpSize As System.Windows.Forms.TabPage
    Private tpEncoding As System.Windows.Forms.TabPage
    Private tpText As System.Windows.Forms.TabPage
    Private tpColor As System.Windows.Forms.TabPage

    Private colorDialog1 As System.Windows.Forms.ColorDialog
    Public toolTip1 As System.Windows.Forms.ToolTip
    Protected nbTop As MidaDex.Windows.Forms.Databar_Barcode.PropertyPage.NumberBox
    Protected nbLeft As MidaDex.Windows.Forms.Databar_Barcode.PropertyPage.NumberBox
    Protected lblTopUnits As System.Windows.Forms.Label
    Protected lblLeftUnits As System.Windows.Forms.Label
    Protected lblAngle As System.Windows.Forms.Label
    Protected lblTop As System.Windows.Forms.Label
    Protected lblLeft As System.Windows.Forms.Label
    Protected butApply As System.Windows.Forms.Button
    Protected butCancel As System.Windows.Forms.Button
    Protected butOK As System.Windows.Forms.Button

    Friend lblBarCodeLeftMarginUnits As System.Windows.Forms.Label
    Friend lblBarCodeTopMarginUnits As System.Windows.Forms.Label
    Friend lblBarCodeLeftMargin As System.Windows.Forms.Label
    Friend lblBarCodeTopMargin As System.Windows.Forms.Label
    Friend lblBarCodeHeightUnits As System.Windows.Forms.Label
    Friend lblBarWidthUnits As System.Windows.Forms.Label
    Friend lblBarWidth As System.Windows.Forms.Label
    Friend lblBarCodeHeight As System.Windows.Forms.Label
    Friend ckUseCheckDigit As System.Windows.Forms.CheckBox
    Friend ckApplyCode128Tilde As System.Windows.Forms.CheckBox
    Friend lblCode128Set As System.Windows.Forms.Label
    Friend cmboCode128Set As System.Windows.Forms.ComboBox
    Friend lblUPCE As System.Windows.Forms.Label
    Friend lblBarCodeEndoding As System.Windows.Forms.Label
    Friend cmboUPCE As System.Windows.Forms.ComboBox
    Public cmboEncoding As System.Windows.Forms.ComboBox
    Friend lblTextMarginUnits As System.Windows.Forms.Label
    Friend lblTextMargins As System.Windows.Forms.Label
    Friend lblFontName As System.Windows.Forms.Label
    Friend cmboFontNames As System.Windows.Forms.ComboBox
    Friend cmboFontSize As System.Windows.Forms.ComboBox
    Friend ckShowCheckDigit As System.Windows.Forms.CheckBox
    Friend rbTextNone As System.Windows.Forms.RadioButton
    Friend lblFontSize As System.Windows.Forms.Label
    Friend ckTransparent As System.Windows.Forms.CheckBox
    Friend butBackgroundColor As System.Windows.Forms.Button
    Friend butBarCodeColor As System.Windows.Forms.Button
    Friend butTextColor As System.Windows.Forms.Button
    Friend PictureBox1 As System.Windows.Forms.PictureBox

    Private tpBottomCaption As System.Windows.Forms.TabPage
    Private tpPDF417 As System.Windows.Forms.TabPage
    Friend lblPDFColumns As System.Windows.Forms.Label
    Friend lblXtoYRatio As System.Windows.Forms.Label
    Friend chkTruncated As System.Windows.Forms.CheckBox
    Friend cboPDFMode As System.Windows.Forms.ComboBox
    Friend lblPDFMode As System.Windows.Forms.Label
    Friend lblPDFRows As System.Windows.Forms.Label
    Friend lblPDFEC As System.Windows.Forms.Label
    Protected cmbAngle As System.Windows.Forms.ComboBox
    Friend lblUpperCaptionColor As System.Windows.Forms.Label
    Friend txtUpperCaption As System.Windows.Forms.TextBox
    Friend txtUpperSpace As System.Windows.Forms.TextBox
    Friend cmdSetUpperColor As System.Windows.Forms.Button
    Friend cboUpperAlignment As System.Windows.Forms.ComboBox
    Friend Label18 As System.Windows.Forms.Label
    Friend Label17 As System.Windows.Forms.Label
    Friend Label16 As System.Windows.Forms.Label
    Friend Label15 As System.Windows.Forms.Label
    Private fontDialog1 As System.Windows.Forms.FontDialog
    Private tpTopCaption As System.Windows.Forms.TabPage
    Private label5 As System.Windows.Forms.Label
    Private label6 As System.Windows.Forms.Label
    Private label7 As System.Windows.Forms.Label
    Private label8 As System.Windows.Forms.Label
    Friend label3 As System.Windows.Forms.Label
    Private txtBottomCaption As System.Windows.Forms.TextBox

    Friend cmdCaptionFontBottom As System.Windows.Forms.Button
    Friend cmdUpperCaptionFont As System.Windows.Forms.Button
    Friend lblUpperCaptionFont As System.Windows.Forms.Label
    Private lblBottomCaptionColor As System.Windows.Forms.Label
    Private txtBottomSpace As System.Windows.Forms.TextBox
    Private cmdSetBottomColor As System.Windows.Forms.Button
    Private cboBottomAlignment As System.Windows.Forms.ComboBox
    Friend lblTopCaptionSpaceUnit As System.Windows.Forms.Label
    Friend lblBottomCaptionSpaceUnit As System.Windows.Forms.Label
    Private tpDATABARComposites As System.Windows.Forms.TabPage
    Friend Label28 As System.Windows.Forms.Label
    Friend txtCompositeData As System.Windows.Forms.TextBox
    Friend chkIncludeLinkageFlag As System.Windows.Forms.CheckBox
    Friend chkIncludeAI As System.Windows.Forms.CheckBox
    Friend chkApplyTildePDF As System.Windows.Forms.CheckBox
    Friend lblUseExpandedStackSegments As System.Windows.Forms.Label
    Private nudUseExpandedStackSegments As System.Windows.Forms.NumericUpDown
    Friend lblUseExpandedStackSegments2 As System.Windows.Forms.Label
    Friend lblShowCheckDigit As System.Windows.Forms.Label
    Friend lblTextNone As System.Windows.Forms.Label
    Friend lblUseCheckDigit As System.Windows.Forms.Label
    Friend lblApplyTilde As System.Windows.Forms.Label
    Friend label2 As System.Windows.Forms.Label
    Friend lblTruncated As System.Windows.Forms.Label
    Friend lblAppyTildePDF As System.Windows.Forms.Label
    Friend lblTextVisible As System.Windows.Forms.Label
    Friend rbTextVisible As System.Windows.Forms.RadioButton
    Friend nbXdimension As MidaDex.Windows.Forms.Databar_Barcode.PropertyPage.NumberBox
    Friend nbBarCodeHeight As MidaDex.Windows.Forms.Databar_Barcode.PropertyPage.NumberBox
    Friend nbBarCodeTopMargin As MidaDex.Windows.Forms.Databar_Barcode.PropertyPage.NumberBox
    Friend nbBarCodeLeftMargin As MidaDex.Windows.Forms.Databar_Barcode.PropertyPage.NumberBox
    Private nbXtoYRatio As MidaDex.Windows.Forms.Databar_Barcode.PropertyPage.NumberBox
    Private nbECLevel As MidaDex.Windows.Forms.Databar_Barcode.PropertyPage.NumberBox
    Private nbPDFRows As MidaDex.Windows.Forms.Databar_Barcode.PropertyPage.NumberBox
    Private nbPDFColumns As MidaDex.Windows.Forms.Databar_Barcode.PropertyPage.NumberBox
    Private nbTextMargins As MidaDex.Windows.Forms.Databar_Barcode.PropertyPage.NumberBox
    Friend lblShowTextAbove As System.Windows.Forms.Label
    Friend ckShowTextAbove As System.Windows.Forms.CheckBox

End Class
End Namespace
