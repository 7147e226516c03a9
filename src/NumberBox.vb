' Provides a text box control that accepts only numbers, optionally limited to positive values and
' to whole numbers when numberOfDecimalPlaces is 0. The Value and Text setters store a
' precisionNumber as original and write a formatted copy into dataTextBoxField. The getters return
' that stored number until the user edits the text. TextChanged marks the value as changed, cleans
' up or clears input that is not numeric, and raises ValueChanged.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Globalization
Partial Public Class NumberBox

    Public Sub New()
        MyBase.New()
        On Error GoTo L0

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Exit Sub
L0: errorOut("NumberBox:New", False, True, 0, Nothing)
    End Sub

    Public Event ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    Public my_numberOfDecimalPlaces As Integer = 0
    Public Property numberOfDecimalPlaces() As Integer
        Get
            Return my_numberOfDecimalPlaces
        End Get
        Set(ByVal Value As Integer)
            my_numberOfDecimalPlaces = Value
        End Set

    End Property

    Private mpositiveNumbersOnly As Boolean
    Public Property positiveNumbersOnly() As Boolean
        Get
            Return mpositiveNumbersOnly
        End Get
        Set(ByVal Value As Boolean)
            mpositiveNumbersOnly = Value
        End Set
    End Property

    ''' <summary>
    ''' Value or Text last assigned by code, returned unchanged until the user edits the box.
    ''' </summary>
    Private original As precisionNumber
    ''' <summary>
    ''' Set by every TextChanged. Cleared only at the end of the setters.
    ''' </summary>
    Private changed As Boolean


    Public Property Value() As precisionNumber
        Get

            ' Before any edit, the stored number is returned as assigned, not re-parsed from its
            ' truncated display text. An empty box reads as zero.
            If Not changed AndAlso Not original Is Nothing Then
                Return original
            Else
                If Not Trim(dataTextBoxField.Text) = "" Then
                    Return New precisionNumber(dataTextBoxField.Text)
                Else
                    Return New precisionNumber("0")
                End If
            End If

        End Get

        Set(ByVal Value As precisionNumber)
            original = Value
            Dim negative As String = ""
            ' The culture's negative sign is added only when the integer part does not already
            ' start with it, which avoids a doubled sign.
            If Not Value.isPositive() AndAlso Not Strings.Left(Value.int, 1) = CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then negative = CultureInfo.CurrentCulture.NumberFormat.NegativeSign
            If Not Value.fraction = "0" Then
                ' The fraction is cut to numberOfDecimalPlaces, not rounded. With int "3",
                ' fraction "14159" and 2 places, the display is "3.14", using the culture's
                ' separator.
                dataTextBoxField.Text = negative & Value.int & CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & Strings.Left(Value.fraction, Me.numberOfDecimalPlaces)
            Else
                dataTextBoxField.Text = negative & Value.int
            End If
            ' Writing the text box fires TextChanged, which sets changed to True. Resetting it
            ' afterwards makes the getters return original again.
            changed = False
        End Set
    End Property

    Public Overrides Property Text() As String
        Get
            If Not changed AndAlso Not original Is Nothing Then
                Return original.Value
            Else
                If Not Trim(dataTextBoxField.Text) = "" Then
                    Return New precisionNumber(dataTextBoxField.Text).Value
                Else
                    Return "0"
                End If
            End If

        End Get
        Set(ByVal Value As String)
            Dim temp As New precisionNumber(Value)
            original = temp
            Dim negative As String = ""
            If Not temp.isPositive() AndAlso Not Strings.Left(temp.int, 1) = CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then negative = CultureInfo.CurrentCulture.NumberFormat.NegativeSign
            If Not temp.fraction = "0" Then
                dataTextBoxField.Text = negative & temp.int & CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & Strings.Left(temp.fraction, Me.numberOfDecimalPlaces)
            Else
                dataTextBoxField.Text = negative & temp.int
            End If
            changed = False
        End Set
    End Property

    Private Sub NumberBox_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        On Error GoTo L0

        ' The control's height is pinned to the text box's height, and the text box fills the
        ' control.
        Me.Height = dataTextBoxField.Height
        dataTextBoxField.Size = Me.Size
        Exit Sub
L0: errorOut("NumberBox:NumberBox_Resize", False, True, 0, Nothing)
    End Sub
    Private Sub dataTextBoxField_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dataTextBoxField.TextChanged
        On Error GoTo L0
        changed = True
        ' A lone decimal separator is allowed through without raising ValueChanged, so the user
        ' can start typing a fraction.
        If dataTextBoxField.Text = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator And Not numberOfDecimalPlaces = 0 Then Exit Sub


        If IsNumeric(dataTextBoxField.Text) Then
            'if we get this far then we have something worth using
            If Strings.Right(dataTextBoxField.Text, 1) = CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                ' Assigning Text inside this handler raises TextChanged again, so each correction
                ' is checked once more on the new text.
                dataTextBoxField.Text = Strings.Left(dataTextBoxField.Text, Len(dataTextBoxField.Text) - 1)
            End If

            If numberOfDecimalPlaces = 0 Then
                ' With zero decimal places, everything from the first separator onwards is
                ' dropped.
                dataTextBoxField.Text = Split(dataTextBoxField.Text, CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator, -1, CompareMethod.Text)(0)
            End If

            ' With positiveNumbersOnly set, a negative number is cleared.
            If positiveNumbersOnly AndAlso IsNumeric(dataTextBoxField.Text) AndAlso CDbl(dataTextBoxField.Text) < 0 Then
                dataTextBoxField.Text = ""
            End If
        Else
            If positiveNumbersOnly = False Then
                ' A lone negative sign, or a sign followed by numeric text, is kept so the user
                ' can type a negative number. Any other text that is not numeric is cleared.
                If Strings.Left(dataTextBoxField.Text, 1) = CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                    'if its not positive and negate then does it equal (-1)?
                    If Len(dataTextBoxField.Text) = 1 _
                        Or IsNumeric(Strings.Right(dataTextBoxField.Text, Len(dataTextBoxField.Text) - 1)) Then
                        'if its (-) yes or the rest is numeric yes=(-)
                        If numberOfDecimalPlaces = 0 Then
                            dataTextBoxField.Text = CultureInfo.CurrentCulture.NumberFormat.NegativeSign & Split(Strings.Right(dataTextBoxField.Text, Len(dataTextBoxField.Text) - 1), CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator, -1, CompareMethod.Text)(0)
                        End If
                    Else
                        'if it's (-) and not numeric, obviously we defy numeric rules, is it (-) no =nothing
                        dataTextBoxField.Text = ""
                    End If

                Else
                    dataTextBoxField.Text = ""
                End If
                'not numeric, not positive, not negative, obviously we defy basic math =nothing
            Else
                dataTextBoxField.Text = ""

            End If

        End If

        ' Raised after every edit that gets this far, including ones that cleared the box.
        RaiseEvent ValueChanged(sender, e)

        Exit Sub
L0: errorOut("NumberBox:dataTextBoxField_TextChanged", False, True, 0, Nothing)
    End Sub

End Class
