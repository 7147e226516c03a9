Partial Public Class FormulaControl
    Inherits UserControl

    ''' <summary>
    ''' Returns a formulaNode whose value is the result text, or an error message text when parsing
    ''' or evaluation fails. silent is passed to ErrorMessageFromErrorType calls and to recursive
    ''' calls, and it is tested before every message box. colorOffset is the zero-based position of
    ''' this expression's first character in txFormula, so makeColor spans land on the right text
    ''' when the expression is a slice of a larger formula.
    ''' </summary>
    Private Function resolveExpression(ByVal expression As String, ByVal silent As Boolean, Optional ByVal colorOffset As Integer = 0) As formulaNode
        ' Any runtime exception in the body, such as CInt on text that overflows an Integer, jumps
        ' to generalErrorHander at the end, which returns the exception description as the node
        ' value instead of raising it to the caller.
        On Error GoTo generalErrorHander
        ' Starts False; if it is still True when the scan ends, the literal was never closed and
        ' the unterminated-string handling after the loop takes over.
        Dim inStringLiteral As Boolean

        ' Holds the current character, or a two-character comparison operator once the operator
        ' Case widens it; RETURN_Parse_Error shows it again as the place where parsing stopped.
        Dim elementString As String = ""
        ' Buffer for the token being built: digits, letters, a leading minus or the contents of a
        ' string literal. Handlers push it as a value node at a delimiter and reset it to empty.
        Dim tempExpression As String = ""
        Dim i As Integer
        Dim charIndex As Integer
        Dim returnNode As formulaNode
        ' Besides holding resolved argument text, this is set to a marker word such as varValue
        ' before a keyword searches for its closing parenthesis; if the marker is still there
        ' after the search, no matching ')' was found and the keyword's first letter is kept as
        ' ordinary text.
        Dim evaulationString As String = ""
        ' Scratch slots for the left operand, right operand and operator during the folding
        ' passes, and for single arguments inside keyword handlers, where each handler gives them
        ' its own meaning; LEFT, for instance, stores the length in evaulationString_Left.
        Dim evaulationString_Left As String = ""
        Dim evaulationString_Right As String = ""
        Dim evaulationString_Operator As String = ""
        ' Ordered, 1-based Collection of formulaNode items built by the scan: value nodes carry
        ' text in value, operator nodes carry a symbol in operator. The folding passes merge
        ' neighbouring nodes in place, so positions shift after each Remove.
        Dim expressionCollection As New Collection
        Dim tempFormulaNode As formulaNode
        ' Chooses the message RETURN_Parse_Error returns; left at None, the generic ParseError
        ' text is used.
        Dim currentError As ErrorTypes = ErrorTypes.None
        Dim expressionLength As Integer = Len(expression)
        ' Serves two purposes: parenthesis depth while a keyword scans for its closing ')', and,
        ' once that depth reaches 0, a saved copy of the shared index field so it can be restored
        ' after a recursive call has set index to 1.
        Dim breakLoop As Integer
        Debugger.traceOut("IN-FormulaControl:resolveExpression")

        ' Empty or whitespace-only input returns a node with an empty value straight away, before
        ' the selection is read or any colour is applied, so an empty argument resolves to empty
        ' text rather than a parse error.
        If Trim(expression) = "" Then
            tempFormulaNode = New formulaNode
            tempFormulaNode.value = ""
            Return tempFormulaNode
        End If

        ' Captured on every call, recursive ones included; each exit label passes colorOffset plus
        ' this position to makeColor with length 0 and the normal colour.
        initialSelectionStartIndex = txFormula.SelectionStart

        expressionCollection = New Collection
        elementString = ""
        tempExpression = ""
        ' The scan starts at the shared index field, not at 1, which is why recursive calls set
        ' index to 1 beforehand. The upper bound is fixed when the loop starts; handlers that
        ' consume several characters move charIndex to the last consumed character and Next then
        ' steps past it.
        For charIndex = index To expressionLength
            ' Mid is 1-based, so charIndex 1 reads the first character.
            elementString = Mid((expression), charIndex, 1)

            ' One Case per character that can start something special: quotes, parentheses,
            ' operators, separators and the letters that begin built-in keywords. Other characters
            ' fall to Case Else and join the current token.
            Select Case elementString
                Case "$"
                    ' A '$' is special only outside literals and only when '(' follows it.
                    If inStringLiteral = False Then
                        If UCase(Mid(expression, charIndex, 2)) = "$(" Then
                            ' Colours just the '$'; colorOffset + charIndex - 1 turns the 1-based
                            ' index into a zero-based text box position.
                            makeColor(colorOffset + charIndex - 1, 1, EntityColor_ReservedWord)
                            evaulationString = "varValue"
                            ' Depth starts at 1 for the '(' just matched; the loop adds 1 for each
                            ' inner '(' and subtracts 1 for each ')', so a nested argument such as
                            ' $(LEN(x)) closes on the outer parenthesis.
                            breakLoop = 1
                            ' Scanning starts after the two characters '$('.
                            For i = charIndex + 2 To Len(expression)
                                If Mid((expression), i, 1) = "(" Then
                                    breakLoop += 1
                                ElseIf Mid(expression, i, 1) = ")" Then
                                    breakLoop -= 1
                                End If
                                If Mid((expression), i, 1) = ")" And breakLoop = 0 Then
                                    returnNode = New formulaNode
                                    ' Takes the text strictly between '$(' and its matching ')'.
                                    ' Example: for $(ab) starting at charIndex 1, the ')' is at i
                                    ' = 5, so Mid(expression, 3, 5 - 3) gives ab.
                                    evaulationString = Mid(expression, charIndex + 2, i - (charIndex + 2))
                                    ' The depth count is no longer needed here, so breakLoop now
                                    ' keeps the caller's index while index is reset to 1 for the
                                    ' nested resolve.
                                    breakLoop = index
                                    index = 1

                                    ' colorOffset + charIndex + 1 is the zero-based text box
                                    ' position of the first inner character, which sits at 1-based
                                    ' position charIndex + 2 of this expression.
                                    evaulationString = resolveExpression(evaulationString, silent, colorOffset + charIndex + 1).value

                                    ' An error text from the nested resolve is returned as it is,
                                    ' abandoning the rest of this expression.
                                    If IsExpressionValueSetAsError(evaulationString) Then Return New formulaNode(evaulationString, False)
                                    ' UBound of the Split array equals the number of commas, so
                                    ' any comma means more than one argument and is rejected;
                                    ' isFormula_Valid is cleared before the error node is
                                    ' returned.
                                    If UBound(Split(evaulationString, ",")) > 0 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("$(VARNAME):" & ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent), False)
                                    End If
                                    ' Restores the caller's scan position saved in breakLoop.
                                    index = breakLoop
                                    ' The node gets the character count of the resolved inner text
                                    ' as a decimal string; an argument that resolves to abc gives
                                    ' 3.
                                    returnNode.value = Len(evaulationString).ToString
                                    tempExpression = ""
                                    expressionCollection.Add((returnNode))
                                    ' Moves the scan to the closing ')' so Next continues after
                                    ' it.
                                    charIndex = i
                                    Exit For
                                End If
                            Next
                            ' The marker survived, so no closing ')' was found and the '$' is kept
                            ' as text.
                            If evaulationString = "varValue" Then
                                tempExpression = tempExpression & elementString
                            End If
                        Else
                            ' A '$' not followed by '(' stays in the token, so a token such as
                            ' $name passes the whitespace check further down, which otherwise
                            ' requires numeric text.
                            tempExpression = tempExpression & elementString
                        End If
                    Else
                        tempExpression = tempExpression & elementString
                    End If
                ' A quote toggles inStringLiteral, which every other Case checks first, so operators,
                ' parentheses, commas and keyword letters inside a string are kept as text.
                ' The literal is pushed at the closing quote even when it is empty. A doubled
                ' quote inside a string ends one literal and starts the next, so "a""b" yields
                ' two nodes that end up joined as ab.
                Case """"
                    If inStringLiteral Then
                        returnNode = New formulaNode
                        returnNode.value = tempExpression
                        expressionCollection.Add((returnNode))
                        tempExpression = ""
                        inStringLiteral = False
                        ' Clears the recorded opening-quote position; -1 marks that no literal is
                        ' open.
                        startOfStringIndex = -1
                    Else
                        ' An opening quote directly after unquoted text, as in ab"c", is reported
                        ' as an unterminated string constant instead of starting a literal.
                        If tempExpression <> "" Then
                            currentError = ErrorTypes.UnTerminatedStringConstant
                            GoTo RETURN_Parse_Error
                        Else
                            inStringLiteral = True
                            ' Records the 1-based position of the opening quote in this
                            ' expression.
                            startOfStringIndex = charIndex
                        End If
                    End If
                Case "("
                    ' Inside a literal a '(' is text; outside it starts a parenthesised group that
                    ' a recursive call reduces to one value node.
                    If inStringLiteral Then
                        tempExpression = tempExpression & elementString
                    Else
                        ' ****************  Function sub-call
                        Dim iStartIndex As Integer
                        Dim iEndIndex As Integer = -1
                        Dim iFunctionLevel As Integer
                        Dim evalString As String
                        Dim returnNode2 As formulaNode
                        ' The group's text begins right after the '('; index is moved there as
                        ' well, so the missing ')' message below can report a position.
                        iStartIndex = charIndex + 1
                        index = iStartIndex

                        ' Depth 1 stands for the '(' just read; the ')' that brings it back to 0
                        ' is the matching one.
                        iFunctionLevel = 1
                        For i = iStartIndex To Len(expression)
                            If Mid((expression), i, 1) = "(" Then
                                iFunctionLevel += 1
                            ElseIf Mid(expression, i, 1) = ")" Then
                                iFunctionLevel -= 1
                            End If
                            '*******break loop
                            If Mid((expression), i, 1) = ")" And iFunctionLevel = 0 Then
                                ' Recording the end also tells the check after the loop that a
                                ' match was found; iEndIndex stays -1 otherwise.
                                iEndIndex = i

                                'RECURSIVE CALL (SUBROUTINE-LIKE)
                                breakLoop = index
                                ' index must be 1 for the nested call to scan from the start of
                                ' the group text; the caller's value was saved in breakLoop just
                                ' before.
                                index = 1

                                ' Example: for (2+3) at charIndex 1, iStartIndex is 2 and
                                ' iEndIndex is 6, so Mid takes four characters, 2+3.
                                evalString = Mid(expression, iStartIndex, iEndIndex - iStartIndex)

                                ' iStartIndex - 1 converts the group's first 1-based position into
                                ' the zero-based offset that makeColor expects in the nested call.
                                returnNode2 = resolveExpression(evalString, silent, colorOffset + iStartIndex - 1)
                                index = breakLoop

                                ' A missing result is treated as a parse error of this expression.
                                If returnNode2 Is Nothing Then GoTo RETURN_Parse_Error

                                ' Only the exact generic ParseError text is passed straight up
                                ' here; any other error text from the group is pushed like a
                                ' normal value and travels on through the folding passes.
                                If returnNode2.value = ErrorMessageFromErrorType(ErrorTypes.ParseError, silent) Then
                                    Return returnNode2
                                End If

                                ' The group's result becomes a single value node, so (2+3)*4 is
                                ' folded as the three nodes 5, *, 4 and gives 20.
                                expressionCollection.Add((returnNode2))

                                ' charIndex moves to the ')' so Next continues after the group;
                                ' index also moves there, and the ')' Case reads that value.
                                i = iEndIndex
                                charIndex = i
                                index = charIndex
                                Exit For

                            End If
                        Next
                        '*************
                        '******** no matching ")" was found
                        If iEndIndex = -1 Then
                            ' No matching ')' exists. index below Len(expression) + 2 means the
                            ' abort marker Len(expression) + 3 has not been set yet, so a message
                            ' may still be shown.
                            If index < Len(expression) + 2 Then
                                ' A dialog is considered only while the control is visible and
                                ' displaySyntaxError is still set.
                                If Me.Visible And displaySyntaxError Then
                                    Dim returnError As Boolean = False
                                    ' returnError becomes True when the expression is recognised
                                    ' by IsExpressionValueSetAsError as an error text, unless it
                                    ' contains the generic ParseError text; a box appears only
                                    ' when returnError stays False.
                                    If InStr(expression, ErrorMessageFromErrorType(ErrorTypes.ParseError, silent)) > 0 Then returnError = False Else returnError = IsExpressionValueSetAsError(expression)
                                    isFormula_Valid = False
                                    If returnError = False Then
                                        ' Cleared before the box so that one missing parenthesis
                                        ' produces one dialog even though the failure passes up
                                        ' through several recursive calls.
                                        displaySyntaxError = False
                                        If silent = False Then
                                            ' Shows the five characters ending at the '(' when
                                            ' there are enough. Example: for abcde(1 the '(' is at
                                            ' 6, index is 7, and Mid(expression, 2, 5) shows bcde(
                                            ' with position 6.
                                            If index > 5 Then
                                                MsgBox("Formula syntax error: No Closing ')' found for" & vbCr & Mid(expression, index - 5, 5) & vbCr & "at position " & CStr(index - 1))
                                            Else
                                                ' Near the start of the expression there are too few
                                                ' characters to quote, so only the position is
                                                ' given.
                                                MsgBox("Formula syntax error: No Closing ')' found for (" & vbCr & "at position " & CStr(index - 1))
                                            End If
                                        End If
                                    End If
                                End If
                                ' &&&&&&&&&&&&&& exit all functions
                                index = Len(expression) + 3
                                Debugger.traceOut("Exit OUT-FormulaControl:resolveExpression")
                            End If
                            ' Len(expression) + 3 is past any position the scan can reach; the
                            ' checks on index < Len(expression) + 2 read it as a marker that this
                            ' expression was already aborted.
                            index = Len(expression) + 3
                            ' The caller receives the NoClosingParan message from
                            ' RETURN_Parse_Error.
                            currentError = ErrorTypes.NoClosingParan
                            GoTo RETURN_Parse_Error
                        End If

                        '*************************************************************
                    End If
                Case ")"
                    ' Groups and keyword arguments handled above move the scan past their own ')',
                    ' so a ')' arriving here had no partner in those handlers.
                    If inStringLiteral Then
                        tempExpression = tempExpression & elementString
                    Else
                        ' index is still 1 only if no parenthesised group has moved it in this
                        ' call, as in 2); then the ')' has no opening partner and is an error.
                        If index = 1 Then
                            currentError = ErrorTypes.NoOpeningParan
                            GoTo RETURN_Parse_Error
                        End If
                        ' Otherwise scanning stops at the ')' and index keeps the stop position;
                        ' characters after it in this expression are not scanned.
                        index = charIndex
                        Exit For
                    End If
                Case "/", "*", "-", "+", "&", "=", ">", "<", "!"
                    ' A lone '!' is text; only the pair != acts as an operator.
                    If inStringLiteral Or (elementString = "!" And Mid(expression, charIndex, 2) <> "!=") Then
                        tempExpression = tempExpression & elementString
                    Else
                        ' Two-character comparison forms are normalised to one spelling and
                        ' charIndex skips the second character: == stays ==, =< becomes <=, =>
                        ' becomes >=, and != becomes <>.
                        If Mid(expression, charIndex, 2) = "==" Then
                            elementString = elementString & "="
                            charIndex = charIndex + 1
                        ElseIf Mid(expression, charIndex, 2) = "<=" Or Mid(expression, charIndex, 2) = "=<" Then
                            elementString = "<="
                            charIndex = charIndex + 1
                        ElseIf Mid(expression, charIndex, 2) = ">=" Or Mid(expression, charIndex, 2) = "=>" Then
                            elementString = ">="
                            charIndex = charIndex + 1
                        ElseIf Mid(expression, charIndex, 2) = "<>" Or Mid(expression, charIndex, 2) = "!=" Then
                            elementString = "<>"
                            charIndex = charIndex + 1
                        End If

                        ' Pending text is pushed raw, without dereference, followed by the
                        ' operator node; the folding passes dereference values when they read
                        ' them.
                        If tempExpression <> "" Then
                            returnNode = New formulaNode
                            returnNode.value = tempExpression
                            expressionCollection.Add((returnNode))
                            tempExpression = ""
                            Dim operatorNode As New formulaNode
                            operatorNode.operator = elementString
                            expressionCollection.Add((operatorNode))
                        Else
                            ' A '-' with nothing before it starts a negative number, so -5+2
                            ' produces the token -5.
                            If elementString = "-" And expressionCollection.Count = 0 Then
                                tempExpression = tempExpression & elementString
                            Else
                                If elementString = "-" Then
                                    If expressionCollection.Count > 0 Then
                                        ' After an operator node a '-' is unary and joins the next
                                        ' token: 5*-3 gives nodes 5, *, -3. After a value node, as
                                        ' in 5 -3 where the space already pushed 5, it is a binary
                                        ' minus.
                                        If CType(expressionCollection.Item(expressionCollection.Count), formulaNode).operator <> "" Then
                                            tempExpression = tempExpression & elementString
                                        Else
                                            Dim operatorNode As New formulaNode
                                            operatorNode.operator = elementString
                                            expressionCollection.Add((operatorNode))
                                        End If
                                    End If
                                Else

                                    ' Any other operator after an existing node, such as one
                                    ' following a parenthesised group or a space, becomes an
                                    ' operator node.
                                    If expressionCollection.Count > 0 Then
                                        Dim operatorNode As New formulaNode
                                        operatorNode.operator = elementString
                                        expressionCollection.Add((operatorNode))
                                    Else
                                        If expressionCollection.Count = 0 Then
                                            ' An operator other than '-' with nothing before it,
                                            ' as in *5, is a parse error.
                                            GoTo RETURN_Parse_Error
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                Case " ", vbTab
                    If inStringLiteral Then
                        tempExpression = tempExpression & elementString
                    Else
                        ' Whitespace ends a token; whitespace with nothing pending adds no node.
                        If Trim(tempExpression) <> "" Then
                            returnNode = New formulaNode
                            ' A token ended by whitespace must be numeric by isFinite or start
                            ' with '$'; so abc def fails at the space, while a single bare word at
                            ' the very end is accepted by the code after the loop.
                            If isFinite(tempExpression) = False And Strings.Left(tempExpression, 1) <> "$" Then GoTo RETURN_Parse_Error
                            ' Unlike the operator Case, this token is dereferenced as it is
                            ' pushed.
                            returnNode.value = dereference(tempExpression)
                            expressionCollection.Add((returnNode))
                            tempExpression = ""
                        End If

                    End If
                Case ";", vbCr, vbLf
                    If inStringLiteral Then
                        tempExpression = tempExpression & elementString
                    Else
                        ' Same token rule as whitespace: pending text must be numeric or start
                        ' with '$'.
                        If Trim(tempExpression) <> "" Then
                            returnNode = New formulaNode
                            If isFinite(tempExpression) = False And Strings.Left(tempExpression, 1) <> "$" Then GoTo RETURN_Parse_Error
                            returnNode.value = dereference(tempExpression)
                            expressionCollection.Add((returnNode))
                            tempExpression = ""
                        End If
                        ' After each ';' or line break evaluateAllVariables runs over the nodes
                        ' gathered so far, even when no token was pending.
                        evaluateAllVariables(expressionCollection)
                    End If
                Case "A", "a"
                    If inStringLiteral Then
                        tempExpression = tempExpression & elementString
                    Else
                        ' Keyword tests compare the uppercased next characters, so ampm() and
                        ' AMPM() both match; a letter that starts no keyword stays part of the
                        ' current token.
                        If UCase(Mid(expression, charIndex, 6)) = "AMPM()" Then
                            ' Colours four characters from the keyword's zero-based start, the
                            ' name without its parentheses.
                            makeColor(colorOffset + charIndex - 1, 4, EntityColor_ReservedWord)
                            returnNode = New formulaNode
                            ' Hours 0 to 11 give AM and 12 to 23 give PM.
                            If Now.Hour < 12 Then returnNode.value = "AM" Else returnNode.value = "PM"
                            expressionCollection.Add((returnNode))
                            tempExpression = ""
                            ' AMPM() is six characters; adding 5 leaves charIndex on the ')' so
                            ' Next moves past it.
                            charIndex = charIndex + 5
                        Else
                            tempExpression = tempExpression & elementString
                        End If
                    End If
                Case "V", "v"
                    If inStringLiteral Then
                        tempExpression = tempExpression & elementString
                    Else
                        ' VBCRLF has no parentheses; its six letters become a node holding a
                        ' carriage return and line feed.
                        If UCase(Mid(expression, charIndex, 6)) = "VBCRLF" Then
                            makeColor(colorOffset + charIndex - 1, 6, EntityColor_ReservedWord)
                            returnNode = New formulaNode
                            returnNode.value = vbCrLf
                            expressionCollection.Add((returnNode))
                            tempExpression = ""
                            ' Adding 5 leaves charIndex on the final F.
                            charIndex = charIndex + 5

                        Else
                            tempExpression = tempExpression & elementString
                        End If
                    End If
                Case "Y", "y"
                    If inStringLiteral Then
                        tempExpression = tempExpression & elementString
                    Else
                        If UCase(Mid(expression, charIndex, 6)) = "YEAR()" Then
                            makeColor(colorOffset + charIndex - 1, 4, EntityColor_ReservedWord)
                            returnNode = New formulaNode
                            ' The current year as decimal text.
                            returnNode.value = Now.Year.ToString
                            expressionCollection.Add((returnNode))
                            tempExpression = ""
                            charIndex = charIndex + 5
                        Else
                            tempExpression = tempExpression & elementString
                        End If
                    End If

                Case "D", "d"
                    If inStringLiteral Then
                        tempExpression = tempExpression & elementString
                    Else
                        ' DATE()
                        If UCase(Mid(expression, charIndex, 6)) = "DATE()" Then
                            makeColor(colorOffset + charIndex - 1, 4, EntityColor_ReservedWord)
                            returnNode = New formulaNode
                            ' Month and day are padded to two digits and the year has four; in a
                            ' .NET custom format the '/' is replaced by the current culture's date
                            ' separator.
                            returnNode.value = Now.ToString("MM/dd/yyyy")
                            expressionCollection.Add((returnNode))
                            tempExpression = ""
                            charIndex = charIndex + 5

                        ElseIf UCase(Mid(expression, charIndex, 5)) = "DAY()" Then
                            ' DAY()
                            makeColor(colorOffset + charIndex - 1, 3, EntityColor_ReservedWord)
                            returnNode = New formulaNode
                            ' Day of month without padding, 1 to 31.
                            returnNode.value = Now.Day.ToString
                            expressionCollection.Add((returnNode))
                            tempExpression = ""
                            charIndex = charIndex + 4

                        ElseIf UCase(Mid(expression, charIndex, 7)) = "DAY_2()" Then
                            ' DAY_2()
                            makeColor(colorOffset + charIndex - 1, 5, EntityColor_ReservedWord)
                            returnNode = New formulaNode
                            Dim iDay As Integer = Now.Day

                            ' Pads days 1 to 9 with a leading zero, so the fifth gives 05.
                            If iDay < 10 Then
                                returnNode.value = "0" & iDay.ToString
                            Else
                                returnNode.value = iDay.ToString
                            End If

                            expressionCollection.Add((returnNode))
                            tempExpression = ""
                            ' DAY_2() is seven characters, so adding 6 ends on its ')'.
                            charIndex = charIndex + 6
                        ElseIf UCase(Mid(expression, charIndex, 9)) = "DAYNAME()" Then
                            ' DAYNAME()
                            makeColor(colorOffset + charIndex - 1, 7, EntityColor_ReservedWord)
                            returnNode = New formulaNode
                            ' DayOfWeek.ToString gives the enum member name, such as Monday, in
                            ' English whatever the culture.
                            returnNode.value = Now.DayOfWeek.ToString
                            expressionCollection.Add((returnNode))
                            tempExpression = ""
                            charIndex = charIndex + 8
                        Else
                            tempExpression = tempExpression & elementString
                        End If
                    End If
                Case "H", "h"
                    If inStringLiteral Then
                        tempExpression = tempExpression & elementString
                    Else
                        If UCase(Mid(expression, charIndex, 6)) = "HOUR()" Then
                            makeColor(colorOffset + charIndex - 1, 4, EntityColor_ReservedWord)
                            returnNode = New formulaNode
                            Dim tempint As Integer = Now.Hour
                            ' Converts to a 12-hour clock: hours 13 to 23 lose 12, so 15 becomes
                            ' 3.
                            If tempint > 12 Then tempint = tempint - 12
                            ' Hour 0 is shown as 12; hour 12 stays 12.
                            If tempint = 0 Then tempint = 12
                            returnNode.value = tempint.ToString
                            expressionCollection.Add((returnNode))
                            tempExpression = ""
                            charIndex = charIndex + 5
                        ElseIf UCase(Mid(expression, charIndex, 8)) = "HOUR_2()" Then
                            makeColor(colorOffset + charIndex - 1, 6, EntityColor_ReservedWord)
                            returnNode = New formulaNode
                            Dim tempint As Integer = Now.Hour
                            If tempint > 12 Then tempint = tempint - 12
                            If tempint = 0 Then tempint = 12
                            ' Pads one-digit hours with a zero, so 3 becomes 03.
                            If tempint.ToString.Length = 1 Then returnNode.value = "0" & tempint.ToString Else returnNode.value = tempint.ToString

                            expressionCollection.Add((returnNode))
                            tempExpression = ""
                            charIndex = charIndex + 7
                        ElseIf UCase(Mid(expression, charIndex, 8)) = "HOUR12()" Then
                            makeColor(colorOffset + charIndex - 1, 6, EntityColor_ReservedWord)
                            returnNode = New formulaNode
                            Dim tempint As Integer = Now.Hour
                            If tempint > 12 Then tempint = tempint - 12
                            If tempint = 0 Then tempint = 12
                            ' HOUR12() yields the same value as HOUR().
                            returnNode.value = tempint.ToString
                            expressionCollection.Add((returnNode))
                            tempExpression = ""
                            charIndex = charIndex + 7
                        ElseIf UCase(Mid(expression, charIndex, 10)) = "HOUR12_2()" Then
                            makeColor(colorOffset + charIndex - 1, 8, EntityColor_ReservedWord)
                            returnNode = New formulaNode
                            Dim tempint As Integer = Now.Hour
                            If tempint > 12 Then tempint = tempint - 12
                            If tempint = 0 Then tempint = 12
                            ' Same 12-hour value padded to two digits.
                            If tempint.ToString.Length = 1 Then returnNode.value = "0" & tempint.ToString Else returnNode.value = tempint.ToString
                            expressionCollection.Add((returnNode))
                            tempExpression = ""
                            charIndex = charIndex + 9
                        ElseIf UCase(Mid(expression, charIndex, 8)) = "HOUR24()" Then
                            makeColor(colorOffset + charIndex - 1, 6, EntityColor_ReservedWord)
                            returnNode = New formulaNode
                            ' 24-hour value from 0 to 23, unpadded.
                            returnNode.value = Now.Hour.ToString
                            expressionCollection.Add((returnNode))
                            tempExpression = ""
                            charIndex = charIndex + 7
                        ElseIf UCase(Mid(expression, charIndex, 10)) = "HOUR24_2()" Then
                            makeColor(colorOffset + charIndex - 1, 8, EntityColor_ReservedWord)
                            returnNode = New formulaNode
                            Dim tempint As Integer = Now.Hour
                            ' Pads hours 0 to 9 to two digits, so 7 gives 07.
                            If tempint.ToString.Length = 1 Then returnNode.value = "0" & tempint.ToString Else returnNode.value = tempint.ToString
                            expressionCollection.Add((returnNode))
                            tempExpression = ""
                            charIndex = charIndex + 9
                        Else
                            tempExpression = tempExpression & elementString
                        End If
                    End If
                Case "S", "s"
                    If inStringLiteral Then
                        tempExpression = tempExpression & elementString
                    Else
                        If UCase(Mid(expression, charIndex, 8)) = "SECOND()" Then
                            makeColor(colorOffset + charIndex - 1, 6, EntityColor_ReservedWord)
                            returnNode = New formulaNode
                            ' Seconds 0 to 59, unpadded.
                            returnNode.value = Now.Second.ToString
                            expressionCollection.Add(returnNode)
                            tempExpression = ""
                            charIndex = charIndex + 7
                        ElseIf UCase(Mid(expression, charIndex, 10)) = "SECOND_2()" Then
                            makeColor(colorOffset + charIndex - 1, 8, EntityColor_ReservedWord)
                            returnNode = New formulaNode
                            Dim tempstring As String = Now.Second.ToString
                            ' One-digit seconds get a leading zero.
                            If tempstring.Length = 1 Then
                                returnNode.value = "0" & tempstring
                            Else
                                returnNode.value = tempstring
                            End If
                            expressionCollection.Add(returnNode)
                            tempExpression = ""
                            charIndex = charIndex + 9
                        Else
                            tempExpression = tempExpression & elementString
                        End If
                    End If
                Case "T", "t"
                    If inStringLiteral Then
                        tempExpression = tempExpression & elementString
                    Else
                        ' T# is replaced by maxRows as text; only its two characters are consumed.
                        If UCase(Mid(expression, charIndex, 2)) = "T#" Then
                            makeColor(colorOffset + charIndex - 1, 2, EntityColor_ReservedWord)
                            returnNode = New formulaNode
                            returnNode.value = CStr(maxRows)
                            expressionCollection.Add(returnNode)
                            tempExpression = ""
                            charIndex = charIndex + 1
                        ElseIf UCase(Mid(expression, charIndex, 4)) = "TLV(" Then
                            ' TLV( tlv value )
                            ' (translate low values)
                            makeColor(colorOffset + charIndex - 1, 3, EntityColor_ReservedWord)
                            ' Marker that stays in place if the argument's ')' is never found.
                            evaulationString = "tlvValue"
                            breakLoop = 1
                            ' The argument starts after the four characters TLV(.
                            For i = charIndex + 4 To Len(expression)
                                If Mid((expression), i, 1) = "(" Then
                                    breakLoop += 1
                                ElseIf Mid(expression, i, 1) = ")" Then
                                    breakLoop -= 1
                                End If
                                If Mid((expression), i, 1) = ")" And breakLoop = 0 Then
                                    returnNode = New formulaNode

                                    'we assume evaluationstring is a variable or a value here
                                    evaulationString = Mid(expression, charIndex + 4, i - (charIndex + 4))
                                    breakLoop = index
                                    index = 1
                                    ' colorOffset + charIndex + 3 is the zero-based position of
                                    ' the first argument character.
                                    evaulationString = resolveExpression(evaulationString, silent, colorOffset + charIndex + 3).value
                                    index = breakLoop

                                    If IsExpressionValueSetAsError(evaulationString) Then Return New formulaNode(evaulationString, False)

                                    ' changing tlv value
                                    Dim tlvValue As String = ""
                                    ' Re-encodes each character as one to three characters whose
                                    ' codes follow the UTF-8 byte pattern, using the bit layout
                                    ' described in the comments below.
                                    For j As Integer = 1 To Len(evaulationString)
                                        Dim tempAsc As Long
                                        tempAsc = AscW(Mid(evaulationString, j, 1))
                                        If tempAsc < 0 Then tempAsc = tempAsc + 65536
                                        If tempAsc <= 127 Then 'the string is the 7-bit ASCII bit sequence
                                            tlvValue = tlvValue & Mid(evaulationString, j, 1)
                                        Else
                                            If tempAsc <= 2047 Then
                                                'the character requires 2 bytes of storage
                                                tlvValue = tlvValue & Chr(CByte((tempAsc \ 64) Or 192))
                                                'set bits 7-8,[AND] out bit 5, then 6 used to indicate 2 bytes to follow
                                                tlvValue = tlvValue & Chr(CByte((tempAsc And 63) Or 128)) 'set bit 8, [AND] out bit 7
                                            Else
                                                'the character requires 3 bytes of storage
                                                tlvValue = tlvValue & Chr(CByte((Int(tempAsc \ 4096) And 15) Or 224))
                                                'take the 4 most significant bits, set bits 6-8 for 3 bytes to follow
                                                tlvValue = tlvValue & Chr(CByte(((tempAsc \ 64) And 63) Or 128))
                                                'take the next most 6 significant bits, set bit 8, remove bit 7
                                                tlvValue = tlvValue & Chr(CByte((tempAsc And 63) Or 128))
                                                'take the next 6 least significant bits, set bit 8, remove bit 7
                                            End If
                                        End If
                                    Next
                                    ' From here evaulationString holds the byte-per-character
                                    ' form.
                                    evaulationString = tlvValue
                                    'parse to string
                                    tlvValue = ""
                                    ' The first character is dropped and the rest is split on '|'
                                    ' into fields.
                                    Dim tlvFields As String() = Mid(evaulationString, 2).Split("|"c)
                                    For fieldNumber As Integer = 0 To tlvFields.Length - 1
                                        ' Each field becomes Chr(field number), Chr(field length)
                                        ' and the field text, numbering from 1. Example: x1|ab
                                        ' drops x, splits into 1 and ab, and produces Chr(1)
                                        ' Chr(1) 1 Chr(2) Chr(2) ab.
                                        tlvValue &= Chr(fieldNumber + 1) & Chr(tlvFields(fieldNumber).Length) & tlvFields(fieldNumber)
                                    Next

                                    returnNode.value = tlvValue
                                    tempExpression = ""
                                    expressionCollection.Add(returnNode)
                                    charIndex = i
                                    Exit For
                                End If
                            Next
                            ' No closing ')' was found for TLV(, so the T stays as text.
                            If evaulationString = "tlvValue" Then
                                tempExpression = tempExpression & elementString
                            End If
                        ElseIf UCase(Mid(expression, charIndex, 6)) = "TIME()" Then
                            makeColor(colorOffset + charIndex - 1, 4, EntityColor_ReservedWord)
                            returnNode = New formulaNode
                            ' ToShortTimeString uses the current culture's short time pattern.
                            returnNode.value = TimeOfDay.ToShortTimeString
                            expressionCollection.Add((returnNode))
                            tempExpression = ""
                            charIndex = charIndex + 5
                        ElseIf UCase(Mid(expression, charIndex, 6)) = "TABLE(" Then
                            makeColor(colorOffset + charIndex - 1, 5, EntityColor_ReservedWord)
                            ' Marker that stays in place if the table id's ')' is never found.
                            evaulationString = "tableIndex"
                            breakLoop = 1
                            ' The table id starts after the six characters TABLE(.
                            For i = charIndex + 6 To Len(expression)
                                If Mid((expression), i, 1) = "(" Then
                                    breakLoop += 1
                                ElseIf Mid(expression, i, 1) = ")" Then
                                    breakLoop -= 1
                                End If
                                If Mid((expression), i, 1) = ")" And breakLoop = 0 Then
                                    returnNode = New formulaNode
                                    evaulationString = Mid(expression, charIndex + 6, i - (charIndex + 6))

                                    breakLoop = index
                                    index = 1

                                    ' !!! RECURSIVE => assumed to be a variable reference
                                    evaulationString = resolveExpression(evaulationString, silent, colorOffset + charIndex + 5).value

                                    ' The id was resolved first, so it may itself be an
                                    ' expression; an error text from it ends this call.
                                    If IsExpressionValueSetAsError(evaulationString) Then Return New formulaNode(evaulationString, False)
                                    ' A comma in the resolved id means more than one argument,
                                    ' which is rejected.
                                    If UBound(Split(evaulationString, ",")) > 0 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("TABLE(iIndex):" & ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent), False)
                                    End If
                                    ' Restores the caller's index now that both nested checks have
                                    ' passed.
                                    index = breakLoop

                                    ' *************************************
                                    ' doing so much in the formulacontrol to do the work of
                                    ' the datamanager module regarding tables.  It should be
                                    ' moved to the datamanager module...
                                    ' *************************************
                                    ' we need to know if there are any linked tables to access
                                    '   -if there is just one linked table, that table is always returned
                                    '   -return the TABLE.ROWS section after we load that userlinked data
                                    ' 1.) find the userdata object
                                    ' 2.) we know that if there is only 1 linked data objects, or
                                    ' [the first commaSeparatedStream with the userdata]
                                    '   the table will be there with user data.  So we don't even
                                    '   need to go look for it.. the user may have removed it from
                                    '   canvas but it's still there in the array so we can use it.

                                    If mLinkedDataSet Is Nothing Then
                                        ' With no linked data set the node carries the
                                        ' No_Data_Linked message; Exit For ends the search loop
                                        ' and scanning continues after the ')'.
                                        returnNode.value = ErrorMessageFromErrorType(ErrorTypes.No_Data_Linked, silent)
                                        charIndex = i
                                        tempExpression = ""
                                        expressionCollection.Add((returnNode))
                                        Exit For
                                    Else
                                        ' Empty means a matching entry with a table was found. The
                                        ' loop overwrites this for each entry it visits until a
                                        ' match with a table ends the loop, so the final text
                                        ' describes the last entry checked.
                                        Dim validLinkedTableName As String = ""
                                        For Each iLinkedData As LinkedData In mLinkedDataSet.AllLinkedData
                                            ' Ids are compared after trimming both sides.
                                            If Trim(iLinkedData.LinkedDataID) = Trim(evaulationString) Then
                                                If iLinkedData.linkedDataTable IsNot Nothing Then
                                                    validLinkedTableName = ""
                                                    Exit For
                                                Else
                                                    validLinkedTableName = "linkedDataTable is Nothing"
                                                End If
                                            Else
                                                validLinkedTableName = "NoMatch"
                                            End If
                                        Next

                                        ' Non-empty means the id did not select an entry with a
                                        ' table; the checks below choose which message the node
                                        ' carries.
                                        If validLinkedTableName <> "" Then
                                            ' A linked data set with no entries gives
                                            ' No_Linked_Tables.
                                            If mLinkedDataSet.AllLinkedData.Count = 0 Then
                                                returnNode.value = ErrorMessageFromErrorType(ErrorTypes.No_Linked_Tables, silent)
                                                charIndex = i
                                                tempExpression = ""
                                                expressionCollection.Add((returnNode))
                                                Exit For
                                            End If
                                            ' A single entry without a table also counts as having
                                            ' no linked tables.
                                            If mLinkedDataSet.AllLinkedData.Count = 1 And CType(mLinkedDataSet.AllLinkedData(1), LinkedData).linkedDataTable Is Nothing Then
                                                returnNode.value = ErrorMessageFromErrorType(ErrorTypes.No_Linked_Tables, silent)
                                                charIndex = i
                                                tempExpression = ""
                                                expressionCollection.Add((returnNode))
                                                Exit For
                                            End If

                                            'error
                                            If validLinkedTableName = "NoMatch" Then
                                                ' Both remaining cases, no matching id and a
                                                ' matching entry without a table, give
                                                ' Bad_Table_Index.
                                                returnNode.value = ErrorMessageFromErrorType(ErrorTypes.Bad_Table_Index, silent)
                                                charIndex = i
                                                tempExpression = ""
                                                expressionCollection.Add((returnNode))
                                                Exit For
                                            Else
                                                returnNode.value = ErrorMessageFromErrorType(ErrorTypes.Bad_Table_Index, silent)
                                                charIndex = i
                                                tempExpression = ""
                                                expressionCollection.Add((returnNode))
                                                Exit For
                                            End If
                                        End If
                                    End If

                                    ' charIndex now points at the character right after
                                    ' TABLE(...), where a member such as .ROWS must begin.
                                    charIndex = i + 1
                                    ' .ROWS gives the selected table's row count as text.
                                    If UCase(Mid(expression, charIndex, 5)) = ".ROWS" Then
                                        ' No - 1 here: charIndex is on the dot, so colorOffset +
                                        ' charIndex is the zero-based position of the character
                                        ' after it and the four letters ROWS are coloured.
                                        makeColor(colorOffset + charIndex, 4, EntityColor_ReservedWord)
                                        ' Leaves charIndex on the final S; Exit For then ends the
                                        ' search loop and Next moves past it.
                                        charIndex = charIndex + 4
                                        returnNode = New formulaNode
                                        ' The entry is looked up with the resolved id as its key.
                                        returnNode.value = CType(mLinkedDataSet.AllLinkedData(evaulationString), LinkedData).linkedDataTable.Rows.Count.ToString
                                        expressionCollection.Add((returnNode))
                                        tempExpression = ""
                                        Exit For
                                    ElseIf UCase(Mid(expression, charIndex, 8)) = ".COLUMNS" Then
                                        makeColor(colorOffset + charIndex, 7, EntityColor_ReservedWord)
                                        charIndex = charIndex + 7
                                        returnNode = New formulaNode
                                        ' Column count of the selected table as text.
                                        returnNode.value = CType(mLinkedDataSet.AllLinkedData(evaulationString), LinkedData).linkedDataTable.Columns.Count.ToString
                                        expressionCollection.Add((returnNode))
                                        tempExpression = ""
                                        Exit For
                                    ElseIf UCase(Mid(expression, charIndex, 11)) = ".FIELDNAME(" Then
                                        ' TABLE.FIELDNAME
                                        makeColor(colorOffset + charIndex, 9, EntityColor_ReservedWord)
                                        ' Marker for the argument search of .FIELDNAME(.
                                        Dim fieldName As String = "fieldIndex"
                                        breakLoop = 1

                                        ' Arguments start after the eleven characters .FIELDNAME(
                                        ' counted from the dot.
                                        For iField As Integer = charIndex + 11 To Len(expression)
                                            If Mid((expression), iField, 1) = "(" Then
                                                breakLoop += 1
                                            ElseIf Mid(expression, iField, 1) = ")" Then
                                                breakLoop -= 1
                                            End If
                                            If Mid((expression), iField, 1) = ")" And breakLoop = 0 Then
                                                returnNode = New formulaNode

                                                'int, int
                                                'we assume evaluationstring is a variable or a value here
                                                breakLoop = index
                                                index = 1

                                                ' The whole argument list is resolved in one call
                                                ' and comes back as comma-joined text such as
                                                ' 2,Name.
                                                fieldName = resolveExpression(Mid(expression, charIndex + 11, iField - (charIndex + 11)), silent, colorOffset + charIndex + 10).value

                                                index = breakLoop
                                                If IsExpressionValueSetAsError(fieldName) Then Return New formulaNode(fieldName, False)
                                                ' Exactly two arguments are required: one comma, so
                                                ' UBound of the Split array must be 1.
                                                If UBound(Split(fieldName, ",")) <> 1 Then
                                                    isFormula_Valid = False
                                                    Return New formulaNode("TABLE(iIndex).FIELDNAME(iRow,FieldName):" & ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent), False)
                                                End If
                                                breakLoop = index
                                                index = 1
                                                ' The first argument is the row and the second the
                                                ' field name; blank pieces become 0.
                                                Dim sRow As String = Split(fieldName, ",")(0)
                                                If Trim(sRow) = "" Then sRow = "0"
                                                Dim sField As String

                                                If UBound(Split(fieldName, ",")) = 0 Then sField = "0" Else sField = Split(fieldName, ",")(1)
                                                If Trim(sField) = "" Then sField = "0"
                                                ' Each argument is resolved again on its own; the
                                                ' row ends up in evaulationString_Right and the
                                                ' field name in evaulationString_Left.
                                                evaulationString_Right = resolveExpression(sRow, silent, 0).value

                                                If IsExpressionValueSetAsError(evaulationString_Right) Then Return New formulaNode(evaulationString_Right, False)

                                                index = 1
                                                evaulationString_Left = resolveExpression(sField, silent, 0).value
                                                If IsExpressionValueSetAsError(evaulationString_Left) Then Return New formulaNode(evaulationString_Left, False)

                                                ' 1.) see if col is a number
                                                ' 2.) see if field is a number
                                                ' 3.) get column from header array fieldNames
                                                ' 4.) replace herein the col parameter with the col number
                                                index = breakLoop

                                                If mLinkedDataSet Is Nothing Then
                                                    returnNode.value = ErrorMessageFromErrorType(ErrorTypes.No_Data_Linked, silent)

                                                Else

                                                    ' index of is zero based, col is 1 based
                                                    If CType(mLinkedDataSet.AllLinkedData.Item(evaulationString), LinkedData).linkedDataTable.Columns.IndexOf(evaulationString_Left) = -1 Then
                                                        ' DataColumnCollection.IndexOf with a name returns
                                                        ' -1 when no column has that name.
                                                        returnNode.value = ErrorMessageFromErrorType(ErrorTypes.FieldName_DoesNotExist, silent)
                                                    Else
                                                        ' The row must be numeric by isFinite; otherwise the
                                                        ' node gets Bad_Field_Index with the whole argument
                                                        ' text as detail.
                                                        If isFinite(evaulationString_Right) Then
                                                            ' IndexOf is zero-based, so adding 1 gives the
                                                            ' 1-based column used in the checks.
                                                            Dim iCol As Integer = CType(mLinkedDataSet.AllLinkedData.Item(evaulationString), LinkedData).linkedDataTable.Columns.IndexOf(evaulationString_Left) + 1
                                                            Dim iRow As Integer = CInt(evaulationString_Right)
                                                            With CType(mLinkedDataSet.AllLinkedData.Item(evaulationString), LinkedData).linkedDataTable
                                                                ' Row and column are both 1-based here and converted
                                                                ' back with - 1 when reading. Example: with 3
                                                                ' columns and 5 rows, row 6 gives
                                                                ' Row_Index_OutOfBounds with 6 as detail.
                                                                If iCol > 0 And iCol <= .Columns.Count Then
                                                                    If iRow > 0 And iRow <= .Rows.Count Then
                                                                        ' A database null gives an empty value instead of
                                                                        ' text.
                                                                        If .Rows(iRow - 1).IsNull(iCol - 1) Then
                                                                            returnNode.value = ""
                                                                        Else
                                                                            returnNode.value = CStr(.Rows(iRow - 1).Item(iCol - 1))
                                                                        End If
                                                                    Else
                                                                        returnNode.value = ErrorMessageFromErrorType(ErrorTypes.Row_Index_OutOfBounds, silent, CStr(iRow))
                                                                    End If
                                                                Else
                                                                    returnNode.value = ErrorMessageFromErrorType(ErrorTypes.Col_Index_OutOfBounds, silent, CStr(iCol))
                                                                End If
                                                            End With
                                                        Else
                                                            returnNode.value = ErrorMessageFromErrorType(ErrorTypes.Bad_Field_Index, silent, fieldName)
                                                        End If
                                                    End If

                                                End If
                                                ' charIndex moves to the ')' closing the argument
                                                ' list, so Next continues after the whole
                                                ' TABLE(...).FIELDNAME(...).
                                                charIndex = iField
                                                tempExpression = ""
                                                expressionCollection.Add((returnNode))
                                                ' Jumps out of both search loops to the marker
                                                ' check; evaulationString now holds the resolved id,
                                                ' so nothing is added there.
                                                GoTo TABLE_MACRO_Done
                                            End If
                                        Next
                                    ElseIf UCase(Mid(expression, charIndex, 7)) = ".FIELD(" Then

                                        ' TABLE.FIELD
                                        makeColor(colorOffset + charIndex, 5, EntityColor_ReservedWord)
                                        ' Marker for the argument search of .FIELD(.
                                        Dim fieldName As String = "fieldIndex"
                                        breakLoop = 1

                                        ' Arguments start after the seven characters .FIELD(
                                        ' counted from the dot.
                                        For iField As Integer = charIndex + 7 To Len(expression)
                                            If Mid((expression), iField, 1) = "(" Then
                                                breakLoop += 1
                                            ElseIf Mid(expression, iField, 1) = ")" Then
                                                breakLoop -= 1
                                            End If
                                            If Mid((expression), iField, 1) = ")" And breakLoop = 0 Then
                                                returnNode = New formulaNode

                                                'int, int
                                                'we assume evaluationstring is a variable or a value here
                                                breakLoop = index
                                                index = 1
                                                ' Resolves the argument list, colouring from the
                                                ' first argument character.
                                                fieldName = resolveExpression(Mid(expression, charIndex + 7, iField - (charIndex + 7)), silent, colorOffset + charIndex + 6).value
                                                index = breakLoop
                                                If IsExpressionValueSetAsError(fieldName) Then Return New formulaNode(fieldName, False)
                                                ' No comma means only one argument; FIELD needs a
                                                ' row and a column.
                                                If UBound(Split(fieldName, ",")) < 1 Then
                                                    isFormula_Valid = False
                                                    Return New formulaNode("TABLE(iIndex).FIELD(iRow,iCol):" & ErrorMessageFromErrorType(ErrorTypes.Too_Few_Parameters, silent), False)
                                                End If

                                                ' More than one comma means more than two arguments.
                                                If UBound(Split(fieldName, ",")) > 1 Then
                                                    isFormula_Valid = False
                                                    Return New formulaNode("TABLE(iIndex).FIELD(iRow,iCol):" & ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent), False)
                                                End If
                                                breakLoop = index
                                                index = 1
                                                ' The first argument is the row, the second the
                                                ' column; blank pieces become 0.
                                                Dim sRow As String = Split(fieldName, ",")(0)
                                                If Trim(sRow) = "" Then sRow = "0"
                                                Dim sCol As String

                                                If UBound(Split(fieldName, ",")) = 0 Then sCol = "0" Else sCol = Split(fieldName, ",")(1)
                                                If Trim(sCol) = "" Then sCol = "0"

                                                ' The row is resolved on its own into
                                                ' evaulationString_Right.
                                                evaulationString_Right = resolveExpression(sRow, silent, 0).value
                                                If IsExpressionValueSetAsError(evaulationString_Right) Then Return New formulaNode(evaulationString_Right, False)

                                                index = 1
                                                ' The column is resolved on its own into
                                                ' evaulationString_Left.
                                                evaulationString_Left = resolveExpression(sCol, silent, 0).value
                                                If IsExpressionValueSetAsError(evaulationString_Left) Then Return New formulaNode(evaulationString_Left, False)

                                                ' 1.) see if col is a number
                                                ' 2.) see if field is a number
                                                ' 3.) get column from header array fieldNames
                                                ' 4.) replace herein the col parameter with the col number
                                                index = breakLoop

                                                If mLinkedDataSet Is Nothing Then
                                                    returnNode.value = ErrorMessageFromErrorType(ErrorTypes.No_Data_Linked, silent)
                                                Else

                                                    ' field = col
                                                    If isFinite(evaulationString_Right) And isFinite(evaulationString_Left) Then
                                                        Dim iCol As Integer = CInt(evaulationString_Left)
                                                        Dim iRow As Integer = CInt(evaulationString_Right)

                                                        With CType(mLinkedDataSet.AllLinkedData.Item(evaulationString), LinkedData).linkedDataTable
                                                            ' Column and row are 1-based, so TABLE(x).FIELD(1,1)
                                                            ' reads the first cell of the first row.
                                                            If iCol > 0 And iCol <= .Columns.Count Then
                                                                If iRow > 0 And iRow <= .Rows.Count Then
                                                                    If .Rows(iRow - 1).IsNull(iCol - 1) Then
                                                                        returnNode.value = ""
                                                                    Else
                                                                        returnNode.value = CStr(.Rows(iRow - 1).Item(iCol - 1))
                                                                    End If
                                                                Else
                                                                    returnNode.value = ErrorMessageFromErrorType(ErrorTypes.Row_Index_OutOfBounds, silent, CStr(iRow))
                                                                End If
                                                            Else
                                                                returnNode.value = ErrorMessageFromErrorType(ErrorTypes.Col_Index_OutOfBounds, silent, CStr(iCol))
                                                            End If
                                                        End With

                                                    Else
                                                        returnNode.value = ErrorMessageFromErrorType(ErrorTypes.Bad_Field_Index, silent, fieldName)
                                                    End If
                                                End If
                                                ' Scanning resumes after the ')' of the argument
                                                ' list.
                                                charIndex = iField
                                                tempExpression = ""
                                                expressionCollection.Add((returnNode))
                                                GoTo TABLE_MACRO_Done
                                            End If
                                        Next
                                    ElseIf Mid(expression, charIndex, 1) = " " Or Mid(expression, charIndex, 1) = vbTab Then
                                        tempExpression = ""
                                        Dim eNode As New formulaNode
                                        eNode.value = ErrorMessageFromErrorType(ErrorTypes.Expected__Rows_Columns_Field_or_FieldName, silent)
                                        Return eNode
                                    Else
                                        tempExpression = ""
                                        Dim eNode As New formulaNode
                                        ' Any other text after TABLE(...) is reported with up to
                                        ' seven characters starting at that position.
                                        eNode.value = ErrorMessageFromErrorType(ErrorTypes.Unknown_TABLEMacro_, False, Mid(expression, charIndex, 7))
                                        Return eNode
                                    End If
                                End If
                            Next
TABLE_MACRO_Done:
                            ' The marker is still present, so TABLE( had no closing ')' and the T
                            ' is kept as text.
                            If evaulationString = "tableIndex" Then
                                tempExpression = tempExpression & elementString
                            End If
                        Else
                            tempExpression = tempExpression & elementString
                        End If
                    End If
                Case "M", "m"
                    If inStringLiteral Then
                        tempExpression = tempExpression & elementString
                    Else
                        If UCase(Mid(expression, charIndex, 6)) = "MOD10(" Then
                            ' MOD10( int )
                            makeColor(colorOffset + charIndex - 1, 5, EntityColor_ReservedWord)
                            ' Marker that stays in place if the argument's ')' is never found.
                            evaulationString = "modValue"
                            breakLoop = 1
                            ' The argument starts after the six characters MOD10(.
                            For i = charIndex + 6 To Len(expression)

                                If Mid((expression), i, 1) = "(" Then
                                    breakLoop += 1
                                ElseIf Mid(expression, i, 1) = ")" Then
                                    breakLoop -= 1
                                End If
                                If Mid((expression), i, 1) = ")" And breakLoop = 0 Then
                                    returnNode = New formulaNode
                                    evaulationString = Mid(expression, charIndex + 6, i - (charIndex + 6))

                                    breakLoop = index
                                    index = 1

                                    ' The argument is resolved first, so it can be a variable or
                                    ' an expression.
                                    evaulationString = resolveExpression(evaulationString, silent, colorOffset + charIndex + 5).value
                                    If IsExpressionValueSetAsError(evaulationString) Then Return New formulaNode(evaulationString, False)
                                    ' A comma means more than one argument, which is rejected.
                                    If UBound(Split(evaulationString, ",")) > 0 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("MOD10(int):" & ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent), False)
                                    End If
                                    index = breakLoop

                                    Dim tempString As String = evaulationString
                                    Dim tempNum As String = ""
                                    Dim tempSum As Integer
                                    Dim iChar As Integer
                                    Dim iMult As Integer
                                    Dim i2 As Integer
                                    Dim allDigits As Boolean = True

                                    ' This pass only checks that each character is a digit, codes
                                    ' 48 to 57; a single other character, even a space, makes the
                                    ' value invalid.
                                    For i2 = 1 To Len(tempString)
                                        iChar = AscW(Mid(tempString, i2, 1))
                                        If iChar > 47 And iChar < 58 Then
                                            tempNum = tempNum & Mid(tempString, i2, 1)
                                        Else
                                            allDigits = False
                                        End If
                                    Next
                                    ' An empty argument passes the check and its sum stays 0, so
                                    ' the result is 0.
                                    If allDigits Then
                                        ' Weights alternate 3, 1, 3 starting from the rightmost
                                        ' digit; 4 - iMult flips between 3 and 1.
                                        iMult = 3
                                        tempSum = 0
                                        For i2 = Len(tempString) To 1 Step -1
                                            tempSum = tempSum + CInt(Val(Mid(tempString, i2, 1))) * iMult
                                            iMult = 4 - iMult
                                        Next

                                        ' The check digit is 10 minus the sum mod 10, or 0 when
                                        ' the sum is a multiple of 10. Example: 123 weighs 3*3 +
                                        ' 2*1 + 1*3 = 14, 14 mod 10 is 4, so the result is 6.
                                        i2 = tempSum Mod 10

                                        If i2 <> 0 Then
                                            iChar = 10 - i2
                                        Else
                                            iChar = 0
                                        End If
                                        ' CStr gives the digit alone, so the value is "7".
                                        returnNode.value = CStr(iChar)
                                    Else
                                        ' Any non-digit character gives Bad_MOD10_Value.
                                        returnNode.value = ErrorMessageFromErrorType(ErrorTypes.Bad_MOD10_Value, silent)
                                    End If

                                    tempExpression = ""
                                    expressionCollection.Add((returnNode))
                                    charIndex = i
                                    Exit For
                                End If
                            Next
                            If evaulationString = "modValue" Then
                                tempExpression = tempExpression & elementString
                            End If
                        ElseIf UCase(Mid(expression, charIndex, 6)) = "MOD43(" Then
                            ' MOD43( string)
                            makeColor(colorOffset + charIndex - 1, 5, EntityColor_ReservedWord)
                            ' Marker that stays in place if the argument's ')' is never found.
                            Dim evalString As String = "modValue"
                            breakLoop = 1
                            For i = charIndex + 6 To Len(expression)
                                If Mid((expression), i, 1) = "(" Then
                                    breakLoop += 1
                                ElseIf Mid(expression, i, 1) = ")" Then
                                    breakLoop -= 1
                                End If
                                If Mid((expression), i, 1) = ")" And breakLoop = 0 Then
                                    returnNode = New formulaNode
                                    'First thing we do: parse the evaluation string against any potential variables
                                    evalString = Mid(expression, charIndex + 6, i - (charIndex + 6))

                                    breakLoop = index
                                    index = 1

                                    ' The argument is resolved first, so it can be a variable or
                                    ' an expression.
                                    evalString = resolveExpression(evalString, silent, colorOffset + charIndex + 5).value
                                    If IsExpressionValueSetAsError(evalString) Then Return New formulaNode(evalString, False)
                                    If UBound(Split(evalString, ",")) > 0 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("MOD43(string):" & ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent), False)
                                    End If
                                    index = breakLoop

                                    ' A character's position in this 43-entry list is its value;
                                    ' characters not in the list, lowercase letters included, get
                                    ' -1 from Array.IndexOf.
                                    Dim myCharArray As String() = {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M", "N", "O", "P", "Q", "R", "S", "T", "U", "V", "W", "X", "Y", "Z", "-", ".", " ", "$", "/", "+", "%"}
                                    Dim total As Integer = 0
                                    ' Each Char of the text is converted to a one-character String
                                    ' for the lookup.
                                    For Each ch As String In evalString
                                        total = total + Array.IndexOf(myCharArray, ch)
                                    Next
                                    ' The result is the list entry at total mod 43. Example: AB
                                    ' gives 10 + 11 = 21, which is L.
                                    returnNode.value = myCharArray(total Mod 43)

                                    tempExpression = ""
                                    expressionCollection.Add((returnNode))
                                    charIndex = i
                                    Exit For
                                End If
                            Next
                            ' No closing ')' was found for MOD43(, so the M stays as text.
                            If evalString = "modValue" Then
                                tempExpression = tempExpression & elementString
                            End If
                        ElseIf UCase(Mid(expression, charIndex, 7)) = "MONTH()" Then
                            makeColor(colorOffset + charIndex - 1, 5, EntityColor_ReservedWord)
                            returnNode = New formulaNode
                            ' Month number 1 to 12, unpadded.
                            returnNode.value = Now.Month.ToString
                            expressionCollection.Add((returnNode))
                            tempExpression = ""
                            charIndex = charIndex + 6
                        ElseIf UCase(Mid(expression, charIndex, 9)) = "MONTH_2()" Then
                            makeColor(colorOffset + charIndex - 1, 7, EntityColor_ReservedWord)
                            returnNode = New formulaNode
                            Dim tempstring As String = Now.Month.ToString
                            ' One-digit months get a leading zero.
                            If tempstring.Length = 1 Then tempstring = "0" & tempstring
                            returnNode.value = tempstring
                            expressionCollection.Add((returnNode))
                            tempExpression = ""
                            charIndex = charIndex + 8
                        ElseIf UCase(Mid(expression, charIndex, 11)) = "MONTHNAME()" Then
                            makeColor(colorOffset + charIndex - 1, 9, EntityColor_ReservedWord)
                            returnNode = New formulaNode
                            ' MonthName with False returns the full month name in the current
                            ' culture.
                            returnNode.value = MonthName(Now.Month, False)
                            expressionCollection.Add((returnNode))
                            tempExpression = ""
                            charIndex = charIndex + 10
                        ElseIf UCase(Mid(expression, charIndex, 8)) = "MINUTE()" Then
                            makeColor(colorOffset + charIndex - 1, 6, EntityColor_ReservedWord)
                            returnNode = New formulaNode
                            ' Minutes 0 to 59, unpadded.
                            returnNode.value = Now.Minute.ToString
                            expressionCollection.Add(returnNode)
                            tempExpression = ""
                            charIndex = charIndex + 7
                        ElseIf UCase(Mid(expression, charIndex, 10)) = "MINUTE_2()" Then
                            makeColor(colorOffset + charIndex - 1, 8, EntityColor_ReservedWord)
                            returnNode = New formulaNode
                            Dim tempstring As String = Now.Minute.ToString
                            ' One-digit minutes get a leading zero.
                            If tempstring.Length = 1 Then
                                returnNode.value = "0" & tempstring
                            Else
                                returnNode.value = tempstring
                            End If
                            expressionCollection.Add(returnNode)
                            tempExpression = ""
                            charIndex = charIndex + 9
                        ElseIf UCase(Mid(expression, charIndex, 4)) = "MID(" Then
                            ' MID( string, start index, length)
                            Dim item As New formulaNode
                            Dim subItem As New formulaNode
                            makeColor(colorOffset + charIndex - 1, 3, EntityColor_ReservedWord)
                            ' Marker that stays in place if the argument's ')' is never found.
                            Dim evalString As String = "midParameters"
                            breakLoop = 1
                            ' The arguments start after the four characters MID(.
                            For i = charIndex + 4 To Len(expression)
                                If Mid((expression), i, 1) = "(" Then
                                    breakLoop += 1
                                ElseIf Mid(expression, i, 1) = ")" Then
                                    breakLoop -= 1
                                End If
                                If Mid((expression), i, 1) = ")" And breakLoop = 0 Then
                                    breakLoop = index
                                    index = 1

                                    ' The whole argument list is resolved into comma-joined text
                                    ' first.
                                    evalString = resolveExpression(Mid(expression, charIndex + 4, i - (charIndex + 4)), silent, colorOffset + charIndex + 3).value

                                    index = breakLoop
                                    If IsExpressionValueSetAsError(evalString) Then Return New formulaNode(evalString, False)
                                    ' Up to three arguments: text, start and length.
                                    If UBound(Split(evalString, ",")) > 2 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("MID(sExp,iStart,iLen):" & ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent), False)
                                    End If
                                    ' A whitespace-only first piece becomes empty text.
                                    evaulationString = Split(evalString, ",")(0)
                                    If Trim(evaulationString) = "" Then evaulationString = ""

                                    If UBound(Split(evalString, ",")) = 0 Then
                                        ' Start defaults to 1 when only the text is given.
                                        evaulationString_Left = "1"
                                    Else
                                        evaulationString_Left = Split(evalString, ",")(1)
                                        If Trim(evaulationString_Left) = "" Then evaulationString_Left = "0"
                                    End If

                                    If UBound(Split(evalString, ",")) <= 1 Then
                                        ' Length defaults to 0 when fewer than three arguments are
                                        ' given, and the positive-length check below rejects 0, so
                                        ' a length must be supplied.
                                        evaulationString_Right = "0"
                                    Else
                                        evaulationString_Right = Split(evalString, ",")(2)
                                        If Trim(evaulationString_Right) = "" Then evaulationString_Right = "0"
                                    End If
                                    ' Saves the caller's index before the three nested resolves.
                                    breakLoop = index
                                    index = 1

                                    ' Each piece is resolved separately; index is set to 1 before
                                    ' each later call because a resolve can leave it elsewhere.
                                    evaulationString = resolveExpression(evaulationString, silent, 0).value

                                    If IsExpressionValueSetAsError(evaulationString) Then Return New formulaNode(evaulationString, False)
                                    index = 1
                                    evaulationString_Left = resolveExpression(evaulationString_Left, silent, 0).value

                                    If IsExpressionValueSetAsError(evaulationString_Left) Then Return New formulaNode(evaulationString_Left, False)
                                    index = 1
                                    evaulationString_Right = resolveExpression(evaulationString_Right, silent, 0).value

                                    If IsExpressionValueSetAsError(evaulationString_Right) Then Return New formulaNode(evaulationString_Right, False)
                                    index = breakLoop

                                    ' Checks run in order: start numeric, length numeric, start
                                    ' positive, length positive, start within the text; the first
                                    ' failure decides the message.
                                    If isFinite(evaulationString_Left) = False Then
                                        item.value = ErrorMessageFromErrorType(ErrorTypes.MID_StartIndex_NotNumeric, silent)
                                    Else
                                        If isFinite(evaulationString_Right) = False Then
                                            item.value = ErrorMessageFromErrorType(ErrorTypes.MID_LengthIndex_NotNumeric, silent)
                                        Else
                                            If CInt(evaulationString_Left) <= 0 Then
                                                item.value = ErrorMessageFromErrorType(ErrorTypes.MID_StartIndex_NotPositive, silent)
                                            Else
                                                If CInt(evaulationString_Right) <= 0 Then
                                                    item.value = ErrorMessageFromErrorType(ErrorTypes.MID_LengthIndex_NotPositive, silent)
                                                Else
                                                    ' A start past the last character is an error, while
                                                    ' a length running past the end is not.
                                                    If Len(evaulationString) < CInt(evaulationString_Left) Then
                                                        item.value = ErrorMessageFromErrorType(ErrorTypes.MID_StartIndex_OutOfBounds, silent)
                                                    Else

                                                        ' Example: text abcdef, start 2, length 3 gives bcd;
                                                        ' VB Mid returns fewer characters when the length
                                                        ' runs past the end.
                                                        item.value = Mid(evaulationString, CInt(evaulationString_Left), CInt(evaulationString_Right))
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If

                                    tempExpression = ""
                                    expressionCollection.Add((item))
                                    charIndex = i
                                    Exit For
                                End If
                            Next
                            ' No closing ')' was found for MID(, so the M stays as text.
                            If evalString = "midParameters" Then
                                tempExpression = tempExpression & elementString
                            End If
                        Else
                            tempExpression = tempExpression & elementString
                        End If
                    End If
                Case "N", "n"
                    If inStringLiteral Then
                        tempExpression = tempExpression & elementString
                    Else
                        If UCase(Mid(expression, charIndex, 7)) = "NUMBER(" Then
                            ' NUMBER( expression, [decimal places], [paren for negative], [group digits])
                            Dim item As New formulaNode
                            makeColor(colorOffset + charIndex - 1, 6, EntityColor_ReservedWord)
                            ' Marker that stays in place if the argument's ')' is never found.
                            Dim evalString As String = "numberParameters"
                            breakLoop = 1
                            ' The arguments start after the seven characters NUMBER(.
                            For i = charIndex + 7 To Len(expression)
                                If Mid((expression), i, 1) = "(" Then
                                    breakLoop += 1
                                ElseIf Mid(expression, i, 1) = ")" Then
                                    breakLoop -= 1
                                End If
                                If Mid((expression), i, 1) = ")" And breakLoop = 0 Then
                                    item = New formulaNode
                                    breakLoop = index
                                    index = 1
                                    evalString = resolveExpression(Mid(expression, charIndex + 7, i - (charIndex + 7)), silent, colorOffset + charIndex + 6).value

                                    If IsExpressionValueSetAsError(evalString) Then Return New formulaNode(evalString, False)
                                    ' Up to four arguments: value, decimal places and two flags.
                                    If UBound(Split(evalString, ",")) > 3 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("NUMBER(sExp,[sDec],[bParenNeg],[bGroup]):" & ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent), False)
                                    End If
                                    evaulationString = Split(evalString, ",")(0)
                                    ' A blank value becomes 0.
                                    If Trim(evaulationString) = "" Then evaulationString = "0"

                                    If UBound(Split(evalString, ",")) = 0 Then
                                        ' Decimal places default to -1, which FormatNumber treats
                                        ' as the regional default.
                                        evaulationString_Left = "-1"
                                    Else
                                        evaulationString_Left = Split(evalString, ",")(1)
                                        If Trim(evaulationString_Left) = "" Then evaulationString_Left = "-1"
                                    End If

                                    If UBound(Split(evalString, ",")) <= 1 Then
                                        ' The third argument, uppercased before it is resolved,
                                        ' defaults to FALSE and controls digit grouping below.
                                        evaulationString_Right = "FALSE"
                                    Else
                                        evaulationString_Right = UCase(Split(evalString, ",")(2))
                                        If Trim(evaulationString_Right) = "" Then evaulationString_Right = "FALSE"

                                    End If

                                    If UBound(Split(evalString, ",")) <= 2 Then
                                        ' The fourth argument defaults to TRUE and controls
                                        ' parentheses around negative numbers below.
                                        evaulationString_Operator = "TRUE"
                                    Else
                                        evaulationString_Operator = UCase(Split(evalString, ",")(3))
                                        If Trim(evaulationString_Operator) = "" Then evaulationString_Operator = "TRUE"
                                    End If
                                    index = 1
                                    ' Each argument is resolved on its own, with index set to 1
                                    ' before every call and restored afterwards.
                                    evaulationString = resolveExpression(evaulationString, silent, 0).value
                                    If IsExpressionValueSetAsError(evaulationString) Then Return New formulaNode(evaulationString, False)
                                    index = 1
                                    evaulationString_Left = resolveExpression(evaulationString_Left, silent, 0).value
                                    If IsExpressionValueSetAsError(evaulationString_Left) Then Return New formulaNode(evaulationString_Left, False)
                                    index = 1
                                    evaulationString_Right = resolveExpression(evaulationString_Right, silent, 0).value
                                    If IsExpressionValueSetAsError(evaulationString_Right) Then Return New formulaNode(evaulationString_Right, False)
                                    index = 1
                                    evaulationString_Operator = resolveExpression(evaulationString_Operator, silent, 0).value
                                    If IsExpressionValueSetAsError(evaulationString_Operator) Then Return New formulaNode(evaulationString_Operator, False)
                                    index = breakLoop


                                    ' Only numeric input is formatted; anything else gets the
                                    ' not-numeric message.
                                    If isFinite(evaulationString) Then ' if evaluation string contains all numeric values
                                        If isFinite(evaulationString_Left) Then
                                            ' More than 99 decimal places are clamped to 99.
                                            If CInt(evaulationString_Left) > 99 Then evaulationString_Left = "99"
                                            ' -1 is allowed as the default marker; any other
                                            ' negative count is an error.
                                            If CInt(evaulationString_Left) < 0 And Not CInt(evaulationString_Left) = -1 Then
                                                item.value = ErrorMessageFromErrorType(ErrorTypes.NUMBER_DecimalPlaces_Negative, silent)
                                            Else
                                                ' Each flag accepts exactly TRUE, FALSE, 1 or 0,
                                                ' already uppercased.
                                                If evaulationString_Right = "TRUE" Or evaulationString_Right = "1" Or
                                                    evaulationString_Right = "FALSE" Or evaulationString_Right = "0" Then
                                                    If evaulationString_Operator = "TRUE" Or evaulationString_Operator = "1" Or evaulationString_Operator = "FALSE" Or evaulationString_Operator = "0" Then
                                                        Dim Use_Paren_For_Neg As TriState
                                                        Dim Group_Digits As TriState
                                                        If evaulationString_Operator = "TRUE" Or evaulationString_Operator = "1" Then Use_Paren_For_Neg = TriState.True Else Use_Paren_For_Neg = TriState.False
                                                        If evaulationString_Right = "TRUE" Or evaulationString_Right = "1" Then Group_Digits = TriState.True Else Group_Digits = TriState.False

                                                        ' Example: NUMBER(-1234.5,2) with the default flags
                                                        ' gives (1234.50) in a culture with a point as
                                                        ' decimal separator: no grouping, parentheses for
                                                        ' the negative value.
                                                        item.value = FormatNumber(evaulationString, CInt(evaulationString_Left), TriState.UseDefault, Group_Digits, Use_Paren_For_Neg)
                                                    Else
                                                        item.value = ErrorMessageFromErrorType(ErrorTypes.NUMBER_GroupDigits_NotBoolean, silent)
                                                    End If
                                                Else
                                                    item.value = ErrorMessageFromErrorType(ErrorTypes.NUMBER_UseParenForNeg_NotBoolean, silent)
                                                End If
                                            End If
                                        Else
                                            item.value = ErrorMessageFromErrorType(ErrorTypes.NUMBER_DecimalPlaces_NotNumeric, silent)
                                        End If
                                    Else
                                        item.value = ErrorMessageFromErrorType(ErrorTypes.NUMBER_Expression_NotNumeric, silent)
                                    End If

                                    tempExpression = ""
                                    expressionCollection.Add((item))
                                    charIndex = i
                                    Exit For
                                End If

                            Next
                            ' No closing ')' was found for NUMBER(, so the N stays as text.
                            If evalString = "numberParameters" Then
                                tempExpression = tempExpression & elementString
                                '*************************************************************
                            End If
                        Else
                            tempExpression = tempExpression & elementString
                        End If
                    End If
                Case "L", "l"
                    If inStringLiteral Then
                        tempExpression = tempExpression & elementString
                    Else
                        If UCase(Mid(expression, charIndex, 2)) = "L#" Then
                            makeColor(colorOffset + charIndex - 1, 2, EntityColor_ReservedWord)
                            returnNode = New formulaNode
                            ' L# is replaced by labelNumber as text; only its two characters are
                            ' consumed.
                            returnNode.value = CStr(labelNumber)
                            expressionCollection.Add(returnNode)
                            tempExpression = ""
                            charIndex = charIndex + 1
                        ElseIf UCase(Mid(expression, charIndex, 4)) = "LEN(" Then
                            makeColor(colorOffset + charIndex - 1, 3, EntityColor_ReservedWord)
                            ' Marker that stays in place if the argument's ')' is never found.
                            Dim tempstring As String = "lenValue"
                            breakLoop = 1
                            For i = charIndex + 4 To Len(expression)
                                If Mid((expression), i, 1) = "(" Then
                                    breakLoop += 1
                                ElseIf Mid(expression, i, 1) = ")" Then
                                    breakLoop -= 1
                                End If
                                If Mid((expression), i, 1) = ")" And breakLoop = 0 Then
                                    returnNode = New formulaNode
                                    tempstring = Mid(expression, charIndex + 4, i - (charIndex + 4))
                                    breakLoop = index
                                    index = 1

                                    ' The argument is resolved first, so LEN measures the resolved
                                    ' text.
                                    tempstring = resolveExpression(tempstring, silent, colorOffset + charIndex + 3).value

                                    If IsExpressionValueSetAsError(tempstring) Then Return New formulaNode(tempstring, False)
                                    ' A comma means more than one argument, which is rejected.
                                    If UBound(Split(tempstring, ",")) > 0 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("LEN(sExp):" & ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent), False)
                                    End If
                                    index = breakLoop
                                    ' A literal abc gives 3; an argument that resolves to empty
                                    ' gives 0.
                                    returnNode.value = Len(tempstring).ToString
                                    tempExpression = ""
                                    expressionCollection.Add(returnNode)
                                    charIndex = i
                                    Exit For
                                End If
                            Next

                            ' No closing ')' was found for LEN(, so the L stays as text.
                            If tempstring = "lenValue" Then tempExpression = tempExpression & elementString
                        ElseIf UCase(Mid(expression, charIndex, 11)) = "LABELFIELD(" Then
                            makeColor(colorOffset + charIndex - 1, 10, EntityColor_ReservedWord)
                            ' Marker that stays in place if the argument's ')' is never found.
                            Dim tempstring As String = "LABELFIELD"
                            breakLoop = 1
                            For i = charIndex + 11 To Len(expression)
                                If Mid((expression), i, 1) = "(" Then
                                    breakLoop += 1
                                ElseIf Mid(expression, i, 1) = ")" Then
                                    breakLoop -= 1
                                End If
                                If Mid((expression), i, 1) = ")" And breakLoop = 0 Then
                                    returnNode = New formulaNode
                                    tempstring = Mid(expression, charIndex + 11, i - (charIndex + 11))

                                    ' !!! RECURSIVE => assumed to be a variable reference
                                    breakLoop = index
                                    index = 1

                                    ' The argument is resolved first, so it can be a variable
                                    ' holding a name or number.
                                    tempstring = resolveExpression(tempstring, silent, colorOffset + charIndex + 10).value

                                    If IsExpressionValueSetAsError(tempstring) Then Return New formulaNode(tempstring, False)
                                    ' A comma means more than one argument, which is rejected.
                                    If UBound(Split(tempstring, ",")) > 0 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("LABELFIELD(sExp):" & ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent), False)
                                    End If

                                    index = breakLoop
                                    ' tempstring may hold a field name or a field index
                                    Dim iIndex As Integer

                                    ' A numeric argument is taken as a 1-based field number;
                                    ' anything else is looked up by name after trimming.
                                    If Int32.TryParse(tempstring, iIndex) = False Then
                                        iIndex = canvas.LabelFields.getIndexFromName(Trim(tempstring)) ' returns -1 if not found
                                        If iIndex = -1 Then
                                            isFormula_Valid = False
                                            Return New formulaNode("LABELFIELD(" & tempstring & "):" & ErrorMessageFromErrorType(ErrorTypes.Bad_LabelField_Index, silent, , canvas), False)
                                        Else
                                            ' The name lookup gives a zero-based position, so 1 is
                                            ' added to match the numeric path.
                                            iIndex = iIndex + 1
                                        End If
                                    Else
                                        ' Valid field numbers run from 1 to FieldCount.
                                        If iIndex > canvas.LabelFields.FieldCount Or iIndex < 1 Then
                                            isFormula_Valid = False
                                            Return New formulaNode("LABELFIELD(sExp):" & ErrorMessageFromErrorType(ErrorTypes.LabelField_Index_OutOfBounds, silent, , canvas), False)
                                        End If
                                    End If
                                    ' Converted back to zero-based for the LabelFields indexer:
                                    ' LABELFIELD(2) reads LabelFields(1).
                                    returnNode.value = canvas.LabelFields(iIndex - 1).Value

                                    tempExpression = ""
                                    expressionCollection.Add(returnNode)
                                    charIndex = i
                                    Exit For
                                End If
                            Next
                            ' No closing ')' was found for LABELFIELD(, so the L stays as text.
                            If tempstring = "LABELFIELD" Then
                                tempExpression = tempExpression & elementString
                            End If
                        ElseIf UCase(Mid(expression, charIndex, 5)) = "LEFT(" Then
                            makeColor(colorOffset + charIndex - 1, 4, EntityColor_ReservedWord)
                            ' Marker that stays in place if the argument's ')' is never found.
                            evaulationString = "leftParameters"

                            breakLoop = 1
                            For i = charIndex + 5 To Len(expression)
                                If Mid((expression), i, 1) = "(" Then
                                    breakLoop += 1
                                ElseIf Mid(expression, i, 1) = ")" Then
                                    breakLoop -= 1
                                End If
                                If Mid((expression), i, 1) = ")" And breakLoop = 0 Then
                                    Dim item As New formulaNode
                                    Dim subItem As New formulaNode
                                    'due to the limited number of variables resolveExpression can have, must all code beneath into the sub
                                    'directly get commaSets within the parenthesis
                                    breakLoop = index
                                    index = 1
                                    ' The whole argument list is resolved into comma-joined text
                                    ' first.
                                    evaulationString = resolveExpression(Mid(expression, charIndex + 5, i - (charIndex + 5)), silent, colorOffset + charIndex + 4).value
                                    If IsExpressionValueSetAsError(evaulationString) Then Return New formulaNode(evaulationString, False)
                                    ' Up to two arguments: text and length.
                                    If UBound(Split(evaulationString, ",")) > 1 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("LEFT(sExp,iLen):" & ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent), False)
                                    End If

                                    'look for commas, but also look to see if anything past the first comma. (Comma could be within a quote)
                                    evaulationString_Left = Split(evaulationString, ",")(0)
                                    ' A whitespace-only text piece becomes empty.
                                    If Trim(evaulationString_Left) = "" Then evaulationString_Left = ""

                                    If UBound(Split(evaulationString, ",")) = 0 Then
                                        ' The length defaults to 0 when missing, which the
                                        ' positive check below rejects.
                                        evaulationString_Right = "0"
                                    Else
                                        evaulationString_Right = Split(evaulationString, ",")(1)
                                        If Trim(evaulationString_Right) = "" Then evaulationString_Right = "0"
                                    End If

                                    index = 1
                                    ' The text piece is resolved into evaulationString, and the
                                    ' length piece next into evaulationString_Left.
                                    evaulationString = resolveExpression(evaulationString_Left, silent, 0).value

                                    If IsExpressionValueSetAsError(evaulationString) Then Return New formulaNode(evaulationString, False)

                                    index = 1
                                    evaulationString_Left = resolveExpression(evaulationString_Right, silent, 0).value

                                    If IsExpressionValueSetAsError(evaulationString_Left) Then Return New formulaNode(evaulationString_Left, False)
                                    index = breakLoop


                                    ' The length must be numeric by isFinite and greater than 0.
                                    If Not isFinite(evaulationString_Left) Then
                                        item.value = ErrorMessageFromErrorType(ErrorTypes.LEFT_Length_NotNumeric, silent)
                                    Else
                                        If CInt(evaulationString_Left) <= 0 Then
                                            item.value = ErrorMessageFromErrorType(ErrorTypes.LEFT_Length_NotPositive, silent)
                                        Else
                                            ' Example: text abcdef with length 2 gives ab; a
                                            ' length beyond the text returns all of it.
                                            item.value = Strings.Left(evaulationString, CInt(evaulationString_Left))
                                        End If
                                    End If

                                    tempExpression = ""
                                    expressionCollection.Add(item)
                                    charIndex = i
                                    Exit For
                                End If
                            Next
                            ' No closing ')' was found for LEFT(, so the L stays as text.
                            If evaulationString = "leftParameters" Then
                                tempExpression = tempExpression & elementString
                            End If
                        Else
                            tempExpression = tempExpression & elementString
                        End If
                    End If
                Case "F", "f"
                    If inStringLiteral Then
                        tempExpression = tempExpression & elementString
                    Else
                        If UCase(Mid(expression, charIndex, 10)) = "FIELDNAME(" Then
                            makeColor(colorOffset + charIndex - 1, 9, EntityColor_ReservedWord)

                            ' With a linked data set that has no entries, the error node is pushed
                            ' and Exit For ends the whole character scan, so nothing after
                            ' FIELDNAME( is read.
                            If mLinkedDataSet IsNot Nothing AndAlso mLinkedDataSet.AllLinkedData.Count = 0 Then
                                Dim tempNode As New formulaNode(ErrorMessageFromErrorType(ErrorTypes.No_Linked_Tables, silent), False)
                                tempExpression = ""
                                expressionCollection.Add(tempNode)
                                Exit For
                            End If
                            ' The same happens when the only entry has no table.
                            If mLinkedDataSet IsNot Nothing AndAlso (mLinkedDataSet.AllLinkedData.Count = 1 And CType(mLinkedDataSet.AllLinkedData(1), LinkedData).linkedDataTable Is Nothing) Then
                                Dim tempNode As New formulaNode(ErrorMessageFromErrorType(ErrorTypes.No_Linked_Tables, silent), False)
                                tempExpression = ""
                                expressionCollection.Add(tempNode)
                                Exit For
                            End If
                            Dim tempNode2 As New formulaNode
                            ' tableKey holds "1", which selects the linked data entry the
                            ' column is read from.
                            Dim tableKey As String = "1"
                            ' Marker that stays in place if the argument's ')' is never found.
                            Dim evalString As String = "colIndex"
                            breakLoop = 1
                            ' The argument starts after the ten characters FIELDNAME(.
                            For i = charIndex + 10 To Len(expression)
                                If Mid((expression), i, 1) = "(" Then
                                    breakLoop += 1
                                ElseIf Mid(expression, i, 1) = ")" Then
                                    breakLoop -= 1
                                End If
                                If Mid((expression), i, 1) = ")" And breakLoop = 0 Then
                                    tempNode2 = New formulaNode

                                    breakLoop = index
                                    index = 1
                                    ' The field name argument is resolved first, so it can be a
                                    ' variable.
                                    evalString = resolveExpression(Mid(expression, charIndex + 10, i - (charIndex + 10)), silent, colorOffset + charIndex + 9).value

                                    index = 1
                                    ' The row is the current labelNumber, so FIELDNAME reads the
                                    ' named column of the row matching this label.
                                    Dim rowName As String = labelNumber.ToString
                                    index = breakLoop

                                    If IsExpressionValueSetAsError(evalString) Then Return New formulaNode(evalString, False)
                                    ' A comma means more than one argument, which is rejected.
                                    If UBound(Split(evalString, ",")) > 0 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("FIELDNAME(fieldname):" & ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent), False)
                                    End If

                                    If mLinkedDataSet Is Nothing Then
                                        tempNode2.value = ErrorMessageFromErrorType(ErrorTypes.No_Data_Linked, silent)
                                    Else
                                        ' IndexOf with a name returns -1 when the table has no
                                        ' such column.
                                        If CType(mLinkedDataSet.AllLinkedData.Item(tableKey), LinkedData).linkedDataTable.Columns.IndexOf(evalString) = -1 Then
                                            tempNode2.value = ErrorMessageFromErrorType(ErrorTypes.FieldName_DoesNotExist, silent)
                                        Else
                                            ' The label number must be numeric by isFinite to
                                            ' serve as a row.
                                            If isFinite(rowName) Then
                                                ' Zero-based column position plus 1 gives the
                                                ' 1-based column used in the checks.
                                                Dim iCol As Integer = CType(mLinkedDataSet.AllLinkedData.Item(tableKey), LinkedData).linkedDataTable.Columns.IndexOf(evalString) + 1
                                                Dim iRow As Integer = CInt(rowName)

                                                With CType(mLinkedDataSet.AllLinkedData.Item(tableKey), LinkedData).linkedDataTable
                                                    ' Row and column are 1-based in these checks and
                                                    ' reduced by 1 when the cell is read.
                                                    If iCol > 0 And iCol <= .Columns.Count Then
                                                        If iRow > 0 And iRow <= .Rows.Count Then
                                                            If .Rows(iRow - 1).IsNull(iCol - 1) Then
                                                                tempNode2.value = ""
                                                            Else
                                                                tempNode2.value = CStr(.Rows(iRow - 1).Item(iCol - 1))
                                                            End If
                                                        Else
                                                            ' The label number is outside the table's rows.
                                                            tempNode2.value = ErrorMessageFromErrorType(ErrorTypes.Row_Index_OutOfBounds, silent)
                                                        End If
                                                    Else
                                                        tempNode2.value = ErrorMessageFromErrorType(ErrorTypes.Col_Index_OutOfBounds, silent)
                                                    End If
                                                End With

                                            Else
                                                tempNode2.value = ErrorMessageFromErrorType(ErrorTypes.Bad_Field_Index, silent)
                                            End If
                                        End If
                                    End If

                                    charIndex = i
                                    tempExpression = ""
                                    expressionCollection.Add(tempNode2)
                                    Exit For
                                End If
                            Next
                            ' No closing ')' was found for FIELDNAME(, so the F stays as text.
                            If evalString = "colIndex" Then
                                tempExpression = tempExpression & elementString
                            End If
                        ElseIf UCase(Mid(expression, charIndex, 6)) = "FIELD(" Then
                            ' When this F is the sixth letter of a LABELFIELD( that the L Case did
                            ' not consume, which happens when no closing ')' was found, Continue
                            ' For skips it without adding it to tempExpression.
                            If charIndex > 5 AndAlso UCase(Mid(expression, charIndex - 5, 11)) = "LABELFIELD(" Then
                                Continue For
                            End If

                            ' FIELD(
                            makeColor(colorOffset + charIndex - 1, 5, EntityColor_ReservedWord)

                            ' With a linked data set that has no entries, the error node is pushed
                            ' and Exit For ends the whole character scan.
                            If mLinkedDataSet IsNot Nothing AndAlso mLinkedDataSet.AllLinkedData.Count = 0 Then
                                Dim tempNode As New formulaNode(ErrorMessageFromErrorType(ErrorTypes.No_Linked_Tables, silent), False)
                                tempExpression = ""
                                expressionCollection.Add(tempNode)
                                Exit For
                            End If
                            ' The same happens when the only entry has no table.
                            If mLinkedDataSet IsNot Nothing AndAlso (mLinkedDataSet.AllLinkedData.Count = 1 And CType(mLinkedDataSet.AllLinkedData(1), LinkedData).linkedDataTable Is Nothing) Then
                                Dim tempNode As New formulaNode(ErrorMessageFromErrorType(ErrorTypes.No_Linked_Tables, silent), False)
                                tempExpression = ""
                                expressionCollection.Add(tempNode)
                                Exit For
                            End If

                            ' Marker that stays in place if the argument's ')' is never found.
                            Dim evalString As String = "colIndex"
                            breakLoop = 1
                            ' The argument starts after the six characters FIELD(.
                            For i = charIndex + 6 To Len(expression)
                                If Mid((expression), i, 1) = "(" Then
                                    breakLoop += 1
                                ElseIf Mid(expression, i, 1) = ")" Then
                                    breakLoop -= 1
                                End If
                                If Mid((expression), i, 1) = ")" And breakLoop = 0 Then
                                    Dim tempNode2 As New formulaNode

                                    breakLoop = index
                                    index = 1
                                    ' The column argument is resolved first, so it can be a
                                    ' variable or expression.
                                    evalString = resolveExpression(Mid(expression, charIndex + 6, i - (charIndex + 6)), silent, colorOffset + charIndex + 5).value

                                    index = breakLoop
                                    ' rowName holds the label number, which is used as the
                                    ' row.
                                    Dim rowName As String = labelNumber.ToString

                                    ' An error text from the argument is returned before the comma
                                    ' check.
                                    If IsExpressionValueSetAsError(evalString) Then Return New formulaNode(evalString, False)
                                    If UBound(Split(evalString, ",")) > 0 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("FIELD(iCol):" & ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent), False)
                                    End If

                                    ' Without a linked data set the node carries the
                                    ' No_Data_Linked message.
                                    If mLinkedDataSet Is Nothing Then
                                        tempNode2.value = ErrorMessageFromErrorType(ErrorTypes.No_Data_Linked, silent)
                                    ElseIf isFinite(rowName) And isFinite(evalString) Then
                                        ' field = col
                                        Dim iCol As Integer = CInt(evalString)
                                        ' The row is the label number and the column the numeric
                                        ' argument, both 1-based.
                                        Dim iRow As Integer = CInt(rowName)
                                        ' The cell is read from the first linked data entry.
                                        With CType(mLinkedDataSet.AllLinkedData.Item(1), LinkedData).linkedDataTable
                                            ' A column outside 1 to Columns.Count, or a row
                                            ' outside 1 to Rows.Count, gives the matching
                                            ' out-of-bounds message.
                                            If iCol > 0 And iCol <= .Columns.Count Then
                                                If iRow > 0 And iRow <= .Rows.Count Then
                                                    If .Rows(iRow - 1).IsNull(iCol - 1) Then
                                                        tempNode2.value = ""
                                                    Else
                                                        tempNode2.value = CStr(.Rows(iRow - 1).Item(iCol - 1))
                                                    End If
                                                Else
                                                    tempNode2.value = ErrorMessageFromErrorType(ErrorTypes.Row_Index_OutOfBounds, silent)
                                                End If
                                            Else
                                                tempNode2.value = ErrorMessageFromErrorType(ErrorTypes.Col_Index_OutOfBounds, silent)
                                            End If
                                        End With

                                    Else
                                        ' A non-numeric column or label number gives
                                        ' Bad_Field_Index.
                                        tempNode2.value = ErrorMessageFromErrorType(ErrorTypes.Bad_Field_Index, silent)
                                    End If

                                    charIndex = i
                                    tempExpression = ""
                                    expressionCollection.Add(tempNode2)
                                    Exit For

                                End If
                            Next
                            ' No closing ')' was found for FIELD(, so the F stays as text.
                            If evalString = "colIndex" Then
                                '************************************************************
                                tempExpression = tempExpression & elementString
                            End If
                        Else
                            tempExpression = tempExpression & elementString

                        End If
                    End If
                Case "B", "b"
                    If inStringLiteral Then
                        tempExpression = tempExpression & elementString
                    Else

                        If UCase(Mid(expression, charIndex, 6)) = "BASE4(" Then
                            ' B.A.S.E.4 B.A.S.E.4
                            ' converts to base 4 from base 10
                            makeColor(colorOffset + charIndex - 1, 5, EntityColor_ReservedWord)
                            ' Marker that stays in place if the argument's ')' is never found.
                            evaulationString = "base4Value"
                            breakLoop = 1
                            ' The arguments start after the six characters BASE4(.
                            For i = charIndex + 6 To Len(expression)
                                If Mid((expression), i, 1) = "(" Then
                                    breakLoop += 1
                                ElseIf Mid(expression, i, 1) = ")" Then
                                    breakLoop -= 1
                                End If
                                If Mid((expression), i, 1) = ")" And breakLoop = 0 Then

                                    returnNode = New formulaNode
                                    evaulationString = Mid(expression, charIndex + 6, i - (charIndex + 6))

                                    breakLoop = index
                                    index = 1
                                    ' The argument list is resolved into comma-joined text first.
                                    evaulationString = resolveExpression(evaulationString, silent, colorOffset + charIndex + 5).value

                                    If IsExpressionValueSetAsError(evaulationString) Then Return New formulaNode(evaulationString, False)
                                    ' Up to two arguments: the number and a character offset.
                                    If UBound(Split(evaulationString, ",")) > 1 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("BASE4(int,[ascii offset(48)]):" & ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent), False)
                                    End If
                                    index = breakLoop
                                    ' A blank number becomes 0.
                                    Dim iValue As String = Split(evaulationString, ",")(0)
                                    If Trim(iValue) = "" Then iValue = "0"

                                    If UBound(Split(evaulationString, ",")) = 0 Then
                                        evaulationString_Right = "48" ' ascii Zero, the value of 0 (decimal)
                                    Else
                                        evaulationString_Right = Split(evaulationString, ",")(1)
                                        If Trim(evaulationString_Right) = "" Then evaulationString_Right = "48" ' ascii Zero, the value of 0 (decimal)
                                    End If
                                    breakLoop = index
                                    index = 1
                                    ' Number and offset are each resolved on their own, with index
                                    ' reset to 1 before each call.
                                    iValue = resolveExpression(iValue, silent, 0).value

                                    If IsExpressionValueSetAsError(iValue) Then Return New formulaNode(iValue, False)

                                    index = 1
                                    evaulationString_Right = resolveExpression(evaulationString_Right, silent, 0).value

                                    If IsExpressionValueSetAsError(evaulationString_Right) Then Return New formulaNode(evaulationString_Right, False)
                                    index = breakLoop

                                    ' Both number and offset must be numeric by isFinite.
                                    If isFinite(iValue) = True Then ' if evaluation string contains all numeric values
                                        If isFinite(evaulationString_Right) = True Then ' if operator is numeric value
                                            ' Offsets above 252 are clamped to 252.
                                            If CInt(evaulationString_Right) > 252 Then evaulationString_Right = "252"
                                            ' A negative offset gives the offset error message.
                                            If CInt(evaulationString_Right) >= 0 Then
                                                Dim ixOff As Integer = CInt(evaulationString_Right)
                                                Dim orig As Integer = CInt(iValue)
                                                Dim current As Integer
                                                Dim convN As Integer = 4
                                                Dim digit As Integer
                                                Dim Rem64 As String = ""
                                                Dim Str64 As String = ""

                                                ' Repeated division collects base-4 digits from
                                                ' least significant upward. Example: 27 gives
                                                ' remainder 3 and quotient 6, then remainder 2 and
                                                ' quotient 1; 1 is below 4, so the loop stops and
                                                ' Rem64 becomes 123.
                                                Do While orig > (convN - 1)
                                                    digit = orig Mod convN
                                                    Rem64 = CStr(digit) & Rem64
                                                    orig = orig \ convN
                                                Loop
                                                ' A value of 0 never enters the loop; the remaining
                                                ' digit is always prepended, so it gives "0".
                                                Rem64 = CStr(orig) & Rem64

                                                For current = 1 To Len(Rem64)
                                                    ' Each digit is shifted by the offset into one
                                                    ' character; with the default 48 the digits print as
                                                    ' themselves, so 27 gives 123.
                                                    Str64 = Str64 & Chr(CInt(Mid(Rem64, current, 1)) + ixOff)
                                                Next
                                                returnNode.value = Str64
                                            Else
                                                returnNode.value = ErrorMessageFromErrorType(ErrorTypes.BASE4_Offset_NotNumeric, silent)
                                            End If
                                        Else
                                            returnNode.value = ErrorMessageFromErrorType(ErrorTypes.BASE4_Offset_NotNumeric, silent)
                                        End If
                                    Else
                                        returnNode.value = ErrorMessageFromErrorType(ErrorTypes.BASE4_Expression_NotNumeric, silent)
                                    End If

                                    tempExpression = ""
                                    expressionCollection.Add((returnNode))
                                    charIndex = i
                                    Exit For
                                End If
                            Next
                            ' No closing ')' was found for BASE4(, so the B stays as text.
                            If evaulationString = "base4Value" Then
                                tempExpression = tempExpression & elementString
                            End If
                        ElseIf UCase(Mid(expression, charIndex, 6)) = "BASE2(" Then
                            ' B.A.S.E.2 B.A.S.E.2
                            ' converts to base 2 from base 10
                            makeColor(colorOffset + charIndex - 1, 5, EntityColor_ReservedWord)
                            ' Marker that stays in place if the argument's ')' is never found.
                            evaulationString = "base2Value"
                            breakLoop = 1
                            For i = charIndex + 6 To Len(expression)
                                If Mid((expression), i, 1) = "(" Then
                                    breakLoop += 1
                                ElseIf Mid(expression, i, 1) = ")" Then
                                    breakLoop -= 1
                                End If
                                If Mid((expression), i, 1) = ")" And breakLoop = 0 Then
                                    'First thing we do: parse the evaluation string against any potential
                                    'Variables BEFORE binary conversion.
                                    Dim item As New formulaNode
                                    evaulationString = Mid(expression, charIndex + 6, i - (charIndex + 6))

                                    breakLoop = index
                                    index = 1
                                    ' The argument list is resolved into comma-joined text first.
                                    evaulationString = resolveExpression(evaulationString, silent, colorOffset + charIndex + 5).value

                                    If IsExpressionValueSetAsError(evaulationString) Then Return New formulaNode(evaulationString, False)
                                    If UBound(Split(evaulationString, ",")) > 1 Then ' must be zero or one, not two or higher
                                        isFormula_Valid = False
                                        Return New formulaNode("BASE2(int,[ascii offset(48)]):" & ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent), False)
                                    End If
                                    ' A blank number becomes 0; a missing or blank offset becomes
                                    ' 48.
                                    Dim iValue As String = Split(evaulationString, ",")(0)
                                    If Trim(iValue) = "" Then iValue = "0"

                                    If UBound(Split(evaulationString, ",")) = 0 Then
                                        evaulationString_Right = "48" ' ascii Zero, the value of 0 (decimal)
                                    Else
                                        evaulationString_Right = Split(evaulationString, ",")(1)
                                        If Trim(evaulationString_Right) = "" Then evaulationString_Right = "48" ' ascii Zero, the value of 0 (decimal)
                                    End If
                                    index = 1
                                    ' Number and offset are each resolved on their own, with index
                                    ' reset to 1 before each call.
                                    iValue = resolveExpression(iValue, silent, 0).value

                                    If IsExpressionValueSetAsError(iValue) Then Return New formulaNode(iValue, False)

                                    index = 1
                                    evaulationString_Right = resolveExpression(evaulationString_Right, silent, 0).value

                                    If IsExpressionValueSetAsError(evaulationString_Right) Then Return New formulaNode(evaulationString_Right, False)
                                    index = breakLoop

                                    If isFinite(iValue) = True Then ' if evaluation string contains all numeric values
                                        If isFinite(evaulationString_Right) = True Then ' if operator is numeric value
                                            ' Offsets above 252 are clamped to 252; negative
                                            ' offsets give the offset error below.
                                            If CInt(evaulationString_Right) > 252 Then evaulationString_Right = "252"
                                            If CInt(evaulationString_Right) >= 0 Then
                                                Dim ixOff As Integer = CInt(evaulationString_Right)
                                                Dim orig As Integer = CInt(iValue)
                                                Dim current As Integer
                                                Dim convN As Integer = 2
                                                Dim digit As Integer
                                                Dim Rem64 As String = ""
                                                Dim Str64 As String = ""

                                                ' Example: 5 gives remainder 1 and quotient 2, then
                                                ' remainder 0 and quotient 1, so Rem64 becomes 101.
                                                Do While orig > (convN - 1)
                                                    digit = orig Mod convN
                                                    Rem64 = CStr(digit) & Rem64
                                                    orig = orig \ convN
                                                Loop
                                                ' As with BASE4, a value of 0 yields the zero
                                                ' digit.
                                                Rem64 = CStr(orig) & Rem64

                                                For current = 1 To Len(Rem64)
                                                    ' Each binary digit plus the offset becomes one
                                                    ' character, so with offset 48 the result reads 101.
                                                    Str64 = Str64 & Chr(CInt(Mid(Rem64, current, 1)) + ixOff)
                                                Next
                                                item.value = Str64
                                            Else
                                                item.value = ErrorMessageFromErrorType(ErrorTypes.BASE2_Offset_NotNumeric, silent)
                                            End If
                                        Else
                                            item.value = ErrorMessageFromErrorType(ErrorTypes.BASE2_Offset_NotNumeric, silent)
                                        End If
                                    Else
                                        item.value = ErrorMessageFromErrorType(ErrorTypes.BASE2_Expression_NotNumeric, silent)
                                    End If


                                    tempExpression = ""
                                    expressionCollection.Add((item))
                                    charIndex = i
                                    Exit For
                                End If
                            Next
                            ' No closing ')' was found for BASE2(, so the B stays as text.
                            If evaulationString = "base2Value" Then
                                tempExpression = tempExpression & elementString
                            End If
                            ' END B.A.S.E.2 B.A.S.E.2
                        ElseIf UCase(Mid(expression, charIndex, 7)) = "BASE64(" Then
                            ' B.A.S.E.6.4 B.A.S.E.6.4
                            ' encodes the value as Base64
                            makeColor(colorOffset + charIndex - 1, 6, EntityColor_ReservedWord)
                            ' Marker that stays in place if the argument's ')' is never found.
                            evaulationString = "base64Value"
                            breakLoop = 1
                            For i = charIndex + 7 To Len(expression)
                                If Mid((expression), i, 1) = "(" Then
                                    breakLoop += 1
                                ElseIf Mid(expression, i, 1) = ")" Then
                                    breakLoop -= 1
                                End If
                                If Mid((expression), i, 1) = ")" And breakLoop = 0 Then
                                    'First thing we do: parse the evaluation string against any potential
                                    'Variables BEFORE binary conversion.
                                    Dim item As New formulaNode
                                    evaulationString = Mid(expression, charIndex + 7, i - (charIndex + 7))

                                    breakLoop = index
                                    index = 1
                                    ' The argument is resolved first, so the encoding applies to
                                    ' the resolved text.
                                    evaulationString = resolveExpression(evaulationString, silent, colorOffset + charIndex + 6).value
                                    index = breakLoop

                                    ' No argument-count check is made here, so a comma-joined
                                    ' argument list is encoded as one text.
                                    If IsExpressionValueSetAsError(evaulationString) Then Return New formulaNode(evaulationString, False)

                                    ' A VB array bound is its last index, so this holds one byte
                                    ' per character; empty text gives a zero-length array and an
                                    ' empty result.
                                    Dim valueBytes(evaulationString.Length - 1) As Byte
                                    For count As Integer = 0 To evaulationString.Length - 1
                                        ' Asc gives the character's code in the current ANSI code
                                        ' page, narrowed to a byte by CByte.
                                        valueBytes(count) = CByte(Asc(evaulationString.Substring(count, 1)))
                                    Next
                                    ' Example: AB becomes the bytes 65 and 66 and encodes to QUI=.
                                    item.value = Convert.ToBase64String(valueBytes, Base64FormattingOptions.None)

                                    tempExpression = ""
                                    expressionCollection.Add((item))
                                    charIndex = i
                                    Exit For
                                End If
                            Next
                            ' No closing ')' was found for BASE64(, so the B stays as text.
                            If evaulationString = "base64Value" Then
                                tempExpression = tempExpression & elementString
                            End If
                            ' END B.A.S.E.6.4 B.A.S.E.6.4
                        Else
                            tempExpression = tempExpression & elementString
                        End If
                    End If
                Case "I", "i"
                    If inStringLiteral Then
                        tempExpression = tempExpression & elementString
                    Else
                        If UCase(Mid(expression, charIndex, 3)) = "IF(" Then
                            'IF Value parameter
                            makeColor(colorOffset + charIndex - 1, 2, EntityColor_ReservedWord)
                            ' Marker that stays in place if the argument's ')' is never found.
                            evaulationString = "ifParameters"

                            breakLoop = 1
                            ' The arguments start after the three characters IF(.
                            For i = charIndex + 3 To Len(expression)
                                If Mid((expression), i, 1) = "(" Then
                                    breakLoop += 1
                                ElseIf Mid(expression, i, 1) = ")" Then
                                    breakLoop -= 1
                                End If
                                If Mid((expression), i, 1) = ")" And breakLoop = 0 Then
                                    Dim item As New formulaNode
                                    Dim subItem As New formulaNode
                                    'due to the limited number of variables resolveExpression can have, must all code beneath into the sub
                                    'directly get commaSets within the parenthesis
                                    breakLoop = index
                                    index = 1

                                    ' The whole argument list is resolved into comma-joined text,
                                    ' so a comparison in the condition is already TRUE or FALSE.
                                    evaulationString = resolveExpression(Mid(expression, charIndex + 3, i - (charIndex + 3)), silent, colorOffset + charIndex + 2).value
                                    index = breakLoop

                                    If IsExpressionValueSetAsError(evaulationString) Then Return New formulaNode(evaulationString, False)
                                    ' Up to three arguments: condition, true branch and false
                                    ' branch.
                                    If UBound(Split(evaulationString, ",")) > 2 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("IF(sExp,True_Body,False_Body):" & ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent), False)
                                    End If
                                    breakLoop = index
                                    index = 1
                                    ' Missing branches become empty text.
                                    Dim iParameter1 As String = Split(evaulationString, ",")(0)

                                    Dim iParameter2, iParameter3 As String
                                    If UBound(Split(evaulationString, ",")) = 0 Then
                                        iParameter2 = ""
                                    Else
                                        iParameter2 = Split(evaulationString, ",")(1)
                                    End If
                                    If UBound(Split(evaulationString, ",")) <= 1 Then
                                        iParameter3 = ""
                                    Else
                                        iParameter3 = Split(evaulationString, ",")(2)
                                    End If

                                    ' The condition piece is resolved again on its own.
                                    evaulationString = resolveExpression(iParameter1, silent, 0).value

                                    If IsExpressionValueSetAsError(evaulationString) Then Return New formulaNode(evaulationString, False)
                                    index = 1
                                    ' Each branch is wrapped in quotes before resolving, so it is
                                    ' read as literal text and operator characters in it are not
                                    ' evaluated a second time.
                                    evaulationString_Left = resolveExpression("""" & iParameter2 & """", silent, 0).value

                                    If IsExpressionValueSetAsError(evaulationString_Left) Then Return New formulaNode(evaulationString_Left, False)
                                    index = 1
                                    evaulationString_Right = resolveExpression("""" & iParameter3 & """", silent, 0).value

                                    If IsExpressionValueSetAsError(evaulationString_Right) Then Return New formulaNode(evaulationString_Right, False)
                                    index = breakLoop

                                    ' The condition holds when it is TRUE in any letter case or
                                    ' exactly 1; anything else, an empty condition included,
                                    ' selects the false branch. Example: IF(1==1,"yes","no") folds
                                    ' its list to TRUE,yes,no and returns yes.
                                    If UCase(evaulationString) = "TRUE" Or evaulationString = "1" Then
                                        item.value = evaulationString_Left
                                    Else
                                        item.value = evaulationString_Right
                                    End If

                                    tempExpression = ""
                                    expressionCollection.Add((item))
                                    charIndex = i
                                    Exit For
                                End If
                            Next
                            If evaulationString = "ifParameters" Then
                                tempExpression = tempExpression & elementString
                            End If
                        ElseIf UCase(Mid(expression, charIndex, 6)) = "INSTR(" Then
                            ' InStr( big string, small string)
                            makeColor(colorOffset + charIndex - 1, 5, EntityColor_ReservedWord)
                            ' Marker that stays in place if the argument's ')' is never found.
                            evaulationString = "instrParameters"
                            breakLoop = 1
                            For i = charIndex + 6 To Len(expression)
                                If Mid((expression), i, 1) = "(" Then
                                    breakLoop += 1
                                ElseIf Mid(expression, i, 1) = ")" Then
                                    breakLoop -= 1
                                End If
                                If Mid((expression), i, 1) = ")" And breakLoop = 0 Then
                                    Dim item As New formulaNode
                                    Dim subItem As New formulaNode
                                    'due to the limited number of variables resolveExpression can have, must all code beneath into the sub
                                    'directly get commaSets within the parenthesis
                                    breakLoop = index
                                    index = 1

                                    ' The argument list is resolved into comma-joined text first.
                                    evaulationString = resolveExpression(Mid(expression, charIndex + 6, i - (charIndex + 6)), silent, colorOffset + charIndex + 5).value

                                    index = breakLoop
                                    If IsExpressionValueSetAsError(evaulationString) Then Return New formulaNode(evaulationString, False)
                                    ' Up to two arguments: the text to search and the text to
                                    ' find.
                                    If UBound(Split(evaulationString, ",")) > 1 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("Instr(haystack,needle):" & ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent), False)
                                    End If

                                    breakLoop = index
                                    index = 1
                                    ' A missing needle becomes empty text.
                                    Dim iString1 As String = Split(evaulationString, ",")(0)

                                    Dim iString2 As String
                                    If UBound(Split(evaulationString, ",")) = 0 Then
                                        iString2 = ""
                                    Else
                                        iString2 = Split(evaulationString, ",")(1)
                                    End If

                                    evaulationString = resolveExpression(iString1, silent, 0).value

                                    If IsExpressionValueSetAsError(evaulationString) Then Return New formulaNode(evaulationString, False)
                                    index = 1
                                    ' The needle is quoted before resolving so it is matched as
                                    ' literal text.
                                    evaulationString_Right = resolveExpression("""" & iString2 & """", silent, 0).value

                                    If IsExpressionValueSetAsError(evaulationString_Right) Then Return New formulaNode(evaulationString_Right, False)
                                    index = breakLoop
                                    ' InStr is 1-based and returns 0 when the needle is absent.
                                    ' Example: hello and ll give 3.
                                    item.value = CStr(InStr(evaulationString, evaulationString_Right))
                                    tempExpression = ""
                                    expressionCollection.Add((item))
                                    charIndex = i
                                    Exit For
                                End If
                            Next
                            If evaulationString = "instrParameters" Then
                                tempExpression = tempExpression & elementString
                            End If
                        ElseIf UCase(Mid(expression, charIndex, 8)) = "ISO7064(" Then
                            ' I.S.O.7.0.6.4 I.S.O.7.0.6.4
                            makeColor(colorOffset + charIndex - 1, 7, EntityColor_ReservedWord)
                            ' Marker that stays in place if the argument's ')' is never found.
                            evaulationString = "isoValue"
                            breakLoop = 1
                            ' The argument starts after the eight characters ISO7064(.
                            For i = charIndex + 8 To Len(expression)
                                If Mid((expression), i, 1) = "(" Then
                                    breakLoop += 1
                                ElseIf Mid(expression, i, 1) = ")" Then
                                    breakLoop -= 1
                                End If
                                If Mid((expression), i, 1) = ")" And breakLoop = 0 Then
                                    'First thing we do: parse the evaluation string against any potential
                                    'Variables BEFORE binary conversion.
                                    returnNode = New formulaNode
                                    evaulationString = Mid(expression, charIndex + 8, i - (charIndex + 8))
                                    '> there are 8 characters in the function name
                                    breakLoop = index
                                    index = 1
                                    evaulationString = resolveExpression(evaulationString, silent, colorOffset + charIndex + 7).value
                                    If IsExpressionValueSetAsError(evaulationString) Then Return New formulaNode(evaulationString, False)
                                    ' A comma means more than one argument, which is rejected.
                                    If UBound(Split(evaulationString, ",")) > 0 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("ISO7064(int):" & ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent), False)
                                    End If
                                    index = breakLoop

                                    ' The value must contain at least one digit or uppercase
                                    ' letter, codes 48 to 57 or 65 to 90.
                                    Dim hasValidChar As Boolean = False
                                    For i2 As Integer = 1 To Len(evaulationString)
                                        Dim charCode As Integer = Asc(Mid(evaulationString, i2, 1))
                                        If charCode < 58 And charCode > 47 Then
                                            hasValidChar = True
                                            Exit For
                                        ElseIf charCode < 91 And charCode > 64 Then
                                            hasValidChar = True
                                            Exit For
                                        End If
                                    Next
                                    Dim tempstring As String = ""
                                    Dim innerString As String = evaulationString
                                    If hasValidChar = True Then
                                        ' Keeps only digits and uppercase letters; lowercase
                                        ' letters and other characters are dropped before the
                                        ' check is computed.
                                        For i2 As Integer = 1 To Len(innerString)
                                            Dim charCode As Integer = Asc(Mid(innerString, i2, 1))
                                            If charCode < 58 And charCode > 47 Then
                                                tempstring = tempstring & Mid(innerString, i2, 1)
                                            End If
                                            If charCode < 91 And charCode > 64 Then
                                                tempstring = tempstring & Mid(innerString, i2, 1)
                                            End If
                                        Next
                                        Dim tl As Integer = 0
                                        For i2 As Integer = 1 To Len(tempstring)
                                            Dim tempint As Integer
                                            Dim charCode As Integer = Asc(Mid(tempstring, i2, 1))
                                            ' Digits map to the values 0 to 9.
                                            If charCode < 58 And charCode > 47 Then
                                                tempint = charCode - 48
                                            End If
                                            If charCode < 91 And charCode > 64 Then
                                                ' Uppercase letters map to 10 to 35: code 65 minus
                                                ' 55 gives 10.
                                                tempint = charCode - 55
                                            End If
                                            ' Running value: add the character's value, double,
                                            ' and reduce mod 37.
                                            tl = ((tl + tempint) * 2) Mod 37
                                        Next
                                        ' Example: for A, tl is (0 + 10) * 2 mod 37 = 20, and (38
                                        ' - 20) mod 37 gives 18.
                                        Dim mod37 As Integer = (38 - tl) Mod 37
                                        Dim finalVal As Integer
                                        ' Values 0 to 9 become digit characters and 10 to 35
                                        ' uppercase letters, so 18 becomes I; 36 becomes character
                                        ' code 42.
                                        If mod37 < 10 Then finalVal = mod37 + 48
                                        If mod37 < 36 And mod37 > 9 Then finalVal = mod37 + 55
                                        If mod37 = 36 Then finalVal = 42
                                        If finalVal <> 0 Then
                                            returnNode.value = Chr(finalVal)
                                        Else
                                            returnNode.value = ErrorMessageFromErrorType(ErrorTypes.Bad_ISO7094_Value, silent)
                                        End If
                                    Else
                                        ' No digit or uppercase letter was present, so the error
                                        ' message is returned as the value.
                                        returnNode.value = ErrorMessageFromErrorType(ErrorTypes.Bad_ISO7094_Value, silent)
                                    End If
                                    tempExpression = ""
                                    expressionCollection.Add((returnNode))
                                    charIndex = i
                                    Exit For
                                End If
                            Next

                            If evaulationString = "isoValue" Then
                                tempExpression = tempExpression & elementString
                            End If
                        Else
                            tempExpression = tempExpression & elementString
                        End If
                    End If

                Case "C", "c"
                    If inStringLiteral Then
                        tempExpression = tempExpression & elementString
                    Else
                        If UCase(Mid(expression, charIndex, 4)) = "CHR(" Then
                            ' C.H.R. C.H.R.
                            makeColor(colorOffset + charIndex - 1, 3, EntityColor_ReservedWord)
                            ' Marker that stays in place if the argument's ')' is never found.
                            evaulationString = "chrValue"
                            breakLoop = 1
                            For i = charIndex + 4 To Len(expression)
                                If Mid((expression), i, 1) = "(" Then
                                    breakLoop += 1
                                ElseIf Mid(expression, i, 1) = ")" Then
                                    breakLoop -= 1
                                End If
                                If Mid((expression), i, 1) = ")" And breakLoop = 0 Then
                                    'First thing we do: parse the evaluation string against any potential
                                    'Variables BEFORE binary conversion.
                                    Dim item As New formulaNode
                                    evaulationString = Mid(expression, charIndex + 4, i - (charIndex + 4))

                                    breakLoop = index
                                    index = 1
                                    ' The argument is resolved first, so it can be a variable or
                                    ' expression.
                                    evaulationString = resolveExpression(evaulationString, silent, colorOffset + charIndex + 3).value

                                    If IsExpressionValueSetAsError(evaulationString) Then Return New formulaNode(evaulationString, False)
                                    ' A comma means more than one argument, which is rejected.
                                    If UBound(Split(evaulationString, ",")) > 0 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("CHR(iCode):" & ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent), False)
                                    End If
                                    index = breakLoop


                                    ' Non-numeric input gives Bad_Chr_Value.
                                    If isFinite(evaulationString) Then ' if evaluation string contains all numeric values
                                        ' Only codes 0 to 255 are accepted.
                                        If CInt(evaulationString) >= 0 And CInt(evaulationString) <= 255 Then ' if operator is numeric value
                                            ' CHR(65) gives A.
                                            item.value = Chr(CInt(evaulationString))
                                        Else
                                            item.value = ErrorMessageFromErrorType(ErrorTypes.Chr_ChrCode_OutOfBounds, silent)
                                        End If
                                    Else
                                        item.value = ErrorMessageFromErrorType(ErrorTypes.Bad_Chr_Value, silent)
                                    End If


                                    tempExpression = ""
                                    expressionCollection.Add((item))
                                    charIndex = i
                                    Exit For
                                End If
                            Next
                            ' No closing ')' was found for CHR(, so the C stays as text.
                            If evaulationString = "chrValue" Then
                                tempExpression = tempExpression & elementString
                            End If
                            ' END C.H.R. C.H.R.
                        ElseIf UCase(Mid(expression, charIndex, 9)) = "CURRENCY(" Then
                            makeColor(colorOffset + charIndex - 1, 8, EntityColor_ReservedWord)
                            ' Marker that stays in place if the argument's ')' is never found.
                            evaulationString = "curValue"

                            breakLoop = 1
                            For i = charIndex + 9 To Len(expression)
                                If Mid((expression), i, 1) = "(" Then
                                    breakLoop += 1
                                ElseIf Mid(expression, i, 1) = ")" Then
                                    breakLoop -= 1
                                End If
                                If Mid((expression), i, 1) = ")" And breakLoop = 0 Then
                                    Dim item As New formulaNode
                                    Dim subItem As New formulaNode
                                    'due to the limited number of variables resolveExpression can have, must all code beneath into the sub
                                    'directly get commaSets within the parenthesis
                                    breakLoop = index
                                    index = 1

                                    ' The argument list is resolved into comma-joined text first.
                                    evaulationString = resolveExpression(Mid(expression, charIndex + 9, i - (charIndex + 9)), silent, colorOffset + charIndex + 8).value

                                    index = breakLoop
                                    If IsExpressionValueSetAsError(evaulationString) Then Return New formulaNode(evaulationString, False)
                                    ' Up to two arguments: value and decimal places.
                                    If UBound(Split(evaulationString, ",")) > 1 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("CURRENCY(sExp,[iDec]):" & ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent), False)
                                    End If
                                    evaulationString_Left = Split(evaulationString, ",")(0)
                                    ' A blank value becomes 0.
                                    If Trim(evaulationString_Left) = "" Then evaulationString_Left = "0"

                                    If UBound(Split(evaulationString, ",")) = 0 Then
                                        ' Decimal places default to -1 when missing or blank.
                                        evaulationString_Right = "-1"
                                    Else
                                        evaulationString_Right = Split(evaulationString, ",")(1)
                                        If Trim(evaulationString_Right) = "" Then evaulationString_Right = "-1"
                                    End If
                                    index = 1
                                    ' Value and decimal places are each resolved on their own,
                                    ' with index reset to 1 before each call.
                                    evaulationString_Left = resolveExpression(evaulationString_Left, silent, 0).value

                                    If IsExpressionValueSetAsError(evaulationString_Left) Then Return New formulaNode(evaulationString_Left, False)
                                    index = 1
                                    evaulationString_Right = resolveExpression(evaulationString_Right, silent, 0).value

                                    If IsExpressionValueSetAsError(evaulationString_Right) Then Return New formulaNode(evaulationString_Right, False)
                                    index = breakLoop

                                    ' Both value and decimal places must be numeric by isFinite.
                                    If isFinite(evaulationString_Left) Then ' if evaluation string contains all numeric values
                                        If isFinite(evaulationString_Right) Then ' if operator is numeric value
                                            ' More than 99 decimal places are clamped to 99.
                                            If CInt(evaulationString_Right) > 99 Then evaulationString_Right = "99"
                                            ' -1 uses the default number of decimal places
                                            If CInt(evaulationString_Right) >= 0 Or CInt(evaulationString_Right) = -1 Then
                                                ' FormatCurrency applies the current culture's
                                                ' currency symbol and layout.
                                                item.value = FormatCurrency(evaulationString_Left, CInt(evaulationString_Right))
                                            Else
                                                ' Negative counts other than -1 are rejected.
                                                item.value = ErrorMessageFromErrorType(ErrorTypes.CURRENCY_DecimalPlaces_Negative, silent)
                                            End If
                                        Else
                                            item.value = ErrorMessageFromErrorType(ErrorTypes.CURRENCY_DecimalPlaces_NotNumeric, silent)
                                        End If
                                    Else
                                        item.value = ErrorMessageFromErrorType(ErrorTypes.CURRENCY_Expression_NotNumeric, silent)
                                    End If


                                    tempExpression = ""
                                    expressionCollection.Add((item))
                                    charIndex = i
                                    Exit For
                                End If
                            Next
                            ' No closing ')' was found for CURRENCY(, so the C stays as text.
                            If evaulationString = "curValue" Then
                                tempExpression = tempExpression & elementString
                            End If
                        Else
                            tempExpression = tempExpression & elementString
                        End If
                    End If
                    ' **************************************************************
                Case "R", "r"
                    If inStringLiteral Then
                        tempExpression = tempExpression & elementString
                    Else
                        If UCase(Mid(expression, charIndex, 6)) = "RIGHT(" Then
                            makeColor(colorOffset + charIndex - 1, 5, EntityColor_ReservedWord)
                            ' Marker that stays in place if the argument's ')' is never found.
                            evaulationString = "rightParameters"

                            breakLoop = 1
                            For i = charIndex + 6 To Len(expression)
                                If Mid((expression), i, 1) = "(" Then
                                    breakLoop += 1
                                ElseIf Mid(expression, i, 1) = ")" Then
                                    breakLoop -= 1
                                End If
                                If Mid((expression), i, 1) = ")" And breakLoop = 0 Then

                                    Dim item As New formulaNode
                                    Dim subItem As New formulaNode
                                    'due to the limited number of variables resolveExpression can have, must all code beneath into the sub
                                    'directly get commaSets within the parenthesis
                                    breakLoop = index
                                    index = 1
                                    ' The argument list is resolved into comma-joined text first.
                                    evaulationString = resolveExpression(Mid(expression, charIndex + 6, i - (charIndex + 6)), silent, colorOffset + charIndex + 5).value

                                    index = breakLoop
                                    If IsExpressionValueSetAsError(evaulationString) Then Return New formulaNode(evaulationString, False)
                                    ' Up to two arguments: text and length.
                                    If UBound(Split(evaulationString, ",")) > 1 Then
                                        isFormula_Valid = False
                                        Return New formulaNode("Right(sExp,iLen):" & ErrorMessageFromErrorType(ErrorTypes.Too_Many_Parameters, silent), False)
                                    End If
                                    breakLoop = index
                                    index = 1
                                    ' A whitespace-only text piece becomes empty.
                                    evaulationString_Left = Split(evaulationString, ",")(0)
                                    If Trim(evaulationString_Left) = "" Then evaulationString_Left = ""

                                    If UBound(Split(evaulationString, ",")) = 0 Then
                                        ' The length defaults to 0 when missing, which the
                                        ' positive check below rejects.
                                        evaulationString_Right = "0"
                                    Else
                                        evaulationString_Right = Split(evaulationString, ",")(1)
                                        If Trim(evaulationString_Right) = "" Then evaulationString_Right = "0"
                                    End If

                                    ' The text piece is resolved into evaulationString, and the
                                    ' length piece next into evaulationString_Left.
                                    evaulationString = resolveExpression(evaulationString_Left, silent, 0).value

                                    If IsExpressionValueSetAsError(evaulationString) Then Return New formulaNode(evaulationString, False)
                                    index = 1
                                    evaulationString_Left = resolveExpression(evaulationString_Right, silent, 0).value

                                    If IsExpressionValueSetAsError(evaulationString_Left) Then Return New formulaNode(evaulationString_Left, False)
                                    index = breakLoop

                                    ' The length must be numeric by isFinite and greater than 0.
                                    If isFinite(evaulationString_Left) = False Then ' if the length is not numeric
                                        item.value = ErrorMessageFromErrorType(ErrorTypes.RIGHT_Length_NotNumeric, silent)
                                    Else
                                        If CInt(evaulationString_Left) <= 0 Then
                                            item.value = ErrorMessageFromErrorType(ErrorTypes.RIGHT_Length_NotPositive, silent)
                                        Else
                                            ' Example: text abcdef with length 2 gives ef; a
                                            ' length beyond the text returns all of it.
                                            item.value = Strings.Right(evaulationString, CInt(evaulationString_Left))
                                        End If
                                    End If


                                    tempExpression = ""
                                    expressionCollection.Add((item))
                                    charIndex = i
                                    Exit For
                                End If
                            Next
                            ' No closing ')' was found for RIGHT(, so the R stays as text.
                            If evaulationString = "rightParameters" Then
                                tempExpression = tempExpression & elementString
                            End If
                        Else
                            tempExpression = tempExpression & elementString
                        End If
                    End If
                Case ","

                    If (inStringLiteral) Then
                        tempExpression = tempExpression & elementString
                    Else
                        ' Pending text is pushed raw before the separator; the comma pass later
                        ' joins the pieces back into one comma-separated text.
                        If tempExpression <> "" Then
                            Dim tempNode As New formulaNode
                            tempNode.value = tempExpression
                            expressionCollection.Add((tempNode))
                        End If

                        ' A comma node is pushed even when nothing precedes it, so empty arguments
                        ' keep their position in the list.
                        Dim commaNode As New formulaNode
                        commaNode.operator = ","
                        expressionCollection.Add((commaNode))
                        tempExpression = ""
                    End If
                Case Else
                    If (inStringLiteral) Then
                        tempExpression = tempExpression & elementString
                    Else
                        ' Carriage return and line feed already have their own Case; any other
                        ' character joins the current token.
                        If Asc(elementString) <> 13 And Asc(elementString) <> 10 Then
                            tempExpression = tempExpression & elementString
                        End If
                    End If
            End Select

        Next

        ' The scan ended inside a literal whose closing quote never came.
        If inStringLiteral Then
            If Not silent And displaySyntaxError Then
                ' The message quotes up to the first five characters of the unclosed literal.
                MsgBox("Formula syntax error:  Unterminated String Constant" & vbCr & "No closing "" found for: """ & Strings.Left(tempExpression, 5))
            End If
            ' The error text replaces the pending literal and becomes the last value node below.
            tempExpression = ErrorMessageFromErrorType(ErrorTypes.UnTerminatedStringConstant, silent)
        End If


        ' add remaining expression
        If tempExpression <> "" Then
            ' Text left in the buffer becomes the final value node, dereferenced here.
            tempFormulaNode = New formulaNode
            tempFormulaNode.value = dereference(tempExpression)
            expressionCollection.Add((tempFormulaNode))
        End If

        ' Nothing was collected, as for an expression made only of ';'.
        If expressionCollection.Count = 0 Then
            GoTo RETURN_Parse_Error
        End If

        ' evaluate all variables
        evaluateAllVariables(expressionCollection)

        ' **************** EVALUATION **********************

        ' ******************************************************************
        'Evaluate "*" & "/"
        ' ******************************************************************

        i = 1

        ' First of five folding passes: * and /, then + and -, then &, then comparisons, then
        ' commas. The order sets precedence, so 1+2*3==7 gives TRUE.
        evaulationString_Left = ""
        evaulationString_Right = ""

        evaulationString = ""

        ' Count is read again on every turn because merges remove nodes.
        While expressionCollection.Count >= i
            returnNode = CType(expressionCollection.Item(i), formulaNode)
            'If there is no operator, set the initial value of evalstring_L
            If returnNode.value <> "" And evaulationString = "" Then
                evaulationString_Left = dereference(returnNode.value)
            ElseIf returnNode.operator = "*" Or returnNode.operator = "/" Then
                evaulationString = returnNode.operator
                'if the expression has a valid operator (ie "+-/*=<>& ,") but we are not evaluating,
                '    reset all vars so that a "&-" wouldn't return a unary for instance.
            ElseIf returnNode.operator <> "" Then
                ' An operator belonging to a later pass clears the pending state, leaving its
                ' operands for that pass.
                evaulationString_Left = ""
                evaulationString = ""
            Else 'no operator, we have a right expression
                ' A value node arriving with * or / pending is the right operand.
                evaulationString_Right = dereference(returnNode.value)

                ' Multiplication and division need two numeric operands by isFinite; otherwise the
                ' right node's text, the right operand in parentheses and the error message are
                ' returned at once.
                If (isFinite(evaulationString_Left) And isFinite(evaulationString_Right)) = False Then
                    If evaulationString = "*" Then
                        returnNode.value = returnNode.value & "(" & evaulationString_Right & ")" & ErrorMessageFromErrorType(ErrorTypes.Cannot_Muliply_Text, silent)
                        Return returnNode
                    ElseIf evaulationString = "/" Then
                        returnNode.value = returnNode.value & "(" & evaulationString_Right & ")" & ErrorMessageFromErrorType(ErrorTypes.Cannot_Divide_Text, silent)
                        Return returnNode
                    End If
                End If

                Dim tempString As String
                If evaulationString = "*" Then
                    ' The product is stored in the right node, then the operator node and the left
                    ' node are removed.
                    tempString = CStr(CDbl(evaulationString_Left) * CDbl(evaulationString_Right))
                    returnNode.value = tempString
                    expressionCollection.Remove(i - 1)
                    expressionCollection.Remove(i - 2)
                    ' i - 3 plus the i + 1 at the loop end lands on the merged node, which is read
                    ' again as the new left. Example: 2*3*4 becomes 6, *, 4 after the first merge
                    ' and 24 after the second.
                    i = i - 3
                    evaulationString = ""
                ElseIf evaulationString = "/" Then
                    ' Division runs on Double, so a zero divisor yields an infinite or NaN value
                    ' instead of raising an error.
                    tempString = CStr(CDbl(evaulationString_Left) / CDbl(evaulationString_Right))
                    returnNode.value = tempString
                    expressionCollection.Remove(i - 1)
                    expressionCollection.Remove(i - 2)
                    i = i - 3
                    evaulationString = ""
                End If

            End If
            i = i + 1
        End While
        ' ******************************************************************
        'Evaluate "+" & "-"
        ' ******************************************************************

        i = 1

        evaulationString_Left = ""
        evaulationString_Right = ""

        evaulationString = ""

        ' Same walk for + and -, applied to the nodes left by the first pass.
        While expressionCollection.Count >= i
            returnNode = CType(expressionCollection.Item(i), formulaNode)
            'If there is no operator, set the initial value of evalstring_L
            If returnNode.value <> "" And evaulationString = "" Then
                evaulationString_Left = dereference(returnNode.value)
            ElseIf returnNode.operator = "+" Or returnNode.operator = "-" Then
                evaulationString = returnNode.operator
                'if the expression has a valid operator (ie "+-/*=<>& ,") but we are not evaluating,
                '    reset all vars so that a "&-" wouldn't return a unary for instance.
            ElseIf returnNode.operator <> "" Then
                evaulationString_Left = ""
                evaulationString = ""
            Else 'no operator, we have a right expression
                evaulationString_Right = dereference(returnNode.value)

                ' Subtraction with a non-numeric side returns an error node; addition does not.
                If (isFinite(evaulationString_Left) = False Or isFinite(evaulationString_Right) = False) AndAlso evaulationString = "-" Then
                    returnNode.value = returnNode.value & "(" & evaulationString_Right & ")" & ErrorMessageFromErrorType(ErrorTypes.Cannot_Subtract_Text, silent)
                    Return returnNode
                End If

                Dim tempString As String
                If evaulationString = "-" Then
                    ' Example: 7-2 leaves one node with 5.
                    tempString = CStr(CDbl(evaulationString_Left) - CDbl(evaulationString_Right))
                    returnNode.value = tempString
                    expressionCollection.Remove(i - 1)
                    expressionCollection.Remove(i - 2)
                    i = i - 3
                    evaulationString = ""
                ElseIf evaulationString = "+" Then
                    If isFinite(evaulationString_Left) = True And isFinite(evaulationString_Right) = True Then
                        ' Two numbers add: 2+3 gives 5.
                        tempString = CStr(CDbl(evaulationString_Left) + CDbl(evaulationString_Right))
                        returnNode.value = tempString
                        expressionCollection.Remove(i - 1)
                        expressionCollection.Remove(i - 2)
                        i = i - 3

                    Else
                        ' Otherwise + joins the two dereferenced texts.
                        tempString = evaulationString_Left & evaulationString_Right
                        returnNode.value = tempString
                        expressionCollection.Remove(i - 1)
                        expressionCollection.Remove(i - 2)
                        i = i - 3
                    End If

                    evaulationString = ""
                End If
            End If
            i = i + 1
        End While

        ' ******************************************************************
        'Evaluate "&"
        ' ******************************************************************
        i = 1

        evaulationString_Left = ""
        evaulationString_Right = ""

        evaulationString = ""
        ' Folds & chains left to right.
        While expressionCollection.Count >= i
            returnNode = CType(expressionCollection.Item(i), formulaNode)
            'If there is no operator, set the initial value of evalstring_L
            If returnNode.value <> "" And evaulationString = "" Then
                evaulationString_Left = dereference(returnNode.value)
            ElseIf returnNode.operator = "&" Then
                evaulationString = returnNode.operator
            ElseIf returnNode.operator <> "" Then
                ' Other operators are stepped over without clearing state; the next value then
                ' becomes the new left because no & is pending, so in a<b&c the & joins b and c
                ' before the comparison pass.
                GoTo CONTINUE_CONCAT_Apply
                'no operator, we have a right expression
            Else
                evaulationString_Right = dereference(returnNode.value)
                If evaulationString = "&" Then
                    ' The joined text is also kept as the left operand for a chain such as a&b&c.
                    returnNode.value = evaulationString_Left & evaulationString_Right
                    evaulationString_Left = returnNode.value
                    ' With at least three nodes the operator and the left node are removed;
                    ' otherwise only the node just before this one.
                    If expressionCollection.Count >= 3 Then
                        expressionCollection.Remove(i - 1)
                        expressionCollection.Remove(i - 2)
                    Else
                        expressionCollection.Remove(i - 1)
                    End If
                    i = i - 3
                Else
                    ' An empty value node reached with no & pending becomes the left operand.
                    evaulationString_Left = evaulationString_Right
                End If

                evaulationString = ""
            End If
CONTINUE_CONCAT_Apply:

            i = i + 1
        End While

        '*********************************************************
        'Evaluate "==" & "<>" & ">" & ">=" & "<" & "<="
        ' **********************************************************
        i = 1

        evaulationString_Left = ""
        evaulationString_Right = ""

        evaulationString = ""
        ' Folds comparisons into TRUE or FALSE nodes.
        While expressionCollection.Count >= i
            returnNode = CType(expressionCollection.Item(i), formulaNode)
            'If there is no operator, set the initial value of evalstring_L
            If returnNode.value <> "" And evaulationString = "" Then
                evaulationString_Left = dereference(returnNode.value)
            ElseIf returnNode.operator = "==" Or returnNode.operator = "<>" Or returnNode.operator = ">" Or returnNode.operator = "<" Or returnNode.operator = "<=" Or returnNode.operator = ">=" Then
                evaulationString = returnNode.operator
            ElseIf returnNode.operator <> "" Then
                ' Other operators are stepped over without clearing state.
                GoTo CONTINUE_LOGIC_Apply
                'no operator, we have a right expression
            Else
                If evaulationString = "==" Or evaulationString = ">" Or evaulationString = "<>" Or evaulationString = "<" Or evaulationString = ">=" Or evaulationString = "<=" Then
                    evaulationString_Right = dereference(returnNode.value)
                    If evaulationString = "==" Then
                        ' When both sides pass IsNumeric they are compared as numbers, so 10 > 9
                        ' is TRUE; otherwise the texts are compared as strings.
                        If IsNumeric(evaulationString_Left) And IsNumeric(evaulationString_Right) Then
                            If CDbl(evaulationString_Left) = CDbl(evaulationString_Right) Then
                                returnNode.value = "TRUE"
                            Else
                                returnNode.value = "FALSE"
                            End If
                        Else
                            If evaulationString_Left = evaulationString_Right Then
                                returnNode.value = "TRUE"
                            Else
                                returnNode.value = "FALSE"
                            End If
                        End If
                    ElseIf evaulationString = "<>" Then
                        If IsNumeric(evaulationString_Left) And IsNumeric(evaulationString_Right) Then
                            If CDbl(evaulationString_Left) <> CDbl(evaulationString_Right) Then
                                returnNode.value = "TRUE"
                            Else
                                returnNode.value = "FALSE"
                            End If
                        Else
                            If evaulationString_Left <> evaulationString_Right Then
                                returnNode.value = "TRUE"
                            Else
                                returnNode.value = "FALSE"
                            End If
                        End If
                    ElseIf evaulationString = ">" Then
                        If IsNumeric(evaulationString_Left) And IsNumeric(evaulationString_Right) Then
                            If CDbl(evaulationString_Left) > CDbl(evaulationString_Right) Then
                                returnNode.value = "TRUE"
                            Else
                                returnNode.value = "FALSE"
                            End If
                        Else
                            ' String comparison: b > a gives TRUE.
                            If evaulationString_Left > evaulationString_Right Then
                                returnNode.value = "TRUE"
                            Else
                                returnNode.value = "FALSE"
                            End If
                        End If
                    ElseIf evaulationString = "<" Then
                        If IsNumeric(evaulationString_Left) And IsNumeric(evaulationString_Right) Then
                            If CDbl(evaulationString_Left) < CDbl(evaulationString_Right) Then
                                returnNode.value = "TRUE"
                            Else
                                returnNode.value = "FALSE"
                            End If
                        Else
                            If evaulationString_Left < evaulationString_Right Then
                                returnNode.value = "TRUE"
                            Else
                                returnNode.value = "FALSE"
                            End If
                        End If
                    ElseIf evaulationString = ">=" Then
                        If IsNumeric(evaulationString_Left) And IsNumeric(evaulationString_Right) Then
                            If CDbl(evaulationString_Left) >= CDbl(evaulationString_Right) Then
                                returnNode.value = "TRUE"
                            Else
                                returnNode.value = "FALSE"
                            End If
                        Else
                            If evaulationString_Left >= evaulationString_Right Then
                                returnNode.value = "TRUE"
                            Else
                                returnNode.value = "FALSE"
                            End If
                        End If
                    ElseIf evaulationString = "<=" Then
                        If IsNumeric(evaulationString_Left) And IsNumeric(evaulationString_Right) Then
                            If CDbl(evaulationString_Left) <= CDbl(evaulationString_Right) Then
                                returnNode.value = "TRUE"
                            Else
                                returnNode.value = "FALSE"
                            End If
                        Else
                            If evaulationString_Left <= evaulationString_Right Then
                                returnNode.value = "TRUE"
                            Else
                                returnNode.value = "FALSE"
                            End If
                        End If
                    End If


                    ' The result is kept as the left operand for a following comparison.
                    evaulationString_Left = returnNode.value
                    If expressionCollection.Count >= 3 Then
                        expressionCollection.Remove(i - 1)
                        expressionCollection.Remove(i - 2)
                    Else
                        expressionCollection.Remove(i - 1)
                    End If
                    i = i - 3
                Else
                    ' An empty value node with no comparison pending becomes the left operand.
                    evaulationString_Left = evaulationString_Right
                End If

                evaulationString = ""
            End If
CONTINUE_LOGIC_Apply:

            i = i + 1
        End While
        '*****************************************************************
        'Evaluate  commas as SEPERATOR literals
        ' -applied to all interior functions
        ' -will essentially turn "" or "()" or "(a,b,c)" into proper CommaSeparated string
        ' -after levels have been folded into themselves, begin folding variable nodes upward
        '  and encapsulate all interior nodes into a single node (or single comma delineated node
        '  ie. "(a,c,V,g,"b")" becomes a single node = "a,c,V,g,b"
        '
        i = 1

        evaulationString_Left = ""
        evaulationString_Right = ""

        evaulationString = ""
        'resetting this counter when we find a comma.
        Dim SubExpressions As Integer = 0
        ' Joins value, comma, value runs into one node with text such as a,b; keyword handlers
        ' then split that text on commas to get their arguments.
        While expressionCollection.Count >= i
            returnNode = CType(expressionCollection.Item(i), formulaNode)
            'If there is no operator, set the initial value of evalstring_L
            If returnNode.value <> "" And evaulationString = "" Then
                evaulationString_Left = dereference(returnNode.value)
                ' SubExpressions counts the nodes in the current run: 1 after a left value, 2
                ' after its comma.
                SubExpressions = 1
            ElseIf InStr(returnNode.operator, ",") > 0 And evaulationString = "" Then
                evaulationString = returnNode.operator
                SubExpressions = SubExpressions + 1

            Else
                If InStr(evaulationString, ",") > 0 Then
                    evaulationString_Right = dereference(returnNode.value)
                    If evaulationString_Right <> "" Then
                        ' Example: a , b becomes a,b in the right node.
                        returnNode.value = evaulationString_Left & evaulationString & evaulationString_Right
                    Else
                        ' An empty right value uses the node's operator text instead, so a comma
                        ' directly after a comma is kept in the joined text.
                        evaulationString_Right = dereference(returnNode.operator)
                        returnNode.value = evaulationString_Left & evaulationString & evaulationString_Right
                    End If

                    evaulationString_Left = returnNode.value
                    expressionCollection.Remove(i - 1)
                    ' With 2, a left node sits before the comma and is removed too; with 1 the
                    ' list began with a comma and only the comma node is removed.
                    If SubExpressions = 2 Then
                        expressionCollection.Remove(i - 2)
                        i = i - 1
                    End If

                    ' Steps back so the merged node is read again as the new left.
                    i = i - 2

                    SubExpressions = 0
                End If
                evaulationString = ""
            End If

            i = i + 1
        End While

RETURN_Result:
        ' Resets colour through makeColor with length 0 at the captured selection start.
        makeColor(colorOffset + initialSelectionStartIndex, 0, EntityColor_NormalWord)
        ' More than one node left means the passes could not merge them, as with 5 6 which leaves
        ' 5 and 6; their values are concatenated without separators, giving 56.
        If expressionCollection.Count > 1 Then
            Dim tempstring As String = ""
            Dim tempReturnNode As formulaNode
            For Each tempReturnNode In expressionCollection
                evaulationString_Right = dereference((tempReturnNode.value))
                tempstring &= evaulationString_Right
            Next
            tempReturnNode = New formulaNode
            tempReturnNode.value = tempstring
            Return tempReturnNode

        ElseIf expressionCollection.Count = 1 Then
            ' A single node is returned as it is, operator field included.
            Return CType(expressionCollection.Item(1), formulaNode)
        Else
            ' No nodes left gives an empty node.
            Return New formulaNode
        End If

RETURN_Parse_Error:
        ' Resets colour at the captured selection start before reporting.
        makeColor(colorOffset + initialSelectionStartIndex, 0, EntityColor_NormalWord)

        ' Reporting happens only while the abort marker Len(expression) + 3 is not yet in index.
        If index < Len(expression) + 2 Then

            If Me.Visible Then
                ' While the control is visible and either no text is pending or no character
                ' has been read, no dialog is shown; the parse error is still returned.
                If displaySyntaxError And tempExpression <> "" And elementString <> "" Then
                    displaySyntaxError = False
                    If Not silent Then
                        MsgBox("Formula syntax error near " & tempExpression & vbCr & "before: " & elementString)
                    End If
                    ' Setting the marker makes later checks on index < Len(expression) + 2 skip
                    ' reporting.
                    index = Len(expression) + 3
                End If
            End If
            Debugger.traceOut("Exit OUT-FormulaControl:resolveExpression")
        End If

        Dim errorNode As New formulaNode
        ' Without a specific error the generic ParseError message is used.
        If currentError = ErrorTypes.None Then
            errorNode.value = ErrorMessageFromErrorType(ErrorTypes.ParseError, silent)
        Else
            errorNode.value = ErrorMessageFromErrorType(currentError, silent)
        End If

        Return errorNode

generalErrorHander:
        makeColor(colorOffset + initialSelectionStartIndex, 0, EntityColor_NormalWord)
        ' Reports through Debugger.errorOut once, then clears the flag so later failures stay
        ' quiet.
        If displayGeneralError Then
            Debugger.errorOut("FormulaControl:resolveExpression")
            displayGeneralError = False
        End If
        ' Sets the abort marker so callers checking index skip their own reports.
        index = Len(expression) + 3
        Dim returnFormula As New formulaNode
        ' The exception description becomes the returned node's value.
        returnFormula.value = Err.Description
        Return returnFormula
    End Function

End Class
