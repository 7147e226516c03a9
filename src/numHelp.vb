Public Class NumHelp
    ''' <summary>
    ''' Forces a string as a valid single
    ''' </summary>
    ''' <param name="num">The string to force as a valid single</param>
    ''' <returns>A valid single. If num is not numeric, zero is returned, if
    ''' num is higher or lower than the range of the single data type, then
    ''' the single data type+/- range (Min or Max respectively) is returned. If num
    ''' has a decimal value in more than what one single can support,
    ''' the single is rounded to the minimum accuracy, as needed.</returns>
    Public Shared Function forceAsSng(ByVal num As String) As Single
        ' Blank text returns 0 before any parsing.
        If num.Trim = "" Then Return 0

        Try
            ' Text that is not numeric returns 0 without raising.
            If IsNumeric(num) Then
                Dim s As Single = CType(num, Single)

                'The following only has a chance of occurring if num is "Infinity" or
                '"Nan" ** NO OVERFLOW EXCEPTIONS are thrown in this scenario! **    
                If [Single].IsNaN(s) Then
                    Return 0
                ElseIf [Single].IsPositiveInfinity(s) Then
                    Return [Single].MaxValue
                ElseIf [Single].IsNegativeInfinity(s) Then
                    Return [Single].MinValue
                ElseIf [Single].IsInfinity(s) Then
                    Return [Single].MaxValue
                Else
                    Return s
                End If
            Else
                Return 0
            End If
        Catch ex As System.OverflowException
            'If we get here, then num is out of range, not numerically based,
            'Nan, Infinity, or just has an invalid character
            If Left(num.Trim, 1) = "-" Then
                Return [Single].MinValue
            Else
                Return [Single].MaxValue
            End If
        End Try
        

    End Function

    ''' <summary>
    ''' Forces a string as a valid integer
    ''' </summary>
    ''' <param name="num">The string to force as a valid integer</param>
    ''' <returns>A valid integer. If num is not numeric, zero is returned, if
    ''' num is higher or lower than the range of the integer data type, then
    ''' the integer data type+/- range (Min or Max respectively) is returned. If num
    ''' has a decimal value in more than what one integer can support,
    ''' the number is rounded to the minimum accuracy, as needed.</returns>
    Public Overloads Shared Function forceAsInt(ByVal num As Single) As Integer

        Try
            If IsNumeric(num) Then
                ' NaN and infinities are mapped before the conversion because they have no Integer
                ' value.
                If Single.IsNaN(num) Then Return 0
                If Single.IsPositiveInfinity(num) Then Return Integer.MaxValue
                If Single.IsNegativeInfinity(num) Then Return Integer.MinValue
                If Single.IsInfinity(num) Then Return Integer.MaxValue

                ' The conversion rounds to the nearest integer, with halves going to the even one,
                ' so 2.5 gives 2 and 3.5 gives 4.
                Return CType(num, Integer)
            Else
                Return 0
            End If

        Catch ex As System.OverflowException
            ' Values past the Integer range clamp to the limit on their side.
            If num < 0 Then Return Integer.MinValue
            Return Integer.MaxValue
        End Try

    End Function

    ''' <summary>
    ''' Forces a string as a valid integer
    ''' </summary>
    ''' <param name="num">The string to force as a valid integer</param>
    ''' <returns>A valid integer. If num is not numeric, zero is returned, if
    ''' num is higher or lower than the range of the integer data type, then
    ''' the integer data type+/- range (Min or Max respectively) is returned. If num
    ''' has a decimal value in more than what one integer can support,
    ''' the number is rounded to the minimum accuracy, as needed.</returns>
    Public Overloads Shared Function forceAsInt(ByVal num As String) As Integer
        If num.Trim = "" Then Return 0
        Try
            If IsNumeric(num) Then
                ' Fractional text is rounded the same way, so "2.5" gives 2. Text outside the
                ' Integer range lands in the handler below.
                Return CType(num, Integer)
            Else
                Return 0
            End If
        Catch ex As System.OverflowException
            ' "-1e20" gives Integer.MinValue; any other overflowing text gives Integer.MaxValue.
            If Left(num.Trim, 1) = "-" Then
                Return Integer.MinValue
            Else
                Return Integer.MaxValue
            End If
        End Try
    End Function

End Class
