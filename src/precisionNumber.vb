Imports System.Globalization
''' <summary>
''' A group of functions to add, multiply, or otherwise perform operations on large numbers
''' that can not be performed on a double or float data type
''' </summary>
Public Class precisionNumber
    

    ''' <summary>
    ''' Holds the normalized text: an optional negative sign, integer digits, then optionally the
    ''' decimal separator and fraction digits. Every reader takes the sign and separator from the
    ''' current culture, so text stored under one culture is read later with the symbols of
    ''' whichever culture is then current.
    ''' </summary>
    Private mAccurateNumber As String
    
    ''' <summary>
    ''' Tests a number to see if it is greater than the called precsion number.
    ''' If it is greater, True, or the numbers are equal, False, is returned.
    ''' </summary>
    ''' <param name="n">The number to check against the called precision number.</param>
    Public Function greaterThan(ByVal n As precisionNumber) As Boolean
        Dim currentByte, tmpByte As Byte 'hold the current byte value
        Dim iCounter As Integer

        'check for positive and negative numbers
        If Me.isPositive And Not n.isPositive Then Return True
        If n.isPositive And Not Me.isPositive Then Return False

        'check for integer part length
        ' int keeps any sign, but both signs are the same by now, so the lengths compare alike.
        Dim nIntLength As Integer = Len(n.int)
        Dim meIntLength As Integer = Len(Me.int)
        If nIntLength < meIntLength Then
            If Me.isPositive Then Return True
            Return False
        ElseIf nIntLength > meIntLength Then
            If Me.isPositive Then Return False
            Return True
        End If

        'at this point, we know integer part lengths are equal, so the separators line up
        'and missing fraction digits count as zero
        Dim nDigits As String = n.uValue, meDigits As String = Me.uValue
        Dim separator As String = NumberFormatInfo.CurrentInfo.NumberDecimalSeparator
        For iCounter = 1 To Math.Max(Len(nDigits), Len(meDigits))
            'compare the values
            If Mid(nDigits, iCounter, 1) = separator Then Continue For
            tmpByte = CByte(Val(Mid(nDigits, iCounter, 1)))
            currentByte = CByte(Val(Mid(meDigits, iCounter, 1)))

            ' Equal lengths are compared digit by digit from the left. The first differing digit
            ' decides, and the result is flipped when both values are negative.
            If currentByte > tmpByte Then
                If (Me.isPositive) Then
                    'we know the current number is greater
                    Return True
                Else
                    'we know the current number is smaller
                    Return False
                End If
            ElseIf currentByte < tmpByte Then
                If (Me.isPositive) Then
                    Return False
                Else
                    Return True
                End If
            End If
            'we get here if the numbers are still equal

        Next iCounter

        ' Equal values return False, so this is a strict comparison. In sumWholeNumbers a tie
        ' therefore sends the second argument first.
        Return False
    End Function

    ''' <summary>
    ''' Returns the unsigned string value of the current precision number
    ''' </summary>
    Public ReadOnly Property uValue() As String
        Get
            ' Drops exactly one leading character, which is the negative sign. The setter allows a
            ' sign only in the first position.
            If Not Me.isPositive Then
                Return (Right(Me.Value, Len(Me.Value) - 1))
            Else
                Return (Me.Value)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Gets or sets the accurate string value of the current precision number
    ''' </summary>
    Public Property Value() As String
        Get
            Return mAccurateNumber
        End Get
        'note that in the set, the number is checked for all types of mis-enters prior assigning a value to mAccurateNumber
        Set(ByVal Value As String)
            Dim Negative As Boolean 'true if the number is negative
            Dim intCounter As Integer 'counter value
            Dim WholeNumber As Boolean 'true once are whole numbers have been assigned
            Dim sWholeNumberStart As String 'the start of the interger part
            Dim sWholeNumberEnd As String 'the end of the integer part
            Dim sCurrent As String 'current character
            Dim sInt As String 'the interger value if there is an E or E+ in the number
            Dim eNumber, ePlus As Boolean
            Dim intExp As Integer
            Dim i As Integer


            'trim the value
            Value = Trim(Value)

            'remove leading zeroes to the left of the decimal separator and
            ' trailing zeroes to the right of the decimal separator'
            If InStr(Value, NumberFormatInfo.CurrentInfo.NumberDecimalSeparator) > 0 And InStr(Value, "E") = 0 Then
                ' Trailing zeros are stripped only when a separator is present and there is no exponent. So "100" keeps its
                ' zeros, while "1.500" becomes "1.5" and "2.000" becomes "2.".
                While Right(Value, 1) = "0"
                    Value = Left(Value, Len(Value) - 1)
                End While
            End If


            'strip the leading zeros
            While Left(Value, 1) = "0"
                ' Leading zeros go next, so "007" becomes "7" and "0.5" becomes ".5". The empty
                ' integer part is restored to "0" after parsing.
                Value = Right(Value, Len(Value) - 1)
            End While

            'strip the leading zero in single zero right of the negative
            While Left(Value, 1) = NumberFormatInfo.CurrentInfo.NegativeSign And _
            Mid(Value, 2, 1) = "0"
                ' Repeats, so "-007" becomes "-7" and "-0.5" becomes "-.5".
                Value = NumberFormatInfo.CurrentInfo.NegativeSign & _
                Right(Value, Len(Value) - 2)
            End While

            'strip the ending decimal separator is it has already been supplied
            If Right(Value, 1) = NumberFormatInfo.CurrentInfo.NumberDecimalSeparator Then
                ' Runs after the zero stripping, so "2.000" ends as "2".
                Value = Left(Value, Len(Value) - 1)
            End If

            'default the value to zero if it is the negative sign or if it is blank
            If Value = NumberFormatInfo.CurrentInfo.NegativeSign Or _
            Value = "" Then
                ' The steps above reduce "0", "0.0" and "000" to an empty string. All of them, a
                ' lone sign and blank input end here as "0".
                Value = "0"
            End If

            'set defaults'
            Negative = False
            'check if the number is less than zerp
            If Left(Value, 1) = NumberFormatInfo.CurrentInfo.NegativeSign Then
                Negative = True
                ' The sign is consumed here and the scan starts at the second character. It is put
                ' back after parsing.
                intCounter = 2
            Else
                intCounter = 1
            End If

            'WholeNumber used to determine it the start or end of the interger
            WholeNumber = False
            sWholeNumberStart = ""
            sWholeNumberEnd = ""
            'eNumber is true if the check is looking at the exponet value of the number
            eNumber = False
            'holds the number after the E+ or E
            sInt = ""
            'holds the value of E+
            ePlus = False
            intExp = 0

            'check the value of the char and add it to the whole number var if
            ' it is a valid value, throw the correct error if it is not
            Dim intLen As Integer
            intLen = Len(Value)
            For intCounter = intCounter To intLen
                'the current char
                sCurrent = Mid(Value, intCounter, 1)
                'if the number is available, add it to the correct grouping
                If IsNumeric(sCurrent) Then
                    ' Digits go to the exponent once an E has been seen, to the fraction after a
                    ' separator, and to the integer part otherwise.
                    If eNumber Or ePlus Then
                        sInt = sInt + sCurrent
                    ElseIf WholeNumber Then
                        sWholeNumberEnd = sWholeNumberEnd + sCurrent
                    Else
                        sWholeNumberStart = sWholeNumberStart + sCurrent
                    End If
                    'group separators are ignored, alpha chars are not allowed, exception to E and E+ below
                ElseIf sCurrent <> NumberFormatInfo.CurrentInfo.CurrencyGroupSeparator Then
                    ' The currency group separator never reaches here and is silently dropped, so
                    ' "1,234" reads as 1234 where that separator is a comma. Only an upper-case E
                    ' starts an exponent; a lower-case e is an invalid character.
                    If sCurrent = "E" And Not ePlus And Not eNumber Then
                        'set flags so we know we are working with a number before E or E+
                        If intLen > intCounter Then
                            'make sure the next item is a plus or minus
                            If Mid(Value, intCounter + 1, 1) = "-" Then
                                'see if there are more chars to group afterwards
                                If intLen >= intCounter + 2 Then
                                    ' The sign after E is skipped here by advancing the counter,
                                    ' so the later negative-sign check never sees it.
                                    eNumber = True
                                    intCounter += 1
                                Else
                                    MsgBox("A number can not have a E- in it without a following value." & vbCr & "Value not set(precisionNumber:Value)", _
                                    MsgBoxStyle.Critical)
                                    Value = "0"
                                    Exit For
                                End If
                            ElseIf Mid(Value, intCounter + 1, 1) = "+" Then
                                If intLen >= intCounter + 2 Then
                                    ePlus = True
                                    intCounter += 1
                                Else
                                    MsgBox("A number can not have a E+ in it without a following value." & vbCr & "Value not set(precisionNumber:Value)", _
                                    MsgBoxStyle.Critical)
                                    Value = "0"
                                    Exit For
                                End If
                            Else
                                'if there is no minus or plus following the E, assume a plus value
                                ePlus = True
                            End If
                        Else
                            ' Reached when nothing follows the E, as in "1E". "1E5", "1E+5" and
                            ' "1E05" are accepted, the last two as a positive exponent.
                            MsgBox("A number can not have a E in it." & vbCr & "Value not set(precisionNumber:Value)", _
                            MsgBoxStyle.Critical)
                            Value = "0"
                            Exit For
                        End If
                    ElseIf sCurrent = NumberFormatInfo.CurrentInfo.NumberDecimalSeparator And Not eNumber And Not ePlus Then
                        'decimal separators are OK
                        If WholeNumber = True Then
                            MsgBox("A number can not have more than one '" & NumberFormatInfo.CurrentInfo.NumberDecimalSeparator & "'." & vbCr & "Value not set(precisionNumber:Value)", _
                            MsgBoxStyle.Critical)
                            Value = "0"
                            Exit For
                        Else
                            ' Later digits form the fraction. A separator after an E is not
                            ' accepted here and falls through to the invalid-character message.
                            WholeNumber = True
                        End If
                    ElseIf sCurrent = NumberFormatInfo.CurrentInfo.NegativeSign Then
                        ' A sign anywhere after the first character is an error. The only other
                        ' sign allowed is the one right after E, and it was consumed above.
                        MsgBox("A number can not have more than one negative sign." & vbCr & "Value not set(precisionNumber:Value)", _
                        MsgBoxStyle.Critical)
                        Value = "0"
                        Exit For
                    Else
                        MsgBox("A number can not have a " & sCurrent & " in it." & vbCr & "Value not set(precisionNumber:Value)", _
                        MsgBoxStyle.Critical)
                        Value = "0"
                        Exit For
                    End If
                End If
            Next intCounter

            'a rejected value was reset to zero above, so drop any parts parsed before it
            If Value = "0" Then
                Negative = False
                sWholeNumberStart = ""
                sWholeNumberEnd = ""
                eNumber = False
                ePlus = False
            End If

            'if the number is in the exponet format, convert it back to standard double format
            If eNumber Or ePlus Then
                ' Each exponent step shifts the separator by one digit. For "1.25E+3": 1|25, 12|5,
                ' 125|, 1250| gives 1250. For "12E-3": 1|2, |12, |012 gives 0.012 once the empty
                ' integer part becomes "0". Zeros added this way are not stripped again, so
                ' "100E-2" is stored as "1.00".
                intExp = CInt(sInt)
                'convert the number by adding a zero the whole number to the right of the decimal separator for each exponent
                'increase the value
                For i = 1 To intExp
                    If ePlus Then
                        'if Eplus, take the first decimal value off the left of the fraction and add it tot he right of the phole
                        '  if there is no fraction, add a zero
                        If sWholeNumberEnd <> "" Then
                            sWholeNumberStart = sWholeNumberStart & Left(sWholeNumberEnd, 1)
                            sWholeNumberEnd = Mid(sWholeNumberEnd, 2, Len(sWholeNumberEnd) - 1)
                        Else
                            sWholeNumberStart = sWholeNumberStart & "0"
                        End If
                    Else
                        'if Eminus, take the first decimal value off the left of the phole and add it tot he right of the fraction
                        '  if there is no whole, add a zero
                        If sWholeNumberStart <> "" Then
                            sWholeNumberEnd = Right(sWholeNumberStart, 1) & sWholeNumberEnd
                            sWholeNumberStart = Mid(sWholeNumberStart, 1, Len(sWholeNumberStart) - 1)
                        Else
                            sWholeNumberEnd = "0" & sWholeNumberEnd
                        End If
                    End If
                Next i
            End If

            'set defaults if any values where not changed
            If sWholeNumberStart = "" Then sWholeNumberStart = "0"

            'add the sign back on the number if it was less the zero
            If Negative Then
                ' The sign goes back in front of the integer part only, so a negative value keeps
                ' exactly one leading sign.
                sWholeNumberStart = NumberFormatInfo.CurrentInfo.NegativeSign & sWholeNumberStart
            End If

            'the value is good to go if we get a number here
            If sWholeNumberEnd = "" Then
                ' The separator is written only when fraction digits remain.
                mAccurateNumber = sWholeNumberStart
            Else
                mAccurateNumber = sWholeNumberStart & NumberFormatInfo.CurrentInfo.NumberDecimalSeparator & sWholeNumberEnd
            End If
            
        End Set
    End Property
    ''' <summary>
    ''' Adds two precisionNumber values
    ''' </summary>
    ''' <param name="pn">precisionNumber to add</param>
    ''' <returns>pn + precisionNumber value</returns>
    Public Function op_Add(ByVal pn As precisionNumber) As precisionNumber
        ' Lines up both fractions to the same length, sums the digits as one whole number, then
        ' puts the separator back that many digits from the right.
        Dim x1, x2 As String
        Dim FractionSigDigits As Integer
        Dim Fdif As Integer
        Dim i As Integer
        Dim paddedOperand As String
        Dim SecondInt As String
        Dim FirstInt, FirstFrac As String
        Dim NegativeSign1 As String
        Dim NegativeSign2 As String
        Dim sum As String
        SecondInt = ""
        x2 = ""
        FirstInt = ""
        x1 = ""
        FirstFrac = ""
        NegativeSign1 = ""
        NegativeSign2 = ""
        sum = ""
        FirstInt = Me.int
        FirstFrac = Me.fraction

        ' Signs are removed from the parts and kept aside, to be put in front of the joined digit
        ' strings.
        If Not Me.isPositive Then
            NegativeSign1 = NumberFormatInfo.CurrentInfo.NegativeSign

            If Left(FirstFrac, 1) = NumberFormatInfo.CurrentInfo.NegativeSign Then 'Remove the negative sign.
                FirstFrac = Right(FirstFrac, Len(FirstFrac) - 1)
            End If

            If Left(FirstInt, 1) = NumberFormatInfo.CurrentInfo.NegativeSign Then 'Remove the negative sign.
                FirstInt = Right(FirstInt, Len(FirstInt) - 1)
            End If
        End If

        SecondInt = pn.int
        x2 = pn.fraction

        If Not pn.isPositive Then
            NegativeSign2 = NumberFormatInfo.CurrentInfo.NegativeSign

            If Left(x2, 1) = NumberFormatInfo.CurrentInfo.NegativeSign Then 'Remove the negative sign.
                x2 = Right(x2, Len(x2) - 1)
            End If

            If Left(SecondInt, 1) = NumberFormatInfo.CurrentInfo.NegativeSign Then 'Remove the negative sign.
                SecondInt = Right(SecondInt, Len(SecondInt) - 1)
            End If
        End If

        ' Both lengths come from the fraction property, which gives "0" for a whole number. So
        ' every operand has at least one fraction digit.
        Fdif = Len(pn.fraction) - Len(Me.fraction)

        ' The operand with the longer fraction goes into x1 unchanged, and the other is padded
        ' with zeros below. Example, 1.5 + 2.25: x1 = "225", paddedOperand = "15" padded to "150", and
        ' the sum 375 becomes "3.75".
        If Fdif >= 0 Then
            FractionSigDigits = Len(x2)
            x1 = NegativeSign2 & SecondInt & x2
            paddedOperand = NegativeSign1 & FirstInt & FirstFrac
        Else
            FractionSigDigits = Len(FirstFrac)
            x1 = NegativeSign1 & FirstInt & FirstFrac
            paddedOperand = NegativeSign2 & SecondInt & x2
        End If


        'Add Any needed zeroes to the decimal to keep the format right.
        For i = 0 To Math.Abs(Fdif) - 1
            paddedOperand = paddedOperand & "0"
        Next i

        'Sum the two values.
        sum = sumWholeNumbers(paddedOperand, x1)

        'Add the decimal place to the end of the output.
        sum = Left(sum, Len(sum) - FractionSigDigits) & NumberFormatInfo.CurrentInfo.NumberDecimalSeparator & Right(sum, FractionSigDigits)
        ' The result passes through the setter, which trims fraction zeros and leading zeros. 1 +
        ' 3 gives "4.0", stored as "4". 5 + -5 gives "-0.0", stored as "0".
        Return (New precisionNumber(sum))
    End Function

    ''' <summary>
    ''' Adds or subtracts two signed digit strings without separators, digit by digit from the
    ''' right. The result takes the sign of the larger magnitude and may keep leading zeros, which
    ''' the setter removes once op_Add wraps it.
    ''' </summary>
    Private Function sumWholeNumbers(ByVal n1 As String, ByVal n2 As String) As String
        Dim carry As Boolean
        Dim borrow As Boolean
        Dim sameSign As Boolean
        Dim i As Integer
        Dim LastRunCounter As Integer
        Dim jCounter As Integer
        Dim kCounter As Integer
        Dim sh As Integer
        Dim sl As Integer
        Dim sum As String
        Dim smallerOperand As String
        Dim largerOperand As String
        Dim NegativeSign1 As String
        Dim NegativeSign2 As String

        sum = ""
        NegativeSign1 = ""
        NegativeSign2 = ""
        largerOperand = ""
        smallerOperand = "" 'make sure these variables are empty before we start.

        'make the numbers positive if they are negative
        Dim uAbsN1 As String
        Dim uAbsN2 As String
        If Left(n1, 1) = NumberFormatInfo.CurrentInfo.NegativeSign Then
            uAbsN1 = Right(n1, Len(n1) - 1)
        Else
            uAbsN1 = n1
        End If

        If Left(n2, 1) = NumberFormatInfo.CurrentInfo.NegativeSign Then
            uAbsN2 = Right(n2, Len(n2) - 1)
        Else
            uAbsN2 = n2
        End If

    
        'Check to see which number is the larger number and make
        'the first number the greater number.
        Dim p1, p2 As precisionNumber
        p1 = New precisionNumber(uAbsN1)
        p2 = New precisionNumber(uAbsN2)

        ' Magnitudes decide which operand goes first. On a tie the second argument goes first,
        ' which only affects the sign of a zero result.
        If p1.greaterThan(p2) Then
            largerOperand = n1
            smallerOperand = n2
        Else
            largerOperand = n2
            smallerOperand = n1
        End If


        If Left(largerOperand, 1) = NumberFormatInfo.CurrentInfo.NegativeSign Then 'Remove the negative sign.
            LastRunCounter = Len(largerOperand) - 1
            largerOperand = Right(largerOperand, LastRunCounter)
            NegativeSign1 = NumberFormatInfo.CurrentInfo.NegativeSign
        Else
            LastRunCounter = Len(largerOperand)

        End If

        If Left(smallerOperand, 1) = NumberFormatInfo.CurrentInfo.NegativeSign Then 'Remove the negative sign.
            jCounter = Len(smallerOperand) - 1
            smallerOperand = Right(smallerOperand, jCounter)
            NegativeSign2 = NumberFormatInfo.CurrentInfo.NegativeSign
        Else
            jCounter = Len(smallerOperand)
        End If

        ' Both unsigned or both negative means digit addition. Otherwise the smaller magnitude is
        ' subtracted from the larger.
        If NegativeSign1 = NegativeSign2 Then sameSign = True

        kCounter = jCounter + 1
        For i = LastRunCounter To 1 Step -1
            kCounter = kCounter - 1


            If Mid(largerOperand, i, 1) = "" Then
                sh = 0
            Else
                sh = CByte(Mid(largerOperand, i, 1))
            End If


            ' Tested before calling Mid, which raises an error for a start below 1. Digits missing
            ' from the shorter operand count as zero.
            If kCounter < 1 Then
                sl = 0
            ElseIf Mid(smallerOperand, kCounter, 1) = "" Then
                sl = 0
            Else
                sl = CByte(Mid(smallerOperand, kCounter, 1))
            End If


            ' A zero digit owing a borrow becomes 9 and passes the borrow on to the next digit.
            If borrow Then
                If sh = 0 Then
                    sh = 9
                Else
                    sh = sh - 1
                    borrow = False
                End If

            End If
            ' A carry can lift a 9 to 10. The sum test below still writes one digit and carries
            ' again.
            If carry = True Then
                sh = sh + 1
                carry = False

            End If
            If sameSign Then
                If sh + sl > 9 Then
                    sum = Right(CStr(sh + sl), 1) & sum
                    carry = True
                Else
                    sum = CStr(sh + sl) & sum
                End If
            Else
                If sl <= sh Then
                    sum = CStr(sh - sl) & sum
                Else
                    sum = CStr(10 + sh - sl) & sum 'borrow from the next higher digit.'
                    borrow = True
                End If

            End If

        Next i
        ' A carry left after the top digit adds one new digit, as in 95 + 7 = 102.
        If carry = True Then sum = "1" & sum
        ' Example: -5 and 3 give "-2"; 5 and -3 give "2".
        Return NegativeSign1 & sum
    End Function

    ''' <summary>
    ''' Integer part including any sign. When there is no separator, this is the whole value.
    ''' </summary>
    Public ReadOnly Property int() As String
        Get
            If InStr(mAccurateNumber, NumberFormatInfo.CurrentInfo.NumberDecimalSeparator) > 0 Then
                Return Split(mAccurateNumber, NumberFormatInfo.CurrentInfo.NumberDecimalSeparator)(0)
            Else
                Return mAccurateNumber
            End If
        End Get
    End Property
    Public ReadOnly Property fraction() As String
        Get
            If InStr(mAccurateNumber, NumberFormatInfo.CurrentInfo.NumberDecimalSeparator) > 0 Then
                Return Split(mAccurateNumber, NumberFormatInfo.CurrentInfo.NumberDecimalSeparator)(1)
            Else
                ' A whole number reports one zero fraction digit rather than an empty string.
                ' op_Add depends on that length when aligning.
                Return "0"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Routed through the setter so every instance holds normalized text.
    ''' </summary>
    Public Sub New(ByVal accurateNumber As String)

        'parse the number
        Value = accurateNumber 'use the property in case any normalization is needed 

    End Sub
    ''' <summary>
    ''' Returns true if the number is positive
    ''' </summary>
    Public Function isPositive() As Boolean
        ' Only the first character is checked, so zero counts as positive.
        If Left(mAccurateNumber, 1) = NumberFormatInfo.CurrentInfo.NegativeSign Then
            Return False
        End If

        Return True
    End Function

End Class
