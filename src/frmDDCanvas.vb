' Provides a property dialog that edits a DDCanvas's size, label colour and ten label fields, each
' either a serial number or a constant value and each with an optional name.
' ReInitializePropertyPageValues copies the canvas state into the controls and into two working
' copies, tmpColor and namesArray. The colour button and the rename links change only those
' copies. butApply_Click writes sizes, colour, names and field values back to the canvas and asks
' it to validate and redraw, and OK runs Apply before closing. skipRadioButtonCheckedEvent is
' raised while values are loaded so the radio handlers do not redo the layout the loader has just
' set.
Imports vb = Microsoft.VisualBasic

Partial Public Class frmDDCanvas : Inherits frmRoundedDialog

#Region "Variables"
	''' <summary>
	''' Canvas being edited, assigned only by the DDCanvas constructor; it must be set before the
	''' form becomes visible, because VisibleChanged reloads every control from it.
	''' </summary>
	Protected myDDCanvas As DDCanvas
	''' <summary>
	''' Working label colour: seeded on load, changed by the colour dialog, and written to the
	''' canvas only when Apply runs, so Cancel leaves the canvas colour untouched.
	''' </summary>
	Private tmpColor As Color
	''' <summary>
	''' True only while ReInitializePropertyPageValues sets radio buttons in code, so each
	''' CheckedChanged handler returns at once instead of swapping the value boxes.
	''' </summary>
	Private skipRadioButtonCheckedEvent As Boolean
	''' <summary>
	''' Pending field names indexed by field position (0 = LabelField(1)); filled from the canvas on
	''' load, changed by the rename link, copied back on Apply and searched for duplicate names.
	''' </summary>
	Public namesArray As New ArrayList
#End Region

    ''' <summary>
    ''' Loads every control from the canvas. Fields 0 to 9 are read by fixed index, so LabelFields
    ''' must hold at least ten items. In each field, the serial radio shows the number box with the
    ''' next serial; the constant radio shows the text box with the stored constant.
    ''' </summary>
    Public Sub ReInitializePropertyPageValues(ByVal ParentPagesToo As Boolean)

	' The canvas keeps its size in points; PointsToUnits turns it into the display unit named in
	' the two unit labels beside the boxes.
	txHeight.Text = myDDCanvas.PointsToUnits(myDDCanvas.componentHeight)
	txWidth.Text = myDDCanvas.PointsToUnits(myDDCanvas.componentWidth)

	lblHeightUnits.Text = myDDCanvas.UnitsName
	lblWidthUnits.Text = myDDCanvas.UnitsName

    ' Seeds the working colour, so a colour picked but not applied is dropped whenever the page
    ' reloads.
    tmpColor = myDDCanvas.BackColor

    ' Group box titles are built from the canvas's own names, not from namesArray, so this call
    ' does not depend on the refill that follows.
    initializeAllGroupBoxNames()

    ' Cleared before refilling because this runs on every show; a rename made before hiding the
    ' form and never applied is discarded here.
    namesArray.Clear()
    Dim idx As Integer
    For idx = 0 To myDDCanvas.LabelFields.FieldCount - 1
        namesArray.Add(myDDCanvas.LabelFields.Item(idx).fieldName)
    Next

    ' Set before any Checked assignment: each one raises CheckedChanged on the pair, and the
    ' handlers would otherwise change the visibility chosen below.
    skipRadioButtonCheckedEvent = True

    ' Serial mode: the text box is emptied and hidden, and the number box shows the next serial.
    ' Constant mode: the number box is reset to "1" and hidden, so it still holds a number Apply
    ' can parse if the user switches to serial.
    If myDDCanvas.LabelFields.Item(0).isSerialNumber Then
        rbSerial1.Checked = True
        rbConstant1.Checked = False
        txLabelField1.Visible = False
        txLabelField1.Text = ""
        nbLabelField1.Text = myDDCanvas.LabelFields.Item(0).Next_SerialNumber.Value
        nbLabelField1.Visible = True
        labelFieldLabel1.Text = "Next Label"
    Else
        rbSerial1.Checked = False
        rbConstant1.Checked = True
        txLabelField1.Visible = True
        txLabelField1.Text = myDDCanvas.LabelFields.Item(0).Constant_Value
        nbLabelField1.Text = "1"
        nbLabelField1.Visible = False
        labelFieldLabel1.Text = "Value"
    End If
    ' Fields 2 to 10 repeat the same pattern, with item n-1 driving the controls numbered n.
    If myDDCanvas.LabelFields.Item(1).isSerialNumber Then
        rbSerial2.Checked = True
        rbConstant2.Checked = False
        txLabelField2.Visible = False
        txLabelField2.Text = ""
        nbLabelField2.Text = myDDCanvas.LabelFields.Item(1).Next_SerialNumber.Value
        nbLabelField2.Visible = True
        labelFieldLabel2.Text = "Next Label"
    Else
        rbSerial2.Checked = False
        rbConstant2.Checked = True
        txLabelField2.Visible = True
        txLabelField2.Text = myDDCanvas.LabelFields.Item(1).Constant_Value
        nbLabelField2.Text = "1"
        nbLabelField2.Visible = False
        labelFieldLabel2.Text = "Value"
    End If
    If myDDCanvas.LabelFields.Item(2).isSerialNumber Then
        rbSerial3.Checked = True
        rbConstant3.Checked = False
        txLabelField3.Visible = False
        txLabelField3.Text = ""
        nbLabelField3.Text = myDDCanvas.LabelFields.Item(2).Next_SerialNumber.Value
        nbLabelField3.Visible = True
        labelFieldLabel3.Text = "Next Label"
    Else
        rbSerial3.Checked = False
        rbConstant3.Checked = True
        txLabelField3.Visible = True
        txLabelField3.Text = myDDCanvas.LabelFields.Item(2).Constant_Value
        nbLabelField3.Text = "1"
        nbLabelField3.Visible = False
        labelFieldLabel3.Text = "Value"
    End If
    If myDDCanvas.LabelFields.Item(3).isSerialNumber Then
        rbSerial4.Checked = True
        rbConstant4.Checked = False
        txLabelField4.Visible = False
        txLabelField4.Text = ""
        nbLabelField4.Text = myDDCanvas.LabelFields.Item(3).Next_SerialNumber.Value
        nbLabelField4.Visible = True
        labelFieldLabel4.Text = "Next Label"
    Else
        rbSerial4.Checked = False
        rbConstant4.Checked = True
        txLabelField4.Visible = True
        txLabelField4.Text = myDDCanvas.LabelFields.Item(3).Constant_Value
        nbLabelField4.Text = "1"
        nbLabelField4.Visible = False
        labelFieldLabel4.Text = "Value"
    End If
    If myDDCanvas.LabelFields.Item(4).isSerialNumber Then
        rbSerial5.Checked = True
        rbConstant5.Checked = False
        txLabelField5.Visible = False
        txLabelField5.Text = ""
        nbLabelField5.Text = myDDCanvas.LabelFields.Item(4).Next_SerialNumber.Value
        nbLabelField5.Visible = True
        labelFieldLabel5.Text = "Next Label"
    Else
        rbSerial5.Checked = False
        rbConstant5.Checked = True
        txLabelField5.Visible = True
        txLabelField5.Text = myDDCanvas.LabelFields.Item(4).Constant_Value
        nbLabelField5.Text = "1"
        nbLabelField5.Visible = False
        labelFieldLabel5.Text = "Value"
    End If
    If myDDCanvas.LabelFields.Item(5).isSerialNumber Then
        rbSerial6.Checked = True
        rbConstant6.Checked = False
        txLabelField6.Visible = False
        txLabelField6.Text = ""
        nbLabelField6.Text = myDDCanvas.LabelFields.Item(5).Next_SerialNumber.Value
        nbLabelField6.Visible = True
        labelFieldLabel6.Text = "Next Label"
    Else
        rbSerial6.Checked = False
        rbConstant6.Checked = True
        txLabelField6.Visible = True
        txLabelField6.Text = myDDCanvas.LabelFields.Item(5).Constant_Value
        nbLabelField6.Text = "1"
        nbLabelField6.Visible = False
        labelFieldLabel6.Text = "Value"
    End If
    If myDDCanvas.LabelFields.Item(6).isSerialNumber Then
        rbSerial7.Checked = True
        rbConstant7.Checked = False
        txLabelField7.Visible = False
        txLabelField7.Text = ""
        nbLabelField7.Text = myDDCanvas.LabelFields.Item(6).Next_SerialNumber.Value
        nbLabelField7.Visible = True
        labelFieldLabel7.Text = "Next Label"
    Else
        rbSerial7.Checked = False
        rbConstant7.Checked = True
        txLabelField7.Visible = True
        txLabelField7.Text = myDDCanvas.LabelFields.Item(6).Constant_Value
        nbLabelField7.Text = "1"
        nbLabelField7.Visible = False
        labelFieldLabel7.Text = "Value"
    End If
    If myDDCanvas.LabelFields.Item(7).isSerialNumber Then
        rbSerial8.Checked = True
        rbConstant8.Checked = False
        txLabelField8.Visible = False
        txLabelField8.Text = ""
        nbLabelField8.Text = myDDCanvas.LabelFields.Item(7).Next_SerialNumber.Value
        nbLabelField8.Visible = True
        labelFieldLabel8.Text = "Next Label"
    Else
        rbSerial8.Checked = False
        rbConstant8.Checked = True
        txLabelField8.Visible = True
        txLabelField8.Text = myDDCanvas.LabelFields.Item(7).Constant_Value
        nbLabelField8.Text = "1"
        nbLabelField8.Visible = False
        labelFieldLabel8.Text = "Value"
    End If
    If myDDCanvas.LabelFields.Item(8).isSerialNumber Then
        rbSerial9.Checked = True
        rbConstant9.Checked = False
        txLabelField9.Visible = False
        txLabelField9.Text = ""
        nbLabelField9.Text = myDDCanvas.LabelFields.Item(8).Next_SerialNumber.Value
        nbLabelField9.Visible = True
        labelFieldLabel9.Text = "Next Label"
    Else
        rbSerial9.Checked = False
        rbConstant9.Checked = True
        txLabelField9.Visible = True
        txLabelField9.Text = myDDCanvas.LabelFields.Item(8).Constant_Value
        nbLabelField9.Text = "1"
        nbLabelField9.Visible = False
        labelFieldLabel9.Text = "Value"
    End If
    If myDDCanvas.LabelFields.Item(9).isSerialNumber Then
        rbSerial10.Checked = True
        rbConstant10.Checked = False
        txLabelField10.Visible = False
        txLabelField10.Text = ""
        nbLabelField10.Text = myDDCanvas.LabelFields.Item(9).Next_SerialNumber.Value
        nbLabelField10.Visible = True
        labelFieldLabel10.Text = "Next Label"
    Else
        rbSerial10.Checked = False
        rbConstant10.Checked = True
        txLabelField10.Visible = True
        txLabelField10.Text = myDDCanvas.LabelFields.Item(9).Constant_Value
        nbLabelField10.Text = "1"
        nbLabelField10.Visible = False
        labelFieldLabel10.Text = "Value"
    End If

    ' Every caption is placed against its number box, whichever box is showing; the Load handler
    ' gives each number box the same width as txLabelField1.
    alignLabelLeftOfControl(labelFieldLabel1, nbLabelField1)
    alignLabelLeftOfControl(labelFieldLabel2, nbLabelField2)
    alignLabelLeftOfControl(labelFieldLabel3, nbLabelField3)
    alignLabelLeftOfControl(labelFieldLabel4, nbLabelField4)
    alignLabelLeftOfControl(labelFieldLabel5, nbLabelField5)
    alignLabelLeftOfControl(labelFieldLabel6, nbLabelField6)
    alignLabelLeftOfControl(labelFieldLabel7, nbLabelField7)
    alignLabelLeftOfControl(labelFieldLabel8, nbLabelField8)
    alignLabelLeftOfControl(labelFieldLabel9, nbLabelField9)
    alignLabelLeftOfControl(labelFieldLabel10, nbLabelField10)

    ' Size captions go to the left of their boxes, and the unit names set above go to the right.
    alignLabelLeftOfControl(lblWidth, txWidth)
    alignLabelLeftOfControl(lblHeight, txHeight)

    alignLabelRightOfControl(lblWidthUnits, txWidth)
    alignLabelRightOfControl(lblHeightUnits, txHeight)

    ' Cleared last so that clicks the user makes on the radios again swap the value boxes.
    skipRadioButtonCheckedEvent = False

End Sub

    ''' <summary>
    ''' Builds the controls only; myDDCanvas stays unset until the other constructor assigns it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Chains to New() first, so the designer controls exist before ReInitializePropertyPageValues
    ''' fills them. Any error while loading, such as a canvas with fewer than ten fields, jumps to
    ''' errlabel. The form is then left partly filled, and the failure is reported through errorOut
    ''' under this method's name.
    ''' </summary>
    Public Sub New(ByRef srcControl As DDCanvas)
        Me.New()

        On Error GoTo errlabel

        myDDCanvas = srcControl
        ReInitializePropertyPageValues(False)

' Keeps the normal path from falling through into the error handler below.
Exit Sub
errlabel:
        errorOut("frmDDCanvas:New", False, True, 0, Nothing)

    End Sub

    Private Sub frmResize(ByVal sender As Object, ByVal e As System.EventArgs)

        On Error GoTo errlabel

Exit Sub
errlabel:
        errorOut("frmDDCanvas:frmResize", False, True, 0, Nothing)

    End Sub

    ''' <summary>
    ''' butApply_Click has its own On Error handler and returns normally even when applying fails
    ''' part way, so Close runs in either case.
    ''' </summary>
    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
        On Error GoTo errlabel

        butApply_Click(sender, e)
        Me.Close()

Exit Sub
errlabel:
        errorOut("frmDDCanvas:butOK_Click", False, True, 0, Nothing)

    End Sub

    ''' <summary>
    ''' Writes all edits back to the canvas. A bad size only skips the size. For example, width
    ''' "2.5" and height "0" pass IsNumeric, but CSng("0") &gt; 0 is False, so the message shows,
    ''' the size stays as it was, and colour, names and field values are still applied.
    ''' </summary>
    Protected Overridable Sub butApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butApply.Click
        On Error GoTo errlabel

        Me.Cursor = Cursors.WaitCursor

        If IsNumeric(txWidth.Text) And IsNumeric(txHeight.Text) Then
            If CSng(txWidth.Text) > 0 And CSng(txHeight.Text) > 0 Then
                ' UnitsToPoints mirrors the PointsToUnits call used on load, so the size is stored
                ' back in points.
                myDDCanvas.componentSize = New exactSize(myDDCanvas.UnitsToPoints(CSng(txWidth.Text)), myDDCanvas.UnitsToPoints(CSng(txHeight.Text)))
            Else
                MsgBox("Error: Bad input for either Width or Height value: Size not changed")
            End If
        Else
            MsgBox("Error: Bad input for either Width or Height value: Size not changed")
        End If

        ' The only place the chosen colour reaches the canvas.
        myDDCanvas.labelColor = tmpColor

        Dim idx As Integer
        ' namesArray holds one entry per field from the last load, so positions match LabelFields
        ' item for item.
        For idx = 0 To namesArray.Count - 1
            myDDCanvas.LabelFields.Item(idx).fieldName = namesArray(idx)
        Next
        ' For each field, the serial flag comes from its serial radio, and only the value for the
        ' active mode is written. The other stored value stays as it was on the canvas. In serial
        ' mode the text of the number box is handed to the precisionNumber constructor.
        myDDCanvas.LabelFields.Item(0).isSerialNumber = rbSerial1.Checked
        If rbSerial1.Checked Then
            myDDCanvas.LabelFields.Item(0).Next_SerialNumber = New precisionNumber(nbLabelField1.Text)
        Else
            myDDCanvas.LabelFields.Item(0).Constant_Value = txLabelField1.Text
        End If
        myDDCanvas.LabelFields.Item(1).isSerialNumber = rbSerial2.Checked
        If rbSerial2.Checked Then
            myDDCanvas.LabelFields.Item(1).Next_SerialNumber = New precisionNumber(nbLabelField2.Text)
        Else
            myDDCanvas.LabelFields.Item(1).Constant_Value = txLabelField2.Text
        End If
        myDDCanvas.LabelFields.Item(2).isSerialNumber = rbSerial3.Checked
        If rbSerial3.Checked Then
            myDDCanvas.LabelFields.Item(2).Next_SerialNumber = New precisionNumber(nbLabelField3.Text)
        Else
            myDDCanvas.LabelFields.Item(2).Constant_Value = txLabelField3.Text
        End If
        myDDCanvas.LabelFields.Item(3).isSerialNumber = rbSerial4.Checked
        If rbSerial4.Checked Then
            myDDCanvas.LabelFields.Item(3).Next_SerialNumber = New precisionNumber(nbLabelField4.Text)
        Else
            myDDCanvas.LabelFields.Item(3).Constant_Value = txLabelField4.Text
        End If
        myDDCanvas.LabelFields.Item(4).isSerialNumber = rbSerial5.Checked
        If rbSerial5.Checked Then
            myDDCanvas.LabelFields.Item(4).Next_SerialNumber = New precisionNumber(nbLabelField5.Text)
        Else
            myDDCanvas.LabelFields.Item(4).Constant_Value = txLabelField5.Text
        End If
        myDDCanvas.LabelFields.Item(5).isSerialNumber = rbSerial6.Checked
        If rbSerial6.Checked Then
            myDDCanvas.LabelFields.Item(5).Next_SerialNumber = New precisionNumber(nbLabelField6.Text)
        Else
            myDDCanvas.LabelFields.Item(5).Constant_Value = txLabelField6.Text
        End If
        myDDCanvas.LabelFields.Item(6).isSerialNumber = rbSerial7.Checked
        If rbSerial7.Checked Then
            myDDCanvas.LabelFields.Item(6).Next_SerialNumber = New precisionNumber(nbLabelField7.Text)
        Else
            myDDCanvas.LabelFields.Item(6).Constant_Value = txLabelField7.Text
        End If
        myDDCanvas.LabelFields.Item(7).isSerialNumber = rbSerial8.Checked
        If rbSerial8.Checked Then
            myDDCanvas.LabelFields.Item(7).Next_SerialNumber = New precisionNumber(nbLabelField8.Text)
        Else
            myDDCanvas.LabelFields.Item(7).Constant_Value = txLabelField8.Text
        End If
        myDDCanvas.LabelFields.Item(8).isSerialNumber = rbSerial9.Checked
        If rbSerial9.Checked Then
            myDDCanvas.LabelFields.Item(8).Next_SerialNumber = New precisionNumber(nbLabelField9.Text)
        Else
            myDDCanvas.LabelFields.Item(8).Constant_Value = txLabelField9.Text
        End If
        myDDCanvas.LabelFields.Item(9).isSerialNumber = rbSerial10.Checked
        If rbSerial10.Checked Then
            myDDCanvas.LabelFields.Item(9).Next_SerialNumber = New precisionNumber(nbLabelField10.Text)
        Else
            myDDCanvas.LabelFields.Item(9).Constant_Value = txLabelField10.Text
        End If

        ' Order matters: settings are validated first, metaFileValid is cleared before
        ' updateBackground runs, and Refresh repaints only after the background has been updated
        ' from the new values.
        myDDCanvas.validateSettings(False)
        myDDCanvas.metaFileValid = False
        myDDCanvas.updateBackground(True, False)
        myDDCanvas.Refresh()

        Me.Cursor = Cursors.Default

Exit Sub
errlabel:
        errorOut("frmDDCanvas:butApply_Click", False, True, 0, Nothing)

    End Sub

    ''' <summary>
    ''' Closes without writing anything; the pending namesArray and tmpColor edits are replaced by
    ''' canvas values the next time the form is shown.
    ''' </summary>
    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        On Error GoTo errlabel

        Me.Close()

Exit Sub
errlabel:
        errorOut("frmDDCanvas:butCancel_Click", False, True, 0, Nothing)

    End Sub

    ''' <summary>
    ''' The dialog opens on the working colour; any result other than Cancel replaces tmpColor, and
    ''' the canvas itself changes only on Apply.
    ''' </summary>
    Private Sub butLabelColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butLabelColor.Click

        On Error GoTo errlabel

        ColorDialog1.Color = tmpColor
        If ColorDialog1.ShowDialog(Me) <> System.Windows.Forms.DialogResult.Cancel Then
            tmpColor = ColorDialog1.Color
        End If

Exit Sub
errlabel:
        errorOut("frmDDCanvas:butLabelColor_Click", False, True, 0, Nothing)

    End Sub

    ''' <summary>
    ''' Opens the label stock dialog of the owning component in inches, then reads the canvas size
    ''' back into the width and height boxes. No other control is reloaded, and there is no error
    ''' handler here.
    ''' </summary>
    Private Sub butChangeLabelSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butChangeLabelSize.Click

        myDDCanvas.OwnerLabelComponent.PrintingLayout.LabelStockDefinition.ShowDialog(False, supportedUnits.inch, "")

	txHeight.Text = myDDCanvas.PointsToUnits(myDDCanvas.componentHeight)
	txWidth.Text = myDDCanvas.PointsToUnits(myDDCanvas.componentWidth)

    End Sub

    ''' <summary>
    ''' Runs each time the form is shown, not when it is hidden, so every show starts from the
    ''' canvas's current values rather than from unapplied edits.
    ''' </summary>
    Private Sub frmDDCanvas_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Me.Visible Then
            ReInitializePropertyPageValues(True)
        End If
    End Sub

    ''' <summary>
    ''' Gives every number box the width of the first text box, so a field keeps the same width
    ''' whichever of its two boxes is showing.
    ''' </summary>
    Private Sub frmDDCanvas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        nbLabelField1.Width = txLabelField1.Width
        nbLabelField2.Width = txLabelField1.Width
        nbLabelField3.Width = txLabelField1.Width
        nbLabelField4.Width = txLabelField1.Width
        nbLabelField5.Width = txLabelField1.Width
        nbLabelField6.Width = txLabelField1.Width
        nbLabelField7.Width = txLabelField1.Width
        nbLabelField8.Width = txLabelField1.Width
        nbLabelField9.Width = txLabelField1.Width
        nbLabelField10.Width = txLabelField1.Width

    End Sub

    ''' <summary>
    ''' Both radios of field 1 raise this handler. It does nothing while loading, and otherwise
    ''' picks the layout by which radio raised the event: the constant radio shows the text box,
    ''' anything else shows the number box.
    ''' </summary>
    Private Sub rb1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSerial1.CheckedChanged, rbConstant1.CheckedChanged
        If skipRadioButtonCheckedEvent Then Exit Sub

        If sender Is rbConstant1 Then
            nbLabelField1.Visible = False
            txLabelField1.Visible = True
            labelFieldLabel1.Text = "Value"
        Else
            nbLabelField1.Visible = True
            txLabelField1.Visible = False
            labelFieldLabel1.Text = "Next Number"
        End If

        alignLabelLeftOfControl(labelFieldLabel1, txLabelField1)
    End Sub
    ''' <summary>
    ''' Field 2 counterpart of rb1_CheckedChanged; the handlers for fields 3 to 10 below repeat it
    ''' with their own numbered controls.
    ''' </summary>
    Private Sub rb2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSerial2.CheckedChanged, rbConstant2.CheckedChanged
        If skipRadioButtonCheckedEvent Then Exit Sub

        If sender Is rbConstant2 Then
            nbLabelField2.Visible = False
            txLabelField2.Visible = True
            labelFieldLabel2.Text = "Value"
        Else
            nbLabelField2.Visible = True
            txLabelField2.Visible = False
            labelFieldLabel2.Text = "Next Number"
        End If

        alignLabelLeftOfControl(labelFieldLabel2, txLabelField2)

    End Sub
    Private Sub rb3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSerial3.CheckedChanged, rbConstant3.CheckedChanged
        If skipRadioButtonCheckedEvent Then Exit Sub

        If sender Is rbConstant3 Then
            nbLabelField3.Visible = False
            txLabelField3.Visible = True
            labelFieldLabel3.Text = "Value"
        Else
            nbLabelField3.Visible = True
            txLabelField3.Visible = False
            labelFieldLabel3.Text = "Next Number"
        End If

        alignLabelLeftOfControl(labelFieldLabel3, txLabelField3)

    End Sub
    Private Sub rb4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSerial4.CheckedChanged, rbConstant4.CheckedChanged
        If skipRadioButtonCheckedEvent Then Exit Sub

        If sender Is rbConstant4 Then
            nbLabelField4.Visible = False
            txLabelField4.Visible = True
            labelFieldLabel4.Text = "Value"
        Else
            nbLabelField4.Visible = True
            txLabelField4.Visible = False
            labelFieldLabel4.Text = "Next Number"
        End If

        alignLabelLeftOfControl(labelFieldLabel4, txLabelField4)
    End Sub
    Private Sub rb5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSerial5.CheckedChanged, rbConstant5.CheckedChanged
        If skipRadioButtonCheckedEvent Then Exit Sub

        If sender Is rbConstant5 Then
            nbLabelField5.Visible = False
            txLabelField5.Visible = True
            labelFieldLabel5.Text = "Value"
        Else
            nbLabelField5.Visible = True
            txLabelField5.Visible = False
            labelFieldLabel5.Text = "Next Number"
        End If

        alignLabelLeftOfControl(labelFieldLabel5, txLabelField5)
    End Sub
    Private Sub rb6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSerial6.CheckedChanged, rbConstant6.CheckedChanged
        If skipRadioButtonCheckedEvent Then Exit Sub

        If sender Is rbConstant6 Then
            nbLabelField6.Visible = False
            txLabelField6.Visible = True
            labelFieldLabel6.Text = "Value"
        Else
            nbLabelField6.Visible = True
            txLabelField6.Visible = False
            labelFieldLabel6.Text = "Next Number"
        End If

        alignLabelLeftOfControl(labelFieldLabel6, txLabelField6)
    End Sub
    Private Sub rb7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSerial7.CheckedChanged, rbConstant7.CheckedChanged
        If skipRadioButtonCheckedEvent Then Exit Sub

        If sender Is rbConstant7 Then
            nbLabelField7.Visible = False
            txLabelField7.Visible = True
            labelFieldLabel7.Text = "Value"
        Else
            nbLabelField7.Visible = True
            txLabelField7.Visible = False
            labelFieldLabel7.Text = "Next Number"
        End If

        alignLabelLeftOfControl(labelFieldLabel7, txLabelField7)
    End Sub
    Private Sub rb8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSerial8.CheckedChanged, rbConstant8.CheckedChanged
        If skipRadioButtonCheckedEvent Then Exit Sub

        If sender Is rbConstant8 Then
            nbLabelField8.Visible = False
            txLabelField8.Visible = True
            labelFieldLabel8.Text = "Value"
        Else
            nbLabelField8.Visible = True
            txLabelField8.Visible = False
            labelFieldLabel8.Text = "Next Number"
        End If

        alignLabelLeftOfControl(labelFieldLabel8, txLabelField8)
    End Sub
    Private Sub rb9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSerial9.CheckedChanged, rbConstant9.CheckedChanged
        If skipRadioButtonCheckedEvent Then Exit Sub

        If sender Is rbConstant9 Then
            nbLabelField9.Visible = False
            txLabelField9.Visible = True
            labelFieldLabel9.Text = "Value"
        Else
            nbLabelField9.Visible = True
            txLabelField9.Visible = False
            labelFieldLabel9.Text = "Next Number"
        End If

        alignLabelLeftOfControl(labelFieldLabel9, txLabelField9)
    End Sub
    Private Sub rb10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSerial10.CheckedChanged, rbConstant10.CheckedChanged
        If skipRadioButtonCheckedEvent Then Exit Sub

        If sender Is rbConstant10 Then
            nbLabelField10.Visible = False
            txLabelField10.Visible = True
            labelFieldLabel10.Text = "Value"
        Else
            nbLabelField10.Visible = True
            txLabelField10.Visible = False
            labelFieldLabel10.Text = "Next Number"
        End If

        alignLabelLeftOfControl(labelFieldLabel10, txLabelField10)

    End Sub

  	''' <summary>
  	''' i is zero based, and titles show i + 1. An empty name or the default "LabelField" &amp; (i +
  	''' 1) counts as unnamed; for i = 2 the default is "LabelField3", since + binds tighter than
  	''' &amp;. Unnamed gives title "LabelField(3)" with link "Name Field". For name "Lot" the title
  	''' becomes "LabelField(3) = LabelField(Lot)" with link "Rename Field".
  	''' </summary>
  	Private Sub updateAGroupBoxName(ByVal i As Integer, ByVal fieldName As String)

    Dim NewText As String = ""
    Dim LinkText As String = "Name Field"

    If Not fieldName = "" And Not fieldName = "LabelField" & i + 1 Then
        NewText = " = LabelField(" & fieldName & ")"
        LinkText = "Rename Field"
    End If

    ' An index outside 0 to 9 matches no case, and nothing changes.
    Select Case i
        Case 0
            GroupBox1.Text = "LabelField(" & i + 1 & ")" & NewText
            llRenameField1.Text = LinkText
        Case 1
            GroupBox2.Text = "LabelField(" & i + 1 & ")" & NewText
            llRenameField2.Text = LinkText
        Case 2
            GroupBox3.Text = "LabelField(" & i + 1 & ")" & NewText
            llRenameField3.Text = LinkText
        Case 3
            GroupBox4.Text = "LabelField(" & i + 1 & ")" & NewText
            llRenameField4.Text = LinkText
        Case 4
            GroupBox5.Text = "LabelField(" & i + 1 & ")" & NewText
            llRenameField5.Text = LinkText
        Case 5
            GroupBox6.Text = "LabelField(" & i + 1 & ")" & NewText
            llRenameField6.Text = LinkText
        Case 6
            GroupBox7.Text = "LabelField(" & i + 1 & ")" & NewText
            llRenameField7.Text = LinkText
        Case 7
            GroupBox8.Text = "LabelField(" & i + 1 & ")" & NewText
            llRenameField8.Text = LinkText
        Case 8
            GroupBox9.Text = "LabelField(" & i + 1 & ")" & NewText
            llRenameField9.Text = LinkText
        Case 9
            GroupBox10.Text = "LabelField(" & i + 1 & ")" & NewText
            llRenameField10.Text = LinkText
    End Select

    End Sub

    ''' <summary>
    ''' Titles come from the names stored on the canvas; any field past the tenth falls outside the
    ''' Select in updateAGroupBoxName and is skipped.
    ''' </summary>
    Private Sub initializeAllGroupBoxNames()
        Dim idx As Integer
        For idx = 0 To myDDCanvas.LabelFields.FieldCount - 1
            updateAGroupBoxName(idx, myDDCanvas.LabelFields.Item(idx).fieldName)
        Next
    End Sub

    ''' <summary>
    ''' One handler serves all ten rename links and maps the sender to a zero-based field index. If
    ''' no link matches, a message shows and the index stays 0, so the prompt still opens for field
    ''' 1.
    ''' </summary>
    Private Sub llRenameField1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llRenameField1.LinkClicked, llRenameField2.LinkClicked, llRenameField3.LinkClicked, llRenameField4.LinkClicked, llRenameField5.LinkClicked, llRenameField6.LinkClicked, llRenameField7.LinkClicked, llRenameField8.LinkClicked, llRenameField9.LinkClicked, llRenameField10.LinkClicked

        Dim indexed_field_idx As Integer = 0
        If sender Is llRenameField1 Then
            indexed_field_idx = 0
        ElseIf sender Is llRenameField2 Then
            indexed_field_idx = 1
        ElseIf sender Is llRenameField3 Then
            indexed_field_idx = 2
        ElseIf sender Is llRenameField4 Then
            indexed_field_idx = 3
        ElseIf sender Is llRenameField5 Then
            indexed_field_idx = 4
        ElseIf sender Is llRenameField6 Then
            indexed_field_idx = 5
        ElseIf sender Is llRenameField7 Then
            indexed_field_idx = 6
        ElseIf sender Is llRenameField8 Then
            indexed_field_idx = 7
        ElseIf sender Is llRenameField9 Then
            indexed_field_idx = 8
        ElseIf sender Is llRenameField10 Then
            indexed_field_idx = 9
        Else
            MsgBox("Unhandeled Sender Type -- Should be impossible")
        End If

        ' The default text is the name stored on the canvas, not any pending name in namesArray. A
        ' cancelled InputBox returns "", which the check below treats as no change.
        Dim NewName As String = InputBox("Please provide a name for FieldName(" & indexed_field_idx + 1 & ").", "FieldName Renaming", myDDCanvas.LabelFields.Item(indexed_field_idx).fieldName)
        NewName = Trim(NewName)
        If NewName = "" Then Exit Sub

        ' StrComp with CompareMethod.Text compares without regard to case, and the loop keeps the
        ' last match found. Example: renaming field 3 to "lot" while field 1 is "Lot" gives
        ' found_idx = 0, which is not 2, so the name is refused.
        Dim found_idx As Integer = -1
        Dim idx As Integer
        For idx = 0 To namesArray.Count - 1
            If StrComp(namesArray(idx), NewName, CompareMethod.Text) = 0 Then
                found_idx = idx
            End If
        Next

        If found_idx <> -1 And found_idx <> indexed_field_idx Then
            MsgBox("The name '" & NewName & "' is already in use by LabelField(" & found_idx + 1 & ").")
            Exit Sub
        End If

        ' After the guard above, this condition holds on every path that reaches it. A field may
        ' keep its own name with different casing, since then found_idx equals its own index. Only
        ' namesArray and the title change now; the canvas gets the name on Apply.
        If found_idx = -1 Or found_idx = indexed_field_idx Then
            namesArray(indexed_field_idx) = NewName
            updateAGroupBoxName(indexed_field_idx, NewName)
        End If

    End Sub

End Class
