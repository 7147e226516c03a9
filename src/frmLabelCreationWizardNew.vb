Public Class frmLabelCreationWizardNew
    Inherits frmLabelCreationWizardTemplate

    ' lists of files
    Private mfilesToOpen As ArrayList


#Region "structures"

    Private Class filesToOpen
        Public mlongname As String
        Public mshortname As String

        ' Gets the Path and file name only for this file.
        Public ReadOnly Property shortname() As String
            Get
                Return mshortname
            End Get
        End Property

        ' Gets the full file path to this file from a drive.
        Public ReadOnly Property longname() As String
            Get
                Return mlongname
            End Get
        End Property

        ' the value of long name is substituted for a DOT DOT (..) path that supplies all the user folders for this installation
        Public Sub setName(ByVal Value As String)
            mlongname = Value
            ' Values of three characters or fewer, such as "C:\", are shown unchanged; longer ones
            ' keep their first three characters as the drive prefix.
            If Value.Length > 3 Then
                Dim mproduct As String = "MidaDex"
                ' long filename example  = C:\Documents and Settings\User\My Documents\MidaDex Labels\Item_Master_Label.LBL
                ' must handle the cases where "MidaDex Labels" doe not appear in the label filename
                If InStr(Value, Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\" & mproduct & " Labels\", CompareMethod.Text) > 0 Then
                    ' the file is in the labels folder like the app was designed
                    mshortname = Strings.Left(Value, 3) & Replace(Value, Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\" & mproduct & " Labels\", "..", 1, -1, CompareMethod.Text)
                Else
                    ' something else punky is floating around here
                    ' try an generic displayname, grab the last folder in the path
                    Dim tmpName() As String
                    tmpName = Split(Value, "\")
                    ' Only the file name is kept, so "D:\Work\Jobs\a.LBL" shows as "D:\..\a.LBL".
                    mshortname = Strings.Left(Value, 3) & "..\" & tmpName(tmpName.Length - 1)
                End If
            Else
                mshortname = Value
            End If

        End Sub
    End Class

#End Region


    ''' <summary>
    ''' Sets up the form to reflect recently opened documents
    ''' </summary>
    ''' <remarks>This method uses the RecentFiles class </remarks>
    Private Sub PopulateRecentDocuments()

        Dim recentFileNames As Collection = RecentFiles.getRecentFiles()
        Dim i As Integer
        Dim lbl As LinkLabel
        Dim nextFileToOpen As filesToOpen
        ' All five links are hidden first, so with fewer recent files the unused slots stay
        ' hidden.
        LinkLabel1.Visible = False
        LinkLabel2.Visible = False
        LinkLabel3.Visible = False
        LinkLabel4.Visible = False
        LinkLabel5.Visible = False

        ' With no recent files, or a Nothing collection, every link stays hidden.
        If Not recentFileNames Is Nothing AndAlso recentFileNames.Count > 0 Then

            ' Collection indexes start at 1, which matches LinkLabel1 to LinkLabel5.
            For i = 1 To recentFileNames.Count()
                ' There are only five links, so any further recent files are skipped.
                If i > 5 Then Exit For
                nextFileToOpen = New filesToOpen
                nextFileToOpen.setName(CStr(recentFileNames.Item(i)))
                Select Case i
                    Case 1
                        lbl = LinkLabel1
                    Case 2
                        lbl = LinkLabel2
                    Case 3
                        lbl = LinkLabel3
                    Case 4
                        lbl = LinkLabel4
                    Case 5
                        lbl = LinkLabel5
                    Case Else
                        lbl = Nothing
                End Select
                lbl.Visible = True
                lbl.Text = nextFileToOpen.shortname
                ToolTip1.SetToolTip(lbl, nextFileToOpen.longname)
                mfilesToOpen.Add(nextFileToOpen)
            Next
        End If

    End Sub


#Region "dataValidation"
    Public Overrides Function validateData() As Boolean
        On Error GoTo errValidateData
        ' This step has nothing to check, so it always passes.
        Return True
errValidateData:
        errorOut("frmLabelCreationWizardNew:validateData", False, True, 0, Nothing)
    End Function
#End Region


    Private Sub frmLabelCreationWizardNew_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The radio buttons are 12x12 and have no text, so the labels next to them act as their
        ' captions.
        Call alignLabelRightOfControl(lblCreateNewLabel, rbCreateNewLabel)
        Call alignLabelRightOfControl(lblOpenAnExistingLabel, rbOpenExistingLabel)

        Call alignControlLeftWithLabel(LinkLabel1, lblOpenAnExistingLabel)
        Call alignControlLeftWithLabel(LinkLabel2, lblOpenAnExistingLabel)
        Call alignControlLeftWithLabel(LinkLabel3, lblOpenAnExistingLabel)
        Call alignControlLeftWithLabel(LinkLabel4, lblOpenAnExistingLabel)
        Call alignControlLeftWithLabel(LinkLabel5, lblOpenAnExistingLabel)
        Me.Visible = True
    End Sub


    ''' <summary>
    ''' Clicking the caption label checks its radio button.
    ''' </summary>
    Private Sub lblCreateNewLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCreateNewLabel.Click
        rbCreateNewLabel.Checked = True
    End Sub

    Private Sub lblOpenAnExistingLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblOpenAnExistingLabel.Click
        rbOpenExistingLabel.Checked = True
    End Sub

    Private Sub lblOpenARecentDocument_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    'sender is the linkLabel clicked
    Public nameOfRecentDocumentToOpen As String
    Private Sub LinkLabel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked, LinkLabel2.LinkClicked, LinkLabel3.LinkClicked, LinkLabel4.LinkClicked, LinkLabel5.LinkClicked
        ' The full path is read back from the tooltip, so the tooltip set for each link must
        ' always hold the long name, never the shortened display text.
        nameOfRecentDocumentToOpen = ToolTip1.GetToolTip(CType(sender, Control))
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
