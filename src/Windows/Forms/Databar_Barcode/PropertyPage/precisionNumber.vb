Namespace Windows.Forms.Databar_Barcode.PropertyPage
''' <summary>
''' Keeps the number as a normalized decimal string and adds digit by digit, so no precision is lost
''' to Double. Signs and separators come from the current culture at each use.
''' </summary>
Public Class precisionNumber
    'represents a number of any size with any precision
    Private mAccurateNumber As String


    ''' <summary>
    ''' Signs decide first. Then, on the unsigned strings, the longer integer part is the larger
    ''' magnitude. That holds because Value drops leading zeros; a lone "0" counts as no integer
    ''' digits, like ".5". Equal integer lengths are compared digit by digit, a missing fraction
    ''' digit counting as zero. For two negatives the answer flips.
    ''' </summary>
    Public Function greaterThan(ByVal n As precisionNumber) As Boolean
        If isPositive() = True AndAlso n.isPositive() = False Then
            Return True
        ElseIf n.isPositive() = True AndAlso isPositive() = False Then
            Return False
        End If

        Dim nIntLength As Integer = n.uValue.Split(Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)(0).TrimStart("0"c).Length
        Dim thisIntLength As Integer = uValue.Split(Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)(0).TrimStart("0"c).Length
        If nIntLength < thisIntLength Then
            If Me.isPositive Then
                Return True
            Else
                Return False
            End If
        ElseIf nIntLength > thisIntLength Then
            If Me.isPositive Then
                Return False
            Else
                Return True
            End If
        Else

            'both integer parts are of the same length
            'return true if byte at this byte in n is less than it is in this
            'otherwise always return false

            Dim i As Integer
            Dim nint, thisint As Byte 'untilized space is for negative sign at 0 for negative numbers
            For i = 1 To Math.Max(n.uValue.Length, uValue.Length)
                ' Convert.ToByte needs a single digit here, so the separator is skipped and a
                ' missing fraction digit counts as zero.
                If i = nIntLength + 1 Then Continue For
                nint = Convert.ToByte(n.uValue.PadRight(i, "0"c).Substring(i - 1, 1))
                thisint = Convert.ToByte(uValue.PadRight(i, "0"c).Substring(i - 1, 1))
                If thisint > nint Then
                    If Me.isPositive = True Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    If thisint < nint Then
                        If Me.isPositive Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                End If
            Next
            ' Equal values are not greater.
            Return False
        End If
    End Function

    'returns the untilized part of the value, that is if negative
    Public ReadOnly Property uValue() As String
        Get
            If Not Me.isPositive Then
                ' Drops only the leading negative sign; the digits and separator stay.
                Return Str_Right(Value, Value.Length - 1)
            End If
            'value is already unutilized
            Return Value
        End Get
    End Property

    'the Value property that represents the precisionNumber
    Public Property Value() As String
        Get
            Return mAccurateNumber
        End Get
        Set(ByVal Value As String)
            'cleans up values so that only significant digits, periods, and negative signs remain
            Value = Value.Trim
            Value = Value.Replace(Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator, "") 'formatting character 10,000.00

            ' Normalizes, for example "-007.500" to "-7.5", "0.50" to ".5" (empty integer part)
            ' and "1.000" to "1". Trailing zeros go only when a separator is present, so "10"
            ' stays "10".
            If Value = "0" Then
                'if it is 0, then fine, return that
            Else

                'remove any trailing 0's from a decimal number before processing
                'ie 1.0000 equals 1.0
                If Value.IndexOf(Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator) >= 0 Then
                    'text is a decimal number
                    Do While Me.Str_Right(Value, 1) = "0"
                        Value = Me.Str_Left(Value, Value.Length - 1)
                    Loop
                End If

                'remove any leading 0's
                Do While Me.Str_Left(Value, 1) = "0"
                    Value = Me.Str_Right(Value, Value.Length - 1)
                Loop

                'remove any leading 0's on negative numbers (like 005 which is really 5)
                Do While Me.Str_Left(Value, 1) = Globalization.NumberFormatInfo.CurrentInfo.NegativeSign AndAlso Value.Length > 1 AndAlso Value.Substring(1, 1) = "0"
                    ' Rebuilds the sign after each removed zero; "-0" ends as "-", which the next
                    ' steps turn into "0".
                    Value = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign + Me.Str_Right(Value, Value.Length - 2)
                    'remove the zero and reassign negative sign
                Loop

                'remove a trailing decimal place
                If Me.Str_Right(Value, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator Then
                    Value = Me.Str_Left(Value, Value.Length - 1)
                End If

                'if value ended up just being a negative sign, then add 0
                If Value = Globalization.NumberFormatInfo.CurrentInfo.NegativeSign Or Value = "" Then
                    Value = "0"
                End If


                'IDEALLY at this point 'value' is just a number with zero or one decimal and a maximum of one negative sign.

                Dim MinorLooper, Startpoint As Integer
                If Me.Str_Left(Value, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                    'negative number
                    Startpoint = 2
                Else
                    'positive number
                    Startpoint = 1
                End If


                ' Found marks the first separator seen. A second one, a misplaced negative sign or
                ' any other character shows a message and stores "0" instead of throwing.
                Dim Found As Boolean = False
                For MinorLooper = Startpoint To Value.Length
                    Dim currentChar As String = Value.Substring(MinorLooper - 1, 1) 'look for negative signs in the wrong place (only at the beginning)
                    ' A blank character passes IsNumeric, and a currency group separator is let
                    ' through too.
                    If Not IsNumeric(currentChar) AndAlso currentChar <> Globalization.NumberFormatInfo.CurrentInfo.CurrencyGroupSeparator Then
                        If currentChar = Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator Then
                            If Found = True Then
                                MessageBox.Show("A number cannot have more than one '" & Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator & "'." & vbLf & "Value not set(precisionNumber:Value)")
                                Value = "0"
                                Exit For
                            Else
                                Found = True
                            End If
                        ElseIf currentChar = Globalization.NumberFormatInfo.CurrentInfo.NegativeSign Then
                            MessageBox.Show("A number can not have more than one negative sign." & vbLf & "Value not set(precisionNumber:Value)")
                            Value = "0"
                            Exit For
                        Else
                            MessageBox.Show("A number can not have a " & currentChar & " in it." & vbLf & "Value not set(precisionNumber:Value)")
                            Value = "0"
                            Exit For
                        End If
                    End If
                Next
            End If

            mAccurateNumber = Value
        End Set
    End Property
    ''' <summary>
    ''' Blank or whitespace counts as numeric.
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

    ''' <summary>
    ''' A length beyond the string returns it whole; a negative length throws from Substring.
    ''' </summary>
    Private Function Str_Left(ByVal host As String, ByVal length As Integer) As String
        If length > host.Length Then Return host
        Return host.Substring(0, length)
    End Function
    ''' <summary>
    ''' Returns the last index characters, or the whole string when index exceeds its length.
    ''' </summary>
    Private Function Str_Right(ByVal host As String, ByVal index As Integer) As String
        If index > host.Length Then Return host
        Return host.Substring(host.Length - index)
    End Function

    ''' <summary>
    ''' Pads the shorter fraction with zeros, adds both as whole digit strings, then puts the
    ''' separator back fracln digits from the right. Example: 1.25 + .5 gives "125" and "50", sum
    ''' "175", result "1.75". A whole number has fraction "0", so 3 joins as "30".
    ''' </summary>
    Public Function op_Add(ByVal pn As precisionNumber) As precisionNumber
        'to add two precisionNumbers together

        Dim piN, pfrac, tiN, tfrac, lp1, lp2 As String
        lp1 = "" : lp2 = "" : tiN = integerValue : tfrac = fraction 'store the negative sign in a variable to be able to add them together later
        If Not Me.isPositive Then
            lp2 = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
            If Str_Left(tfrac, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then tfrac = Str_Right(tfrac, tfrac.Length - 1)
            If Str_Left(tiN, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then tiN = Str_Right(tiN, tiN.Length - 1)
        End If
        piN = pn.integerValue : pfrac = pn.fraction 'store the negative sign in a variable to be able to add them together later
        If Not pn.isPositive Then
            lp1 = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
            If Str_Left(pfrac, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then pfrac = Str_Right(pfrac, pfrac.Length - 1)
            If Str_Left(piN, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then piN = Str_Right(piN, piN.Length - 1)
        End If

        ' fracdist is positive when pn has the longer fraction; n2 always holds the shorter one.
        Dim n1, n2, n3 As String, fracdist, ilp, fracln As Integer
        fracdist = pn.fraction.Length - fraction.Length

        If fracdist >= 0 Then
            fracln = pfrac.Length
            n1 = lp1 & piN & pfrac
            n2 = lp2 & tiN & tfrac
        Else
            fracln = tfrac.Length
            n1 = lp2 & tiN & tfrac
            n2 = lp1 & piN & pfrac
        End If
        For ilp = 0 To Math.Abs(fracdist) - 1
            n2 = n2 & "0"
        Next

        n3 = sumWholeNumbers(n2, n1)

        n3 = Me.Str_Left(n3, n3.Length - fracln) & Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & Me.Str_Right(n3, fracln)
        Return New precisionNumber(n3)

    End Function
    ''' <summary>
    ''' Multiplies by repeated addition: this number's digits, read as a whole number, set how many
    ''' copies of pn's digits are summed, so cost grows with that value. Example: 2.5 × 1.2 sums 12
    ''' twenty-five times to 300, then places the separator 2 digits in, giving "3".
    ''' </summary>
    Public Function op_Multiply(ByVal pn As precisionNumber) As precisionNumber
        Dim lp1, lp2, piN, pfrac, tiN, tfrac As String, fracdist As Integer
        tfrac = "" : pfrac = ""
        lp1 = "" : lp2 = "" : tiN = integerValue : tfrac = fraction 'store the negative sign in a variable to be able to add them together later
        If Not Me.isPositive Then
            lp2 = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
            If Str_Left(tfrac, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then tfrac = Str_Right(tfrac, tfrac.Length - 1)
            If Str_Left(tiN, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then tiN = Str_Right(tiN, tiN.Length - 1)
        End If
        piN = pn.integerValue : pfrac = pn.fraction 'store the negative sign in a variable to be able to add them together later
        If Not pn.isPositive Then
            lp1 = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
            If Str_Left(pfrac, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then pfrac = Str_Right(pfrac, pfrac.Length - 1)
            If Str_Left(piN, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then piN = Str_Right(piN, piN.Length - 1)
        End If


        Dim tn, pnumb, total As precisionNumber
        ' One fraction digit per operand, less one for each whole operand whose fraction is the
        ' placeholder "0".
        fracdist = pfrac.Length + tfrac.Length 'decimal point
        If tfrac <> "0" Then
            tn = New precisionNumber(tiN & tfrac)
        Else
            tn = New precisionNumber(tiN)
            fracdist -= 1
        End If

        If pfrac <> "0" Then
            pnumb = New precisionNumber(piN & pfrac)
            total = New precisionNumber(piN & pfrac)
        Else
            pnumb = New precisionNumber(piN)
            total = New precisionNumber(piN)
            fracdist -= 1
        End If
        If tn.Value = "0" Then Return New precisionNumber("0")
        Do Until tn.integerValue = "1"
            total = total.op_Add(pnumb)
            tn = tn.op_Add(New precisionNumber("-1"))
        Loop
        Dim digits As String = total.Value.PadLeft(fracdist, "0"c)
        ' The result is negative when exactly one operand is.
        If (pn.isPositive AndAlso Not Me.isPositive) OrElse (Not pn.isPositive And Me.isPositive) Then
            Return New precisionNumber(Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign & Me.Str_Left(digits, digits.Length - fracdist) & Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & Me.Str_Right(digits, fracdist))
        Else
            Return New precisionNumber(Me.Str_Left(digits, digits.Length - fracdist) & Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & Me.Str_Right(digits, fracdist))
        End If

    End Function

    ''' <summary>
    ''' Orders the operands so n1out has the larger magnitude. Same signs add with carry; different
    ''' signs subtract the smaller from the larger with borrow, and the result keeps the larger
    ''' one's sign. Example: "-25" and "7" give "-18". Leading zeros, as in "100" minus "99" giving
    ''' "001", are left for the precisionNumber constructor to strip.
    ''' </summary>
    Private Function sumWholeNumbers(ByVal n1 As String, ByVal n2 As String) As String
        'algorithm to add two positive whole numbers
        'puts digits inplace to add them... who would have thought
        'when carrying a one... carries it over
        'similar to basic arithmetic you learned as a child
        'figures things out on length, and first number, not concerned with decimal points
        'just raw numbers
        Dim i, j, t As Integer
        Dim p1, p2, res, n1out, n2out As String
        p1 = "" : p2 = "" : res = "" : n1out = "" : n2out = ""
        Dim tstr1, tstr2 As String

        If Str_Left(n1, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
            tstr1 = Str_Right(n1, n1.Length - 1)
        Else
            tstr1 = n1
        End If
        If Str_Left(n2, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
            tstr2 = Str_Right(n2, n2.Length - 1)
        Else
            tstr2 = n2
        End If

        If New precisionNumber(tstr1).greaterThan(New precisionNumber(tstr2)) Then
            n1out = n1
            n2out = n2
        Else
            n1out = n2
            n2out = n1
        End If

        If Str_Left(n1out, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
            i = n1out.Length - 1
            n1out = Str_Right(n1out, i)
            p1 = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
        Else
            i = n1out.Length
        End If
        If Str_Left(n2out, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
            j = n2out.Length - 1
            n2out = Str_Right(n2out, j)
            p2 = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
        Else
            j = n2out.Length
        End If

        Dim sameSign, carry As Boolean
        sameSign = False
        carry = False

        Dim borrow As Boolean = False
        If p1 = p2 Then
            sameSign = True
        End If

        Dim b1, b2 As Integer
        ' t walks n2out from its last digit in step with i; past its start the shorter number adds
        ' 0.
        t = j + 1
        For i = i To 1 Step -1
            t = t - 1


            If n1out.Substring(i - 1, 1) = "" Then
                b1 = 0
            Else
                b1 = Convert.ToByte(n1out.Substring(i - 1, 1))
            End If
            If t < 1 Then
                b2 = 0
            Else
                If n2out.Substring(t - 1, 1) = "" Then
                    b2 = 0
                Else
                    b2 = Convert.ToByte(n2out.Substring(t - 1, 1))
                End If
            End If
            ' A pending borrow takes 1 from this digit; a 0 becomes 9 and the borrow moves on.
            If borrow = True Then
                If b1 = 0 Then
                    b1 = 9
                Else
                    b1 -= 1
                    borrow = False
                End If
            End If
            If carry = True Then
                b1 = b1 + 1
                carry = False
            End If
            If sameSign = True Then
                If b1 + b2 > 9 Then
                    res = Me.Str_Right(Convert.ToString(b1 + b2), 1) & res
                    carry = True
                Else
                    res = b1 + b2 & res
                End If
            Else
                If (b2 <= b1) Then
                    res = b1 - b2 & res
                Else
                    res = 10 + b1 - b2 & res
                    borrow = True
                End If
            End If
        Next
        ' A carry out of the top digit adds a leading 1.
        If carry = True Then
            res = "1" & res
        End If

        Return p1 & res
    End Function

    'Return the whole number part of the precisionNumber, that we are working with
    Public ReadOnly Property integerValue() As String
        Get
            ' Text before the separator, sign included; empty for values like ".5".
            If mAccurateNumber.IndexOf(Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator) >= 0 Then
                Return mAccurateNumber.Split(Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)(0)
            Else
                Return mAccurateNumber
            End If
        End Get
    End Property

    'return the fraction part of the number(as an integer)
    Public ReadOnly Property fraction() As String
        Get
            ' Digits after the separator. Whole numbers return "0", which the arithmetic treats as
            ' one fraction digit or as a sign of no fraction.
            If mAccurateNumber.IndexOf(Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator) >= 0 Then
                Return mAccurateNumber.Split(Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)(1)
            Else
                Return "0"
            End If
        End Get
    End Property

    Public Sub New(ByVal accurateNumber As String)
        Value = accurateNumber
    End Sub

    Public Function isPositive() As Boolean
        ' An empty value is stored as "0"; zero counts as positive.
        If mAccurateNumber.Length = 0 Then mAccurateNumber = "0"
        Try
            If Me.Str_Left(mAccurateNumber, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then Return False Else Return True
        Catch ex As Exception
            Debugger.errorOut("isPositive", ex)
            Return False
        End Try
    End Function


End Class

End Namespace
