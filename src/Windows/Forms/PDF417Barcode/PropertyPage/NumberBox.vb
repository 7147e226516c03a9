' Provides a numeric entry control for property pages, together with a string-based decimal type,
' a unit converter and an error reporter. NumberBox checks every edit of its inner text box
' against the current culture's signs and separators. It converts between that text and
' precisionNumber, keeping the last value set until the user edits. precisionNumber normalizes a
' decimal string once, in its Value setter, and its comparison, addition and multiplication work
' digit by digit on that normalized form. UnitConverter maps between points and inches,
' centimetres or display units, and caught exceptions in NumberBox, UnitConverter and
' precisionNumber.isPositive go to Debugger.errorOut.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Windows.Forms

Namespace Windows.Forms.PDF417Barcode.PropertyPage
''' <summary>
''' Shows one text box stretched over the whole control. original holds the full-precision value
''' last set, while changed records whether the user has edited since, which decides whether the
''' getters return original or re-parse the box.
''' </summary>
<System.ComponentModel.ToolboxItem(False)> Public Class NumberBox

    ''' <summary>
    ''' Returns the first index characters, or the whole string when it is no longer than that;
    ''' Str_Left("12.345", 2) gives "12".
    ''' </summary>
    Private Function Str_Left(ByVal host As String, ByVal index As Integer) As String
        If host.Length > index Then
            Return host.Substring(0, index)
        Else
            Return host
        End If
    End Function
    ''' <summary>
    ''' Returns the last length characters, or the whole string when length reaches its size; a
    ''' length of 0 on a non-empty string gives "".
    ''' </summary>
    Private Function Str_Right(ByVal host As String, ByVal length As Integer) As String
        If host.Length - length > 0 Then
            Return host.Substring(host.Length - length)
        Else
            Return host
        End If
    End Function
    ''' <summary>
    ''' Blank text counts as numeric, so an emptied box is kept. Any occurrence of the culture's
    ''' positive sign fails. Parsing allows a leading sign, one decimal separator, group separators
    ''' and surrounding spaces but no exponent, so with comma grouping and a period separator
    ''' "1,234.5" passes while "1e3" and "5-" fail.
    ''' </summary>
    Private Function IsNumeric(ByVal s As String) As Boolean
        Dim d As Double
        Try
            If s.Trim = "" Then Return True
            If System.Globalization.CultureInfo.CurrentCulture.NumberFormat.PositiveSign <> "" AndAlso s.IndexOf(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.PositiveSign) >= 0 Then Return False
            d = Double.Parse(s, (System.Globalization.NumberStyles.Float And Not System.Globalization.NumberStyles.AllowExponent) Or System.Globalization.NumberStyles.AllowThousands)
        Catch
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Number of fraction digits shown when a value is set; 0 also makes the edit filter cut typed
    ''' input down to a whole number.
    ''' </summary>
    Private _numberOfDecimalPlaces As Integer = 3
    ''' <summary>
    ''' Builds the designer controls and then hooks Resize and the inner box's TextChanged; a
    ''' failure here is reported by Debugger.errorOut instead of propagating out of the constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        Try
            'This call is required by the Windows Form Designer.
            InitializeComponent()

            'Add any initialization after the InitializeComponent() call

            AddHandler Resize, AddressOf NumberBox_Resize
            AddHandler dataTextBoxField.TextChanged, AddressOf dataTextBoxField_TextChanged

        Catch ex As Exception
            Debugger.errorOut("NumberBox:New", ex)
        End Try
    End Sub


    ''' <summary>
    ''' Only read when text is next set or edited; changing it does not reformat text already shown.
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
    ''' Consulted only by the edit filter, which then clears any text that starts with the negative
    ''' sign.
    ''' </summary>
    Private mpositiveNumbersOnly As Boolean
    Public Property positiveNumbersOnly() As Boolean
        Get
            Return mpositiveNumbersOnly
        End Get
        Set(ByVal Value As Boolean)
            mpositiveNumbersOnly = Value
        End Set
    End Property
    Private original As precisionNumber
    ''' <summary>
    ''' True once the inner text changes after the last Value or Text assignment.
    ''' </summary>
    Private changed As Boolean
    Public Event ValueChanged As ValueChangedEventHandler
    ''' <summary>
    ''' The getter returns the stored original until the user edits, so 1.23456 set with 3 places
    ''' reads back as 1.23456 although the box shows "1.234". After an edit it parses the box, and
    ''' blank text reads as 0.
    ''' </summary>
    Public Property Value() As precisionNumber
        Get
            If Not changed AndAlso Not original Is Nothing Then
                Return original
            End If
            If dataTextBoxField.Text.Trim <> "" Then
                Return New precisionNumber(dataTextBoxField.Text)
            Else
                Return New precisionNumber("0")
            End If
        End Get
        Set(ByVal Value As precisionNumber)

            original = Value
            Dim preSign As String = ""
            ' The sign is added only when the integer part does not already start with it, so it
            ' is never doubled.
            If Not Value.isPositive AndAlso Not Str_Left(Value.integerValue, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                preSign = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
            End If
            ' The fraction is truncated, not rounded. fraction is "0" when the value has no
            ' separator, so whole numbers are shown without one.
            If Value.fraction <> "0" AndAlso numberOfDecimalPlaces <> 0 Then
                dataTextBoxField.Text = preSign & Value.integerValue & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & Str_Left(Value.fraction, numberOfDecimalPlaces)
            Else
                dataTextBoxField.Text = preSign & Value.integerValue
            End If
            ' Must come after the text assignment, because that assignment runs the TextChanged
            ' handler, which sets changed to True.
            changed = False
        End Set
    End Property
    ''' <summary>
    ''' Carries the number as its normalized string: the getter mirrors Value, and the setter parses
    ''' through precisionNumber, so "007.50" is stored as "7.5" and shown as "7.5".
    ''' </summary>
    Public Overrides Property Text() As String
        Get
            If Not changed AndAlso Not original Is Nothing Then
                Return original.Value
            End If
            If dataTextBoxField.Text.Trim <> "" Then
                Return New precisionNumber(dataTextBoxField.Text).Value
            Else
                Return "0"
            End If
        End Get
        Set(ByVal Value As String)
            ' precisionNumber turns a string with invalid characters into "0" and shows a message
            ' itself rather than throwing, so such input still reaches the display code below.
            Dim p As New precisionNumber(Value)
            original = p
            Try

                Dim preSign As String = ""
                If Not p.isPositive AndAlso Not Str_Left(p.integerValue, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                    preSign = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
                End If
                If p.fraction <> "0" AndAlso numberOfDecimalPlaces <> 0 Then
                    dataTextBoxField.Text = preSign & p.integerValue & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & Str_Left(p.fraction, numberOfDecimalPlaces)
                Else
                    dataTextBoxField.Text = preSign & p.integerValue
                End If
                changed = False
            Catch ex As Exception
                Debugger.errorOut("NumberBox.Text", ex)
            End Try

        End Set
    End Property

    ''' <summary>
    ''' Keeps the control exactly as tall as the inner text box and stretches the box to the
    ''' control's size, so only the width can really change.
    ''' </summary>
    Private Sub NumberBox_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Height = dataTextBoxField.Height
            dataTextBoxField.Size = Size
        Catch ex As Exception
            Debugger.errorOut("NumberBox:NumberBox_Resize", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Filters every edit. Text IsNumeric accepts is kept, as a whole number when
    ''' numberOfDecimalPlaces is 0, and a negative sign typed after such text is dropped; a negative
    ''' number is not kept when positiveNumbersOnly is set. Other text is kept only when it is a
    ''' negative sign, alone or before a number, and negatives are allowed;
    ''' otherwise the whole box is cleared, not just the last keystroke.
    ''' </summary>
    Private Sub dataTextBoxField_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            ' Set first so Value and Text read the edited text instead of original, even when the
            ' handler exits early below.
            changed = True
            ' A lone decimal separator fails IsNumeric and would be cleared, so it is left as the
            ' start of a fraction; this exit raises no ValueChanged.
            If dataTextBoxField.Text = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator AndAlso numberOfDecimalPlaces <> 0 Then
                Exit Sub
            End If
            ' Group separators are removed only from this working copy; the box keeps them unless
            ' a branch below rewrites it.
            Dim s As String = dataTextBoxField.Text.Replace(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator, "")

            Dim negSign As String = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
            ' Typing "-" after "12" gives "12-", whose text before the last character is numeric.
            Dim trailingSign As Boolean = s.Length > 1 AndAlso Str_Right(s, 1) = negSign AndAlso IsNumeric(Str_Left(s, s.Length - 1))
            Dim negativeRefused As Boolean = positiveNumbersOnly AndAlso Str_Left(s.Trim, 1) = negSign
            If (IsNumeric(s) OrElse trailingSign) AndAlso Not negativeRefused Then
                If trailingSign Then
                    ' Assigning Text runs this handler again at once with "12", and that run
                    ' raises ValueChanged, so this one exits without raising it.
                    dataTextBoxField.Text = Str_Left(s, s.Length - 1)
                    Exit Sub
                End If
                If numberOfDecimalPlaces = 0 AndAlso s.Trim <> "" Then
                    ' Truncates toward zero, so "12.7" becomes "12" and "-3.9" becomes "-3"; a
                    ' value outside Integer's range makes CInt throw, which is reported through
                    ' Debugger.errorOut.
                    dataTextBoxField.Text = System.Convert.ToString(CInt(System.Math.Truncate(Double.Parse(s))))
                End If
            Else
                ' When positiveNumbersOnly is set, a negative number or text that fails to parse is
                ' cleared instead of kept as the start of a negative number.
                If Not positiveNumbersOnly Then
                    If Str_Left(s, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                        ' Keeps a lone sign as the start of a negative number, and also a sign
                        ' followed by text that parses on its own.
                        If s.Length = 1 OrElse IsNumeric(Str_Right(s, s.Length - 1)) Then
                            If numberOfDecimalPlaces = 0 Then
                                Dim tmpTrim As String = Str_Right(s, s.Length - 1)
                                ' A lone negative sign is left as typed when no decimals are allowed.
                                If tmpTrim.Trim <> "" Then
                                    ' Integer.Parse rebuilds the digits after the sign, so "- 7"
                                    ' becomes "-7".
                                    dataTextBoxField.Text = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign & CStr(Integer.Parse(tmpTrim))
                                End If
                            End If
                        Else
                            ' A sign followed by text that does not parse empties the whole box.
                            dataTextBoxField.Text = ""
                        End If
                    Else
                        dataTextBoxField.Text = ""
                    End If
                Else
                    dataTextBoxField.Text = ""
                End If
            End If

            ' sender is the inner text box, not the NumberBox. The event also fires when Value or
            ' Text assign the box.
            RaiseEvent ValueChanged(sender, e)
        Catch ex As Exception
            Debugger.errorOut("NumberBox:dataTextBoxField_TextChanged", ex)
        End Try
    End Sub

End Class
''' <summary>
''' Holds a decimal number as a culture-formatted string, so digits are never lost to floating
''' point; the constructor sends every instance through the Value setter.
''' </summary>
Public Class precisionNumber

    ''' <summary>
    ''' After the setter: number group separators removed, no leading zeros, no trailing fraction
    ''' zeros or trailing separator, and zero stored as "0".
    ''' </summary>
    Private mAccurateNumber As String

    ''' <summary>
    ''' Strict comparison: signs first, then integer digit count, which holds because Value drops
    ''' leading zeros (a lone "0" counts as none, like ".5"), then digits left to right with a
    ''' missing fraction digit counting as zero. When both are negative, more integer digits or a
    ''' larger digit means smaller. Equal values give False.
    ''' </summary>
    Public Function greaterThan(ByVal n As precisionNumber) As Boolean
        ' Counts integer digits after dropping leading zeros from the unsigned text. The decimal
        ' separator must be one character, because CChar keeps only the first.
        Dim nIntLength As Integer = n.uValue.Split(CChar(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator))(0).TrimStart("0"c).Length
        Dim intLength As Integer = uValue.Split(CChar(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator))(0).TrimStart("0"c).Length
        If Me.isPositive AndAlso Not n.isPositive Then
            Return True
        ElseIf n.isPositive AndAlso Not Me.isPositive Then
            Return False
        ElseIf nIntLength < intLength Then
            If Me.isPositive Then
                Return True
            Else
                Return False
            End If
        ElseIf nIntLength > intLength Then
            If Me.isPositive Then
                Return False
            Else
                Return True
            End If
        Else
            Dim i As Integer
            Dim v2 As Byte
            Dim v1 As Byte
            ' For 12.5 against 12.45, both have two integer digits, and positions 1 and 2 match.
            ' Position 3, the separator, is skipped, and at position 4 the digits 5 and 4 decide,
            ' so 12.5 greaterThan 12.45 is True.
            For i = 1 To Math.Max(n.uValue.Length, uValue.Length)
                ' Integer parts are equally long: skip the separator, a missing fraction digit counts as zero.
                If i = nIntLength + 1 Then Continue For
                ' PadRight makes a shorter string read "0" past its end.
                v1 = CByte(n.uValue.PadRight(i, "0"c).Substring(i - 1, 1))
                v2 = CByte(uValue.PadRight(i, "0"c).Substring(i - 1, 1))
                If v2 > v1 Then
                    If Me.isPositive Then
                        Return True
                    Else
                        Return False
                    End If
                ElseIf v2 < v1 Then
                    If Me.isPositive Then
                        Return False
                    Else
                        Return True
                    End If
                End If
            Next
        End If
        Return False
    End Function
    ''' <summary>
    ''' Value without its leading negative sign; "-.5" gives ".5".
    ''' </summary>
    Public ReadOnly Property uValue() As String
        Get
            If Not Me.isPositive Then
                Return Str_Right(Value, Value.Length - 1)
            Else
                Return Value
            End If
        End Get
    End Property

    ''' <summary>
    ''' The one place input is normalized; with comma grouping and a period separator, "1,200.500"
    ''' becomes "1200.5", "007" becomes "7", "-0.50" becomes "-.5" and "0.0" becomes "0".
    ''' </summary>
    Public Property Value() As String
        Get
            Return mAccurateNumber
        End Get
        Set(ByVal Value As String)
            Value = Value.Trim
            Value = Value.Replace(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator, "")
            ' Only the exact text "0" skips normalization; "00" and "0.0" go through it.
            If Not Value = "0" Then
                'remove traling zeros
                If Value.IndexOf(System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator) >= 0 Then
                    While Str_Right(Value, 1) = "0"
                        Value = Str_Left(Value, Value.Length - 1)
                    End While
                End If
                'remove leading zeros
                While Str_Left(Value, 1) = "0"
                    Value = Str_Right(Value, Value.Length - 1)
                End While
                'handle negative numbers
                While Str_Left(Value, 1) = System.Globalization.NumberFormatInfo.CurrentInfo.NegativeSign AndAlso Value.Length > 1 AndAlso Value.Substring(1, 1) = "0"
                    Value = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign & Str_Right(Value, Value.Length - 2)
                End While
                'handle trailing decimal
                If Str_Right(Value, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator Then
                    Value = Str_Left(Value, Value.Length - 1)
                End If

                ' Inputs such as "-0" or "0." shrink to a lone sign or to nothing, and both are
                ' stored as "0".
                If Value = System.Globalization.NumberFormatInfo.CurrentInfo.NegativeSign OrElse Value = "" Then
                    Value = "0"
                End If
                'enforce types of characters
                Dim sIndex As Integer
                ' The character check starts after a leading sign, so that sign is allowed once.
                If Str_Left(Value, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                    sIndex = 2
                Else
                    sIndex = 1
                End If
                Dim decimalPointFound As Boolean = False
                Dim p As String
                While sIndex <= Value.Length
                    p = Value.Substring(sIndex - 1, 1)
                    ' Each character must parse on its own (a digit) or be the currency group
                    ' separator. A second decimal separator, a second negative sign or any other
                    ' character shows a message box and stores "0" rather than throwing.
                    If Not IsNumeric(p) AndAlso Not p = System.Globalization.NumberFormatInfo.CurrentInfo.CurrencyGroupSeparator Then
                        If p = System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator Then
                            If decimalPointFound Then
                                MessageBox.Show("A number cannot have more than one '" & System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator & "'." & vbLf & "Value not set(precisionNumber:Value)")
                                Value = "0"
                                Exit While
                            Else
                                decimalPointFound = True
                            End If
                        Else
                            If p = System.Globalization.NumberFormatInfo.CurrentInfo.NegativeSign Then
                                MessageBox.Show("A number can not have more than one negative sign." & vbLf & "Value not set(precisionNumber:Value)")
                                Value = "0"
                                Exit While
                            Else
                                MessageBox.Show("A number can not have a " & p & " in it." & vbLf & "Value not set(precisionNumber:Value)")
                                Value = "0"
                                Exit While
                            End If
                        End If
                    End If
                    sIndex += 1
                End While
            End If



            mAccurateNumber = Value
        End Set
    End Property

    ''' <summary>
    ''' Blank counts as numeric; here it only judges single characters for the Value setter, using
    ''' Double.Parse with its default culture styles.
    ''' </summary>
    Private Function IsNumeric(ByVal s As String) As Boolean
        Dim d As Double
        Try
            If s.Trim = "" Then Return True
            d = Double.Parse(s)
        Catch
            Return False
        End Try
        Return True
    End Function


    ''' <summary>
    ''' Same behaviour as NumberBox's helpers of the same names.
    ''' </summary>
    Private Function Str_Left(ByVal host As String, ByVal length As Integer) As String

        If host.Length > length Then
            Return host.Substring(0, length)
        Else
            Return host
        End If

    End Function
    Private Function Str_Right(ByVal host As String, ByVal index As Integer) As String

        If host.Length - index > 0 Then
            Return host.Substring(host.Length - index)
        Else
            Return host
        End If

    End Function
    ''' <summary>
    ''' An ordinary instance method, called as a.op_Add(b). It strips the signs, lines up the
    ''' fractions, adds the digits as signed whole numbers, then puts the separator back.
    ''' </summary>
    Public Shadows Function op_Add(ByVal pn As precisionNumber) As precisionNumber
        Dim n1, n2, n1f, n2f As String
        Dim n1prefix As String = ""
        Dim n2prefix As String = ""
        n1 = integerValue
        n1f = fraction
        If Not isPositive() Then
            n1prefix = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
            If Str_Left(n1f, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                n1f = Str_Right(n1f, n1f.Length - 1)
            End If
            If Str_Left(n1, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                n1 = Str_Right(n1, n1.Length - 1)
            End If

        End If
        n2 = pn.integerValue
        n2f = pn.fraction

        If Not pn.isPositive() Then
            n2prefix = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
            If Str_Left(n2f, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                n2f = Str_Right(n2f, n2f.Length - 1)
            End If
            If Str_Left(n2, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                n2 = Str_Right(n2, n2.Length - 1)
            End If
        End If

        Dim i As Integer
        ' A whole number reports fraction "0" and so counts as one fraction digit: 12 + 3 becomes
        ' "120" + "30" = "150", then "15.0", normalized to "15".
        Dim flDif As Integer = pn.fraction.Length - fraction.Length
        Dim fPointLoc As Integer
        Dim n3, n4 As String
        If flDif >= 0 Then
            fPointLoc = n2f.Length
            n3 = n2prefix & n2 & n2f
            n4 = n1prefix & n1 & n1f
        Else
            fPointLoc = n1f.Length
            n3 = n1prefix & n1 & n1f
            n4 = n2prefix & n2 & n2f
        End If

        ' Zeros pad the operand with the shorter fraction. For 1.25 + 3 this gives "300" and
        ' "125", which sum to "425" and are read as "4.25".
        For i = 0 To System.Math.Abs(flDif) - 1
            n4 &= "0"
        Next

        Dim n5 As String = Me.sumWholeNumbers(n4, n3)
        ' The separator goes fPointLoc digits from the right, and a leading sign in the sum stays
        ' in front.
        n5 = Str_Left(n5, n5.Length - fPointLoc) & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & Str_Right(n5, fPointLoc)
        Return New precisionNumber(n5)
    End Function
    ''' <summary>
    ''' Multiplies by repeated addition: Me's digits, with the separator removed, count how many
    ''' times pn's digits are added, and the separator is placed afterwards. For 1.5 × 2, 2 is added
    ''' 14 times to 2, giving 30 with one fraction digit, so "3.0", stored as "3". The result is
    ''' negative when exactly one operand is negative.
    ''' </summary>
    Public Shadows Function op_Multiply(ByVal pn As precisionNumber) As precisionNumber
        Dim n1 As String = integerValue
        Dim n1f As String = fraction
        Dim n2, n2f As String
        If Not isPositive() Then
            If Str_Left(n1f, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                n1f = Str_Right(n1f, n1f.Length - 1)
            End If
            If Str_Left(n1, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                n1 = Str_Right(n1, n1.Length - 1)
            End If
        End If
        n2 = pn.integerValue
        n2f = pn.fraction

        If Not pn.isPositive Then
            If Str_Left(n2f, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                n2f = Str_Right(n2f, n2f.Length - 1)
            End If
            If Str_Left(n2, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                n2 = Str_Right(n2, n2.Length - 1)
            End If
        End If

        Dim n1Pd As precisionNumber
        Dim n2Pd, total As precisionNumber

        ' Counts the fraction digits of both operands, less one for each operand whose fraction is
        ' the "0" reported for a whole number.
        Dim fractionsizedif As Integer = n2f.Length + n1f.Length
        If n1f <> "0" Then
            n1Pd = New precisionNumber(n1 & n1f)
        Else
            n1Pd = New precisionNumber(n1)
            fractionsizedif -= 1
        End If

        If n2f <> "0" Then
            n2Pd = New precisionNumber(n2 & n2f)
            total = New precisionNumber(n2 & n2f)
        Else
            n2Pd = New precisionNumber(n2)
            total = New precisionNumber(n2)
            fractionsizedif -= 1
        End If

        If n1Pd.integerValue = "0" Then Return New precisionNumber("0")
        ' Runs one fewer time than Me's digits read as a whole number, so 12.5 × x makes 124
        ' additions.
        While n1Pd.integerValue <> "1"
            total = total.op_Add(n2Pd)
            n1Pd = n1Pd.op_Add(New precisionNumber("-1"))
        End While

        ' PadLeft gives room for the separator: 0.1 × 0.1 makes 1 × 1 = "1" with 2 fraction
        ' digits, padded to "01", which gives ".01".
        Dim totalDigits As String = total.Value.PadLeft(fractionsizedif, "0"c)
        If (pn.isPositive AndAlso Not Me.isPositive) OrElse (Not pn.isPositive And Me.isPositive) Then
            Return New precisionNumber(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign & Str_Left(totalDigits, totalDigits.Length - fractionsizedif) & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & Str_Right(totalDigits, fractionsizedif))

        Else
            Return New precisionNumber(Str_Left(totalDigits, totalDigits.Length - fractionsizedif) & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & Str_Right(totalDigits, fractionsizedif))

        End If
    End Function

    ''' <summary>
    ''' Adds two signed whole-number digit strings. The result takes the sign of the larger
    ''' magnitude, and when magnitudes are equal n2 is treated as the larger.
    ''' </summary>
    Private Function sumWholeNumbers(ByVal n1 As String, ByVal n2 As String) As String
        'turn the two number strings into pieces for addition
        Dim u1 As String 'holder for unsigned first number
        Dim uint2 As String 'holder for the unsigned integer of thiw string

        If Str_Left(n1, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
            u1 = Str_Right(n1, n1.Length - 1)
        Else
            u1 = n1
        End If
        If Str_Left(n2, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
            uint2 = Str_Right(n2, n2.Length - 1)
        Else
            uint2 = n2
        End If

        Dim un1 As New precisionNumber(u1)
        Dim un2 As New precisionNumber(uint2)
        Dim sum As String = ""
        Dim sign1 As String = ""
        Dim sign2 As String = ""
        Dim strBig As String = ""
        Dim strSmall As String = ""
        Dim i As Integer
        Dim bigNumberLength As Integer
        Dim smallNumberLength As Integer

        ' For 52 + -17, 52 is larger and the signs differ. 2 - 7 borrows to give 5, then 5 - 1 - 1
        ' gives 3, so the result is "35".
        If un1.greaterThan(un2) Then
            strBig = n1
            strSmall = n2
        Else
            strBig = n2
            strSmall = n1
        End If
        If Str_Left(strBig, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then

            bigNumberLength = strBig.Length - 1
            strBig = Str_Right(strBig, bigNumberLength)
            sign1 = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
        Else
            bigNumberLength = strBig.Length
        End If

        If Str_Left(strSmall, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
            smallNumberLength = strSmall.Length - 1
            strSmall = Str_Right(strSmall, smallNumberLength)
            sign2 = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
        Else
            smallNumberLength = strSmall.Length
        End If
        Dim same As Boolean = False
        Dim carry As Boolean = False
        Dim borrow As Boolean = False
        If sign1 = sign2 Then same = True
        Dim bigDigit, smallDigit As Integer
        Dim smallIndex As Integer
        smallIndex = smallNumberLength + 1
        ' Works right to left over the larger magnitude's digits while smallIndex walks the smaller one in
        ' step, reading 0 once it runs out. carry carries 1 when the signs match and borrow
        ' borrows 1 when they differ. Example 58 + 67: 8+7=15 writes 5 and carries, 5+1+6=12
        ' writes 2 and carries, giving "125".
        For i = bigNumberLength To 1 Step -1
            smallIndex -= 1

            If strBig.Substring(i - 1, 1) = "" Then
                bigDigit = 0
            Else
                bigDigit = CByte(strBig.Substring(i - 1, 1))
            End If
            If smallIndex < 1 Then
                smallDigit = 0
            Else
                If strSmall.Substring(smallIndex - 1, 1) = "" Then
                    smallDigit = 0
                Else
                    smallDigit = CByte(strSmall.Substring(smallIndex - 1, 1))
                End If
            End If
            'deal with resume from borrow flag
            If borrow Then
                'just got to the 9 
                If bigDigit = 0 Then
                    ' A 0 cannot pay the borrow, so it becomes 9 and borrow stays set for the next
                    ' digit to the left.
                    bigDigit = 9
                Else
                    bigDigit = bigDigit - 1
                    borrow = False
                End If
            End If
            'deal with send from current flag
            If carry Then
                bigDigit = bigDigit + 1
                carry = False
            End If
            If same Then
                If bigDigit + smallDigit > 9 Then
                    sum = Str_Right(System.Convert.ToString(bigDigit + smallDigit), 1) & sum
                    carry = True
                Else
                    sum = CStr(bigDigit + smallDigit) & sum
                End If
            Else
                If smallDigit <= bigDigit Then
                    sum = CStr(bigDigit - smallDigit) & sum
                Else
                    sum = CStr(10 + bigDigit - smallDigit) & sum
                    borrow = True
                End If
            End If
        Next i
        ' Leading zeros stay (100 + -99 gives "001"); callers wrap the result in a
        ' precisionNumber, whose setter strips them.
        If carry Then sum = "1" & sum
        Return sign1 + sum
    End Function
    ''' <summary>
    ''' Text before the separator, sign included: "" for ".5" and "-" for "-.5".
    ''' </summary>
    Public ReadOnly Property integerValue() As String
        Get
            If mAccurateNumber.IndexOf(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator) >= 0 Then
                Return mAccurateNumber.Split(CChar(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator))(0)
            Else
                Return mAccurateNumber
            End If
        End Get
    End Property

    ''' <summary>
    ''' Digits after the separator, or "0" when there is none; NumberBox and the arithmetic both
    ''' test for that "0" to spot a whole number.
    ''' </summary>
    Public ReadOnly Property fraction() As String
        Get
            If mAccurateNumber.IndexOf(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator) >= 0 Then
                Return mAccurateNumber.Split(CChar(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator))(1)
            Else
                Return "0"
            End If
        End Get
    End Property


    ''' <summary>
    ''' All input goes through the Value setter, so every instance holds normalized text.
    ''' </summary>
    Public Sub New(ByVal accurateNumber As String)
        Value = accurateNumber
    End Sub
    ''' <summary>
    ''' Zero counts as positive. An empty stored string is first replaced with "0".
    ''' </summary>
    Public Function isPositive() As Boolean
        If Me.mAccurateNumber.Length = 0 Then
            Me.mAccurateNumber = "0"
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

End Class
''' <summary>
''' Uses 72 points per inch, 28.34646 points per cm (72 / 2.54), and 75 display units per 72 points.
''' </summary>
Public Class UnitConverter

    ''' <summary>
    ''' Short labels for the three units; any other value gives "".
    ''' </summary>
    Public Shared Function UnitsName(ByVal units As supportedUnits) As String
        Select Case units
            Case supportedUnits.inch
                Return "inch"
            Case supportedUnits.cm
                Return "cm"
            Case supportedUnits.display
                Return "disp"
            Case Else
                Return ""
        End Select
    End Function
    Public Const CMtoPoints_ConversionFactor As Single = 28.34646F
    ''' <summary>
    ''' 144 points gives 2 inches or 150 display units. An unsupported unit shows a message and
    ''' returns 0.
    ''' </summary>
    Public Shared Function PointsToUnits(ByVal value As Single, ByVal units As supportedUnits) As Single
        Try
            Select Case units
                Case supportedUnits.inch
                    Return value / 72.0F
                Case supportedUnits.cm

                    Return value / CMtoPoints_ConversionFactor
                Case supportedUnits.display
                    Return value * 75.0F / 72.0F
                Case Else
                    MessageBox.Show("Units Error - unsupported units type")
                    Return 0
            End Select
        Catch ex As Exception
            Debugger.errorOut("UnitConverter:PointsToUnits", ex)
            Return 0
        End Try
    End Function
    'conversion factor from cm to points, change this constant to different values to account for reduced or magnified printer output.
    'module for converting different types of units of measurement
    Public Shared Function UnitsToPoints(ByVal value As Single, ByVal units As supportedUnits) As Single
        Try
            Select Case units

                Case supportedUnits.inch
                    Return value * 72.0F
                Case supportedUnits.cm
                    Return value * CMtoPoints_ConversionFactor
                Case supportedUnits.display
                    Return value * 72.0F / 75.0F
                Case Else
                    MessageBox.Show("Units Error - unsupported units type")
                    Return 0
            End Select
        Catch ex As Exception

            Debugger.errorOut("UnitConverter:UnitsToPoints", ex)
            Return 0
        End Try
    End Function
End Class
Public Class Debugger


    ''' <summary>
    ''' Writes PropertyPageError.txt in the startup folder, replacing any earlier file, then shows a
    ''' message box. If ex has no stack trace, the first Try fails and msg keeps only headerMesg.
    ''' Any failure while writing the file or reading TargetSite falls back to the second message
    ''' box.
    ''' </summary>
    Public Shared Sub errorOut(ByVal headerMesg As String, ByVal ex As Exception)
        Dim stackTrace As String = ""
        Dim msg As String = ""
        Try
            If Not ex Is Nothing Then
                stackTrace = ex.StackTrace.ToString
                msg = ex.Source & " - " & ex.Message & " " & System.Convert.ToString(ex.InnerException)
            End If
        Catch
            msg = headerMesg
        End Try
        Dim tw As System.IO.StreamWriter
        Try
            tw = System.IO.File.CreateText(Application.StartupPath & "\PropertyPageError.txt")
            tw.WriteLine(headerMesg & ex.TargetSite.ToString)
            tw.WriteLine("-------------------------------------------------------------")
            tw.WriteLine(msg)
            tw.WriteLine(stackTrace)
            tw.WriteLine("-------------------------------------------------------------")
            tw.Close()
            MessageBox.Show(headerMesg & " unhandled error in (" & ex.TargetSite.ToString & ")" & vbLf & msg, "ERROR - " & headerMesg)
        Catch tooLateEx As Exception
            MessageBox.Show("Error reporting error: " & msg & vbLf & "in" & tooLateEx.Source & " - " & tooLateEx.Message & vbLf & tooLateEx.StackTrace.ToString)
        End Try

    End Sub
End Class


End Namespace
