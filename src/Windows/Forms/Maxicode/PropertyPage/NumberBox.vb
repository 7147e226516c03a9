#Region " Imports "
Imports System.windows.forms
#End Region

Namespace Windows.Forms.Maxicode.PropertyPage
'This is kind of a Wierd control.  Multiple MEs and Wes....
<System.ComponentModel.ToolboxItem(False)> _
Partial Public Class NumberBox
    Inherits System.Windows.Forms.UserControl

    Public Event ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

#Region "String Handling"

    Private Function Str_Left(ByVal host As String, ByVal index As Integer) As String
        If host.Length > index Then
            Return host.Substring(0, index)
        Else
            Return host
        End If
    End Function

    Private Function Str_Right(ByVal host As String, ByVal length As Integer) As String
        If host.Length - length > 0 Then
            Return host.Substring(host.Length - length)
        Else
            Return host
        End If
    End Function

    ''' <summary>
    ''' Blank text counts as numeric; anything else must parse whole as a Double in the current
    ''' culture.
    ''' </summary>
    Private Function IsNumeric(ByVal s As String) As Boolean
        Try
            If s.Trim = "" Then Return True
            If Globalization.CultureInfo.CurrentCulture.NumberFormat.PositiveSign <> "" AndAlso s.IndexOf(Globalization.CultureInfo.CurrentCulture.NumberFormat.PositiveSign) >= 0 Then Return False
            Dim v As Double = Double.Parse(s, (Globalization.NumberStyles.Float And Not Globalization.NumberStyles.AllowExponent) Or Globalization.NumberStyles.AllowThousands)
        Catch
            Return False
        End Try
        Return True
    End Function

#End Region
    Private _numberOfDecimalPlaces As Integer = 3
    Public Sub New()
        Try
            '' This call is required by the Windows Form Designer.
            InitializeComponent()

            'Add any initialization after the InitializeComponent() call.
            AddHandler Me.Resize, AddressOf NumberBox_Resize
            AddHandler Me.dataTextBoxField.TextChanged, AddressOf dataTextBoxField_TextChanged
        Catch ex As Exception
            Debugger.errorOut("NumberBox:New", ex)
        End Try
    End Sub

#Region " Properties"
    ''' <summary>
    ''' Zero switches editing to whole numbers; otherwise this only limits how many fraction digits
    ''' the setters display.
    ''' </summary>
    Public Property numberOfDecimalPlaces() As Integer
        Get
            Return _numberOfDecimalPlaces
        End Get
        Set(ByVal Value As Integer)
            _numberOfDecimalPlaces = Value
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


    Private original As precisionNumber
    Private changed As Boolean
    ' it would be better to have a new event handler. (TextChanged does not really work, but you can write your own in here.
    ' the property is a two way street.  People can get the object without setting it. 
    Public Property Value() As precisionNumber
        Get
            ' It is posible that this object was never set.
            If original Is Nothing Then GoTo GetIt
            ' It is possible that the original was set, but the changed property never fired
            If changed = False Then Return original

GetIt:
            If Me.dataTextBoxField.Text.Trim <> "" Then
                Return New precisionNumber(Me.dataTextBoxField.Text)
            Else
                Return New precisionNumber("0")
            End If

        End Get
        Set(ByVal Value As precisionNumber)
            ' The text assignment below raises TextChanged, which sets changed. Clearing changed
            ' afterwards keeps the getters returning original until the user edits the box.
            original = Value
            Dim Neg As String = ""
            If Value.isPositive() = False Then
                If Str_Left(Value.integerValue, 1) <> Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then Neg = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
            End If

            If Value.fraction <> "0" AndAlso Me.numberOfDecimalPlaces > 0 Then
                ' The fraction is cut, not rounded, to numberOfDecimalPlaces: 1.23456 with 3
                ' places shows as 1.234.
                Me.dataTextBoxField.Text = Neg & Value.integerValue & Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & _
                Str_Left(Value.fraction, Me.numberOfDecimalPlaces)
            Else
                Me.dataTextBoxField.Text = Neg & Value.integerValue
            End If
            'If this control is just created there is a chance that the changed event was touched.
            changed = False
        End Set
    End Property

    ''' <summary>
    ''' While the box is unedited this returns original.Value at full precision. After setting
    ''' 1.23456 with 3 places, the box shows 1.234 but Text returns 1.23456.
    ''' </summary>
    Public Overrides Property Text() As String

        Get
            'The property needs to be able to handle being set without the

            'GET is only called when it should not be.
            If changed = False AndAlso Not original Is Nothing Then Return original.Value

            If Me.dataTextBoxField.Text.Trim <> "" Then
                Return New precisionNumber(Me.dataTextBoxField.Text).Value
            Else
                Return "0"
            End If
        End Get
        Set(ByVal Value As String)
            Dim place As New precisionNumber(Value)
            original = place
            Try
                Dim Neg As String = ""
                If place.isPositive() = False Then
                    If Str_Left(place.integerValue, 1) <> Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then Neg = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
                End If
                If place.fraction <> "0" AndAlso Me.numberOfDecimalPlaces > 0 Then
                    Me.dataTextBoxField.Text = Neg & place.integerValue & Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & _
                    Str_Left(place.fraction, Me.numberOfDecimalPlaces)
                Else
                    Me.dataTextBoxField.Text = Neg & place.integerValue
                End If
                'If this control is just created there is a chance that the changed event was touched.
                changed = False
            Catch ex As Exception
                Debugger.errorOut("NumberBox.Text", ex)
            End Try
        End Set
    End Property
#End Region

#Region "Size and Scaling"

    Private Sub NumberBox_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The height is locked to the inner text box, which is then stretched to fill the
            ' control.
            Me.Height = Me.dataTextBoxField.Height
            Me.dataTextBoxField.Size = Me.Size
        Catch ex As Exception
            Debugger.errorOut("NumberBox:NumberBox_Resize", ex)
        End Try
    End Sub
#End Region

#Region "Data Settings"

    Private Sub dataTextBoxField_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            ' Set first so that Value and Text read the box rather than original from now on.
            changed = True
            ' A lone decimal separator is left in place so a fraction can be typed after it;
            ' ValueChanged is not raised for it.
            If dataTextBoxField.Text = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator AndAlso numberOfDecimalPlaces <> 0 Then Exit Sub
            Dim temp As String = dataTextBoxField.Text.Replace(Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator, "")
            'Dictates what characters can be typed
            Dim negSign As String = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
            Dim trailingSign As Boolean = temp.Length > 1 AndAlso Str_Right(temp, 1) = negSign AndAlso IsNumeric(Str_Left(temp, temp.Length - 1))
            Dim negativeRefused As Boolean = positiveNumbersOnly AndAlso Str_Left(temp.Trim, 1) = negSign
            If (IsNumeric(temp) OrElse trailingSign) AndAlso Not negativeRefused Then
                If trailingSign Then
                    dataTextBoxField.Text = Str_Left(temp, temp.Length - 1)
                    Exit Sub
                End If
                ' With no decimal places the text is reformatted through Int32, so 007 becomes 7
                ' and -0 becomes 0.
                If numberOfDecimalPlaces = 0 Then
                    'This is important since we are not going to allow zeros that hang around.
                    'Visual Basic.net will allow double, single data types to be -0.00000 that will not be tolerated.
                    If temp.Trim <> "" Then dataTextBoxField.Text = Convert.ToString(Convert.ToInt32(Math.Truncate(Double.Parse(temp))))
                End If
            Else
                ' Reached by text that failed IsNumeric, and by a negative number when
                ' positiveNumbersOnly is set.
                If Not positiveNumbersOnly Then
                    If Str_Left(temp, 1) = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign Then
                        ' A lone negative sign, or one followed by numeric text, is kept so a
                        ' negative number can be typed. When whole numbers are required, a lone
                        ' sign is left as typed.
                        If temp.Length = 1 OrElse IsNumeric(Str_Right(temp, temp.Length - 1)) Then
                            If numberOfDecimalPlaces = 0 Then
                                Dim holder As String = Str_Right(temp, temp.Length - 1)
                                If holder.Trim <> "" Then dataTextBoxField.Text = Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign & Convert.ToString(Integer.Parse(holder))
                            End If
                        Else
                            dataTextBoxField.Text = ""
                        End If
                    Else
                        ' Rejected text empties the whole box rather than undoing only the last
                        ' keystroke.
                        dataTextBoxField.Text = ""
                    End If
                Else
                    dataTextBoxField.Text = ""
                End If
            End If

            ' Each write to dataTextBoxField.Text above re-enters this handler, so ValueChanged
            ' may be raised twice for one keystroke. sender is the inner TextBox, not the
            ' NumberBox.
            RaiseEvent ValueChanged(sender, e)

        Catch ex As Exception
            Debugger.errorOut("NumberBox:dataTextBoxField_TextChanged", ex)
        End Try
    End Sub
#End Region
End Class
End Namespace
