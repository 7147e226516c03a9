Namespace Windows.Forms.AztecBarcode.PropertyPage
Partial Class frmBarcodeProperties
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Dispose destructor added by user
    ''' </summary>
    ''' <param name="disposing"></param>
    ''' <remarks></remarks>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If

        mBarcode = Nothing

        MyBase.Dispose(disposing)
    End Sub

    Protected TabControl1 As System.Windows.Forms.TabControl
    Friend tpPositionAndValue As System.Windows.Forms.TabPage
    Private txDataToEncode As System.Windows.Forms.TextBox
    Private lblDataToEncode As System.Windows.Forms.Label
    Private tpColor As System.Windows.Forms.TabPage
    Private colorDialog1 As System.Windows.Forms.ColorDialog
    Public toolTip1 As System.Windows.Forms.ToolTip
    Protected nbTop As NumberBox
    Protected nbLeft As NumberBox
    Protected lblTopUnits As System.Windows.Forms.Label
    Protected lblLeftUnits As System.Windows.Forms.Label
    Protected lblAngle As System.Windows.Forms.Label
    Protected lblTop As System.Windows.Forms.Label
    Protected lblLeft As System.Windows.Forms.Label
    Protected butApply As System.Windows.Forms.Button
    Protected butCancel As System.Windows.Forms.Button
    Protected butOK As System.Windows.Forms.Button
    Friend ckTransparent As System.Windows.Forms.CheckBox
    Friend butBackgroundColor As System.Windows.Forms.Button
    Friend butBarCodeColor As System.Windows.Forms.Button
    Friend PictureBox1 As System.Windows.Forms.PictureBox
    Private tpBottomCaption As System.Windows.Forms.TabPage
    Protected cmbAngle As System.Windows.Forms.ComboBox
    Friend lblUpperCaptionColor As System.Windows.Forms.Label
    Friend txtUpperCaption As System.Windows.Forms.TextBox
    Friend cmdSetUpperColor As System.Windows.Forms.Button
    Friend cboUpperAlignment As System.Windows.Forms.ComboBox
    Private fontDialog1 As System.Windows.Forms.FontDialog
    Private tpTopCaption As System.Windows.Forms.TabPage
    Private txtBottomCaption As System.Windows.Forms.TextBox
    Friend cmdCaptionFontBottom As System.Windows.Forms.Button
    Friend cmdUpperCaptionFont As System.Windows.Forms.Button
    Friend lblUpperCaptionFont As System.Windows.Forms.Label
    Private lblBottomCaptionColor As System.Windows.Forms.Label
    Private cmdSetBottomColor As System.Windows.Forms.Button
    Private cboBottomAlignment As System.Windows.Forms.ComboBox
    Friend lblTopCaptionSpaceUnit As System.Windows.Forms.Label
    Friend lblBottomCaptionSpaceUnit As System.Windows.Forms.Label
    Friend lblBottomCaptFont As System.Windows.Forms.Label
    Private lblBottCaptSpace As System.Windows.Forms.Label
    Private lblBotCaptColor As System.Windows.Forms.Label
    Private lblBottomCaptionAlign As System.Windows.Forms.Label
    Private lblBottomCaption As System.Windows.Forms.Label
    Friend lblUpperCaptSpace As System.Windows.Forms.Label
    Friend lblUpperCaptColor As System.Windows.Forms.Label
    Friend lblUpperCaptAlign As System.Windows.Forms.Label
    Friend lblTopCaption As System.Windows.Forms.Label
    Protected nbUpperSpace As NumberBox
    Protected nbBottomSpace As NumberBox
    Private tpAZTEC As System.Windows.Forms.TabPage
    Friend nudAztecNumberOfSymbols As System.Windows.Forms.NumericUpDown
    Friend ckAztecApplyTilde As System.Windows.Forms.CheckBox
    Friend lblAztecNumberOfSymbols As System.Windows.Forms.Label
    Friend lblAztecMessageAppend As System.Windows.Forms.Label
    Friend lblAztecApplyTilde As System.Windows.Forms.Label
    Private txAztecMessageAppend As System.Windows.Forms.TextBox
    Friend lblAztecErrorCorrectionLevel As System.Windows.Forms.Label
    Private cmboAztecErrorCorrectionLevel As System.Windows.Forms.ComboBox
    Private tbSize As System.Windows.Forms.TabPage
    Friend nbAztecXDim As MidaDex.NumberBox
    Friend nbAztecTopMargin As MidaDex.NumberBox
    Friend nbAztecLeftMargin As MidaDex.NumberBox
    Friend lblAztecXDimUnits As System.Windows.Forms.Label
    Friend lblAztecXDim As System.Windows.Forms.Label
    Friend lblAztecLeftMarginUnits As System.Windows.Forms.Label
    Friend lblAztecTopMarginUnits As System.Windows.Forms.Label
    Friend lblAztecLeftMargin As System.Windows.Forms.Label
    Friend lblAztecTopMargin As System.Windows.Forms.Label
    Private cmboAztecEncodingMode As System.Windows.Forms.ComboBox
    Friend lblAztecEncodingMode As System.Windows.Forms.Label

End Class
End Namespace
