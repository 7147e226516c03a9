Imports System.Text

Namespace Windows.Forms.Databar_Barcode
''' <summary>
''' Turns the data into rows of modules (GS1 DataBar after ISO/IEC 24724, the linear components
''' and the composite component after ISO/IEC 24723). A row is a string of "1" (dark) and "0"
''' (light) modules with its height in X. Errors in the data go to DataErrors and leave no rows.
''' </summary>
Partial Public Class DatabarEncoder
    Inherits System.Windows.Forms.UserControl

    ''' <summary>FNC1 travels in the data as ChrW(202), as in CompositeBarcode.</summary>
    Friend Const FNC1 As Char = ChrW(202)

    ''' <summary>
    ''' One row of a finished symbol. The Encode methods append these to EncodedRows from top to
    ''' bottom. Separator and middle rows are built with height 1 and Stretch False.
    ''' </summary>
    Friend Class SymbolRow
        Friend Modules As String
        ''' <summary>Height in X dimensions.</summary>
        Friend HeightX As Single
        ''' <summary>True for the rows of the linear symbol that follow the bar height.</summary>
        Friend Stretch As Boolean
        Friend Sub New(ByVal m As String, ByVal h As Single, ByVal s As Boolean)
            Modules = m : HeightX = h : Stretch = s
        End Sub
    End Class

    ''' <summary>
    ''' SetError keeps only the first error. Every Encode method returns as soon as a check fails,
    ''' so after a failure that call has added no rows.
    ''' </summary>
    Friend mDataErrors As New clsDataErrors
    ''' <summary>
    ''' Rows are only appended here and never cleared, so each encode adds to whatever the list
    ''' already holds.
    ''' </summary>
    Friend EncodedRows As New List(Of SymbolRow)
    ''' <summary>
    ''' Set by each Encode method only after its input has passed the GTIN or element-string checks.
    ''' </summary>
    Friend HRText As String = ""

#Region "Shared helpers"
    ''' <summary>
    ''' Binomial coefficient C(n, r). It multiplies n down to the larger of r and n−r, plus one, and
    ''' divides by 1, 2, … after each product, so each intermediate value is itself a binomial and
    ''' stays exact. For example, Combins(5,2) gives 5\1=5, then 20\2=10. When r is 0 the loop does
    ''' not run and the result is 1.
    ''' </summary>
    Friend Shared Function Combins(ByVal n As Integer, ByVal r As Integer) As Long
        Dim maxDenom, minDenom As Integer
        If n - r > r Then
            minDenom = r : maxDenom = n - r
        Else
            minDenom = n - r : maxDenom = r
        End If
        Dim val As Long = 1
        Dim j As Integer = 1
        For i As Integer = n To maxDenom + 1 Step -1
            val *= i
            If j <= minDenom Then
                val \= j
                j += 1
            End If
        Next
        While j <= minDenom
            val \= j
            j += 1
        End While
        Return val
    End Function

    ''' <summary>
    ''' The element widths of one character part: val spread over n modules in the given number
    ''' of elements, none wider than maxWidth; noNarrow forbids a part without a one-module element.
    ''' </summary>
    Friend Shared Function GetWidths(ByVal val As Long, ByVal n As Integer, ByVal elements As Integer, ByVal maxWidth As Integer, ByVal noNarrow As Boolean) As Integer()
        ' For every element but the last, tries widths 1, 2, … and subtracts from val the number
        ' of valid completions for each width. When val goes negative the width is fixed and the
        ' count is added back. The last element takes the modules left over. For n=4, two elements
        ' and maxWidth 3, val 0, 1 and 2 give {1,3}, {2,2} and {3,1}.
        Dim widths(elements - 1) As Integer
        Dim narrowMask As Integer = 0
        Dim bar As Integer
        For bar = 0 To elements - 2
            Dim elmWidth As Integer = 1
            Dim subVal As Long
            ' Bit bar stays set while this element is one module wide and is cleared once it
            ' grows. narrowMask is therefore 0 only when every element so far is wider than one
            ' module.
            narrowMask = narrowMask Or (1 << bar)
            Do
                subVal = Combins(n - elmWidth - 1, elements - bar - 2)
                ' With noNarrow False and no one-module element yet, drops the completions whose
                ' remaining elements are all at least two wide, so width sets without a narrow
                ' element are never counted.
                If Not noNarrow AndAlso narrowMask = 0 AndAlso n - elmWidth - (elements - bar - 1) >= elements - bar - 1 Then
                    subVal -= Combins(n - elmWidth - (elements - bar), elements - bar - 2)
                End If
                ' With more than one element still to place, removes completions in which some
                ' remaining element would exceed maxWidth. With exactly one left, that element's
                ' width is n−elmWidth, and that single completion is removed when it is too wide.
                If elements - bar - 1 > 1 Then
                    Dim lessVal As Long = 0
                    For mxw As Integer = n - elmWidth - (elements - bar - 2) To maxWidth + 1 Step -1
                        lessVal += Combins(n - elmWidth - mxw - 1, elements - bar - 3)
                    Next
                    subVal -= lessVal * (elements - 1 - bar)
                ElseIf n - elmWidth > maxWidth Then
                    subVal -= 1
                End If
                val -= subVal
                If val < 0 Then Exit Do
                elmWidth += 1
                narrowMask = narrowMask And Not (1 << bar)
            Loop
            ' Undoes the last subtraction so val is the rank within the chosen width, for use by
            ' the next element.
            val += subVal
            n -= elmWidth
            widths(bar) = elmWidth
        Next
        widths(elements - 1) = n
        Return widths
    End Function

    ''' <summary>Modules of alternating elements, the first light unless startDark.</summary>
    Friend Shared Function WidthsToModules(ByVal widths As IEnumerable(Of Integer), ByVal startDark As Boolean) As String
        ' For example, widths {2,1,3} with startDark False give "001000".
        Dim sb As New StringBuilder
        Dim dark As Boolean = startDark
        For Each w As Integer In widths
            sb.Append(If(dark, "1"c, "0"c), w)
            dark = Not dark
        Next
        Return sb.ToString
    End Function

    ''' <summary>The GS1 mod 10 check digit of a digit string (weights 3,1 from the right).</summary>
    Friend Shared Function GS1CheckDigit(ByVal digits As String) As Integer
        Dim sum As Integer = 0
        For i As Integer = 0 To digits.Length - 1
            ' Weight 3 goes on the rightmost digit. For "123" the sum is 3·3+2+3·1=14, so the
            ' check digit is 6. Callers pass strings already accepted by IsDigits.
            Dim d As Integer = AscW(digits(digits.Length - 1 - i)) - 48
            sum += If(i Mod 2 = 0, 3 * d, d)
        Next
        Return (10 - sum Mod 10) Mod 10
    End Function

    Friend Shared Function IsDigits(ByVal s As String) As Boolean
        ' An empty string is rejected, so ReadGTIN and the method 1 test both refuse empty input.
        ' Only ASCII 0 to 9 count, unlike Char.IsDigit.
        If s.Length = 0 Then Return False
        For Each c As Char In s
            If c < "0"c OrElse c > "9"c Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Plain repeated multiplication, e steps, so e = 0 gives 1. Here b is 3 and m is at most 211,
    ''' so r·b stays small.
    ''' </summary>
    Friend Shared Function PowMod(ByVal b As Integer, ByVal e As Integer, ByVal m As Integer) As Integer
        Dim r As Integer = 1
        For i As Integer = 1 To e
            r = (r * b) Mod m
        Next
        Return r
    End Function

    ''' <summary>
    ''' Pads on the left to at least bits digits; a wider value is not cut. ToBinary(5,4) gives
    ''' "0101".
    ''' </summary>
    Friend Shared Function ToBinary(ByVal value As Long, ByVal bits As Integer) As String
        Return Convert.ToString(value, 2).PadLeft(bits, "0"c)
    End Function

    ''' <summary>Replaces ~ddd by the character of that ASCII code.</summary>
    Friend Shared Function ProcessTilde(ByVal data As String) As String
        Dim sb As New StringBuilder
        Dim i As Integer = 0
        While i < data.Length
            ' Needs three characters after the tilde, all ASCII digits. "~065" becomes "A", while
            ' "~12" at the end, or "~x12", is copied unchanged.
            If data(i) = "~"c AndAlso i + 3 <= data.Length - 1 AndAlso IsDigits(data.Substring(i + 1, 3)) Then
                sb.Append(ChrW(CInt(data.Substring(i + 1, 3))))
                i += 4
            Else
                sb.Append(data(i))
                i += 1
            End If
        End While
        Return sb.ToString
    End Function

    ''' <summary>
    ''' ErrorNumber 0 means no error yet. Later errors are dropped, so the message describes the
    ''' first failing check.
    ''' </summary>
    Friend Sub SetError(ByVal number As Integer, ByVal description As String)
        If mDataErrors.ErrorNumber = 0 Then
            mDataErrors.ErrorNumber = number
            mDataErrors.ErrorDescription = description
        End If
    End Sub
#End Region

#Region "GS1 element strings"
    ''' <summary>
    ''' AIs whose data has a fixed length (by their first two digits), so no FNC1 follows them.
    ''' </summary>
    Private Shared Function PredefinedLength(ByVal ai As String) As Integer
        ' The returned length counts the AI digits and its data together, so "01" gives 16 (2 +
        ' 14). A return of 0 means variable length, which makes ParseElementString put FNC1 before
        ' the next field.
        Select Case ai.Substring(0, 2)
            Case "00" : Return 20
            Case "01", "02" : Return 16
            Case "03" : Return 16
            Case "04" : Return 18
            Case "11", "12", "13", "14", "15", "16", "17", "18", "19" : Return 8
            Case "20" : Return 4
            Case "31", "32", "33", "34", "35", "36" : Return 10
            Case "41" : Return 16
        End Select
        Return 0
    End Function

    ''' <summary>
    ''' Reads "(01)09521234543213(10)ABC" into "0109521234543213" &amp; "10ABC" with FNC1 after
    ''' each variable-length field that is not the last. Data without brackets is taken as it is.
    ''' Returns Nothing, with an error set, when the brackets do not pair.
    ''' </summary>
    Friend Function ParseElementString(ByVal data As String) As String
        ' Without a leading bracket every bracket is removed and the rest is passed on unchecked,
        ' with no FNC1 inserted.
        If Not data.StartsWith("(") Then Return data.Replace("(", "").Replace(")", "")
        Dim sb As New StringBuilder
        Dim i As Integer = 0
        ' Starts True so no FNC1 precedes the first field. Because FNC1 is only written in front
        ' of a following field, none ever ends the string.
        Dim lastFixed As Boolean = True
        While i < data.Length
            If data(i) <> "("c Then
                SetError(2, "Data must be AI element strings such as (01)09521234543213(10)ABC.")
                Return Nothing
            End If
            Dim close As Integer = data.IndexOf(")"c, i)
            If close < 0 Then
                SetError(2, "An application identifier is not closed by "")"".")
                Return Nothing
            End If
            Dim ai As String = data.Substring(i + 1, close - i - 1)
            If ai.Length < 2 OrElse ai.Length > 4 OrElse Not IsDigits(ai) Then
                SetError(2, "Invalid application identifier (" & ai & ").")
                Return Nothing
            End If
            ' The value runs to the next "(", so a value cannot contain "(". For
            ' "(01)…(10)ABC(21)X" the result is "01…" & "10ABC" & FNC1 & "21X".
            Dim nextOpen As Integer = data.IndexOf("("c, close)
            If nextOpen < 0 Then nextOpen = data.Length
            Dim value As String = data.Substring(close + 1, nextOpen - close - 1)
            If value.Length = 0 Then
                SetError(2, "No data follows the application identifier (" & ai & ").")
                Return Nothing
            End If
            If Not lastFixed Then sb.Append(FNC1)
            sb.Append(ai).Append(value)
            Dim fixedLen As Integer = PredefinedLength(ai)
            lastFixed = fixedLen > 0
            ' A fixed-length AI must match exactly. "(01)" with 13 digits gives 2+13 ≠ 16 and
            ' fails.
            If fixedLen > 0 AndAlso ai.Length + value.Length <> fixedLen Then
                SetError(2, "The data of (" & ai & ") has the wrong length.")
                Return Nothing
            End If
            i = nextOpen
        End While
        Return sb.ToString
    End Function

    ''' <summary>
    ''' The 13 digits of a GTIN without its check digit, from 13 digits, 14 digits with check digit,
    ''' or (01) and 14 digits. Returns Nothing and sets an error otherwise.
    ''' </summary>
    Friend Function ReadGTIN(ByVal data As String) As String
        ' Only a "(01)" at the very start, after Trim, is removed. Any other text fails IsDigits.
        Dim s As String = data.Trim
        If s.StartsWith("(01)") Then s = s.Substring(4)
        If Not IsDigits(s) OrElse (s.Length <> 13 AndAlso s.Length <> 14) Then
            SetError(1, "GS1 DataBar needs a GTIN of 13 digits, or 14 digits with its check digit.")
            Return Nothing
        End If
        ' A 14-digit GTIN must carry the right check digit, which is then dropped so that both
        ' accepted forms return the same 13 digits.
        If s.Length = 14 Then
            If GS1CheckDigit(s.Substring(0, 13)) <> AscW(s(13)) - 48 Then
                SetError(3, "Invalid check digit: the GTIN's check digit should be " & GS1CheckDigit(s.Substring(0, 13)) & ".")
                Return Nothing
            End If
            s = s.Substring(0, 13)
        End If
        Return s
    End Function
#End Region

#Region "GS1 DataBar Omnidirectional, Truncated, Stacked, Stacked Omnidirectional"
    ''' <summary>
    ''' The 46 element widths (first one light) of a DataBar Omnidirectional symbol for 13 digits.
    ''' </summary>
    Friend Shared Function OmniWidths(ByVal digits13 As String, ByVal linked As Boolean) As Integer()
        ' Linking adds 10^13 to the 13-digit value, so linked and unlinked symbols of one GTIN
        ' differ.
        Dim value As Long = CLng(digits13)
        If linked Then value += 10000000000000L
        ' Splits the value into left and right halves by 4537077, then each half by 1597. data(0)
        ' and data(2) are the outer characters and data(1) and data(3) the inner ones.
        Dim left As Long = value \ 4537077L
        Dim right As Long = value Mod 4537077L
        Dim data() As Long = {left \ 1597L, left Mod 1597L, right \ 1597L, right Mod 1597L}
        Dim dw(3)() As Integer
        For c As Integer = 0 To 3
            Dim odd(), even() As Integer
            ' Outer characters take the odd widths from the quotient by EvenSubsetTotalValue;
            ' inner ones take them from the remainder by OddSubsetTotalValue. The noNarrow flag is
            ' set on opposite subsets in the two cases.
            If c Mod 2 = 0 Then
                Dim t As New OutsideDataCharacteristics(data(c))
                Dim v As Long = data(c) - t.SumOfPreviousGroups
                odd = GetWidths(v \ t.EvenSubsetTotalValue, t.OddSubsetModules, 4, t.OddWidestElements, True)
                even = GetWidths(v Mod t.EvenSubsetTotalValue, t.EvenSubsetModules, 4, t.EvenWidestElements, False)
            Else
                Dim t As New InsideDataCharacteristics(data(c))
                Dim v As Long = data(c) - t.SumOfPreviousGroups
                odd = GetWidths(v Mod t.OddSubsetTotalValue, t.OddSubsetModules, 4, t.OddWidestElements, False)
                even = GetWidths(v \ t.OddSubsetTotalValue, t.EvenSubsetModules, 4, t.EvenWidestElements, True)
            End If
            ' Interleaves the two subsets into eight widths, starting with an odd element.
            dw(c) = New Integer() {odd(0), even(0), odd(1), even(1), odd(2), even(2), odd(3), even(3)}
        Next
        ' Weights are 3^k mod 79 in order of the characters' elements.
        Dim checksum As Integer = 0
        For c As Integer = 0 To 3
            For j As Integer = 0 To 7
                checksum += dw(c)(j) * PowMod(3, c * 8 + j, 79)
            Next
        Next
        ' The checksum first lies in 0 to 78. The two shifts move it into 0 to 80, skipping 8 and
        ' 72. A sum of 20 becomes 21, which picks left finder 21\9=2 and right finder 21 Mod 9=3.
        ' Both indexes stay within the nine finders.
        checksum = checksum Mod 79
        If checksum >= 8 Then checksum += 1
        If checksum >= 72 Then checksum += 1
        Dim finders()() As Integer = {New Integer() {3, 8, 2, 1, 1}, New Integer() {3, 5, 5, 1, 1}, New Integer() {3, 3, 7, 1, 1},
                                       New Integer() {3, 1, 9, 1, 1}, New Integer() {2, 7, 4, 1, 1}, New Integer() {2, 5, 6, 1, 1},
                                       New Integer() {2, 3, 8, 1, 1}, New Integer() {1, 5, 7, 1, 1}, New Integer() {1, 3, 9, 1, 1}}
        ' Layout of the 46 widths: guard at 0–1, char 0 at 2–9, left finder at 10–14, char 1
        ' reversed at 15–22, char 3 at 23–30, right finder reversed at 31–35, char 2 reversed at
        ' 36–43, guard at 44–45. Width 0 is light.
        Dim w(45) As Integer
        w(0) = 1 : w(1) = 1 : w(44) = 1 : w(45) = 1
        For i As Integer = 0 To 7
            w(i + 2) = dw(0)(i)
            w(i + 15) = dw(1)(7 - i)
            w(i + 23) = dw(3)(i)
            w(i + 36) = dw(2)(7 - i)
        Next
        For i As Integer = 0 To 4
            w(i + 10) = finders(checksum \ 9)(i)
            w(i + 31) = finders(checksum Mod 9)(4 - i)
        Next
        Return w
    End Function

    Friend Sub EncodeOmniFamily(ByVal data As String, ByVal kind As Databar.Symbologies, ByVal linked As Boolean)
        Dim digits As String = ReadGTIN(data)
        If digits Is Nothing Then Return
        ' The human-readable text carries the check digit even though ReadGTIN stripped it.
        HRText = digits & GS1CheckDigit(digits)
        HRText = If(IncludeAI, "(01)" & HRText, HRText)
        Dim w() As Integer = OmniWidths(digits, linked)
        Select Case kind
            Case Databar.Symbologies.Databar, Databar.Symbologies.DatabarTruncated
                Dim row As String = WidthsToModules(w, False)
                ' For a linked symbol the separator goes above the row, with its finder regions
                ' starting at modules 19 and 65.
                If linked Then EncodedRows.Add(New SymbolRow(Separator(row, 4, 4, {19, 65}, 13, True), 1, False))
                ' The full-height symbol is 33X and the truncated one 13X. Both use the same
                ' modules.
                EncodedRows.Add(New SymbolRow(row, If(kind = Databar.Symbologies.Databar, 33, 13), True))
            Case Else
                ' The top row keeps widths 0–22 and gains a dark and a light module at its end.
                ' The bottom row opens with a dark and a light module, so w(23), dark in the full
                ' row, stays dark.
                Dim topW As New List(Of Integer)(w.Take(23))
                topW.AddRange(New Integer() {1, 1})
                Dim bottomW As New List(Of Integer)({1, 1})
                bottomW.AddRange(w.Skip(23))
                Dim top As String = WidthsToModules(topW, False)
                Dim bottom As String = WidthsToModules(bottomW, True)
                If linked Then EncodedRows.Add(New SymbolRow(Separator(top, 4, 4, {18}, 13, True), 1, False))
                If kind = Databar.Symbologies.DatabarStacked Then
                    ' One separator row: dark where both rows are light, alternating where they differ.
                    Dim sep As New StringBuilder(New String("0"c, top.Length))
                    ' Starts at 1 because each step reads sep(i−1). Module 0 stays light.
                    For i As Integer = 1 To top.Length - 1
                        If top(i) = bottom(i) Then
                            If top(i) = "0"c Then sep(i) = "1"c
                        ElseIf sep(i - 1) = "0"c Then
                            sep(i) = "1"c
                        End If
                    Next
                    ' The four modules at each end of the separator are always light.
                    For i As Integer = 0 To 3
                        sep(i) = "0"c : sep(sep.Length - 1 - i) = "0"c
                    Next
                    EncodedRows.Add(New SymbolRow(top, 5, True))
                    EncodedRows.Add(New SymbolRow(sep.ToString, 1, False))
                    EncodedRows.Add(New SymbolRow(bottom, 7, True))
                Else
                    ' The middle row is dark on odd modules from 5 up to four from the end, light
                    ' elsewhere.
                    Dim midRow As New StringBuilder(New String("0"c, top.Length))
                    For i As Integer = 5 To top.Length - 5 Step 2
                        midRow(i) = "1"c
                    Next
                    EncodedRows.Add(New SymbolRow(top, 33, True))
                    ' The top row's separator is built without the single-dark-module mark and the
                    ' bottom row's with it. Their finder regions begin at 18 and 19.
                    EncodedRows.Add(New SymbolRow(Separator(top, 4, 4, {18}, 13, False), 1, False))
                    EncodedRows.Add(New SymbolRow(midRow.ToString, 1, False))
                    EncodedRows.Add(New SymbolRow(Separator(bottom, 4, 4, {19}, 13, True), 1, False))
                    EncodedRows.Add(New SymbolRow(bottom, 33, True))
                End If
        End Select
    End Sub

    ''' <summary>
    ''' The separator next to a row: its complement, light over leftPad and rightPad modules at the
    ''' ends, and over span modules from each finder position light modules of the row alternate
    ''' dark and light (dark after a bar). withF3 marks the finder of value 3 by one dark module.
    ''' </summary>
    Friend Shared Function Separator(ByVal row As String, ByVal leftPad As Integer, ByVal rightPad As Integer, ByVal finders As IEnumerable(Of Integer), ByVal span As Integer, ByVal withF3 As Boolean) As String
        ' Position 0 is never set dark here unless leftPad is 0, and finder loops read row(i−1),
        ' so a finder position must be at least 1.
        Dim sep As New StringBuilder(New String("0"c, row.Length))
        For i As Integer = leftPad To row.Length - rightPad - 1
            If row(i) = "0"c Then sep(i) = "1"c
        Next
        For Each fp As Integer In finders
            ' Over span modules from fp, cut at the row end, the separator goes light under dark
            ' modules. Under light modules it is dark when the row module before is dark or the
            ' separator module before is light, which alternates it.
            For i As Integer = fp To Math.Min(fp + span, row.Length) - 1
                If row(i) = "0"c Then
                    sep(i) = If(row(i - 1) = "1"c OrElse sep(i - 1) = "0"c, "1"c, "0"c)
                Else
                    sep(i) = "0"c
                End If
            Next
            ' When the 13 modules at fp match this pattern, the separator over them is light
            ' except at offset 10, which is dark.
            If withF3 AndAlso fp + 13 <= row.Length AndAlso row.Substring(fp, 13) = "1111111110111" Then
                For i As Integer = 0 To 12
                    sep(fp + i) = If(i = 10, "1"c, "0"c)
                Next
            End If
        Next
        Return sep.ToString
    End Function
#End Region

#Region "GS1 DataBar Limited"
    ''' <summary>
    ''' Built once. It has 89 entries, indexed by the checksum mod 89, so index 0 to 88.
    ''' </summary>
    Private Shared ReadOnly LimitedCheckSequence() As Integer = BuildLimitedCheckSequence()
    Private Shared Function BuildLimitedCheckSequence() As Integer()
        Dim l As New List(Of Integer)
        For i As Integer = 0 To 43 : l.Add(i) : Next
        l.AddRange({45, 52, 57})
        For i As Integer = 63 To 66 : l.Add(i) : Next
        For i As Integer = 73 To 79 : l.Add(i) : Next
        l.Add(82)
        For i As Integer = 126 To 130 : l.Add(i) : Next
        l.Add(132)
        For i As Integer = 141 To 146 : l.Add(i) : Next
        For i As Integer = 210 To 217 : l.Add(i) : Next
        l.Add(220)
        For i As Integer = 316 To 320 : l.Add(i) : Next
        l.AddRange({322, 323, 326, 337})
        Return l.ToArray
    End Function

    Friend Shared Function LimitedWidths(ByVal digits13 As String, ByVal linked As Boolean) As Integer()
        Dim value As Long = CLng(digits13)
        ' As in OmniWidths, linking adds a constant so a linked value is distinct. The 13-digit
        ' value is then split by 2013571 into two characters.
        If linked Then value += 2015133531096L
        Dim data() As Long = {value \ 2013571L, value Mod 2013571L}
        Dim dw(1)() As Integer
        For c As Integer = 0 To 1
            Dim t As New LimitedDataCharacteristics(data(c))
            Dim v As Long = data(c) - t.SumOfPreviousGroups
            ' Each character has seven odd and seven even elements, interleaved from an odd one
            ' into 14 widths.
            Dim odd() As Integer = GetWidths(v \ t.EvenSubsetTotalValue, t.OddSubsetModules, 7, t.OddWidestElements, True)
            Dim even() As Integer = GetWidths(v Mod t.EvenSubsetTotalValue, t.EvenSubsetModules, 7, t.EvenWidestElements, False)
            dw(c) = New Integer(13) {}
            For i As Integer = 0 To 6
                dw(c)(2 * i) = odd(i) : dw(c)(2 * i + 1) = even(i)
            Next
        Next
        ' The weights are 3^(14c+j) mod 89 in element order over both characters.
        Dim checksum As Integer = 0
        For c As Integer = 0 To 1
            For j As Integer = 0 To 13
                checksum += dw(c)(j) * PowMod(3, c * 14 + j, 89)
            Next
        Next
        Dim seq As Integer = LimitedCheckSequence(checksum Mod 89)
        ' The check character's odd and even parts are each eight modules over six elements, none
        ' wider than three, chosen by the quotient and remainder of seq by 21.
        Dim sw() As Integer = GetWidths(seq \ 21, 8, 6, 3, True)
        Dim bw() As Integer = GetWidths(seq Mod 21, 8, 6, 3, True)
        ' The 47 widths, first light: guard 1,1, left character, the check character interleaved
        ' odd/even, 1,1, right character, then 1,1,5.
        Dim w As New List(Of Integer)({1, 1})
        w.AddRange(dw(0))
        For i As Integer = 0 To 5
            w.Add(sw(i)) : w.Add(bw(i))
        Next
        w.AddRange({1, 1})
        w.AddRange(dw(1))
        w.AddRange({1, 1, 5})
        Return w.ToArray
    End Function

    Friend Sub EncodeLimited(ByVal data As String, ByVal linked As Boolean)
        Dim digits As String = ReadGTIN(data)
        If digits Is Nothing Then Return
        ' Only a leading 0 or 1 passes, after ReadGTIN has checked the length and the check digit.
        If digits(0) > "1"c Then
            SetError(4, "GS1 DataBar Limited encodes only GTINs that start with 0 or 1.")
            Return
        End If
        HRText = digits & GS1CheckDigit(digits)
        HRText = If(IncludeAI, "(01)" & HRText, HRText)
        Dim row As String = WidthsToModules(LimitedWidths(digits, linked), False)
        ' With no finder positions, the separator is the row's complement, light over three
        ' modules on the left and nine on the right.
        If linked Then EncodedRows.Add(New SymbolRow(Separator(row, 3, 9, {}, 0, False), 1, False))
        EncodedRows.Add(New SymbolRow(row, 10, True))
    End Sub
#End Region

#Region "GS1 DataBar Expanded and Expanded Stacked"
    ''' <summary>
    ''' Twelve five-element finder patterns, indexed by the numbers in FinderSequences.
    ''' </summary>
    Private Shared ReadOnly ExpandedFinders()() As Integer = {
        New Integer() {1, 8, 4, 1, 1}, New Integer() {1, 1, 4, 8, 1}, New Integer() {3, 6, 4, 1, 1}, New Integer() {1, 1, 4, 6, 3},
        New Integer() {3, 4, 6, 1, 1}, New Integer() {1, 1, 6, 4, 3}, New Integer() {3, 2, 8, 1, 1}, New Integer() {1, 1, 8, 2, 3},
        New Integer() {2, 6, 5, 1, 1}, New Integer() {1, 1, 5, 6, 2}, New Integer() {2, 2, 9, 1, 1}, New Integer() {1, 1, 9, 2, 2}}
    ''' <summary>Finder sequences (A1=0, A2=1, B1=2, ... F2=11) by number of finders.</summary>
    Private Shared ReadOnly FinderSequences()() As Integer = {
        New Integer() {0, 1}, New Integer() {0, 3, 2}, New Integer() {0, 5, 2, 7}, New Integer() {0, 9, 2, 7, 4},
        New Integer() {0, 9, 2, 7, 6, 11}, New Integer() {0, 9, 2, 7, 8, 11, 10}, New Integer() {0, 1, 2, 3, 4, 5, 6, 7},
        New Integer() {0, 1, 2, 3, 4, 5, 6, 9, 8}, New Integer() {0, 1, 2, 3, 4, 5, 6, 9, 10, 11},
        New Integer() {0, 1, 2, 3, 4, 7, 6, 9, 8, 11, 10}}

    ''' <summary>
    ''' The general-purpose data field (ISO/IEC 24724 7.2.5.5): numeric, alphanumeric and ISO 646
    ''' modes with their latches; FNC1 returns to numeric. mode ends as 1, 2 or 3.
    ''' </summary>
    Friend Function GeneralPurposeBits(ByVal data As String, ByRef mode As Integer) As String
        ' Always starts in numeric mode. mode is ByRef so PadBits can continue with the latch of
        ' the final mode.
        Dim sb As New StringBuilder
        mode = 1
        Dim i As Integer = 0
        While i < data.Length
            Dim c As Char = data(i)
            If mode = 1 Then
                ' Two numeric characters, with FNC1 counting as 10 but never two FNC1s together,
                ' go out as 11·a+b+8 in 7 bits. "12" gives 21, "0010101".
                If i + 1 < data.Length AndAlso IsNumericChar(c) AndAlso IsNumericChar(data(i + 1)) AndAlso Not (c = FNC1 AndAlso data(i + 1) = FNC1) Then
                    sb.Append(ToBinary(11 * NumVal(c) + NumVal(data(i + 1)) + 8, 7))
                    i += 2
                ElseIf i + 1 = data.Length AndAlso Char.IsDigit(c) Then
                    sb.Append(ToBinary(11 * NumVal(c) + 10 + 8, 7))
                    i += 1
                Else
                    sb.Append("0000")
                    mode = 2
                End If
            ElseIf mode = 2 Then
                ' Returns to numeric when at least six digits follow, or at least four that run to
                ' the end.
                If DigitRun(data, i) >= 6 OrElse (DigitRun(data, i) >= 4 AndAlso i + DigitRun(data, i) = data.Length) Then
                    sb.Append("000") : mode = 1
                ElseIf c = FNC1 Then
                    sb.Append("01111") : mode = 1 : i += 1
                ElseIf Char.IsDigit(c) Then
                    ' A digit takes 5 bits as code−43, so "0" is 5. A capital letter takes 6 bits
                    ' as code−33, so "A" is 32, "100000".
                    sb.Append(ToBinary(AscW(c) - 43, 5)) : i += 1
                ElseIf c >= "A"c AndAlso c <= "Z"c Then
                    sb.Append(ToBinary(AscW(c) - 33, 6)) : i += 1
                ElseIf "*,-./".IndexOf(c) >= 0 Then
                    sb.Append(ToBinary(58 + "*,-./".IndexOf(c), 6)) : i += 1
                Else
                    ' Any other character latches to ISO 646 and is encoded there on the next
                    ' pass.
                    sb.Append("00100") : mode = 3
                End If
            Else
                ' The character is tested first, so an unencodable one fails here even if a latch
                ' would come before it.
                Dim iso As String = ISO646Bits(c)
                If iso Is Nothing Then
                    SetError(5, "The character '" & c & "' cannot be encoded.")
                    Return Nothing
                End If
                If DigitRun(data, i) >= 4 Then
                    sb.Append("000") : mode = 1
                ElseIf AlphaRun(data, i) >= 10 OrElse (AlphaRun(data, i) > 0 AndAlso i + AlphaRun(data, i) = data.Length) Then
                    sb.Append("00100") : mode = 2
                ElseIf c = FNC1 Then
                    sb.Append("01111") : mode = 1 : i += 1
                Else
                    sb.Append(iso) : i += 1
                End If
            End If
        End While
        Return sb.ToString
    End Function

    Private Shared Function IsNumericChar(ByVal c As Char) As Boolean
        Return Char.IsDigit(c) OrElse c = FNC1
    End Function
    ''' <summary>
    ''' FNC1 is 10 so that it pairs with a digit in numeric mode.
    ''' </summary>
    Private Shared Function NumVal(ByVal c As Char) As Integer
        Return If(c = FNC1, 10, AscW(c) - 48)
    End Function
    Private Shared Function DigitRun(ByVal data As String, ByVal i As Integer) As Integer
        Dim n As Integer = 0
        While i + n < data.Length AndAlso Char.IsDigit(data(i + n))
            n += 1
        End While
        Return n
    End Function
    Private Shared Function AlphaRun(ByVal data As String, ByVal i As Integer) As Integer
        Dim n As Integer = 0
        While i + n < data.Length AndAlso (Char.IsDigit(data(i + n)) OrElse (data(i + n) >= "A"c AndAlso data(i + n) <= "Z"c) OrElse "*,-./".IndexOf(data(i + n)) >= 0)
            n += 1
        End While
        Return n
    End Function
    Private Shared Function ISO646Bits(ByVal c As Char) As String
        If c = FNC1 Then Return "01111"
        If Char.IsDigit(c) Then Return ToBinary(AscW(c) - 43, 5)
        ' Digits share the 5-bit alphanumeric values. Capital letters use code−1 in 7 bits ("A" is
        ' 64) and small letters code−7 ("a" is 90). The punctuation list, ending in a space, maps
        ' to 232 onward in 8 bits.
        If c >= "A"c AndAlso c <= "Z"c Then Return ToBinary(AscW(c) - 1, 7)
        If c >= "a"c AndAlso c <= "z"c Then Return ToBinary(AscW(c) - 7, 7)
        Dim p As Integer = "!""%&'()*+,-./:;<=>?_ ".IndexOf(c)
        If p >= 0 Then Return ToBinary(232 + p, 8)
        Return Nothing
    End Function

    ''' <summary>Pads a bit string to the length with the latch pattern of the mode it ends in.</summary>
    Friend Shared Function PadBits(ByVal bits As String, ByVal length As Integer, ByVal mode As Integer) As String
        Dim sb As New StringBuilder(bits)
        ' Numeric mode with room for four bits first writes the latch "0000". The alphanumeric
        ' padding pattern then repeats and is cut to length. With 20 bits and a length of 26 this
        ' gives 20 + "0000" + "00".
        If mode = 1 AndAlso length - sb.Length >= 4 Then sb.Append("0000")
        ' With fewer than four bits free in numeric mode, the gap is filled with zeros.
        If mode = 1 AndAlso length - sb.Length < 4 AndAlso sb.Length < length AndAlso Not sb.ToString.EndsWith("0000") Then
            sb.Append("0"c, length - sb.Length)
        End If
        While sb.Length < length
            sb.Append("00100")
        End While
        Return sb.ToString.Substring(0, length)
    End Function

    ''' <summary>The 12-bit symbol character values of a DataBar Expanded symbol, check first.</summary>
    Friend Function ExpandedCharacters(ByVal element As String, ByVal linked As Boolean, ByVal segments As Integer) As List(Of Integer)
        Dim bits As New StringBuilder(If(linked, "1", "0"))
        Dim rest As String
        ' Method 1 applies when the data begins with (01) and 14 digits. Its check digit must
        ' match and is left out of the bits.
        Dim method1 As Boolean = element.Length >= 16 AndAlso element.StartsWith("01") AndAlso IsDigits(element.Substring(2, 14))
        If method1 Then
            If GS1CheckDigit(element.Substring(2, 13)) <> AscW(element(15)) - 48 Then
                SetError(3, "Invalid check digit: the GTIN's check digit should be " & GS1CheckDigit(element.Substring(2, 13)) & ".")
                Return Nothing
            End If
            ' "1XX" is the method flag plus two placeholder bits. The first GTIN digit follows in
            ' 4 bits, then the next twelve as four 3-digit groups of 10 bits each.
            bits.Append("1XX").Append(ToBinary(AscW(element(2)) - 48, 4))
            For i As Integer = 0 To 3
                bits.Append(ToBinary(CInt(element.Substring(3 + 3 * i, 3)), 10))
            Next
            rest = element.Substring(16)
            ' A FNC1 directly after the GTIN would be redundant and is dropped.
            If rest.StartsWith(FNC1) Then rest = rest.Substring(1)
        Else
            bits.Append("00XX")
            rest = element
        End If
        Dim mode As Integer
        Dim gp As String = GeneralPurposeBits(rest, mode)
        If gp Is Nothing Then Return Nothing
        bits.Append(gp)
        ' At least three data characters, otherwise the bit count rounded up to 12. For example,
        ' 40 bits make 4.
        Dim dataChars As Integer = Math.Max(3, (bits.Length + 11) \ 12)
        ' With stacking, one character is added when the last row would hold just one. With 4
        ' segments and 4 data characters, 5 Mod 4 = 1, so it becomes 5.
        If segments > 0 AndAlso (dataChars + 1) Mod segments = 1 Then dataChars += 1
        If dataChars > 21 Then
            SetError(6, "Too much data for GS1 DataBar Expanded.")
            Return Nothing
        End If
        Dim all As String = PadBits(bits.ToString, dataChars * 12, mode)
        ' These two bits replace the XX placeholders: the first is set when the symbol character
        ' count (data plus check) is odd, the second when it exceeds 14.
        Dim field As String = If((dataChars + 1) Mod 2 = 1, "1", "0") & If(dataChars + 1 > 14, "1", "0")
        all = all.Substring(0, If(method1, 2, 3)) & field & all.Substring(If(method1, 4, 5))
        Dim chars As New List(Of Integer)
        ' Slot 0 holds the check character, which EncodeExpanded fills in after it has the data
        ' widths.
        chars.Add(0)
        For i As Integer = 0 To dataChars - 1
            chars.Add(Convert.ToInt32(all.Substring(i * 12, 12), 2))
        Next
        Return chars
    End Function

    Friend Shared Function ExpandedCharWidths(ByVal v As Integer) As Integer()
        Dim t As New ExpandedDataCharacteristics(v)
        Dim r As Integer = v - t.SumOfPreviousGroups
        ' Eight interleaved widths, odd first. The odd part comes from the quotient by
        ' EvenSubsetTotalValue and the even part from the remainder.
        Dim odd() As Integer = GetWidths(r \ t.EvenSubsetTotalValue, t.OddSubsetModules, 4, t.OddWidestElements, False)
        Dim even() As Integer = GetWidths(r Mod t.EvenSubsetTotalValue, t.EvenSubsetModules, 4, t.EvenWidestElements, True)
        Return New Integer() {odd(0), even(0), odd(1), even(1), odd(2), even(2), odd(3), even(3)}
    End Function

    Friend Sub EncodeExpanded(ByVal data As String, ByVal linked As Boolean, ByVal segments As Integer)
        Dim element As String = ParseElementString(data)
        If element Is Nothing Then Return
        If element.Length = 0 Then
            SetError(1, "No data to encode.")
            Return
        End If
        HRText = If(IncludeAI, data, data.Replace("(", "").Replace(")", ""))
        ' A positive segment count is rounded down to even and kept within 2 to 22: 5 becomes 4, 1
        ' becomes 2, 30 becomes 22. A value of 0 or less keeps one row.
        If segments > 0 Then segments = Math.Max(2, Math.Min(22, segments - segments Mod 2))
        Dim chars As List(Of Integer) = ExpandedCharacters(element, linked, segments)
        If chars Is Nothing Then Return
        Dim s As Integer = chars.Count
        ' The number of finders is ceil(s/2), and entry k holds k+2 finders. s=4 picks {0,1}; s=22
        ' picks entry 9, with eleven finders.
        Dim seq() As Integer = FinderSequences((s + 1) \ 2 - 2)
        Dim widths As New List(Of Integer()) From {Nothing}
        Dim checksum As Integer = 0
        For c As Integer = 1 To s - 1
            Dim w() As Integer = ExpandedCharWidths(chars(c))
            widths.Add(w)
            ' The weight position of data character c depends on the finder value of its pair and
            ' on its side, not only on its index.
            Dim row As Integer = 2 * seq(c \ 2) + (c Mod 2) - 1
            For j As Integer = 0 To 7
                checksum += w(j) * PowMod(3, 8 * row + j, 211)
            Next
        Next
        ' Mod binds before +, so the check value is 211·(s−4) plus the checksum mod 211. With s=6
        ' it is 422 plus the remainder.
        widths(0) = ExpandedCharWidths(211 * (s - 4) + checksum Mod 211)
        ' A row holds segments characters, each even one followed by its finder and each odd one
        ' reversed. A pair is 49 modules, so a row starting on an odd pair starts dark.
        Dim perRow As Integer = If(segments > 0, segments, s)
        Dim rowCount As Integer = (s + perRow - 1) \ perRow
        Dim rows As New List(Of String)
        Dim seps As New List(Of String)
        For r As Integer = 0 To rowCount - 1
            Dim el As New List(Of Integer)({1, 1})
            Dim finderCount As Integer = 0
            ' Even positions add a character and then the finder of its pair, odd positions the
            ' character reversed. Each row begins and ends with a 1,1 guard.
            For pos As Integer = r * perRow To Math.Min(s, (r + 1) * perRow) - 1
                If pos Mod 2 = 0 Then
                    el.AddRange(widths(pos))
                    el.AddRange(ExpandedFinders(seq(pos \ 2)))
                    finderCount += 1
                Else
                    el.AddRange(widths(pos).Reverse)
                End If
            Next
            el.AddRange({1, 1})
            Dim row As String = WidthsToModules(el, perRow Mod 4 <> 0 AndAlso r Mod 2 = 1)
            Dim sep As New StringBuilder(New String("0"c, row.Length))
            For i As Integer = 0 To row.Length - 1
                If row(i) = "0"c Then sep(i) = "1"c
            Next
            ' Over the finders, light modules of the row alternate dark and light in the separator.
            For f As Integer = 0 To finderCount - 1
                ' Finder f of the row covers modules 19+49f to 33+49f.
                For i As Integer = 19 + 49 * f To 33 + 49 * f
                    If row(i) = "0"c Then
                        sep(i) = If(row(i - 1) = "1"c OrElse sep(i - 1) = "0"c, "1"c, "0"c)
                    Else
                        sep(i) = "0"c
                    End If
                Next
            Next
            ' The four end modules of the separator are light, as in the stacked forms.
            For i As Integer = 0 To 3
                sep(i) = "0"c : sep(row.Length - 1 - i) = "0"c
            Next
            Dim sepText As String = sep.ToString
            ' With a multiple of four segments, the even rows read right to left, except a
            ' partial last row with an odd number of finders, which moves one module right.
            If perRow Mod 4 = 0 AndAlso r Mod 2 = 1 Then
                ' The test compares with the first row's length, so only a shorter row with an odd
                ' finder count is shifted instead of reversed.
                If r > 0 AndAlso row.Length <> rows(0).Length AndAlso finderCount Mod 2 = 1 Then
                    row = "0" & row : sepText = "0" & sepText
                Else
                    row = StrReverse(row) : sepText = StrReverse(sepText)
                End If
            End If
            rows.Add(row)
            seps.Add(sepText)
        Next
        ' Every row and separator is padded with light modules on the right to the first row's
        ' width.
        Dim width As Integer = rows(0).Length
        Dim midRow As New StringBuilder(New String("0"c, width))
        For i As Integer = 5 To width - 5 Step 2
            midRow(i) = "1"c
        Next
        If linked Then
            Dim fps As New List(Of Integer)
            ' Finder positions for the linked separator are 19 and 70 in each 98 modules, added
            ' only while 13 modules fit.
            For f As Integer = 0 To rows(0).Length - 14 Step 98
                fps.Add(19 + f)
                If 70 + f <= rows(0).Length - 13 Then fps.Add(70 + f)
            Next
            EncodedRows.Add(New SymbolRow(Separator(rows(0), 4, 4, fps, 13, False), 1, False))
        End If
        For r As Integer = 0 To rowCount - 1
            ' Between rows r and r+1 come row r's separator, the middle row, then row r+1's
            ' separator. Each data row is 34X high.
            If r > 0 Then EncodedRows.Add(New SymbolRow(seps(r).PadRight(width, "0"c), 1, False))
            EncodedRows.Add(New SymbolRow(rows(r).PadRight(width, "0"c), 34, True))
            If r < rowCount - 1 Then
                EncodedRows.Add(New SymbolRow(seps(r).PadRight(width, "0"c), 1, False))
                EncodedRows.Add(New SymbolRow(midRow.ToString, 1, False))
            End If
        Next
    End Sub

#End Region

    ''' <summary>
    ''' When True, GTIN symbols show "(01)" before the digits and Expanded shows the brackets as
    ''' entered. When False, the brackets are removed.
    ''' </summary>
    Friend IncludeAI As Boolean = True

End Class
End Namespace
