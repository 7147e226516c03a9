' A numeric entry control wrapping a text box. Every edit passes through the TextChanged handler,
' which strips group separators, then keeps, trims or clears the text by the sign rules and
' decimal places, and raises ValueChanged. The Value and Text setters write a formatted
' precisionNumber into the box and remember it as the original. Until the user edits, the getters
' return that original rather than re-parsing the text. Because the handler assigns the inner text
' itself, its corrections re-enter it before the outer call finishes.
Imports System.ComponentModel

Namespace Windows.Forms.Databar_Barcode.PropertyPage
<ToolboxItem(False)> Partial Public Class NumberBox

    Public Event ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Returns the first index characters, or the whole string when it is no longer than that.
    ''' </summary>
    Private Function Str_Left(ByVal host As String, ByVal index As Integer) As String
        If host.Length > index Then
            Return host.Substring(0, index)
        Else
            Return host
        End If
    End Function
    ''' <summary>
    ''' Returns the last length characters, or the whole string when it is no longer than that.
    ''' </summary>
    Private Function Str_Right(ByVal host As String, ByVal length As Integer) As String
        If host.Length - length > 0 Then
            Return host.Substring(host.Length - length)
        Else
            Return host
        End If
    End Function
    ''' <summary>
    ''' Blank text counts as numeric, so a cleared box is accepted. Any positive sign is refused. A
    ''' leading negative sign, a decimal separator, group separators and surrounding spaces parse,
    ''' but exponents do not, so "1e5" is rejected.
    ''' </summary>
    Private Function IsNumeric(ByVal s As String) As Boolean
        Try
            If s.Trim = "" Then Return True
            If Globalization.CultureInfo.CurrentCulture.NumberFormat.PositiveSign <> "" AndAlso s.IndexOf(Globalization.CultureInfo.CurrentCulture.NumberFormat.PositiveSign) >= 0 Then Return False
            Double.Parse(s, (Globalization.NumberStyles.Float And Not Globalization.NumberStyles.AllowExponent) Or Globalization.NumberStyles.AllowThousands)
        Catch
            Return False
        End Try
        Return True
    End Function

    Public Sub New()
        MyBase.New()

        Try
            InitializeComponent()

            AddHandler Me.Resize, New System.EventHandler(AddressOf Me.NumberBox_Resize)
            AddHandler dataTextBoxField.TextChanged, New System.EventHandler(AddressOf Me.dataTextBoxField_TextChanged)
        Catch ex As Exception
            Debugger.errorOut("NumberBox:New", ex)
        End Try

    End Sub

    Property numberOfDecimalPlaces() As Integer
        Get
            Return _numberOfDecimalPlaces
        End Get
        Set(ByVal Value As Integer)
            _numberOfDecimalPlaces = Value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to three places; zero switches the box to whole numbers only.
    ''' </summary>
    Private _numberOfDecimalPlaces As Integer = 3

    ' True if the NumberBox will only accept positive numbers (no negative numbers at all)
    Property positiveNumbersOnly() As Boolean
        Get
            Return mpositiveNumbersOnly
        End Get
        Set(ByVal Value As Boolean)
            mpositiveNumbersOnly = Value
        End Set
    End Property
    ''' <summary>
    ''' False by default, so negative entries are allowed.
    ''' </summary>
    Private mpositiveNumbersOnly As Boolean

    ' Contains the value in precisionNumber form
    Property Value() As precisionNumber
        Get
            ' While unedited, the box returns the full-precision number last assigned rather than
            ' the truncated digits it shows.
            If Not changed AndAlso original IsNot Nothing Then
                Return original
            Else
                If dataTextBoxField.Text.Trim <> "" Then
                    Return New precisionNumber(dataTextBoxField.Text)
                Else
                    Return New precisionNumber("0")
                End If
            End If
        End Get
        Set(ByVal Value As precisionNumber)
            original = Value
            Dim preString As String = ""
            ' The sign is added only when integerValue does not already begin with it.
            If Not Value.isPositive AndAlso Me.Str_Left(Value.integerValue, 1) <> Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then preString = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
            ' The fraction is cut, not rounded: 12.34567 with three places shows as 12.345. A
            ' fraction of "0" means there is none, so only the integer part shows.
            If Value.fraction <> "0" AndAlso numberOfDecimalPlaces <> 0 Then
                dataTextBoxField.Text = preString & Value.integerValue & Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & Me.Str_Left(Value.fraction, numberOfDecimalPlaces)
            Else
                dataTextBoxField.Text = preString & Value.integerValue
            End If

            ' Cleared after the assignment because setting the text fires TextChanged, which marks
            ' the box changed.
            changed = False
        End Set

    End Property
    Private original As precisionNumber
    Private changed As Boolean

    Public Overrides Property Text() As String
        'returns in the form 1000.000  (or -1000.000) when negative
        Get
            If Not changed AndAlso original IsNot Nothing Then

                ' Returns the normalized form: in an en-US culture, setting "1,000.500" gives back
                ' "1000.5".
                Return original.Value
            Else
                If dataTextBoxField.Text.Trim <> "" Then
                    Return (New precisionNumber(dataTextBoxField.Text)).Value
                Else
                    Return "0"
                End If
            End If
        End Get
        Set(ByVal Value As String)
            ' Formats the same way as the Value setter, but any failure while writing the box is
            ' reported through Debugger instead of thrown.
            Dim iPrecision As New precisionNumber(Value)
            original = iPrecision
            Try
                Dim preString As String = ""
                If Not iPrecision.isPositive AndAlso Me.Str_Left(iPrecision.integerValue, 1) <> Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then preString = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
                If iPrecision.fraction <> "0" AndAlso numberOfDecimalPlaces <> 0 Then
                    dataTextBoxField.Text = preString & iPrecision.integerValue & Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & Me.Str_Left(iPrecision.fraction, numberOfDecimalPlaces)
                Else
                    dataTextBoxField.Text = preString & iPrecision.integerValue
                End If
                changed = False
            Catch ex As Exception
                Debugger.errorOut("NumberBox.Text", ex)
            End Try
        End Set
    End Property



    Private Sub NumberBox_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Locks the control's height to the inner text box and stretches the box over the
            ' whole control.
            Me.Height = dataTextBoxField.Height
            dataTextBoxField.Size = Me.Size
        Catch ex As Exception
            Debugger.errorOut("NumberBox:NumberBox_Resize", ex)
        End Try
    End Sub

    Private Sub dataTextBoxField_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            ' Set first, so the getters stop returning the stored original once the user types.
            changed = True
            ' A lone decimal separator is left alone so the user can go on typing the fraction;
            ' ValueChanged is not raised for it.
            If dataTextBoxField.Text = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator AndAlso Me.numberOfDecimalPlaces <> 0 Then
                Exit Sub
            End If
            Dim istrNoThousands As String = dataTextBoxField.Text.Replace(Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator, "")
            Dim negSign As String = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
            ' Catches a sign typed after the digits, such as "12-", which the parse rejects; the
            ' sign is then dropped, leaving "12".
            Dim trailingSign As Boolean = istrNoThousands.Length > 1 AndAlso Me.Str_Right(istrNoThousands, 1) = negSign AndAlso IsNumeric(Me.Str_Left(istrNoThousands, istrNoThousands.Length - 1))
            Dim negativeRefused As Boolean = Me.positiveNumbersOnly AndAlso Me.Str_Left(istrNoThousands.Trim, 1) = negSign
            If (IsNumeric(istrNoThousands) OrElse trailingSign) AndAlso Not negativeRefused Then
                If trailingSign Then
                    dataTextBoxField.Text = Me.Str_Left(istrNoThousands, istrNoThousands.Length - 1)
                    ' The assignment above re-enters this handler with the corrected text, and
                    ' that call raises ValueChanged, so this one stops here.
                    Exit Sub
                End If
                ' With no decimal places, the text is rewritten through Integer.TryParse. "007"
                ' becomes "7", while "12.5" or a value beyond Integer's range clears the box.
                If numberOfDecimalPlaces = 0 AndAlso istrNoThousands.Trim <> "" Then
                    Dim n As Integer
                    If Integer.TryParse(istrNoThousands, n) Then
                        dataTextBoxField.Text = Convert.ToString(n)
                    Else
                        dataTextBoxField.Text = ""
                    End If
                End If

            Else
                ' Only text that does not parse, or a negative number when only positive numbers are
                ' allowed, reaches here, such as a lone negative sign while typing; anything else is cleared.
                If Not Me.positiveNumbersOnly Then
                    If Me.Str_Left(istrNoThousands, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                        ' A lone negative sign is kept so that a negative number can be typed;
                        ' otherwise the rest after the sign must parse.
                        If istrNoThousands.Length = 1 OrElse (IsNumeric(Me.Str_Right(istrNoThousands, istrNoThousands.Length - 1))) Then
                            ' With zero decimal places, the digits after the sign are rewritten as
                            ' an integer, and a blank remainder becomes "0".
                            If numberOfDecimalPlaces = 0 AndAlso istrNoThousands.Length > 1 Then
                                Dim i As String = Me.Str_Right(istrNoThousands, istrNoThousands.Length - 1)
                                If i.Trim = "" Then i = "0"
                                dataTextBoxField.Text = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign & Convert.ToString(Int32.Parse(i))
                            End If
                        Else
                            dataTextBoxField.Text = ""
                            'its not numerical after the negative sign
                        End If
                    Else 'not starting with a -
                        dataTextBoxField.Text = ""
                    End If
                Else 'positive numbers only - no negative numbers allowed
                    dataTextBoxField.Text = ""
                    'Not Numeric at all
                End If
            End If

            ' Raised after every kept, corrected or cleared edit, except in the lone-separator and
            ' trailing-sign cases, which exit early.
            RaiseEvent ValueChanged(sender, e)
        Catch ex As Exception
            Debugger.errorOut("NumberBox:dataTextBoxField_TextChanged", ex)
        End Try
    End Sub

End Class

End Namespace
