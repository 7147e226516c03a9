' A label subcomponent that keeps one or more linked values and turns each into text in one of
' four ways: fixed standard text, a cell from an external data table row chosen by the current
' label number, a formula resolved per label and cached, or a number counted up from a start and a
' step. The constructor always creates value 1, and setValuesRequired or an XML load adds more.
' The Value getter picks a LinkedDataValue by its 1-based index, resolves it for its mode and
' wraps the result in that value's prefix and suffix. The bluePrint getter and setter save and
' load every value as attributes on one element, and the load clears the formula caches. Edits and
' loads clear metaFileValid.
Imports System.Drawing.Drawing2D
Imports System.Text
Imports System.Drawing.Drawing2D.LinearGradientBrush
Imports System.Xml

Public Class DDLinkedSubComponent
    Inherits DDSubComponent
    ''' <summary>
    ''' A 1-based VB Collection of LinkedDataValue. The constructor adds item 1, so index 1 normally
    ''' exists.
    ''' </summary>
    Friend mLinkedDataValue As New Collection
    ''' <summary>
    ''' Starts True and is cleared after the first formula resolution. It is passed negated as
    ''' resolveValue's second argument, so the first resolution outside label opening gets False and
    ''' later ones get True.
    ''' </summary>
    Public AllowOneNonSilentError As Boolean = True

    Sub New()
        InitializeComponent()
        ' Value 1 is seeded here, so LinkedDataValues(1) and the unsuffixed XML attributes always
        ' have a target.
        Call mLinkedDataValue.Add(New LinkedDataValue(Me))
    End Sub

    ''' <summary>
    ''' Appends ValuesRequried - 1 values to whatever the collection already holds. On a fresh
    ''' instance, 3 gives values 1 to 3. A count below 1 only shows an error dialog.
    ''' </summary>
    Public Sub setValuesRequired(ValuesRequried As Integer)
        If ValuesRequried < 1 Then
            Dim ed As New frmErrorDisplay("DDLinkedSubComponent:New(ValuesRequried)", "Index is out of bounds", "ValuesRequired must be 1 or greater not " & ValuesRequried, "", "", True, False)
            ed.ShowDialog()
            ed.Dispose()
        ElseIf ValuesRequried = 1 Then
            'Don't need to do anything
        Else
            Dim lp As Integer
            For lp = 2 To ValuesRequried
                Call mLinkedDataValue.Add(New LinkedDataValue(Me))
            Next
        End If
    End Sub

    Friend ReadOnly Property LinkedDataValuesCount As Integer
        Get
            Return mLinkedDataValue.Count
        End Get
    End Property

    ''' <summary>
    ''' An index below 1 falls back to value 1. An index above Count lets the Collection raise.
    ''' Value, Item and bluePrint all read through this.
    ''' </summary>
    Friend Function LinkedDataValues(Optional ByVal LinkedDataValue_Index As Integer = 1) As LinkedDataValue
        If LinkedDataValue_Index < 1 Then
            Return mLinkedDataValue(1)
        Else
            Return mLinkedDataValue(LinkedDataValue_Index)
        End If
    End Function

    ''' <summary>
    ''' Makes the next formula read of each value re-resolve, even when the formula text and label
    ''' number match the cache. The XML load calls it.
    ''' </summary>
    Friend Sub invalidateCachedLinkedDataValues()
        Dim LDV As LinkedDataValue
        For Each LDV In mLinkedDataValue
            LDV.forceReloadValue = True
        Next
    End Sub

    ''' <summary>
    ''' This value may contain the current action being completed such as Updating if an action is currently occuring in the background; otherwise, it contains the text which will be used for the specified subcomponent
    ''' </summary>
    ''' <summary>
    ''' The element indexed directly, as in Me(1), is its Value.
    ''' </summary>
    Default Public Property Item(ByVal Index As Integer) As String
        Get
            ' Me(2) reads and writes value 2 through Value, with the same fallback to value 1 for
            ' an index below 1.
            Return Value(Index)
        End Get
        Set(ByVal newValue As String)
            Value(Index) = newValue
        End Set
    End Property

    ''' <summary>
    ''' The getter branches on the value's mode. The linked and formula branches may change the mode
    ''' to standard on failure, and every result gets the prefix and suffix added at the end.
    ''' </summary>
    Public Property Value(Optional ByVal Index As Integer = 1) As String
        Get
            Dim rtn As String = ""
            Dim LDV As LinkedDataValue = LinkedDataValues(Index)
            Select Case LDV.valueType
                Case linkedValueTypes.standard
                    rtn = LDV.mStandardValue
                Case linkedValueTypes.linked
                    ' Three guards cover a missing dataset, no entry for the table key, or no
                    ' table while not updating. Each one switches the value to standard for good
                    ' and shows a message, so later reads skip the lookup.
                    If getCanvas.ExternalDataSet Is Nothing Then
                        LDV.valueType = linkedValueTypes.standard
                        rtn = LDV.mStandardValue
                        MsgBox("There was no DataSource linked for " & TypeName(Me) & componentID & " to reference." & Chr(13) & "Resetting the value to the 'Standard Value'", MsgBoxStyle.Critical, "DDLinkedSubComponent:Value(Get) Error")
                        Return rtn
                    ElseIf getCanvas.ExternalData(LDV.mtableKey) Is Nothing Then
                        LDV.valueType = linkedValueTypes.standard
                        rtn = LDV.mStandardValue
                        MsgBox("There was no DataSource linked for " & TypeName(Me) & componentID & " to reference." & Chr(13) & "Resetting the value to the 'Standard Value'", MsgBoxStyle.Critical, "DDLinkedSubComponent:Value(Get) Error")
                        Return rtn
                    ElseIf getCanvas.ExternalData(LDV.mtableKey).linkedDataTable Is Nothing And getCanvas.ExternalData(LDV.mtableKey).updating = False Then
                        LDV.valueType = linkedValueTypes.standard
                        rtn = LDV.mStandardValue
                        MsgBox("There was no DataSource linked for " & TypeName(Me) & componentID & " to reference." & Chr(13) & "Resetting the value to the 'Standard Value'", MsgBoxStyle.Critical, "DDLinkedSubComponent:Value(Get) Error")
                        Return rtn
                    Else
                        ' While the source is updating, the text "updating" is returned instead of
                        ' a cell. It still gets the prefix and suffix.
                        If getCanvas.ExternalData(LDV.mtableKey).updating = False Then
                            Try
                                Dim RowVersion As DataRowVersion = DataRowVersion.Default
                                Dim linkedTable As DataTable = getCanvas.ExternalData(LDV.mtableKey).linkedDataTable
                                ' The label number is a 1-based row, clamped to the last row.
                                ' Label 7 on a 5-row table reads row 5, at index 4. A table with
                                ' no rows gives index -1, which throws and is caught below.
                                Dim rowNumber As Integer = getCanvas.currentLabelNumber
                                If linkedTable.Rows.Count < rowNumber Then
                                    rowNumber = linkedTable.Rows.Count
                                End If
                                Dim row As DataRow = linkedTable.Rows(rowNumber - 1)
                                ' A row deleted in the open data editor keeps its values until the editor's OK.
                                If row.RowState = DataRowState.Deleted Then RowVersion = DataRowVersion.Original
                                ' mLinkedValueColumn is a zero-based column index. A null cell
                                ' becomes the text "NULL".
                                If row.IsNull(linkedTable.Columns(LDV.mLinkedValueColumn), RowVersion) Then
                                    rtn = "NULL"
                                ElseIf LDV.mLinkedValueFullCell = False Then
                                    ' A byte-array cell returns the standard text but leaves
                                    ' valueType as linked, so the message comes back on each read.
                                    If IsArray(row.Item(LDV.mLinkedValueColumn, RowVersion)) Then
                                        rtn = LDV.mStandardValue
                                        MsgBox("Byte Arrays can not be linked to " & TypeName(Me) & "." & Chr(13) & "Resetting the value to the 'Standard Value'", MsgBoxStyle.Critical, "DDLinkedSubComponent:Value(Get) Error")
                                    Else
                                        ' Mid takes the 1-based mLinkedValueStart and
                                        ' mLinkedValueLength, so start 3 and length 2 on "ABCDE"
                                        ' give "CD". A start past the end gives "". A start below
                                        ' 1 throws, and the Catch handles it.
                                        rtn = Mid(row.Item(LDV.mLinkedValueColumn, RowVersion), LDV.mLinkedValueStart, LDV.mLinkedValueLength)
                                    End If
                                Else
                                    If IsArray(row.Item(LDV.mLinkedValueColumn, RowVersion)) Then
                                        rtn = LDV.mStandardValue
                                        MsgBox("Byte Arrays can not be linked to " & TypeName(Me) & "." & Chr(13) & "Resetting the value to the 'Standard Value'", MsgBoxStyle.Critical, "DDLinkedSubComponent:Value(Get) Error")
                                    Else
                                        rtn = row.Item(LDV.mLinkedValueColumn, RowVersion)
                                    End If
                                End If
                            Catch ex As Exception
                                ' Any failure while reading the row switches the value to standard
                                ' and shows the details. Exit Select jumps to the prefix and
                                ' suffix step.
                                LDV.valueType = linkedValueTypes.standard
                                rtn = LDV.mStandardValue

                                Dim ERD As New frmErrorDisplay("DDLinkedSubComponent:Value(Get) Error", "An error occured when trying to set the value of " & TypeName(Me) & componentID & ":" & vbCrLf & ex.Message & vbCrLf & "Resetting the value to the 'Standard Value'", ex.ToString, "", "", False, False)
                                ERD.ShowDialog()
                                ERD.Dispose()
                                Exit Select
                            End Try
                        Else
                            rtn = "updating"
                        End If
                    End If
                Case linkedValueTypes.formula
                    Try
                        ' The cache holds while the formula text and label number match the values
                        ' recorded at the last resolution and no reload is forced. Any change
                        ' makes it resolve again.
                        If LDV.lastFormulaValue <> LDV.mFormulaValue Or LDV.cachedFormulaValueForLabelNumber <> getCanvas.currentLabelNumber Or LDV.forceReloadValue = True Then
                            LDV.forceReloadValue = False
                            Dim FC As New FormulaControl(getCanvas)
                            Try
                            FormulaControl.displaySyntaxError = True
                            FormulaControl.displayGeneralError = True

                            ' The cache keys are recorded before resolving, and the flag was
                            ' cleared just above, so a later read with the same inputs uses the
                            ' cached result.
                            LDV.lastFormulaValue = LDV.mFormulaValue
                            LDV.cachedFormulaValueForLabelNumber = getCanvas.currentLabelNumber
                            FC.formula = LDV.mFormulaValue
                            ' While the parent design space is opening a label, resolveValue
                            ' always gets True as its second argument. Otherwise it gets the
                            ' negated AllowOneNonSilentError.
                            If getCanvas.DesignSpaceParent Is Nothing Then
                                LDV.cachedFormulaResolvedValue = FC.resolveValue(getCanvas.currentLabelNumber, Not AllowOneNonSilentError, 0)
                            Else
                                If getCanvas.DesignSpaceParent.LabelOpeningState Then
                                    LDV.cachedFormulaResolvedValue = FC.resolveValue(getCanvas.currentLabelNumber, True, 0)
                                Else
                                    LDV.cachedFormulaResolvedValue = FC.resolveValue(getCanvas.currentLabelNumber, Not AllowOneNonSilentError, 0)
                                End If
                            End If
                            AllowOneNonSilentError = False
                            rtn = LDV.cachedFormulaResolvedValue
                            Finally
                                ' The FormulaControl is disposed even when resolution throws. The
                                ' outer Catch then switches the value to standard, and because rtn
                                ' stays "", that read returns only the prefix and suffix.
                                FC.Dispose()
                            End Try
                        Else
                            rtn = LDV.cachedFormulaResolvedValue
                        End If
                    Catch ex As Exception
                        LDV.valueType = linkedValueTypes.standard

                        Dim ERD As New frmErrorDisplay("DDLinkedSubComponent:Value(Get) Error", "An error occured when trying to set the value of " & TypeName(Me) & componentID & ":" & Chr(13) & Chr(10) & ex.Message & Chr(13) & Chr(10) & "Resetting value to the Standard Value", ex.ToString, "", "", False, False)
                        ERD.ShowDialog(Me)
                        ERD.Dispose()
                    End Try
                Case linkedValueTypes.incremented
                    Try
                        ' The result is start + step * (label - 1), computed in Decimal. Start 10,
                        ' step 5 and label 3 give 20. The Decimal is turned into the String rtn
                        ' implicitly.
                        rtn = System.Convert.ToDecimal(LDV.mFormulaValueStart.Value) + (System.Convert.ToDecimal(LDV.mFormulaValueStep.Value) * (getCanvas.currentLabelNumber - 1))
                    Catch ex As Exception
                        LDV.valueType = linkedValueTypes.standard
                        Call Application.DoEvents()

                        ' Overflow and other conversion failures both switch the value to
                        ' standard. They only differ in the dialog shown.
                        If TypeOf ex Is OverflowException Then
                            Dim ed1 As New frmErrorDisplay("", "The number you have entered for " & TypeName(Me) & componentID & " is to large (or small) to process." & vbCrLf & "Please try breaking the number down into smaller portions to do this calculation." & vbCrLf & "For example; instead of using 12345678900... as a start increment value, enter 12345678 as the prefix (string) and 900... as the start increment value." & vbCrLf & "The value for this item has been reset to the Standard Value", "The valid incremented values after calculation are" & vbCrLf & "+/-79,228,162,514,264,337,593,543,950,335 with no decimal point;" & vbCrLf & "+/-7.9228162514264337593543950335 with 28 places to the right of the decimal;" & vbCrLf & "and the smallest non-zero number is +/-0.0000000000000000000000000001", "", "", False, False)
                            ed1.ShowDialog(Me)
                            ed1.Dispose()
                        Else
                            Dim ed As New frmErrorDisplay("DDLinkedSubComponent:Value(Get) Error", "The number you have entered for " & TypeName(Me) & componentID & ":" & vbCrLf & ex.Message & vbCrLf & "Resetting value to Standard Value", "The valid incremented values after calculation are" & vbCrLf & "+/-79,228,162,514,264,337,593,543,950,335 with no decimal point;" & vbCrLf & "+/-7.9228162514264337593543950335 with 28 places to the right of the decimal;" & vbCrLf & "and the smallest non-zero number is +/-0.0000000000000000000000000001", "", "", False, False)
                            ed.ShowDialog(Me)
                            ed.Dispose()
                        End If
                    End Try
                Case Else
                    ' A mode outside the four handled ones leaves rtn as "", so only the prefix
                    ' and suffix are returned.
                    MsgBox("Bad valueType in DDLinkedSubComponent")
            End Select
            ' Applies to every path, including "updating", "NULL" and the standard-text fallbacks.
            rtn = LDV.mAppendPrefix & rtn & LDV.mAppendSuffix
            Return rtn
        End Get
        Set(ByVal value As String)
            ' The setter writes the field the current mode edits: the start for incremented, the
            ' formula text for formula, the standard text for standard. metaFileValid is cleared
            ' only when that text actually changes.
            On Error GoTo err_handler
            Dim LDV As LinkedDataValue = LinkedDataValues(Index)
            If LDV.mValueType = linkedValueTypes.incremented Then
                ' Compares the precisionNumber's Value text with the new string, so setting the
                ' same start again leaves metaFileValid alone.
                If LDV.mFormulaValueStart.Value <> value Then
                    LDV.mFormulaValueStart.Value = value
                    metaFileValid = False
                End If
            ElseIf LDV.mValueType = linkedValueTypes.formula Then
                If LDV.mFormulaValue <> value Then
                    LDV.mFormulaValue = value
                    metaFileValid = False
                End If
            ElseIf LDV.mValueType = linkedValueTypes.standard Then
                If LDV.mStandardValue <> value Then
                    LDV.mStandardValue = value
                    metaFileValid = False
                End If
            Else
                ' A linked value is fed by its table column and has no editable text.
                ' validateSettings still runs after this message.
                MsgBox("Error: Can not set a value for linked data type")
            End If
            validateSettings()
            LDV = Nothing
            Exit Property
err_handler:
            errorOut("DDLinkedSubComponent:Value(Set)", False, True, 0, Nothing)
        End Set
    End Property

    ''' <summary>
    ''' Created on first show and then reused, so later shows reopen the same dialog instance.
    ''' </summary>
    Private propertyWindow_DDSubComponent As frmDDLinkedSubComponent
    Public Overrides Sub showPropertyWindow()
        On Error GoTo errH
        If propertyWindow_DDSubComponent Is Nothing Then propertyWindow_DDSubComponent = New frmDDLinkedSubComponent(Me)
        propertyWindow_DDSubComponent.ShowDialog(Me.ParentForm)
        Exit Sub
errH:       Call errorOut("DDLinkedSubComponent:showPropertyWindow", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' The element name used both to write and to read a node. On load it is compared without
    ''' regard to case.
    ''' </summary>
    Const mNodeName As String = "LinkedSubComponent"
    Private Shared everWarnedAboutUnsupportedFeature As Boolean = False
    Public Overrides ReadOnly Property NodeName() As String
        Get
            Return mNodeName
        End Get
    End Property
    ''' <summary>
    ''' Writes one element with twelve attributes per value. Value 1 uses plain names and value n
    ''' uses an "_n" suffix, so value 2's mode is "ValueType_2". Enum, number and Boolean fields are
    ''' turned into text implicitly.
    ''' </summary>
    Public Overrides ReadOnly Property bluePrint(ByVal parentNode As System.Xml.XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As System.Xml.XmlNode
        Get
            On Error GoTo err_handler
            Dim aDoc As XmlDocument = parentNode.OwnerDocument
            Dim Node As XmlNode = aDoc.CreateNode(XmlNodeType.Element, mNodeName, "")

            Dim aAtt As XmlAttribute
            Dim lp As Integer = 1
            Dim lpstring As String = ""
            For lp = 1 To mLinkedDataValue.Count
                If lp = 1 Then
                    lpstring = ""
                Else
                    lpstring = "_" & lp.ToString
                End If
                ' valueType is stored as the enum's number, and the setter reads it back with
                ' CInt.
                aAtt = aDoc.CreateAttribute("ValueType" & lpstring) : aAtt.Value = LinkedDataValues(lp).valueType : Node.Attributes.Append(aAtt)
                aAtt = aDoc.CreateAttribute("AppendPrefix" & lpstring) : aAtt.Value = LinkedDataValues(lp).mAppendPrefix : Node.Attributes.Append(aAtt)
                aAtt = aDoc.CreateAttribute("AppendSuffix" & lpstring) : aAtt.Value = LinkedDataValues(lp).mAppendSuffix : Node.Attributes.Append(aAtt)
                aAtt = aDoc.CreateAttribute("StandardValue" & lpstring) : aAtt.Value = LinkedDataValues(lp).mStandardValue : Node.Attributes.Append(aAtt)
                aAtt = aDoc.CreateAttribute("FormulaValue" & lpstring) : aAtt.Value = LinkedDataValues(lp).mFormulaValue : Node.Attributes.Append(aAtt)
                aAtt = aDoc.CreateAttribute("FormulaValueStart" & lpstring) : aAtt.Value = LinkedDataValues(lp).mFormulaValueStart.Value : Node.Attributes.Append(aAtt)
                aAtt = aDoc.CreateAttribute("FormulaValueStep" & lpstring) : aAtt.Value = LinkedDataValues(lp).mFormulaValueStep.Value : Node.Attributes.Append(aAtt)
                aAtt = aDoc.CreateAttribute("LinkedValueColumn" & lpstring) : aAtt.Value = LinkedDataValues(lp).mLinkedValueColumn : Node.Attributes.Append(aAtt)
                aAtt = aDoc.CreateAttribute("LinkedValueStart" & lpstring) : aAtt.Value = LinkedDataValues(lp).mLinkedValueStart : Node.Attributes.Append(aAtt)
                aAtt = aDoc.CreateAttribute("LinkedValueLength" & lpstring) : aAtt.Value = LinkedDataValues(lp).mLinkedValueLength : Node.Attributes.Append(aAtt)
                aAtt = aDoc.CreateAttribute("LinkedValueFullCell" & lpstring) : aAtt.Value = LinkedDataValues(lp).mLinkedValueFullCell : Node.Attributes.Append(aAtt)

                aAtt = aDoc.CreateAttribute("TableKey" & lpstring) : aAtt.Value = LinkedDataValues(lp).tableKey : Node.Attributes.Append(aAtt)
            Next lp
            aDoc = Nothing

            ' The node is attached to the parent first, so the base call can add its own child
            ' element under it. The base's returned node is not used.
            parentNode.AppendChild(Node)
            Dim baseNode As XmlNode = MyBase.bluePrint(Node, True, "")
            Return Node
err_handler:    errorOut("DDLinkedSubComponent:bluePrint", False, True, 0, Nothing)
        End Get
    End Property

    ''' <summary>
    ''' Reads a LinkedSubComponent node as the getter writes it ("_n" names fill value n, adding
    ''' values as needed) and hands its SubComponent child to the base.
    ''' </summary>
    Public Overrides WriteOnly Property bluePrint() As System.Xml.XmlNode
        Set(ByVal Value As System.Xml.XmlNode)
            On Error GoTo err_handler
            ' A node with another name is reported and nothing is loaded.
            If UCase(Value.Name) <> UCase(mNodeName) Then
                MsgBox(mNodeName & " was unable to parse " & Value.InnerXml & " FOR " & Value.Name & " NODE")
                Exit Property
            End If
            For Each aAtt As XmlAttribute In Value.Attributes
                Dim attName As String = aAtt.Name
                Dim lp As Integer = 1
                ' The last underscore splits off a numeric index. "StandardValue_3" gives value 3
                ' and name "StandardValue". "TableKey" has no underscore and fills value 1.
                Dim us As Integer = InStrRev(attName, "_")
                If us > 0 AndAlso IsNumeric(Mid(attName, us + 1)) Then
                    lp = CInt(Mid(attName, us + 1))
                    attName = Mid(attName, 1, us - 1)
                End If
                ' Grows the collection so "_3" attributes have a target even when only value 1
                ' exists. Values are never removed here, so extra values already present stay.
                While mLinkedDataValue.Count < lp
                    mLinkedDataValue.Add(New LinkedDataValue(Me))
                End While
                Dim LDV As LinkedDataValue = LinkedDataValues(lp)
                Select Case UCase(attName)
                    ' Writes the field directly. This skips the valueType setter's dataset check
                    ' and its cache reset.
                    Case "VALUETYPE" : LDV.mValueType = CType(CInt(aAtt.Value), linkedValueTypes)
                    Case "APPENDPREFIX" : LDV.mAppendPrefix = aAtt.Value
                    Case "APPENDSUFFIX" : LDV.mAppendSuffix = aAtt.Value
                    Case "STANDARDVALUE" : LDV.mStandardValue = aAtt.Value
                    Case "FORMULAVALUE" : LDV.mFormulaValue = aAtt.Value
                    Case "FORMULAVALUESTART" : LDV.mFormulaValueStart = New precisionNumber(aAtt.Value)
                    Case "FORMULAVALUESTEP" : LDV.mFormulaValueStep = New precisionNumber(aAtt.Value)
                    ' Malformed numeric or Boolean text throws and jumps to err_handler.
                    ' Attributes read before that stay applied.
                    Case "LINKEDVALUECOLUMN" : LDV.mLinkedValueColumn = CInt(aAtt.Value)
                    Case "LINKEDVALUESTART" : LDV.mLinkedValueStart = CInt(aAtt.Value)
                    Case "LINKEDVALUELENGTH" : LDV.mLinkedValueLength = CInt(aAtt.Value)
                    Case "LINKEDVALUEFULLCELL" : LDV.mLinkedValueFullCell = CBool(aAtt.Value)
                    Case "TABLEKEY" : LDV.mtableKey = aAtt.Value
                    Case Else
                        MsgBox("Error: " & mNodeName & "-unknown attribute:" & aAtt.Name)
                End Select
            Next
            For Each child As XmlNode In Value.ChildNodes
                ' Only a child named like the base node is passed to the base loader. Any other
                ' child is reported.
                If UCase(child.Name) = UCase(MyBase.NodeName) Then
                    MyBase.bluePrint = child
                Else
                    MsgBox(mNodeName & " was unable to parse " & child.OuterXml & " FOR " & child.Name & " NODE")
                End If
            Next
            ' Invalidating the cache makes every formula re-resolve after the load. Clearing
            ' metaFileValid marks the state as changed.
            invalidateCachedLinkedDataValues()
            metaFileValid = False
            Exit Property
err_handler:    errorOut("DDLinkedSubComponent:bluePrint", False, True, 0, Nothing)
        End Set
    End Property

End Class

''' <summary>
''' Holds one value's settings for every mode, plus its formula cache. It keeps a reference to its
''' owner so it can reach the canvas and clear the owner's metaFileValid.
''' </summary>
Public Class LinkedDataValue

    Dim mDDLinkedSubComponent As DDLinkedSubComponent
    Public Sub New(ByRef ld As DDLinkedSubComponent)
        mDDLinkedSubComponent = ld
    End Sub

    ''' <summary>
    ''' The key used to look up this value's table in the canvas's ExternalData.
    ''' </summary>
    Friend mtableKey As String = "1"
    Public Property tableKey() As String
        Get
            Return mtableKey
        End Get
        Set(ByVal value As String)
            mtableKey = value
        End Set
    End Property

    Friend mValueType As linkedValueTypes
    Public Property valueType() As linkedValueTypes
        Get
            Return mValueType
        End Get
        Set(ByVal value As linkedValueTypes)
            ' Setting -1 makes the cached-label check fail on the next formula read unless
            ' currentLabelNumber is -1. Asking for linked with no dataset switches an unlinked
            ' value to standard, and a value already linked stays as it is. metaFileValid is
            ' cleared only on a real change.
            cachedFormulaValueForLabelNumber = -1
            If value = linkedValueTypes.linked Then
                If mDDLinkedSubComponent.OwnerLabelComponent.DDCanvas1.ExternalDataSet Is Nothing Then
                    If value <> mValueType Then
                        mValueType = linkedValueTypes.standard
                        mDDLinkedSubComponent.metaFileValid = False 'SAVE
                    End If
                Else
                    If value <> mValueType Then
                        mValueType = value
                        mDDLinkedSubComponent.metaFileValid = False 'SAVE
                    End If
                End If
            Else
                If value <> mValueType Then
                    mValueType = value
                    mDDLinkedSubComponent.metaFileValid = False 'SAVE
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The text shown in standard mode and the fallback whenever a linked or incremented read
    ''' fails.
    ''' </summary>
    Friend mStandardValue As String = "Text"

    Friend mFormulaValue As String = "L#"

    ''' <summary>
    ''' The incremented mode's first number, used for label 1. It is also the text the Value setter
    ''' edits in that mode.
    ''' </summary>
    Friend mFormulaValueStart As New precisionNumber("1")

    Friend mFormulaValueStep As New precisionNumber("1")

    ''' <summary>
    ''' A zero-based index into the linked table's Columns.
    ''' </summary>
    Friend mLinkedValueColumn As Integer = 0

    Friend mLinkedValueStart As Integer = 1

    Friend mLinkedValueLength As Integer = 1

    ''' <summary>
    ''' When True, the whole cell is used. When False, only mLinkedValueStart and mLinkedValueLength
    ''' select a substring.
    ''' </summary>
    Friend mLinkedValueFullCell As Boolean = True

    ''' <summary>
    ''' The last formula result, returned unchanged while the cache keys still match.
    ''' </summary>
    Friend cachedFormulaResolvedValue As String = ""
    ''' <summary>
    ''' The label number the cached result was resolved for. It starts at 0 and is set to -1 by the
    ''' valueType setter.
    ''' </summary>
    Friend cachedFormulaValueForLabelNumber As Integer
    ''' <summary>
    ''' Set by invalidateCachedLinkedDataValues and cleared by the next formula resolution.
    ''' </summary>
    Public forceReloadValue As Boolean = False

    Friend mAppendPrefix As String = ""

    Friend mAppendSuffix As String = ""

    ''' <summary>
    ''' Starts as Nothing, which VB compares as "", so the first read of a non-empty formula always
    ''' resolves.
    ''' </summary>
    Public lastFormulaValue As String

End Class
