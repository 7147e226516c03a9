' Evaluates the formula typed into txFormula and turns parser error codes into result tokens and,
' when asked, modal message boxes. resolveValue resets the per-run state (the validity flag, the
' variable dictionary, the parse index and the largest row count across linked tables), repaints
' the whole text in the normal color, passes the text to resolveExpression and returns the root
' node's value. setVariable and dereference read and write variableList, which resolveValue
' empties at the start of each run, so formula variables last only for one evaluation.
' ErrorMessageFromErrorType is Shared, so it can map an ErrorTypes value to its token without a
' control instance.
Option Strict Off
Option Explicit On

Imports System.Drawing
Imports System.Windows.Forms
Imports MidaDex.DoubleDotNET

Partial Public Class FormulaControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Returns a short token naming the error, usually the enum member's own name, so the caller
    ''' can use it as the formula's visible result. When returnOnly is False and displaySyntaxError
    ''' is set, most cases also show a modal box, and most then clear the flag so only the first
    ''' error of a run interrupts the user. appendedMessage is added in parentheses to the
    ''' index-error tokens. canvas is read only by the two LabelField cases, which put the field
    ''' count in the message.
    ''' </summary>
    Public Shared Function ErrorMessageFromErrorType(ByVal et As FormulaControl.ErrorTypes, returnOnly As Boolean, Optional appendedMessage As String = "", Optional canvas As DDCanvas = Nothing) As String
        ' Default result, so an ErrorTypes value with no Case below (and None itself) yields an
        ' empty string.
        ErrorMessageFromErrorType = ""
        Select Case et
            Case FormulaControl.ErrorTypes.None
                ErrorMessageFromErrorType = ""
            Case FormulaControl.ErrorTypes.NoClosingParan
                ErrorMessageFromErrorType = "Missing_Closing_Parenthesis"
            Case FormulaControl.ErrorTypes.NoOpeningParan
                ErrorMessageFromErrorType = "Missing_Opening_Parenthesis"
            Case FormulaControl.ErrorTypes.ParseError
                ErrorMessageFromErrorType = "ParseError"
            Case FormulaControl.ErrorTypes.UnTerminatedStringConstant
                ErrorMessageFromErrorType = "UnTerminatedStringConstant"
            Case FormulaControl.ErrorTypes.Too_Many_Parameters
                ' The And operators here are not short-circuiting, but both operands are plain
                ' Booleans. The box appears only while the flag is still set and the caller has
                ' not asked for the string alone.
                If displaySyntaxError And Not returnOnly Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "Too many parameters were passed into a macro.  Please edit the formula accordingly.", MsgBoxStyle.Critical, "Formula Syntax Error - Too many parameters")
                End If
                ErrorMessageFromErrorType = "Too_Many_Parameters"
            Case FormulaControl.ErrorTypes.Too_Few_Parameters
                If displaySyntaxError And Not returnOnly Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "Too few parameters were passed into a macro.  Please edit the formula accordingly.", MsgBoxStyle.Critical, "Formula Syntax Error - Too many parameters")
                End If
                ErrorMessageFromErrorType = "Too_Few_Parameters"
            Case FormulaControl.ErrorTypes.FieldName_DoesNotExist
                If displaySyntaxError And Not returnOnly Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The field name provided for the FIELDNAME macro does not exist.  Please edit the formula accordingly.", MsgBoxStyle.Critical, "Formula Syntax Error - Unknown FieldName")
                End If
                ErrorMessageFromErrorType = "FieldName_DoesNotExist"
            Case FormulaControl.ErrorTypes.Cannot_Subtract_Text
                If displaySyntaxError And Not returnOnly Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "You can not subtract a word. Please edit the formula accordingly.", MsgBoxStyle.Critical, "Formula Syntax Error - Arithmetic Operation on Text")
                End If
                ErrorMessageFromErrorType = "Cannot_Subtract_Text"
            Case FormulaControl.ErrorTypes.Cannot_Muliply_Text
                If displaySyntaxError And Not returnOnly Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "You can not multiply by a word.  Please edit the formula accordingly.", MsgBoxStyle.Critical, "Formula Syntax Error - Arithmetic Operation on Text")
                End If
                ErrorMessageFromErrorType = "Cannot_Muliply_Text"
            Case FormulaControl.ErrorTypes.Cannot_Divide_Text
                If displaySyntaxError And Not returnOnly Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "You can not divide by a word.  Please edit the formula accordingly.", MsgBoxStyle.Critical, "Formula Syntax Error - Arithmetic Operation on Text")
                End If
                ErrorMessageFromErrorType = "Cannot_Divide_Text"
            Case FormulaControl.ErrorTypes.NUMBER_UseParenForNeg_NotBoolean
                If displaySyntaxError And Not returnOnly Then MsgBox("The expression could not be resolved." & vbCrLf & "The NUMBER macro did not receive an acceptable value (TRUE, FALSE, 0, 1) for the parameter (parameter 3) determining whether to display negative numbers in parentheses.  Please edit the formula accordingly.", MsgBoxStyle.Critical, "Formula Syntax Error")
                ErrorMessageFromErrorType = "NUMBER_UseParenForNeg_NotBoolean"
            Case FormulaControl.ErrorTypes.NUMBER_GroupDigits_NotBoolean
                If displaySyntaxError And Not returnOnly Then MsgBox("The expression could not be resolved." & vbCrLf & "The NUMBER macro did not receive an acceptable value (TRUE, FALSE, 0, 1) for the parameter (parameter 4) determining whether to group numbers.  Please edit the formula accordingly.", MsgBoxStyle.Critical, "Formula Syntax Error")
                ErrorMessageFromErrorType = "NUMBER_GroupDigits_NotBoolean"
            ' One branch serves six not-numeric errors from four macros: it picks the macro name
            ' for the message, then returns the token matching the exact enum member.
            Case FormulaControl.ErrorTypes.CURRENCY_Expression_NotNumeric, FormulaControl.ErrorTypes.NUMBER_Expression_NotNumeric, FormulaControl.ErrorTypes.BASE2_Expression_NotNumeric, FormulaControl.ErrorTypes.BASE2_Offset_NotNumeric, FormulaControl.ErrorTypes.BASE4_Expression_NotNumeric, FormulaControl.ErrorTypes.BASE4_Offset_NotNumeric
                Dim macroName As String
                ' Offset and expression errors for the same macro share a name. For example,
                ' BASE2_Offset_NotNumeric gives macroName "BASE2", and the message ends "...into a
                ' base2.".
                If et = FormulaControl.ErrorTypes.BASE4_Expression_NotNumeric Or et = FormulaControl.ErrorTypes.BASE4_Offset_NotNumeric Then
                    macroName = "BASE4"
                ElseIf et = FormulaControl.ErrorTypes.BASE2_Expression_NotNumeric Or et = FormulaControl.ErrorTypes.BASE2_Offset_NotNumeric Then
                    macroName = "BASE2"
                ElseIf et = FormulaControl.ErrorTypes.CURRENCY_Expression_NotNumeric Then
                    macroName = "CURRENCY"
                Else
                    macroName = "NUMBER"
                End If
                ' The message uses LCase so the macro name reads as a noun at the end, such as
                ' "into a currency" for CURRENCY.
                If displaySyntaxError And Not returnOnly Then MsgBox("The expression could not be resolved." & vbCrLf & "The " & macroName & " macro can not convert a not numeric parameter into a " & LCase(macroName) & ".  Please edit the formula accordingly.", MsgBoxStyle.Critical, "Formula Syntax Error")
                'if BASE4 macro is called with a Text string parameter
                If et = FormulaControl.ErrorTypes.BASE4_Offset_NotNumeric Then
                    ErrorMessageFromErrorType = "BASE4_Offset_NotNumeric"
                ElseIf et = FormulaControl.ErrorTypes.BASE4_Expression_NotNumeric Then
                    ErrorMessageFromErrorType = "BASE4_Expression_NotNumeric"
                ElseIf et = FormulaControl.ErrorTypes.BASE2_Offset_NotNumeric Then
                    ErrorMessageFromErrorType = "BASE2_Offset_NotNumeric"
                ElseIf et = FormulaControl.ErrorTypes.BASE2_Expression_NotNumeric Then
                    ErrorMessageFromErrorType = "BASE2_Expression_NotNumeric"
                ElseIf et = FormulaControl.ErrorTypes.CURRENCY_Expression_NotNumeric Then
                    ErrorMessageFromErrorType = "CURRENCY_Expression_NotNumeric"
                Else
                    ErrorMessageFromErrorType = "NUMBER_Expression_NotNumeric"
                End If
            ' Decimal-places text errors come only from CURRENCY or NUMBER, so any value other
            ' than the CURRENCY one is reported as NUMBER.
            Case FormulaControl.ErrorTypes.CURRENCY_DecimalPlaces_NotNumeric, FormulaControl.ErrorTypes.NUMBER_DecimalPlaces_NotNumeric
                Dim macroName As String
                If et = FormulaControl.ErrorTypes.CURRENCY_DecimalPlaces_NotNumeric Then
                    macroName = "CURRENCY"
                Else
                    macroName = "NUMBER"
                End If
                If displaySyntaxError And Not returnOnly Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The " & macroName & " macro can not accept text for decimal places parameter (parameter 2).  Please edit the formula accordingly.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                If et = FormulaControl.ErrorTypes.CURRENCY_DecimalPlaces_NotNumeric Then
                    ErrorMessageFromErrorType = "CURRENCY_DecimalPlaces_NotNumeric"
                Else
                    ErrorMessageFromErrorType = "NUMBER_DecimalPlaces_NotNumeric"
                End If
            ' Same pattern as the case above, but for a negative decimal-places argument instead
            ' of a text one.
            Case FormulaControl.ErrorTypes.CURRENCY_DecimalPlaces_Negative, FormulaControl.ErrorTypes.NUMBER_DecimalPlaces_Negative
                Dim macroName As String
                If et = FormulaControl.ErrorTypes.CURRENCY_DecimalPlaces_Negative Then
                    macroName = "CURRENCY"
                Else
                    macroName = "NUMBER"
                End If
                If displaySyntaxError And Not returnOnly Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The " & macroName & " macro can not accept negative values for decimal places parameter (parameter 2).  Please edit the formula accordingly.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                If et = FormulaControl.ErrorTypes.CURRENCY_DecimalPlaces_Negative Then
                    ErrorMessageFromErrorType = "CURRENCY_DecimalPlaces_Negative"
                Else
                    ErrorMessageFromErrorType = "NUMBER_DecimalPlaces_Negative"
                End If
            Case FormulaControl.ErrorTypes.FunctionOnlyAvailableInPRO
                If displaySyntaxError And Not returnOnly Then
                    displaySyntaxError = False
                    ' A Yes/No box instead of the Critical style. Answering Yes opens a licensing
                    ' page in the browser, and either answer still returns the token below.
                    If MsgBox("The function you are trying to perform is only available in the Pro or RFID versions " & "of the software. Would you like to see more information about the Pro or RFID versions?", MsgBoxStyle.YesNo, "Formula Syntax Error") = MsgBoxResult.Yes Then
                        Browser.Open("http://www.vendor.example/labelsoftware/#Licensing", " for software licensing information")
                    End If
                End If
                ' This token is not the enum member's name, so anything matching result strings
                ' must look for this text.
                ErrorMessageFromErrorType = "Function_Not_Available_In_This_Version"
            Case FormulaControl.ErrorTypes.No_Linked_Tables
                If displaySyntaxError And Not returnOnly Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "No external or embedded data sources are associated with this project.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                ErrorMessageFromErrorType = "No_Linked_Tables"
            Case FormulaControl.ErrorTypes.Bad_Table_Index
                If displaySyntaxError And Not returnOnly Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The table index is not valid." & vbCrLf & "Use a valid index from 1 to the number of tables associated with the project.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                ErrorMessageFromErrorType = "Bad_Table_Index"
            Case FormulaControl.ErrorTypes.No_Data_Linked
                If displaySyntaxError And Not returnOnly Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "No external or embedded data sources are associated with this project.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                ErrorMessageFromErrorType = "No_Data_Linked"
            Case FormulaControl.ErrorTypes.LabelField_Index_OutOfBounds
                If displaySyntaxError And Not returnOnly Then
                    displaySyntaxError = False
                    ' The range in the message comes from canvas.LabelFields.FieldCount. For
                    ' example, with 4 fields the user is told to use 1 to 4.
                    MsgBox("The expression could not be resolved." & vbCrLf & "The LabelField index specified is out of bounds." & vbCrLf & "Use a valid index from 1 to " & canvas.LabelFields.FieldCount & ".", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                ' The offending value, if the caller supplied one, is carried in the token. For
                ' example, appendedMessage "9" gives "LabelField_Index_OutOfBounds(9)".
                If appendedMessage = "" Then
                    ErrorMessageFromErrorType = "LabelField_Index_OutOfBounds"
                Else
                    ErrorMessageFromErrorType = "LabelField_Index_OutOfBounds(" & appendedMessage & ")"
                End If
            Case FormulaControl.ErrorTypes.Bad_LabelField_Index
                If displaySyntaxError And Not returnOnly Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The LabelField index is not valid." & vbCrLf & "Use a valid index from 1 to " & canvas.LabelFields.FieldCount & ".", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                If appendedMessage = "" Then
                    ErrorMessageFromErrorType = "Bad_LabelField_Index"
                Else
                    ErrorMessageFromErrorType = "Bad_LabelField_Index(" & appendedMessage & ")"
                End If
            Case FormulaControl.ErrorTypes.Row_Index_OutOfBounds
                If displaySyntaxError And Not returnOnly Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The row index specified is out of bounds." & vbCrLf & "Use a valid index from 1 to the number of rows in the respected table.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                If appendedMessage = "" Then
                    ErrorMessageFromErrorType = "Row_Index_OutOfBounds"
                Else
                    ErrorMessageFromErrorType = "Row_Index_OutOfBounds(" & appendedMessage & ")"
                End If
            Case FormulaControl.ErrorTypes.Col_Index_OutOfBounds
                If displaySyntaxError And Not returnOnly Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The columns index specified is out of bounds." & vbCrLf & "Use a valid index from 1 to the number of columns in the respected table.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                If appendedMessage = "" Then
                    ErrorMessageFromErrorType = "Col_Index_OutOfBounds"
                Else
                    ErrorMessageFromErrorType = "Col_Index_OutOfBounds(" & appendedMessage & ")"
                End If
            Case FormulaControl.ErrorTypes.Bad_Field_Index
                If displaySyntaxError And Not returnOnly Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The Field parameters are not valid." + vbCrLf + vbCrLf + "Use the form: Table(x).Field(y,z)" & vbCrLf & "where y is a row index and z is a column index.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                If appendedMessage = "" Then
                    ErrorMessageFromErrorType = "Bad_Field_Index"
                Else
                    ErrorMessageFromErrorType = "Bad_Field_Index(" & appendedMessage & ")"
                End If
            Case FormulaControl.ErrorTypes.Expected__Rows_Columns_Field_or_FieldName
                If displaySyntaxError And Not returnOnly Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "Expected '.Rows','.Columns', '.Field(y,z)' or '.FieldName(y,name)' not found immediately following the Table(x) reference.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                ' The returned token contains a colon and a single underscore, which differs from
                ' the enum member's double underscore.
                ErrorMessageFromErrorType = "Expected:_Rows_Columns_Field_or_FieldName"
            Case FormulaControl.ErrorTypes.Unknown_TABLEMacro_
                If displaySyntaxError And Not returnOnly Then
                    displaySyntaxError = False
                    ' appendedMessage shows the unrecognized macro text only inside the message
                    ' box. The returned token stays fixed and does not carry it.
                    MsgBox("The expression could not be resolved." & vbCrLf & "An unknown Table Macro was specifed. - " & appendedMessage & vbCrLf & "Only '.Rows','.Columns', '.Field(y,z)' or '.FieldName(y,name)' can be specified following a Table(x) reference.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                ErrorMessageFromErrorType = "Unknown_TABLEMacro_"
            Case FormulaControl.ErrorTypes.Chr_ChrCode_OutOfBounds
                If displaySyntaxError And Not returnOnly Then
                    displaySyntaxError = False
                    ' The message gives 0-255 as the accepted range for CHR codes.
                    MsgBox("The expression could not be resolved." & vbCrLf & "The character code specified for the CHR function is out of bound." & vbCrLf & "Keep values in the range of 0-255.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                ErrorMessageFromErrorType = "Chr_ChrCode_OutOfBounds"
            Case FormulaControl.ErrorTypes.Bad_Chr_Value
                If displaySyntaxError And Not returnOnly Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The character code specified was not a valid numerical value." & vbCrLf & "Keep values in the range of 0-255.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                ErrorMessageFromErrorType = "Bad_Chr_Value"
            Case FormulaControl.ErrorTypes.Bad_ISO7094_Value
                If displaySyntaxError And Not returnOnly Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved and a ISO7094 check character cannot be calculated." & vbCrLf & "The parameter specified was not a valid uppercase alphanumeric value.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                ErrorMessageFromErrorType = "Bad_ISO7094_Value"
            Case FormulaControl.ErrorTypes.Bad_MOD10_Value
                If displaySyntaxError And Not returnOnly Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved and a MOD10 value could not be calculated." & vbCrLf & "The parameter specified was not a valid whole number.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                ErrorMessageFromErrorType = "Bad_MOD10_Value"

            ' The LEFT, RIGHT and MID cases below each show a usage form in the box, so the user
            ' sees the expected argument order alongside the error.
            Case FormulaControl.ErrorTypes.LEFT_Length_NotNumeric
                If displaySyntaxError And Not returnOnly Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The length provided to the LEFT function was not a numeric value." + vbCrLf + vbCrLf + "Use the form: LEFT(""str"",x) where 'str' is a text string encapsulated in quotes and x is a positive number specifing the number of charaters to return.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                ErrorMessageFromErrorType = "LEFT_Length_NotNumeric"
            Case FormulaControl.ErrorTypes.LEFT_Length_NotPositive
                If displaySyntaxError And Not returnOnly Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The length provided to the LEFT function was not a positive value. Negative values are invalid." + vbCrLf + vbCrLf + "Use the form: LEFT(""str"",x) where 'str' is a text string encapsulated in quotes and x is a positive number specifing the number of charaters to return.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                ErrorMessageFromErrorType = "LEFT_Length_NotPositive"
            Case FormulaControl.ErrorTypes.RIGHT_Length_NotPositive
                If displaySyntaxError And Not returnOnly Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The length provided to the RIGHT function was not a positive value. Negative values are invalid." + vbCrLf + vbCrLf + "Use the form: RIGHT(""str"",x) where 'str' is a text string encapsulated in quotes and x is a positive number specifing the number of charaters to return.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                ErrorMessageFromErrorType = "RIGHT_Length_NotPositive"
            Case FormulaControl.ErrorTypes.RIGHT_Length_NotNumeric
                If displaySyntaxError And Not returnOnly Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The length provided to the RIGHT function was not a numeric value." + vbCrLf + vbCrLf + "Use the form: RIGHT(""str"",x) where 'str' is a text string encapsulated in quotes and x is a positive number specifing the number of charaters to return.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                ErrorMessageFromErrorType = "RIGHT_Length_NotNumeric"
            Case FormulaControl.ErrorTypes.MID_StartIndex_NotNumeric
                If displaySyntaxError And Not returnOnly Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The start index provided to the MID function was not a numeric value." + vbCrLf + vbCrLf + "Use the form: MID(""str"",x,y) where 'str' is a text string encapsulated in quotes and x is a positive number specifing the start index and y is the number of charaters to return.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                ErrorMessageFromErrorType = "MID_StartIndex_NotNumeric"
            Case FormulaControl.ErrorTypes.MID_StartIndex_NotPositive
                If displaySyntaxError And Not returnOnly Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The start index provided to the MID function was not a positive numeric value." + vbCrLf + vbCrLf + "Use the form: MID(""str"",x,y) where 'str' is a text string encapsulated in quotes and x is a positive number specifing the start index and y is the number of charaters to return.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                ErrorMessageFromErrorType = "MID_StartIndex_NotPositive"
            Case FormulaControl.ErrorTypes.MID_LengthIndex_NotNumeric
                If displaySyntaxError And Not returnOnly Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The length value provided to the MID function was not a numeric value." + vbCrLf + vbCrLf + "Use the form: MID(""str"",x,y) where 'str' is a text string encapsulated in quotes and x is a positive number specifing the start index and y is the number of charaters to return.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                ErrorMessageFromErrorType = "MID_LengthIndex_NotNumeric"
            Case FormulaControl.ErrorTypes.MID_LengthIndex_NotPositive
                If displaySyntaxError And Not returnOnly Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The length value provided to the MID function was not a positive numeric value." + vbCrLf + vbCrLf + "Use the form: MID(""str"",x,y) where 'str' is a text string encapsulated in quotes and x is a positive number specifing the start index and y is the number of charaters to return.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                ErrorMessageFromErrorType = "MID_LengthIndex_NotPositive"
            Case FormulaControl.ErrorTypes.MID_StartIndex_OutOfBounds
                If displaySyntaxError And Not returnOnly Then
                    displaySyntaxError = False
                    MsgBox("The expression could not be resolved." & vbCrLf & "The start index provided to the MID function was out of bounds.  Use a value from 1 to the length of the text." + vbCrLf + vbCrLf + "Use the form: MID(""str"",x,y) where 'str' is a text string encapsulated in quotes and x is a positive number specifing the start index and y is the number of charaters to return.", MsgBoxStyle.Critical, "Formula Syntax Error")
                End If
                ErrorMessageFromErrorType = "MID_StartIndex_OutOfBounds"
        End Select
    End Function

    ''' <summary>
    ''' Reads and writes the tooltip attached to the formula text box, adding the help hint on set.
    ''' </summary>
    Public Property ToolTipValue() As String
        Get
            ToolTipValue = ToolTip1.GetToolTip(txFormula)
        End Get
        Set(value As String)
            ' The suffix is added only when it is missing. This lets the getter's result be
            ' assigned back without doubling the hint. For example, "Sum of rows" becomes "Sum of
            ' rows [Press F1 for more help]", and setting that value again leaves it unchanged.
            ' Right returns the whole string when value is shorter than the 25-character suffix.
            If Not Microsoft.VisualBasic.Right(value, Len(" [Press F1 for more help]")) = " [Press F1 for more help]" Then
                ToolTip1.SetToolTip(txFormula, value & " [Press F1 for more help]")
            Else
                ToolTip1.SetToolTip(txFormula, value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Exposes the text box contents directly. resolveValue reads this each time, so setting it
    ''' takes effect at the next evaluation.
    ''' </summary>
    Public Property formula() As String
        Get
            formula = txFormula.Text
        End Get
        Set(value As String)
            txFormula.Text = value
        End Set
    End Property


    ''' <summary>
    ''' Evaluates the current formula for label mlabelNumber and returns the resulting text, or an
    ''' empty string when resolveExpression returns no node. silent and colorOffset are passed
    ''' straight through to resolveExpression, and colorOffset also shifts where the initial
    ''' recoloring starts.
    ''' </summary>
    Public Function resolveValue(mlabelNumber As Integer, silent As Boolean, Optional colorOffset As Integer = 0) As String
        ' Any runtime error jumps to the handler at the end, which logs it. The function then
        ' returns its unassigned String value.
        On Error GoTo ErrorHandler

        Dim t As formulaNode
        Dim formulaText As String
        Dim caretPosition As Integer

        ' The validity flag starts as True on every run and is left for the evaluation to change,
        ' so a previous run's failure does not carry over.
        isFormula_Valid = True
        ' Clearing here makes variables set by an earlier evaluation invisible to this one, and
        ' dereference then treats their names as plain text.
        variableList.Clear()

        formulaText = formula
        labelNumber = mlabelNumber

        'calculate max rows for use in # and * offset macros
        maxRows = 0
        ' The linked collections are 1-based. The guard checks that the first entry and its table
        ' exist before the loop, which itself skips any later entry whose table is Nothing.
        If mLinkedDataSet IsNot Nothing AndAlso mLinkedDataSet.AllLinkedData.Count > 0 _
           AndAlso mLinkedDataSet(1) IsNot Nothing AndAlso mLinkedDataSet(1).linkedDataTable IsNot Nothing Then
            For itemp As Integer = 1 To mLinkedDataSet.AllLinkedData.Count
                If Not ((CType(mLinkedDataSet.AllLinkedData(itemp), LinkedData)).linkedDataTable Is Nothing) Then
                    ' Keeps the largest row count of any linked table. For example, tables of 3,
                    ' 10 and 7 rows give maxRows = 10. maxRows stays 0 when no data is linked.
                    If maxRows < (CType(mLinkedDataSet.AllLinkedData(itemp), LinkedData)).linkedDataTable.Rows.Count Then maxRows = (CType(mLinkedDataSet.AllLinkedData(itemp), LinkedData)).linkedDataTable.Rows.Count
                End If
            Next
        End If

        ' Saves the caret before recoloring and evaluation so it can be put back afterwards.
        caretPosition = txFormula.SelectionStart
        ' Resets the shared parse position to 1 before resolveExpression starts reading the text.
        index = 1

        ' Paints the entire text in the normal-word color first, so highlighting from a previous
        ' run is cleared. Skipped for empty text.
        If txFormula.TextLength > 0 Then makeColor(colorOffset + 0, txFormula.TextLength, EntityColor_NormalWord)

        t = Me.resolveExpression(formulaText, silent, colorOffset)

        ' Restores the caret only if it is still a valid position, because the text may now be
        ' shorter than where the caret was.
        If caretPosition <> -1 And caretPosition <= Len(txFormula.Text) Then txFormula.SelectionStart = caretPosition

        ' A Nothing result, as opposed to an error token, yields an empty string.
        If Not t Is Nothing Then
            resolveValue = t.value
        Else
            resolveValue = ""
        End If
        Exit Function
' Logs the failure under this method's name and exits without showing a result.
ErrorHandler:
        Debugger.errorOut("FormulaControl:resolveValue", False, True, 0, Nothing)
        Exit Function
    End Function


#Region "Variables"
#End Region

#Region "Formula Variables"
    ''' <summary>
    ''' Looks up a formula variable's value. Any name not in variableList is returned unchanged, so
    ''' an undefined variable evaluates to its own name.
    ''' </summary>
    Private Function dereference(variableName As String) As String
        If variableList.ContainsKey(variableName) Then
            dereference = variableList(variableName)
        Else
            dereference = variableName
        End If
    End Function

    ''' <summary>
    ''' Inserts a new variable or overwrites an existing one, so assigning the same name twice in
    ''' one formula keeps the last value. Checking ContainsKey first avoids the exception that Add
    ''' throws on a duplicate key.
    ''' </summary>
    Private Sub setVariable(variableName As String, variableValue As String)
        If variableList.ContainsKey(variableName) Then
            variableList(variableName) = variableValue
        Else
            variableList.Add(variableName, variableValue)
        End If
    End Sub


#End Region

End Class
