' A dialog for viewing and editing a printer's minimum margins and printable area in the caller's
' display units. The constructor wraps a new PrintDocument in a PrinterSpecs. On load, the
' known-printer data is read only if it is absent, and the printer combo is filled. Choosing a
' printer copies that printer's stored values, which are held as thousandths of an inch, into the
' number boxes in display units. Edits flow back through updatecollection, and OK saves the known
' printers.
Imports System.Drawing.Printing

Public Class frmPrinterConfig
    Inherits MidaDex.frmRoundedDialog

    Private units As supportedUnits
    ''' <summary>
    ''' The document whose printer name follows the combo selection; PrinterSpecs is built on it,
    ''' and OK disposes it.
    ''' </summary>
    Dim mPrintDocument As Printing.PrintDocument
    Private ps As PrinterSpecs
    Private mDefaultPrinterNameToShow As String
    ''' <summary>
    ''' True while setValueofCurrentPrinter rewrites the boxes, so the ValueChanged handler ignores
    ''' those changes.
    ''' </summary>
    Private printerChanging As Boolean

    Public Sub New(ByVal units As supportedUnits, ByVal printerName As String)
        InitializeComponent()
        Me.units = units
        mDefaultPrinterNameToShow = printerName
        mPrintDocument = New Printing.PrintDocument
        ps = New PrinterSpecs(mPrintDocument)
    End Sub
    Private Sub cmboPrinter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmboPrinter.SelectedIndexChanged
        Me.Cursor = Cursors.WaitCursor
        setValueofCurrentPrinter()
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub setValueofCurrentPrinter()
        ' Assigning each box's Text below can raise ValueChanged, and without this flag
        ' updatecollection would write half-filled values back into ps.
        Me.printerChanging = True
        mPrintDocument.DefaultPageSettings.PrinterSettings.PrinterName = cmboPrinter.GetItemText(cmboPrinter.SelectedItem)

        ' Set before the reads below so that the minimum margins and printable area come from the
        ' newly selected printer.
        ps.cachedPrinterName = mPrintDocument.DefaultPageSettings.PrinterSettings.PrinterName
        ' The stored value is read as inches, taken through points into display units, then
        ' divided by 1000. For example, a stored 250 shows as 0.25 when the units are inches.
        nbLeftMargin.Text = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(ps.minLeftMargin, supportedUnits.inch), Me.units) / 1000
        nbRightMargin.Text = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(ps.minRightMargin, supportedUnits.inch), Me.units) / 1000
        nbTopMargin.Text = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(ps.minTopMargin, supportedUnits.inch), Me.units) / 1000
        nbBottomMargin.Text = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(ps.minBottomMargin, supportedUnits.inch), Me.units) / 1000
        nbPrintableAreaHorizontal.Text = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(ps.PrintableAreaWidth, supportedUnits.inch), Me.units) / 1000
        nbPrintableAreaVertical.Text = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(ps.PrintableAreaHeight, supportedUnits.inch), Me.units) / 1000
        Me.printerChanging = False
        ' With the flag cleared, one explicit pass writes the displayed values back into ps as
        ' whole thousandths of an inch.
        updatecollection(Nothing, Nothing)
    End Sub
    Private Sub populatePrinters(ByRef mCmboPrinter As ComboBox)
        On Error GoTo init_Error

        'fill cmbo with printers
        Dim ss As String
        With mCmboPrinter
            ' Each installed printer is added, and the one whose name matches the constructor's
            ' printerName becomes the combo text, which selects it.
            For Each ss In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                .Items.Add(ss)
                'default printer
                If ss = mDefaultPrinterNameToShow Then .Text = ss
            Next
        End With
        Exit Sub
' Any failure while listing printers is reported here, and the printers already added stay in the
' combo.
init_Error:
        Call Debugger.errorOut("frmPrinterConfig:populatePrinters", False, True, 0, Nothing)
    End Sub

    Private Sub frmPrinterConfig_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.lblMarginBottomUnits.Text = RulerConverter.UnitsName(units)
        Me.lblMarginLeftUnits.Text = RulerConverter.UnitsName(units)
        Me.lblMarginRightUnits.Text = RulerConverter.UnitsName(units)
        Me.lblMarginTopUnits.Text = RulerConverter.UnitsName(units)
        Me.lblPrintableAreaHorizontalUnits.Text = RulerConverter.UnitsName(units)
        Me.lblPrintableAreaVerticalUnits.Text = RulerConverter.UnitsName(units)

        ' knownPrinters is shared on PrinterSpecs, so data already loaded elsewhere is reused
        ' instead of being read again.
        If (PrinterSpecs.knownPrinters Is Nothing) Then
            'only load if we we didn't get values already from the perent form.
            Call ps.loadKnownPrinters()
        End If

        'fill the combo with printers
        populatePrinters(cmboPrinter)
        'fix for a .net bug

        MidaDexApp.alignLabelLeftOfControl(Me.lblMarginBottom, Me.nbBottomMargin)
        MidaDexApp.alignLabelLeftOfControl(Me.lblMarginLeft, Me.nbLeftMargin)
        MidaDexApp.alignLabelLeftOfControl(Me.lblMarginRight, Me.nbRightMargin)
        MidaDexApp.alignLabelLeftOfControl(Me.lblMarginTop, Me.nbTopMargin)
        MidaDexApp.alignLabelLeftOfControl(Me.lblPrintableAreaHorizontal, Me.nbPrintableAreaHorizontal)
        MidaDexApp.alignLabelLeftOfControl(Me.lblPrintableAreaVertical, Me.nbPrintableAreaVertical)

        MidaDexApp.alignLabelRightOfControl(Me.lblMarginBottomUnits, Me.nbBottomMargin)
        MidaDexApp.alignLabelRightOfControl(Me.lblMarginLeftUnits, Me.nbLeftMargin)
        MidaDexApp.alignLabelRightOfControl(Me.lblMarginRightUnits, Me.nbRightMargin)
        MidaDexApp.alignLabelRightOfControl(Me.lblMarginTopUnits, Me.nbTopMargin)
        MidaDexApp.alignLabelRightOfControl(Me.lblPrintableAreaHorizontalUnits, Me.nbPrintableAreaHorizontal)
        MidaDexApp.alignLabelRightOfControl(Me.lblPrintableAreaVerticalUnits, Me.nbPrintableAreaVertical)

    End Sub
    ''' <summary>
    ''' Runs for every number box change, and once directly after a printer switch; each of the six
    ''' values is recomputed from the boxes each time.
    ''' </summary>
    Private Sub updatecollection(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nbTopMargin.ValueChanged, nbRightMargin.ValueChanged, nbLeftMargin.ValueChanged, nbBottomMargin.ValueChanged, nbPrintableAreaHorizontal.ValueChanged, nbPrintableAreaVertical.ValueChanged
        If (Me.printerChanging) Then
            'don't do anything yet
            Exit Sub
        End If
        ' This reverses the display conversion: the text is forced to Single, converted to inches,
        ' times 1000, then forced to Integer. For example, 0.25 inches becomes 250.
        ps.minLeftMargin = NumHelp.forceAsInt(RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(NumHelp.forceAsSng(nbLeftMargin.Text), Me.units), supportedUnits.inch) * 1000)
        ps.minRightMargin = NumHelp.forceAsInt(RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(NumHelp.forceAsSng(nbRightMargin.Text), Me.units), supportedUnits.inch) * 1000)
        ps.minTopMargin = NumHelp.forceAsInt(RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(NumHelp.forceAsSng(nbTopMargin.Text), Me.units), supportedUnits.inch) * 1000)
        ps.minBottomMargin = NumHelp.forceAsInt(RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(NumHelp.forceAsSng(nbBottomMargin.Text), Me.units), supportedUnits.inch) * 1000)

        ps.PrintableAreaHeight = NumHelp.forceAsInt(RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(NumHelp.forceAsSng(nbPrintableAreaVertical.Text), Me.units), supportedUnits.inch) * 1000)
        ps.PrintableAreaWidth = NumHelp.forceAsInt(RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints(NumHelp.forceAsSng(nbPrintableAreaHorizontal.Text), Me.units), supportedUnits.inch) * 1000)
    End Sub
    Private Sub butLoadFromPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butLoadFromPrinter.Click
        Me.Cursor = Cursors.WaitCursor
        ' The printer's own hard margins replace the values in ps, and then the boxes are redrawn
        ' from ps.
        PrinterSpecs.updateHardMarginsFromPrinter(ps)
        setValueofCurrentPrinter()
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub butOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butOK.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ' On OK the document is disposed and the known printers are saved before ps is released.
        ' Cancel and Escape skip the save.
        mPrintDocument.Dispose()
        ps.saveKnownPrinters()
        ps = Nothing
        Me.Close()
    End Sub
    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        On Error GoTo ErrHand
        ' Escape closes with Cancel exactly like the Cancel button, so nothing is saved; F1 opens
        ' help.
        If e.KeyValue = System.Windows.Forms.Keys.Escape Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        ElseIf e.KeyCode = System.Windows.Forms.Keys.F1 Then
            HelpFile.Open()
        End If
Leave_Proc:
        Exit Sub
ErrHand:
        ' Any error while handling a key is reported here instead of being raised to the form.
        Call Debugger.errorOut("frmPrinterConfig:OnKeyUp", False, True, 0, Nothing)
    End Sub
End Class
