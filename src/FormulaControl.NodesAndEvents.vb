' Provides the formula editor's helper routines, its node type, its error codes and its keyboard
' and load handling. KeyDown sets the OkToMakeColor flag, and makeColor only colours text in
' txFormula while that flag is on. KeyUp turns Enter into a NewForumulaSubmitted event and
' forwards every other key as KeyUp. evaluateAllVariables walks a list of formulaNode items and
' folds each "name = value" run into a setVariable call, removing the consumed nodes as it goes.
Imports System.Windows.Forms

Partial Public Class FormulaControl
    Inherits UserControl

    ''' <summary>
    ''' Scans the 1-based collection in place. A value seen with no pending "=" becomes the
    ''' candidate name. An "=" operator arms the assignment. The next node whose operator is empty
    ''' (a value node) completes it. For [a, =, 5]: at x=3 it calls setVariable("a",
    ''' dereference("5")), blanks the value node, removes items 2 and 1, and sets x to 0. The loop's
    ''' x += 1 then lands on the blanked node, now at position 1.
    ''' </summary>
    Private Sub evaluateAllVariables(ByRef formulaEntities As Collection)
        Dim x As Integer = 1
        Dim valueEntity As formulaNode
        Dim compileVariableName As String = ""
        Dim compileVariableExpression As String
        Dim currentOperation As String = ""
        compileVariableExpression = ""
        Dim NeedRecalc As Boolean = False

        While formulaEntities.Count >= x
            valueEntity = formulaEntities.Item(x)
            If Not (valueEntity.value = "") And compileVariableExpression = "" Then

                If variableList.ContainsKey(valueEntity.value) Then NeedRecalc = True

                compileVariableName = valueEntity.value

            Else

                ' Nodes built from a value leave operator as Nothing, and VB string comparison
                ' treats Nothing as equal to "", so such nodes fall into Case "".
                Select Case (valueEntity.operator)
                    Case "="
                        compileVariableExpression = valueEntity.operator
                    Case ""
                        If compileVariableExpression = "=" And compileVariableName <> "" Then
                            setVariable(compileVariableName, dereference(valueEntity.value))
                            valueEntity.value = ""
                            ' Item x-1 is removed before x-2 so that the first removal does not
                            ' shift the position of the second.
                            formulaEntities.Remove(x - 1)
                            formulaEntities.Remove(x - 2)
                            ' This combines with the x += 1 below to leave x two places back, on
                            ' the blanked node's new position after the two removals.
                            x -= 3
                            compileVariableExpression = ""

                        End If
                    ' Any other operator breaks a pending assignment, so the partly built name and
                    ' "=" are dropped.
                    Case Else
                        compileVariableName = ""
                        compileVariableExpression = ""

                End Select
            End If
            x += 1
        End While
    End Sub
    ''' <summary>
    ''' A length of -1 or less keeps the current selection length and only moves the start. Nothing
    ''' changes while OkToMakeColor is False.
    ''' </summary>
    Private Sub makeColor(ByVal start As Integer, ByVal length As Integer, ByVal color As Color)
        If OkToMakeColor Then
            txFormula.SelectionStart = start
            If length > -1 Then
                txFormula.SelectionLength = length
            End If
            txFormula.SelectionColor = color


        End If

    End Sub
    ''' <summary>
    ''' Replaces case-insensitively and repeats until a pass changes nothing, so replacements that
    ''' create new matches are also collapsed. For example, "aaa" with "aa" replaced by "a" becomes
    ''' "aa" and then "a".
    ''' </summary>
    Private Function replaceAll(ByVal source As String, ByVal strFind As String, ByVal strReplace As String) As String
        On Error GoTo L0
        replaceAll = Replace(source, strFind, strReplace, 1, -1, CompareMethod.Text)
        While Not replaceAll = Replace(replaceAll, strFind, strReplace, 1, -1, CompareMethod.Text)
            replaceAll = Replace(replaceAll, strFind, strReplace, 1, -1, CompareMethod.Text)
        End While
        Exit Function
L0: errorOut("FormulaControl:replaceAll", False, True, 0, Nothing)
    End Function
    Public Function isFinite(ByVal num As String) As Boolean
        If IsNumeric(num) Then
            ' These checks ignore letter case, surrounding spaces and a leading sign.
            Dim bare As String = num.Trim().TrimStart("-"c, "+"c)
            If String.Equals(bare, "NaN", StringComparison.OrdinalIgnoreCase) Then
                Return False
            End If
            If String.Equals(bare, "Infinity", StringComparison.OrdinalIgnoreCase) Then
                Return False
            End If
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Keeps the inner text box filling the whole control.
    ''' </summary>
    Private Sub Formula_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        On Error GoTo L0
        txFormula.Size = Me.Size
        Exit Sub
L0: errorOut("NumberBox:NumberBox_Resize", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Holds one formula token: either a value or an operator, set according to MakeOperator. The
    ''' constructor with a text argument leaves the other field as Nothing.
    ''' </summary>
    Private Class formulaNode
        Public value As String
        Public [operator] As String
        Public Sub New()
            value = ""
            [operator] = ""
        End Sub
        Public Sub New(ByVal formulaValue As String, Optional ByVal MakeOperator As Boolean = False)
            If MakeOperator Then
                [operator] = formulaValue
            Else
                value = formulaValue
            End If
        End Sub
    End Class
    ''' <summary>
    ''' No values are assigned, so members count up from None = 0 in declaration order, and
    ''' inserting a member renumbers every later one.
    ''' </summary>
    Public Enum ErrorTypes

        None

        ParseError

        No_Linked_Tables

        Bad_Table_Index

        No_Data_Linked

        Row_Index_OutOfBounds

        Col_Index_OutOfBounds

        Bad_Field_Index

        Expected__Rows_Columns_Field_or_FieldName

        Unknown_TABLEMacro_

        Chr_ChrCode_OutOfBounds

        Bad_Chr_Value

        LEFT_Length_NotNumeric

        LEFT_Length_NotPositive

        RIGHT_Length_NotPositive

        RIGHT_Length_NotNumeric

        MID_StartIndex_NotNumeric

        MID_StartIndex_NotPositive

        MID_LengthIndex_NotNumeric

        MID_LengthIndex_NotPositive

        MID_StartIndex_OutOfBounds

        UnTerminatedStringConstant

        FunctionOnlyAvailableInPRO

        CURRENCY_Expression_NotNumeric

        CURRENCY_DecimalPlaces_NotNumeric

        CURRENCY_DecimalPlaces_Negative

        NUMBER_Expression_NotNumeric

        NUMBER_DecimalPlaces_NotNumeric

        NUMBER_DecimalPlaces_Negative

        NUMBER_UseParenForNeg_NotBoolean

        NUMBER_GroupDigits_NotBoolean

        BASE2_Expression_NotNumeric

        BASE2_Offset_NotNumeric

        BASE4_Expression_NotNumeric

        BASE4_Offset_NotNumeric

        Cannot_Subtract_Text

        Cannot_Muliply_Text

        Cannot_Divide_Text

        Too_Many_Parameters
        Too_Few_Parameters

        FieldName_DoesNotExist

        NoClosingParan

        NoOpeningParan

        LabelField_Index_OutOfBounds
        Bad_LabelField_Index

        Bad_ISO7094_Value

        Bad_MOD10_Value

        GeneralError

    End Enum

#Region "Event Definitions"
    Public Delegate Sub KeyUpEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    Public Delegate Sub NewForumulaSubmittedEventHandler(ByVal sender As FormulaControl)
#End Region

    Private Sub txFormula_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txFormula.KeyDown
        ' Deletion, arrow and modifier keys turn colouring off so that makeColor leaves the caret
        ' and selection alone. Any other key turns it back on.
        If e.KeyCode = Keys.Back Or e.KeyCode = Keys.Delete Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.ShiftKey Or e.KeyCode = Keys.Menu Or e.KeyCode = Keys.ControlKey Then
            OkToMakeColor = False
        Else
            OkToMakeColor = True
        End If


    End Sub
    Private Sub txFormula_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txFormula.KeyUp
        On Error GoTo L1
        ' Enter submits the formula and is not forwarded as a KeyUp event.
        If e.KeyCode = Keys.Enter Then

            RaiseEvent NewForumulaSubmitted(Me)
            Exit Sub
        End If
        RaiseEvent KeyUp(sender, e)

        Exit Sub
L1: errorOut("FormulaControl:txFormula_KeyDown", False, True, 0, Nothing)
    End Sub
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)

        OkToMakeColor = True
        ' This runs before the base OnLoad, so the control's state is set before Load handlers
        ' run.
        resolveValue(labelNumber, True, 0)
        MyBase.OnLoad(e)



    End Sub

End Class
