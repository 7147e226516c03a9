Imports System.Drawing.Printing
Public Class frmDebug
    Inherits frmBaseForm

    ''' <summary>
    ''' Set once by the constructor; every handler reaches the canvas, its undo and redo lists, its
    ''' stacking and its selection through DesignSpace1.LabelComponent1.DDCanvas1 of this document.
    ''' </summary>
    Dim mFrmDocument As frmMidaDexDocument

    ''' <summary>
    ''' The debug window of one document: its undo and redo lists, stacking and selection, and its
    ''' canvas drawn again and again.
    ''' </summary>
    Public Sub New(ByVal document As frmMidaDexDocument)
        InitializeComponent()
        mFrmDocument = document
    End Sub

    Private Sub butListUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butListUndo.Click
        On Error GoTo errorHandler

        ' The box is cleared first so each click shows only the current undo list. mActionType is
        ' declared outside the loop, so an item whose action type matches no Case is printed with
        ' the previous item's label, or an empty one if it comes first.
        txUndoRedo.Clear()
        Dim mActionType As String = ""
        For Each undorduoItem As undoRedoItem In mFrmDocument.DesignSpace1.LabelComponent1.DDCanvas1.undoList
            Select Case undorduoItem.actionType
                Case actionTypes.canvasAddDDComponent
                    mActionType = "add"
                Case actionTypes.canvasChangeDDComponentState
                    mActionType = "change"
                Case actionTypes.canvasRemoveDDComponent
                    mActionType = "remove"
                Case actionTypes.canvasOrderChanged
                    mActionType = "reorder"
                Case actionTypes.canvasAddExternalData
                    mActionType = "addExternalData"
                Case actionTypes.canvasRemoveExternalData
                    mActionType = "removeExternalData"
            End Select

            ' Each item becomes one line of the form "componentID - label", ended by a bare line
            ' feed. For example, an add action on component 7 shows "7 - add".
            txUndoRedo.AppendText(undorduoItem.componentID & " - " & mActionType & ControlChars.Lf)
        Next
        Exit Sub
errorHandler:
        ' Any error ends the listing and is passed to Debugger.errorOut; lines already appended
        ' stay in the box.
        Call Debugger.errorOut("frmDebug:butListUndo_Click", False, True, 0, Nothing)
    End Sub

    Private Sub butListRedo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butListRedo.Click
        On Error GoTo errorHandler

        txUndoRedo.Clear()
        Dim mActionType As String = ""
        ' Uses the same mapping as the undo listing but over redoList; only the order of the Case
        ' branches differs.
        For Each undorduoItem As undoRedoItem In mFrmDocument.DesignSpace1.LabelComponent1.DDCanvas1.redoList
            Select Case undorduoItem.actionType
                Case actionTypes.canvasRemoveDDComponent
                    mActionType = "remove"
                Case actionTypes.canvasChangeDDComponentState
                    mActionType = "change"
                Case actionTypes.canvasAddDDComponent
                    mActionType = "add"
                Case actionTypes.canvasOrderChanged
                    mActionType = "reorder"
                Case actionTypes.canvasAddExternalData
                    mActionType = "addExternalData"
                Case actionTypes.canvasRemoveExternalData
                    mActionType = "removeExternalData"
            End Select

            txUndoRedo.AppendText(undorduoItem.componentID & " - " & mActionType & ControlChars.Lf)
        Next
        Exit Sub
errorHandler:
        Call Debugger.errorOut("frmDebug:butListRedo_Click", False, True, 0, Nothing)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        On Error GoTo errorHandler
        ' A fresh Graphics for the picture box is made on every tick and disposed once the canvas
        ' has been drawn.
        Dim mFormGraphics As Graphics = PictureBox1.CreateGraphics
        ' When Debugger reports an error, the timer is switched off and the title asks for a
        ' click. This tick still draws once more, and frmDebug_MouseClick turns the timer back on.
        If (Debugger.Erroring = True) Then
            Timer1.Enabled = False
            Me.Text = "Stopped Drawing due to the error message: Click form to continue"
        End If
        ' Redraws the document's whole canvas into the picture box on each tick, so the view
        ' follows the document while the timer runs.
        mFrmDocument.DesignSpace1.LabelComponent1.DDCanvas1.drawSelfExtended(mFormGraphics, 0, 0, False, True)
        mFormGraphics.Dispose()
        Exit Sub
errorHandler:
        ' Errors here bypass Debugger.errorOut. The timer is stopped so the message box appears
        ' only once rather than on every tick; clicking the form restarts it.
        Timer1.Enabled = False
        MsgBox("The following error occured in the frmDebug:" & ControlChars.Cr & Err.Description)
        Err.Clear()
        Me.Text &= " ---------------TIMER OFF"
    End Sub

    Private Sub populatePrinters(ByRef mCmboPrinter As ComboBox)
        On Error GoTo errorHandler
        Dim mPrinterName As String
        With mCmboPrinter
            ' Appends every installed printer name to the combo box, adding them after any items
            ' already there.
            For Each mPrinterName In PrinterSettings.InstalledPrinters
                .Items.Add(mPrinterName)
            Next
        End With
        Exit Sub
errorHandler:
        Call Debugger.errorOut("frmPrintOptions:populatePrinters", False, True, 0, Nothing)
    End Sub

    Private Sub frmDebug_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo errorHandler
        ' Drawing starts as soon as the form loads.
        Timer1.Enabled = True
        Exit Sub
errorHandler:
        Call Debugger.errorOut("frmDebug:frmDebug_Load", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Vertical pixel position for text and images drawn straight onto the form. The two text
    ''' buttons add 10 per click so successive lines step down, while paintSelected resets it to 0.
    ''' </summary>
    Private mlocation As Integer
    Private Sub showOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles showOrder.Click
        On Error GoTo errorHandler
        Dim formGraphics As Graphics = Me.CreateGraphics
        Me.mlocation += 10
        ' Walks from bottomDDComponent forward through nextComponentForward, so the string lists
        ' orderedIDs from bottom to top, e.g. "3,1,2".
        Dim currentLayeredComponent As LayeredDDComponent = mFrmDocument.DesignSpace1.LabelComponent1.DDCanvas1.bottomDDComponent
        Dim orderString As String

        ' With an empty canvas nothing is drawn, but mlocation has already moved down 10.
        If (currentLayeredComponent Is Nothing) Then
            formGraphics.Dispose()
            Exit Sub
        End If

        orderString = currentLayeredComponent.component.orderedID
        While (currentLayeredComponent.nextComponentForward IsNot Nothing)
            currentLayeredComponent = currentLayeredComponent.nextComponentForward
            orderString &= "," & currentLayeredComponent.component.orderedID
        End While
        Dim mFont As New Font("Arial", 11)
        ' Drawn at x=200 directly on the form surface; text drawn through CreateGraphics is not
        ' kept, so the form's next repaint erases it.
        formGraphics.DrawString(orderString, mFont, Brushes.Black, 200, mlocation)
        mFont.Dispose()
        formGraphics.Dispose()
        Exit Sub
errorHandler:
        Call Debugger.errorOut("frmDebug:showOrder_Click", False, True, 0, Nothing)

    End Sub

    Private Sub butShowSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butShowSelected.Click
        On Error GoTo errorHandler
        Dim formGraphics As Graphics = Me.CreateGraphics
        Me.mlocation += 10
        Dim currentComponent As DDComponent
        Dim orderString As String = ""
        ' The shared ddsetter's orderedID leads the string when one is set. Each selected
        ' component then adds ",Name (setter)-orderedID"; with no ddsetter the string starts with
        ' a comma.
        If Not (DDComponent.ddsetter Is Nothing) Then
            orderString = DDComponent.ddsetter.orderedID
        End If

        For Each currentComponent In mFrmDocument.DesignSpace1.LabelComponent1.DDCanvas1.selectedDDComponents()
            orderString &= "," & currentComponent.Name & " (" & currentComponent.setter & ")-" & currentComponent.orderedID
        Next
        Dim mFont As New Font("Arial", 11)
        formGraphics.DrawString(orderString, mFont, Brushes.Black, 200, mlocation)
        mFont.Dispose()
        formGraphics.Dispose()
        Exit Sub
errorHandler:
        Call Debugger.errorOut("frmDebug:showOrder_Click", False, True, 0, Nothing)
    End Sub

    Private Sub paintSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles paintSelected.Click
        On Error GoTo errorHandler
        Dim formGraphics As Graphics = Me.CreateGraphics
        ' Starts at the top and stacks each selected component's metafile below the previous one
        ' at the button's left edge. For example, heights 40 and 25 place images at y=0 and y=40
        ' and leave mlocation at 65.
        Me.mlocation = 0
        Dim currentComponent As DDComponent
        For Each currentComponent In mFrmDocument.DesignSpace1.LabelComponent1.DDCanvas1.selectedDDComponents()
            formGraphics.DrawImage(currentComponent.DdSubComponent1.getMetafile(), New Point(paintSelected.Left, Me.mlocation))
            Me.mlocation += currentComponent.Height
        Next
        formGraphics.Dispose()
        Exit Sub
errorHandler:
        Call Debugger.errorOut("frmDebug:showOrder_Click", False, True, 0, Nothing)
    End Sub

    Private Sub butGC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butGC.Click
        ' Shows the document form's GC generation, then forces a collection of generations 0
        ' through that one.
        MsgBox(GC.GetGeneration(mFrmDocument))
        GC.Collect(GC.GetGeneration(mFrmDocument))
    End Sub

    Private Sub butGetForms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butGetForms.Click
    End Sub

    Private Sub frmDebug_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseClick
        ' Restarts canvas redrawing after the timer was stopped by an error; the title text is
        ' left as it was.
        Me.Timer1.Enabled = True
    End Sub

End Class
