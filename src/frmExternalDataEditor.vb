''' <summary>
''' Edits the DataTable of one LinkedData in a grid, working on that table in place, and keeps a
''' copy taken at open so that Cancel, Escape or a "No" on close can put the columns and rows back.
''' OK, or "Yes" on close, accepts the changes and broadcasts them through the LinkedData. A
''' right-click on a column or row header stores the grid's hit-test result in hti, and the context
''' menu handlers then act on that column or row. OK, Cancel and Escape set OKorCancelPressed first,
''' so the Closing handler asks about saving only when the form is closed some other way. The form
''' must be an MDI child of frmMidaDexMain, because Load and Closing both cast MdiParent to that
''' type.
''' </summary>
Public Class frmExternalDataEditor
	Dim mLinkedData As LinkedData
	''' <summary>
	''' Set only when the constructor had to make the table; Cancel then discards that table instead
	''' of restoring the copy.
	''' </summary>
	Dim createdAInternalTable As Boolean

    ''' <summary>
    ''' With no document, the editor works on an embedded table of a data set of its own.
    ''' </summary>
    Public Sub New()
        Me.New((New LinkedDataSet).LinkedData(1))
    End Sub

    ''' <summary>
    ''' Edits the table of the linked data; one that has no table yet gets a new embedded table,
    ''' which Cancel drops again.
    ''' </summary>
    Public Sub New(ByVal data As LinkedData)
        InitializeComponent()
        mLinkedData = data
        If data.linkedDataTable Is Nothing Then
            data.makeInternalDataTable()
            createdAInternalTable = True
        End If
        ' editedTable is the linked data's own table, so grid edits change it directly; the copy
        ' must be taken here, before any edit, for rejectChanges to restore the opening state.
        editedTable = data.linkedDataTable
        originalTable = editedTable.Copy()
        DataGrid1.DataSource = editedTable
        Text = data.FriendlyName
        fixColumnsWidths()
    End Sub

    Private Sub butAddColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAddColumn.Click
        On Error GoTo Err_
        If DataGrid1.ReadOnly Then
            Exit Sub
        End If
        ' The width is computed for the count after the add, so the new column already gets the
        ' shared width. Example: grid 640 wide, row header 40, 2 columns: 600 \ 3 = 200.
        fixColumnsWidths(editedTable.Columns.Count + 1)
        ' An empty name lets the column collection assign its own default column name.
        editedTable.Columns.Add(New DataColumn(""))
        Exit Sub
Err_:
        Debugger.errorOut("frmExternalDataEditor:butAddColumn_Click", False, True, 0, Nothing)
    End Sub

    Private Sub butRemoveColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butRemoveColumn.Click
        On Error GoTo Err_
        If DataGrid1.ReadOnly Then
            Exit Sub
        End If
        ' With no columns nothing is removed, but the widths are still recomputed.
        If editedTable.Columns.Count > 0 Then
            editedTable.Columns.RemoveAt(editedTable.Columns.Count - 1)
        End If
        ' When the last column is gone this passes 0, which fixColumnsWidths treats as "use the
        ' current count" and then raises to 1.
        fixColumnsWidths(editedTable.Columns.Count)
        Exit Sub
Err_:
        Debugger.errorOut("frmExternalDataEditor:butRemoveColumn_Click", False, True, 0, Nothing)
    End Sub

    Dim editedTable As DataTable
    ''' <summary>
    ''' The table as it was opened; rejectChanges puts back its columns and rows.
    ''' </summary>
    Dim originalTable As DataTable
    Dim OKorCancelPressed As Boolean
    Dim eDataSet As LinkedDataSet
    Dim id As Integer
    ''' <summary>
    ''' Only records the data set and index; rejectChanges later removes that entry, so this must be
    ''' called before the form is cancelled for the removal to happen.
    ''' </summary>
    Public Sub RemoveIfCanceled(ByRef dataSetToRemoveFrom As LinkedDataSet, ByVal indexOfTable As Integer)
        eDataSet = dataSetToRemoveFrom
        id = indexOfTable
    End Sub
    Private Sub rejectChanges()
        ' The copy taken at open puts back the rows and also the columns, which RejectChanges
        ' would leave as they are.
        editedTable.Reset()
        editedTable.Merge(originalTable)
        If eDataSet IsNot Nothing Then eDataSet.Remove(id, False)
    End Sub
    Private Sub saveChanges()
        ' Marks every row as unchanged; originalTable is not refreshed, so it still holds the
        ' opening state.
        editedTable.AcceptChanges()
        If mLinkedData IsNot Nothing Then mLinkedData.broadcastChanges()
    End Sub
    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        On Error GoTo Err_
        OKorCancelPressed = True
        ' A table made by the constructor is thrown away rather than restored, and rejectChanges
        ' is not called, so no recorded data set entry is removed on this path.
        If createdAInternalTable Then
            mLinkedData.linkedDataTable.Dispose()
            mLinkedData.linkedDataTable = Nothing
            Me.Close()
            Exit Sub
        End If

        ' With OK hidden, Cancel just closes and leaves the table as it is.
        If Not butOK.Visible Then
            Me.Close()
            Exit Sub
        End If

        rejectChanges()


        Me.Close()
        Exit Sub
Err_:
        Debugger.errorOut("frmExternalDataEditor:butCancel_Click", False, True, 0, Nothing)
    End Sub

    Private Sub butExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butExport.Click
        On Error GoTo Err_
        SaveFileDialog1.Filter = "MidaDexDataFile(*.idf)|*.idf"
        SaveFileDialog1.FileName = "Datafile1.idf"
        If SaveFileDialog1.ShowDialog(Me.ParentForm) = System.Windows.Forms.DialogResult.OK Then
            Me.Cursor = Cursors.WaitCursor
            saveToFile(SaveFileDialog1.FileName)
            ' saveToFile traps its own errors, so the cursor is reset even when the write fails.
            Me.Cursor = Cursors.Default
        End If
        Exit Sub
Err_:
        Debugger.errorOut("frmExternalDataEditor:butExport_Click", False, True, 0, Nothing)
    End Sub
    Private Sub saveToFile(ByVal filename As String)
        On Error GoTo Err_
        ' Writes the whole DataSet that holds editedTable, not just this table.
        editedTable.DataSet.WriteXml(filename)
        Exit Sub
Err_:
        Debugger.errorOut("frmExternalDataEditor:saveToFile", False, True, 0, Nothing)
    End Sub
    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
        On Error GoTo Err_
        ' Set before saving so that the Closing handler does not prompt a second time.
        OKorCancelPressed = True
        saveChanges()
        Me.Close()
        Exit Sub
Err_:
        Debugger.errorOut("frmExternalDataEditor:butOK_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miCol_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miCol_Delete.Click
        On Error GoTo Err_
        If DataGrid1.ReadOnly Then
            Exit Sub
        End If
        If editedTable.Columns.Count > 0 Then
            ' hti.Column comes from the last right-click on a column header, which is what opened
            ' this menu.
            editedTable.Columns.RemoveAt(hti.Column)
        End If
        fixColumnsWidths()
        Exit Sub
Err_:
        Debugger.errorOut("frmExternalDataEditor:miCol_Delete_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miCol_Rename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miCol_Rename.Click
        On Error GoTo Err_
        If DataGrid1.ReadOnly Then
            Exit Sub
        End If
        If editedTable.Columns.Count > 0 Then
            Dim res As String
            res = InputBox("Please Provide a new Column Name")
            ' A blank or whitespace-only answer, which is also what InputBox returns on its Cancel
            ' button, leaves the name unchanged.
            If Not Trim(res) = "" Then
                ' A new name that differs only in case first moves the column to a temporary name,
                ' so the final assignment is a real change. Example: "Age" to "AGE" goes "Agex",
                ' then "AGE".
                If UCase(res) = UCase(editedTable.Columns.Item(hti.Column).ColumnName) Then
                    editedTable.Columns.Item(hti.Column).ColumnName = editedTable.Columns.Item(hti.Column).ColumnName & "x"
                End If
                editedTable.Columns.Item(hti.Column).ColumnName = res
            End If
        End If
        Exit Sub
Err_:
        Debugger.errorOut("frmExternalDataEditor:miCol_Rename_Click", False, True, 0, Nothing)
    End Sub

    Private Sub miRow_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miRow_Delete.Click
        On Error GoTo Err_
        If DataGrid1.ReadOnly Then
            Exit Sub
        End If
        ' A row index equal to the view's count is the grid's empty append row, which has no
        ' DataRow behind it, so it is never removed.
        If editedTable.DefaultView.Count > 0 And Not (hti.Row = editedTable.DefaultView.Count) Then
            ' hti.Row indexes the default view, which is the row order the grid shows.
            editedTable.DefaultView.Item(hti.Row).Delete()
        End If
        Exit Sub
Err_:
        Debugger.errorOut("frmExternalDataEditor:miRow_Delete_Click", False, True, 0, Nothing)
    End Sub
    Private Sub DataGrid1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGrid1.MouseUp
        On Error GoTo Err_
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            ' Kept in a field because the menu item handlers run later and need the clicked column
            ' or row.
            hti = DataGrid1.HitTest(e.X, e.Y)

            Select Case hti.Type
                Case System.Windows.Forms.DataGrid.HitTestType.ColumnHeader
                    cmColRightClickOptions.Show(DataGrid1, New Point(e.X, e.Y))

                Case System.Windows.Forms.DataGrid.HitTestType.RowHeader
                    DataGrid1.ForceSelectionReset()
                    ' Moves the current cell one row down and then back, which leaves it where it
                    ' was, before the clicked row is selected.
                    DataGrid1.CurrentCell = New DataGridCell(DataGrid1.CurrentCell.RowNumber + 1, _
                                        DataGrid1.CurrentCell.ColumnNumber)
                    DataGrid1.CurrentCell = New DataGridCell(DataGrid1.CurrentCell.RowNumber - 1, _
                                        DataGrid1.CurrentCell.ColumnNumber)
                    ' Highlights the row that miRow_Delete_Click would remove.
                    DataGrid1.Select(hti.Row)
                    cmRowRightClickOptions.Show(DataGrid1, New Point(e.X, e.Y))
                Case Else

            End Select
        End If
        Exit Sub
Err_:
        Debugger.errorOut("frmExternalDataEditor:DataGrid1_MouseUp", False, True, 0, Nothing)
    End Sub
    Dim hti As System.Windows.Forms.DataGrid.HitTestInfo
    ''' <summary>
    ''' Shares the grid width among the columns, with a floor of 100. Example: width 500, row header
    ''' 40, 6 columns: 460 \ 6 = 76, which is raised to 100. A cols value of 0 means the current
    ''' column count.
    ''' </summary>
    Private Sub fixColumnsWidths(Optional ByVal cols As Integer = 0)
On Error GoTo Err_
        Dim tm As Integer
        If cols = 0 Then
            tm = editedTable.Columns.Count
        Else
            tm = cols
        End If
        If tm = 0 Then tm = 1
        tm = (DataGrid1.Width - DataGrid1.RowHeaderWidth) \ tm
        If tm < 100 Then tm = 100
        DataGrid1.PreferredColumnWidth = tm
' Normal flow also reaches this label, so any error just ends the method and leaves the previous
' width.
Err_:
    End Sub

    Private Sub frmExternalDataEditor_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If Not OKorCancelPressed Then
            ' A read-only grid closes without saving or restoring anything.
            If Not DataGrid1.ReadOnly Then
                If MsgBox("Would you like to save changes?", MsgBoxStyle.YesNo, "Update Embedded Data") = MsgBoxResult.Yes Then
                    saveChanges()
                Else
                    rejectChanges()
                End If
            End If
            DataGrid1.EndInit()
        End If
        Me.Visible = False
        ' Needs the MDI parent to be frmMidaDexMain. This handler has no error trap.
        CType(Me.MdiParent, frmMidaDexMain).updateContextDependentDataSetOptions()
    End Sub

    Private Sub frmExternalDataEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Reset on each load, so a prompt on close depends only on what happens during this
        ' showing.
        OKorCancelPressed = False
        ' The OK button is not touched here; only the column and export buttons follow the grid's
        ' read-only state.
        If DataGrid1.ReadOnly Then
            butAddColumn.Visible = False
            butRemoveColumn.Visible = False
            butExport.Visible = False
        Else
            butAddColumn.Visible = True
            butRemoveColumn.Visible = True
            butExport.Visible = True
        End If
        Activate()
        CType(Me.MdiParent, frmMidaDexMain).UpdateMainMenuItemsAndToolBarButtons(False, Nothing)
    End Sub

    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        On Error GoTo Err_
        If e.KeyValue = Keys.Escape Then
            ' Escape takes the same restore path as Cancel when OK is visible, including removal
            ' of any recorded data set entry.
            OKorCancelPressed = True
            If Not butOK.Visible Then
                Me.Close()
                Exit Sub
            End If
            rejectChanges()
            Me.Close()
            Exit Sub
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 opens the help file and leaves the form open.
            HelpFile.Open()
        End If
        Exit Sub
Err_:
        Debugger.errorOut("frmExternalDataEditor:OnKeyUp", False, True, 0, Nothing)
    End Sub
End Class
''' <summary>
''' Exposes the grid's protected ResetSelection, so the editor's row-header right-click can clear
''' the selection before it selects the clicked row.
''' </summary>
Public Class NewDataGrid
    Inherits DataGrid
    Public Sub ForceSelectionReset()
        Me.ResetSelection()
    End Sub
End Class
