''' <summary>
''' this class is the home of everything that knows about designing an individual label
''' </summary>
''' <remarks></remarks>
Public Class LabelComponent
    'describes the layout of 1 unique design on the label
    Friend PrintingLayout As PrintOptions   '     (0)-> output print range definitions

    Friend DDCanvas1 As DDCanvas         '     (1)-> DDCanvas

    Public Event LabelNumberChanged()
    Friend WithEvents ExternalDataSet As New LinkedDataSet

    ''' <summary>
    ''' Builds a new canvas that shares this component's ExternalDataSet and the given design space,
    ''' then a PrintOptions bound to this component. The data set already exists here because field
    ''' initializers run before the constructor body.
    ''' </summary>
    Public Sub New(ByVal mDesignSpace As DesignSpace)
        DDCanvas1 = New DDCanvas(Me, ExternalDataSet, mDesignSpace)
        PrintingLayout = New PrintOptions(Me)
    End Sub
    ''' <summary>
    ''' The given canvas is used as is. The ExternalDataSet created by this instance's initializer
    ''' is not handed to it, so dataChanged events seen here come from that separate set.
    ''' </summary>
    Public Sub New(ByRef canvas As DDCanvas)
        DDCanvas1 = canvas
        PrintingLayout = New PrintOptions(Me)
    End Sub
    ''' <summary>
    ''' Both objects are stored as given, and the PrintOptions is not rebound to this component. It
    ''' stays tied to whatever owner it was built with.
    ''' </summary>
    Public Sub New(ByRef canvas As DDCanvas, ByRef PrintingOptions As PrintOptions)
        DDCanvas1 = canvas
        Me.PrintingLayout = PrintingOptions
    End Sub

    ''' <summary>
    ''' The canvas and print options are disposed only when disposing is True, but both references
    ''' are cleared in every case. Any error is sent to errorOut and not rethrown.
    ''' </summary>
    Friend Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo errorHandle
        If disposing Then
            ' Code to dispose the managed resources of the class

            If DDCanvas1 IsNot Nothing Then DDCanvas1.Dispose()
            If PrintingLayout IsNot Nothing Then PrintingLayout.Dispose()

            ' If a design space calls this then there will no longer be
            ' "a label component" since a labelComponent wrapper could be
            ' forming the 1 label. Therefore, this call should only come
            ' from labelComponent (though designSpace's bluePrint set property
            ' uses similar clearing code to avoid a label component round trip)
        End If
        ' Clearing these makes later dataChanged events exit at once, because the handler checks
        ' DDCanvas1 first.
        DDCanvas1 = Nothing
        PrintingLayout = Nothing
        Exit Sub
errorHandle:

        errorOut("DesignSpace:Dispose", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Runs when the linked data set reports a change for tableKey. Every path first marks the
    ''' document unsaved and clears cached formula values. Then it branches: a cancelled link closes
    ''' the form, a linked table raises LabelNumberChanged, and a missing table or a table without
    ''' data resets matching links to standard values. All branches end at updateDesign, which
    ''' redraws the canvas.
    ''' </summary>
    Private Sub ExternalDataSet_dataChanged(ByVal tableKey As String) Handles ExternalDataSet.dataChanged
        On Error GoTo errorHandle
        ' A disposed component has no canvas, so the event is ignored.
        If DDCanvas1 Is Nothing Then Exit Sub
        ' The document is marked unsaved before anything else. The cast needs ParentForm to be a
        ' frmMidaDexDocument; any other form jumps to errorHandle.
        CType(DDCanvas1.DesignSpaceParent.ParentForm, frmMidaDexDocument).bAllDesignChangesSaved = False


        ' set the linked subcomponents meta output file to invalid (to recalculate it)
        Dim ncv As Integer
        Dim ddc As DDComponent
        ' Every formula value of every linked subcomponent gets its
        ' cachedFormulaValueForLabelNumber set to -1, whichever table changed. Indexes run from 1
        ' to LinkedDataValuesCount.
        For Each ddc In DDCanvas1.containedDDComponents
            If TypeOf ddc.DdSubComponent1 Is DDLinkedSubComponent Then
                For ncv = 1 To CType(ddc.DdSubComponent1, DDLinkedSubComponent).LinkedDataValuesCount
                    If CType(ddc.DdSubComponent1, DDLinkedSubComponent).LinkedDataValues(ncv).mValueType = linkedValueTypes.formula Then
                        CType(ddc.DdSubComponent1, DDLinkedSubComponent).LinkedDataValues(ncv).cachedFormulaValueForLabelNumber = -1
                    End If
                Next
            End If
        Next

        ' find out if the external data has been successfully linked
        Dim mEds As LinkedData = ExternalDataSet.LinkedData(tableKey)
        ' If no LinkedData is registered under tableKey, links to that key can no longer resolve,
        ' so the code goes straight to the reset loop.
        If mEds Is Nothing Then GoTo leaveEDS
        ' When the user cancelled the link request, the document form is closed. The resets are
        ' skipped, but the canvas update below still runs.
        If mEds.ErrorLinkingExternalData_UserCanceledRequest_FormClose Then
            Me.DDCanvas1.DesignSpaceParent.ParentForm.Close()
            GoTo updateDesign
        End If
        ' if linked then label number changed events inform everyone if the value of what they link to has changed.
        If mEds.linkedDataTable IsNot Nothing Then
            ' The link succeeded. Listeners re-read their values, and nothing is reset.
            RaiseEvent LabelNumberChanged()
            GoTo updateDesign
        End If
' Reached when the table key is unknown or its LinkedData has no linkedDataTable.
leaveEDS:
        ' if we can't link anymore (or payed a demo version), then any items linking need to reset to constants
        Dim resetCount As Integer = 0
        Dim valueloop As Integer
        For Each ddc In DDCanvas1.containedDDComponents
            If TypeOf ddc.DdSubComponent1 Is DDLinkedSubComponent Then
                For valueloop = 1 To CType(ddc.DdSubComponent1, DDLinkedSubComponent).LinkedDataValuesCount
                    ' Only values of type linked whose tableKey equals the tableKey passed in are reset.
                    ' Formula values and links to other tables stay as they are. And evaluates
                    ' both sides.
                    If _
                      CType(ddc.DdSubComponent1, DDLinkedSubComponent). _
                      LinkedDataValues(valueloop).mValueType = linkedValueTypes.linked And _
                      tableKey = CType(ddc.DdSubComponent1, DDLinkedSubComponent). _
                      LinkedDataValues(valueloop).tableKey Then
                        ' Each matching value becomes a constant. Its subcomponent's metafile is
                        ' marked invalid so it is redrawn with the constant instead of table data.
                        CType(ddc.DdSubComponent1, DDLinkedSubComponent). _
                        LinkedDataValues(valueloop).mValueType = linkedValueTypes.standard
                        ddc.DdSubComponent1.metaFileValid = False
                        resetCount += 1
                    End If
                Next
            End If
        Next
        ' The message is worded by count: 3 resets give "There were 3 items…", 1 gives the
        ' singular text, and 0 shows nothing.
        If resetCount > 1 Then
            MsgBox("There were " & _
              CStr(resetCount) & " items linked to Table " & _
              tableKey & "." & vbCrLf & "They have been set back to a constant 'standard' value." _
              , MsgBoxStyle.Information, "Linked Item Value Reset")
        ElseIf resetCount = 1 Then
            MsgBox("There was 1 item linked to Table " & _
              tableKey & "." & vbCrLf & "It has been set back to a constant 'standard' value." _
              , MsgBoxStyle.Information, "Linked Item Value Reset")
        End If
        ' Raised even when nothing was reset, so listeners always re-read after a failed link.
        RaiseEvent LabelNumberChanged()

' All branches converge here. The metafile is invalidated before validateSettings, the background
' update and Refresh, so the repaint draws current data.
updateDesign:
        ' update designSpace
        DDCanvas1.metaFileValid = False
        DDCanvas1.validateSettings()
        DDCanvas1.updateBackground(False, False)
        DDCanvas1.Refresh()

        ' show in application recents dropdown list
        If Not mEds Is Nothing Then If Not mEds.ErrorLinkingExternalData_UserCanceledRequest_FormClose And (Not mEds.linkedDataTable Is Nothing Or resetCount > 0) Then DDCanvas1.saveExternalDataSourceState()
        Exit Sub
errorHandle:
        errorOut("DesignSpace:ExternalDataSet_dataChanged", False, True, 0, Nothing)
    End Sub

End Class
''' <summary>
''' root class that contains the master list of fields present in the data.
''' </summary>
''' <remarks></remarks>
Public Class LabelFields
    Implements Iblueprint
    ''' <summary>
    ''' Holds LabelField objects in index order. The constructor puts the serial-number field at
    ''' index 0.
    ''' </summary>
    Private fields As New ArrayList

    Private bPrinting As Boolean = False
    Private myDDCanvas As DDCanvas
    ''' <summary>
    ''' Empties and drops the list. Members that read fields are not meant to be called after this.
    ''' </summary>
    Friend Sub Dispose()
        On Error GoTo errorHandle
        If Not fields Is Nothing Then
            fields.Clear()
            fields = Nothing
        End If
        Exit Sub
errorHandle:

        errorOut("DesignSpace:Dispose", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    '''  when true, the ignores or offsets any number that we are trying to print by the order of the set
    ''' </summary>
    ''' <remarks></remarks>
    Public Property PrintingIgnoreCurrentLabelNumber() As Boolean
        Get
            Return bPrinting
        End Get
        Set(ByVal Value As Boolean)
            ' The flag is copied to each field in the list right now. Fields added later by the
            ' blueprint setter start with their own flag False.
            bPrinting = Value
            Dim lf As LabelField
            For Each lf In fields
                lf.PrintingIgnoreCurrentLabelNumber = Value
            Next
        End Set
    End Property

    ''' <summary>
    '''  get field by index
    ''' </summary>
    ''' <remarks></remarks>
    Public Default ReadOnly Property item(ByVal i As Integer) As LabelField
        Get
            ' Zero-based index into the list. An index outside 0 to FieldCount-1 makes the
            ' ArrayList throw.
            Return CType(fields(i), LabelField)
        End Get
    End Property

    ''' <summary>
    '''  get field by fieldName - case insensitive
    ''' </summary>
    ''' <remarks></remarks>
    Public Default ReadOnly Property item(ByVal fieldName As String) As LabelField
        Get
            For i As Integer = 0 To FieldCount - 1
                ' Names are compared without regard to case, and the first match wins. With
                ' "LabelField2" stored, "labelfield2" returns that field, and Nothing is returned
                ' when no name matches.
                If StrComp(fieldName, Me.item(i).fieldName, CompareMethod.Text) = 0 Then Return CType(fields.Item(i), LabelField)
            Next
            Return Nothing
        End Get
    End Property
    ''' <summary>
    '''  case insensitive lookup of name into index design, -1 if not found
    ''' </summary>
    ''' <remarks></remarks>
    Public Function getIndexFromName(ByVal fieldName As String) As Integer

        For i As Integer = 0 To FieldCount - 1
            ' Same case-insensitive, first-match rule as the name indexer, but this returns the
            ' position instead of the field.
            If StrComp(fieldName, Me.item(i).fieldName, CompareMethod.Text) = 0 Then Return i

        Next
        Return -1

    End Function

    ''' <summary>
    '''  returns the number of unique fields (subcomponents) that are available to choose from
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property FieldCount() As Integer
        Get
            Return fields.Count
        End Get
    End Property

    ''' <summary>
    '''  tells all data fields that they are fresh now
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub resetChangedFlag()
        Dim lf As LabelField
        For Each lf In fields
            lf.resetChangedFlag()
        Next
    End Sub

    ''' <summary>
    ''' True when no field other than the one at tryIndex has tryName, ignoring case. Renaming field
    ''' 3 to its own name passes, while an index outside the list, such as -1, checks every field.
    ''' And evaluates both sides.
    ''' </summary>
    Public ReadOnly Property isUniqueName(ByVal tryName As String, ByVal tryIndex As Integer) As Boolean
        Get
            For i As Integer = 0 To FieldCount - 1
                If i <> tryIndex And StrComp(tryName, Me.item(i).fieldName, CompareMethod.Text) = 0 Then Return False
            Next
            Return True
        End Get
    End Property

    ''' <summary>
    ''' True as soon as any field reports an unsaved change to its kind, constant or next serial
    ''' value. Serial advances made while printing are tracked separately below.
    ''' </summary>
    Public ReadOnly Property AnyUnsavedUpdates() As Boolean
        Get
            Dim lf As LabelField
            For Each lf In fields
                If lf.haveValuesChangedUnsaved Then Return True
            Next
            Return False
        End Get
    End Property
    Public ReadOnly Property AnyUnsavedSerialNumberAdvances() As Boolean
        Get
            Dim lf As LabelField
            For Each lf In fields
                If lf.haveSerialNumbersAdvancedUnsaved Then Return True
            Next
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Creates the ten default fields. Index 0 is a serial number starting at 1, and indexes 1 to 9
    ''' are constants with empty values named LabelField2 to LabelField10. All of them use the
    ''' owning canvas for the current label number.
    ''' </summary>
    Public Sub New(ByRef OwningCanvas As DDCanvas)
        ' basically list the 10 fields:

        myDDCanvas = OwningCanvas
        Dim mLabel As String = "Label"
        fields.Add(New LabelField(New precisionNumber("1"), OwningCanvas, "SerialNumber"))
        fields.Add(New LabelField("", OwningCanvas, mLabel & "Field2"))
        fields.Add(New LabelField("", OwningCanvas, mLabel & "Field3"))
        fields.Add(New LabelField("", OwningCanvas, mLabel & "Field4"))
        fields.Add(New LabelField("", OwningCanvas, mLabel & "Field5"))
        fields.Add(New LabelField("", OwningCanvas, mLabel & "Field6"))
        fields.Add(New LabelField("", OwningCanvas, mLabel & "Field7"))
        fields.Add(New LabelField("", OwningCanvas, mLabel & "Field8"))
        fields.Add(New LabelField("", OwningCanvas, mLabel & "Field9"))
        fields.Add(New LabelField("", OwningCanvas, mLabel & "Field10"))

    End Sub

    Private Const mNodeName As String = "LabelFields"

    Public ReadOnly Property NodeName() As String Implements Iblueprint.NodeName
        Get
            Return mNodeName
        End Get
    End Property

    ''' <summary>
    ''' Replaces the whole field list from a LabelFields node. Each LabelField child starts as an
    ''' empty constant field on this canvas and is then filled in from its node. Any other child is
    ''' reported and skipped. If the node name does not match, the current list is kept.
    ''' </summary>
    Public WriteOnly Property blueprint() As System.Xml.XmlNode Implements Iblueprint.bluePrint
        Set(ByVal Value As System.Xml.XmlNode)
            On Error GoTo errorHandle

            Dim a As String = ""
            Dim i As Integer

            Dim x As System.Xml.XmlNode
            x = Value
            If UCase(x.Name) = UCase(NodeName) Then
                fields.Clear()
                For i = 0 To x.ChildNodes.Count - 1
                    If UCase(x.ChildNodes.Item(i).Name) = UCase("LabelField") Then
                        ' The placeholder field is built with myDDCanvas, so loaded serial fields
                        ' still compute values from the owning canvas.
                        Dim addField As New LabelField("", myDDCanvas, "")
                        addField.blueprint = x.ChildNodes.Item(i)
                        fields.Add(addField)
                    Else
                        MsgBox(NodeName & " was unable to parse " & _
                          x.ChildNodes.Item(i).OuterXml & " FOR " & _
                          x.ChildNodes.Item(i).Name & " NODE")
                    End If
                Next
            Else
                MsgBox(NodeName & " was unable to parse " & x.InnerXml & " FOR " & x.Name & " NODE")
            End If
            x = Nothing

            Exit Property

errorHandle:

            errorOut("LabelFields:bluePrint", False, True, 0, Nothing)

        End Set
    End Property

    ''' <summary>
    ''' Builds a LabelFields element inside parentNode's owner document, so parentNode must belong
    ''' to a document. Each field appends its own element to ourNode, and the returned node is not
    ''' needed. On error it reports and returns Nothing.
    ''' </summary>
    Public Overridable ReadOnly Property bluePrint(ByVal parentNode As System.Xml.XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As System.Xml.XmlNode Implements Iblueprint.bluePrint
        Get
            On Error GoTo errorHandle

            Dim x As System.Xml.XmlNode
            Dim y As System.Xml.XmlDocument = parentNode.OwnerDocument
            Dim ourNode As System.Xml.XmlNode
            ourNode = y.CreateNode(System.Xml.XmlNodeType.Element, mNodeName, "")
            Dim lf As LabelField
            For Each lf In fields
                x = lf.bluePrint(ourNode, True, "")
            Next
            y = Nothing

            ' Appended only after all child field nodes have been added.
            parentNode.AppendChild(ourNode)
            Return ourNode

errorHandle:
            errorOut("LinkedData:bluePrint", False, True, 0, Nothing)

        End Get
    End Property

End Class
''' <summary>
''' Actual meat of the labelFields - defines who this field is
''' </summary>
''' <remarks></remarks>
Public Class LabelField
    Implements Iblueprint
    Protected myCanvas As DDCanvas
    Public fieldName As String = ""
    Private bisSerialNumber As Boolean = False
    Private mConstantValue As String
    Private mNextSerialNumber As precisionNumber
    Private bHaveValuesChangedUnsaved As Boolean = False
    Private bHaveSerialNumbersAdvancedUnsaved As Boolean = False
    Private bPrinting As Boolean = False

    ''' <summary>
    ''' Changing the kind marks the field unsaved. Setting the same value leaves the flag alone.
    ''' </summary>
    Public Property isSerialNumber() As Boolean
        Get
            Return bisSerialNumber
        End Get
        Set(ByVal Value As Boolean)
            If bisSerialNumber <> Value Then
                bHaveValuesChangedUnsaved = True
                bisSerialNumber = Value
            End If
        End Set
    End Property

    Public Property Constant_Value() As String
        Get
            Return mConstantValue
        End Get
        Set(ByVal Value As String)
            ' VB string comparison treats Nothing and "" as equal, so switching between them does
            ' not mark a change.
            If mConstantValue <> Value Then
                mConstantValue = Value
                bHaveValuesChangedUnsaved = True
            End If
        End Set
    End Property

    Public Property Next_SerialNumber() As precisionNumber
        Get
            Return mNextSerialNumber
        End Get
        Set(ByVal Value As precisionNumber)
            ' A change is recorded only when the stored and new number texts differ. The new
            ' object replaces the stored one.
            If mNextSerialNumber.Value <> Value.Value Then
                mNextSerialNumber = Value
                bHaveValuesChangedUnsaved = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Called after saving, so both unsaved flags start over from False.
    ''' </summary>
    Public Sub resetChangedFlag()
        bHaveValuesChangedUnsaved = False
        bHaveSerialNumbersAdvancedUnsaved = False
    End Sub
    Public ReadOnly Property haveValuesChangedUnsaved() As Boolean
        Get
            Return bHaveValuesChangedUnsaved
        End Get
    End Property
    Public ReadOnly Property haveSerialNumbersAdvancedUnsaved() As Boolean
        Get
            Return bHaveSerialNumbersAdvancedUnsaved
        End Get
    End Property

    ''' <summary>
    ''' Builds a constant field. Its next serial number still starts at "1", so turning on
    ''' isSerialNumber later counts from 1.
    ''' </summary>
    Public Sub New(ByVal ConstantValue As String, ByRef OwningCanvas As DDCanvas, ByVal fieldName As String)
        mConstantValue = ConstantValue
        mNextSerialNumber = New precisionNumber("1")
        myCanvas = OwningCanvas
        Me.fieldName = fieldName
    End Sub
    ''' <summary>
    ''' Builds a serial field that keeps the passed number object. incrementNextNumberBy later
    ''' changes that same object's Value.
    ''' </summary>
    Public Sub New(ByVal nextSerialValue As precisionNumber, ByRef OwningCanvas As DDCanvas, ByVal fieldName As String)
        bisSerialNumber = True
        mConstantValue = ""
        mNextSerialNumber = nextSerialValue
        myCanvas = OwningCanvas
        Me.fieldName = fieldName
    End Sub

    ''' <summary>
    '''  when true, the ignores or offsets any number that we are trying to print by the order of the set
    ''' </summary>
    ''' <remarks></remarks>
    Public Property PrintingIgnoreCurrentLabelNumber() As Boolean
        Get
            Return bPrinting
        End Get
        Set(ByVal bPrinting As Boolean)
            Me.bPrinting = bPrinting
        End Set
    End Property

    ''' <summary>
    ''' A constant field returns its text. A serial field adds currentLabelNumber - 1 to the next
    ''' serial number: with next serial 100, label 1 shows 100 and label 5 shows 104. While
    ''' PrintingIgnoreCurrentLabelNumber is True, the stored next serial is returned without that
    ''' offset.
    ''' </summary>
    Public ReadOnly Property Value() As String
        Get
            If isSerialNumber Then
                If PrintingIgnoreCurrentLabelNumber Then Return mNextSerialNumber.Value
                Dim add As New precisionNumber(CStr(myCanvas.currentLabelNumber - 1))
                Return mNextSerialNumber.op_Add(add).Value
            Else
                Return mConstantValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Adds offset to the stored number in place, for example 100 advanced by 25 becomes 125. This
    ''' sets only the advance flag, not the value-change flag, so AnyUnsavedSerialNumberAdvances can
    ''' report it on its own.
    ''' </summary>
    Public Sub incrementNextNumberBy(ByVal offset As Integer)
        mNextSerialNumber.Value = mNextSerialNumber.op_Add(New precisionNumber(CStr(offset))).Value
        bHaveSerialNumbersAdvancedUnsaved = True
    End Sub

    Private Const mNodeName As String = "LabelField"

    Public ReadOnly Property NodeName() As String Implements Iblueprint.NodeName
        Get
            Return mNodeName
        End Get
    End Property
    ''' <summary>
    ''' Reads the attributes written by the getter below, ignoring case. Missing attributes keep
    ''' their constructor defaults, and unknown ones are reported while loading goes on. Fields are
    ''' assigned directly, so loading never sets the unsaved flags.
    ''' </summary>
    Public WriteOnly Property blueprint() As System.Xml.XmlNode Implements Iblueprint.bluePrint
        Set(ByVal Value As System.Xml.XmlNode)
            On Error GoTo errorHandle

            Dim a As String = ""
            Dim i As Integer

            Dim x As System.Xml.XmlNode
            x = Value
            If UCase(x.Name) = UCase(NodeName) Then
                For i = 0 To x.Attributes.Count - 1
                    Select Case UCase(x.Attributes.Item(i).Name)
                        Case UCase("isSerialNumber")
                            ' The getter writes Boolean.ToString, "True" or "False", which CBool
                            ' reads back.
                            bisSerialNumber = CBool(x.Attributes.Item(i).Value)
                        Case UCase("nextSerialNumber")
                            mNextSerialNumber = New precisionNumber(x.Attributes.Item(i).Value)
                        Case UCase("ConstantValue")
                            mConstantValue = x.Attributes.Item(i).Value
                        Case UCase("fieldName")
                            fieldName = x.Attributes.Item(i).Value
                        Case Else
                            MsgBox("Error: " & NodeName & "-unknown attribute:" & x.Attributes.Item(i).Name, MsgBoxStyle.OkOnly, Nothing)
                    End Select
                Next
            Else
                MsgBox(NodeName & " was unable to parse " & x.InnerXml & " FOR " & _
                x.Name & " NODE")
            End If

            x = Nothing

            Exit Property

errorHandle:

            errorOut("LinkedData:bluePrint", False, True, 0, Nothing)

        End Set
    End Property


    ''' <summary>
    ''' Writes isSerialNumber, nextSerialNumber, ConstantValue and fieldName as attributes on a new
    ''' LabelField element, appends it to parentNode and returns it. The setter above reads these
    ''' same names.
    ''' </summary>
    Public Overridable ReadOnly Property bluePrint(ByVal parentNode As System.Xml.XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As System.Xml.XmlNode Implements Iblueprint.bluePrint
        Get
            On Error GoTo errorHandle

            Dim y As System.Xml.XmlDocument = parentNode.OwnerDocument
            Dim ourNode As System.Xml.XmlNode
            ourNode = y.CreateNode(System.Xml.XmlNodeType.Element, mNodeName, "")
            Dim xAttr As System.Xml.XmlAttribute

            xAttr = y.CreateAttribute("isSerialNumber")
            xAttr.Value = isSerialNumber.ToString
            ourNode.Attributes.Append(xAttr)

            xAttr = y.CreateAttribute("nextSerialNumber")
            ' A missing number is written as "1", the same start value the constructors use.
            If mNextSerialNumber Is Nothing Then
                xAttr.Value = "1"
            Else
                xAttr.Value = mNextSerialNumber.Value
            End If
            ourNode.Attributes.Append(xAttr)

            xAttr = y.CreateAttribute("ConstantValue")
            xAttr.Value = mConstantValue
            ourNode.Attributes.Append(xAttr)

            xAttr = y.CreateAttribute("fieldName")
            xAttr.Value = fieldName
            ourNode.Attributes.Append(xAttr)
            y = Nothing

            parentNode.AppendChild(ourNode)
            Return ourNode

errorHandle:

            errorOut("LinkedData:bluePrint", False, True, 0, Nothing)

        End Get
    End Property


End Class
