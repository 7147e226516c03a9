Namespace Windows.Forms.PDF417Barcode
    ''' <summary>
    ''' Encodes UserData as PDF417 (ISO/IEC 15438): text or byte compaction as PDF417Mode says, an
    ''' optional Macro PDF417 control block, padding and Reed-Solomon error correction over GF(929).
    ''' EncodePDF417 leaves the codewords row by row in iarrCodeWords and the size it chose in
    ''' runtimeRows, numberPDF417Columns and PDF_ECLevel, which CalculateSizePaint then paints.
    ''' </summary>
    <System.ComponentModel.ToolboxItem(False)> _
    Public Class PDF417Encoder
        Inherits System.Windows.Forms.UserControl

        ''' <summary>
        ''' The text that EncodePDF417 encodes. DTEncodePDF417 overwrites it with its argument, and
        ''' a value of Nothing is encoded as an empty string.
        ''' </summary>
        Friend UserData As String = "MidaDex.com PDF417 Control"
        ''' <summary>
        ''' When set, EncodePDF417 first resolves the "~dNNN" and "~~" escapes through ProcessTilde.
        ''' Otherwise every tilde is encoded as an ordinary character.
        ''' </summary>
        Friend applyTilde As Boolean = True
        ''' <summary>
        ''' EncodePDF417 only tests this for PDF417Modes.Binary. Any other value sends the data
        ''' through encodeTextMode, which mixes text and byte compaction.
        ''' </summary>
        Friend PDF417Mode As PDF417Modes = PDF417Modes.Text
        ''' <summary>
        ''' Truncated PDF417 leaves out the right row indicator and the stop pattern.
        ''' </summary>
        Friend truncated As Boolean = False
        ''' <summary>
        ''' When set, EncodePDF417 writes a control block of four or five codewords (928, two
        ''' segment index codewords, the file ID, and 922 for the last segment). It goes after the
        ''' pad codewords and just before the error correction.
        ''' </summary>
        Friend bMacroPDFEnable As Boolean = False
        ''' <summary>
        ''' Only read while bMacroPDFEnable is set; it then appends 922 as the last data codeword.
        ''' </summary>
        Friend bMacroPDFLastSegment As Boolean = False
        ''' <summary>
        ''' Set by EncodePDF417 when the data cannot be encoded; the painter then draws this text
        ''' instead of the symbol.
        ''' </summary>
        Friend errorDescription As String = ""
        Friend privDoPaint As Boolean = True

        ' The results of EncodePDF417.
        Friend iarrCodeWords As Integer()
        ''' <summary>
        ''' Number of symbol rows, 3 to 90 after a successful encode and 0 after setError.
        ''' DTEncodePDF417 also derives the row indicator values from it.
        ''' </summary>
        Friend runtimeRows As Integer
        ''' <summary>
        ''' Number of data columns only, 1 to 30. The start pattern, both row indicators and the
        ''' stop pattern come on top of these.
        ''' </summary>
        Friend numberPDF417Columns As Integer
        ''' <summary>
        ''' The level the codewords were built with. DTEncodePDF417 folds it into the row indicators
        ''' as level * 3 + (rows - 1) Mod 3.
        ''' </summary>
        Friend PDF_ECLevel As Integer
        ''' <summary>
        ''' Row height as a multiple of the module width.
        ''' </summary>
        Friend xToyRatio As Double = 3

        ''' <summary>
        ''' Backing fields of the inPDF properties. The defaults give level 2, which is 8 error
        ''' correction codewords, with 0 columns and 0 rows, so EncodePDF417 picks the size itself.
        ''' </summary>
        Private ecLevelSetting As Integer = 2, columnsSetting As Integer = 0, rowsSetting As Integer = 0
        ''' <summary>
        ''' Used only while bMacroPDFEnable is set. The segment index becomes two codewords and the
        ''' file ID one.
        ''' </summary>
        Private macroSegmentIndex As Integer = 0, macroFileID As Integer = 0

        ' Codewords with a meaning of their own (ISO/IEC 15438, 5.4).
        Private Const LATCH_TEXT As Integer = 900, LATCH_BYTE As Integer = 901, SHIFT_BYTE As Integer = 913
        ''' <summary>
        ''' 924 opens byte compaction when the run length is a multiple of 6 and 901 otherwise. 928
        ''' opens the Macro PDF417 control block and 922 closes the last segment's block.
        ''' </summary>
        Private Const LATCH_BYTE6 As Integer = 924, MACRO_BLOCK As Integer = 928, MACRO_TERMINATOR As Integer = 922
        ' Text compaction sub-modes.
        Private Const SUB_ALPHA As Integer = 0, SUB_LOWER As Integer = 1, SUB_MIXED As Integer = 2, SUB_PUNCT As Integer = 3
        ''' <summary>
        ''' Mixed sub-mode values 0 to 25 (25 is the punctuation latch) and punctuation values 0 to
        ''' 28 (29 is the alpha latch), in value order.
        ''' </summary>
        Private Const MIXED_CHARS As String = "0123456789&" & vbCr & vbTab & ",:#-.$/+%*=^"
        ''' <summary>
        ''' In a Visual Basic literal the backslash is an ordinary character and the doubled quote
        ''' stands for one quote. The character index therefore matches the punctuation value.
        ''' Several characters (CR, tab, comma, colon, hyphen, period, dollar, slash, asterisk)
        ''' appear in both this set and the mixed set; encodeText takes whichever the current
        ''' sub-mode reaches first.
        ''' </summary>
        Private Const PUNCT_CHARS As String = ";<>@[\]_`~!" & vbCr & vbTab & ",:" & vbLf & "-.$/""|*()?{}'"

        '---------------------------------------------------------------------------
        ''' <summary>
        ''' 0 to 8; the symbol then carries 2 ^ (level + 1) error correction codewords. Other
        ''' values keep the previous level.
        ''' </summary>
        Friend Property inPDFErrorCorrectionLevel() As Integer
            Get
                Return ecLevelSetting
            End Get
            Set(ByVal Value As Integer)
                ' At level 8 the symbol carries 2 << 8 = 512 check codewords. That leaves at most
                ' 928 - 512 - 1 = 415 codewords for the data and the macro block, so long data
                ' fails at high levels even when it fits at low ones.
                If Value >= 0 AndAlso Value <= 8 Then ecLevelSetting = Value
            End Set
        End Property

        ''' <summary>
        ''' 1 to 30 data columns, or 0 to let EncodePDF417 choose. Other values keep the previous
        ''' setting.
        ''' </summary>
        Friend Property inPDFColumns() As Integer
            Get
                Return columnsSetting
            End Get
            Set(ByVal Value As Integer)
                ' 30 is also the upper bound of the automatic column search in EncodePDF417.
                If Value >= 0 AndAlso Value <= 30 Then columnsSetting = Value
            End Set
        End Property

        ''' <summary>
        ''' 3 to 90 rows, or 0 to let EncodePDF417 choose. More rows are used when the data needs
        ''' them. Other values keep the previous setting.
        ''' </summary>
        Friend Property inPDFRows() As Integer
            Get
                Return rowsSetting
            End Get
            Set(ByVal Value As Integer)
                ' 1 and 2 are rejected because EncodePDF417 never builds fewer than 3 rows. A
                ' large request can still be cut back: 90 rows with 30 columns would be 2700
                ' codewords, so EncodePDF417 falls back to the rows the data needs.
                If Value = 0 OrElse (Value >= 3 AndAlso Value <= 90) Then rowsSetting = Value
            End Set
        End Property

        ''' <summary>
        ''' Values below 1 keep the previous ratio.
        ''' </summary>
        Friend Property inXtoYRatio() As Double
            Get
                Return xToyRatio
            End Get
            Set(ByVal Value As Double)
                ' The ratio enters only the automatic size choice in EncodePDF417, where a symbol
                ' row counts as this many modules high.
                If Value >= 1 Then xToyRatio = Value
            End Set
        End Property

        ''' <summary>
        ''' The segment number of this symbol within a Macro PDF417 sequence. EncodePDF417 writes it
        ''' behind the 928 codeword.
        ''' </summary>
        Friend Property inMacroPDFSegmentIndex() As Integer
            Get
                Return macroSegmentIndex
            End Get
            Set(ByVal Value As Integer)
                ' The largest accepted value, 99998, becomes 199998 = 222 * 900 + 198. Both
                ' codewords therefore stay below 900.
                If Value >= 0 AndAlso Value <= 99998 Then macroSegmentIndex = Value
            End Set
        End Property

        ''' <summary>
        ''' Written as a single codeword right after the segment index.
        ''' </summary>
        Friend Property inMacroPDFFileID() As Integer
            Get
                Return macroFileID
            End Get
            Set(ByVal Value As Integer)
                ' The cap at 899 keeps the file ID out of 900 to 928, the range that the constants
                ' above use for latches, shifts and macro markers.
                If Value >= 0 AndAlso Value <= 899 Then macroFileID = Value
            End Set
        End Property
        '---------------------------------------------------------------------------

        ''' <summary>
        ''' Returns UserData with its tilde escapes replaced: "~dNNN" becomes the character with
        ''' the decimal code NNN (capped at 255), so "~d065" is "A" and "~d013" a carriage return,
        ''' and "~~" becomes one "~". Any other tilde is kept as it is.
        ''' </summary>
        Friend Function ProcessTilde() As String
            ' Reads the field rather than a parameter, so DTEncodePDF417 must set UserData before
            ' the encode runs.
            Dim data As String = UserData
            ' Nothing yields an empty string, which EncodePDF417 then encodes as no data
            ' codewords.
            If data Is Nothing Then Return ""
            Dim sb As New System.Text.StringBuilder
            Dim i As Integer = 0
            ' One left-to-right pass. A character produced by an escape is not examined again, so
            ' "~~d065" becomes the literal text "~d065" and not "~A".
            Do While i < data.Length
                Dim ch As Char = data.Chars(i)
                ' The "~~" test comes first, so a doubled tilde is consumed as a pair before
                ' either tilde can start a "~d" escape.
                If ch = "~"c AndAlso i + 1 < data.Length AndAlso data.Chars(i + 1) = "~"c Then
                    sb.Append("~"c)
                    i += 2
                ElseIf ch = "~"c AndAlso i + 4 < data.Length AndAlso data.Chars(i + 1) = "d"c AndAlso _
                    Char.IsDigit(data.Chars(i + 2)) AndAlso Char.IsDigit(data.Chars(i + 3)) AndAlso Char.IsDigit(data.Chars(i + 4)) Then
                    ' The i + 4 bound guarantees three characters after "~d". The cap maps "~d300"
                    ' to ChrW(255), which keeps the result inside the one-byte range that
                    ' byteValue passes through unchanged.
                    sb.Append(ChrW(System.Math.Min(255, Integer.Parse(data.Substring(i + 2, 3)))))
                    i += 5
                Else
                    ' A tilde that starts no complete escape is copied, including "~d1" near the
                    ' end of the text.
                    sb.Append(ch)
                    i += 1
                End If
            Loop
            Return sb.ToString
        End Function

        ''' <summary>
        ''' Encodes UserData (after the tilde escapes when applyTilde is set) with the current
        ''' settings. On success errorDescription is empty and iarrCodeWords holds runtimeRows *
        ''' numberPDF417Columns codewords: the length descriptor, the data, pad codewords (900),
        ''' the Macro PDF417 control block when enabled, and the error correction codewords last.
        ''' </summary>
        Friend Sub EncodePDF417()
            ' Clearing first means a call that fails part way never leaves the previous symbol's
            ' codewords behind.
            errorDescription = ""
            iarrCodeWords = Nothing
            Dim data As String = UserData
            ' ProcessTilde works on UserData itself, so data read from UserData above is replaced
            ' here, not refined.
            If applyTilde Then data = ProcessTilde()
            If data Is Nothing Then data = ""

            Dim dataCW As List(Of Integer)
            ' Binary mode sends the whole string as one byte compaction run. Twelve characters,
            ' for example, give 924 followed by two groups of five codewords, 11 codewords in all.
            If PDF417Mode = PDF417Modes.Binary Then
                dataCW = New List(Of Integer)
                encodeBytes(data, 0, data.Length, dataCW)
            Else
                ' Any mode other than Binary splits the data into text-compacted runs and
                ' byte-compacted runs.
                dataCW = encodeTextMode(data)
            End If

            Dim macroCW As New List(Of Integer)
            If bMacroPDFEnable Then
                ' The segment index is sent as numeric compaction of its five digits behind a
                ' leading 1: segment 3 is 100003 = 111 * 900 + 103.
                macroCW.Add(MACRO_BLOCK)
                ' Segment 0 gives 100000 = 111 * 900 + 100, so the codewords are 111 and 100. The
                ' leading 1 keeps leading zeros of the five digits from being lost.
                macroCW.Add((100000 + macroSegmentIndex) \ 900)
                macroCW.Add((100000 + macroSegmentIndex) Mod 900)
                ' The file ID goes in unchanged as one codeword, 0 to 899.
                macroCW.Add(macroFileID)
                If bMacroPDFLastSegment Then macroCW.Add(MACRO_TERMINATOR)
            End If

            ' 2 << level equals 2 ^ (level + 1): 2 at level 0, 8 at level 2 and 512 at level 8.
            Dim ecCount As Integer = 2 << ecLevelSetting
            ' One codeword for the length descriptor.
            Dim needed As Integer = 1 + dataCW.Count + macroCW.Count + ecCount
            ' A 0 in either setting means that dimension is still open and is filled in by one of
            ' the branches below.
            Dim cols As Integer = columnsSetting, rows As Integer = rowsSetting

            ' 928 is the most codewords a symbol can hold. The check comes before any sizing, so
            ' no combination of rows and columns is tried for data that cannot fit.
            If needed > 928 Then
                setError("The data is too long for a PDF417 symbol at error correction level " & ecLevelSetting & ".")
                Return
            End If
            ' With neither dimension fixed, every column count from 1 to 30 is tried. Each gets
            ' the fewest rows (at least 3) that hold the codewords.
            If cols = 0 AndAlso rows = 0 Then
                ' Automatic: the column count that brings the symbol closest to twice as wide as
                ' it is high.
                Dim best As Double = Double.MaxValue
                ' If no column count passes both limits, cols stays 0 and the check after the
                ' branches reports the error.
                For c As Integer = 1 To 30
                    Dim r As Integer = System.Math.Max(3, ceilDiv(needed, c))
                    ' r can exceed 90 only for small c. The r * c test rejects counts where
                    ' rounding up overshoots 928: needed = 928 with 30 columns would give 31 * 30
                    ' = 930.
                    If r <= 90 AndAlso r * c <= 928 Then
                        ' 17 * c + 69 is the symbol width in modules: 17 per data column, plus 17
                        ' for the start pattern, 17 for each row indicator and 18 for the stop
                        ' pattern. 2 * r * xToyRatio is twice the height in the same units. For
                        ' example, with needed = 20 and ratio 3, one column gives |86 - 120| = 34
                        ' and two columns give |103 - 60| = 43, so 1 column by 20 rows is kept.
                        Dim diff As Double = System.Math.Abs((17 * c + 69) - 2 * r * xToyRatio)
                        ' A strict comparison, so on a tie the smaller column count found first is
                        ' kept.
                        If diff < best Then
                            best = diff
                            cols = c
                            rows = r
                        End If
                    End If
                Next
            ElseIf cols = 0 Then
                ' With only rows fixed, columns follow from the rows and are capped at 30, and
                ' then rows grow if the cap made them too few. For example, needed = 100 with 3
                ' rows gives 34 columns, capped to 30, and then ceilDiv(100, 30) = 4 rows.
                cols = System.Math.Max(1, ceilDiv(needed, rows))
                If cols > 30 Then cols = 30
                rows = System.Math.Max(rows, ceilDiv(needed, cols))
            Else
                ' With columns fixed, rows become the largest of 3, the requested rows and the
                ' rows the data needs. For example, 5 columns and 20 needed codewords with rows
                ' left at 0 give 4 rows.
                rows = System.Math.Max(System.Math.Max(3, rows), ceilDiv(needed, cols))
            End If
            ' A symbol holds at most 928 codewords; rows asked for beyond that are dropped.
            If rows * cols > 928 Then rows = System.Math.Max(3, ceilDiv(needed, cols))
            ' This catches an automatic search that found nothing, and data needing more than 90
            ' rows. For example, 500 codewords in 5 columns need 100 rows. It also catches a
            ' layout that still exceeds 928 after rows were reduced to what the data needs.
            If cols = 0 OrElse rows > 90 OrElse rows * cols > 928 Then
                ' The column count appears in the message only when the caller fixed it.
                setError("The data does not fit in " & If(columnsSetting = 0, "", columnsSetting & " columns of ") & "a PDF417 symbol (at most 90 rows).")
                Return
            End If

            ' The array is exactly rows * cols in size, so every cell of the grid is filled: data
            ' first, then pads, the macro block and the check codewords.
            Dim cw(rows * cols - 1) As Integer
            Dim dataLength As Integer = rows * cols - ecCount
            Dim k As Integer = 0
            ' The length descriptor counts every codeword before the check codewords, including
            ' itself, the pads and the macro block. For example, 4 rows by 3 columns at level 0
            ' give 12 - 2 = 10.
            cw(k) = dataLength
            k += 1
            ' The needed calculation already reserved room for these, the descriptor and the macro
            ' block, so k stays inside the data area.
            For Each v As Integer In dataCW
                cw(k) = v
                k += 1
            Next
            ' Pad codewords go before the Macro PDF417 control block, which must close the data.
            Do While k < dataLength - macroCW.Count
                ' 900 is the text latch. Repeated at the end of the data it only fills the unused
                ' cells of the grid.
                cw(k) = LATCH_TEXT
                k += 1
            Loop
            ' Written after the pads, so the macro block's last codeword sits directly before the
            ' first check codeword.
            For Each v As Integer In macroCW
                cw(k) = v
                k += 1
            Next
            ' The check codewords cover all dataLength leading codewords, the length descriptor
            ' included.
            Dim ec As Integer() = errorCorrection(cw, dataLength, ecCount)
            ' The check codewords keep the order errorCorrection returns them in and fill the last
            ' ecCount cells.
            For j As Integer = 0 To ecCount - 1
                cw(dataLength + j) = ec(j)
            Next

            ' The results are published only here, once the array is complete, so a caller sees
            ' either a full symbol or the state left by setError.
            iarrCodeWords = cw
            runtimeRows = rows
            numberPDF417Columns = cols
            PDF_ECLevel = ecLevelSetting
        End Sub

        ''' <summary>
        ''' Setting iarrCodeWords to Nothing is what makes DTEncodePDF417 return an empty string.
        ''' Zero rows and columns keep anything sized from them from drawing a grid.
        ''' </summary>
        Private Sub setError(ByVal description As String)
            errorDescription = description
            iarrCodeWords = Nothing
            runtimeRows = 0
            numberPDF417Columns = 0
            ' The level is still recorded on failure, even though no symbol was built.
            PDF_ECLevel = ecLevelSetting
        End Sub

        ''' <summary>
        ''' Integer ceiling of a / b for positive b. For example, ceilDiv(10, 3) = (10 + 2) \ 3 = 4.
        ''' Every caller passes a column or row count of at least 1.
        ''' </summary>
        Private Shared Function ceilDiv(ByVal a As Integer, ByVal b As Integer) As Integer
            Return (a + b - 1) \ b
        End Function

        ''' <summary>
        ''' Text mode: runs of characters of the text compaction sets (printable ASCII, CR, LF and
        ''' tab) go through text compaction; a single other character is shifted to byte
        ''' compaction with 913, longer runs latch to byte compaction and back with 900.
        ''' </summary>
        Private Function encodeTextMode(ByVal data As String) As List(Of Integer)
            ' The result holds the codewords of all runs in order. EncodePDF417 later puts the
            ' length descriptor in front of them.
            Dim result As New List(Of Integer)
            ' The sub-mode carries over from one text run to the next, across a single shifted
            ' byte. Each encodeText call can then start where the last one ended without latching
            ' back.
            Dim submode As Integer = SUB_ALPHA
            ' Becomes false after a byte compaction latch, so the next text run knows it must
            ' first emit 900.
            Dim inText As Boolean = True
            Dim i As Integer = 0
            Do While i < data.Length
                Dim j As Integer = i
                ' The data is cut into maximal runs of text characters and non-text characters,
                ' which alternate. j ends at the first character of the other kind.
                If isText(data.Chars(i)) Then
                    Do While j < data.Length AndAlso isText(data.Chars(j))
                        j += 1
                    Loop
                    ' After a 901 or 924 latch, text compaction can only resume through 900. That
                    ' codeword also resets the sub-mode to alpha, so the local state must follow.
                    If Not inText Then
                        ' Latching back to text compaction starts again in the alpha sub-mode.
                        result.Add(LATCH_TEXT)
                        submode = SUB_ALPHA
                        inText = True
                    End If
                    ' The returned sub-mode accounts for latches inside the run and for the alpha
                    ' latch that padding can add.
                    submode = encodeText(data.Substring(i, j - i), submode, result)
                Else
                    Do While j < data.Length AndAlso Not isText(data.Chars(j))
                        j += 1
                    Loop
                    ' A single character costs two codewords as a 913 shift. A latch would cost
                    ' 901 and the byte now, plus a 900 to come back to text.
                    If j - i = 1 AndAlso inText Then
                        ' encodeText pads each run to an even count of values, so the shift always
                        ' starts on a codeword boundary. After the one byte, text compaction
                        ' continues in the same sub-mode.
                        result.Add(SHIFT_BYTE)
                        result.Add(byteValue(data.Chars(i)))
                    Else
                        ' Two non-text characters, for example, give 901 and their two byte
                        ' values, and the next text run then starts with 900.
                        encodeBytes(data, i, j - i, result)
                        inText = False
                    End If
                End If
                i = j
            Loop
            Return result
        End Function

        ''' <summary>
        ''' Printable ASCII from space to tilde, plus CR, LF and tab, are exactly the characters the
        ''' four text sub-modes can represent. Anything else is sent as a byte.
        ''' </summary>
        Private Shared Function isText(ByVal ch As Char) As Boolean
            Return (ch >= " "c AndAlso ch <= "~"c) OrElse ch = vbCr OrElse ch = vbLf OrElse ch = vbTab
        End Function

        ''' <summary>
        ''' Space counts as upper, lower and mixed because each of those sub-modes has it as value
        ''' 26. This lets a space never force a latch.
        ''' </summary>
        Private Shared Function isUpper(ByVal ch As Char) As Boolean
            Return ch = " "c OrElse (ch >= "A"c AndAlso ch <= "Z"c)
        End Function

        Private Shared Function isLower(ByVal ch As Char) As Boolean
            Return ch = " "c OrElse (ch >= "a"c AndAlso ch <= "z"c)
        End Function

        ''' <summary>
        ''' MIXED_CHARS holds values 0 to 24 and the punctuation latch is not a character. Space is
        ''' added here separately.
        ''' </summary>
        Private Shared Function isMixed(ByVal ch As Char) As Boolean
            Return ch = " "c OrElse MIXED_CHARS.IndexOf(ch) >= 0
        End Function

        ''' <summary>
        ''' Space is not in the punctuation set, so a space ends a punctuation latch.
        ''' </summary>
        Private Shared Function isPunct(ByVal ch As Char) As Boolean
            Return PUNCT_CHARS.IndexOf(ch) >= 0
        End Function

        ''' <summary>
        ''' Text compaction of text characters starting in the given sub-mode. The values, two to
        ''' a codeword (30 * first + second), are added to result, an odd count padded with 29.
        ''' Returns the sub-mode in force afterwards.
        ''' </summary>
        Private Function encodeText(ByVal text As String, ByVal submode As Integer, ByVal result As List(Of Integer)) As Integer
            ' Values are 0 to 29 within the current sub-mode. A latch or shift adds a value but
            ' keeps i, and Continue Do re-reads the same character under the new sub-mode.
            Dim values As New List(Of Integer)
            Dim i As Integer = 0
            Do While i < text.Length
                Dim ch As Char = text.Chars(i)
                Select Case submode
                    Case SUB_ALPHA
                        If isUpper(ch) Then
                            ' A to Z map to 0 to 25 and space to 26. For example, "AB" gives
                            ' values 0 and 1, which pack into the codeword 30 * 0 + 1 = 1.
                            values.Add(If(ch = " "c, 26, AscW(ch) - 65))
                        ElseIf isLower(ch) Then
                            ' Every latch branch is followed by Continue Do, which skips the i +=
                            ' 1 at the bottom of the loop. The character is then encoded on the
                            ' next pass in its new sub-mode.
                            values.Add(27) ' latch to lower
                            submode = SUB_LOWER
                            Continue Do
                        ElseIf isMixed(ch) Then
                            values.Add(28) ' latch to mixed
                            submode = SUB_MIXED
                            Continue Do
                        Else
                            ' A character that reaches here is in none of the other three sets,
                            ' such as LF or ";". It is sent as a one-character punctuation shift,
                            ' and the sub-mode stays alpha.
                            values.Add(29) ' shift to punctuation for one character
                            values.Add(PUNCT_CHARS.IndexOf(ch))
                        End If
                    Case SUB_LOWER
                        If isLower(ch) Then
                            ' a to z map to 0 to 25 and space to 26. Space is tested through
                            ' isLower first, so it never triggers the alpha shift below.
                            values.Add(If(ch = " "c, 26, AscW(ch) - 97))
                        ElseIf isUpper(ch) Then
                            ' From lower, 27 shifts to alpha for one character only, so a single
                            ' capital inside lowercase text costs one extra value and no latch
                            ' back.
                            values.Add(27) ' shift to alpha for one character
                            values.Add(AscW(ch) - 65)
                        ElseIf isMixed(ch) Then
                            ' From lower, 28 latches to mixed, the same value as from alpha.
                            values.Add(28)
                            submode = SUB_MIXED
                            Continue Do
                        Else
                            values.Add(29)
                            values.Add(PUNCT_CHARS.IndexOf(ch))
                        End If
                    Case SUB_MIXED
                        If isMixed(ch) Then
                            ' Mixed values are the position in MIXED_CHARS, and space is 26. For
                            ' example, "5" is 5.
                            values.Add(If(ch = " "c, 26, MIXED_CHARS.IndexOf(ch)))
                        ElseIf isUpper(ch) Then
                            ' From mixed, 28 latches to alpha and 27 to lower. The lower latch
                            ' follows just below.
                            values.Add(28) ' latch to alpha
                            submode = SUB_ALPHA
                            Continue Do
                        ElseIf isLower(ch) Then
                            values.Add(27)
                            submode = SUB_LOWER
                            Continue Do
                        ElseIf i + 1 < text.Length AndAlso isPunct(text.Chars(i + 1)) Then
                            values.Add(25) ' latch to punctuation
                            submode = SUB_PUNCT
                            Continue Do
                        Else
                            values.Add(29)
                            values.Add(PUNCT_CHARS.IndexOf(ch))
                        End If
                    Case Else
                        ' Characters that are in both the punctuation and the mixed sets stay in
                        ' punctuation once latched. Anything else leaves through the alpha latch.
                        If isPunct(ch) Then
                            values.Add(PUNCT_CHARS.IndexOf(ch))
                        Else
                            ' 29 is the only way out of punctuation, so reaching lowercase or a
                            ' digit from here takes a second latch from alpha.
                            values.Add(29) ' latch to alpha
                            submode = SUB_ALPHA
                            Continue Do
                        End If
                End Select
                i += 1
            Loop
            ' Values go two to a codeword, so an odd count needs one filler.
            If values.Count Mod 2 <> 0 Then
                ' 29 is a punctuation shift in the other sub-modes, but the alpha latch in
                ' punctuation.
                values.Add(29)
                ' The filler 29 in punctuation is the alpha latch, so the returned sub-mode must
                ' say alpha for the next run to start from the right place.
                If submode = SUB_PUNCT Then submode = SUB_ALPHA
            End If
            ' For example, "Ab" gives 0 for A, 27 to latch lower and 1 for b. The odd count is
            ' padded with 29, so the codewords are 27 and 59, and lower is returned.
            For j As Integer = 0 To values.Count - 1 Step 2
                result.Add(30 * values(j) + values(j + 1))
            Next
            Return submode
        End Function

        ''' <summary>
        ''' Characters above 255 cannot be sent as one byte and become "?".
        ''' </summary>
        Private Shared Function byteValue(ByVal ch As Char) As Integer
            ' AscW gives the UTF-16 code unit, so values 0 to 255 go out as that byte.
            Dim v As Integer = AscW(ch)
            ' 63 is the code of "?".
            If v > 255 Then Return 63
            Return v
        End Function

        ''' <summary>
        ''' Byte compaction of count characters from start: 924 when the count is a multiple of 6,
        ''' else 901; each group of 6 bytes becomes 5 base-900 codewords and the rest one codeword
        ''' per byte.
        ''' </summary>
        Private Shared Sub encodeBytes(ByVal data As String, ByVal start As Integer, ByVal count As Integer, ByVal result As List(Of Integer))
            ' An empty run adds nothing, not even a latch. Binary mode with empty data therefore
            ' yields no data codewords.
            If count = 0 Then Return
            ' 924 tells a reader that every byte sits in a six-byte group. 901 allows single
            ' trailing bytes, which the second loop writes.
            result.Add(If(count Mod 6 = 0, LATCH_BYTE6, LATCH_BYTE))
            Dim i As Integer = start
            ' Whole groups of six only. For a run of 7, one group is packed and one byte is left
            ' for the loop below.
            Do While i + 6 <= start + count
                ' Long is needed because six bytes reach 2 ^ 48, far beyond Integer.
                Dim t As Long = 0
                For j As Integer = 0 To 5
                    ' The six bytes are read as one big-endian base-256 number.
                    t = t * 256 + byteValue(data.Chars(i + j))
                Next
                Dim group(4) As Integer
                ' 900 ^ 5, about 5.9 * 10 ^ 14, exceeds 2 ^ 48, about 2.8 * 10 ^ 14, so five
                ' base-900 digits hold any group. Filling from index 4 down puts the most
                ' significant digit first.
                For j As Integer = 4 To 0 Step -1
                    group(j) = CInt(t Mod 900)
                    t \= 900
                Next
                result.AddRange(group)
                i += 6
            Loop
            ' Each leftover byte becomes one codeword of 0 to 255. For example, 7 bytes give 901,
            ' five group codewords and one single byte codeword.
            Do While i < start + count
                result.Add(byteValue(data.Chars(i)))
                i += 1
            Loop
        End Sub

        ''' <summary>
        ''' The ecCount Reed-Solomon check codewords over GF(929) for the first dataLength
        ''' codewords. The generator polynomial is (x - 3)(x - 3^2)...(x - 3^ecCount).
        ''' </summary>
        Private Shared Function errorCorrection(ByVal cw As Integer(), ByVal dataLength As Integer, ByVal ecCount As Integer) As Integer()
            ' g(j) is the coefficient of x ^ j, and g starts as the constant polynomial 1.
            Dim g(ecCount) As Integer
            g(0) = 1
            ' root runs through 3, 9, 27 and so on, modulo 929, one per factor.
            Dim root As Integer = 1
            For i As Integer = 1 To ecCount
                root = (root * 3) Mod 929
                ' Each pass multiplies g by (x - root) in place. Going from the top index down
                ' lets each g(j) use the old g(j - 1) before that is overwritten. Adding 929 keeps
                ' the subtraction non-negative, and the products stay below 929 * 929, well inside
                ' Integer. With two check codewords the result is g = 27, 917, 1, which is x ^ 2 -
                ' 12x + 27 modulo 929.
                For j As Integer = i To 1 Step -1
                    g(j) = (g(j - 1) + 929 - (root * g(j)) Mod 929) Mod 929
                Next
                ' The constant term only gets multiplied by -root, since there is no lower
                ' coefficient to add.
                g(0) = (929 - (root * g(0)) Mod 929) Mod 929
            Next
            ' Division by the generator in a shift register; g(ecCount) is 1.
            Dim e(ecCount - 1) As Integer
            ' The data codewords enter in order, the length descriptor first, so the check depends
            ' on every codeword ahead of the check area.
            For i As Integer = 0 To dataLength - 1
                ' The feedback term combines the incoming codeword with the top cell of the
                ' register.
                Dim t As Integer = (cw(i) + e(ecCount - 1)) Mod 929
                For j As Integer = ecCount - 1 To 1 Step -1
                    e(j) = (e(j - 1) + 929 - (t * g(j)) Mod 929) Mod 929
                Next
                ' The lowest cell has no lower neighbour to shift in, so it takes only the
                ' feedback product.
                e(0) = (929 - (t * g(0)) Mod 929) Mod 929
            Next
            Dim result(ecCount - 1) As Integer
            For j As Integer = 0 To ecCount - 1
                ' The register is read from its top cell down, and each value is negated modulo
                ' 929 before it is placed after the data.
                result(j) = (929 - e(ecCount - 1 - j)) Mod 929
            Next
            Return result
        End Function

        ''' <summary>
        ''' The widths of the eight bars and spaces of a 17-module pattern, most significant bit
        ''' first (1 is a bar). The start pattern &amp;H1FEA8 gives "81111113".
        ''' </summary>
        Friend Function toXSecuence(ByVal pattern As Integer) As String
            ' Each character of the result is one bar or space width, written as a digit.
            Dim sb As New System.Text.StringBuilder
            Dim run As Integer = 0
            ' Setting last to 1 counts the first run as a bar. Every value in PDF417_BITS and
            ' PDF417_START has bit 16 set, so the patterns start with a bar.
            Dim last As Integer = 1
            ' Bits are read from bit 16 down to bit 0, the leftmost module first.
            For bit As Integer = 16 To 0 Step -1
                Dim b As Integer = (pattern >> bit) And 1
                If b = last Then
                    run += 1
                Else
                    ' A width becomes the character with code 48 + run, which is a single digit
                    ' for widths up to 9. The widths of one pattern add up to 17.
                    sb.Append(ChrW(48 + run))
                    run = 1
                    last = b
                End If
            Next
            ' The final run never meets a change of bit, so it is written after the loop.
            sb.Append(ChrW(48 + run))
            Return sb.ToString
        End Function

        ''' <summary>
        ''' Encodes DataToEncode with this encoder's settings and returns the symbol as text for a
        ''' PDF417 font: one line per three module rows, one digit per module column (4 for a bar
        ''' in the first row of the three, 2 in the second, 1 in the third, added up), each line
        ''' ended by a space and CR LF, the whole ended by a null character. Returns "" when the
        ''' data cannot be encoded.
        ''' </summary>
        Friend Function DTEncodePDF417(ByVal DataToEncode As String) As String
            ' The argument replaces UserData, so the encoder keeps this data after the call.
            UserData = DataToEncode
            EncodePDF417()
            ' Any failure of EncodePDF417 leaves iarrCodeWords Nothing, so the caller gets an
            ' empty string and errorDescription holds the reason.
            If iarrCodeWords Is Nothing Then Return ""
            ' One string of 0 and 1 modules per symbol row. Lines of three rows are built from
            ' these afterwards.
            Dim rows(runtimeRows - 1) As String
            ' c walks iarrCodeWords row by row, numberPDF417Columns codewords per row.
            Dim c As Integer = 0
            For i As Integer = 0 To runtimeRows - 1
                ' Rows 0, 1 and 2 mod 3 use the three pattern tables in turn, and the row
                ' indicator content rotates with them.
                Dim cluster As Integer = i Mod 3
                ' A row indicator codeword is 30 * (row \ 3) plus one of the three values below.
                Dim baseIndex As Integer = 30 * (i \ 3)
                Dim rowInfo As Integer = (runtimeRows - 1) \ 3
                Dim levelInfo As Integer = PDF_ECLevel * 3 + (runtimeRows - 1) Mod 3
                Dim colInfo As Integer = numberPDF417Columns - 1
                ' For example, with 10 rows, 3 columns and level 2, rowInfo is 3, levelInfo is 6 +
                ' 0 = 6 and colInfo is 2. Row 4 (cluster 1, baseIndex 30) then gets 36 on the left
                ' and 33 on the right.
                Dim leftInfo() As Integer = {rowInfo, levelInfo, colInfo}
                Dim rightInfo() As Integer = {colInfo, rowInfo, levelInfo}
                Dim sb As New System.Text.StringBuilder
                ' Start pattern, left row indicator, the data columns, then the right row
                ' indicator and stop pattern unless the symbol is truncated.
                sb.Append(toXSecuence(PDF417_START))
                sb.Append(toXSecuence(PDF417_BITS(cluster)(baseIndex + leftInfo(cluster))))
                For j As Integer = 0 To numberPDF417Columns - 1
                    sb.Append(toXSecuence(PDF417_BITS(cluster)(iarrCodeWords(c))))
                    c += 1
                Next
                ' Truncated rows end with "11", a one-module bar and a one-module space, in place
                ' of the right row indicator and the stop pattern.
                If truncated Then
                    sb.Append("11")
                Else
                    sb.Append(toXSecuence(PDF417_BITS(cluster)(baseIndex + rightInfo(cluster))))
                    ' The stop pattern as widths 7 1 1 3 1 1 1 2 1, 18 modules. It starts with a
                    ' bar because every pattern before it has eight widths.
                    sb.Append("711311121")
                End If
                ' Widths to modules: bars (even places) as 1, spaces as 0.
                Dim modules As New System.Text.StringBuilder
                ' Each pattern has an even number of widths and starts with a bar, so even
                ' positions are bars throughout the row. Append(char, count) repeats the module
                ' character width times.
                For j As Integer = 0 To sb.Length - 1
                    modules.Append(If(j Mod 2 = 0, "1"c, "0"c), AscW(sb.Chars(j)) - 48)
                Next
                rows(i) = modules.ToString
            Next
            Dim result As New System.Text.StringBuilder
            ' Three module rows are folded into one text line. A symbol whose row count is not a
            ' multiple of 3 has a last line with fewer rows.
            For i As Integer = 0 To runtimeRows - 1 Step 3
                For m As Integer = 0 To rows(i).Length - 1
                    Dim digit As Integer = 0
                    For r As Integer = 0 To 2
                        ' Rows past the end count as spaces, and every row has the same length, so
                        ' Chars(m) stays in range. For example, a bar in the first and third rows
                        ' of a group only gives 4 + 1 = 5.
                        If i + r < runtimeRows AndAlso rows(i + r).Chars(m) = "1"c Then digit += 4 >> r
                    Next
                    result.Append(ChrW(48 + digit))
                Next
                ' Each line ends with a space followed by CR LF.
                result.Append(" "c)
                result.Append(ControlChars.Cr)
                result.Append(ControlChars.Lf)
            Next
            ' One null character closes the whole text, after the last line's CR LF.
            result.Append(ControlChars.NullChar)
            Return result.ToString
        End Function

        ''' <summary>
        ''' The 17-module start pattern, 8 1 1 1 1 1 1 3.
        ''' </summary>
        Friend Const PDF417_START As Integer = &H1FEA8

        ''' <summary>
        ''' The codeword patterns of ISO/IEC 15438 for clusters 0, 3 and 6 (rows 0, 1 and 2 mod 3),
        ''' indexed by codeword value; each is 17 bits, most significant first, 1 for a bar.
        ''' </summary>
        Friend Shared ReadOnly PDF417_BITS As Integer()() = New Integer()() { _
            New Integer() { _
                &H1D5C0, &H1EAF0, &H1F57C, &H1D4E0, &H1EA78, &H1F53E, &H1A8C0, &H1D470, &H1A860, &H15040, &H1A830, &H15020, _
                &H1ADC0, &H1D6F0, &H1EB7C, &H1ACE0, &H1D678, &H1EB3E, &H158C0, &H1AC70, &H15860, &H15DC0, &H1AEF0, &H1D77C, _
                &H15CE0, &H1AE78, &H1D73E, &H15C70, &H1AE3C, &H15EF0, &H1AF7C, &H15E78, &H1AF3E, &H15F7C, &H1F5FA, &H1D2E0, _
                &H1E978, &H1F4BE, &H1A4C0, &H1D270, &H1E93C, &H1A460, &H1D238, &H14840, &H1A430, &H1D21C, &H14820, &H1A418, _
                &H14810, &H1A6E0, &H1D378, &H1E9BE, &H14CC0, &H1A670, &H1D33C, &H14C60, &H1A638, &H1D31E, &H14C30, &H1A61C, _
                &H14EE0, &H1A778, &H1D3BE, &H14E70, &H1A73C, &H14E38, &H1A71E, &H14F78, &H1A7BE, &H14F3C, &H14F1E, &H1A2C0, _
                &H1D170, &H1E8BC, &H1A260, &H1D138, &H1E89E, &H14440, &H1A230, &H1D11C, &H14420, &H1A218, &H14410, &H14408, _
                &H146C0, &H1A370, &H1D1BC, &H14660, &H1A338, &H1D19E, &H14630, &H1A31C, &H14618, &H1460C, &H14770, &H1A3BC, _
                &H14738, &H1A39E, &H1471C, &H147BC, &H1A160, &H1D0B8, &H1E85E, &H14240, &H1A130, &H1D09C, &H14220, &H1A118, _
                &H1D08E, &H14210, &H1A10C, &H14208, &H1A106, &H14360, &H1A1B8, &H1D0DE, &H14330, &H1A19C, &H14318, &H1A18E, _
                &H1430C, &H14306, &H1A1DE, &H1438E, &H14140, &H1A0B0, &H1D05C, &H14120, &H1A098, &H1D04E, &H14110, &H1A08C, _
                &H14108, &H1A086, &H14104, &H141B0, &H14198, &H1418C, &H140A0, &H1D02E, &H1A04C, &H1A046, &H14082, &H1CAE0, _
                &H1E578, &H1F2BE, &H194C0, &H1CA70, &H1E53C, &H19460, &H1CA38, &H1E51E, &H12840, &H19430, &H12820, &H196E0, _
                &H1CB78, &H1E5BE, &H12CC0, &H19670, &H1CB3C, &H12C60, &H19638, &H12C30, &H12C18, &H12EE0, &H19778, &H1CBBE, _
                &H12E70, &H1973C, &H12E38, &H12E1C, &H12F78, &H197BE, &H12F3C, &H12FBE, &H1DAC0, &H1ED70, &H1F6BC, &H1DA60, _
                &H1ED38, &H1F69E, &H1B440, &H1DA30, &H1ED1C, &H1B420, &H1DA18, &H1ED0E, &H1B410, &H1DA0C, &H192C0, &H1C970, _
                &H1E4BC, &H1B6C0, &H19260, &H1C938, &H1E49E, &H1B660, &H1DB38, &H1ED9E, &H16C40, &H12420, &H19218, &H1C90E, _
                &H16C20, &H1B618, &H16C10, &H126C0, &H19370, &H1C9BC, &H16EC0, &H12660, &H19338, &H1C99E, &H16E60, &H1B738, _
                &H1DB9E, &H16E30, &H12618, &H16E18, &H12770, &H193BC, &H16F70, &H12738, &H1939E, &H16F38, &H1B79E, &H16F1C, _
                &H127BC, &H16FBC, &H1279E, &H16F9E, &H1D960, &H1ECB8, &H1F65E, &H1B240, &H1D930, &H1EC9C, &H1B220, &H1D918, _
                &H1EC8E, &H1B210, &H1D90C, &H1B208, &H1B204, &H19160, &H1C8B8, &H1E45E, &H1B360, &H19130, &H1C89C, &H16640, _
                &H12220, &H1D99C, &H1C88E, &H16620, &H12210, &H1910C, &H16610, &H1B30C, &H19106, &H12204, &H12360, &H191B8, _
                &H1C8DE, &H16760, &H12330, &H1919C, &H16730, &H1B39C, &H1918E, &H16718, &H1230C, &H12306, &H123B8, &H191DE, _
                &H167B8, &H1239C, &H1679C, &H1238E, &H1678E, &H167DE, &H1B140, &H1D8B0, &H1EC5C, &H1B120, &H1D898, &H1EC4E, _
                &H1B110, &H1D88C, &H1B108, &H1D886, &H1B104, &H1B102, &H12140, &H190B0, &H1C85C, &H16340, &H12120, &H19098, _
                &H1C84E, &H16320, &H1B198, &H1D8CE, &H16310, &H12108, &H19086, &H16308, &H1B186, &H16304, &H121B0, &H190DC, _
                &H163B0, &H12198, &H190CE, &H16398, &H1B1CE, &H1638C, &H12186, &H16386, &H163DC, &H163CE, &H1B0A0, &H1D858, _
                &H1EC2E, &H1B090, &H1D84C, &H1B088, &H1D846, &H1B084, &H1B082, &H120A0, &H19058, &H1C82E, &H161A0, &H12090, _
                &H1904C, &H16190, &H1B0CC, &H19046, &H16188, &H12084, &H16184, &H12082, &H120D8, &H161D8, &H161CC, &H161C6, _
                &H1D82C, &H1D826, &H1B042, &H1902C, &H12048, &H160C8, &H160C4, &H160C2, &H18AC0, &H1C570, &H1E2BC, &H18A60, _
                &H1C538, &H11440, &H18A30, &H1C51C, &H11420, &H18A18, &H11410, &H11408, &H116C0, &H18B70, &H1C5BC, &H11660, _
                &H18B38, &H1C59E, &H11630, &H18B1C, &H11618, &H1160C, &H11770, &H18BBC, &H11738, &H18B9E, &H1171C, &H117BC, _
                &H1179E, &H1CD60, &H1E6B8, &H1F35E, &H19A40, &H1CD30, &H1E69C, &H19A20, &H1CD18, &H1E68E, &H19A10, &H1CD0C, _
                &H19A08, &H1CD06, &H18960, &H1C4B8, &H1E25E, &H19B60, &H18930, &H1C49C, &H13640, &H11220, &H1CD9C, &H1C48E, _
                &H13620, &H19B18, &H1890C, &H13610, &H11208, &H13608, &H11360, &H189B8, &H1C4DE, &H13760, &H11330, &H1CDDE, _
                &H13730, &H19B9C, &H1898E, &H13718, &H1130C, &H1370C, &H113B8, &H189DE, &H137B8, &H1139C, &H1379C, &H1138E, _
                &H113DE, &H137DE, &H1DD40, &H1EEB0, &H1F75C, &H1DD20, &H1EE98, &H1F74E, &H1DD10, &H1EE8C, &H1DD08, &H1EE86, _
                &H1DD04, &H19940, &H1CCB0, &H1E65C, &H1BB40, &H19920, &H1EEDC, &H1E64E, &H1BB20, &H1DD98, &H1EECE, &H1BB10, _
                &H19908, &H1CC86, &H1BB08, &H1DD86, &H19902, &H11140, &H188B0, &H1C45C, &H13340, &H11120, &H18898, &H1C44E, _
                &H17740, &H13320, &H19998, &H1CCCE, &H17720, &H1BB98, &H1DDCE, &H18886, &H17710, &H13308, &H19986, &H17708, _
                &H11102, &H111B0, &H188DC, &H133B0, &H11198, &H188CE, &H177B0, &H13398, &H199CE, &H17798, &H1BBCE, &H11186, _
                &H13386, &H111DC, &H133DC, &H111CE, &H177DC, &H133CE, &H1DCA0, &H1EE58, &H1F72E, &H1DC90, &H1EE4C, &H1DC88, _
                &H1EE46, &H1DC84, &H1DC82, &H198A0, &H1CC58, &H1E62E, &H1B9A0, &H19890, &H1EE6E, &H1B990, &H1DCCC, &H1CC46, _
                &H1B988, &H19884, &H1B984, &H19882, &H1B982, &H110A0, &H18858, &H1C42E, &H131A0, &H11090, &H1884C, &H173A0, _
                &H13190, &H198CC, &H18846, &H17390, &H1B9CC, &H11084, &H17388, &H13184, &H11082, &H13182, &H110D8, &H1886E, _
                &H131D8, &H110CC, &H173D8, &H131CC, &H110C6, &H173CC, &H131C6, &H110EE, &H173EE, &H1DC50, &H1EE2C, &H1DC48, _
                &H1EE26, &H1DC44, &H1DC42, &H19850, &H1CC2C, &H1B8D0, &H19848, &H1CC26, &H1B8C8, &H1DC66, &H1B8C4, &H19842, _
                &H1B8C2, &H11050, &H1882C, &H130D0, &H11048, &H18826, &H171D0, &H130C8, &H19866, &H171C8, &H1B8E6, &H11042, _
                &H171C4, &H130C2, &H171C2, &H130EC, &H171EC, &H171E6, &H1EE16, &H1DC22, &H1CC16, &H19824, &H19822, &H11028, _
                &H13068, &H170E8, &H11022, &H13062, &H18560, &H10A40, &H18530, &H10A20, &H18518, &H1C28E, &H10A10, &H1850C, _
                &H10A08, &H18506, &H10B60, &H185B8, &H1C2DE, &H10B30, &H1859C, &H10B18, &H1858E, &H10B0C, &H10B06, &H10BB8, _
                &H185DE, &H10B9C, &H10B8E, &H10BDE, &H18D40, &H1C6B0, &H1E35C, &H18D20, &H1C698, &H18D10, &H1C68C, &H18D08, _
                &H1C686, &H18D04, &H10940, &H184B0, &H1C25C, &H11B40, &H10920, &H1C6DC, &H1C24E, &H11B20, &H18D98, &H1C6CE, _
                &H11B10, &H10908, &H18486, &H11B08, &H18D86, &H10902, &H109B0, &H184DC, &H11BB0, &H10998, &H184CE, &H11B98, _
                &H18DCE, &H11B8C, &H10986, &H109DC, &H11BDC, &H109CE, &H11BCE, &H1CEA0, &H1E758, &H1F3AE, &H1CE90, &H1E74C, _
                &H1CE88, &H1E746, &H1CE84, &H1CE82, &H18CA0, &H1C658, &H19DA0, &H18C90, &H1C64C, &H19D90, &H1CECC, &H1C646, _
                &H19D88, &H18C84, &H19D84, &H18C82, &H19D82, &H108A0, &H18458, &H119A0, &H10890, &H1C66E, &H13BA0, &H11990, _
                &H18CCC, &H18446, &H13B90, &H19DCC, &H10884, &H13B88, &H11984, &H10882, &H11982, &H108D8, &H1846E, &H119D8, _
                &H108CC, &H13BD8, &H119CC, &H108C6, &H13BCC, &H119C6, &H108EE, &H119EE, &H13BEE, &H1EF50, &H1F7AC, &H1EF48, _
                &H1F7A6, &H1EF44, &H1EF42, &H1CE50, &H1E72C, &H1DED0, &H1EF6C, &H1E726, &H1DEC8, &H1EF66, &H1DEC4, &H1CE42, _
                &H1DEC2, &H18C50, &H1C62C, &H19CD0, &H18C48, &H1C626, &H1BDD0, &H19CC8, &H1CE66, &H1BDC8, &H1DEE6, &H18C42, _
                &H1BDC4, &H19CC2, &H1BDC2, &H10850, &H1842C, &H118D0, &H10848, &H18426, &H139D0, &H118C8, &H18C66, &H17BD0, _
                &H139C8, &H19CE6, &H10842, &H17BC8, &H1BDE6, &H118C2, &H17BC4, &H1086C, &H118EC, &H10866, &H139EC, &H118E6, _
                &H17BEC, &H139E6, &H17BE6, &H1EF28, &H1F796, &H1EF24, &H1EF22, &H1CE28, &H1E716, &H1DE68, &H1EF36, &H1DE64, _
                &H1CE22, &H1DE62, &H18C28, &H1C616, &H19C68, &H18C24, &H1BCE8, &H19C64, &H18C22, &H1BCE4, &H19C62, &H1BCE2, _
                &H10828, &H18416, &H11868, &H18C36, &H138E8, &H11864, &H10822, &H179E8, &H138E4, &H11862, &H179E4, &H138E2, _
                &H179E2, &H11876, &H179F6, &H1EF12, &H1DE34, &H1DE32, &H19C34, &H1BC74, &H1BC72, &H11834, &H13874, &H178F4, _
                &H178F2, &H10540, &H10520, &H18298, &H10510, &H10508, &H10504, &H105B0, &H10598, &H1058C, &H10586, &H105DC, _
                &H105CE, &H186A0, &H18690, &H1C34C, &H18688, &H1C346, &H18684, &H18682, &H104A0, &H18258, &H10DA0, &H186D8, _
                &H1824C, &H10D90, &H186CC, &H10D88, &H186C6, &H10D84, &H10482, &H10D82, &H104D8, &H1826E, &H10DD8, &H186EE, _
                &H10DCC, &H104C6, &H10DC6, &H104EE, &H10DEE, &H1C750, &H1C748, &H1C744, &H1C742, &H18650, &H18ED0, &H1C76C, _
                &H1C326, &H18EC8, &H1C766, &H18EC4, &H18642, &H18EC2, &H10450, &H10CD0, &H10448, &H18226, &H11DD0, &H10CC8, _
                &H10444, &H11DC8, &H10CC4, &H10442, &H11DC4, &H10CC2, &H1046C, &H10CEC, &H10466, &H11DEC, &H10CE6, &H11DE6, _
                &H1E7A8, &H1E7A4, &H1E7A2, &H1C728, &H1CF68, &H1E7B6, &H1CF64, &H1C722, &H1CF62, &H18628, &H1C316, &H18E68, _
                &H1C736, &H19EE8, &H18E64, &H18622, &H19EE4, &H18E62, &H19EE2, &H10428, &H18216, &H10C68, &H18636, &H11CE8, _
                &H10C64, &H10422, &H13DE8, &H11CE4, &H10C62, &H13DE4, &H11CE2, &H10436, &H10C76, &H11CF6, &H13DF6, &H1F7D4, _
                &H1F7D2, &H1E794, &H1EFB4, &H1E792, &H1EFB2, &H1C714, &H1CF34, &H1C712, &H1DF74, &H1CF32, &H1DF72, &H18614, _
                &H18E34, &H18612, &H19E74, &H18E32, &H1BEF4 _
            }, _
            New Integer() { _
                &H1F560, &H1FAB8, &H1EA40, &H1F530, &H1FA9C, &H1EA20, &H1F518, &H1FA8E, &H1EA10, &H1F50C, &H1EA08, &H1F506, _
                &H1EA04, &H1EB60, &H1F5B8, &H1FADE, &H1D640, &H1EB30, &H1F59C, &H1D620, &H1EB18, &H1F58E, &H1D610, &H1EB0C, _
                &H1D608, &H1EB06, &H1D604, &H1D760, &H1EBB8, &H1F5DE, &H1AE40, &H1D730, &H1EB9C, &H1AE20, &H1D718, &H1EB8E, _
                &H1AE10, &H1D70C, &H1AE08, &H1D706, &H1AE04, &H1AF60, &H1D7B8, &H1EBDE, &H15E40, &H1AF30, &H1D79C, &H15E20, _
                &H1AF18, &H1D78E, &H15E10, &H1AF0C, &H15E08, &H1AF06, &H15F60, &H1AFB8, &H1D7DE, &H15F30, &H1AF9C, &H15F18, _
                &H1AF8E, &H15F0C, &H15FB8, &H1AFDE, &H15F9C, &H15F8E, &H1E940, &H1F4B0, &H1FA5C, &H1E920, &H1F498, &H1FA4E, _
                &H1E910, &H1F48C, &H1E908, &H1F486, &H1E904, &H1E902, &H1D340, &H1E9B0, &H1F4DC, &H1D320, &H1E998, &H1F4CE, _
                &H1D310, &H1E98C, &H1D308, &H1E986, &H1D304, &H1D302, &H1A740, &H1D3B0, &H1E9DC, &H1A720, &H1D398, &H1E9CE, _
                &H1A710, &H1D38C, &H1A708, &H1D386, &H1A704, &H1A702, &H14F40, &H1A7B0, &H1D3DC, &H14F20, &H1A798, &H1D3CE, _
                &H14F10, &H1A78C, &H14F08, &H1A786, &H14F04, &H14FB0, &H1A7DC, &H14F98, &H1A7CE, &H14F8C, &H14F86, &H14FDC, _
                &H14FCE, &H1E8A0, &H1F458, &H1FA2E, &H1E890, &H1F44C, &H1E888, &H1F446, &H1E884, &H1E882, &H1D1A0, &H1E8D8, _
                &H1F46E, &H1D190, &H1E8CC, &H1D188, &H1E8C6, &H1D184, &H1D182, &H1A3A0, &H1D1D8, &H1E8EE, &H1A390, &H1D1CC, _
                &H1A388, &H1D1C6, &H1A384, &H1A382, &H147A0, &H1A3D8, &H1D1EE, &H14790, &H1A3CC, &H14788, &H1A3C6, &H14784, _
                &H14782, &H147D8, &H1A3EE, &H147CC, &H147C6, &H147EE, &H1E850, &H1F42C, &H1E848, &H1F426, &H1E844, &H1E842, _
                &H1D0D0, &H1E86C, &H1D0C8, &H1E866, &H1D0C4, &H1D0C2, &H1A1D0, &H1D0EC, &H1A1C8, &H1D0E6, &H1A1C4, &H1A1C2, _
                &H143D0, &H1A1EC, &H143C8, &H1A1E6, &H143C4, &H143C2, &H143EC, &H143E6, &H1E828, &H1F416, &H1E824, &H1E822, _
                &H1D068, &H1E836, &H1D064, &H1D062, &H1A0E8, &H1D076, &H1A0E4, &H1A0E2, &H141E8, &H1A0F6, &H141E4, &H141E2, _
                &H1E814, &H1E812, &H1D034, &H1D032, &H1A074, &H1A072, &H1E540, &H1F2B0, &H1F95C, &H1E520, &H1F298, &H1F94E, _
                &H1E510, &H1F28C, &H1E508, &H1F286, &H1E504, &H1E502, &H1CB40, &H1E5B0, &H1F2DC, &H1CB20, &H1E598, &H1F2CE, _
                &H1CB10, &H1E58C, &H1CB08, &H1E586, &H1CB04, &H1CB02, &H19740, &H1CBB0, &H1E5DC, &H19720, &H1CB98, &H1E5CE, _
                &H19710, &H1CB8C, &H19708, &H1CB86, &H19704, &H19702, &H12F40, &H197B0, &H1CBDC, &H12F20, &H19798, &H1CBCE, _
                &H12F10, &H1978C, &H12F08, &H19786, &H12F04, &H12FB0, &H197DC, &H12F98, &H197CE, &H12F8C, &H12F86, &H12FDC, _
                &H12FCE, &H1F6A0, &H1FB58, &H16BF0, &H1F690, &H1FB4C, &H169F8, &H1F688, &H1FB46, &H168FC, &H1F684, &H1F682, _
                &H1E4A0, &H1F258, &H1F92E, &H1EDA0, &H1E490, &H1FB6E, &H1ED90, &H1F6CC, &H1F246, &H1ED88, &H1E484, &H1ED84, _
                &H1E482, &H1ED82, &H1C9A0, &H1E4D8, &H1F26E, &H1DBA0, &H1C990, &H1E4CC, &H1DB90, &H1EDCC, &H1E4C6, &H1DB88, _
                &H1C984, &H1DB84, &H1C982, &H1DB82, &H193A0, &H1C9D8, &H1E4EE, &H1B7A0, &H19390, &H1C9CC, &H1B790, &H1DBCC, _
                &H1C9C6, &H1B788, &H19384, &H1B784, &H19382, &H1B782, &H127A0, &H193D8, &H1C9EE, &H16FA0, &H12790, &H193CC, _
                &H16F90, &H1B7CC, &H193C6, &H16F88, &H12784, &H16F84, &H12782, &H127D8, &H193EE, &H16FD8, &H127CC, &H16FCC, _
                &H127C6, &H16FC6, &H127EE, &H1F650, &H1FB2C, &H165F8, &H1F648, &H1FB26, &H164FC, &H1F644, &H1647E, &H1F642, _
                &H1E450, &H1F22C, &H1ECD0, &H1E448, &H1F226, &H1ECC8, &H1F666, &H1ECC4, &H1E442, &H1ECC2, &H1C8D0, &H1E46C, _
                &H1D9D0, &H1C8C8, &H1E466, &H1D9C8, &H1ECE6, &H1D9C4, &H1C8C2, &H1D9C2, &H191D0, &H1C8EC, &H1B3D0, &H191C8, _
                &H1C8E6, &H1B3C8, &H1D9E6, &H1B3C4, &H191C2, &H1B3C2, &H123D0, &H191EC, &H167D0, &H123C8, &H191E6, &H167C8, _
                &H1B3E6, &H167C4, &H123C2, &H167C2, &H123EC, &H167EC, &H123E6, &H167E6, &H1F628, &H1FB16, &H162FC, &H1F624, _
                &H1627E, &H1F622, &H1E428, &H1F216, &H1EC68, &H1F636, &H1EC64, &H1E422, &H1EC62, &H1C868, &H1E436, &H1D8E8, _
                &H1C864, &H1D8E4, &H1C862, &H1D8E2, &H190E8, &H1C876, &H1B1E8, &H1D8F6, &H1B1E4, &H190E2, &H1B1E2, &H121E8, _
                &H190F6, &H163E8, &H121E4, &H163E4, &H121E2, &H163E2, &H121F6, &H163F6, &H1F614, &H1617E, &H1F612, &H1E414, _
                &H1EC34, &H1E412, &H1EC32, &H1C834, &H1D874, &H1C832, &H1D872, &H19074, &H1B0F4, &H19072, &H1B0F2, &H120F4, _
                &H161F4, &H120F2, &H161F2, &H1F60A, &H1E40A, &H1EC1A, &H1C81A, &H1D83A, &H1903A, &H1B07A, &H1E2A0, &H1F158, _
                &H1F8AE, &H1E290, &H1F14C, &H1E288, &H1F146, &H1E284, &H1E282, &H1C5A0, &H1E2D8, &H1F16E, &H1C590, &H1E2CC, _
                &H1C588, &H1E2C6, &H1C584, &H1C582, &H18BA0, &H1C5D8, &H1E2EE, &H18B90, &H1C5CC, &H18B88, &H1C5C6, &H18B84, _
                &H18B82, &H117A0, &H18BD8, &H1C5EE, &H11790, &H18BCC, &H11788, &H18BC6, &H11784, &H11782, &H117D8, &H18BEE, _
                &H117CC, &H117C6, &H117EE, &H1F350, &H1F9AC, &H135F8, &H1F348, &H1F9A6, &H134FC, &H1F344, &H1347E, &H1F342, _
                &H1E250, &H1F12C, &H1E6D0, &H1E248, &H1F126, &H1E6C8, &H1F366, &H1E6C4, &H1E242, &H1E6C2, &H1C4D0, &H1E26C, _
                &H1CDD0, &H1C4C8, &H1E266, &H1CDC8, &H1E6E6, &H1CDC4, &H1C4C2, &H1CDC2, &H189D0, &H1C4EC, &H19BD0, &H189C8, _
                &H1C4E6, &H19BC8, &H1CDE6, &H19BC4, &H189C2, &H19BC2, &H113D0, &H189EC, &H137D0, &H113C8, &H189E6, &H137C8, _
                &H19BE6, &H137C4, &H113C2, &H137C2, &H113EC, &H137EC, &H113E6, &H137E6, &H1FBA8, &H175F0, &H1BAFC, &H1FBA4, _
                &H174F8, &H1BA7E, &H1FBA2, &H1747C, &H1743E, &H1F328, &H1F996, &H132FC, &H1F768, &H1FBB6, &H176FC, &H1327E, _
                &H1F764, &H1F322, &H1767E, &H1F762, &H1E228, &H1F116, &H1E668, &H1E224, &H1EEE8, &H1F776, &H1E222, &H1EEE4, _
                &H1E662, &H1EEE2, &H1C468, &H1E236, &H1CCE8, &H1C464, &H1DDE8, &H1CCE4, &H1C462, &H1DDE4, &H1CCE2, &H1DDE2, _
                &H188E8, &H1C476, &H199E8, &H188E4, &H1BBE8, &H199E4, &H188E2, &H1BBE4, &H199E2, &H1BBE2, &H111E8, &H188F6, _
                &H133E8, &H111E4, &H177E8, &H133E4, &H111E2, &H177E4, &H133E2, &H177E2, &H111F6, &H133F6, &H1FB94, &H172F8, _
                &H1B97E, &H1FB92, &H1727C, &H1723E, &H1F314, &H1317E, &H1F734, &H1F312, &H1737E, &H1F732, &H1E214, &H1E634, _
                &H1E212, &H1EE74, &H1E632, &H1EE72, &H1C434, &H1CC74, &H1C432, &H1DCF4, &H1CC72, &H1DCF2, &H18874, &H198F4, _
                &H18872, &H1B9F4, &H198F2, &H1B9F2, &H110F4, &H131F4, &H110F2, &H173F4, &H131F2, &H173F2, &H1FB8A, &H1717C, _
                &H1713E, &H1F30A, &H1F71A, &H1E20A, &H1E61A, &H1EE3A, &H1C41A, &H1CC3A, &H1DC7A, &H1883A, &H1987A, &H1B8FA, _
                &H1107A, &H130FA, &H171FA, &H170BE, &H1E150, &H1F0AC, &H1E148, &H1F0A6, &H1E144, &H1E142, &H1C2D0, &H1E16C, _
                &H1C2C8, &H1E166, &H1C2C4, &H1C2C2, &H185D0, &H1C2EC, &H185C8, &H1C2E6, &H185C4, &H185C2, &H10BD0, &H185EC, _
                &H10BC8, &H185E6, &H10BC4, &H10BC2, &H10BEC, &H10BE6, &H1F1A8, &H1F8D6, &H11AFC, &H1F1A4, &H11A7E, &H1F1A2, _
                &H1E128, &H1F096, &H1E368, &H1E124, &H1E364, &H1E122, &H1E362, &H1C268, &H1E136, &H1C6E8, &H1C264, &H1C6E4, _
                &H1C262, &H1C6E2, &H184E8, &H1C276, &H18DE8, &H184E4, &H18DE4, &H184E2, &H18DE2, &H109E8, &H184F6, &H11BE8, _
                &H109E4, &H11BE4, &H109E2, &H11BE2, &H109F6, &H11BF6, &H1F9D4, &H13AF8, &H19D7E, &H1F9D2, &H13A7C, &H13A3E, _
                &H1F194, &H1197E, &H1F3B4, &H1F192, &H13B7E, &H1F3B2, &H1E114, &H1E334, &H1E112, &H1E774, &H1E332, &H1E772, _
                &H1C234, &H1C674, &H1C232, &H1CEF4, &H1C672, &H1CEF2, &H18474, &H18CF4, &H18472, &H19DF4, &H18CF2, &H19DF2, _
                &H108F4, &H119F4, &H108F2, &H13BF4, &H119F2, &H13BF2, &H17AF0, &H1BD7C, &H17A78, &H1BD3E, &H17A3C, &H17A1E, _
                &H1F9CA, &H1397C, &H1FBDA, &H17B7C, &H1393E, &H17B3E, &H1F18A, &H1F39A, &H1F7BA, &H1E10A, &H1E31A, &H1E73A, _
                &H1EF7A, &H1C21A, &H1C63A, &H1CE7A, &H1DEFA, &H1843A, &H18C7A, &H19CFA, &H1BDFA, &H1087A, &H118FA, &H139FA, _
                &H17978, &H1BCBE, &H1793C, &H1791E, &H138BE, &H179BE, &H178BC, &H1789E, &H1785E, &H1E0A8, &H1E0A4, &H1E0A2, _
                &H1C168, &H1E0B6, &H1C164, &H1C162, &H182E8, &H1C176, &H182E4, &H182E2, &H105E8, &H182F6, &H105E4, &H105E2, _
                &H105F6, &H1F0D4, &H10D7E, &H1F0D2, &H1E094, &H1E1B4, &H1E092, &H1E1B2, &H1C134, &H1C374, &H1C132, &H1C372, _
                &H18274, &H186F4, &H18272, &H186F2, &H104F4, &H10DF4, &H104F2, &H10DF2, &H1F8EA, &H11D7C, &H11D3E, &H1F0CA, _
                &H1F1DA, &H1E08A, &H1E19A, &H1E3BA, &H1C11A, &H1C33A, &H1C77A, &H1823A, &H1867A, &H18EFA, &H1047A, &H10CFA, _
                &H11DFA, &H13D78, &H19EBE, &H13D3C, &H13D1E, &H11CBE, &H13DBE, &H17D70, &H1BEBC, &H17D38, &H1BE9E, &H17D1C, _
                &H17D0E, &H13CBC, &H17DBC, &H13C9E, &H17D9E, &H17CB8, &H1BE5E, &H17C9C, &H17C8E, &H13C5E, &H17CDE, &H17C5C, _
                &H17C4E, &H17C2E, &H1C0B4, &H1C0B2, &H18174, &H18172, &H102F4, &H102F2, &H1E0DA, &H1C09A, &H1C1BA, &H1813A, _
                &H1837A, &H1027A, &H106FA, &H10EBE, &H11EBC, &H11E9E, &H13EB8, &H19F5E, &H13E9C, &H13E8E, &H11E5E, &H13EDE, _
                &H17EB0, &H1BF5C, &H17E98, &H1BF4E, &H17E8C, &H17E86, &H13E5C, &H17EDC, &H13E4E, &H17ECE, &H17E58, &H1BF2E, _
                &H17E4C, &H17E46, &H13E2E, &H17E6E, &H17E2C, &H17E26, &H10F5E, &H11F5C, &H11F4E, &H13F58, &H19FAE, &H13F4C, _
                &H13F46, &H11F2E, &H13F6E, &H13F2C, &H13F26 _
            }, _
            New Integer() { _
                &H1ABE0, &H1D5F8, &H153C0, &H1A9F0, &H1D4FC, &H151E0, &H1A8F8, &H1D47E, &H150F0, &H1A87C, &H15078, &H1FAD0, _
                &H15BE0, &H1ADF8, &H1FAC8, &H159F0, &H1ACFC, &H1FAC4, &H158F8, &H1AC7E, &H1FAC2, &H1587C, &H1F5D0, &H1FAEC, _
                &H15DF8, &H1F5C8, &H1FAE6, &H15CFC, &H1F5C4, &H15C7E, &H1F5C2, &H1EBD0, &H1F5EC, &H1EBC8, &H1F5E6, &H1EBC4, _
                &H1EBC2, &H1D7D0, &H1EBEC, &H1D7C8, &H1EBE6, &H1D7C4, &H1D7C2, &H1AFD0, &H1D7EC, &H1AFC8, &H1D7E6, &H1AFC4, _
                &H14BC0, &H1A5F0, &H1D2FC, &H149E0, &H1A4F8, &H1D27E, &H148F0, &H1A47C, &H14878, &H1A43E, &H1483C, &H1FA68, _
                &H14DF0, &H1A6FC, &H1FA64, &H14CF8, &H1A67E, &H1FA62, &H14C7C, &H14C3E, &H1F4E8, &H1FA76, &H14EFC, &H1F4E4, _
                &H14E7E, &H1F4E2, &H1E9E8, &H1F4F6, &H1E9E4, &H1E9E2, &H1D3E8, &H1E9F6, &H1D3E4, &H1D3E2, &H1A7E8, &H1D3F6, _
                &H1A7E4, &H1A7E2, &H145E0, &H1A2F8, &H1D17E, &H144F0, &H1A27C, &H14478, &H1A23E, &H1443C, &H1441E, &H1FA34, _
                &H146F8, &H1A37E, &H1FA32, &H1467C, &H1463E, &H1F474, &H1477E, &H1F472, &H1E8F4, &H1E8F2, &H1D1F4, &H1D1F2, _
                &H1A3F4, &H1A3F2, &H142F0, &H1A17C, &H14278, &H1A13E, &H1423C, &H1421E, &H1FA1A, &H1437C, &H1433E, &H1F43A, _
                &H1E87A, &H1D0FA, &H14178, &H1A0BE, &H1413C, &H1411E, &H141BE, &H140BC, &H1409E, &H12BC0, &H195F0, &H1CAFC, _
                &H129E0, &H194F8, &H1CA7E, &H128F0, &H1947C, &H12878, &H1943E, &H1283C, &H1F968, &H12DF0, &H196FC, &H1F964, _
                &H12CF8, &H1967E, &H1F962, &H12C7C, &H12C3E, &H1F2E8, &H1F976, &H12EFC, &H1F2E4, &H12E7E, &H1F2E2, &H1E5E8, _
                &H1F2F6, &H1E5E4, &H1E5E2, &H1CBE8, &H1E5F6, &H1CBE4, &H1CBE2, &H197E8, &H1CBF6, &H197E4, &H197E2, &H1B5E0, _
                &H1DAF8, &H1ED7E, &H169C0, &H1B4F0, &H1DA7C, &H168E0, &H1B478, &H1DA3E, &H16870, &H1B43C, &H16838, &H1B41E, _
                &H1681C, &H125E0, &H192F8, &H1C97E, &H16DE0, &H124F0, &H1927C, &H16CF0, &H1B67C, &H1923E, &H16C78, &H1243C, _
                &H16C3C, &H1241E, &H16C1E, &H1F934, &H126F8, &H1937E, &H1FB74, &H1F932, &H16EF8, &H1267C, &H1FB72, &H16E7C, _
                &H1263E, &H16E3E, &H1F274, &H1277E, &H1F6F4, &H1F272, &H16F7E, &H1F6F2, &H1E4F4, &H1EDF4, &H1E4F2, &H1EDF2, _
                &H1C9F4, &H1DBF4, &H1C9F2, &H1DBF2, &H193F4, &H193F2, &H165C0, &H1B2F0, &H1D97C, &H164E0, &H1B278, &H1D93E, _
                &H16470, &H1B23C, &H16438, &H1B21E, &H1641C, &H1640E, &H122F0, &H1917C, &H166F0, &H12278, &H1913E, &H16678, _
                &H1B33E, &H1663C, &H1221E, &H1661E, &H1F91A, &H1237C, &H1FB3A, &H1677C, &H1233E, &H1673E, &H1F23A, &H1F67A, _
                &H1E47A, &H1ECFA, &H1C8FA, &H1D9FA, &H191FA, &H162E0, &H1B178, &H1D8BE, &H16270, &H1B13C, &H16238, &H1B11E, _
                &H1621C, &H1620E, &H12178, &H190BE, &H16378, &H1213C, &H1633C, &H1211E, &H1631E, &H121BE, &H163BE, &H16170, _
                &H1B0BC, &H16138, &H1B09E, &H1611C, &H1610E, &H120BC, &H161BC, &H1209E, &H1619E, &H160B8, &H1B05E, &H1609C, _
                &H1608E, &H1205E, &H160DE, &H1605C, &H1604E, &H115E0, &H18AF8, &H1C57E, &H114F0, &H18A7C, &H11478, &H18A3E, _
                &H1143C, &H1141E, &H1F8B4, &H116F8, &H18B7E, &H1F8B2, &H1167C, &H1163E, &H1F174, &H1177E, &H1F172, &H1E2F4, _
                &H1E2F2, &H1C5F4, &H1C5F2, &H18BF4, &H18BF2, &H135C0, &H19AF0, &H1CD7C, &H134E0, &H19A78, &H1CD3E, &H13470, _
                &H19A3C, &H13438, &H19A1E, &H1341C, &H1340E, &H112F0, &H1897C, &H136F0, &H11278, &H1893E, &H13678, &H19B3E, _
                &H1363C, &H1121E, &H1361E, &H1F89A, &H1137C, &H1F9BA, &H1377C, &H1133E, &H1373E, &H1F13A, &H1F37A, &H1E27A, _
                &H1E6FA, &H1C4FA, &H1CDFA, &H189FA, &H1BAE0, &H1DD78, &H1EEBE, &H174C0, &H1BA70, &H1DD3C, &H17460, &H1BA38, _
                &H1DD1E, &H17430, &H1BA1C, &H17418, &H1BA0E, &H1740C, &H132E0, &H19978, &H1CCBE, &H176E0, &H13270, &H1993C, _
                &H17670, &H1BB3C, &H1991E, &H17638, &H1321C, &H1761C, &H1320E, &H1760E, &H11178, &H188BE, &H13378, &H1113C, _
                &H17778, &H1333C, &H1111E, &H1773C, &H1331E, &H1771E, &H111BE, &H133BE, &H177BE, &H172C0, &H1B970, &H1DCBC, _
                &H17260, &H1B938, &H1DC9E, &H17230, &H1B91C, &H17218, &H1B90E, &H1720C, &H17206, &H13170, &H198BC, &H17370, _
                &H13138, &H1989E, &H17338, &H1B99E, &H1731C, &H1310E, &H1730E, &H110BC, &H131BC, &H1109E, &H173BC, &H1319E, _
                &H1739E, &H17160, &H1B8B8, &H1DC5E, &H17130, &H1B89C, &H17118, &H1B88E, &H1710C, &H17106, &H130B8, &H1985E, _
                &H171B8, &H1309C, &H1719C, &H1308E, &H1718E, &H1105E, &H130DE, &H171DE, &H170B0, &H1B85C, &H17098, &H1B84E, _
                &H1708C, &H17086, &H1305C, &H170DC, &H1304E, &H170CE, &H17058, &H1B82E, &H1704C, &H17046, &H1302E, &H1706E, _
                &H1702C, &H17026, &H10AF0, &H1857C, &H10A78, &H1853E, &H10A3C, &H10A1E, &H10B7C, &H10B3E, &H1F0BA, &H1E17A, _
                &H1C2FA, &H185FA, &H11AE0, &H18D78, &H1C6BE, &H11A70, &H18D3C, &H11A38, &H18D1E, &H11A1C, &H11A0E, &H10978, _
                &H184BE, &H11B78, &H1093C, &H11B3C, &H1091E, &H11B1E, &H109BE, &H11BBE, &H13AC0, &H19D70, &H1CEBC, &H13A60, _
                &H19D38, &H1CE9E, &H13A30, &H19D1C, &H13A18, &H19D0E, &H13A0C, &H13A06, &H11970, &H18CBC, &H13B70, &H11938, _
                &H18C9E, &H13B38, &H1191C, &H13B1C, &H1190E, &H13B0E, &H108BC, &H119BC, &H1089E, &H13BBC, &H1199E, &H13B9E, _
                &H1BD60, &H1DEB8, &H1EF5E, &H17A40, &H1BD30, &H1DE9C, &H17A20, &H1BD18, &H1DE8E, &H17A10, &H1BD0C, &H17A08, _
                &H1BD06, &H17A04, &H13960, &H19CB8, &H1CE5E, &H17B60, &H13930, &H19C9C, &H17B30, &H1BD9C, &H19C8E, &H17B18, _
                &H1390C, &H17B0C, &H13906, &H17B06, &H118B8, &H18C5E, &H139B8, &H1189C, &H17BB8, &H1399C, &H1188E, &H17B9C, _
                &H1398E, &H17B8E, &H1085E, &H118DE, &H139DE, &H17BDE, &H17940, &H1BCB0, &H1DE5C, &H17920, &H1BC98, &H1DE4E, _
                &H17910, &H1BC8C, &H17908, &H1BC86, &H17904, &H17902, &H138B0, &H19C5C, &H179B0, &H13898, &H19C4E, &H17998, _
                &H1BCCE, &H1798C, &H13886, &H17986, &H1185C, &H138DC, &H1184E, &H179DC, &H138CE, &H179CE, &H178A0, &H1BC58, _
                &H1DE2E, &H17890, &H1BC4C, &H17888, &H1BC46, &H17884, &H17882, &H13858, &H19C2E, &H178D8, &H1384C, &H178CC, _
                &H13846, &H178C6, &H1182E, &H1386E, &H178EE, &H17850, &H1BC2C, &H17848, &H1BC26, &H17844, &H17842, &H1382C, _
                &H1786C, &H13826, &H17866, &H17828, &H1BC16, &H17824, &H17822, &H13816, &H17836, &H10578, &H182BE, &H1053C, _
                &H1051E, &H105BE, &H10D70, &H186BC, &H10D38, &H1869E, &H10D1C, &H10D0E, &H104BC, &H10DBC, &H1049E, &H10D9E, _
                &H11D60, &H18EB8, &H1C75E, &H11D30, &H18E9C, &H11D18, &H18E8E, &H11D0C, &H11D06, &H10CB8, &H1865E, &H11DB8, _
                &H10C9C, &H11D9C, &H10C8E, &H11D8E, &H1045E, &H10CDE, &H11DDE, &H13D40, &H19EB0, &H1CF5C, &H13D20, &H19E98, _
                &H1CF4E, &H13D10, &H19E8C, &H13D08, &H19E86, &H13D04, &H13D02, &H11CB0, &H18E5C, &H13DB0, &H11C98, &H18E4E, _
                &H13D98, &H19ECE, &H13D8C, &H11C86, &H13D86, &H10C5C, &H11CDC, &H10C4E, &H13DDC, &H11CCE, &H13DCE, &H1BEA0, _
                &H1DF58, &H1EFAE, &H1BE90, &H1DF4C, &H1BE88, &H1DF46, &H1BE84, &H1BE82, &H13CA0, &H19E58, &H1CF2E, &H17DA0, _
                &H13C90, &H19E4C, &H17D90, &H1BECC, &H19E46, &H17D88, &H13C84, &H17D84, &H13C82, &H17D82, &H11C58, &H18E2E, _
                &H13CD8, &H11C4C, &H17DD8, &H13CCC, &H11C46, &H17DCC, &H13CC6, &H17DC6, &H10C2E, &H11C6E, &H13CEE, &H17DEE, _
                &H1BE50, &H1DF2C, &H1BE48, &H1DF26, &H1BE44, &H1BE42, &H13C50, &H19E2C, &H17CD0, &H13C48, &H19E26, &H17CC8, _
                &H1BE66, &H17CC4, &H13C42, &H17CC2, &H11C2C, &H13C6C, &H11C26, &H17CEC, &H13C66, &H17CE6, &H1BE28, &H1DF16, _
                &H1BE24, &H1BE22, &H13C28, &H19E16, &H17C68, &H13C24, &H17C64, &H13C22, &H17C62, &H11C16, &H13C36, &H17C76, _
                &H1BE14, &H1BE12, &H13C14, &H17C34, &H13C12, &H17C32, &H102BC, &H1029E, &H106B8, &H1835E, &H1069C, &H1068E, _
                &H1025E, &H106DE, &H10EB0, &H1875C, &H10E98, &H1874E, &H10E8C, &H10E86, &H1065C, &H10EDC, &H1064E, &H10ECE, _
                &H11EA0, &H18F58, &H1C7AE, &H11E90, &H18F4C, &H11E88, &H18F46, &H11E84, &H11E82, &H10E58, &H1872E, &H11ED8, _
                &H18F6E, &H11ECC, &H10E46, &H11EC6, &H1062E, &H10E6E, &H11EEE, &H19F50, &H1CFAC, &H19F48, &H1CFA6, &H19F44, _
                &H19F42, &H11E50, &H18F2C, &H13ED0, &H19F6C, &H18F26, &H13EC8, &H11E44, &H13EC4, &H11E42, &H13EC2, &H10E2C, _
                &H11E6C, &H10E26, &H13EEC, &H11E66, &H13EE6, &H1DFA8, &H1EFD6, &H1DFA4, &H1DFA2, &H19F28, &H1CF96, &H1BF68, _
                &H19F24, &H1BF64, &H19F22, &H1BF62, &H11E28, &H18F16, &H13E68, &H11E24, &H17EE8, &H13E64, &H11E22, &H17EE4, _
                &H13E62, &H17EE2, &H10E16, &H11E36, &H13E76, &H17EF6, &H1DF94, &H1DF92, &H19F14, &H1BF34, &H19F12, &H1BF32, _
                &H11E14, &H13E34, &H11E12, &H17E74, &H13E32, &H17E72, &H1DF8A, &H19F0A, &H1BF1A, &H11E0A, &H13E1A, &H17E3A, _
                &H1035C, &H1034E, &H10758, &H183AE, &H1074C, &H10746, &H1032E, &H1076E, &H10F50, &H187AC, &H10F48, &H187A6, _
                &H10F44, &H10F42, &H1072C, &H10F6C, &H10726, &H10F66, &H18FA8, &H1C7D6, &H18FA4, &H18FA2, &H10F28, &H18796, _
                &H11F68, &H18FB6, &H11F64, &H10F22, &H11F62, &H10716, &H10F36, &H11F76, &H1CFD4, &H1CFD2, &H18F94, &H19FB4, _
                &H18F92, &H19FB2, &H10F14, &H11F34, &H10F12, &H13F74, &H11F32, &H13F72, &H1CFCA, &H18F8A, &H19F9A, &H10F0A, _
                &H11F1A, &H13F3A, &H103AC, &H103A6, &H107A8, &H183D6, &H107A4, &H107A2, &H10396, &H107B6, &H187D4, &H187D2, _
                &H10794, &H10FB4, &H10792, &H10FB2, &H1C7EA _
            } _
        }
    End Class
End Namespace
