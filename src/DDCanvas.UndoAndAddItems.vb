' Records and replays the canvas's undo and redo history, and creates the design elements that can
' be placed on the canvas. Each adder wraps a new element in a DDComponent and applies an optional
' XML blueprint. It then passes the element's full blueprint to stateChange, which stores the
' inverse action on the undo list. undo and redo pop the newest entry and replay it through
' applyUndoRedoItem with skipUndoAdditions raised, so the adders it calls record nothing, then
' push the returned reverse entry onto the other list. The rubber-band selection and the mouse-up
' handler finish a drag-selection, bracketed by the fast-redraw pair.
Imports System.Drawing
Imports System.Drawing.Design
Imports System.Drawing.Drawing2D


Partial Public Class DDCanvas
    Inherits DDSubComponent

#Region " Events "

#End Region

#Region " Variables "


#End Region

    ''' <summary>
    ''' Pushes one entry onto the undo list describing how to take back an action that has just
    ''' happened. An addition is stored as a removal and a removal as an addition, so replaying the
    ''' entry reverses the action. Any other action keeps its type, and replay sets the element's
    ''' blueprint to the stored definition, so callers pass the state to return to. Nothing is
    ''' recorded while skipUndoAdditions is set, which is how replays stay out of the history.
    ''' </summary>
    Public Sub stateChange(ByVal componentID As Integer, ByVal action As actionTypes, ByVal definition As Xml.XmlNode)
        On Error GoTo errorH
        If Me.skipUndoAdditions = True Then Exit Sub
        Dim sc As New undoRedoItem
        If action = actionTypes.canvasAddDDComponent Then
            sc.actionType = actionTypes.canvasRemoveDDComponent
        ElseIf action = actionTypes.canvasRemoveDDComponent Then
            sc.actionType = actionTypes.canvasAddDDComponent
        Else
            sc.actionType = action
        End If
        sc.changeDefinition = definition
        sc.componentID = componentID
        undoList.Add(sc)
        ' Every recorded change refreshes the background and settings here with False arguments.
        ' The barcode, image, MICR and text adders call no refresh of their own after recording.
        updateBackground(False)
        RaiseEvent CanvasStateChange()
        validateSettings(False)
        Exit Sub
errorH:
        errorOut("DDCanvas:stateChange")
    End Sub

    ''' <summary>
    ''' Takes back the last recorded step and keeps its reverse on the redo list. Returns the
    ''' description of the step for the status bar.
    ''' </summary>
    Public Function undo() As String
        Return undoRedoStep(undoList, redoList, "Undo")
    End Function

    ''' <summary>
    ''' Brings back the last step undone, keeping its reverse on the undo list.
    ''' </summary>
    Public Function redo() As String
        Return undoRedoStep(redoList, undoList, "Redo")
    End Function

    ''' <summary>
    ''' Shared by undo and redo: takes the newest entry from fromList, replays it, stores the
    ''' reverse entry on toList, then builds the status text. An empty list returns, for example,
    ''' "Nothing to Undo" without touching the canvas.
    ''' </summary>
    Private Function undoRedoStep(ByVal fromList As Collection, ByVal toList As Collection, ByVal verb As String) As String
        On Error GoTo errorH
        If fromList.Count = 0 Then Return "Nothing to " & verb
        ' Collection indexes start at 1, so index Count is the newest entry; it is removed from
        ' fromList before it is replayed.
        Dim entry As undoRedoItem = CType(fromList(fromList.Count), undoRedoItem)
        fromList.Remove(fromList.Count)
        ' The recorders stay quiet while a step is replayed.
        skipUndoAdditions = True
        ' Selection is cleared once here, which is why replayed additions call addItem with
        ' UnSelectAllFirst False.
        unSelectAll()
        toList.Add(applyUndoRedoItem(entry))
        skipUndoAdditions = False
        ' The replay went past stateChange's own refresh, so the metafile is marked stale and
        ' settings and background are redone here with True arguments.
        metaFileValid = False
        validateSettings(True)
        updateBackground(True, False)
        RaiseEvent CanvasStateChange()
        RaiseEvent SelectedObjectChange()
        ' A group is described by its parts (the elements of a delete are re-added together).
        Dim kind As actionTypes = entry.actionType
        If kind = actionTypes.canvasChangeDDComponentsState AndAlso entry.undoRedoItems.Count > 0 Then kind = CType(entry.undoRedoItems(1), undoRedoItem).actionType
        ' A redo entry holds the reverse of the step it brings back.
        If verb = "Redo" And kind = actionTypes.canvasAddDDComponent Then
            kind = actionTypes.canvasRemoveDDComponent
        ElseIf verb = "Redo" And kind = actionTypes.canvasRemoveDDComponent Then
            kind = actionTypes.canvasAddDDComponent
        End If
        Select Case kind
            Case actionTypes.canvasRemoveDDComponent : Return verb & " Add Item"
            Case actionTypes.canvasAddDDComponent : Return verb & " Delete Item"
            Case actionTypes.canvasOrderChanged : Return verb & " Order Change"
            Case actionTypes.canvasAddExternalData, actionTypes.canvasRemoveExternalData : Return verb & " Data Set Change"
            Case Else : Return verb & " Change"
        End Select
errorH:
        ' The flag is also cleared on failure; otherwise every later user action would go
        ' unrecorded.
        skipUndoAdditions = False
        errorOut("DDCanvas:" & verb)
    End Function

    ''' <summary>
    ''' Applies one undo or redo entry and returns the entry that reverses it: a removal for an
    ''' addition and the reverse, the blueprint the element has now for a change, the present
    ''' stacking for an order change, the present design space for a data set change.
    ''' </summary>
    Private Function applyUndoRedoItem(ByVal entry As undoRedoItem) As undoRedoItem
        Dim reverse As New undoRedoItem
        reverse.actionType = entry.actionType
        reverse.componentID = entry.componentID
        ' The element is found by ID because replayed additions create new element objects and
        ' only the componentID carries over. The removal and single state-change branches act on
        ' this element.
        Dim dd As DDComponent = Item(entry.componentID)
        Select Case entry.actionType
            Case actionTypes.canvasRemoveDDComponent
                reverse.actionType = actionTypes.canvasAddDDComponent
                ' The current full blueprint is captured before deleting, so the reverse addition
                ' can rebuild the element as it stands now.
                reverse.changeDefinition = dd.DdSubComponent1.fullBluePrint(False)
                dd.deleteMe()
            Case actionTypes.canvasAddDDComponent
                reverse.actionType = actionTypes.canvasRemoveDDComponent
                reverse.changeDefinition = entry.changeDefinition
                ' The rebuilt element is given the recorded ID, so later entries that name this ID
                ' still find it.
                addItem(entry.changeDefinition, False).componentID = entry.componentID
            Case actionTypes.canvasChangeDDComponentState
                reverse.changeDefinition = dd.DdSubComponent1.fullBluePrint(False)
                ' Setting the blueprint applies the stored state; the element's own metafile is
                ' then marked stale so it is redrawn.
                dd.DdSubComponent1.bluePrint = entry.changeDefinition
                dd.DdSubComponent1.metaFileValid = False
            Case actionTypes.canvasChangeDDComponentsState
                reverse.undoRedoItems = New Collection
                ' Each part is replayed recursively and its own reverse is collected, so replaying
                ' a group of three parts yields a group of three reverse parts for the other list.
                For Each subItem As undoRedoItem In entry.undoRedoItems
                    reverse.undoRedoItems.Add(applyUndoRedoItem(subItem))
                Next
            Case actionTypes.canvasOrderChanged
                ' The present stacking collection becomes the reverse entry before the layer chain
                ' is rebuilt.
                reverse.undoRedoItems = layeredDDComponents
                ' The stacking is rebuilt from bottom to front, each element found by its ID first.
                Dim stack As New Collection
                ' Entries may hold element objects that have since been deleted and re-added, so
                ' each one is mapped to the live element with the same ID.
                For Each oldDD As DDComponent In entry.undoRedoItems
                    stack.Add(Item(oldDD.DdSubComponent1.componentID))
                Next
                ' Rebuilds the forward-linked layer chain. For a stack A, B, C, bottomDDComponent
                ' becomes A's layer, A points forward to B, and B points forward to C. An empty
                ' stack leaves bottomDDComponent Nothing.
                bottomDDComponent = Nothing
                Dim top As LayeredDDComponent = Nothing
                For Each dd In stack
                    Dim layer As New LayeredDDComponent(dd)
                    If top Is Nothing Then bottomDDComponent = layer Else top.nextComponentForward = layer
                    top = layer
                Next
            Case actionTypes.canvasAddExternalData, actionTypes.canvasRemoveExternalData
                If entry.actionType = actionTypes.canvasAddExternalData Then reverse.actionType = actionTypes.canvasRemoveExternalData Else reverse.actionType = actionTypes.canvasAddExternalData
                ' The flag is raised only while the design space's blueprint is captured under a
                ' fresh Document element, and it is lowered before the stored blueprint is
                ' applied.
                saveComponentIDs = True
                reverse.changeDefinition = DesignSpaceParent.bluePrint(New XmlDocument().CreateNode(XmlNodeType.Element, "Document", ""), True, "")
                saveComponentIDs = False
                ' Assigning the stored blueprint replaces the whole design space, not a single
                ' element.
                DesignSpaceParent.blueprint = entry.changeDefinition
        End Select
        Return reverse
    End Function

#Region " addItems "

    ''' <summary>
    ''' Creates an element from a blueprint node, choosing the adder by the node's name in lower
    ''' case, so "Text" and "TEXT" both reach addText. "barcode" and "barcode_linear" both give a
    ''' linear barcode, and "barcode_rss" and "barcode_databar" both give a DataBar barcode. An
    ''' unknown name shows a message box and returns Nothing.
    ''' </summary>
    Public Function addItem(ByVal blueprint As Xml.XmlNode, Optional ByVal UnSelectAllFirst As Boolean = True) As DDSubComponent

        On Error GoTo errorH
        Select Case LCase(blueprint.Name)
            Case "line"
                Return Me.addLine(blueprint, False, , UnSelectAllFirst)
            Case "micr"
                Return Me.addMICR(blueprint, UnSelectAllFirst)
            Case "text"
                Return Me.addText(blueprint, UnSelectAllFirst)
            Case "image"
                Return Me.addImage(blueprint, UnSelectAllFirst)
            Case "shape"
                ' A shape is always started as a rectangle, and the blueprint is applied over it
                ' afterwards.
                Return Me.addShape(blueprint, DDShapes.Rectangle, UnSelectAllFirst)
            Case "barcode", "barcode_linear"
                Return Me.addBarcode_Linear(blueprint, UnSelectAllFirst)
            Case "barcode_datamatrix"
                Return Me.addBarcode_DataMatrix(blueprint, UnSelectAllFirst)
            Case "barcode_aztec"
                Return Me.addBarcode_Aztec(blueprint, UnSelectAllFirst)
            Case "barcode_qrcode"
                Return Me.addBarcode_QRCode(blueprint, UnSelectAllFirst)
            Case "barcode_maxicode"
                Return Me.addBarcode_Maxicode(blueprint, UnSelectAllFirst)
            Case "barcode_pdf417"
                Return Me.addBarcode_PDF417(blueprint, UnSelectAllFirst)
            Case "barcode_rss", "barcode_databar"
                Return Me.addBarcode_Databar(blueprint, UnSelectAllFirst)
            Case Else
                MsgBox("DDCanvas:addItem-can't add item " & blueprint.Name)
        End Select
        Exit Function
errorH:
        errorOut("DDCanvas:addItem")
    End Function

    Public Function addLine() As DDLine
        On Error GoTo errorH
        RaiseEvent ActionOccured("Adding Line")

        Return Me.addLine(Nothing, False, , True)
        Exit Function
errorH:
        errorOut("DDCanvas:addLine")
    End Function
    ''' <summary>
    ''' Adds a line forced horizontal for 0 or 180 and vertical for 90 or 270, with no blueprint.
    ''' </summary>
    Public Function addLine(ByVal angle As RotationAngles) As DDLine
        On Error GoTo errorH
        Return Me.addLine(Nothing, True, angle, True)
        Exit Function
errorH:
        errorOut("DDCanvas:addLine")
    End Function


    ''' <summary>
    ''' Builds a DDLine, optionally from a blueprint, and optionally forces it horizontal or
    ''' vertical. When a blueprint is given, the jump to setName skips the progress event.
    ''' </summary>
    Public Function addLine(ByVal mblueprint As Xml.XmlNode, _
        Optional ByVal setAngle As Boolean = False, _
        Optional ByVal angle As RotationAngles = RotationAngles.angle_0, Optional ByVal UnSelectAllFirst As Boolean = True) As DDLine

        On Error GoTo errorH
        If Not (mblueprint Is Nothing) Then GoTo setName
        If setAngle = True And (angle = RotationAngles.angle_0 Or angle = RotationAngles.angle_180) Then
            RaiseEvent ActionOccured("Adding Horizontal Line")
        ElseIf setAngle = True And (angle = RotationAngles.angle_90 Or angle = RotationAngles.angle_270) Then
            RaiseEvent ActionOccured("Adding Vertical Line")
        Else
            RaiseEvent ActionOccured("Adding Line")
        End If

setName:
        Dim mL As New DDLine
        If UnSelectAllFirst Then Me.unSelectAll()
        Dim mDDC As DDComponent = New DDComponent(mL, Me)

        AddHandler mL.MouseMove, AddressOf containedComponent_MouseMove

        mL.ParentDDComponent.isHorizontallyStretchable = True
        mL.ParentDDComponent.isVerticallyStretchable = True
        mL.ParentDDComponent.isLine = True

        ' Listeners receive the element before its blueprint is applied, so at that moment they
        ' see its defaults.
        RaiseEvent NewComponentAdded(mL)

        If Not (mblueprint Is Nothing) Then mL.bluePrint = mblueprint

        ' The angle is applied after the blueprint and overrides it. For 0 or 180 the height is
        ' cut to the line thickness and lineAngle becomes 0; for 90 or 270 the width is cut and
        ' lineAngle becomes 90. With setAngle False, the blueprint's geometry stands.
        If setAngle Then
            If angle = RotationAngles.angle_0 Or angle = RotationAngles.angle_180 Then
                mL.componentHeight = mL.lineThickness
                mL.lineAngle = 0
            ElseIf angle = RotationAngles.angle_270 Or angle = RotationAngles.angle_90 Then
                mL.componentWidth = mL.lineThickness
                mL.lineAngle = 90
            End If
        End If
        ' The entry is recorded after the blueprint and angle are applied, so it holds the line's
        ' final definition, and undoing it removes the line.
        stateChange(mL.componentID, actionTypes.canvasAddDDComponent, mL.fullBluePrint)

        mL.ParentDDComponent.Selected = True
        metaFileValid = False

        validateSettings(True)
        updateBackground()
        Return mL
        Exit Function
errorH:
        errorOut("DDCanvas:addLine")
    End Function

    Public Function addBarcode_Linear() As DDBarcode_Linear
        On Error GoTo errorH
        RaiseEvent ActionOccured("Adding Linear Barcode")
        Return Me.addBarcode_Linear(Nothing, True)
        Exit Function
errorH:
        errorOut("DDCanvas:addBarcode_Linear")
    End Function

    ''' <summary>
    ''' Follows the same sequence as addLine without any angle handling. Barcodes are marked not
    ''' stretchable in either direction, and the background and settings refresh comes only from
    ''' stateChange.
    ''' </summary>
    Public Function addBarcode_Linear(ByVal mblueprint As Xml.XmlNode, Optional ByVal UnSelectAllFirst As Boolean = True) As DDBarcode_Linear

        On Error GoTo errorH


        Dim mB As New DDBarcode_Linear
        If UnSelectAllFirst Then Me.unSelectAll()
        Dim mDDC As DDComponent = New DDComponent(mB, Me)

        AddHandler mB.MouseMove, AddressOf containedComponent_MouseMove

        mB.ParentDDComponent.isHorizontallyStretchable = False
        mB.ParentDDComponent.isVerticallyStretchable = False

        RaiseEvent NewComponentAdded(mB)

        If Not (mblueprint Is Nothing) Then mB.bluePrint = mblueprint

        stateChange(mB.componentID, actionTypes.canvasAddDDComponent, mB.fullBluePrint)
        mB.ParentDDComponent.Selected = True
        metaFileValid = False


        Return mB
        Exit Function
errorH:
        errorOut("DDCanvas:addBarcode_Linear")
    End Function

    Public Function addBarcode_QRCode() As DDBarCode_QRCode
        On Error GoTo errorH
        RaiseEvent ActionOccured("Adding QRCode Barcode")
        Return Me.addBarcode_QRCode(Nothing, True)
        Exit Function
errorH:
        errorOut("DDCanvas:addBarcode_QRCode")
    End Function

    Public Function addBarcode_QRCode(ByVal mblueprint As Xml.XmlNode, Optional ByVal UnSelectAllFirst As Boolean = True) As DDBarCode_QRCode

        On Error GoTo errorH


        Dim mB As New DDBarCode_QRCode
        If UnSelectAllFirst Then Me.unSelectAll()
        Dim mDDC As DDComponent = New DDComponent(mB, Me)

        AddHandler mB.MouseMove, AddressOf containedComponent_MouseMove

        mB.ParentDDComponent.isHorizontallyStretchable = False
        mB.ParentDDComponent.isVerticallyStretchable = False

        RaiseEvent NewComponentAdded(mB)

        If Not (mblueprint Is Nothing) Then mB.bluePrint = mblueprint

        stateChange(mB.componentID, actionTypes.canvasAddDDComponent, mB.fullBluePrint)
        mB.ParentDDComponent.Selected = True
        metaFileValid = False


        Return mB
        Exit Function
errorH:
        errorOut("DDCanvas:addBarcode_QRCode")
    End Function

    Public Function addBarcode_Aztec() As DDBarCode_Aztec
        On Error GoTo errorH
        RaiseEvent ActionOccured("Adding Aztec Barcode")
        Return Me.addBarcode_Aztec(Nothing, True)
        Exit Function
errorH:
        errorOut("DDCanvas:addBarcode_Aztec")
    End Function

    Public Function addBarcode_Aztec(ByVal mblueprint As Xml.XmlNode, Optional ByVal UnSelectAllFirst As Boolean = True) As DDBarCode_Aztec

        On Error GoTo errorH


        Dim mB As New DDBarCode_Aztec
        If UnSelectAllFirst Then Me.unSelectAll()
        Dim mDDC As DDComponent = New DDComponent(mB, Me)

        AddHandler mB.MouseMove, AddressOf containedComponent_MouseMove

        mB.ParentDDComponent.isHorizontallyStretchable = False
        mB.ParentDDComponent.isVerticallyStretchable = False

        RaiseEvent NewComponentAdded(mB)

        If Not (mblueprint Is Nothing) Then mB.bluePrint = mblueprint

        stateChange(mB.componentID, actionTypes.canvasAddDDComponent, mB.fullBluePrint)
        mB.ParentDDComponent.Selected = True
        metaFileValid = False


        Return mB
        Exit Function
errorH:
        errorOut("DDCanvas:addBarcode_Aztec")
    End Function

    Public Function addBarcode_PDF417() As DDBarcode_PDF417
        On Error GoTo errorH
        RaiseEvent ActionOccured("Adding PDF417 Barcode")
        Return Me.addBarcode_PDF417(Nothing, True)
        Exit Function
errorH:
        errorOut("DDCanvas:addBarcode_PDF417")
    End Function

    Public Function addBarcode_PDF417(ByVal mblueprint As Xml.XmlNode, Optional ByVal UnSelectAllFirst As Boolean = True) As DDBarcode_PDF417

        On Error GoTo errorH


        Dim mB As New DDBarcode_PDF417
        If UnSelectAllFirst Then Me.unSelectAll()
        Dim mDDC As DDComponent = New DDComponent(mB, Me)

        AddHandler mB.MouseMove, AddressOf containedComponent_MouseMove

        mB.ParentDDComponent.isHorizontallyStretchable = False
        mB.ParentDDComponent.isVerticallyStretchable = False

        RaiseEvent NewComponentAdded(mB)

        If Not (mblueprint Is Nothing) Then mB.bluePrint = mblueprint

        stateChange(mB.componentID, actionTypes.canvasAddDDComponent, mB.fullBluePrint)
        mB.ParentDDComponent.Selected = True
        metaFileValid = False


        Return mB
        Exit Function
errorH:
        errorOut("DDCanvas:addBarcode_PDF417")
    End Function

    Public Function addBarcode_Maxicode() As DDBarcode_Maxicode
        On Error GoTo errorH
        RaiseEvent ActionOccured("Adding Maxicode Barcode")
        Return Me.addBarcode_Maxicode(Nothing, True)
        Exit Function
errorH:
        errorOut("DDCanvas:addBarcode_Maxicode")
    End Function

    Public Function addBarcode_Maxicode(ByVal mblueprint As Xml.XmlNode, Optional ByVal UnSelectAllFirst As Boolean = True) As DDBarcode_Maxicode

        On Error GoTo errorH


        Dim mB As New DDBarcode_Maxicode
        If UnSelectAllFirst Then Me.unSelectAll()
        Dim mDDC As DDComponent = New DDComponent(mB, Me)

        AddHandler mB.MouseMove, AddressOf containedComponent_MouseMove

        mB.ParentDDComponent.isHorizontallyStretchable = False
        mB.ParentDDComponent.isVerticallyStretchable = False

        RaiseEvent NewComponentAdded(mB)

        If Not (mblueprint Is Nothing) Then mB.bluePrint = mblueprint

        stateChange(mB.componentID, actionTypes.canvasAddDDComponent, mB.fullBluePrint)
        mB.ParentDDComponent.Selected = True
        metaFileValid = False


        Return mB
        Exit Function
errorH:
        errorOut("DDCanvas:addBarcode_DataMatrix")
    End Function

    Public Function addBarcode_DataMatrix() As DDBarcode_DataMatrix
        On Error GoTo errorH
        RaiseEvent ActionOccured("Adding DataMatrix Barcode")
        Return Me.addBarcode_DataMatrix(Nothing, True)
        Exit Function
errorH:
        errorOut("DDCanvas:addBarcode_DataMatrix")
    End Function

    Public Function addBarcode_DataMatrix(ByVal mblueprint As Xml.XmlNode, Optional ByVal UnSelectAllFirst As Boolean = True) As DDBarcode_DataMatrix

        On Error GoTo errorH


        Dim mB As New DDBarcode_DataMatrix
        If UnSelectAllFirst Then Me.unSelectAll()
        Dim mDDC As DDComponent = New DDComponent(mB, Me)

        AddHandler mB.MouseMove, AddressOf containedComponent_MouseMove

        mB.ParentDDComponent.isHorizontallyStretchable = False
        mB.ParentDDComponent.isVerticallyStretchable = False

        RaiseEvent NewComponentAdded(mB)

        If Not (mblueprint Is Nothing) Then mB.bluePrint = mblueprint

        stateChange(mB.componentID, actionTypes.canvasAddDDComponent, mB.fullBluePrint)
        mB.ParentDDComponent.Selected = True
        metaFileValid = False


        Return mB
        Exit Function
errorH:
        errorOut("DDCanvas:addBarcode_DataMatrix")
    End Function

    Public Function addBarcode_Databar() As DDBarCode_Databar
        On Error GoTo errorH
        RaiseEvent ActionOccured("Adding GS1 DataBar Barcode")
        Return Me.addBarcode_Databar(Nothing, True)
        Exit Function
errorH:
        errorOut("DDCanvas:aDDBarCode_Databar")
    End Function

    Public Function addBarcode_Databar(ByVal mblueprint As Xml.XmlNode, Optional ByVal UnSelectAllFirst As Boolean = True) As DDBarCode_Databar

        On Error GoTo errorH


        Dim mB As New DDBarCode_Databar
        If UnSelectAllFirst Then Me.unSelectAll()
        Dim mDDC As DDComponent = New DDComponent(mB, Me)

        AddHandler mB.MouseMove, AddressOf containedComponent_MouseMove

        mB.ParentDDComponent.isHorizontallyStretchable = False
        mB.ParentDDComponent.isVerticallyStretchable = False

        RaiseEvent NewComponentAdded(mB)

        If Not (mblueprint Is Nothing) Then mB.bluePrint = mblueprint

        stateChange(mB.componentID, actionTypes.canvasAddDDComponent, mB.fullBluePrint)
        mB.ParentDDComponent.Selected = True
        metaFileValid = False


        Return mB
        Exit Function
errorH:
        errorOut("DDCanvas:aDDBarCode_Databar")
    End Function

    Public Function addImage() As DDImage
        On Error GoTo errorH

        RaiseEvent ActionOccured("Adding Image")

        Return Me.addImage(Nothing, True)
        Exit Function
errorH:
        errorOut("DDCanvas:addImage")
    End Function

    ''' <summary>
    ''' Adds an image. An image left with no path whose first linked value is still standard is
    ''' discarded, and the function then returns Nothing without recording anything.
    ''' </summary>
    Public Function addImage(ByVal mblueprint As Xml.XmlNode, Optional ByVal UnSelectAllFirst As Boolean = True) As DDImage
        On Error GoTo errorH


        Dim mI As New DDImage
        If UnSelectAllFirst Then Me.unSelectAll()
        Dim mDDC As DDComponent = New DDComponent(mI, Me)

        AddHandler mI.MouseMove, AddressOf containedComponent_MouseMove

        mI.ParentDDComponent.isHorizontallyStretchable = True
        mI.ParentDDComponent.isVerticallyStretchable = True

        RaiseEvent NewComponentAdded(mI)


        ' With no blueprint the user is asked for a file (the new element's value is still the
        ' standard "Text"), and the image is then sized to its original dimensions.
        If mblueprint Is Nothing Then
            ' The chosen path is set first, and scaleOriginalDimensions then sizes the element
            ' from that image.
            mI.imagePath = frmDDImage.getImagePath(mI)
            mI.scaleOriginalDimensions()
        Else
            mI.bluePrint = mblueprint
        End If
        ' An empty path together with a standard first linked value leaves nothing to show, so the
        ' element is deleted and disposed before any undo entry exists.
        If mI.imagePath = "" And mI.LinkedDataValues(1).valueType = linkedValueTypes.standard Then
            mI.deleteMe()
            mI.Dispose()
            mI = Nothing
            Return Nothing
        End If

        stateChange(mI.componentID, actionTypes.canvasAddDDComponent, mI.fullBluePrint)
        mI.ParentDDComponent.Selected = True
        Me.metaFileValid = False
        Return mI
        Exit Function
errorH:
        errorOut("DDCanvas:addImage")
    End Function

    Public Function addMICR() As DDMicr
        On Error GoTo errorH


        RaiseEvent ActionOccured("Adding Micr")


        Return Me.addMICR(Nothing, True)
        Exit Function
errorH:
        errorOut("DDCanvas:addMICR")
    End Function

    ''' <summary>
    ''' Adds a MICR element; unlike lines, shapes, images and barcodes, no stretch flags are set
    ''' here.
    ''' </summary>
    Public Function addMICR(ByVal blueprint As Xml.XmlNode, Optional ByVal UnSelectAllFirst As Boolean = True) As DDMicr

        On Error GoTo errorH


        Dim m As New DDMicr
        If UnSelectAllFirst Then Me.unSelectAll()
        Dim mDDC As DDComponent = New DDComponent(m, Me)

        AddHandler m.MouseMove, AddressOf containedComponent_MouseMove

        RaiseEvent NewComponentAdded(m)

        If Not (blueprint Is Nothing) Then m.bluePrint = blueprint

        ' Applying the blueprint can leave the element marked deleted; in that case no undo entry
        ' is made and Nothing is returned.
        If m.deleted = False Then
            stateChange(m.componentID, actionTypes.canvasAddDDComponent, m.fullBluePrint)
            Me.metaFileValid = False
            m.ParentDDComponent.Selected = True
            Return m
        Else
            Return Nothing
        End If
        Exit Function
errorH:
        errorOut("DDCanvas:addMICR")
    End Function

    Public Function addText() As DDText
        On Error GoTo errorH


        RaiseEvent ActionOccured("Adding Text")

        Return Me.addText(Nothing, True)
        Exit Function
errorH:
        errorOut("DDCanvas:addText")
    End Function

    Public Function addText(ByVal blueprint As Xml.XmlNode, Optional ByVal UnSelectAllFirst As Boolean = True) As DDText

        On Error GoTo errorH


        Dim m As New DDText
        If UnSelectAllFirst Then Me.unSelectAll()
        Dim mDDC As DDComponent = New DDComponent(m, Me)

        AddHandler m.MouseMove, AddressOf containedComponent_MouseMove

        RaiseEvent NewComponentAdded(m)

        ' Text is recorded with whatever definition the blueprint produced, or with its defaults
        ' when no blueprint is given.
        If Not (blueprint Is Nothing) Then m.bluePrint = blueprint

        stateChange(m.componentID, actionTypes.canvasAddDDComponent, m.fullBluePrint)
        m.ParentDDComponent.Selected = True

        Me.metaFileValid = False
        Return m
        Exit Function
errorH:
        errorOut("DDCanvas:addText")
    End Function

    Public Function addShape(Optional ByVal UnSelectAllFirst As Boolean = True) As DDShape
        On Error GoTo errorH
        RaiseEvent ActionOccured("Adding Rectangle")
        Return Me.addShape(Nothing, DDShapes.Rectangle, UnSelectAllFirst)
        Exit Function
errorH:
        errorOut("DDCanvas:addShape")
    End Function

    ''' <summary>
    ''' shapeType sets the shape built when no blueprint is given, and it chooses the progress text.
    ''' When a blueprint is supplied, no progress event is raised.
    ''' </summary>
    Public Function addShape(ByRef blueprint As Xml.XmlNode, ByVal shapeType As DDShapes, Optional ByVal UnSelectAllFirst As Boolean = True) As DDShape

        On Error GoTo errorH
        Dim d1 As Date = Now
        If blueprint Is Nothing Then
            If shapeType = DDShapes.Ellipse Then
                RaiseEvent ActionOccured("Adding Ellipse")
            Else
                RaiseEvent ActionOccured("Adding Rectangle")
            End If
        End If

        Dim mS As New DDShape(shapeType)
        If UnSelectAllFirst = True Then Me.unSelectAll()
        Dim mDDC As DDComponent = New DDComponent(mS, Me)

        AddHandler mS.MouseMove, AddressOf containedComponent_MouseMove

        mS.ParentDDComponent.isHorizontallyStretchable = True
        mS.ParentDDComponent.isVerticallyStretchable = True

        RaiseEvent NewComponentAdded(mS)

        If Not (blueprint Is Nothing) Then mS.bluePrint = blueprint

        ' Unlike the barcode adders, shapes also run a full settings and background refresh with
        ' True after recording.
        stateChange(mS.componentID, actionTypes.canvasAddDDComponent, mS.fullBluePrint)
        mS.ParentDDComponent.Selected = True

        metaFileValid = False
        validateSettings(True)
        updateBackground()
        ResumeLayout(True)
        Return mS
        Exit Function
errorH:
        errorOut("DDCanvas:addShape")
    End Function


#End Region


    ''' <summary>
    ''' Selects each element whose box overlaps the rubber band and deselects the rest. Newly
    ''' deselected elements are added to unselectedDDComponents when that collection is supplied.
    ''' mIsLineSelected ends True only if a DDLine is among the elements that pass both tests.
    ''' </summary>
    Public Sub selectRubberbandSelected(Optional ByRef unselectedDDComponents As Collection = Nothing)
        On Error GoTo errorH

        Dim mDDC As DDComponent
        Dim bottomC, topC, leftC, rightC As Single
        ' The band is held in view coordinates; adding the scroll offsets moves it into the same
        ' point space as the elements' positions.
        Dim selectionRectangleParentXY As RectangleF = New RectangleF( _
           selectionRectangle.X + Me.DesignSpaceParent.ScrollX_Offset_pts, _
           selectionRectangle.Y + Me.DesignSpaceParent.ScrollY_Offset_pts, _
           Me.selectionRectangle.Width, Me.selectionRectangle.Height)

        Me.mIsLineSelected = False

        For Each mDDC In containedDDComponents()
            ' The canvas itself is never tested or selected.
            If Not (mDDC.DdSubComponent1 Is Me) Then


                topC = mDDC.DdSubComponent1.componentTop
                bottomC = topC + mDDC.DdSubComponent1.componentHeight
                ' An element passes when any of the three vertical tests holds. All comparisons
                ' are strict, so touching edges fail: with the band from 10 to 20, an element with
                ' top 20 and height 5 gives 20 > 20 false and is deselected.
                If selectionRectangleParentXY.Bottom > topC And selectionRectangleParentXY.Top < bottomC Then
                ElseIf selectionRectangleParentXY.Bottom > bottomC And selectionRectangleParentXY.Top < topC Then
                ElseIf selectionRectangleParentXY.Bottom < bottomC And selectionRectangleParentXY.Top > topC Then
                Else
                    ' Only elements that were selected are reported, so the collection holds just
                    ' the ones this pass deselected.
                    If mDDC.Selected Then
                        mDDC.Selected = False
                        If Not (unselectedDDComponents Is Nothing) Then unselectedDDComponents.Add(mDDC)
                    End If
                    GoTo nextDDComponent
                End If
                leftC = mDDC.DdSubComponent1.componentLeft
                rightC = leftC + mDDC.DdSubComponent1.componentWidth

                ' The same tests are applied to the horizontal spans. An element must overlap in
                ' both directions, but it need not lie fully inside the band.
                If selectionRectangleParentXY.Right > leftC And selectionRectangleParentXY.Left < rightC Then
                ElseIf selectionRectangleParentXY.Right > rightC And selectionRectangleParentXY.Left < leftC Then
                ElseIf selectionRectangleParentXY.Right < rightC And selectionRectangleParentXY.Left > leftC Then
                Else
                    If mDDC.Selected Then
                        mDDC.Selected = False
                        If Not (unselectedDDComponents Is Nothing) Then unselectedDDComponents.Add(mDDC)
                    End If

                    GoTo nextDDComponent
                End If

                If Not (mDDC.Selected) Then mDDC.Selected = True

                If TypeOf (mDDC.DdSubComponent1) Is DDLine Then
                    Me.mIsLineSelected = True
                End If
            End If
nextDDComponent:

        Next


        Exit Sub
errorH:
        errorOut("DDCanvas:selectRubberbandSelected")
    End Sub


    Private Sub DDCanvas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        On Error GoTo errorH


        ' The press point is cleared for any button, before the left-button check.
        mouseDownOnCanvasAtPoint = Nothing
        If Not (e.Button = System.Windows.Forms.MouseButtons.Left) Then Exit Sub

        Dim g As Graphics = Me.getCanvasGraphicsGDI

        ' Pixels divided by DPI give inches; these are converted to points and divided by zoom to
        ' reach design-space coordinates.
        Dim x = RulerConverter.UnitsToPoints(e.X / g.DpiX, supportedUnits.inch) / Me.Zoom
        Dim y = RulerConverter.UnitsToPoints(e.Y / g.DpiY, supportedUnits.inch) / Me.Zoom
        ' Ending a rubber-band drag: the band stops drawing, the selection is taken from its final
        ' rectangle, and the full background redraw resumes.
        If Me.bDrawingFocusRectange = True Then
            drawSelectionRectangle = False
            selectRubberbandSelected()
            endFastRedrawBackground()
            Me.validateSettings(True, True)
        End If

        Exit Sub
errorH:
        errorOut("DDCanvas:DDCanvas_MouseUp")
    End Sub

    ''' <summary>
    ''' Redraws the background once and then sets paintingBackground. endFastRedrawBackground clears
    ''' the flag before redrawing, so both full redraws run with the flag off, and the two calls are
    ''' meant to be paired.
    ''' </summary>
    Public Sub beginFastRedrawBackground()
        updateBackground()
        paintingBackground = True
    End Sub

    Public Sub endFastRedrawBackground()
        paintingBackground = False
        updateBackground()
    End Sub



End Class
