' Holds a decimal number as a normalised string in the current culture's format, so its digits
' never pass through floating point. The Value setter, which the constructor also uses, trims the
' input and strips group separators and leading and trailing zeros. It then checks each character
' and turns bad input into "0" after a message box. integerValue and fraction split the string at
' the decimal separator, and the arithmetic works on those digit strings. op_Add lines up the
' fractions and passes whole-number strings to sumWholeNumbers, which uses greaterThan to find the
' larger magnitude, and op_Multiply repeats op_Add.
Namespace Windows.Forms.DataMatrixBarcode.PropertyPage
Public Class precisionNumber


    ''' <summary>
    ''' The normalised number string, led by a negative sign when negative; "0" for zero.
    ''' </summary>
    Private mAccurateNumber As String

    ''' <summary>
    ''' Expects normalised strings, optionally signed, without leading zeros. A longer integer part
    ''' counts as larger, so 100 is greater than 99.5, and a lone "0" counts as none, like ".5".
    ''' Otherwise digits are compared from the left, skipping the separator and counting a missing
    ''' fraction digit as zero. Equal numbers give False.
    ''' </summary>
    Public Function greaterThan(ByVal n As precisionNumber) As Boolean
        ' uValue drops the sign, so these lengths compare magnitudes once the sign cases below are
        ' settled.
        Dim nIntLength As Integer = n.uValue.Split(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)(0).TrimStart("0"c).Length
        Dim intLength As Integer = uValue.Split(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)(0).TrimStart("0"c).Length
        If isPositive() AndAlso Not n.isPositive Then
            Return True
        ElseIf n.isPositive AndAlso Not isPositive() Then
            Return False
        ElseIf nIntLength < intLength Then
            If isPositive() Then
                Return True
            Else
                Return False
            End If
        ElseIf nIntLength > intLength Then
            If isPositive() Then
                Return False
            Else
                Return True
            End If
        End If
        ' Example: 12.5 against 12.45 has integer parts of length two; positions 1 and 2 match,
        ' position 3 is the separator, and at position 4 the 5 beats 4, so the result is True. For
        ' negatives each outcome is reversed.
        For i As Integer = 1 To Math.Max(n.uValue.Length, uValue.Length)
            ' Integer parts are equally long: skip the separator, a missing fraction digit counts as zero.
            If i = nIntLength + 1 Then Continue For
            ' PadRight lets the shorter string read as zero past its end.
            Dim n2 As Byte = Convert.ToByte(n.uValue.PadRight(i, "0"c).Substring(i - 1, 1))
            Dim n1 As Byte = Convert.ToByte(uValue.PadRight(i, "0"c).Substring(i - 1, 1))
            If n1 > n2 Then
                If isPositive() Then
                    Return True
                End If
                Return False
            ElseIf n1 < n2 Then
                If isPositive() Then
                    Return False
                End If
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' The magnitude as a string: Value without its leading negative sign.
    ''' </summary>
    Public ReadOnly Property uValue() As String
        Get
            If Not isPositive() Then
                Return Str_Right(Value, Value.Length - 1)
            Else
                Return Value
            End If
        End Get
    End Property
    Public Property Value() As String
        Get
            Return mAccurateNumber
        End Get
        Set(ByVal Value As String)
            ' Example: " 0012.3400 " becomes "0012.3400", then "0012.34" once trailing fraction
            ' zeros go, then "12.34" once leading zeros go.
            Value = Value.Trim
            Value = Value.Replace(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator, "")
            If Value = "0" Then
            Else
                ' Trailing zeros are removed only when there is a separator, so "100" keeps its
                ' zeros while "100.0" ends as "100".
                If Value.IndexOf(System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator) >= 0 Then
                    While Str_Right(Value, 1) = "0"
                        Value = Str_Left(Value, Value.Length - 1)
                    End While
                End If
                While Value.Length > 0 AndAlso Str_Left(Value, 1) = "0"
                    Value = Str_Right(Value, Value.Length - 1)
                End While


                ' Zeros after the sign are dropped one at a time, so "-007" becomes "-7" and
                ' "-0.5" becomes "-.5".
                While Value.Length > 1 AndAlso Str_Left(Value, 1) = System.Globalization.NumberFormatInfo.CurrentInfo.NegativeSign AndAlso Value.Substring(1, 1) = "0"
                    Value = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign & Str_Right(Value, Value.Length - 2)
                End While
                If Value.Length > 0 AndAlso Str_Right(Value, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator Then
                    Value = Str_Left(Value, (Value.Length - 1))
                End If
                ' Text left empty or holding only a sign means zero, as with "0.000", which
                ' shrinks to "." and then to nothing.
                If Not Value = System.Globalization.NumberFormatInfo.CurrentInfo.NegativeSign AndAlso Not Value = "" Then
                Else
                    Value = "0"
                End If
                Dim start As Integer
                If Str_Left(Value, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                    start = 2
                Else
                    start = 1
                End If

                Dim periodUsed As Boolean = False

                ' Each character after an optional leading sign must be a digit, a separator or
                ' blank, since IsNumeric accepts blanks. A second decimal separator, a negative
                ' sign in any later place or any other character shows a message box and sets the
                ' value to "0".
                For pos1 As Integer = start To Value.Length
                    Dim s1 As String = Value.Substring(pos1 - 1, 1)
                    If Not IsNumeric(s1) AndAlso s1 <> System.Globalization.NumberFormatInfo.CurrentInfo.CurrencyGroupSeparator Then
                        If s1 = System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator Then
                            If Not periodUsed Then
                                periodUsed = True
                            Else
                                MessageBox.Show("A number cannot have more than one '" & System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator & "'." & vbLf & "Value not set(precisionNumber:Value)")
                                Value = "0"
                                Exit For
                            End If

                        ElseIf s1 = System.Globalization.NumberFormatInfo.CurrentInfo.NegativeSign Then
                            MessageBox.Show("A number can not have more than one negative sign." & vbLf & "Value not set(precisionNumber:Value)")
                            Value = "0"
                            Exit For
                        Else
                            MessageBox.Show("A number can not have a " & s1 & " in it." & vbLf & "Value not set(precisionNumber:Value)")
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
    ''' Checks single characters for the validation loop; empty or blank counts as numeric.
    ''' </summary>
    Private Function IsNumeric(ByVal s As String) As Boolean
        Try
            If s.Trim = "" Then
                Return True
            End If
            Dim d2 As Double = Double.Parse(s)
        Catch
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Unlike NumberBox's helpers these don't clamp: a length beyond the string throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Private Function Str_Left(ByVal host As String, ByVal length As Integer) As String
        Return host.Substring(0, length)
    End Function
    Private Function Str_Right(ByVal host As String, ByVal index As Integer) As String
        Return host.Substring(host.Length - index)
    End Function
    ''' <summary>
    ''' Example: 1.5 plus 2.25 splits into "1","5" and "2","25". The longer fraction's digits "225"
    ''' go in answer, and the other becomes "15" padded to "150". sumWholeNumbers returns "375", and
    ''' the separator is put back two places from the right, giving 3.75. An integer's fraction
    ''' counts as the digit "0", so 1 plus 2 sums "10" and "20" to "3.0", normalised to "3".
    ''' </summary>
    Public Function op_Add(ByVal pn As precisionNumber) As precisionNumber
        Dim n2, n1, answer As String
        Dim p2, p1 As String
        Dim n2p, n1p As String
        n2p = ""
        n1p = ""
        n1 = Me.integerValue
        n2 = Me.fraction
        ' integerValue keeps the sign, so it is stripped here and carried in n1p to be put back in
        ' front of the joined digits.
        If Not Me.isPositive Then
            n1p = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
            If Str_Left(n2, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                n2 = Str_Right(n2, n2.Length - 1)
            End If
            If Str_Left(n1, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                n1 = Str_Right(n1, n1.Length - 1)
            End If
        End If
        p1 = pn.integerValue
        p2 = pn.fraction
        If Not pn.isPositive Then
            n2p = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
            If Str_Left(p2, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                p2 = Str_Right(p2, p2.Length - 1)
            End If
            If Str_Left(p1, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                p1 = Str_Right(p1, p1.Length - 1)
            End If
        End If
        ' The operand with the longer fraction goes in answer, and the other gets Math.Abs(diff)
        ' zeros appended so both have len fraction digits.
        Dim diff As Integer = pn.fraction.Length - fraction.Length

        Dim len As Integer
        If diff >= 0 Then
            len = p2.Length
            answer = n2p & p1 & p2
            n1 = n1p & n1 & n2
        Else
            len = n2.Length
            answer = n1p & n1 & n2
            n1 = n2p & p1 & p2
        End If

        For i As Integer = 0 To Math.Abs(diff) - 1
            n1 = n1 & "0"
        Next

        answer = sumWholeNumbers(n1, answer)
        ' Puts the decimal separator back len digits from the right of the sum.
        answer = Str_Left(answer, answer.Length - len) & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & Str_Right(answer, len)

        Return New precisionNumber(answer)
    End Function

    Public Function op_Multiply(ByVal pn As precisionNumber) As precisionNumber
        Dim n2, n1 As String
        Dim p2, p1 As String
        Dim n2p, n1p As String
        n1 = Me.integerValue
        n2 = Me.fraction
        If Not Me.isPositive Then
            n1p = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
            If Str_Left(n2, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                n2 = Str_Right(n2, n2.Length - 1)
            End If
            If Str_Left(n1, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                n1 = Str_Right(n1, n1.Length - 1)
            End If
        End If
        p1 = pn.integerValue
        p2 = pn.fraction
        If Not pn.isPositive Then
            n2p = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
            If Str_Left(p2, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                p2 = Str_Right(p2, p2.Length - 1)
            End If
            If Str_Left(p1, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                p1 = Str_Right(p1, p1.Length - 1)
            End If
        End If
        ' len counts the product's fraction digits; an operand without a fraction still
        ' contributes its "0" here, so one is taken off again for each such operand.
        Dim len As Integer = p2.Length + n2.Length
        Dim p As precisionNumber
        If n2 <> "0" Then
            p = New precisionNumber(n1 & n2)
        Else
            p = New precisionNumber(n1)
            len -= 1
        End If
        Dim pn2, pn1 As precisionNumber
        If p2 <> "0" Then
            pn1 = New precisionNumber(p1 & p2)
            pn2 = New precisionNumber(p1 & p2)
        Else
            pn1 = New precisionNumber(p1)
            pn2 = New precisionNumber(p1)
            len -= 1
        End If


        If p.Value = "0" Then Return New precisionNumber("0")
        ' Multiplies by repeated addition: pn2 starts as one copy of pn1 and gains one more each
        ' time p falls by one, until p reaches 1. Example: 2.5 times 1.2 gives p = 25 and pn1 =
        ' 12, so 24 additions yield 300, and with len 2 the result is 3.00, normalised to 3. The
        ' number of additions grows with the value of this number's digits.
        While p.integerValue <> "1"
            pn2 = pn2.op_Add(pn1)
            p = p.op_Add(New precisionNumber("-1"))
        End While
        ' PadLeft guarantees at least len digits, so the separator can always be placed.
        Dim digits As String = pn2.Value.PadLeft(len, "0"c)
        ' The product is negative when exactly one operand is negative.
        If pn.isPositive AndAlso Not Me.isPositive OrElse Not pn.isPositive And Me.isPositive Then
            Return New precisionNumber(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign & Str_Left(digits, digits.Length - len) & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & Str_Right(digits, len))
        Else
            Return New precisionNumber(Str_Left(digits, digits.Length - len) & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & Str_Right(digits, len))
        End If
    End Function

    ''' <summary>
    ''' Adds two signed whole-number digit strings. The operand of larger magnitude, found with
    ''' greaterThan on the unsigned strings, becomes nA and gives the result its sign. Equal signs
    ''' add digit by digit with a carry, and different signs subtract nB from nA with a borrow.
    ''' Digits are walked from nA's right end, with nB aligned at its right end and read as zero
    ''' once it runs out. Example: "225" and "-150" give "075", which the caller normalises.
    ''' </summary>
    Private Function sumWholeNumbers(ByVal n1 As String, ByVal n2 As String) As String
        Dim sA As String = ""
        Dim n1p As String = ""
        Dim n2p As String = ""
        Dim nA As String = ""
        Dim nB As String = ""
        Dim sn1, sn2 As String
        If Str_Left(n1, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
            sn1 = Str_Right(n1, n1.Length - 1)
        Else
            sn1 = n1
        End If
        If Str_Left(n2, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
            sn2 = Str_Right(n2, n2.Length - 1)
        Else
            sn2 = n2
        End If
        If New precisionNumber(sn1).greaterThan(New precisionNumber(sn2)) Then
            nA = n1
            nB = n2
        Else
            nA = n2
            nB = n1
        End If

        Dim totDig1, totDig2 As Integer

        If Str_Left(nA, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
            totDig1 = nA.Length - 1
            nA = Str_Right(nA, totDig1)
            n1p = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
        Else
            totDig1 = nA.Length
        End If

        If Str_Left(nB, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
            totDig2 = nB.Length - 1
            nB = Str_Right(nB, totDig2)
            n2p = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
        Else
            totDig2 = nB.Length
        End If

        Dim borrow, carry, sameSign As Boolean
        borrow = False
        carry = False
        sameSign = False

        If n1p = n2p Then
            sameSign = True
        End If
        Dim total As Integer
        total = totDig1
        Dim pos1, pos2 As Integer
        Dim num1, num2 As Integer
        pos2 = totDig2 + 1


        For pos1 = total To 1 Step -1


            pos2 = pos2 - 1
            If nA.Substring(pos1 - 1, 1) = "" Then
                num1 = 0
            Else
                num1 = Convert.ToByte(nA.Substring(pos1 - 1, 1))
            End If
            If pos2 < 1 Then
                num2 = 0
            ElseIf nB.Substring(pos2 - 1, 1) = "" Then
                num2 = 0
            Else
                num2 = Convert.ToByte(nB.Substring(pos2 - 1, 1))
            End If

            ' A pending borrow takes one from this digit; a zero becomes 9 and passes the borrow
            ' on to the next digit left.
            If borrow Then
                If num1 <> 0 Then
                    num1 -= 1
                    borrow = False
                Else
                    num1 = 9
                End If
            End If
            If carry Then
                num1 += 1
                carry = False
            End If

            If sameSign Then
                If num1 + num2 > 9 Then
                    sA = (Str_Right(Convert.ToString(num1 + num2), 1)) & sA
                    carry = True
                Else

                    sA = System.Convert.ToString(num1 + num2) & sA
                End If
            Else
                If num2 <= num1 Then
                    sA = System.Convert.ToString(num1 - num2) & sA
                Else
                    sA = System.Convert.ToString(10 + num1 - num2) & sA
                    borrow = True

                End If
            End If
        Next
        ' A carry left over from the leftmost digit adds a new leading 1, as in 95 plus 7 giving
        ' 102.
        If Not carry Then

        Else
            sA = "1" & sA
        End If

        Return n1p & sA
    End Function

    ''' <summary>
    ''' The part before the decimal separator, sign included, so -.5 gives "-" and 12.34 gives "12".
    ''' </summary>
    Public ReadOnly Property integerValue() As String
        Get

            If mAccurateNumber.IndexOf(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator) >= 0 Then
                Return mAccurateNumber.Split(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)(0)
            Else
                Return mAccurateNumber
            End If

        End Get
    End Property
    ''' <summary>
    ''' The digits after the separator, or "0" when there are none, so callers count an integer as
    ''' having one fraction digit.
    ''' </summary>
    Public ReadOnly Property fraction() As String
        Get
            If mAccurateNumber.IndexOf(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator) >= 0 Then
                Return mAccurateNumber.Split(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)(1)
            Else
                Return "0"
            End If
        End Get
    End Property
    ''' <summary>
    ''' Construction goes through the Value setter, so the stored string is normalised.
    ''' </summary>
    Public Sub New(ByVal accurateNumber As String)
        Value = accurateNumber
    End Sub

    ''' <summary>
    ''' An empty stored string is replaced by "0" before checking; zero counts as positive.
    ''' </summary>
    Public Function isPositive() As Boolean
        If mAccurateNumber.Length = 0 Then
            mAccurateNumber = "0"
        End If
        Try
            If Not Str_Left(mAccurateNumber, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Debugger.errorOut("isPositive", ex)
            Return False
        End Try
    End Function

End Class
End Namespace
