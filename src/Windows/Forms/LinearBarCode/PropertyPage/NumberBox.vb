' Provides a numeric text entry control and a decimal type that stores numbers as normalized
' strings in the current culture's format. NumberBox checks each edit in its TextChanged handler,
' emptying text it rejects and truncating to a whole number when no decimal places are allowed,
' then raises ValueChanged. Its Value and Text properties share the original and changed fields:
' after a programmatic set, the getters return the exact precisionNumber given until the user
' edits, while the box shows it cut to numberOfDecimalPlaces. precisionNumber normalizes input in
' its Value setter, compares by digit strings, adds by scaling both operands to integer digit
' strings with equal decimals, and multiplies by repeated addition.
Namespace Windows.Forms.LinearBarCode.PropertyPage
<System.ComponentModel.ToolboxItem(False)> _
Public Class NumberBox
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Returns the first index characters, or the whole string when it is not longer than that, so
    ''' callers may pass a count past the end without an exception.
    ''' </summary>
    Private Function Str_Left(ByVal host As String, ByVal index As Integer) As String
        If host.Length > index Then Return host.Substring(0, index)
        Return host
    End Function
    ''' <summary>
    ''' Returns the last length characters, or the whole string when length is not smaller than it;
    ''' a length of zero gives an empty string for any non-empty host, e.g. Str_Right("-", 0) is "",
    ''' which is how a lone sign yields an empty tempS in the TextChanged handler.
    ''' </summary>
    Private Function Str_Right(ByVal host As String, ByVal length As Integer) As String
        If host.Length - length > 0 Then Return host.Substring(host.Length - length)
        Return host
    End Function
    ''' <summary>
    ''' Blank or whitespace counts as numeric, so an empty box passes. Double.Parse follows the
    ''' current culture; exponent forms such as 1e3 and a plus sign do not pass.
    ''' </summary>
    Private Function IsNumeric(ByVal s As String) As Boolean
        Try
            If s.Trim = "" Then Return True
            ' The emptiness test is needed because IndexOf of an empty string returns 0, which
            ' would otherwise reject every input.
            If System.Globalization.CultureInfo.CurrentCulture.NumberFormat.PositiveSign <> "" AndAlso s.IndexOf(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.PositiveSign) >= 0 Then Return False
            ' Only success matters and the parsed number is discarded; Float without AllowExponent
            ' still accepts surrounding whitespace, one leading sign and a decimal point, and
            ' AllowThousands lets group separators through.
            Double.Parse(s, (System.Globalization.NumberStyles.Float And Not System.Globalization.NumberStyles.AllowExponent) Or System.Globalization.NumberStyles.AllowThousands)
        Catch
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Raised at the end of the text box's TextChanged handler for every edit it does not leave
    ''' early, passing on that handler's sender and EventArgs.
    ''' </summary>
    Public Event ValueChanged As ValueChangedEventHandler
    ''' <summary>
    ''' Digits kept after the separator when a value is displayed; zero also makes the box truncate
    ''' typed input to a whole number. Defaults to 3.
    ''' </summary>
    Dim _numberOfDecimalPlaces As Integer = 3
    ''' <summary>
    ''' Errors during designer initialization or handler wiring are reported through
    ''' Debugger.errorOut instead of being thrown, so construction does not fail.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Try
            'This call is required by the Windows Form Designer.
            InitializeComponent()

            'Add any initialization after the InitializeComponent() call
            AddHandler Me.Resize, AddressOf NumberBox_Resize
            ' Attached after InitializeComponent, so any text set during designer initialization
            ' does not pass through the filter.
            AddHandler Me.dataTextBoxField.TextChanged, AddressOf Me.dataTextBoxField_TextChanged
        Catch ex As Exception
            Debugger.errorOut("NumberBox:New", ex)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Changing this does not reformat the text already shown; it is read only when Value or Text
    ''' is assigned and on each edit.
    ''' </summary>
    Public Property numberOfDecimalPlaces() As Integer
        Get
            Return _numberOfDecimalPlaces
        End Get
        Set(ByVal Value As Integer)
            _numberOfDecimalPlaces = Value
        End Set
    End Property
    ''' <summary>
    ''' Another view of mpositiveNumbersOnly: any style other than Positive turns the restriction
    ''' off, and the getter can only report Positive or Any.
    ''' </summary>
    Public Property NumberBoxStyle() As NumberBoxStyles
        Get
            Return If(mpositiveNumbersOnly, NumberBoxStyles.Positive, NumberBoxStyles.Any)
        End Get
        Set(ByVal Value As NumberBoxStyles)
            mpositiveNumbersOnly = (Value = NumberBoxStyles.Positive)
        End Set
    End Property
    ''' <summary>
    ''' Shared backing field for NumberBoxStyle and positiveNumbersOnly; it defaults to False, so
    ''' negatives are accepted until one of them is set.
    ''' </summary>
    Private mpositiveNumbersOnly As Boolean
    ''' <summary>
    ''' When True, no negative numbers are accepted: a negative number, or a lone negative sign
    ''' while typing, is cleared.
    ''' </summary>
    Public Property positiveNumbersOnly() As Boolean
        Get
            Return mpositiveNumbersOnly
        End Get
        Set(ByVal Value As Boolean)
            mpositiveNumbersOnly = Value
        End Set
    End Property
    ''' <summary>
    ''' The last value assigned through Value or Text; the getters return it with its full precision
    ''' until the user edits the box.
    ''' </summary>
    Private original As precisionNumber
    ''' <summary>
    ''' Set by every TextChanged, including the ones the setters cause themselves, and reset to
    ''' False at the end of each setter; True means the getters must parse the box's text instead of
    ''' returning original.
    ''' </summary>
    Private changed As Boolean

    Public Property Value() As precisionNumber
        Get
            ' Example: Value set to 1.23456 with 3 places shows 1.234, yet this getter still
            ' returns 1.23456 until an edit.
            If Not changed AndAlso Not (original Is Nothing) Then Return original
            ' After an edit, the displayed text is parsed into a normalized precisionNumber; a
            ' blank box reads as zero, never Nothing.
            If dataTextBoxField.Text.Trim <> "" Then Return New precisionNumber(dataTextBoxField.Text)
            Return New precisionNumber("0")
        End Get
        Set(ByVal Value As precisionNumber)
            ' Stored before the Nothing check, so assigning Nothing also makes the getters fall
            ' back to the text.
            original = Value
            ' Nothing (as the designer sets it) leaves the box as it is.
            If Value Is Nothing Then Exit Property
            Dim negativeSign As String = ""
            ' The sign is added only when the integer part does not already start with it;
            ' integerValue normally carries the sign, e.g. -1.5 gives -1.
            If Not Value.isPositive AndAlso Str_Left(Value.integerValue, 1) <> System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then negativeSign = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
            ' Fraction digits are cut, not rounded; a whole number, whose fraction reads as "0",
            ' or zero places shows the integer part only, e.g. 2.99 with 0 places shows 2.
            If Value.fraction <> "0" AndAlso numberOfDecimalPlaces > 0 Then
                dataTextBoxField.Text = negativeSign & Value.integerValue & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & Str_Left(Value.fraction, numberOfDecimalPlaces)
            Else
                dataTextBoxField.Text = negativeSign & Value.integerValue
            End If
            ' Assigning the text above raised TextChanged, which set changed to True; resetting it
            ' here keeps the getters returning the exact value assigned instead of the shortened
            ' display.
            changed = False
        End Set
    End Property
    ''' <summary>
    ''' The getter returns the normalized digits, not the displayed text, so group separators and
    ''' trailing fraction zeros are absent, e.g. typed 1,200.50 reads back as 1200.5 in a culture
    ''' using , for groups and . for decimals.
    ''' </summary>
    Public Overrides Property Text() As String
        Get
            If Not changed AndAlso Not (original Is Nothing) Then Return original.Value
            If dataTextBoxField.Text.Trim <> "" Then Return New precisionNumber(dataTextBoxField.Text).Value
            Return "0"
        End Get
        Set(ByVal Value As String)
            ' Unlike the Value setter, this always rewrites the box: the string is normalized
            ' first, and an invalid string gets a MessageBox from precisionNumber and is stored
            ' and shown as 0.
            Dim pnValue As precisionNumber = New precisionNumber(Value)
            original = pnValue
            Try
                Dim negativeSign As String = ""
                If Not pnValue.isPositive AndAlso Str_Left(pnValue.integerValue, 1) <> System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then negativeSign = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
                If pnValue.fraction <> "0" AndAlso numberOfDecimalPlaces > 0 Then
                    dataTextBoxField.Text = negativeSign & pnValue.integerValue & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & Str_Left(pnValue.fraction, numberOfDecimalPlaces)
                Else
                    dataTextBoxField.Text = negativeSign & pnValue.integerValue
                End If
                changed = False
            Catch ex As Exception
                Debugger.errorOut("NumberBox.Text", ex)
            End Try
        End Set
    End Property
    ''' <summary>
    ''' The control's height is pinned to the inner box's height and the box is stretched over the
    ''' whole control, so in effect only a width change takes hold.
    ''' </summary>
    Private Sub NumberBox_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.Height = dataTextBoxField.Height
            dataTextBoxField.Size = Me.Size
        Catch ex As Exception
            Debugger.errorOut("NumberBox:NumberBox_Resize", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Each rewrite of dataTextBoxField.Text below raises this handler again, so the nested call
    ''' re-checks the corrected text before this one continues.
    ''' </summary>
    Private Sub dataTextBoxField_TextChanged(ByVal sender As Object, _
    ByVal e As System.EventArgs)

        Try
            ' Set before any early exit, so even a partly typed value makes Value and Text read
            ' the box.
            changed = True
            ' A lone decimal separator starts a fraction such as .5, so it is kept without raising
            ' ValueChanged; with zero places it falls through, fails IsNumeric and the box is
            ' emptied.
            If dataTextBoxField.Text = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator AndAlso numberOfDecimalPlaces <> 0 Then Exit Sub
            ' Group separators are dropped for checking only; the box keeps them unless a later
            ' branch rewrites the text.
            Dim s As String = dataTextBoxField.Text.Replace(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator, "")
            Dim negSign As String = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
            ' Recognizes a sign typed after a valid number, e.g. 12-, so that it can be removed.
            Dim trailingSign As Boolean = s.Length > 1 AndAlso Str_Right(s, 1) = negSign AndAlso IsNumeric(Str_Left(s, s.Length - 1))
            ' Trim keeps leading spaces from hiding the sign from this test.
            Dim negativeRefused As Boolean = positiveNumbersOnly AndAlso Str_Left(s.Trim, 1) = negSign
            ' Under positiveNumbersOnly a trailing sign still counts, so 12- is cut back to 12
            ' instead of being emptied.
            If (IsNumeric(s) OrElse trailingSign) AndAlso Not negativeRefused Then
                If trailingSign Then
                    ' The sign is simply dropped, so 12- becomes 12, and 1,234- becomes 1234 since
                    ' s has no group separators; the nested call for the new text raises
                    ' ValueChanged, so this call exits without raising it.
                    dataTextBoxField.Text = Str_Left(s, s.Length - 1)
                    Exit Sub
                End If
                ' Truncates toward zero, e.g. 12.7 becomes 12 and -3.9 becomes -3; a value outside
                ' the Int32 range makes Convert.ToInt32 throw, which the Catch reports through
                ' Debugger.errorOut.
                If numberOfDecimalPlaces = 0 AndAlso s.Trim <> "" Then dataTextBoxField.Text = Convert.ToString(Convert.ToInt32(System.Math.Truncate(Double.Parse(s))))
            Else
                ' The only text kept here is a leading negative sign followed by nothing or by
                ' something numeric, and only when negatives are allowed; every other case empties
                ' the box.
                If Not positiveNumbersOnly Then
                    If Str_Left(s, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                        ' A lone sign is kept so that a negative number can be typed one character
                        ' at a time.
                        If s.Length = 1 OrElse IsNumeric(Str_Right(s, s.Length - 1)) Then
                            If numberOfDecimalPlaces = 0 Then
                                Dim tempS As String = Str_Right(s, s.Length - 1)
                                ' With zero places a lone sign is left as typed.
                                If tempS.Trim <> "" Then dataTextBoxField.Text = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign & Convert.ToString(Integer.Parse(tempS))
                            End If
                        Else
                            dataTextBoxField.Text = ""
                        End If
                    Else
                        dataTextBoxField.Text = ""
                    End If
                Else
                    dataTextBoxField.Text = ""
                End If
            End If
            ' Any rewrite above also raises ValueChanged from the nested call, so emptying invalid
            ' text raises it twice: once for the empty text and once here.
            RaiseEvent ValueChanged(sender, e)
        Catch ex As Exception
            Debugger.errorOut("NumberBox:dataTextBoxField_TextChanged", ex)
        End Try
    End Sub
End Class

''' <summary>
''' Holds a decimal number as a normalized string in the current culture's format, so it keeps any
''' number of digits exactly; a negative number starts with the culture's single-character negative
''' sign.
''' </summary>
Public Class precisionNumber
    ''' <summary>
    ''' The longer integer part counts as the larger magnitude, so 100 &gt; 99.5; otherwise digits
    ''' are compared from the left, a missing fraction digit counting as zero. The result is
    ''' reversed for negatives.
    ''' </summary>
    Public Function greaterThan(ByVal n As precisionNumber) As Boolean
        ' Opposite signs decide at once; the comparison below works on uValue, the unsigned
        ' digits.
        If Me.isPositive AndAlso Not n.isPositive Then Return True
        If n.isPositive AndAlso Not Me.isPositive Then Return False
        ' Comparing integer-part lengths is valid only because normalisation strips leading zeros;
        ' a lone "0" counts as no integer digits, like ".5".
        Dim compareIntLength As Integer = n.uValue.Split(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator.Chars(0))(0).TrimStart("0"c).Length
        Dim localIntLength As Integer = Me.uValue.Split(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator.Chars(0))(0).TrimStart("0"c).Length
        If compareIntLength < localIntLength Then
            If Me.isPositive Then Return True Else Return False
        End If
        If compareIntLength > localIntLength Then
            If Me.isPositive Then Return False Else Return True
        End If
        Dim compareNumber As Byte
        Dim localNumber As Byte
        ' Example: Me 12.5 against n 12.45, both integer parts 2 long: positions 1 and 2 match, 3
        ' is skipped, and at 4 the 5 beats 4, so the result is True; equal numbers run the loop
        ' out and give False.
        For i As Integer = 1 To Math.Max(n.uValue.Length, Me.uValue.Length)
            ' Integer parts are equally long: skip the separator, a missing fraction digit counts as zero.
            If i = compareIntLength + 1 Then Continue For
            compareNumber = Convert.ToByte(n.uValue.PadRight(i, "0"c).Substring(i - 1, 1))
            localNumber = Convert.ToByte(Me.uValue.PadRight(i, "0"c).Substring(i - 1, 1))
            If localNumber > compareNumber Then
                If Me.isPositive Then Return True Else Return False
            End If
            If localNumber < compareNumber Then
                If Me.isPositive Then Return False Else Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Value with its leading sign dropped, e.g. -1.5 gives 1.5; Length - 1 assumes the sign is one
    ''' character.
    ''' </summary>
    Public ReadOnly Property uValue() As String
        Get
            If Not Me.isPositive Then Return Str_Right(Me.Value, Me.Value.Length - 1)
            Return Me.Value
        End Get
    End Property
    ''' <summary>
    ''' Written only by the Value setter and by isPositive; the readers below depend on the setter's
    ''' normalization.
    ''' </summary>
    Private mAccurateNumber As String
    Public Property Value() As String
        Get
            Return mAccurateNumber
        End Get
        Set(ByVal Value As String)
            ' Normalizes, then validates. Example: "  -001,200.500 " becomes -1200.5 in a culture
            ' using , for groups and . for decimals.
            Value = Value.Trim
            Value = Value.Replace(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator, "")

            ' Exactly 0 is stored directly; the steps below would strip it to an empty string and
            ' turn that back into 0 anyway.
            If Value = "0" Then GoTo VALUE_FINISH

            ' Trailing zeros are stripped only when a separator exists, so 1.500 becomes 1.5 and
            ' 2.0 becomes "2." (the separator goes later), while 100 keeps its zeros.
            If Not Value.IndexOf(System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator) < 0 Then
                While Str_Right(Value, 1) = "0"
                    Value = Str_Left(Value, Value.Length - 1)
                End While
            End If

            ' Leading zeros go next, e.g. 0.5 is stored as .5.
            While Value.Length > 0 AndAlso Str_Left(Value, 1) = "0"
                Value = Str_Right(Value, Value.Length - 1)
            End While

            ' The same for zeros right after a negative sign: -0.5 becomes -.5 and -007 becomes
            ' -7.
            While Value.Length > 1 AndAlso Str_Left(Value, 1) = System.Globalization.NumberFormatInfo.CurrentInfo.NegativeSign AndAlso Value.Substring(1, 1) = "0"
                Value = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign & Str_Right(Value, Value.Length - 2)
            End While

            If Value.Length > 0 AndAlso Str_Right(Value, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator Then Value = Str_Left(Value, Value.Length - 1)

            ' A value left empty or as a bare sign, e.g. from 0.0, 000 or -0, is zero.
            If Value = System.Globalization.NumberFormatInfo.CurrentInfo.NegativeSign OrElse Value = "" Then Value = "0"

            ' Validation starts after a leading sign; a later sign, a second separator or any
            ' other character that does not parse shows a MessageBox and stores 0 instead of
            ' throwing.
            Dim startValue As Integer = 2
            If Str_Left(Value, 1) <> System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then startValue = 1

            Dim oneZeroDecimal As Boolean = False
            For i As Integer = startValue To Value.Length
                Dim c As String = Value.Substring(i - 1, 1)
                ' Each character is tested on its own, so whitespace, which counts as numeric when
                ' blank, and the currency group separator also pass.
                If Not IsNumeric(c) AndAlso c <> System.Globalization.NumberFormatInfo.CurrentInfo.CurrencyGroupSeparator Then
                    If c = System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator Then
                        If oneZeroDecimal Then
                            MessageBox.Show("A number cannot have more than one '" & System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator & "'." & vbLf & "Value not set(precisionNumber:Value)")
                            Value = "0"
                            Exit For
                        End If
                        oneZeroDecimal = True
                    Else
                        If c = System.Globalization.NumberFormatInfo.CurrentInfo.NegativeSign Then
                            MessageBox.Show("A number can not have more than one negative sign." & vbLf & "Value not set(precisionNumber:Value)")
                            Value = "0"
                            Exit For
                        End If
                        MessageBox.Show("A number can not have a " & c & " in it." & vbLf & "Value not set(precisionNumber:Value)")
                        Value = "0"
                        Exit For
                    End If
                End If
            Next
VALUE_FINISH:
            mAccurateNumber = Value
        End Set
    End Property
    ''' <summary>
    ''' Used by the setter on single characters; blank counts as numeric and Double.Parse follows
    ''' the current culture.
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
    ''' These do not clamp like NumberBox's helpers: length or index must not exceed host.Length, or
    ''' Substring throws; Str_Right(s, 0) gives an empty string.
    ''' </summary>
    Private Function Str_Left(ByVal host As String, ByVal length As Integer) As String
        Return host.Substring(0, length)
    End Function
    Private Function Str_Right(ByVal host As String, ByVal index As Integer) As String
        Return host.Substring(host.Length - index)
    End Function

    ''' <summary>
    ''' Adds by turning both operands into signed integer digit strings with the same number of
    ''' implied decimals, summing them with sumWholeNumbers and putting the separator back. Example:
    ''' 1.5 + 2.25 pads 15 to 150, adds 225 to get 375 and returns 3.75.
    ''' </summary>
    Public Function op_Add(ByVal pn As precisionNumber) As precisionNumber
        Dim lWholeNumber As String
        Dim rWholeNumber As String
        Dim lFractionNumber As String
        Dim rFractionNumber As String

        Dim rNegitiveSign As String = ""
        Dim lNegitiveSign As String = ""
        ' integerValue carries the sign of a negative number, so it is stripped below and kept
        ' apart in lNegitiveSign.
        lWholeNumber = integerValue
        lFractionNumber = fraction
        If Not Me.isPositive Then
            lNegitiveSign = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
            If Str_Left(lFractionNumber, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                lFractionNumber = Str_Right(lFractionNumber, lFractionNumber.Length - 1)
            End If
            If Str_Left(lWholeNumber, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                lWholeNumber = Str_Right(lWholeNumber, lWholeNumber.Length - 1)
            End If
        End If

        rWholeNumber = pn.integerValue
        rFractionNumber = pn.fraction
        If Not pn.isPositive Then
            rNegitiveSign = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
            If Str_Left(rFractionNumber, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                rFractionNumber = Str_Right(rFractionNumber, rFractionNumber.Length - 1)
            End If
            If Str_Left(rWholeNumber, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                rWholeNumber = Str_Right(rWholeNumber, rWholeNumber.Length - 1)
            End If
        End If

        Dim sumWhole As String
        Dim sumFraction As String

        ' The operand with the longer fraction goes into sumFraction as is and sets decimalLength;
        ' the other is padded with as many zeros as the lengths differ. A whole number's fraction
        ' reads as "0", so 3 is treated as 3.0 here.
        Dim numberDifference As Integer = pn.fraction.Length - fraction.Length
        Dim decimalLength As Integer
        If numberDifference >= 0 Then
            decimalLength = rFractionNumber.Length
            sumFraction = rNegitiveSign & rWholeNumber & rFractionNumber
            sumWhole = lNegitiveSign & lWholeNumber & lFractionNumber
        Else
            decimalLength = lFractionNumber.Length
            sumFraction = lNegitiveSign & lWholeNumber & lFractionNumber
            sumWhole = rNegitiveSign & rWholeNumber & rFractionNumber
        End If
        For i As Integer = 0 To System.Math.Abs(numberDifference) - 1
            sumWhole += "0"
        Next

        ' The padded strings now line up digit for digit, so integer addition gives the scaled
        ' sum.
        sumWhole = Me.sumWholeNumbers(sumWhole, sumFraction)

        ' The separator goes back decimalLength digits from the right, and the new precisionNumber
        ' strips leftover zeros, e.g. 3 + 4 sums 30 and 40 to 70, giving 7.0, stored as 7.
        sumWhole = Me.Str_Left(sumWhole, sumWhole.Length - decimalLength) & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & Me.Str_Right(sumWhole, decimalLength)

        Return New precisionNumber(sumWhole)
    End Function
    ''' <summary>
    ''' Multiplies the operands' unsigned digits as whole numbers by repeated addition, then places
    ''' the separator and the sign; the loop runs once per unit of the left operand's scaled digits,
    ''' less one, so 2.5 times anything takes 24 additions.
    ''' </summary>
    Public Function op_Multiply(ByVal pn As precisionNumber) As precisionNumber
        Dim lWholeNumber As String
        Dim rWholeNumber As String
        Dim lFractionNumber As String
        Dim rFractionNumber As String

        lWholeNumber = integerValue
        lFractionNumber = fraction
        If Not Me.isPositive Then
            If Str_Left(lFractionNumber, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                lFractionNumber = Str_Right(lFractionNumber, lFractionNumber.Length - 1)
            End If
            If Str_Left(lWholeNumber, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                lWholeNumber = Str_Right(lWholeNumber, lWholeNumber.Length - 1)
            End If
        End If

        rWholeNumber = pn.integerValue
        rFractionNumber = pn.fraction
        If Not pn.isPositive Then
            If Str_Left(rFractionNumber, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                rFractionNumber = Str_Right(rFractionNumber, rFractionNumber.Length - 1)
            End If
            If Str_Left(rWholeNumber, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                rWholeNumber = Str_Right(rWholeNumber, rWholeNumber.Length - 1)
            End If
        End If
        Dim decimalNumber As precisionNumber
        Dim numberLoop As precisionNumber
        Dim sum As precisionNumber
        ' Total fraction digits; a whole number's fraction reads as "0" and is not part of its
        ' digits, so its 1 is taken back off below.
        Dim numberOfDecimalPlaces As Integer = rFractionNumber.Length + lFractionNumber.Length
        If lFractionNumber <> "0" Then
            decimalNumber = New precisionNumber(lWholeNumber & lFractionNumber)
        Else
            decimalNumber = New precisionNumber(lWholeNumber)
            numberOfDecimalPlaces -= 1
        End If

        If rFractionNumber <> "0" Then
            numberLoop = New precisionNumber(rWholeNumber & rFractionNumber)
            sum = New precisionNumber(rWholeNumber & rFractionNumber)
        Else
            numberLoop = New precisionNumber(rWholeNumber)
            sum = New precisionNumber(rWholeNumber)
            numberOfDecimalPlaces -= 1
        End If
        ' A zero left operand returns 0 directly, since the loop below counts down to 1.
        If decimalNumber.integerValue = "0" Then Return New precisionNumber("0")
        ' Stops at 1 because sum already starts as one copy of the right operand. Example: 1.5 ×
        ' 2.25 counts 15 down with 14 additions, sum reaches 225 × 15 = 3375, and the separator 3
        ' places in gives 3.375.
        While decimalNumber.integerValue <> "1"
            sum = sum.op_Add(numberLoop)
            decimalNumber = decimalNumber.op_Add(New precisionNumber("-1"))
        End While
        ' Left zero padding lets the separator go in front when the product has fewer digits than
        ' decimal places, e.g. 0.1 × 0.5 gives 5 with 2 places, padded to 05 and returned as .05.
        Dim digits As String = sum.Value.PadLeft(numberOfDecimalPlaces, "0"c)
        ' The result is negative when exactly one operand is.
        If (pn.isPositive AndAlso Not Me.isPositive) OrElse (Not pn.isPositive And Me.isPositive) Then
            Return New precisionNumber(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign & Me.Str_Left(digits, digits.Length - numberOfDecimalPlaces) & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & Me.Str_Right(digits, numberOfDecimalPlaces))
        Else
            Return New precisionNumber(Me.Str_Left(digits, digits.Length - numberOfDecimalPlaces) & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & Me.Str_Right(digits, numberOfDecimalPlaces))
        End If
    End Function
    ''' <summary>
    ''' Adds two signed integer digit strings: the one of larger magnitude leads, digits are added
    ''' with carry when the signs match, otherwise the smaller is subtracted with borrow, and the
    ''' result takes the larger one's sign. Example: 150 and -225 give -075, the leading zero left
    ''' for the caller's precisionNumber to strip.
    ''' </summary>
    Private Function sumWholeNumbers(ByVal n1 As String, ByVal n2 As String) As String
        Dim i As Integer
        Dim sValue As String = ""
        Dim sign1 As String = ""
        Dim sign2 As String = ""
        Dim len1 As Integer
        Dim len2 As Integer
        Dim nLong As String = ""
        Dim nShort As String = ""
        Dim x1 As String
        If Str_Left(n1, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
            x1 = Str_Right(n1, n1.Length - 1)
        Else
            x1 = n1
        End If
        Dim x2 As String
        If Str_Left(n2, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
            x2 = Str_Right(n2, n2.Length - 1)
        Else
            x2 = n2
        End If
        ' Magnitudes are compared through precisionNumber, so leading zeros in the strings do not
        ' count; on a tie n2 leads.
        If New precisionNumber(x1).greaterThan(New precisionNumber(x2)) Then
            nLong = n1
            nShort = n2
        Else
            nLong = n2
            nShort = n1
        End If

        'split sign from number if negative

        If Str_Left(nLong, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
            len1 = nLong.Length - 1
            nLong = Str_Right(nLong, len1)
            sign1 = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
        Else
            len1 = nLong.Length
        End If
        If Str_Left(nShort, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
            len2 = nShort.Length - 1
            nShort = Str_Right(nShort, len2)
            sign2 = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
        Else
            len2 = nShort.Length
        End If
        Dim bDoAdd As Boolean = False
        Dim bOverFlow As Boolean = False
        Dim bBorrowed As Boolean = False
        If sign1 = sign2 Then
            bDoAdd = True
        Else
            bDoAdd = False
        End If
        ' iShort walks nShort from its last digit in step with i; once it passes the front, the
        ' short operand contributes 0.
        Dim iShort As Integer = len2 + 1
        For i = len1 To 1 Step -1
            iShort -= 1
            Dim tN As Integer
            If nLong.Substring(i - 1, 1) = "" Then
                tN = 0
            Else
                tN = Convert.ToByte(nLong.Substring(i - 1, 1))
            End If
            Dim t2 As Integer
            If iShort < 1 Then
                t2 = 0
            ElseIf nShort.Substring(iShort - 1, 1) = "" Then
                t2 = 0
            Else
                t2 = Convert.ToByte(nShort.Substring(iShort - 1, 1))
            End If
            ' A borrow from the previous column takes 1 off this digit; a 0 becomes 9 and passes
            ' the borrow on.
            If bBorrowed Then
                If tN = 0 Then
                    tN = 9
                Else
                    tN = tN - 1
                    bBorrowed = False
                End If
            End If
            ' A carry adds 1 before this column's sum, so a 9 plus carry counts as 10 and carries
            ' again.
            If bOverFlow Then
                tN = tN + 1
                bOverFlow = False
            End If
            If bDoAdd Then
                If tN + t2 > 9 Then
                    sValue = Str_Right(Convert.ToString(tN + t2), 1) & sValue
                    bOverFlow = True
                Else
                    sValue = tN + t2 & sValue
                End If
            Else
                If t2 <= tN Then
                    sValue = tN - t2 & sValue
                Else
                    sValue = 10 + tN - t2 & sValue
                    bBorrowed = True
                End If
            End If
        Next i
        ' A carry out of the top column adds a new leading 1, e.g. 95 + 7 gives 102.
        If bOverFlow Then sValue = "1" & sValue
        ' The digits keep the leading operand's length, including any leading zeros.
        Return sign1 & sValue
    End Function
    ''' <summary>
    ''' The part before the separator, including a leading negative sign; it can be empty or just
    ''' the sign, e.g. .5 gives an empty string and -.5 gives the sign.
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
    ''' Digits after the separator, or "0" for a whole number; normalization drops trailing fraction
    ''' zeros, so a stored number normally has no fraction of exactly 0.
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
    ''' <summary>
    ''' Construction runs the Value setter, so every instance is normalized and an invalid string
    ''' already gives a MessageBox and 0.
    ''' </summary>
    Public Sub New(ByVal accurateNumber As String)
        Me.Value = accurateNumber
    End Sub
    Public Function isPositive() As Boolean
        ' An empty store is turned into 0 here; zero counts as positive.
        If mAccurateNumber.Length = 0 Then mAccurateNumber = "0"
        Try
            If Str_Left(mAccurateNumber, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then Return False
            Return True
        Catch ex As Exception
            Debugger.errorOut("isPositive", ex)
            Return False
        End Try
    End Function
End Class
End Namespace
