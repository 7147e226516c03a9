''' <summary>
''' Editing a label from the main window's menus: each command reaches the active document's canvas,
''' Undo takes each kind of change back and Redo brings it again.
''' </summary>
Public Class EditingTests
    Implements IDisposable

    Private ReadOnly main As frmMidaDexMain
    Private ReadOnly doc As frmMidaDexDocument
    Private ReadOnly errors As New List(Of String)
    Private ReadOnly closer As New Timer With {.Interval = 200}

    Public Sub New()
        ' An error report (frmErrorDisplay) is closed and counted instead of waiting for a user.
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms
                                        If TypeOf f Is frmErrorDisplay Then errors.Add(f.Text) : f.Close() : Exit For
                                    Next
                                End Sub
        closer.Start()
        main = New frmMidaDexMain("")
        main.Show()
        doc = New frmMidaDexDocument()
        doc.MdiParent = main
        doc.Show()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        doc.bAllDesignChangesSaved = True
        main.Dispose()
        closer.Dispose()
    End Sub

    Private ReadOnly Property Canvas As DDCanvas
        Get
            Return doc.DesignSpace1.LabelComponent1.DDCanvas1
        End Get
    End Property

    ''' <summary>Left, top, width, height and angle of each element, bottom to front.</summary>
    Private Function Layout() As String
        Dim parts As New List(Of String)
        For Each dd As DDComponent In Canvas.containedDDComponents()
            With dd.DdSubComponent1
                parts.Add(.NodeName & "@" & .componentLeft & "," & .componentTop & " " & .componentWidth & "x" & .componentHeight & " " & CInt(.Angle))
            End With
        Next
        Return String.Join("; ", parts)
    End Function

    ''' <summary>A text, a rectangle and an ellipse placed apart, all three selected.</summary>
    Private Sub ThreeElements()
        main.miEditAddItemText.PerformClick()
        Canvas.getPrimarySelectedComponent().DdSubComponent1.componentLocation = New exactPoint(10, 20)
        main.miEditAddItemShapeRectangle.PerformClick()
        Canvas.getPrimarySelectedComponent().DdSubComponent1.componentLocation = New exactPoint(60, 50)
        main.miEditAddItemShapeEllipse.PerformClick()
        Canvas.getPrimarySelectedComponent().DdSubComponent1.componentLocation = New exactPoint(200, 90)
        main.miEditSelectAll.PerformClick()
    End Sub

    <Fact>
    Public Sub AddedElementsGoWithUndoAndComeBackWithRedo()
        ThreeElements()
        Dim full As String = Layout()
        Assert.Equal(3, Canvas.containedDDComponents().Count)
        main.miEditUndo.PerformClick()
        Assert.Equal(2, Canvas.containedDDComponents().Count)
        main.miEditUndo.PerformClick()
        Assert.Equal(1, Canvas.containedDDComponents().Count)
        Assert.Equal("Undo Add Item", doc.ParentMidaDexMain.StatusBar1.Panels(0).Text)
        main.miEditRedo.PerformClick()
        main.miEditRedo.PerformClick()
        Assert.Equal(3, Canvas.containedDDComponents().Count)
        Assert.Equal("Nothing to Redo", Canvas.redo())
        Assert.Empty(errors)
    End Sub

    <Theory>
    <InlineData("delete")>
    <InlineData("move")>
    <InlineData("rotate")>
    <InlineData("alignLeft")>
    <InlineData("alignBottom")>
    <InlineData("spaceHorizontal")>
    <InlineData("spaceVertical")>
    <InlineData("toFront")>
    <InlineData("toBack")>
    Public Sub EachChangeIsUndoneAndRedone(ByVal command As String)
        ThreeElements()
        Dim before As String = Layout()
        Select Case command
            Case "delete" : main.miEditDelete.PerformClick()
            Case "move" : Canvas.dropSelected(15, -5)
            Case "rotate" : main.miEditRotateClockwise.PerformClick()
            Case "alignLeft" : main.miEditAlignVerticalLeft.PerformClick()
            Case "alignBottom" : main.miEditAlignHorizontalBottom.PerformClick()
            Case "spaceHorizontal" : main.miEditSpacingHorizontal.PerformClick()
            Case "spaceVertical" : main.miEditSpacingVertical.PerformClick()
            Case "toFront" : Canvas.unSelectAll() : CType(Canvas.containedDDComponents()(1), DDComponent).Selected = True : main.miOrderBringFront.PerformClick()
            Case "toBack" : Canvas.unSelectAll() : CType(Canvas.containedDDComponents()(3), DDComponent).Selected = True : main.miEditOrderSendBack.PerformClick()
        End Select
        Dim after As String = Layout()
        Assert.NotEqual(before, after)
        main.miEditUndo.PerformClick()
        Assert.Equal(before, Layout())
        main.miEditRedo.PerformClick()
        Assert.Equal(after, Layout())
        Assert.Empty(errors)
    End Sub
End Class
