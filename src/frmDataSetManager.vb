''' <summary>
''' Lists a document's linked data tables in a drop-down and lets the user view or edit, remove or
''' relink the chosen one; in selection mode it only lets the user pick one. Each handler maps the
''' drop-down text back to a 1-based position in the linked data set by comparing it with each
''' entry's friendly name stripped of "$". The drop-down must therefore keep the same order as the
''' set. The selection handler records the index and sets the buttons' visibility and captions, and
''' the button handlers act on the matched entry and mostly close the form. Errors in each handler
''' go to errorOut with that handler's name.
''' </summary>
Public Class frmDataSetManager
    Private mExternalDataSetReference As LinkedDataSet
    Private mparentForm As frmMidaDexMain
    Private mDocForm As frmMidaDexDocument
    Private mSelectionOnly As Boolean = False
    ''' <summary>
    ''' Keeps the document form so spawned editors can be attached to it, and its parent form as
    ''' their MDI parent; a Nothing data set leaves the list empty.
    ''' </summary>
    Sub New(ByRef externalDataSet As LinkedDataSet, ByRef assignedToForm As frmMidaDexDocument, Optional ByVal SelectionOnly As Boolean = False)
        ' Load the form using any inherited settings for size/position/etc.
        InitializeComponent()
        mDocForm = assignedToForm
        mparentForm = assignedToForm.ParentForm
        If Not externalDataSet Is Nothing Then
            ' The set is indexed from 1, so drop-down item k (0-based) is entry k+1; the remove
            ' handler relies on this order.
            For i As Integer = 1 To externalDataSet.AllLinkedData.Count
                cbdataTables.Items.Add(externalDataSet.LinkedData(i).FriendlyName.Replace("$", ""))
            Next
        End If
        mExternalDataSetReference = externalDataSet
        mSelectionOnly = SelectionOnly
        ' Selection mode cuts the window to end 15 pixels below the configure button's top edge,
        ' e.g. a top of 200 gives a height of 215, hiding whatever lies lower.
        If SelectionOnly Then
            Me.Height = Me.butConfigure.Top + 15
            Me.Text = "Select Table"
        End If
    End Sub

    ''' <summary>
    ''' Also runs on each activation, so the buttons match the current selection whenever the form
    ''' regains focus.
    ''' </summary>
    Private Sub cbdataTables_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbdataTables.SelectedIndexChanged, MyBase.Activated
        On Error GoTo errorhandler
        ' Both buttons stay hidden while nothing is selected.
        butView.Visible = False
        butRemove.Visible = False
        If cbdataTables.SelectedIndex <> -1 Then
            'Now figure out which data set this query is for!
            Dim i As Integer
            For i = 1 To mExternalDataSetReference.AllLinkedData.Count
                ' Names are compared without "$", just as the list was filled; if two entries
                ' share a name, the first one wins.
                If mExternalDataSetReference(i).FriendlyName.Replace("$", "") = CStr(cbdataTables.SelectedItem) Then
                    selectedselectedLinkedDataIndex = i
                    If Not Me.mSelectionOnly Then
                        Exit For
                    Else
                        ' In selection mode, picking a table is the whole job, so the form closes
                        ' as soon as the index is recorded.
                        Me.Close()
                        Exit For
                    End If
                End If
            Next
            butView.Visible = True
            butRemove.Visible = True
            ' Embedded tables can be edited in place but have no external source to configure,
            ' hence "Edit" and no Configure button; linked tables get "View" and Configure.
            If mExternalDataSetReference(selectedselectedLinkedDataIndex).ExternalDataType = LinkedData.ExternalDataTypes.Embedded Then
                butConfigure.Visible = False
                butView.Text = "Edit"
            Else
                butConfigure.Visible = True
                butView.Text = "View"
            End If
        End If
        Exit Sub
errorhandler:
        errorOut("frmDataSetManager:cbdataTables_SelectedIndexChanged", False, True, 0, Nothing)
    End Sub

    Private Sub butView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butView.Click
        Dim indexselector As Integer
        On Error GoTo errorhandler
        If cbdataTables.SelectedIndex <> -1 Then
            'First find out which query out of all the queries this file is..
            For indexselector = 1 To mExternalDataSetReference.AllLinkedData.Count
                If mExternalDataSetReference(indexselector).FriendlyName.Replace("$", "") = CStr(cbdataTables.SelectedItem) Then Exit For
            Next
            ' The manager hides before the editor opens and closes once the editor is shown and
            ' handed to the document form.
            Me.Visible = False

            Dim epf As New frmExternalDataEditor(mExternalDataSetReference(indexselector))
            ' Linked data is shown read-only with a notice; embedded data stays editable.
            If (mExternalDataSetReference(indexselector).ExternalDataType <> LinkedData.ExternalDataTypes.Embedded) Then
                epf.DataGrid1.ReadOnly = True
                MsgBox("The external data used by this document is not embedded into the document" & Chr(13) &
                        "Linked information can not be edited and will be displayed Read-Only.", , "External Data Read-Only")
            End If
            epf.MdiParent = mparentForm
            epf.Show()
            mDocForm.AttachASpawedForm(epf)
            Me.Close()
        End If
        Exit Sub
errorhandler:
        errorOut("frmDataSetManager:butView_Click", False, True, 0, Nothing)
    End Sub

    Private Sub butRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butRemove.Click
        On Error GoTo errorhandler
        If cbdataTables.SelectedIndex <> -1 Then
            'Now figure out which query out of all the queries this file is..
            Dim selectedquery As Integer
            For selectedquery = 1 To mExternalDataSetReference.AllLinkedData.Count
                If mExternalDataSetReference(selectedquery).FriendlyName.Replace("$", "") = CStr(cbdataTables.SelectedItem) Then
                    ' Answering No leaves the handler, so the list and the data set stay
                    ' untouched.
                    If (MsgBox("Are you sure you want to remove " & mExternalDataSetReference(selectedquery).FriendlyName.Replace("$", "") & " from this project?", MsgBoxStyle.YesNo, "Table removal confirmation") = MsgBoxResult.Yes) Then
                        ' The drop-down is 0-based and the set 1-based, so entry 3 is drop-down
                        ' item 2.
                        Me.cbdataTables.Items.RemoveAt(selectedquery - 1)
                        Exit For
                    Else
                        Exit Sub
                    End If
                End If
            Next
            ' Removes the entry at the same 1-based position; the buttons then hide because the
            ' selected item is gone.
            mExternalDataSetReference.Remove(selectedquery, False)
            butView.Visible = False
            butRemove.Visible = False
            butConfigure.Visible = False
        End If
        Exit Sub
errorhandler:
        errorOut("frmDataSetManager:butRemove_Click", False, True, 0, Nothing)
    End Sub

    Private Sub butEmbed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Me will take the current external data table and it will become an internally embedded
        'table along with the document
        On Error GoTo errorhandler
        If cbdataTables.SelectedIndex <> -1 Then
            Dim selectedquery As Integer
            For selectedquery = 1 To mExternalDataSetReference.AllLinkedData.Count
                If mExternalDataSetReference(selectedquery).FriendlyName.Replace("$", "") = CStr(cbdataTables.SelectedItem) Then Exit For
            Next
            ' Only linked entries are converted; an embedded one is left as it is.
            If mExternalDataSetReference(selectedquery).ExternalDataType <> LinkedData.ExternalDataTypes.Embedded Then
                mExternalDataSetReference(selectedquery).makeInternalDataTable()
            End If
        End If
        Exit Sub
errorhandler:
        errorOut("frmDataSetManager:butEmbed_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Stays -1 until the selection handler matches an entry, then holds that entry's 1-based
    ''' position in the set.
    ''' </summary>
    Public selectedselectedLinkedDataIndex As Integer = -1
    Private Sub butConfigure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butConfigure.Click
        On Error GoTo errorhandler
        If cbdataTables.SelectedIndex <> -1 Then
            Dim selectedfile As Integer
            For selectedfile = 1 To mExternalDataSetReference.AllLinkedData.Count
                If mExternalDataSetReference(selectedfile).FriendlyName.Replace("$", "") = CStr(cbdataTables.SelectedItem) Then Exit For
            Next
            ' Relinking applies only to linked entries; for embedded ones the form simply closes.
            If mExternalDataSetReference(selectedfile).ExternalDataType <> LinkedData.ExternalDataTypes.Embedded Then
                mExternalDataSetReference(selectedfile).linkExternalData(False)
            End If
            Me.Close()
        End If
        Exit Sub
errorhandler:
        errorOut("frmDataSetManager:butConfigure_Click", False, True, 0, Nothing)
    End Sub
End Class
