''' <summary>
''' Property dialog of an element with a value (DDLinkedSubComponent): the Value tab edits the
''' element's first LinkedDataValue, read by DDLinkedSubComponent.Value as a standard text, a
''' number incremented from label to label, a formula or a cell of a linked data set, with a
''' prefix and suffix around it.
''' </summary>
Partial Public Class frmDDLinkedSubComponent

    Private Const VT_STANDARD As String = "Standard"
    Private Const VT_INCREMENTED As String = "Incremented"
    Private Const VT_FORMULA As String = "Formula"
    Private Const VT_LINKED As String = "Linked"

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Sub New(ByVal srcControl As DDSubComponent)
        ' Builds the controls first, because ReInitializePropertyPageValues writes to them.
        Me.New()

        On Error GoTo errlabel

        myDDSubComponent = srcControl
        ReInitializePropertyPageValues(True)

        Exit Sub
errlabel:
        errorOut("frmDDLinkedSubComponent:New", False, True, 0, Nothing)
    End Sub

    Public Overrides Sub ReInitializePropertyPageValues(ByVal ParentPagesToo As Boolean)
        If ParentPagesToo Then MyBase.ReInitializePropertyPageValues(ParentPagesToo)

        On Error GoTo errlabel

        Dim dd As DDLinkedSubComponent = CType(myDDSubComponent, DDLinkedSubComponent)
        Dim canvas As DDCanvas = dd.getCanvas
        fillTableNames(canvas)

        With dd.LinkedDataValues(1)
            tx_SV_StandardValue.Text = .mStandardValue
            nb_fv_StartValue.Value = .mFormulaValueStart
            nbStepValue.Value = .mFormulaValueStep
            If Not canvas Is Nothing Then FormulaControl1.setCanvas = canvas
            FormulaControl1.formula = .mFormulaValue

            chFullLinkedCell.Checked = .mLinkedValueFullCell
            nudSourceColumn.Value = Math.Min(Math.Max(.mLinkedValueColumn, nudSourceColumn.Minimum), nudSourceColumn.Maximum)
            nudStartIndex.Value = Math.Min(Math.Max(.mLinkedValueStart, nudStartIndex.Minimum), nudStartIndex.Maximum)
            nudLength.Value = Math.Min(Math.Max(.mLinkedValueLength, nudLength.Minimum), nudLength.Maximum)
            For i As Integer = 0 To cmboTableName.Items.Count - 1
                If CType(cmboTableName.Items(i), LinkedDataItem).key = .tableKey Then cmboTableName.SelectedIndex = i
            Next

            txPrefix.Text = .mAppendPrefix
            txSuffix.Text = .mAppendSuffix

            Select Case .valueType
                Case linkedValueTypes.incremented
                    cmboValueType.SelectedItem = VT_INCREMENTED
                Case linkedValueTypes.formula
                    cmboValueType.SelectedItem = VT_FORMULA
                Case linkedValueTypes.linked
                    cmboValueType.SelectedItem = VT_LINKED
                Case Else
                    cmboValueType.SelectedItem = VT_STANDARD
            End Select
        End With
        showValueType()
        If Not canvas Is Nothing And dd.LinkedDataValues(1).valueType = linkedValueTypes.formula Then txValue.Text = dd.Value(1)

        Exit Sub
errlabel:
        errorOut("frmDDLinkedSubComponent:ReInitializePropertyPageValues", False, True, 0, Nothing)
    End Sub

    Protected Overrides Sub applyAll()
        On Error GoTo errlabel

        ' The value goes first, so the base class sizes the element with it.
        applyDDLinkedSubComponentHelper(CType(myDDSubComponent, DDLinkedSubComponent))
        MyBase.applyAll()

        Exit Sub
errlabel:
        errorOut("frmDDLinkedSubComponent:applyAll", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Writes the Value tab into the first LinkedDataValue of d. Every kind of value is kept, so
    ''' switching the kind back later finds the others as they were; the kind picked decides which
    ''' one the element shows. Linked needs a data set picked, or the value stays as it was.
    ''' </summary>
    Protected Sub applyDDLinkedSubComponentHelper(ByVal d As DDLinkedSubComponent)
        With d.LinkedDataValues(1)
            .mStandardValue = tx_SV_StandardValue.Text
            .mFormulaValueStart = nb_fv_StartValue.Value
            .mFormulaValueStep = nbStepValue.Value
            .mFormulaValue = FormulaControl1.formula
            .mAppendPrefix = txPrefix.Text
            .mAppendSuffix = txSuffix.Text

            .mLinkedValueFullCell = chFullLinkedCell.Checked
            .mLinkedValueColumn = CInt(nudSourceColumn.Value)
            .mLinkedValueStart = CInt(nudStartIndex.Value)
            .mLinkedValueLength = CInt(nudLength.Value)
            If cmboTableName.SelectedIndex <> -1 Then .tableKey = CType(cmboTableName.SelectedItem, LinkedDataItem).key

            Select Case CStr(cmboValueType.SelectedItem)
                Case VT_INCREMENTED
                    .valueType = linkedValueTypes.incremented
                Case VT_FORMULA
                    .valueType = linkedValueTypes.formula
                Case VT_LINKED
                    If cmboTableName.SelectedIndex <> -1 Then .valueType = linkedValueTypes.linked
                Case Else
                    .valueType = linkedValueTypes.standard
            End Select
            .forceReloadValue = True
        End With
        d.metaFileValid = False
    End Sub

#Region "Value tab"
    ''' <summary>
    ''' A data set in the list: its friendly name shown, its key stored.
    ''' </summary>
    Private Class LinkedDataItem
        Public key As String
        Public name As String
        Public Overrides Function ToString() As String
            Return name
        End Function
    End Class

    ''' <summary>
    ''' Lists the canvas' data sets that hold a table; the empty set a new label starts with is
    ''' left out.
    ''' </summary>
    Private Sub fillTableNames(ByVal canvas As DDCanvas)
        cmboTableName.Items.Clear()
        If canvas Is Nothing OrElse canvas.ExternalDataSet Is Nothing Then Exit Sub
        With canvas.ExternalDataSet
            For i As Integer = 1 To .AllLinkedData.Count
                Dim ld As LinkedData = .LinkedData(i)
                If Not ld.linkedDataTable Is Nothing Then
                    cmboTableName.Items.Add(New LinkedDataItem With {.key = ld.LinkedDataID, .name = ld.FriendlyName})
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Shows the group of the value kind picked; the data set list only for a linked value.
    ''' </summary>
    Private Sub showValueType()
        Dim kind As String = CStr(cmboValueType.SelectedItem)
        gbStandardValue.Visible = (kind = VT_STANDARD Or kind Is Nothing)
        gbIncrementedValue.Visible = (kind = VT_INCREMENTED)
        gbformulaValue.Visible = (kind = VT_FORMULA)
        gbLinkedValue.Visible = (kind = VT_LINKED)
        lblTableName.Visible = (kind = VT_LINKED)
        cmboTableName.Visible = (kind = VT_LINKED)
    End Sub

    Private Sub cmboValueType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmboValueType.SelectedIndexChanged
        showValueType()
    End Sub

    ''' <summary>
    ''' Shows the picked data set in the grid and the part of the cell the settings take from the
    ''' current label's row.
    ''' </summary>
    Private Sub showLinkedExample(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmboTableName.SelectedIndexChanged, nudSourceColumn.ValueChanged, nudStartIndex.ValueChanged, nudLength.ValueChanged, chFullLinkedCell.CheckedChanged
        nudStartIndex.Enabled = Not chFullLinkedCell.Checked
        nudLength.Enabled = Not chFullLinkedCell.Checked
        txExample.Text = ""
        If cmboTableName.SelectedIndex = -1 Or myDDSubComponent Is Nothing Then Exit Sub
        Try
            Dim table As DataTable = myDDSubComponent.getCanvas.ExternalData(CType(cmboTableName.SelectedItem, LinkedDataItem).key).linkedDataTable
            If Not DataGrid1.DataSource Is table Then DataGrid1.DataSource = table
            If table.Rows.Count = 0 Or nudSourceColumn.Value >= table.Columns.Count Then Exit Sub
            Dim row As Integer = Math.Min(myDDSubComponent.getCanvas.currentLabelNumber, table.Rows.Count) - 1
            Dim cell As String = CStr(table.Rows(row).Item(CInt(nudSourceColumn.Value)))
            If chFullLinkedCell.Checked Then
                txExample.Text = cell
            Else
                txExample.Text = Mid(cell, CInt(nudStartIndex.Value), CInt(nudLength.Value))
            End If
        Catch
            ' A cell that is not text (a picture, a null) shows no example.
        End Try
    End Sub

    Private Sub DataGrid1_CurrentCellChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGrid1.CurrentCellChanged
        If DataGrid1.CurrentCell.ColumnNumber >= 0 Then nudSourceColumn.Value = Math.Min(DataGrid1.CurrentCell.ColumnNumber, nudSourceColumn.Maximum)
    End Sub

    Private Sub lblFullLinkedCell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblFullLinkedCell.Click
        chFullLinkedCell.Checked = Not chFullLinkedCell.Checked
    End Sub

    ''' <summary>
    ''' Shows what the formula gives on the current label.
    ''' </summary>
    Private Sub FormulaControl1_NewForumulaSubmitted(ByVal sender As FormulaControl) Handles FormulaControl1.NewForumulaSubmitted
        If myDDSubComponent Is Nothing OrElse myDDSubComponent.getCanvas Is Nothing Then Exit Sub
        txValue.Text = FormulaControl1.resolveValue(myDDSubComponent.getCanvas.currentLabelNumber, False)
    End Sub
#End Region

End Class
