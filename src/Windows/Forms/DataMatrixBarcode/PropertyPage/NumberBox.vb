' Provides a numeric text box that checks and rewrites its text on every edit and exchanges its
' value as a precisionNumber. Setting Value or Text formats the number into the inner text box and
' keeps the number that was set. Reading either returns that kept number until the user edits the
' text; after that the current text is parsed instead. The changed flag, set by the TextChanged
' handler and cleared by the setters, picks between the two. Edits are filtered by the current
' culture's signs and separators, numberOfDecimalPlaces and positiveNumbersOnly.
Namespace Windows.Forms.DataMatrixBarcode.PropertyPage
<System.ComponentModel.ToolboxItem(False)> _
Public Class NumberBox
    Inherits System.Windows.Forms.UserControl
    Public Event ValueChanged(ByVal sender As Object, ByVal e As EventArgs)

    Private mpositiveNumbersOnly As Boolean
    ''' <summary>
    ''' Returns at most the first index characters; a shorter string comes back whole instead of
    ''' throwing, so Str_Left("7", 3) gives "7".
    ''' </summary>
    Private Function Str_Left(ByVal host As String, ByVal index As Integer) As String
        If host.Length > index Then
            Return host.Substring(0, index)
        Else
            Return host
        End If
    End Function
    ''' <summary>
    ''' Returns the last length characters, or the whole string when length reaches its length; a
    ''' zero length on a non-empty string gives an empty string.
    ''' </summary>
    Private Function Str_Right(ByVal host As String, ByVal length As Integer) As String
        If host.Length - length > 0 Then
            Return host.Substring(host.Length - length)
        Else
            Return host
        End If
    End Function
    ''' <summary>
    ''' Blank text counts as numeric so the box may be cleared, and text holding the culture's
    ''' positive sign is rejected. Exponents are refused while group separators are allowed, so
    ''' "1e5" fails.
    ''' </summary>
    Private Function IsNumeric(ByVal s As String) As Boolean
        Try
            If s.Trim = "" Then
                Return True
            End If
            If System.Globalization.CultureInfo.CurrentCulture.NumberFormat.PositiveSign <> "" AndAlso s.IndexOf(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.PositiveSign) >= 0 Then Return False
            Dim d2 As Double = Double.Parse(s, (System.Globalization.NumberStyles.Float And Not System.Globalization.NumberStyles.AllowExponent) Or System.Globalization.NumberStyles.AllowThousands)
        Catch
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Defaults to three places; zero limits the box to whole numbers.
    ''' </summary>
    Private _numberOfDecimalPlaces As Integer = 3
    Public Sub New()
        Try
            Me.InitializeComponent()
            AddHandler Me.Resize, AddressOf NumberBox_Resize
            AddHandler dataTextBoxField.TextChanged, AddressOf dataTextBoxField_TextChanged
        Catch ex As Exception
            Debugger.errorOut("NumberBox:New", ex)
        End Try
    End Sub

    ''' <summary>
    ''' gets/sets the (max) number of decimal places to display..
    ''' </summary>
    ''' <value>integer representing the number of decimal places</value>
    ''' <returns>integer representing the number of decimal places</returns>
    Public Property numberOfDecimalPlaces() As Integer
        Get
            Return _numberOfDecimalPlaces
        End Get
        Set(ByVal Value As Integer)
            _numberOfDecimalPlaces = Value
        End Set
    End Property


    ''' <summary>
    ''' gets/sets a boolean that determines if only positive numbers are accepted/
    ''' </summary>
    ''' <value>Boolean determining whether positive numbers are accepted.  true=only positive numbers accepted, false=positive 
    ''' and negative numbers accepted (-1 is not equal to 1).</value>
    ''' <returns>boolean representing whether or not only positive numbers can be displayed/entered in the number box.</returns>
    Public Property positiveNumbersOnly() As Boolean
        Get
            Return mpositiveNumbersOnly
        End Get
        Set(ByVal value As Boolean)
            ' When True, a negative number, or a lone negative sign, is cleared.
            mpositiveNumbersOnly = value
        End Set
    End Property

    ''' <summary>
    ''' original keeps the last number set through Value or Text at full precision, even where the
    ''' box shows it truncated; changed is True once the text has been edited since then.
    ''' </summary>
    Dim original As precisionNumber
    Dim changed As Boolean
    Public Property Value() As precisionNumber
        Get
            ' Before any value is set, or after an edit, the number is read from the text, and
            ' blank text gives zero.
            If changed = True OrElse original Is Nothing Then
                If dataTextBoxField.Text.Trim() <> "" Then
                    Return New precisionNumber(dataTextBoxField.Text)
                Else
                    Return New precisionNumber("0")
                End If
            Else
                Return original
            End If
        End Get
        Set(ByVal Value As precisionNumber)
            original = Value
            Dim preString As String = ""
            ' The sign is prepended only if integerValue doesn't already begin with it.
            If Value.isPositive = False AndAlso Not Str_Left(Value.integerValue, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                preString = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
            End If

            ' The fraction is cut, not rounded, to numberOfDecimalPlaces digits: 1.23456 with
            ' three places shows as 1.234, and a fraction of "0" shows the integer part alone.
            If Value.fraction <> "0" AndAlso numberOfDecimalPlaces <> 0 Then
                dataTextBoxField.Text = preString & Value.integerValue & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & Str_Left(Value.fraction, numberOfDecimalPlaces)
            Else
                dataTextBoxField.Text = preString & Value.integerValue
            End If
            ' Assigning the text above raises TextChanged, which sets changed; clearing it
            ' afterwards makes the getter return original rather than the possibly truncated text.
            changed = False
        End Set
    End Property

    Public Overrides Property Text() As String
        Get
            If changed = True OrElse original Is Nothing Then
                If dataTextBoxField.Text.Trim() <> "" Then
                    ' Returns the normalised string of the typed number, so "0012.50" reads as
                    ' "12.5".
                    Return New precisionNumber(dataTextBoxField.Text).Value
                Else
                    Return "0"
                End If
            Else
                Return original.Value
            End If
        End Get
        Set(ByVal Value As String)
            Dim mValue As precisionNumber = New precisionNumber(Value)
            original = mValue
            Try
                Dim preString As String = ""
                If mValue.isPositive = False AndAlso Not Str_Left(mValue.integerValue, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                    preString = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
                End If


                If mValue.fraction <> "0" AndAlso Me.numberOfDecimalPlaces <> 0 Then
                    dataTextBoxField.Text = preString & mValue.integerValue & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & Str_Left(mValue.fraction, Me.numberOfDecimalPlaces)
                Else
                    dataTextBoxField.Text = preString & mValue.integerValue
                End If
                changed = False
            Catch ex As Exception
                Debugger.errorOut("NumberBox.Text", ex)
            End Try
        End Set
    End Property

    Private Sub NumberBox_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The control's height follows the inner text box, which is then stretched to fill the
            ' control.
            Me.Height = Me.dataTextBoxField.Height
            Me.dataTextBoxField.Size = Me.Size
        Catch ex As Exception
            Debugger.errorOut("NumberBox:NumberBox_Resize", ex)
        End Try
    End Sub

    Private Sub dataTextBoxField_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            changed = True
            ' A lone decimal separator is left for the user to continue typing, and ValueChanged
            ' is not raised for it.
            If dataTextBoxField.Text = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator AndAlso Not (Me.numberOfDecimalPlaces = 0) Then
                Exit Sub
            End If
            Dim newString As String
            ' Group separators are dropped only for the checks below; the box keeps them unless
            ' the text is rewritten.
            newString = dataTextBoxField.Text.Replace(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator, "")

            Dim negSign As String = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
            ' A sign typed after a number, as in "12-", is removed, and the rewrite re-enters this
            ' handler with "12".
            Dim trailingSign As Boolean = newString.Length > 1 AndAlso Str_Right(newString, 1) = negSign AndAlso IsNumeric(Str_Left(newString, newString.Length - 1))
            Dim negativeRefused As Boolean = Me.positiveNumbersOnly AndAlso Str_Left(newString.Trim, 1) = negSign
            If (IsNumeric(newString) OrElse trailingSign) AndAlso Not negativeRefused Then
                If trailingSign Then
                    dataTextBoxField.Text = Str_Left(newString, (newString.Length - 1))
                    ' The nested call for the rewritten text raises ValueChanged, so this call
                    ' leaves before raising it.
                    Exit Sub
                End If
                ' With no decimals allowed, the text is rewritten as a plain integer: "007"
                ' becomes "7", while "1.5" or a value beyond the Int32 range fails TryParse and
                ' clears the box.
                If Me.numberOfDecimalPlaces = 0 AndAlso newString.Trim <> "" Then
                    Dim n As Integer
                    If Int32.TryParse(newString, n) Then
                        dataTextBoxField.Text = Convert.ToString(n)
                    Else
                        dataTextBoxField.Text = ""
                    End If
                End If
            Else
                ' Non-numeric text survives only when it starts with a negative sign followed by
                ' nothing or by a number; all other text is cleared, and all of it when
                ' positiveNumbersOnly is set.
                If Not Me.positiveNumbersOnly Then
                    If Str_Left(newString, 1) = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                        If newString.Length = 1 OrElse IsNumeric(Str_Right(newString, (newString.Length - 1))) Then

                            If Me.numberOfDecimalPlaces = 0 Then
                                Dim s As String = Str_Right(newString, (newString.Length - 1))
                                ' With no decimals allowed, a lone sign is kept as typed.
                                If s.Trim <> "" Then
                                    ' The digits after the sign are reparsed as an integer, so
                                    ' leading zeros are dropped.
                                    dataTextBoxField.Text = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign & Convert.ToString(Int32.Parse(s))
                                End If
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
            ' Each rewrite of the text above re-enters this handler, so ValueChanged can be raised
            ' by that nested call as well as here.
            RaiseEvent ValueChanged(sender, e)
        Catch ex As Exception
            Debugger.errorOut("NumberBox:dataTextBoxField_TextChanged", ex)
        End Try
    End Sub

End Class
End Namespace
