''' <summary>
''' Property dialog of a label element: its place, size and angle, and the anchor that stays put when
''' the element changes size. The subclasses add the tabs of their own element. Nothing reaches the
''' element before Apply or OK; Cancel closes without writing.
''' </summary>
Partial Public Class frmDDSubComponent

#Region "Variables"
    ''' <summary>
    ''' The element the dialog edits in place.
    ''' </summary>
    Public myDDSubComponent As DDSubComponent
    ''' <summary>
    ''' The anchor picked on the Anchor tab; it reaches the element only when Apply runs.
    ''' </summary>
    Private tmpAnchorH As AnchorStyles
    Private tmpAnchorV As AnchorStyles
#End Region

    Public Sub New()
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
        errorOut("frmDDSubComponent:New", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Loads every control from the element: the place and size in the canvas units, the angle
    ''' and the anchor. The subclasses load their own tabs and call this when ParentPagesToo is set.
    ''' </summary>
    Public Overridable Sub ReInitializePropertyPageValues(ByVal ParentPagesToo As Boolean)
        On Error GoTo errlabel

        With myDDSubComponent
            ' The element keeps points; the boxes show the canvas units.
            nbLeft.Text = .PointsToUnits(.componentLeft).ToString
            nbTop.Text = .PointsToUnits(.componentTop).ToString
            nbWidth.Text = .PointsToUnits(.componentWidth).ToString
            nbHeight.Text = .PointsToUnits(.componentHeight).ToString

            lblLeftUnits.Text = .UnitsName
            lblTopUnits.Text = .UnitsName
            lblWidthUnits.Text = .UnitsName
            lblHeightUnits.Text = .UnitsName

            ' angle_Other (a slanted line) selects nothing.
            cmbAngle.SelectedIndex = cmbAngle.FindStringExact(CInt(.Angle).ToString)

            tmpAnchorH = .anchoring_h
            tmpAnchorV = .anchoring_v
        End With
        showAnchor()
        updatePreview()

        alignLabelLeftOfControl(lblLeft, nbLeft)
        alignLabelLeftOfControl(lblTop, nbTop)
        alignLabelLeftOfControl(lblWidth, nbWidth)
        alignLabelLeftOfControl(lblHeight, nbHeight)
        alignLabelLeftOfControl(lblAngle, cmbAngle)
        ' After the units names are set, because these labels size themselves to their text.
        alignLabelRightOfControl(lblLeftUnits, nbLeft)
        alignLabelRightOfControl(lblTopUnits, nbTop)
        alignLabelRightOfControl(lblWidthUnits, nbWidth)
        alignLabelRightOfControl(lblHeightUnits, nbHeight)

        Exit Sub
errlabel:
        errorOut("frmDDSubComponent:ReInitializePropertyPageValues", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Writes the place, size, angle and anchor to the element. The subclasses write their own tabs
    ''' first and then call this. The size is checked as the label dialog checks it: both values
    ''' must be numbers above zero, or the size is left as it was (an emptied box reads 0). The size
    ''' boxes that a subclass disables (an element sized by its content) are not applied.
    ''' </summary>
    Protected Overridable Sub applyAll()
        On Error GoTo errlabel

        Dim dd As DDSubComponent = myDDSubComponent
        Dim newLocation As New exactPoint(dd.UnitsToPoints(CSng(nbLeft.Text)), dd.UnitsToPoints(CSng(nbTop.Text)))
        Dim newSize As exactSize = dd.componentSize

        If nbWidth.Enabled Or nbHeight.Enabled Then
            If IsNumeric(nbWidth.Text) And IsNumeric(nbHeight.Text) Then
                If CSng(nbWidth.Text) > 0 And CSng(nbHeight.Text) > 0 Then
                    newSize = New exactSize(dd.UnitsToPoints(CSng(nbWidth.Text)), dd.UnitsToPoints(CSng(nbHeight.Text)))
                Else
                    MsgBox("Error: Bad input for either Width or Height value: Size not changed")
                End If
            Else
                MsgBox("Error: Bad input for either Width or Height value: Size not changed")
            End If
        End If

        dd.componentLocationAndSize(False) = New DDSubComponent.LocationAndSize(newLocation, newSize)

        ' The angle goes last: a quarter turn swaps width and height about the element's centre.
        If cmbAngle.SelectedIndex <> -1 Then
            dd.Angle = CType(CInt(cmbAngle.Text), RotationAngles)
        End If

        dd.anchoring_h = tmpAnchorH
        dd.anchoring_v = tmpAnchorV

        dd.metaFileValid = False
        Exit Sub
errlabel:
        errorOut("frmDDSubComponent:applyAll", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Records the element on the canvas' undo list, as the element's own edits do, then writes
    ''' every tab and redraws the label as the elements do after their dialog. The state is saved
    ''' before any tab is written, so one undo step takes back the whole dialog. Errors are
    ''' reported here, so OK still closes the dialog after a failed apply.
    ''' </summary>
    Private Sub applyWithUndo()
        On Error GoTo errlabel

        Me.Cursor = Cursors.WaitCursor
        Dim canvas As DDCanvas = myDDSubComponent.getCanvas
        If Not canvas Is Nothing Then canvas.saveComponentState(myDDSubComponent)

        applyAll()

        If Not canvas Is Nothing Then
            canvas.metaFileValid = False
            canvas.validateSettings(True, False)
            ' Forced: validateSettings has just made the canvas metafile valid again, and the
            ' background would otherwise keep the element's old drawing.
            canvas.updateBackground(True, False)
            canvas.Refresh()
        End If
        updatePreview()
        Me.Cursor = Cursors.Default

        Exit Sub
errlabel:
        Me.Cursor = Cursors.Default
        errorOut("frmDDSubComponent:applyWithUndo", False, True, 0, Nothing)
    End Sub

    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
        On Error GoTo errlabel

        applyWithUndo()
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

        Exit Sub
errlabel:
        errorOut("frmDDSubComponent:butOK_Click", False, True, 0, Nothing)
    End Sub

    Private Sub butApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butApply.Click
        On Error GoTo errlabel

        applyWithUndo()

        Exit Sub
errlabel:
        errorOut("frmDDSubComponent:butApply_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Closes without writing anything; the pending values exist only in this form.
    ''' </summary>
    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        On Error GoTo errlabel

        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

        Exit Sub
errlabel:
        errorOut("frmDDSubComponent:butCancel_Click", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' The elements that keep their dialog show it again later, so it reloads from the element
    ''' each time it is shown and edits that were not applied are dropped.
    ''' </summary>
    Private Sub frmDDSubComponent_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Me.Visible And Not myDDSubComponent Is Nothing Then
            ReInitializePropertyPageValues(True)
        End If
    End Sub

#Region "Anchor"
    ''' <summary>
    ''' One handler for the nine buttons: each picks its horizontal and vertical edge, None being
    ''' the middle.
    ''' </summary>
    Private Sub butAnchor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAnchorTopLeft.Click, butAnchorTopCenter.Click, butAnchorTopRight.Click, butAnchorMiddleLeft.Click, butAnchorMiddleCenter.Click, butAnchorMiddleRight.Click, butAnchorBottomLeft.Click, butAnchorBottomCenter.Click, butAnchorBottomRight.Click
        If sender Is butAnchorTopLeft Or sender Is butAnchorMiddleLeft Or sender Is butAnchorBottomLeft Then
            tmpAnchorH = AnchorStyles.Left
        ElseIf sender Is butAnchorTopRight Or sender Is butAnchorMiddleRight Or sender Is butAnchorBottomRight Then
            tmpAnchorH = AnchorStyles.Right
        Else
            tmpAnchorH = AnchorStyles.None
        End If

        If sender Is butAnchorTopLeft Or sender Is butAnchorTopCenter Or sender Is butAnchorTopRight Then
            tmpAnchorV = AnchorStyles.Top
        ElseIf sender Is butAnchorBottomLeft Or sender Is butAnchorBottomCenter Or sender Is butAnchorBottomRight Then
            tmpAnchorV = AnchorStyles.Bottom
        Else
            tmpAnchorV = AnchorStyles.None
        End If
        showAnchor()
    End Sub

    ''' <summary>
    ''' Darkens the button of the pending anchor. None is the middle (a new element's anchor, so
    ''' it shows the centre); any value other than Right or None counts as the left edge, and any
    ''' other than Bottom or None as the top.
    ''' </summary>
    Private Sub showAnchor()
        Dim col As Integer = 0
        If tmpAnchorH = AnchorStyles.None Then col = 1
        If tmpAnchorH = AnchorStyles.Right Then col = 2
        Dim row As Integer = 0
        If tmpAnchorV = AnchorStyles.None Then row = 1
        If tmpAnchorV = AnchorStyles.Bottom Then row = 2

        Dim buttons() As Button = {butAnchorTopLeft, butAnchorTopCenter, butAnchorTopRight, _
                                   butAnchorMiddleLeft, butAnchorMiddleCenter, butAnchorMiddleRight, _
                                   butAnchorBottomLeft, butAnchorBottomCenter, butAnchorBottomRight}
        For i As Integer = 0 To 8
            If i = row * 3 + col Then
                buttons(i).BackColor = Color.DimGray
            Else
                buttons(i).BackColor = Color.White
            End If
        Next
    End Sub
#End Region

    ''' <summary>
    ''' Puts the tabs of a barcode's own property page in front of this dialog's tabs, in the order
    ''' given. The page form keeps its controls, so its apply_ methods read what is edited here. A
    ''' page that has no such tab gives Nothing, which is left out. The pages' text is black, as on
    ''' this dialog's own pages, instead of the dialog's white.
    ''' </summary>
    Protected Sub addPropertyPageTabs(ByVal ParamArray pages() As TabPage)
        For i As Integer = pages.Length - 1 To 0 Step -1
            If Not pages(i) Is Nothing Then
                pages(i).ForeColor = Color.Black
                TabControl1.TabPages.Insert(0, pages(i))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows the element as it is drawn now. The element's bitmap is reused by its next drawing, so
    ''' a copy is shown. Elements not yet on a canvas show nothing.
    ''' </summary>
    Private Sub updatePreview()
        Try
            If myDDSubComponent.getCanvas Is Nothing Then Exit Sub
            Dim bmp As Bitmap = myDDSubComponent.getBMP()
            If bmp Is Nothing Then Exit Sub
            If Not PictureBox1.Image Is Nothing Then PictureBox1.Image.Dispose()
            PictureBox1.Image = New Bitmap(bmp)
        Catch
            ' A preview that cannot be drawn is left out; the dialog works without it.
        End Try
    End Sub

End Class
