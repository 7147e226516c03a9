Imports System.Text

Namespace Windows.Forms.Databar_Barcode
''' <summary>
''' The linear components of composite symbols (EAN-13, EAN-8, UPC-A, UPC-E, GS1-128), the 2D
''' composite component (ISO/IEC 24723) and the standalone MicroPDF417 and PDF417 symbols.
''' </summary>
Partial Public Class DatabarEncoder

    ''' <summary>Modules of the last linear row and where it starts, for the composite layout.</summary>
    Private linearWidth As Integer
    ''' <summary>
    ''' Code 128 values from the start character to the last data character. EncodeLinearComponent
    ''' saves them before any linkage character is added, so AddCompositeComponent can rebuild the
    ''' row with the CC-C linkage character instead.
    ''' </summary>
    Private code128Values As List(Of Integer)
    ''' <summary>
    ''' Code 128 set in force after the last data character (A, B or C). It decides which value ends
    ''' the row as the linkage character.
    ''' </summary>
    Private code128LastSet As Char

#Region "EAN and UPC"
    ''' <summary>
    ''' Ten seven-module patterns, indexed by digit value. EANDigit derives the even and right-hand
    ''' forms from these by complement and reversal, so only this set is stored.
    ''' </summary>
    Private Shared ReadOnly EANLeftOdd() As String = {"0001101", "0011001", "0010011", "0111101", "0100011", "0110001", "0101111", "0111011", "0110111", "0001011"}
    ''' <summary>
    ''' Indexed by the leading EAN-13 digit. Letter k gives the O or E form for left digit k + 1, so
    ''' the leading digit is carried by parity alone and has no bars of its own.
    ''' </summary>
    Private Shared ReadOnly EANParity() As String = {"OOOOOO", "OOEOEE", "OOEEOE", "OOEEEO", "OEOOEE", "OEEOOE", "OEEEOO", "OEOEOE", "OEOEEO", "OEEOEO"}
    ''' <summary>
    ''' Indexed by the UPC-E check digit. EncodeLinearComponent flips every letter when the number
    ''' system is 1.
    ''' </summary>
    Private Shared ReadOnly UPCEParity() As String = {"EEEOOO", "EEOEOO", "EEOOEO", "EEOOOE", "EOEEOO", "EOOEEO", "EOOOEE", "EOEOEO", "EOEOOE", "EOOEOE"}

    ''' <summary>
    ''' Swaps 0 and 1 through a placeholder, because replacing one digit directly by the other would
    ''' leave only one digit value. Example: "0001101" becomes "1110010".
    ''' </summary>
    Private Shared Function Complement(ByVal s As String) As String
        Return s.Replace("0", "x").Replace("1", "0").Replace("x", "1")
    End Function
    ''' <summary>Left-hand odd (A), even (B) or right-hand (C) pattern of a digit.</summary>
    Private Shared Function EANDigit(ByVal d As Char, ByVal parity As Char) As String
        ' Subtracting 48, the code of "0", maps "0"–"9" to 0–9. Callers pass only digits that
        ' ReadDigits or ReadUPCE have already checked.
        Dim odd As String = EANLeftOdd(AscW(d) - 48)
        Select Case parity
            Case "O"c : Return odd
            ' E is the reversed complement: "0001101" becomes "1110010", then "0100111". Any other
            ' letter, such as R, gives the plain complement.
            Case "E"c : Return StrReverse(Complement(odd))
            Case Else : Return Complement(odd)
        End Select
    End Function

    ''' <summary>
    ''' Reads digits of the given length, with or without their check digit; returns them with the
    ''' check digit, or Nothing with an error set.
    ''' </summary>
    Private Function ReadDigits(ByVal data As String, ByVal length As Integer, ByVal name As String) As String
        Dim s As String = data.Trim
        ' Example for EAN-13 (length 13): 12 or 13 digits pass. 11 or 14 digits, or any non-digit,
        ' set error 7.
        If Not IsDigits(s) OrElse (s.Length <> length - 1 AndAlso s.Length <> length) Then
            SetError(7, name & " needs " & (length - 1) & " digits, or " & length & " with the check digit.")
            Return Nothing
        End If
        ' The check digit is always computed over the first length − 1 digits. A supplied check
        ' digit is only compared against it.
        Dim check As Integer = GS1CheckDigit(s.Substring(0, length - 1))
        If s.Length = length AndAlso AscW(s(length - 1)) - 48 <> check Then
            SetError(3, "Invalid check digit: the " & name & " check digit should be " & check & ".")
            Return Nothing
        End If
        ' The result is always length characters long and ends with the computed check digit.
        Return s.Substring(0, length - 1) & check
    End Function

    ''' <summary>
    ''' Builds a 95-module row: guard 101, six left digits (42 modules) with parity chosen by d(0),
    ''' centre 01010, six right digits in R form, then guard 101. d(0) is never drawn. UPC-A passes
    ''' a leading "0", whose parity row is all O.
    ''' </summary>
    Private Function EAN13Modules(ByVal d As String) As String
        Dim sb As New StringBuilder("101")
        For i As Integer = 1 To 6
            sb.Append(EANDigit(d(i), EANParity(AscW(d(0)) - 48)(i - 1)))
        Next
        sb.Append("01010")
        For i As Integer = 7 To 12
            sb.Append(EANDigit(d(i), "R"c))
        Next
        Return sb.Append("101").ToString
    End Function

    ''' <summary>UPC-E: number system, six digits and the check digit of the expanded UPC-A.</summary>
    Private Function ReadUPCE(ByVal data As String, ByVal system As String) As String
        Dim s As String = data.Trim
        If Not IsDigits(s) OrElse s.Length < 6 OrElse s.Length > 8 Then
            SetError(7, "UPC-E needs 6 digits, 7 with the number system, or 8 with the check digit.")
            Return Nothing
        End If
        ' With six digits the number system comes from the UPCESystem setting, and any value other
        ' than "1" gives 0.
        If s.Length = 6 Then s = If(system = "1", "1", "0") & s
        ' A system digit above 1 can only arrive here in 7- or 8-digit input.
        If s(0) > "1"c Then
            SetError(7, "The UPC-E number system must be 0 or 1.")
            Return Nothing
        End If
        Dim e As String = s.Substring(1, 6)
        Dim upca As String
        ' The last UPC-E digit decides where the zeros go in UPC-A's ten digits after the system
        ' digit. Example: 123456 ends in 6, giving 12345 & 0000 & 6 = 1234500006. 123450 ends in
        ' 0, giving 12 & 0 & 0000 & 345 = 1200000345.
        Select Case e(5)
            Case "0"c, "1"c, "2"c : upca = e.Substring(0, 2) & e(5) & "0000" & e.Substring(2, 3)
            Case "3"c : upca = e.Substring(0, 3) & "00000" & e.Substring(3, 2)
            Case "4"c : upca = e.Substring(0, 4) & "00000" & e(4)
            Case Else : upca = e.Substring(0, 5) & "0000" & e(5)
        End Select
        ' The check digit covers the expanded 11 digits (system plus ten), not the UPC-E digits.
        Dim check As Integer = GS1CheckDigit(s(0) & upca)
        If s.Length = 8 AndAlso AscW(s(7)) - 48 <> check Then
            SetError(3, "Invalid check digit: the UPC-E check digit should be " & check & ".")
            Return Nothing
        End If
        ' Returns 8 characters: system, six digits and check. EncodeLinearComponent reads the
        ' parity row from index 7.
        Return s.Substring(0, 7) & check
    End Function
#End Region

#Region "Code 128"
    ''' <summary>
    ''' 107 width patterns, indexed by Code 128 value. Entries 0–105 have six element widths and
    ''' entry 106, the stop, has seven. Code128Modules looks up every value here, the checksum and
    ''' stop included.
    ''' </summary>
    Private Shared ReadOnly Code128Patterns() As String = {
        "212222", "222122", "222221", "121223", "121322", "131222", "122213", "122312", "132212", "221213", "221312", "231212", "112232", "122132",
        "122231", "113222", "123122", "123221", "223211", "221132", "221231", "213212", "223112", "312131", "311222", "321122", "321221", "312212",
        "322112", "322211", "212123", "212321", "232121", "111323", "131123", "131321", "112313", "132113", "132311", "211313", "231113", "231311",
        "112133", "112331", "132131", "113123", "113321", "133121", "313121", "211331", "231131", "213113", "213311", "213131", "311123", "311321",
        "331121", "312113", "312311", "332111", "314111", "221411", "431111", "111224", "111422", "121124", "121421", "141122", "141221", "112214",
        "112412", "122114", "122411", "142112", "142211", "241211", "221114", "413111", "241112", "134111", "111242", "121142", "121241", "114212",
        "124112", "124211", "411212", "421112", "421211", "212141", "214121", "412121", "111143", "111341", "131141", "114113", "114311", "411113",
        "411311", "113141", "114131", "311141", "411131", "211412", "211214", "211232", "2331112"}

    Private Shared Function DigitPairAhead(ByVal data As String, ByVal i As Integer) As Integer
        Dim n As Integer = 0
        While i + n < data.Length AndAlso (Char.IsDigit(data(i + n)) OrElse data(i + n) = FNC1)
            n += 1
        End While
        Return n
    End Function

    ''' <summary>
    ''' Code 128 values (start to the last data character) of the data, FNC1 as ChrW(202). Auto
    ''' takes set C for runs of four digits or more and set B (A for control characters) otherwise;
    ''' a chosen set is kept throughout.
    ''' </summary>
    Private Function Code128Encode(ByVal data As String, ByVal setChoice As Databar.Code128CharacterSets, ByRef lastSet As Char) As List(Of Integer)
        Dim v As New List(Of Integer)
        Dim cur As Char
        Dim i As Integer = 0
        ' A space means Auto. A, B or C forces that set for every character, and any character
        ' outside it fails with error 8.
        Dim fixedSet As Char = " "c
        Select Case setChoice
            Case Databar.Code128CharacterSets.A : fixedSet = "A"c
            Case Databar.Code128CharacterSets.B : fixedSet = "B"c
            Case Databar.Code128CharacterSets.C : fixedSet = "C"c
        End Select
        ' Each pass picks the wanted set for the character at i, emits a start or switch value
        ' when that set differs from cur, then emits one value (two digits in set C, or one
        ' character).
        While i < data.Length
            Dim c As Char = data(i)
            ' The first matching test decides want. A leading FNC1 goes to set C when two or more
            ' digits follow it, so the first pair needs no switch.
            Dim want As Char
            If fixedSet <> " "c Then
                want = fixedSet
            ElseIf c = FNC1 AndAlso cur = Nothing AndAlso CountDigits(data, i + 1) >= 2 Then
                want = "C"c
            ElseIf cur = "C"c AndAlso (c = FNC1 OrElse (Char.IsDigit(c) AndAlso i + 1 < data.Length AndAlso Char.IsDigit(data(i + 1)))) Then
                want = "C"c
            ElseIf Char.IsDigit(c) AndAlso CountDigits(data, i) >= If(i = 0 OrElse CountDigits(data, i) + i = data.Length, 4, 6) AndAlso CountDigits(data, i) Mod 2 = 0 Then
                want = "C"c
            ElseIf Char.IsDigit(c) AndAlso CountDigits(data, i) >= 4 AndAlso (i = 0 OrElse cur = "C"c) Then
                want = "C"c
            ElseIf AscW(c) < 32 Then
                want = "A"c
            ElseIf cur = "A"c AndAlso AscW(c) < 96 Then
                want = "A"c
            Else
                want = "B"c
            End If
            ' Example "12345": the run is odd at i = 0, so "1" goes in B (start 104, value 17). At
            ' i = 1 the run of 4 reaches the end and goes to C (switch 99, then 23 and 45).
            If want = "C"c AndAlso fixedSet = " "c AndAlso Char.IsDigit(c) AndAlso CountDigits(data, i) Mod 2 = 1 AndAlso cur <> "C"c Then
                ' An odd run starts with one digit in set A or B.
                want = If(cur = "A"c, "A"c, "B"c)
            End If
            ' cur starts as Nothing (ChrW(0)), so the first character always emits a start value:
            ' 103, 104 or 105 for A, B or C. Later changes emit the switch values 101, 100 or 99.
            If cur <> want Then
                If v.Count = 0 Then
                    v.Add(If(want = "A"c, 103, If(want = "B"c, 104, 105)))
                Else
                    v.Add(If(want = "A"c, 101, If(want = "B"c, 100, 99)))
                End If
                cur = want
            End If
            If c = FNC1 Then
                ' FNC1 is value 102 in all three sets.
                v.Add(102) : i += 1
            ElseIf cur = "C"c Then
                ' Auto chooses C only for FNC1 or digit pairs, so this error comes from a forced
                ' set C meeting an odd or non-digit tail.
                If i + 1 >= data.Length OrElse Not Char.IsDigit(c) OrElse Not Char.IsDigit(data(i + 1)) Then
                    SetError(8, "Code 128 set C encodes only pairs of digits.")
                    Return Nothing
                End If
                ' Two digits become one value; for example, "07" gives 7.
                v.Add(CInt(data.Substring(i, 2))) : i += 2
            ElseIf cur = "A"c Then
                If AscW(c) > 95 Then
                    SetError(8, "The character '" & c & "' is not in Code 128 set A.")
                    Return Nothing
                End If
                ' Control codes 0–31 map to 64–95, and codes 32–95 map to 0–63. Example: tab (9)
                ' gives 73 and "A" (65) gives 33.
                v.Add(If(AscW(c) < 32, AscW(c) + 64, AscW(c) - 32)) : i += 1
            Else
                If AscW(c) < 32 OrElse AscW(c) > 127 Then
                    SetError(8, "The character '" & c & "' is not in Code 128 set B.")
                    Return Nothing
                End If
                ' Set B value is the code minus 32; for example, "a" (97) gives 65.
                v.Add(AscW(c) - 32) : i += 1
            End If
        End While
        lastSet = cur
        Return v
    End Function

    ''' <summary>
    ''' Counts consecutive digits from i. FNC1 ends the run, and the count is 0 when data(i) is not
    ''' a digit or i is past the end.
    ''' </summary>
    Private Shared Function CountDigits(ByVal data As String, ByVal i As Integer) As Integer
        Dim n As Integer = 0
        While i + n < data.Length AndAlso Char.IsDigit(data(i + n))
            n += 1
        End While
        Return n
    End Function

    Private Shared Function Code128Modules(ByVal values As List(Of Integer)) As String
        ' The checksum weights the start value by 1 and each later value by its position. Example
        ' {104, 33}: 104 + 1·33 = 137, and 137 Mod 103 = 34 is appended before stop 106.
        Dim sum As Integer = values(0)
        For i As Integer = 1 To values.Count - 1
            sum += i * values(i)
        Next
        Dim sb As New StringBuilder
        For Each v As Integer In values.Concat({sum Mod 103, 106})
            Dim widths As New List(Of Integer)
            ' Each pattern digit is one element width in modules. WidthsToModules turns the list
            ' into module characters.
            For Each ch As Char In Code128Patterns(v)
                widths.Add(AscW(ch) - 48)
            Next
            sb.Append(WidthsToModules(widths, True))
        Next
        Return sb.ToString
    End Function
#End Region

    ''' <summary>
    ''' EAN-13, EAN-8, UPC-A, UPC-E or Code 128 (GS1-128 for AI element strings). Linked to a
    ''' composite component, GS1-128 ends with its linkage character.
    ''' </summary>
    Friend Sub EncodeLinearComponent(ByVal data As String, ByVal kind As Databar.Symbologies, ByVal linked As Boolean, ByVal setChoice As Databar.Code128CharacterSets, ByVal upceSystem As String)
        Dim row As String = Nothing
        Select Case kind
            Case Databar.Symbologies.Ean13
                Dim d As String = ReadDigits(data, 13, "EAN-13")
                If d Is Nothing Then Return
                row = EAN13Modules(d) : HRText = d
            Case Databar.Symbologies.UPCa
                Dim d As String = ReadDigits(data, 12, "UPC-A")
                If d Is Nothing Then Return
                row = EAN13Modules("0" & d) : HRText = d
            Case Databar.Symbologies.Ean8
                Dim d As String = ReadDigits(data, 8, "EAN-8")
                If d Is Nothing Then Return
                Dim sb As New StringBuilder("101")
                For i As Integer = 0 To 7
                    If i = 4 Then sb.Append("01010")
                    sb.Append(EANDigit(d(i), If(i < 4, "O"c, "R"c)))
                Next
                row = sb.Append("101").ToString : HRText = d
            Case Databar.Symbologies.UPCe
                Dim d As String = ReadUPCE(data, upceSystem)
                If d Is Nothing Then Return
                Dim parity As String = UPCEParity(AscW(d(7)) - 48)
                Dim sb As New StringBuilder("101")
                For i As Integer = 0 To 5
                    Dim p As Char = parity(i)
                    If d(0) = "1"c Then p = If(p = "E"c, "O"c, "E"c)
                    sb.Append(EANDigit(d(i + 1), p))
                Next
                row = sb.Append("010101").ToString : HRText = d
            Case Databar.Symbologies.Code128
                ' Input that begins with "(" is read as AI element strings. ParseElementString
                ' returns the text to encode, or Nothing after setting an error.
                Dim gs1 As Boolean = data.StartsWith("(")
                Dim text As String = data
                If gs1 Then
                    text = ParseElementString(data)
                    If text Is Nothing Then Return
                    ' Example: "(01)09521234543213" shows as "0109521234543213" unless IncludeAI
                    ' keeps the brackets.
                    HRText = If(IncludeAI, data, data.Replace("(", "").Replace(")", ""))
                Else
                    HRText = data
                End If
                If text.Length = 0 Then
                    SetError(1, "No data to encode.")
                    Return
                End If
                If linked AndAlso Not gs1 Then
                    SetError(10, "The linear component of a composite symbol needs AI element strings such as (01)09521234543213.")
                    Return
                End If
                Dim lastSet As Char
                ' GS1 data gets a leading FNC1 and plain text does not.
                Dim v As List(Of Integer) = Code128Encode(If(gs1, FNC1 & text, text), setChoice, lastSet)
                If v Is Nothing Then Return
                ' Set C starts before FNC1 only when digits follow; otherwise start in B.
                code128Values = New List(Of Integer)(v)
                code128LastSet = lastSet
                ' The CC-A/CC-B linkage character is 101 after set C and 99 otherwise. It is added
                ' to v only, not to code128Values.
                If linked Then v.Add(If(lastSet = "C"c, 101, 99))
                row = Code128Modules(v)
        End Select
        ' AddCompositeComponent reads linearWidth to place Code 128 offsets and to choose CC-C
        ' columns.
        linearWidth = row.Length
        EncodedRows.Add(New SymbolRow(row, If(kind = Databar.Symbologies.Code128, 30, 60), True))
    End Sub

    ''' <summary>
    ''' Adds the 2D component above the symbol already encoded: CC-A when the data fits one, else
    ''' CC-B (both MicroPDF417) or, above GS1-128, CC-C (PDF417) when CC-B cannot hold it. The
    ''' bit string comes from CompositeBarcode.
    ''' </summary>
    Friend Sub AddCompositeComponent(ByVal compositeData As String, ByVal kind As Databar.Symbologies, ByVal pdfColumns As Integer)
        If Not compositeData.StartsWith("(") Then
            SetError(11, "Composite data must be AI element strings such as (10)ABC123.")
            Return
        End If
        Dim element As String = ParseElementString(compositeData)
        If element Is Nothing Then Return
        Dim cols As Integer
        Dim ccOffset As Integer = 0, linOffset As Integer = 0
        ' cols is the MicroPDF417 column count of the 2D part. ccOffset shifts the 2D rows right
        ' and linOffset shifts the separators and linear rows right, both in modules.
        Select Case kind
            Case Databar.Symbologies.Ean13, Databar.Symbologies.UPCa : cols = 4 : linOffset = 3
            Case Databar.Symbologies.Ean8 : cols = 3 : linOffset = 4
            Case Databar.Symbologies.UPCe : cols = 2 : linOffset = 3
            Case Databar.Symbologies.Databar, Databar.Symbologies.DatabarTruncated : cols = 4 : linOffset = 4
            Case Databar.Symbologies.DatabarStacked, Databar.Symbologies.DatabarStackedOmnidirectional : cols = 2 : ccOffset = 1
            Case Databar.Symbologies.DatabarLimited : cols = 3 : ccOffset = 1
            Case Databar.Symbologies.DatabarExpanded : cols = 4 : ccOffset = 2
            Case Databar.Symbologies.Code128 : cols = 4
            Case Else
                SetError(12, "A composite component goes only with a linear symbology.")
                Return
        End Select
        Dim ccRows As List(Of String) = Nothing
        Dim rowHeight As Integer = 2
        Dim ccaBits As String = New CompositeBarcode(element, cols).GetCompositeBarcodeCCA()
        ' Row k lists the CC-A bit lengths accepted for cols = k + 2. Any other length goes on to
        ' CC-B.
        Dim ccaSizes()() As Integer = {New Integer() {59, 78, 88, 108, 118, 138, 167}, New Integer() {78, 98, 118, 138, 167}, New Integer() {78, 108, 138, 167, 197}}
        If ccaSizes(cols - 2).Contains(ccaBits.Length) Then
            ' CC-A: each 69 bits (or fewer at the end) become bits \ 10 + 1 base-928 codewords.
            Dim cws As New List(Of Integer)
            ' Each 69-bit chunk is read as a binary number and rewritten in base 928, most
            ' significant digit first. Example: 69 bits give 69 \ 10 + 1 = 7 codewords, and 78
            ' bits give 7 + (9 \ 10 + 1) = 8.
            For start As Integer = 0 To ccaBits.Length - 1 Step 69
                Dim chunk As String = ccaBits.Substring(start, Math.Min(69, ccaBits.Length - start))
                Dim digits(chunk.Length \ 10) As Integer
                For Each bit As Char In chunk
                    Dim carry As Integer = If(bit = "1"c, 1, 0)
                    ' Each bit doubles every base-928 digit and adds the bit, working from the
                    ' least significant end so overflow carries leftward. digits(0) ends up most
                    ' significant.
                    For j As Integer = digits.Length - 1 To 0 Step -1
                        Dim t As Integer = digits(j) * 2 + carry
                        digits(j) = t Mod 928
                        carry = t \ 928
                    Next
                Next
                cws.AddRange(digits)
            Next
            ' A result of Nothing means the codewords did not fit, which sends the data on to
            ' CC-B.
            ccRows = MicroPDF417.Encode(cws, cols, True)
        End If
        If ccRows Is Nothing Then
            Dim bits As String = New CompositeBarcode(element, cols).GetCompositeBarcode()
            Dim bytes As New List(Of Integer)
            ' Groups of eight bits, most significant first, become byte values for byte
            ' compaction.
            For i As Integer = 0 To bits.Length - 8 Step 8
                bytes.Add(Convert.ToInt32(bits.Substring(i, 8), 2))
            Next
            ' Codeword 920 is placed ahead of the byte-compacted data.
            Dim cws As New List(Of Integer)({920})
            cws.AddRange(PDF417.ByteCompaction(bytes))
            ccRows = MicroPDF417.Encode(cws, cols, False)
            ' Over EAN-8 and DataBar Limited, CC-B takes different offsets from CC-A.
            If ccRows IsNot Nothing AndAlso kind = Databar.Symbologies.Ean8 Then linOffset = 14
            If ccRows IsNot Nothing AndAlso kind = Databar.Symbologies.DatabarLimited Then ccOffset = 0 : linOffset = 9
            If ccRows Is Nothing AndAlso kind = Databar.Symbologies.Code128 Then
                ' CC-C: the linear symbol ends with the CC-C linkage character instead.
                Dim v As New List(Of Integer)(code128Values)
                ' The CC-C linkage value is 101 after set C, 100 after A and 99 after B. It
                ' replaces the CC-A/B linkage by rebuilding the whole row from the saved values.
                v.Add(If(code128LastSet = "C"c, 101, If(code128LastSet = "A"c, 100, 99)))
                EncodedRows(EncodedRows.Count - 1).Modules = Code128Modules(v)
                linearWidth = EncodedRows(EncodedRows.Count - 1).Modules.Length
                ' m counts bytes with every six taken as five. Example: 20 bytes give 3·5 + 2 =
                ' 17, which is level 2.
                Dim m As Integer = bytes.Count \ 6 * 5 + bytes.Count Mod 6
                Dim level As Integer = If(m <= 40, 2, If(m <= 160, 3, If(m <= 320, 4, 5)))
                ' Example: a linear width of 134 gives (134 − 52) \ 17 = 4 columns, with a floor
                ' of 1.
                Dim ccCols As Integer = Math.Max(1, (linearWidth - 52) \ 17)
                ' Columns are added while the symbol would need more than 30 rows.
                While (cws.Count + 1 + (2 << level) + ccCols - 1) \ ccCols > 30 AndAlso ccCols < 30
                    ccCols += 1
                End While
                ccRows = PDF417.Encode(cws, ccCols, 0, level, False)
                rowHeight = 3
                linOffset = 7
            End If
        End If
        If ccRows Is Nothing Then
            SetError(13, "Too much composite data for the composite component.")
            Return
        End If
        ' linOffset still 0 means CC-A or CC-B over GS1-128. s counts symbol characters (11
        ' modules each, plus 2 more for the stop). Example: 90 modules give s = 8, p = 0 and x =
        ' 77 + 10 + 2 − 99 = −10, so the linear rows move 10 right. s = 20 gives p = 5 and x = 65,
        ' so the 2D rows move instead.
        If kind = Databar.Symbologies.Code128 AndAlso linOffset = 0 Then
            Dim s As Integer = (linearWidth - 2) \ 11
            Dim p As Integer = (s - 9) \ 2
            Dim x As Integer = (s - p - 1) * 11 + 10 + If(p = 0, 2, 0) - 99
            If x > 0 Then ccOffset = x Else linOffset = -x
        End If
        ' The separator: for EAN and UPC guard marks, for GS1-128 the complement of the linear
        ' row; DataBar symbols already begin with theirs.
        Dim linearRows As New List(Of SymbolRow)(EncodedRows)
        ' The linear rows are set aside so the 2D rows can be added first, top to bottom.
        EncodedRows.Clear()
        For Each r As String In ccRows
            EncodedRows.Add(New SymbolRow(New String("0"c, ccOffset) & r, rowHeight, False))
        Next
        Dim pad As New String("0"c, linOffset)
        Select Case kind
            Case Databar.Symbologies.Ean13, Databar.Symbologies.UPCa, Databar.Symbologies.Ean8, Databar.Symbologies.UPCe
                Dim w As Integer = linearRows(0).Modules.Length
                ' The outer separator reaches one module past each side of the linear row, and the
                ' inner one marks its first and last modules, both shifted by linOffset. Every
                ' EAN/UPC case sets linOffset to at least 3, so linOffset − 1 is never negative.
                Dim outer As String = New String("0"c, linOffset - 1) & "1" & New String("0"c, w) & "1"
                Dim inner As String = pad & "1" & New String("0"c, w - 2) & "1"
                ' Order is inner, outer, inner, each one unit high, between the 2D part and the
                ' linear row.
                EncodedRows.Add(New SymbolRow(inner, 1, False))
                EncodedRows.Add(New SymbolRow(outer, 1, False))
                EncodedRows.Add(New SymbolRow(inner, 1, False))
            Case Databar.Symbologies.Code128
                ' For Code 128 the separator is the linear row with every module inverted, shifted
                ' like the row.
                EncodedRows.Add(New SymbolRow(pad & Complement(linearRows(0).Modules), 1, False))
        End Select
        For Each r As SymbolRow In linearRows
            ' Padding every linear row by linOffset keeps it aligned with the separators above.
            r.Modules = pad & r.Modules
            EncodedRows.Add(r)
        Next
    End Sub

    ''' <summary>A MicroPDF417 or PDF417 symbol of the data, text compacted when it can be and not binary.</summary>
    Friend Sub EncodeStandalone2D(ByVal data As String, ByVal micro As Boolean, ByVal columns As Integer, ByVal rows As Integer, ByVal ecLevel As Integer, ByVal binary As Boolean, ByVal truncate As Boolean, ByVal rowHeight As Integer)
        If data.Length = 0 Then
            SetError(1, "No data to encode.")
            Return
        End If
        Dim bytes As New List(Of Integer)
        ' Code page 28591 is ISO-8859-1, so each character up to U+00FF becomes one byte.
        For Each b As Byte In System.Text.Encoding.GetEncoding(28591).GetBytes(data)
            bytes.Add(b)
        Next
        ' Binary mode skips text compaction. TextCompaction returning Nothing also falls back to
        ' byte compaction.
        Dim cws As List(Of Integer) = If(binary, Nothing, PDF417.TextCompaction(data))
        If cws Is Nothing Then cws = PDF417.ByteCompaction(bytes)
        ' MicroPDF417 columns are clamped to 0–4. PDF417 takes columns, rows, level and truncation
        ' as given.
        Dim result As List(Of String) = If(micro, MicroPDF417.Encode(cws, Math.Min(4, Math.Max(0, columns)), False), PDF417.Encode(cws, columns, rows, ecLevel, truncate))
        If result Is Nothing Then
            SetError(6, "Too much data for the symbol size chosen.")
            Return
        End If
        For Each r As String In result
            ' Every row gets the same height, at least 1.
            EncodedRows.Add(New SymbolRow(r, Math.Max(1, rowHeight), False))
        Next
    End Sub

End Class
End Namespace
