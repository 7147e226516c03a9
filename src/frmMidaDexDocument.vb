Imports Debugger = MidaDex.Debugger
Imports System.ComponentModel

Partial Public Class frmMidaDexDocument

    ''' <summary>
    ''' Shared across all document windows and only incremented in the Load handler, so it counts
    ''' the documents loaded this session.
    ''' </summary>
    Private Shared docCount As Integer
    ''' <summary>
    ''' This window's sequence number, taken from docCount at load time and used for the untitled
    ''' caption.
    ''' </summary>
    Private myID As Integer
    ''' <summary>
    ''' Holds the windows registered through AttachASpawedForm, so that closing this document closes
    ''' them too.
    ''' </summary>
    Private spawnedFormsCollection As Microsoft.VisualBasic.Collection

    ''' <summary>
    ''' Set to True after a successful save or open from file, and set to False whenever the design
    ''' state changes; allChangesSaved also checks the label fields' own unsaved updates.
    ''' </summary>
    Public bAllDesignChangesSaved As Boolean

    Public Sub New()
        InitializeComponent()
        spawnedFormsCollection = New Microsoft.VisualBasic.Collection
    End Sub


    'the parent form of docs in the mdi configuration will call these
    'to check if the components of the design did not save completely
    Public Sub AttachASpawedForm(ByVal f As Form)
        ' Adding the same form twice stores it twice; Close is then called on it once for each
        ' entry.
        spawnedFormsCollection.Add(f)
    End Sub

    Public Function copySelectedComponent() As Xml.XmlNode
        ' On any failure the error is reported and the function falls through, returning Nothing
        ' to the caller.
        On Error GoTo Err
        Return DesignSpace1.LabelComponent1.DDCanvas1.copy()
        Exit Function
Err:
        Debugger.errorOut("frmMidaDexDocument:copySelectedComponent", False, True, 0, Nothing)
    End Function
    Public Sub pasteSelectedComponent()
        On Error GoTo Err
        ' A Nothing argument is passed here, unlike the overload below that takes an explicit
        ' clipboard node.
        DesignSpace1.LabelComponent1.DDCanvas1.paste(Nothing)
        Exit Sub
Err:
        Debugger.errorOut("frmMidaDexDocument:pasteSelectedComponent", False, True, 0, Nothing)
    End Sub
    Public Sub pasteSelectedComponent(ByVal xmlClipBoard As Xml.XmlNode)
        On Error GoTo Err
        DesignSpace1.LabelComponent1.DDCanvas1.paste(xmlClipBoard)
        Exit Sub
Err:
        Debugger.errorOut("frmMidaDexDocument:pasteSelectedComponent", False, True, 0, Nothing)
    End Sub
    Public Function saveAs() As Boolean
        ' The True argument separates this from save, which passes False; the result is judged
        ' only by whether the design space ends up with a filename.
        DesignSpace1.saveDesignSpace(True)
        ' An empty filename is treated as a cancelled or failed save: the caption and flags are
        ' left alone and the function returns the default False.
        If (DesignSpace1.filename <> "") Then
            Me.Text = DesignSpace1.shortFileName
            bAllDesignChangesSaved = True
            ' The field change flag is cleared together with bAllDesignChangesSaved, so
            ' allChangesSaved reports True right after a save.
            DesignSpace1.DDCanvas1.LabelFields.resetChangedFlag()
            RecentFiles.makeRecentDocument(DesignSpace1.filename)
            Return True
        End If
    End Function
    ''' <summary>
    ''' Same steps as saveAs, except that saveDesignSpace gets False.
    ''' </summary>
    Public Function save() As Boolean
        DesignSpace1.saveDesignSpace(False)
        If (DesignSpace1.filename <> "") Then
            Me.Text = DesignSpace1.shortFileName
            bAllDesignChangesSaved = True
            DesignSpace1.DDCanvas1.LabelFields.resetChangedFlag()
            RecentFiles.makeRecentDocument(DesignSpace1.filename)
            Return True
        End If
    End Function

    Public Function open() As Boolean
        ' The wait cursor is reset on both the success and the empty-filename paths below.
        Me.Cursor = Cursors.WaitCursor
        DesignSpace1.openDesignSpace()
        ' A blank filename after openDesignSpace means nothing was opened, and False is returned.
        If (DesignSpace1.filename <> "") Then
            Me.Text = DesignSpace1.shortFileName
            Me.Cursor = Cursors.Default
            RecentFiles.makeRecentDocument(DesignSpace1.filename)
            Return True
        End If
        Me.Cursor = Cursors.Default
    End Function

    Public Function openFromFile(ByVal filename As String) As Boolean
        On Error GoTo Err
        ' i records how far the method got, so the error report names the last location reached.
        Dim i As String = "1"
        Me.Cursor = Cursors.WaitCursor
        i = "2"
        DesignSpace1.loadFromFile(filename)
        ' The loaded design is marked saved before the filename check, so even a load that leaves
        ' no filename clears the unsaved state.
        bAllDesignChangesSaved = True
        i = "3"
        DesignSpace1.DDCanvas1.LabelFields.resetChangedFlag()
        If (DesignSpace1.filename <> "") Then
            i = "4"
            Me.Text = DesignSpace1.shortFileName
            Me.Cursor = Cursors.Default
            i = "5"
            RecentFiles.makeRecentDocument(DesignSpace1.filename)
            Return True
        End If
        Me.Cursor = Cursors.Default
        Exit Function
Err:
        ' After an error the cursor is not reset here, and the function returns False.
        Debugger.errorOut("frmMidaDexDocument:openFromFile at location: " & i, False, True, 0, Nothing)
    End Function

    Private Sub frmMidaDexDocument_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo Err

        ' Keeps the label number spinner next to its caption label before the window is first
        ' shown.
        MidaDexApp.alignControlRightOfLabel(nudCurrentLabelNumber, lblLabelNumber)

        ' Reads MdiParent directly, so loading a document without an MDI parent raises an error
        ' that goes to the handler below.
        Me.Icon = Me.MdiParent.Icon
        ' docCount is shared and only incremented here, so untitled documents get distinct names
        ' in a session, such as MidaDexLabel1 and MidaDexLabel2.
        docCount += 1
        myID = docCount
        If (DesignSpace1.shortFileName = "") Then
            ' Untitled documents get a numbered caption; documents that already have a file show
            ' its short name.
            Me.Text = "MidaDexLabel" & myID
        Else
            Me.Text = DesignSpace1.shortFileName
        End If
        Exit Sub
Err:
        Debugger.errorOut("frmMidaDexDocument:frmMidaDexDocument_Load", False, True, 0, Nothing)
    End Sub
    Public ReadOnly Property ParentMidaDexMain() As frmMidaDexMain
        Get
            ' The MDI parent is returned as frmMidaDexMain through an implicit conversion from
            ' Form.
            Return Me.MdiParent
        End Get
    End Property

    Public Sub suspend()
        Me.SuspendLayout()
    End Sub
    Public Sub resumeMe()
        Me.ResumeLayout()
    End Sub
    Public Sub updateLabelControls()
        Me.SuspendLayout()
        ' Label number controls move to the parent only for the active, maximized child, so just
        ' one document places them at a time.
        If Not Me.MdiParent Is Nothing And Me.WindowState = FormWindowState.Maximized Then
            If Me.MdiParent.ActiveMdiChild Is Me Then
                'this will position controls above the design document and at the bottom of the '
                'parent form
                ParentMidaDexMain.addLabelNumberControls(Me)
            End If
        End If

        If Not Me.MdiParent Is Nothing Then
            ' When the parent's ribbon is visible and this is the maximized active child, the
            ' label number controls live on the parent, so the design space moves up to the top of
            ' the form.
            If ParentMidaDexMain.Ribbon1.Visible = True And WindowState = FormWindowState.Maximized And MdiParent.ActiveMdiChild Is Me Then
                DesignSpace1.Top = 2
            Else
                ' Leaves a gap under the spinner equal to its top margin; for example, Top 4 and
                ' Height 20 give a design space Top of 28.
                DesignSpace1.Top = nudCurrentLabelNumber.Top + nudCurrentLabelNumber.Top + nudCurrentLabelNumber.Height
            End If
        End If
        ' The design space fills the rest of the client area above the status bar; for example, a
        ' 600-high client with Top 28 and a 22-high status bar gives a height of 550.
        DesignSpace1.Size = New Size(Me.ClientSize.Width, Me.ClientSize.Height - DesignSpace1.Top - Me.StatusBar1.Height)

        ' The design space's resize handler is called directly so that its contents re-lay out to
        ' the new size.
        DesignSpace1.DesignSpace_Resize(DesignSpace1, Nothing)
        Me.ResumeLayout()
    End Sub
    Private Sub frmMidaDexDocument_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        On Error GoTo Err
        updateLabelControls()
        Exit Sub
Err:
        Debugger.errorOut("frmMidaDexDocument:frmMidaDexDocument_Resize", False, True, 0, Nothing)
    End Sub
    Private Sub frmMidaDexDocument_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        On Error GoTo Err
        ' allChangesSaved counts both the design flag and the label fields' unsaved updates.
        If Not allChangesSaved Then
            ParentMidaDexMain.hideLabelNumberControls()
            Select Case (MsgBox("Would you like to save changes to " & Me.Text & "?", MsgBoxStyle.YesNoCancel))
                Case MsgBoxResult.Yes
                    ' If the chosen save does not produce a filename, the close is cancelled so no
                    ' work is lost.
                    If save() = True Then
                    Else
                        e.Cancel = True
                    End If
                Case MsgBoxResult.No
                Case MsgBoxResult.Cancel
                    e.Cancel = True
            End Select
        End If

        ' The user can be printing from here and they sometimes forget they are not in their Application
        ' when they printed the last label.
        ' we will ask them if they want to save the label when there numbers change in this case.
        If DesignSpace1.DDCanvas1.LabelFields.AnyUnsavedSerialNumberAdvances = True Then
            Select Case (MsgBox("Some labels were printed and the 'LabelField' serial number was advanced." + ControlChars.NewLine + "Would you like to save this progress to " + Me.Text + "?", MsgBoxStyle.YesNoCancel))
                Case MsgBoxResult.No
                Case MsgBoxResult.Yes
                    If save() = True Then
                    Else
                        e.Cancel = True
                    End If
                Case MsgBoxResult.Cancel
                    e.Cancel = True
            End Select
        End If
        ' Spawned forms are closed only when the document is actually closing; a cancelled close
        ' leaves them open.
        If e.Cancel = False Then
            If Not spawnedFormsCollection Is Nothing Then
                Dim form As Form
                For Each form In spawnedFormsCollection
                    If Not form Is Nothing Then
                        form.Close()
                    End If
                Next
            End If
        End If
        ' These run whether or not the close was cancelled, clearing the status text and placing
        ' the label number controls on the parent again.
        setMDIStatusPanelMessage("")
        ParentMidaDexMain.addLabelNumberControls(Me)
        Exit Sub
Err:
        Debugger.errorOut("frmMidaDexDocument:frmMidaDexDocument_Closing", False, True, 0, Nothing)
    End Sub

    Private Sub frmMidaDexDocument_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        'we do this because the .switchFocusToDesignSpace() is not being fired when a 
        'frmMidaDexDocument is activated
        DesignSpace1_SelectedObjectChange()
        ' The name check keeps ParentMidaDexMain from being used when the parent is not the main
        ' form.
        If Me.MdiParent.Name = "frmMidaDexMain" Then
            ' Runs after the SelectedObjectChange call above, which passes False and Nothing, so
            ' this call with True and Me is the one that takes effect last.
            ParentMidaDexMain.UpdateMainMenuItemsAndToolBarButtons(True, Me)
        End If
    End Sub
    Private Sub DesignSpace1_ActionOccured(ByVal actionDescription As String) Handles DesignSpace1.ActionOccured
        setMDIStatusPanelMessage(actionDescription)
    End Sub
    Private Sub DesignSpace1_MouseMovingInCanvas(ByVal x As Single, ByVal y As Single, ByVal hovingComponentLeft As Single, ByVal hovingComponentTop As Single, ByVal onSubDDComponent As Boolean) Handles DesignSpace1.MouseMovingInCanvas
        On Error GoTo Err
        With DesignSpace1.LabelComponent1.DDCanvas1
            If onSubDDComponent = True Then
                ' The Left and Top panels always show the hovered component's position; only X and
                ' Y depend on whether the pointer is over a sub-component.
                sbPnlCursorLeft.Text = "Left:" & .PointsToUnits(hovingComponentLeft)
                ' Over a sub-component the pointer position is relative to it, so the component
                ' offset is added; for example, Left 72 plus x 10 gives 82 points before
                ' conversion.
                sbPnlCursorLocationX.Text = "X:" & .PointsToUnits(hovingComponentLeft + x)
                sbPnlCursorTop.Text = "Top:" & .PointsToUnits(hovingComponentTop)
                sbPnlCursorLocationY.Text = "Y:" & .PointsToUnits(hovingComponentTop + y)
            Else
                sbPnlCursorLeft.Text = "Left:" & .PointsToUnits(hovingComponentLeft)
                sbPnlCursorLocationX.Text = "X:" & .PointsToUnits(x)
                sbPnlCursorTop.Text = "Top:" & .PointsToUnits(hovingComponentTop)
                sbPnlCursorLocationY.Text = "Y:" & .PointsToUnits(y)
            End If
        End With

        Exit Sub
Err:
        Debugger.errorOut("frmMidaDexDocument:DesignSpace1_MouseMovingInCanvas", False, True, 0, Nothing)
    End Sub
    Private Sub DesignSpace1_LabelNumberChanged() Handles DesignSpace1.LabelNumberChanged
        On Error GoTo Err
        ' Starts at 1, so linked tables that have no rows still give the spinner a maximum of 1.
        Dim iNumRows As Integer = 1
        Dim bAnyTable As Boolean = False
        If Not DesignSpace1.LabelComponent1.ExternalDataSet Is Nothing Then
            Dim i As Integer = 1
            ' The external data set is indexed from 1, and the largest row count among all linked
            ' tables becomes the maximum; for example, tables with 5 and 12 rows give 12.
            For i = 1 To DesignSpace1.LabelComponent1.ExternalDataSet.AllLinkedData.Count Step 1
                If (Not DesignSpace1.LabelComponent1.ExternalDataSet(i).linkedDataTable Is Nothing) Then
                    bAnyTable = True
                    If iNumRows < DesignSpace1.LabelComponent1.ExternalDataSet(i).linkedDataTable.Rows.Count Then
                        iNumRows = DesignSpace1.LabelComponent1.ExternalDataSet(i).linkedDataTable.Rows.Count
                    End If
                End If
            Next
        End If
        If bAnyTable Then
            nudCurrentLabelNumber.Maximum = iNumRows
        Else
            ' With no linked table there is no row limit, so a large fixed ceiling is used
            ' instead.
            nudCurrentLabelNumber.Maximum = 1000000
        End If

        If Not ParentMidaDexMain.activeDocumentLabelNumber_NumericUpDown Is Nothing Then
            ' The parent's copy of the spinner is kept to the same maximum as this one.
            ParentMidaDexMain.activeDocumentLabelNumber_NumericUpDown.Maximum = nudCurrentLabelNumber.Maximum
        End If

        ' The value is set after Maximum is updated, so a label number is accepted up to the new
        ' maximum.
        nudCurrentLabelNumber.Value = DesignSpace1.LabelComponent1.DDCanvas1.currentLabelNumber

        Exit Sub
Err:
        Debugger.errorOut("frmMidaDexDocument:DesignSpace1_LabelNumberChanged", False, True, 0, Nothing)
    End Sub
    Public ReadOnly Property allChangesSaved() As Boolean
        Get
            Return bAllDesignChangesSaved And (Not DesignSpace1.DDCanvas1.LabelFields.AnyUnsavedUpdates)
        End Get
    End Property
    Private Sub DesignSpace1_SelectedObjectChange() Handles DesignSpace1.SelectedObjectChange
        ' The name check keeps the ParentMidaDexMain conversion from running when the parent is
        ' some other form.
        If Me.MdiParent.Name = "frmMidaDexMain" Then
            ParentMidaDexMain.UpdateMainMenuItemsAndToolBarButtons(False, Nothing)
        End If
    End Sub
    Private Sub DesignSpace1_StateChanged() Handles DesignSpace1.StateChanged
        'this event is fired when m DesignState changes.  usually this happens after a zoom
        'or when a component is moved
        On Error GoTo Err
        DesignSpace1_SelectedObjectChange()
        ' Any design state change, such as a zoom or a moved component, marks the document
        ' unsaved, so closing then prompts.
        bAllDesignChangesSaved = False
        Exit Sub
Err:
        Debugger.errorOut("frmMidaDexDocument:DesignSpace1_StateChanged", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' This is public and handles TextChanged; the inequality checks keep a value from being
    ''' written back when it already matches, so no further change events are raised.
    ''' </summary>
    Public Sub nudCurrentLabelNumber_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudCurrentLabelNumber.TextChanged
        On Error GoTo Err
        Dim i As String = "1"
        If DesignSpace1.LabelComponent1.DDCanvas1.currentLabelNumber <> CType(sender, NumericUpDown).Value Then
            DesignSpace1.LabelComponent1.DDCanvas1.currentLabelNumber = CType(sender, NumericUpDown).Value
        End If
        i = "2"
        ' When a different NumericUpDown is passed as sender, this copies its value into the local
        ' spinner, keeping the two in step.
        If nudCurrentLabelNumber.Value <> CType(sender, NumericUpDown).Value Then
            nudCurrentLabelNumber.Value = CType(sender, NumericUpDown).Value
        End If
        Exit Sub
Err:
        Debugger.errorOut("frmMidaDexDocument:nudCurrentLabelNumber_ValueChanged(part - " & i & ")", False, True, 0, Nothing)
    End Sub

    Public Sub setMDIStatusPanelMessage(ByVal actionDescription As String)
        'this proc is called when actions occur in the designspace
        If Not Me.ParentForm Is Nothing Then
            ParentMidaDexMain.StatusBar1.Panels(0).Text = actionDescription
        End If
    End Sub
End Class
