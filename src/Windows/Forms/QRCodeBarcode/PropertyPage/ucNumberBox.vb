' NumberBox filters each edit of its inner text box so the box holds a number in the current
' culture's format, and hands the entry out as a precisionNumber. The TextChanged handler marks
' the control changed, may rewrite or clear the text, and raises ValueChanged; assigning Value or
' Text formats the number into the box and clears that mark, so the getters return the assigned
' number until the next edit. precisionNumber keeps a decimal number as a normalized string and
' computes on its digits: op_Add feeds whole-digit strings to sumWholeNumbers, which orders them
' with greaterThan, and op_Multiply repeats op_Add.
Namespace Windows.Forms.QRCodeBarcode.PropertyPage

    <System.ComponentModel.ToolboxItem(False)> _
    Partial Public Class NumberBox

        ''' <summary>
        ''' Returns the first index characters, or the whole string when it is no longer than index,
        ''' so it clamps rather than throwing past the end.
        ''' </summary>
        Private Function Str_Left(ByVal host As String, ByVal index As Integer) As String
            If host.Length > index Then
                Return host.Substring(0, index)
            Else
                Return host
            End If
        End Function
        ''' <summary>
        ''' Returns the last length characters, or the whole string when length reaches its length;
        ''' Str_Right(s, s.Length - 1) thus drops the first character, which the sign checks below
        ''' rely on.
        ''' </summary>
        Private Function Str_Right(ByVal host As String, ByVal length As Integer) As String
            If host.Length - length > 0 Then
                Return host.Substring(host.Length - length)
            Else
                Return host
            End If
        End Function

        ''' <summary>
        ''' Blank counts as numeric so an emptied box is kept. Double.Parse uses the current culture
        ''' and accepts group separators and a leading negative sign, but not a plus sign or an
        ''' exponent.
        ''' </summary>
        Private Function IsNumeric(ByVal s As String) As Boolean
            Try
                If s.Trim = "" Then Return True
                ' NumberStyles.Float includes AllowLeadingSign, which would let a plus sign
                ' through, so any occurrence of the culture's positive sign is rejected first; the
                ' test is skipped when the culture defines none.
                If System.Globalization.CultureInfo.CurrentCulture.NumberFormat.PositiveSign <> "" AndAlso s.IndexOf(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.PositiveSign) >= 0 Then Return False

                ' The parsed result is discarded; only whether Double.Parse throws decides the
                ' answer.
                Double.Parse(s, (System.Globalization.NumberStyles.Float And Not System.Globalization.NumberStyles.AllowExponent) Or System.Globalization.NumberStyles.AllowThousands)
            Catch

                Return False
            End Try
            Return True
        End Function
        ''' <summary>
        ''' Raised by the TextChanged handler after an accepted, rewritten or cleared edit, with the
        ''' inner text box as sender; a lone decimal separator does not raise it.
        ''' </summary>
        Public Event ValueChanged As ValueChangedEventHandler

        ' specifies the default of how many numbers to show after the decimal point
        Private _numberOfDecimalPlaces As Integer = 3  ' default is to show 3 numbers

        ''' <summary>
        ''' Keeps the control's height tied to the inner text box and sends each text edit through
        ''' the validating handler.
        ''' </summary>
        Public Sub New()
            Try
                InitializeComponent()
                AddHandler Me.Resize, AddressOf NumberBox_Resize
                AddHandler dataTextBoxField.TextChanged, AddressOf dataTextBoxField_TextChanged
            Catch ex As Exception
                Debugger.errorOut("NumberBox:New", ex)
            End Try
        End Sub

        ''' <summary>
        ''' Number of fraction digits the formatted text keeps; extra digits are cut, not rounded,
        ''' and 0 makes the edit handler force whole numbers. Changing it does not reformat text
        ''' already shown.
        ''' </summary>
        Public Property numberOfDecimalPlaces() As Integer
            Get
                Return _numberOfDecimalPlaces
            End Get
            Set(ByVal value As Integer)
                _numberOfDecimalPlaces = value
            End Set
        End Property

        Private mpositiveNumbersOnly As Boolean
        ''' <summary>
        ''' When True, no negative numbers are accepted: a negative number, or a lone negative sign
        ''' while typing, is cleared.
        ''' </summary>
        Public Property positiveNumbersOnly() As Boolean
            Get
                Return mpositiveNumbersOnly
            End Get
            Set(ByVal value As Boolean)
                mpositiveNumbersOnly = value
            End Set
        End Property

        'This property returns a precisionNumber class.
        'This class can hold any 'Positive or Negative' number that has any length and any amount of numbers after the decimal place
        Dim original As precisionNumber
        ''' <summary>
        ''' changed is True once the inner text has been edited after the last Value or Text
        ''' assignment; while it is False the getters return original at full precision instead of
        ''' the shown, possibly truncated text.
        ''' </summary>
        Dim changed As Boolean
        Public Shadows Property Value() As precisionNumber
            Get
                ' Example: assigning 2.34567 with three decimal places shows 2.345, yet Value
                ' returns 2.34567 until the user types; afterwards the text is reparsed, and blank
                ' text reads as zero.
                If changed OrElse original Is Nothing Then
                    If dataTextBoxField.Text.Trim <> "" Then
                        Return New precisionNumber(dataTextBoxField.Text)
                    Else
                        Return New precisionNumber("0")
                    End If
                Else
                    Return original
                End If
            End Get
            Set(ByVal value As precisionNumber)
                original = value
                Dim NegOrNothing As String
                NegOrNothing = ""
                ' integerValue is cut from the stored string and so carries the sign already; e.g.
                ' -0.5, stored as -.5, has integer part "-" and is shown as -.5 with a period
                ' separator.
                If value.isPositive = False AndAlso Str_Left(value.integerValue, 1) <> System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                    NegOrNothing = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
                End If

                ' A fraction of "0" means the number has none; otherwise up to
                ' numberOfDecimalPlaces fraction digits are shown, cut rather than rounded.
                If value.fraction <> "0" AndAlso numberOfDecimalPlaces <> 0 Then
                    dataTextBoxField.Text = NegOrNothing & value.integerValue & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & Str_Left(value.fraction, numberOfDecimalPlaces)
                Else
                    dataTextBoxField.Text = NegOrNothing & value.integerValue
                End If
                ' Reset after the assignment above because writing dataTextBoxField.Text raises
                ' TextChanged, whose handler sets changed to True; without this the getters would
                ' reparse the truncated text.
                changed = False
            End Set
        End Property

        Public Overrides Property Text() As String
            Get
                ' Returns the normalized string, e.g. typed 007.50 reads as 7.5; when untouched
                ' since assignment it returns the assigned number at full precision.
                If changed OrElse original Is Nothing Then
                    If dataTextBoxField.Text.Trim <> "" Then
                        Return (New precisionNumber(dataTextBoxField.Text)).Value
                    Else
                        Return "0"
                    End If
                Else
                    Return original.Value
                End If
            End Get
            Set(ByVal value As String)
                ' Parsed before the Try, so a string precisionNumber rejects becomes 0 after its
                ' message box and is shown as 0.
                Dim PN As New precisionNumber(value)

                original = PN
                Try
                    Dim NegOrNothing As String
                    NegOrNothing = ""
                    If PN.isPositive = False AndAlso Str_Left(PN.integerValue, 1) <> System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                        NegOrNothing = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
                    End If

                    If PN.fraction <> "0" AndAlso numberOfDecimalPlaces <> 0 Then
                        dataTextBoxField.Text = NegOrNothing & PN.integerValue & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & Str_Left(PN.fraction, numberOfDecimalPlaces)
                    Else
                        dataTextBoxField.Text = NegOrNothing & PN.integerValue
                    End If
                    changed = False
                Catch ex As Exception
                    Debugger.errorOut("NumberBox.Text", ex)
                End Try
            End Set
        End Property

        Private Sub NumberBox_Resize(ByVal sender As Object, ByVal e As EventArgs)
            Try
                ' The control's height follows the inner text box, then the inner box is stretched
                ' to the control's full size.
                Me.Height = dataTextBoxField.Height
                dataTextBoxField.Size = Me.Size
            Catch ex As Exception
                Debugger.errorOut("NumberBox:NumberBox_Resize", ex)
            End Try
        End Sub

        ''' <summary>
        ''' Validates each edit: numeric text is kept, a trailing negative sign is stripped,
        ''' fractions are truncated when no decimals are allowed, a lone leading sign is kept while
        ''' negatives are allowed, and anything else is cleared.
        ''' </summary>
        Private Sub dataTextBoxField_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
            '### if the text is equal to a decimal character, just exit
            Try

                'mark this control as being changed
                changed = True

                Dim numnoComma As String

                ' A lone separator is kept so a fraction such as .5 can be typed separator first;
                ' when no decimals are allowed it falls through and is cleared.
                If dataTextBoxField.Text = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator AndAlso numberOfDecimalPlaces <> 0 Then
                    Exit Sub
                End If

                ' Group separators are removed only for checking; the box keeps them unless a
                ' branch below rewrites the text. Example with a comma group separator: 1,234.5 is
                ' checked as 1234.5.
                numnoComma = dataTextBoxField.Text.Replace(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator, "")

                Dim negSign As String = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
                ' Example: typing 12- sets trailingSign because 12 is numeric, and the text
                ' becomes 12; a lone sign is one character and so does not count as trailing.
                Dim trailingSign As Boolean = numnoComma.Length > 1 AndAlso Str_Right(numnoComma, 1) = negSign AndAlso IsNumeric(Str_Left(numnoComma, numnoComma.Length - 1))
                ' Trimmed before the test so leading spaces do not hide the sign.
                Dim negativeRefused As Boolean = positiveNumbersOnly AndAlso Str_Left(numnoComma.Trim, 1) = negSign
                If (IsNumeric(numnoComma) OrElse trailingSign) AndAlso Not negativeRefused Then
                    ' if user lets the character be a negative sign at the end - remove it for them
                    If trailingSign Then
                        ' Writing Text re-enters this handler with the shortened text, and that
                        ' nested run raises ValueChanged, so this run exits without raising it.
                        dataTextBoxField.Text = Str_Left(numnoComma, numnoComma.Length - 1)
                        Exit Sub
                    End If
                    If numberOfDecimalPlaces = 0 AndAlso numnoComma.Trim <> "" Then
                        ' Example: 12.7 becomes 12 and -3.9 becomes -3, since Math.Truncate cuts
                        ' toward zero; the rewrite re-enters this handler with the integer text.
                        dataTextBoxField.Text = Convert.ToString(Convert.ToInt32(Math.Truncate(Double.Parse(numnoComma))))
                    End If
                Else
                    ' Reached for text that fails IsNumeric, such as a lone sign or letters, and
                    ' for any leading sign while positiveNumbersOnly is set.
                    If positiveNumbersOnly = False Then
                        If Str_Left(numnoComma, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                            ' A lone sign is kept so a negative number can be typed sign first; a
                            ' sign followed by text that does not parse is cleared below.
                            If numnoComma.Length = 1 OrElse IsNumeric(Str_Right(numnoComma, numnoComma.Length - 1)) Then
                                If numberOfDecimalPlaces = 0 Then
                                    'we are showing only integers
                                    Dim leftOfDecimalPlace As String = Str_Right(numnoComma, numnoComma.Length - 1)
                                    ' A lone sign is left as typed.
                                    If leftOfDecimalPlace.Trim <> "" Then dataTextBoxField.Text = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign & Convert.ToString(Int32.Parse(leftOfDecimalPlace))
                                End If
                            Else
                                dataTextBoxField.Text = ""
                            End If
                        Else
                            ' Clearing re-enters this handler with empty text, which counts as
                            ' numeric, so the nested run raises ValueChanged before this one does.
                            dataTextBoxField.Text = ""
                        End If
                    Else
                        dataTextBoxField.Text = ""
                    End If
                End If

                'call the ValueChanged event
                RaiseEvent ValueChanged(sender, e)
            Catch ex As Exception
                Debugger.errorOut("NumberBox:dataTextBoxField_TextChanged", ex)
            End Try
        End Sub
    End Class

    ''' <summary>
    ''' Holds a signed decimal number as a string in the current culture's format, so its precision
    ''' is limited only by string length; comparison, addition and multiplication work on digit
    ''' characters.
    ''' </summary>
    Public Class precisionNumber
        ''' <summary>
        ''' Kept normalized by the Value setter: number group separators removed, trailing fraction
        ''' zeros and leading zeros dropped (0.5 is kept as .5), at most one decimal separator and
        ''' one leading sign, and "0" for zero.
        ''' </summary>
        Private mAccurateNumber As String  'holds the string of an accurate number. ex: "-5643213234321.967465442235333322"

        ''' <summary>
        ''' Compares sign, then integer digit count (a lone "0" counts as none, like ".5"), then
        ''' digits from the left with a missing fraction digit counting as zero; the order flips for
        ''' negatives, and equal values give False.
        ''' </summary>
        Public Function greaterThan(ByVal n As precisionNumber) As Boolean
            If isPositive() = True AndAlso n.isPositive = False Then Return True
            If n.isPositive = True AndAlso isPositive() = False Then Return False

            ' Splits on the first character of the decimal separator; TrimStart makes an integer
            ' part of 0 and an empty one both count as zero digits. Example: 12.5 and 12.45 both
            ' give 2.
            Dim nIntLength As Integer = n.uValue.Split(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator.Chars(0))(0).TrimStart("0"c).Length
            Dim thisIntLength As Integer = uValue.Split(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator.Chars(0))(0).TrimStart("0"c).Length
            If nIntLength < thisIntLength Then
                If isPositive() Then
                    Return True
                Else
                    Return False
                End If
            ElseIf nIntLength > thisIntLength Then
                If isPositive() Then
                    Return False
                Else
                    Return True
                End If
            End If

            Dim thisNumberbyt As Byte, nNumberbyt As Byte
            ' Example with this = 12.5 and n = 12.45: positions 1 and 2 match, position 3 is the
            ' separator and is skipped, then 5 beats 4, so the result is True. PadRight makes the
            ' shorter string read as 0 past its end.
            For i As Integer = 1 To Math.Max(n.uValue.Length, uValue.Length)
                'integer parts are equally long: skip the separator, a missing fraction digit counts as zero
                If i = nIntLength + 1 Then Continue For
                nNumberbyt = Convert.ToByte(n.uValue.PadRight(i, "0"c).Substring(i - 1, 1))
                thisNumberbyt = Convert.ToByte(uValue.PadRight(i, "0"c).Substring(i - 1, 1))

                If thisNumberbyt > nNumberbyt Then
                    If isPositive() Then
                        Return True
                    Else
                        Return False
                    End If
                ElseIf thisNumberbyt < nNumberbyt Then
                    If isPositive() Then
                        Return False
                    Else
                        Return True
                    End If
                End If

            Next

            Return False
        End Function

        'returns the same as the Value property, except if the number is a negative, returns it as a positive number.
        Public ReadOnly Property uValue() As String
            Get
                ' Drops the first character of a negative value, its sign, so -3.2 gives 3.2.
                If isPositive() Then
                    Return Value
                Else
                    Return Str_Right(Value, Value.Length - 1)
                End If
            End Get
        End Property

        Public Property Value() As String
            Get
                Return mAccurateNumber
            End Get
            Set(ByVal value As String)
                value = value.Trim
                value = value.Replace(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator, "")
                Dim charIndex As Integer
                Dim decimalFound As Boolean
                Dim currentChar As String

                ' "0" is stored as it is; any other input is normalized step by step below.
                If value <> "0" Then
                    'remove trailing zeros after the decimal point
                    If value.IndexOf(System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator) >= 0 Then
                        ' Trailing zeros are cut only when a separator is present, so 300 keeps
                        ' its zeros, 3.500 becomes 3.5 and 3.000 becomes "3." until the bare
                        ' separator is dropped below.
                        While Str_Right(value, 1) = "0"
                            value = Str_Left(value, value.Length - 1)
                        End While
                    End If

                    'remove leading zeros
                    While value.Length > 1 AndAlso Str_Left(value, 1) = "0"
                        ' Example: 0.5 becomes .5 and 007 becomes 7; the Length > 1 test leaves a
                        ' single 0 from 000.
                        value = Str_Right(value, value.Length - 1)
                    End While

                    ' Same for zeros after a leading sign: -007.25 becomes -7.25 and -0.5 becomes
                    ' -.5, while -0 shrinks to a bare sign that the check below turns into 0.
                    While value.Length > 1 AndAlso Str_Left(value, 1) = System.Globalization.NumberFormatInfo.CurrentInfo.NegativeSign AndAlso value.Substring(1, 1) = "0"
                        value = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign & Str_Right(value, value.Length - 2)
                    End While

                    If value.Length > 0 AndAlso Str_Right(value, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator Then
                        value = Str_Left(value, value.Length - 1)
                    End If

                    ' Empty input and a bare sign both become 0, so an assigned value is stored as
                    ' at least one character. Example: .0 loses its zero, then its separator, and
                    ' ends as 0.
                    If value = System.Globalization.NumberFormatInfo.CurrentInfo.NegativeSign OrElse value = "" Then
                        value = "0"
                    End If

                    ' Checking starts after a leading sign, so any later sign counts as a second
                    ' one and is rejected.
                    If Str_Left(value, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                        charIndex = 2
                    Else
                        charIndex = 1
                    End If
                    decimalFound = False

                    While charIndex <= value.Length
                        currentChar = value.Substring(charIndex - 1, 1)
                        ' Digits pass IsNumeric one character at a time; a currency group
                        ' separator is let through and kept, and the first decimal separator is
                        ' accepted. A second separator, a second sign or any other character shows
                        ' a message and stores 0.
                        If Not IsNumeric(currentChar) Then
                            If currentChar <> System.Globalization.NumberFormatInfo.CurrentInfo.CurrencyGroupSeparator Then
                                If currentChar = System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator Then
                                    If decimalFound Then
                                        MessageBox.Show("A number cannot have more than one '" & System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator & "'." & vbLf & "Value not set(precisionNumber:Value)")
                                        value = "0"
                                        Exit While
                                    End If
                                    decimalFound = True
                                ElseIf currentChar = System.Globalization.NumberFormatInfo.CurrentInfo.NegativeSign Then
                                    MessageBox.Show("A number can not have more than one negative sign." & vbLf & "Value not set(precisionNumber:Value)")
                                    value = "0"
                                    Exit While
                                Else
                                    MessageBox.Show("A number can not have a " & currentChar & " in it." & vbLf & "Value not set(precisionNumber:Value)")
                                    value = "0"
                                    Exit While
                                End If
                            End If
                        End If
                        charIndex += 1
                    End While
                End If

                mAccurateNumber = value
            End Set
        End Property

        ''' <summary>
        ''' Assigns through the Value setter so each instance is normalized and validated.
        ''' </summary>
        Public Sub New(ByVal accurateNumber As String)
            Value = accurateNumber
        End Sub

        ''' <summary>
        ''' Called on single characters by the Value setter; blank counts as numeric, and
        ''' Double.Parse with its default style follows the current culture.
        ''' </summary>
        Private Function IsNumeric(ByVal s As String) As Boolean
            Try
                If s.Trim = "" Then Return True

                Double.Parse(s)
            Catch

                Return False
            End Try
            Return True
        End Function
        Public Function isPositive() As Boolean
            ' Writes 0 back for an empty string so the one-character Str_Left below has a
            ' character to read, since this class's Str_Left throws past the end.
            If mAccurateNumber.Length = 0 Then
                mAccurateNumber = "0"
            End If

            Try
                If Str_Left(mAccurateNumber, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                    Return False
                Else
                    Return True
                End If
            Catch ex As Exception
                Debugger.errorOut("isPositive", ex)
                Return False
            End Try
        End Function
        ''' <summary>
        ''' Unlike NumberBox's versions these do not clamp: a length or index beyond the string
        ''' throws, so callers must stay within its length.
        ''' </summary>
        Private Function Str_Left(ByVal host As String, ByVal length As Integer) As String
            Return host.Substring(0, length)
        End Function
        Private Function Str_Right(ByVal host As String, ByVal index As Integer) As String
            Return host.Substring(host.Length - index)
        End Function

        ''' <summary>
        ''' Adds by lining up fraction digits: each operand becomes a signed string of its integer
        ''' and fraction digits, the one with fewer fraction digits gets zeros appended,
        ''' sumWholeNumbers adds them as integers, and the separator goes back that many digits from
        ''' the right. Example: 1.25 + 3 gives 125 and 300, sum 425, so 4.25.
        ''' </summary>
        Public Function op_Add(ByVal pn As precisionNumber) As precisionNumber
            Dim wholeLeft, wholeRight, fractionLeft, fractionRight As String
            Dim nPositiveSign, lhsPositiveSign As String

            nPositiveSign = ""
            lhsPositiveSign = ""
            wholeLeft = integerValue
            fractionLeft = fraction

            If isPositive() = False Then
                lhsPositiveSign = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
                ' The sign sits in the integer part of the stored string, and is kept apart in
                ' lhsPositiveSign so the digit strings are unsigned.
                If Str_Left(fractionLeft, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                    fractionLeft = Str_Right(fractionLeft, fractionLeft.Length - 1)
                End If
                If Str_Left(wholeLeft, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                    wholeLeft = Str_Right(wholeLeft, wholeLeft.Length - 1)
                End If
            End If

            wholeRight = pn.integerValue
            fractionRight = pn.fraction

            If pn.isPositive = False Then
                nPositiveSign = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
                If Str_Left(fractionRight, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                    fractionRight = Str_Right(fractionRight, fractionRight.Length - 1)
                End If
                If Str_Left(wholeRight, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                    wholeRight = Str_Right(wholeRight, wholeRight.Length - 1)
                End If
            End If

            ' An integer's fraction reads as "0", one digit, so 2 + 3 becomes 20 + 30 = 50, then
            ' 5.0 after the separator goes back, stored as 5.
            Dim lenDiffquart As Integer = pn.fraction.Length - fraction.Length   'if fraction has less decimal places on the right

            Dim maxBackwardsLoopQuart As Integer
            Dim nSum As String
            Dim nLeft As String
            Dim nRight As String
            If lenDiffquart >= 0 Then
                maxBackwardsLoopQuart = fractionRight.Length
                nLeft = nPositiveSign & wholeRight & fractionRight
                nRight = lhsPositiveSign & wholeLeft & fractionLeft
            Else
                maxBackwardsLoopQuart = fractionLeft.Length
                nLeft = lhsPositiveSign & wholeLeft & fractionLeft
                nRight = nPositiveSign & wholeRight & fractionRight
            End If
            'make nRight the same number of decimal places as nLeft
            Dim i As Integer
            For i = 0 To Math.Abs(lenDiffquart) - 1
                ' this will add 0's to one of the numbers so that it won't lose any decimal places
                nRight &= "0"
            Next

            nSum = sumWholeNumbers(nRight, nLeft)

            '### put a decimal point in the answer
            nSum = Str_Left(nSum, nSum.Length - maxBackwardsLoopQuart) & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & Str_Right(nSum, maxBackwardsLoopQuart)

            ' The constructor then drops the leading and trailing zeros the digit sum leaves.
            Return New precisionNumber(nSum)
        End Function

        ''' <summary>
        ''' Multiplies by repeated addition. The left operand's digits, read as a whole number N,
        ''' add the right operand's digits to themselves N - 1 times, then the separator goes back
        ''' by the combined fraction length. Example: 1.5 × 2 gives 15 × 2 = 30 with one fraction
        ''' digit, so 3.0, stored as 3. The work grows with N; an N of 0 returns 0 at once.
        ''' </summary>
        Public Function op_Multiply(ByVal pn As precisionNumber) As precisionNumber
            Dim wholeLeft, wholeRight, fractionLeft, fractionRight As String
            wholeLeft = integerValue
            fractionLeft = fraction
            If isPositive() = False Then
                If Str_Left(fractionLeft, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                    fractionLeft = Str_Right(fractionLeft, fractionLeft.Length - 1)
                End If
                If Str_Left(wholeLeft, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                    wholeLeft = Str_Right(wholeLeft, wholeLeft.Length - 1)
                End If
            End If

            wholeRight = pn.integerValue
            fractionRight = pn.fraction
            If pn.isPositive = False Then
                If Str_Left(fractionRight, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                    fractionRight = Str_Right(fractionRight, fractionRight.Length - 1)
                End If
                If Str_Left(wholeRight, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                    wholeRight = Str_Right(wholeRight, wholeRight.Length - 1)
                End If
            End If
            ' Counts the fraction digits appended to the operands; a side whose fraction is "0"
            ' appends none, hence the decrements below.
            Dim tDuplications As Integer = fractionRight.Length + fractionLeft.Length
            Dim nDuplicator, nReference, nNew As precisionNumber

            If fractionLeft <> "0" Then
                nDuplicator = New precisionNumber(wholeLeft & fractionLeft)
            Else
                nDuplicator = New precisionNumber(wholeLeft)
                tDuplications -= 1
            End If
            If fractionRight <> "0" Then
                nReference = New precisionNumber(wholeRight & fractionRight)
                nNew = New precisionNumber(wholeRight & fractionRight)
            Else
                nReference = New precisionNumber(wholeRight)
                nNew = New precisionNumber(wholeRight)
                tDuplications -= 1
            End If

            ' nDuplicator holds the left operand's digits as a whole number N; the loop adds
            ' nReference until N has counted down to 1. Example: 0.5 × 0.5 gives N = 5 and 5 + 5 +
            ' 5 + 5 + 5 = 25 with two fraction digits, so .25.
            If nDuplicator.integerValue = "0" Then Return New precisionNumber("0")
            While nDuplicator.integerValue <> "1"
                nNew = nNew.op_Add(nReference)
                nDuplicator = nDuplicator.op_Add(New precisionNumber("-1"))
            End While

            '### put a decimal point in the answer
            Dim productDigits As String = nNew.Value.PadLeft(tDuplications, "0"c)
            ' PadLeft gives the product at least tDuplications digits so the separator can go in
            ' front: 0.1 × 0.2 gives 2, padded to 02, so .02. The result is negative when exactly
            ' one operand is negative.
            If (pn.isPositive = True AndAlso isPositive() = False) OrElse (pn.isPositive = False And isPositive() = True) Then
                Return New precisionNumber(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign & Str_Left(productDigits, productDigits.Length - tDuplications) & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & Str_Right(productDigits, tDuplications))
            Else
                Return New precisionNumber(Str_Left(productDigits, productDigits.Length - tDuplications) & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & Str_Right(productDigits, tDuplications))
            End If
        End Function

        ''' <summary>
        ''' Adds two signed whole-digit strings: magnitudes are compared with greaterThan, the
        ''' larger becomes bigNumber and gives the result its sign, then digits are added with carry
        ''' when signs match or the smaller is subtracted with borrow when they differ, right to
        ''' left over bigNumber's length. Leading zeros may remain in the result.
        ''' </summary>
        Private Function sumWholeNumbers(ByVal n1 As String, ByVal n2 As String) As String
            Dim tempSum As String = ""
            Dim bigNumberSign As String = ""
            Dim smallNumberSign As String = ""
            Dim bigNumber As String = ""
            Dim smallNumber As String = ""
            Dim nLeft As String, nRight As String

            If Str_Left(n1, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                nLeft = Str_Right(n1, n1.Length - 1)
            Else
                nLeft = n1
            End If

            If Str_Left(n2, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                nRight = Str_Right(n2, n2.Length - 1)
            Else
                nRight = n2
            End If

            If (New precisionNumber(nLeft)).greaterThan(New precisionNumber(nRight)) Then
                bigNumber = n1
                smallNumber = n2
            Else
                bigNumber = n2
                smallNumber = n1
            End If
            Dim bigNumberLength As Integer
            Dim smallNumberLength As Integer

            If Str_Left(bigNumber, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                bigNumberLength = bigNumber.Length - 1
                bigNumber = Str_Right(bigNumber, bigNumberLength)
                bigNumberSign = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
            Else
                bigNumberLength = bigNumber.Length
            End If

            If Str_Left(smallNumber, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                smallNumberLength = smallNumber.Length - 1
                smallNumber = Str_Right(smallNumber, smallNumberLength)
                smallNumberSign = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
            Else
                smallNumberLength = smallNumber.Length
            End If

            'bigNumberLength and smallNumberLength are the length of the numbers. This is needed in this case because of costs of left/right getting number places.

            Dim sameSign As Boolean = False
            Dim carry As Boolean = False
            Dim borrow As Boolean = False

            If bigNumberSign = smallNumberSign Then
                sameSign = True
            End If

            Dim bigDigit As Byte
            Dim smallDigit As Byte
            ' smallIndex walks smallNumber from its last digit in step with i and reads 0 once it
            ' runs out.
            Dim smallIndex As Integer = smallNumberLength + 1

            For i As Integer = bigNumberLength To 1 Step -1
                smallIndex -= 1

                'current number finding here
                If bigNumber.Substring(i - 1, 1) <> "" Then
                    bigDigit = Convert.ToByte(bigNumber.Substring(i - 1, 1))
                Else
                    bigDigit = 0
                End If

                If smallIndex < 1 Then
                    smallDigit = 0
                ElseIf smallNumber.Substring(smallIndex - 1, 1) <> "" Then
                    smallDigit = Convert.ToByte(smallNumber.Substring(smallIndex - 1, 1))
                Else
                    smallDigit = 0
                End If

                ' A borrow reaching a 0 turns it into 9 and passes on. Example: 300 + -125 makes
                ' 300 the big number; 0 - 5 borrows to give 5, the middle 0 becomes 9 and gives 7,
                ' the 3 pays the borrow and gives 1, so 175.
                If borrow = True Then
                    If bigDigit = 0 Then
                        bigDigit = 9
                    Else
                        bigDigit -= 1
                        borrow = False
                    End If
                End If
                ' carry holds the carry from the previous digit.
                If carry = True Then
                    bigDigit += 1
                    carry = False
                End If
                If sameSign = True Then
                    If bigDigit + smallDigit > 9 Then
                        tempSum = Str_Right(Convert.ToString(bigDigit + smallDigit), 1) & tempSum
                        carry = True
                    Else
                        tempSum = bigDigit + smallDigit & tempSum
                    End If
                ElseIf smallDigit > bigDigit Then
                    tempSum = 10 + bigDigit - smallDigit & tempSum
                    borrow = True
                Else
                    tempSum = bigDigit - smallDigit & tempSum
                End If
            Next
            ' A carry left after the top digit adds a new leading 1, e.g. 95 + 7 gives 102.
            If carry = True Then
                tempSum = "1" & tempSum
            End If

            Return bigNumberSign & tempSum
        End Function

        ''' <summary>
        ''' Text before the first separator character, sign included; empty for a value such as .5,
        ''' and the whole string when there is no separator.
        ''' </summary>
        Public ReadOnly Property integerValue() As String
            Get
                If mAccurateNumber.IndexOf(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator) >= 0 Then
                    Return mAccurateNumber.Split(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator.Chars(0))(0)
                Else
                    Return mAccurateNumber
                End If
            End Get
        End Property

        ''' <summary>
        ''' Digits after the separator, or "0" when there is none; since normalization strips
        ''' trailing zeros, callers read "0" as no fraction.
        ''' </summary>
        Public ReadOnly Property fraction() As String
            Get
                If mAccurateNumber.IndexOf(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator) >= 0 Then
                    Return mAccurateNumber.Split(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator.Chars(0))(1)
                Else
                    Return "0"
                End If
            End Get
        End Property
    End Class

End Namespace
