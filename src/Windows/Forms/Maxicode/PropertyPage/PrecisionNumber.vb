' Holds decimal numbers as normalized strings in the current culture's format and does exact
' arithmetic on them digit by digit, alongside a points-to-units converter and an error reporter.
' Each precisionNumber passes its text through the Value setter, which trims, drops group
' separators, strips surplus zeros and rejects stray characters. integerValue and fraction then
' split the stored text at the decimal separator. op_Add scales both operands to whole digit
' strings with equal fraction lengths and hands them to sumWholeNumbers, which orders them with
' greaterThan, adds or subtracts column by column, and returns a result that op_Add splits again
' at the separator. op_Multiply reaches its product by repeated op_Add, and exceptions caught here
' go to Debugger.errorOut, which logs to a file and shows a message box.
Namespace Windows.Forms.Maxicode.PropertyPage
Public Class precisionNumber
#Region "Variables"
    ''' <summary>
    ''' The setter's normalized text: group separators, leading zeros (so 0.5 is kept as .5) and
    ''' trailing fraction zeros are removed, and zero is held as "0".
    ''' </summary>
    Private mAccurateNumber As String
#End Region

#Region "Math"
    ''' <summary>
    ''' Checks signs first, then integer digit count (a lone 0 counts as none, like .5), then digits
    ''' from left to right, skipping the separator and counting a missing fraction digit as zero;
    ''' equal values give False. Example: 123 vs 99.5 is True by length, and -123 vs -99.5 is
    ''' False.
    ''' </summary>
    Public Function greaterThan(ByVal n As precisionNumber) As Boolean
        'Determines if this number is greater than n.

        'First determine the signs.
        If Me.isPositive() = True AndAlso n.isPositive() = False Then
            Return True
        ElseIf n.isPositive Then
            ' Reached when n is positive, where a negative Me is smaller; when both are negative,
            ' or both positive, the magnitudes decide below.
            If Me.isPositive() = False Then
                Return False
            End If
        End If

        ' Counts integer digits of the sign-less text; with no leading zeros in the stored form, a
        ' longer integer part means a larger magnitude, which is larger for positives and smaller
        ' for negatives.
        Dim nIntLength As Integer = n.uValue.Split(Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)(0).TrimStart("0"c).Length
        Dim meIntLength As Integer = Me.uValue.Split(Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)(0).TrimStart("0"c).Length
        If nIntLength < meIntLength Then
            If Me.isPositive Then
                Return True
            Else
                Return False
            End If
        ElseIf nIntLength > meIntLength Then
            If Me.isPositive = True Then
                Return False
            Else
                Return True
            End If
        End If

        Dim ni, me1 As Byte
        ' Example: Me=0 and n=.5 both count 0 integer digits, so k=1 is skipped; at k=2 Me reads
        ' "0" padded to "00" against 5, and the result is False. With Me=.5 and n=.25, 5 beats 2
        ' at k=2 and the result is True.
        For k As Integer = 1 To Math.Max(n.uValue.Length, Me.uValue.Length)
            'Integer parts are equally long: skip the separator, a missing fraction digit counts as zero.
            If k = nIntLength + 1 Then Continue For
            ni = Convert.ToByte(n.uValue.PadRight(k, "0"c).Substring(k - 1, 1))
            me1 = Convert.ToByte(Me.uValue.PadRight(k, "0"c).Substring(k - 1, 1))
            If me1 > ni Then
                If Me.isPositive = True Then
                    Return True
                Else
                    Return False
                End If
            ElseIf me1 < ni Then
                If Me.isPositive = True Then
                    Return False
                Else
                    Return True
                End If
            End If
        Next

        ' All compared digits matched, so equal values report False; sumWholeNumbers relies on
        ' this, taking its second operand as the larger on a tie.
        Return False

    End Function


    ''' <summary>
    ''' The number without its leading negative sign, used to compare magnitudes.
    ''' </summary>
    Public ReadOnly Property uValue() As String
        Get
            If isPositive() = False Then
                Return Me.Str_Right(Me.Value, Me.Value.Length - 1)
            Else
                Return Me.Value
            End If
        End Get
    End Property

    Public Property Value() As String

        Get
            Return mAccurateNumber
        End Get

        Set(ByVal Value As String)
            ' Runs from the constructor for every instance. Trailing fraction zeros go before
            ' leading zeros, so "0012.3400" becomes "12.34" and "0.50" becomes ".5".
            Value = Value.Trim
            Value = Value.Replace(Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator, "")

            'Shortening the length of the number
            If Value <> "0" Then
                ' Trailing zeros are stripped only when a separator is present, so whole numbers
                ' such as 100 keep their zeros.
                If Value.IndexOf(Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator) >= 0 Then
                    'remove any trailing zeros in fractional part (they serve no purpose)
                    While Me.Str_Right(Value, 1) = "0"
                        Value = Me.Str_Left(Value, Value.Length - 1)
                    End While
                End If
                'remove any leading zeros
                While Value.Length > 1 AndAlso Me.Str_Left(Value, 1) = "0"
                    Value = Me.Str_Right(Value, Value.Length - 1)
                End While

                'There is one instance where this should apply.  Leading zero in a negative number
                'followed by another zero (caused by a precision number or double.)
                While Value.Length > 1 AndAlso Me.Str_Left(Value, 1) = Globalization.NumberFormatInfo.CurrentInfo.NegativeSign AndAlso Value.Substring(1, 1) = "0"
                    ' Example: "-00.50" arrives here as "-00.5" and leaves as "-.5", losing one
                    ' zero per pass.
                    Value = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign & Me.Str_Right(Value, Value.Length - 2)
                End While

                'If the last index is a decimal point remove it.
                If Value.Length > 0 AndAlso Me.Str_Right(Value, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator Then Value = Me.Str_Left(Value, Value.Length - 1)

                ' set zero
                If Value = Globalization.NumberFormatInfo.CurrentInfo.NegativeSign OrElse Value = "" Then Value = "0"

                ' Validation starts past a leading negative sign. Any later negative sign, a
                ' second separator or a character Double.Parse rejects shows a message box and
                ' sets the number to zero; a blank character or the currency group separator is
                ' let through.
                Dim j As Integer
                If Me.Str_Left(Value, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                    j = 2
                Else
                    j = 1
                End If
                Dim decimalUsed As Boolean = False
                Do While j <= Value.Length
                    Dim str As String = Value.Substring(j - 1, 1)
                    If Not IsNumeric(str) Then
                        If str <> Globalization.NumberFormatInfo.CurrentInfo.CurrencyGroupSeparator Then
                            If str = Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator Then
                                If decimalUsed Then
                                    MessageBox.Show("A number cannot have more than one '" & Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator & "'." & vbLf & "Value not set(precisionNumber:Value)")
                                    Value = "0"
                                    Exit Do
                                End If
                                decimalUsed = True
                            ElseIf str = Globalization.NumberFormatInfo.CurrentInfo.NegativeSign Then
                                MessageBox.Show("A number can not have more than one negative sign." & vbLf & "Value not set(precisionNumber:Value)")
                                Value = "0"
                                Exit Do
                            Else
                                MessageBox.Show("A number can not have a " & str & " in it." & vbLf & "Value not set(precisionNumber:Value)")
                                Value = "0"
                                Exit Do
                            End If
                        End If
                    End If
                    j += 1
                Loop
            End If
            mAccurateNumber = Value
        End Set
    End Property


#End Region

#Region "String Handling"

    ''' <summary>
    ''' Gets single characters from the Value setter; blank text counts as numeric, and anything
    ''' Double.Parse rejects under the current culture gives False.
    ''' </summary>
    Private Function IsNumeric(ByVal s As String) As Boolean
        Try
            If s.Trim = "" Then Return True
            Dim v As Double = Double.Parse(s)
        Catch
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Returns the first length characters; a length beyond the text or below zero makes Substring
    ''' throw ArgumentOutOfRangeException.
    ''' </summary>
    Private Function Str_Left(ByVal host As String, ByVal length As Integer) As String
        Return host.Substring(0, length)
    End Function

    ''' <summary>
    ''' Returns the last index characters, e.g. Str_Right("-12", 2) is "12"; an index above the
    ''' length throws.
    ''' </summary>
    Private Function Str_Right(ByVal host As String, ByVal index As Integer) As String
        Return host.Substring(host.Length - index)
    End Function
#End Region

#Region "Operators"

    ''' <summary>
    ''' Works on scaled whole numbers: both digit strings get the same number of fraction digits,
    ''' and the separator goes back l places from the right. Example: 1.5 + 2.25 gives num1 225 and
    ''' num2 15 padded to 150, and their sum 375 becomes 3.75. A whole operand's fraction reads as
    ''' "0", so it counts as one fraction digit.
    ''' </summary>
    Public Function op_Add(ByVal pn As precisionNumber) As precisionNumber
        Dim StrInt As String
        Dim StrDec As String
        Dim ssi As String = ""
        Dim gsi As String
        Dim gsd As String
        Dim os As String = "" 'order sign
        gsi = Me.integerValue
        gsd = Me.fraction
        If Me.isPositive = False Then
            os = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
            If Me.Str_Left(gsd, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                gsd = Me.Str_Right(gsd, gsd.Length - 1)
            End If
            If Me.Str_Left(gsi, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                gsi = Me.Str_Right(gsi, gsi.Length - 1)
            End If
        End If
        StrInt = pn.integerValue
        StrDec = pn.fraction
        If pn.isPositive() = False Then
            ssi = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
            If Me.Str_Left(StrDec, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                StrDec = Me.Str_Right(StrDec, StrDec.Length - 1)
            End If
            If Me.Str_Left(StrInt, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                StrInt = Me.Str_Right(StrInt, StrInt.Length - 1)
            End If
        End If
        ' Positive when pn has more fraction digits; the operand with fewer is padded with zeros
        ' on the right below, so both strings carry l fraction digits.
        Dim fdi As Integer = pn.fraction.Length - fraction.Length
        Dim l As Integer
        Dim tempInt As String
        Dim num1str, num2str As String
        If fdi >= 0 Then
            l = StrDec.Length
            num1str = ssi & StrInt & StrDec
            num2str = os & gsi & gsd
        Else
            l = gsd.Length
            num1str = os & gsi & gsd
            num2str = ssi & StrInt & StrDec
        End If
        For i As Integer = 0 To System.Math.Abs(fdi) - 1
            num2str &= "0"
        Next

        tempInt = Me.sumWholeNumbers(num2str, num1str)
        ' Cuts l digits off the right as the fraction and lets the constructor normalize, e.g. .5
        ' + .5 sums 5 and 5 to 10, which becomes 1.0 and then 1.
        tempInt = Me.Str_Left(tempInt, tempInt.Length - l) & Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & Me.Str_Right(tempInt, l)
        Return New precisionNumber(tempInt)
    End Function

    ''' <summary>
    ''' Multiplies by repeated addition: Me's sign-less digits, separator removed, count how many
    ''' times pn's digits are summed, then gdl fraction digits are restored. Example: .5 × .5 makes
    ''' num1 5 and rval 5, adds 5 four more times for 25, and with gdl 2 returns .25. Run time grows
    ''' with the size of Me's digit string.
    ''' </summary>
    Public Function op_Multiply(ByVal pn As precisionNumber) As precisionNumber

        Dim StrInt As String
        Dim StrDec As String
        'ssi = "SecondSignInteger" (if this number is negative then add negative sign to result.)
        Dim ssi As String = ""
        'gsi= "GlobalSignInt"
        Dim gsi As String
        Dim gsd As String
        Dim gdl As Integer
        Dim os As String = "" 'order sign

        gsi = Me.integerValue
        gsd = Me.fraction
        If Me.isPositive = False Then
            os = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
            If Me.Str_Left(gsd, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                gsd = Me.Str_Right(gsd, gsd.Length - 1)
            End If
            If Me.Str_Left(gsi, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                gsi = Me.Str_Right(gsi, gsi.Length - 1)
            End If
        End If
        StrInt = pn.integerValue
        StrDec = pn.fraction
        If pn.isPositive() = False Then
            ssi = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
            If Me.Str_Left(StrDec, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                StrDec = Me.Str_Right(StrDec, StrDec.Length - 1)
            End If
            If Me.Str_Left(StrInt, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                StrInt = Me.Str_Right(StrInt, StrInt.Length - 1)
            End If
        End If
        Dim num1, num2, rval As precisionNumber

        ' A fraction of "0" is only the placeholder for a whole number, so it adds no fraction
        ' digit: 1.5 × 2 gives gdl 1, and fifteen twos sum to 30, read as 3.0 and normalized to 3.
        gdl = StrDec.Length + gsd.Length

        If gsd <> "0" Then
            num1 = New precisionNumber(gsi & gsd)
        Else
            num1 = New precisionNumber(gsi)
            gdl -= 1
        End If

        If StrDec <> "0" Then
            num2 = New precisionNumber(StrInt & StrDec)
            rval = New precisionNumber(StrInt & StrDec)
        Else
            num2 = New precisionNumber(StrInt)
            rval = New precisionNumber(StrInt)
            gdl -= 1
        End If
        ' A zero counter would never reach 1 by stepping down, so zero returns early.
        If num1.Value = "0" Then Return New precisionNumber("0")
        While num1.integerValue <> "1"
            rval = rval.op_Add(num2)
            num1 = num1.op_Add(New precisionNumber("-1"))
        End While
        ' Padding to gdl digits keeps Str_Left's length non-negative when the product has fewer
        ' digits than fraction places: .1 × .1 leaves rval 1, padded to 01 and read as .01.
        Dim rDigits As String = rval.Value.PadLeft(gdl, "0"c)
        'Who cares which grammer is correct. (add/minus lots of confusion (a+-b) (a-b)
        If (pn.isPositive() = True AndAlso isPositive() = False) OrElse (pn.isPositive() = False And isPositive() = True) Then
            ' Negative only when exactly one operand is negative.
            Return New precisionNumber(Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign & _
            Str_Left(rDigits, rDigits.Length - gdl) & _
            Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & _
            Str_Right(rDigits, gdl))
        Else
            Return New precisionNumber(Str_Left(rDigits, rDigits.Length - gdl) & _
            Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & _
            Str_Right(rDigits, gdl))
        End If
    End Function

    ''' <summary>
    ''' Adds or subtracts two signed whole-number strings. The operand with the larger magnitude (n2
    ''' on a tie) is walked from its rightmost digit, the other is aligned with it, and the result
    ''' takes the larger operand's sign. Example: 1000 and -1 give 0999, the borrow passing through
    ''' the zeros; later normalization drops the leading 0.
    ''' </summary>
    Private Function sumWholeNumbers(ByVal n1 As String, ByVal n2 As String) As String
        'adds only the whole numbers.
        'In other words it ADDS ONE LONGS.

        Dim StrLen1 As Integer
        Dim StrLen2 As Integer
        Dim k As Integer
        Dim tempStr As String = ""
        Dim sn1 As String = ""
        Dim sn2 As String = ""
        Dim gn1 As String = ""
        Dim gn2 As String = ""
        Dim bn2 As Integer
        Dim S1 As String
        Dim S2 As String
        'If either one is negative then make it not negative temporarily
        If Me.Str_Left(n1, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
            S1 = Me.Str_Right(n1, n1.Length - 1)
        Else
            S1 = n1
        End If
        If Me.Str_Left(n2, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
            S2 = Me.Str_Right(n2, n2.Length - 1)
        Else
            S2 = n2
        End If

        If New precisionNumber(S1).greaterThan(New precisionNumber(S2)) Then
            gn1 = n1
            gn2 = n2
        Else
            gn1 = n2
            gn2 = n1
        End If


        If Me.Str_Left(gn1, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
            'StrLen1is always positive no matter how big the number
            StrLen1 = gn1.Length - 1
            gn1 = Me.Str_Right(gn1, StrLen1)
            sn1 = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
        Else
            StrLen1 = gn1.Length
        End If

        If Me.Str_Left(gn2, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
            'StrLen2 is always positive no matter how big the number
            StrLen2 = gn2.Length - 1
            gn2 = Me.Str_Right(gn2, StrLen2)
            sn2 = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
        Else
            StrLen2 = gn2.Length
        End If

        Dim sameSign As Boolean = False
        Dim borrow As Boolean = False
        Dim carry As Boolean = False

        ' Like signs add digit pairs with carry; unlike signs subtract gn2's digits from the
        ' larger gn1's with borrow.
        If sn1 = sn2 Then
            sameSign = True
        End If
        'This may look confusing.  Take it easy
        'if one of the numbers has a negative and it's greater than the number of integers
        'then add zeros to the list
        Dim tempk As Integer
        Dim tempp As Integer = StrLen2 + 1
        For k = StrLen1 To 1 Step -1
            tempp -= 1
            'If theres nothing there make it zero
            If gn1.Substring(k - 1, 1) = "" Then
                tempk = 0
            Else
                tempk = Convert.ToByte(gn1.Substring(k - 1, 1))
            End If
            ' tempp counts down gn2's positions in step with k, so once gn2's digits run out its
            ' digit reads as 0.
            If tempp < 1 Then
                bn2 = 0
            Else
                If gn2.Substring(tempp - 1, 1) = "" Then
                    bn2 = 0
                Else
                    bn2 = Convert.ToByte(gn2.Substring(tempp - 1, 1))
                End If
            End If
            ' A borrow takes 1 from this digit; a 0 becomes 9 and passes the borrow on to the next
            ' digit left.
            If borrow = True Then
                If tempk = 0 Then
                    tempk = 9
                Else
                    tempk -= 1
                    borrow = False
                End If
            End If
            ' carry carries 1 into the next digit; a carry left over after the top digit becomes a
            ' leading 1.
            If carry = True Then
                tempk += 1
                carry = False
            End If
            If sameSign = True Then
                If tempk + bn2 > 9 Then
                    tempStr = Me.Str_Right(Convert.ToString(tempk + bn2), 1) & tempStr
                    carry = True
                Else
                    tempStr = (tempk + bn2) & tempStr
                End If
            Else
                If bn2 <= tempk Then
                    tempStr = (tempk - bn2) & tempStr
                Else
                    tempStr = (10 + tempk - bn2) & tempStr
                    borrow = True
                End If
            End If
        Next
        If carry = True Then
            tempStr = "1" & tempStr
        End If
        Return (sn1 & tempStr)

    End Function

#End Region

#Region "Number Properties"
    ''' <summary>
    ''' Text before the separator, sign included: "-12.5" gives "-12", and ".5" gives an empty
    ''' string.
    ''' </summary>
    Public ReadOnly Property integerValue() As String
        Get
            If mAccurateNumber.IndexOf(Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator) >= 0 Then
                Return mAccurateNumber.Split(Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)(0)
            Else
                Return mAccurateNumber
            End If
        End Get
    End Property

    ''' <summary>
    ''' Digits after the separator, or "0" for a whole number; op_Multiply treats that "0" as a
    ''' placeholder, while op_Add counts it as one fraction digit.
    ''' </summary>
    Public ReadOnly Property fraction() As String
        Get
            If mAccurateNumber.IndexOf(Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator) >= 0 Then
                Return mAccurateNumber.Split(Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)(1)
            Else
                Return "0"
            End If
        End Get
    End Property
#End Region

#Region "Constructors"
    ''' <summary>
    ''' All construction goes through the Value setter, so the stored text is already normalized or
    ''' "0".
    ''' </summary>
    Public Sub New(ByVal accurateNumber As String)
        Me.Value = accurateNumber
    End Sub
#End Region


    ''' <summary>
    ''' Replaces an empty stored value with "0", then reports True unless the text starts with the
    ''' culture's negative sign; zero counts as positive.
    ''' </summary>
    Public Function isPositive() As Boolean
        If mAccurateNumber.Length = 0 Then mAccurateNumber = "0"
        Try
            If Me.Str_Left(mAccurateNumber, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Debugger.errorOut("isPositive", ex)
            Return False
        End Try
    End Function
End Class

''' <summary>
''' Converts lengths between points, at 72 per inch, and inch, cm or display units, where 75 display
''' units equal 72 points.
''' </summary>
Public Class UnitConverter

    ''' <summary>
    ''' Points per centimetre: 72 points per inch divided by 2.54 cm per inch.
    ''' </summary>
    Public Const CMtoPoints_ConversionFactor As Single = 28.34646F

    ''' <summary>
    ''' Returns an empty string for any unit other than the three handled.
    ''' </summary>
    Public Shared Function UnitsName(ByVal units As supportedUnits) As String
        If units = supportedUnits.inch Then
            Return "inch"
        ElseIf units = supportedUnits.cm Then
            Return "cm"
        ElseIf units = supportedUnits.display Then
            Return "disp"
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Example: 144 points gives 2 inch, about 5.08 cm, or 150 display units. An unsupported unit
    ''' shows a message box and returns 0.
    ''' </summary>
    Public Shared Function PointsToUnits(ByVal value As Single, ByVal units As supportedUnits) As Single
        Try
            If units = supportedUnits.inch Then
                Return value / 72
            ElseIf units = supportedUnits.cm Then
                Return value / UnitConverter.CMtoPoints_ConversionFactor
            ElseIf units = supportedUnits.display Then
                Return (value * 75 / 72)
            Else
                MessageBox.Show("Units Error - unsupported units type")
                Return 0
            End If
        Catch ex As Exception
            Debugger.errorOut("UnitConverter:PointsToUnits", ex)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Inverse of PointsToUnits: 1 inch gives 72 points, and 75 display units give 72 points.
    ''' </summary>
    Public Shared Function UnitsToPoints(ByVal value As Single, ByVal units As supportedUnits) As Single
        Try
            If units = supportedUnits.inch Then
                Return value * 72
            ElseIf units = supportedUnits.cm Then
                Return value * UnitConverter.CMtoPoints_ConversionFactor
            ElseIf units = supportedUnits.display Then
                Return (value * 72 / 75)
            Else
                MessageBox.Show("Units Error - unsupported units type")
                Return 0
            End If
        Catch ex As Exception
            Debugger.errorOut("UnitConverter:UnitsToPoints", ex)
            Return 0
        End Try
    End Function

    Public Sub New()

    End Sub

End Class

Public Class Debugger

    ''' <summary>
    ''' Builds the report text from the exception's stack trace, source, message and inner
    ''' exception. If reading them throws, as when StackTrace is Nothing for an exception never
    ''' thrown, the header alone becomes the message.
    ''' </summary>
    Public Shared Sub errorOut(ByVal headerMesg As String, ByVal ex As System.Exception)

        Dim mStack As String = ""
        Dim mMessage As String = ""
        Try

            If Not ex Is Nothing Then
                mStack = ex.StackTrace.ToString
                mMessage = String.Concat(ex.Source, " - ", ex.Message, " ", ex.InnerException)
            End If
        Catch
            mMessage = headerMesg
        End Try

        Try
            ' CreateText overwrites PropertyPageError.txt in the application's startup folder, so
            ' only the latest report is kept; the message box follows the file write.
            Dim sw = IO.File.CreateText(Application.StartupPath & "\PropertyPageError.txt")
            sw.WriteLine(headerMesg & ex.TargetSite.ToString())
            sw.WriteLine("-------------------------------------------------------------")
            sw.WriteLine(mMessage)
            sw.WriteLine(mStack)
            sw.WriteLine("-------------------------------------------------------------")
            sw.Close()
            MessageBox.Show(headerMesg & " unhandled error in (" & ex.TargetSite.ToString & ")" & vbLf & _
                              mMessage, "ERROR - " & headerMesg)
        Catch ex2 As System.Exception
            MessageBox.Show("Error reporting error: " & mMessage & vbLf & "in" & ex2.Source & " - " & ex2.Message & vbLf & ex2.StackTrace.ToString)
        End Try

    End Sub

    Public Sub New()

    End Sub

End Class

End Namespace
