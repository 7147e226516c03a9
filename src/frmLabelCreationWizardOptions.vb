' This wizard step lets the user pick units and a printer, and writes both into the shared
' PrintOptions it is given. The constructor fills the printer combo from the installed printers
' and preselects the entry matching the stored printer name. validateData copies the chosen units
' and printer back into PrintOptions and returns whether the step may proceed. Clicking a label
' checks its radio button, and on load each label is placed beside its button.
Imports System.Drawing.Printing
Public Class frmLabelCreationWizardOptions

    Inherits MidaDex.frmLabelCreationWizardTemplate


    Private mPrintOptions As PrintOptions

    ''' <summary>
    ''' The first step of the new label wizard, for the document whose print options are given:
    ''' units, printer and whether the stock is predefined or custom.
    ''' </summary>
    Public Sub New(ByVal options As PrintOptions)
        InitializeComponent()
        ' This must be set before populatePrinters, which compares each entry against PrinterName.
        mPrintOptions = options
        populatePrinters(cmboPrinter)
    End Sub

    Private Sub populatePrinters(ByRef mCmboPrinter As System.Windows.Forms.ComboBox)
        On Error GoTo ErrorHandler
        Dim name As String
        Dim iIndex As Integer
        With mCmboPrinter
            'Loop through all printers and add to the combo box. 
            '   Note that the Printers collection is 0-based
            For Each name In PrinterSettings.InstalledPrinters()
                .Items.Add(name)
            Next

            ' If no item matches the stored name, SelectedIndex is left unchanged; validateData
            ' reads -1 as no choice.
            For iIndex = 0 To .Items.Count - 1
                    If .GetItemText(.Items(iIndex)) = mPrintOptions.PrinterName Then
                        .SelectedIndex = iIndex
                    End If
                Next
        End With
        Exit Sub

ErrorHandler:
        ' On failure, any printers already added remain in the combo.
        errorOut("frmPrintOptions:populatePrinters", False, True, 0, Nothing)
    End Sub


    Public Overrides Function validateData() As Boolean
        On Error GoTo ErrorHandler
        '   UNITS 
        If rbUnitsInches.Checked Then
            ' Units are written straight into the design space of the label canvas held by
            ' PrintOptions.
            Me.mPrintOptions.LabelComponent1.DDCanvas1.DesignSpaceParent.units = supportedUnits.inch
        ElseIf rbUnitsCentimeters.Checked Then
            Me.mPrintOptions.LabelComponent1.DDCanvas1.DesignSpaceParent.units = supportedUnits.cm
        Else
            MsgBox("Error(frmLabelCreationWizardOptions): Some Unknown Units Typed was checked", MsgBoxStyle.Critical)
        End If

        '   PRINTER SELECTION
        If Me.cmboPrinter.SelectedIndex <> -1 Then
            mPrintOptions.PrinterName = Me.cmboPrinter.GetItemText(Me.cmboPrinter.Items.Item(Me.cmboPrinter.SelectedIndex))
            Return True
        Else
            If Me.cmboPrinter.Items.Count = 0 Then
                Return True
            Else
                MsgBox("Please select a printer")
            End If
        End If
        Exit Function

ErrorHandler:
        ' Error number 5 is shown as an unavailable printer, naming the selected entry. Either way
        ' errorOut runs again below, and False is returned because the result was never set.
        If Err.Number = 5 Then
            MsgBox("The printer you have selected '" & Me.cmboPrinter.GetItemText(Me.cmboPrinter.Items.Item(Me.cmboPrinter.SelectedIndex)) & "' is unavailable. Please pick a different printer." & vbCr & "[" & Err.Description & "]", MsgBoxStyle.Critical, "Printer Unavailable")
        Else
            errorOut("PrintOptions:Print", False, True, 0, Nothing)
        End If
        errorOut("frmLabelCreationWizardOptions:validateData", False, True, 0, Nothing)
        Return validateData
    End Function
    ''' <summary>
    ''' Clicking any of these labels checks its radio button.
    ''' </summary>
    Private Sub lblLabelStockCustom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblLabelStockCustom.Click
        rbLabelStockCustom.Checked = True
    End Sub


    Private Sub lblUnitsInches_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblUnitsInches.Click
        rbUnitsInches.Checked = True
    End Sub

    Private Sub lblUnitsCentimeters_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblUnitsCentimeters.Click
        rbUnitsCentimeters.Checked = True

    End Sub

    Private Sub lblLabelStockPredefined_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblLabelStockPredefined.Click
        rbLabelStockPredefined.Checked = True
    End Sub

    Private Sub frmLabelCreationWizardOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Alignment is skipped when the form is hosted in the designer.
        If isDesignMode Then Exit Sub
        alignLabelRightOfControl(lblUnitsCentimeters, rbUnitsCentimeters)
        alignLabelRightOfControl(lblUnitsInches, rbUnitsInches)
        alignLabelRightOfControl(lblLabelStockPredefined, rbLabelStockPredefined)
        alignLabelRightOfControl(lblLabelStockCustom, rbLabelStockCustom)
        Me.Visible = True
    End Sub


End Class
