' Turns a text string into an Aztec symbol, first as a 0/1 module matrix and then as text in which
' each letter from A to P stands for four stacked modules. EncodeMatrix filters the input, and
' AztecEncode then runs the other stages in order. BestPattern plans the cheapest sequence of
' character sets and switches, and FindSize picks the symbol form and layer count. HLEncode writes
' bit-stuffed codewords, ReedSolomon appends check words, and CreateBitMap draws finder, grid,
' data and mode message into a packed bitmap that PlotSymbol unpacks. Every stage works on the
' class fields (word, pat, len, xin, gfield and the rest), so calls must not overlap and
' InitializeEncodingArrays must reset them first. Up to five symbols can sit side by side, each
' starting with a header that names its position.
Imports System.Text

Namespace Windows.Forms.AztecBarcode

    ''' <summary>
    ''' Keeps this control out of the designer toolbox.
    ''' </summary>
    <System.ComponentModel.ToolboxItem(False)> _
    Public Class AztecBarcodeEncoder
        Inherits System.Windows.Forms.UserControl

        Private appDemo As New AppendDemo
        ''' <summary>
        ''' Text to encode, read by EncodeMatrix; FontEncodeAztec replaces it with its argument on
        ''' every call and leaves it set afterward.
        ''' </summary>
        Friend UserData As String = "MidaDex.com, Inc."
        ''' <summary>
        ''' Working copy of the input after tilde processing and mode filtering, read by NextC
        ''' through xin; FontEncodeAztec puts its earlier value back when encoding finishes
        ''' normally.
        ''' </summary>
        Private dataToEncode As String = ""
        ''' <summary>
        ''' Escape handling for character 27 in NextC runs only when this is nonzero.
        ''' </summary>
        Private flags As Integer = 0
        ''' <summary>
        ''' 0 selects the default sizing in FindSize and 1 to 99 is the percentage of check bits;
        ''' FindSize also treats 101 to 104, 201 to 232 and 300 as fixed symbol sizes.
        ''' </summary>
        Private ecLevel As Integer = 0
        ''' <summary>
        ''' Number of symbols laid side by side, held in 1 to 5 by the property below.
        ''' </summary>
        Private numOfSymbols As Integer = 1

        ''' <summary>
        ''' Clamps rather than rejects: 0 or less stores 1, and 9 stores 5.
        ''' </summary>
        Friend Property inNumberOfSymbols() As Integer
            Get
                Return numOfSymbols
            End Get
            Set(ByVal Value As Integer)
                If Value >= 1 Then
                    If Value <= 5 Then
                        numOfSymbols = Value
                    Else
                        numOfSymbols = 5
                    End If
                Else
                    numOfSymbols = 1
                End If
            End Set
        End Property
        ''' <summary>
        ''' Clamps to 0 to 99, so -3 stores 0 and 150 stores 99; the fixed-size codes above 99
        ''' cannot be set through this property.
        ''' </summary>
        Friend Property inErrorCorrectionLevel() As Integer
            Get
                Return ecLevel
            End Get
            Set(ByVal Value As Integer)
                If Value > 0 Then
                    If Value <= 99 Then
                        ecLevel = Value
                    Else
                        ecLevel = 99
                    End If
                Else
                    ecLevel = 0
                End If
            End Set

        End Property
        ''' <summary>
        ''' When set, FindSize limits the symbol size and CreateBitMap sets a flag bit in the mode
        ''' message.
        ''' </summary>
        Friend readerIni As Boolean = False
        ''' <summary>
        ''' Optional text written between spaces into each symbol's header when more than one symbol
        ''' is made; FindSize charges 10 bits plus 5 per character for it.
        ''' </summary>
        Friend msgApp As String = ""
        ''' <summary>
        ''' When true, EncodeMatrix runs the input through ProcessTilde first.
        ''' </summary>
        Friend applyTilde As Boolean = True
        ''' <summary>
        ''' Limits which character sets Member accepts: Byte allows only set 5, Numeric only set 4,
        ''' and Text everything except set 5. EncodeMatrix also filters the input for Numeric and
        ''' Text.
        ''' </summary>
        Friend encodingMode As EncodingModes = EncodingModes.Auto


        ''' <summary>
        ''' The set that byte mode (set 5) falls back to in BestPattern: the set the byte run was
        ''' entered from, or 0 when it was entered from set 3 or 4, because those switch to bytes
        ''' through set 0.
        ''' </summary>
        Private backto As Integer

        ''' <summary>
        ''' Copies the text, replacing each ~d followed by three decimal digits with the character
        ''' of that value, capped at 255. Example: "a~d065b" gives "aAb", and "~d999" gives
        ''' character 255. A tilde followed by anything else, or by too few or non-numeric digits,
        ''' stays a plain tilde, because Substring or Integer.Parse throws and the Catch appends it.
        ''' </summary>
        Private Function ProcessTilde(ByVal UserDataToEncode As String) As String
            Dim inData As Integer = 0
            Dim length As Integer = UserDataToEncode.Length
            Dim userDataTilde As String = ""

            Dim i As Integer = 0

            Do While i < length
                inData = AscW(UserDataToEncode.Chars(i))
                If inData = 126 Then
                    Try
                        ' At the last position Chars(i + 1) throws, and the Catch turns that into
                        ' a literal tilde.
                        Dim nextData As Char = UserDataToEncode.Chars(i + 1)
                        If (inData = 126) AndAlso (nextData = "d"c) Then
                            Dim decimalValue As String = UserDataToEncode.Substring(i + 2, (i + 5) - (i + 2))

                            Dim dataWithTilde As Integer = 0
                            dataWithTilde = Integer.Parse(decimalValue)

                            If dataWithTilde > 255 Then dataWithTilde = 255
                            userDataTilde &= ChrW(dataWithTilde)
                            ' Skips the d and the three digits; together with the loop's own step,
                            ' all five characters of ~dNNN are consumed.
                            i += 4
                        Else
                            userDataTilde &= ChrW(inData)
                        End If
                    Catch
                        userDataTilde &= ChrW(inData)
                    End Try
                Else
                    userDataTilde &= ChrW(inData)

                End If
                i += 1
            Loop

            Return userDataTilde
        End Function

        ''' <summary>
        ''' Builds the symbol for one string and returns it as text for a font that draws four
        ''' modules per character. Each output line covers four matrix rows, starts and ends with a
        ''' space, ends in CR LF, and has one letter per column. The letter is 'A' plus 15 minus the
        ''' column's four bits read top to bottom as a binary number. So four set bits give A, none
        ''' give P, and bits 1, 0, 1, 0 give F.
        ''' </summary>
        Friend Function FontEncodeAztec(ByVal DataToEncode As String, ByVal ProcessTilde As Boolean, ByVal ErrorCorrectionLevel As Integer, ByVal ReadIntialization As Boolean) As String

            ' Empty input returns an empty string before any field is changed.
            If DataToEncode = "" Then Return ""

            Dim MyBuilder As New StringBuilder
            ' These four fields are saved and restored at the end, so the arguments override them
            ' only for this call; UserData stays changed.
            Dim applyTildeSave As Boolean = Me.applyTilde
            Dim readerIniSave As Boolean = Me.readerIni
            Dim ecLevelSave As Integer = Me.ecLevel
            Dim dataToEncodeSave As String = Me.dataToEncode

            DataToEncode = appDemo.appendDemo(DataToEncode)

            Me.UserData = DataToEncode
            Me.applyTilde = ProcessTilde

            ' Same 0 to 99 clamp as inErrorCorrectionLevel.
            If ErrorCorrectionLevel > 0 Then
                If ErrorCorrectionLevel <= 99 Then
                    ecLevel = ErrorCorrectionLevel
                Else
                    ecLevel = 99
                End If
            Else
                ecLevel = 0
            End If

            If ReadIntialization = True Then Me.readerIni = True Else Me.readerIni = False

            Try

                ' EncodeMatrix also sets rows and cols, which size everything below.
                Dim bitMat As Integer()() = EncodeMatrix()
                ' One row more than rows is allocated and left zero, so the last strip can read
                ' one row past the symbol and find it empty.
                Dim bitMatrix As Integer()() = New Integer(rows)() {}
                Dim l As Integer = 0
                Do While l < rows + 1
                    bitMatrix(l) = New Integer(cols - 1) {}
                    l += 1
                Loop

                ' CopyTo copies row references, so the first rows entries point at the encoded
                ' rows; a Nothing result leaves every entry zero.
                If bitMat IsNot Nothing Then bitMat.CopyTo(bitMatrix, 0)
                ' Each pass packs four rows. When fewer than three remain, the i + 2 >= rows tests
                ' treat rows i + 2 and i + 3 as empty.
                For i As Integer = 0 To rows - 1 Step 4
                    MyBuilder.Append(" "c)
                    For j As Integer = 0 To cols - 1
                        If bitMatrix(i)(j) <> 0 Then
                            If bitMatrix(i + 1)(j) <> 0 Then
                                If i + 2 >= rows Then
                                    MyBuilder.Append("D"c)
                                ElseIf bitMatrix(i + 2)(j) <> 0 Then
                                    If bitMatrix(i + 3)(j) <> 0 Then
                                        MyBuilder.Append("A"c)
                                    Else
                                        MyBuilder.Append("B"c)
                                    End If
                                ElseIf bitMatrix(i + 3)(j) <> 0 Then
                                    MyBuilder.Append("C"c)
                                Else
                                    MyBuilder.Append("D"c)
                                End If
                            ElseIf i + 2 >= rows Then
                                MyBuilder.Append("H"c)
                            ElseIf bitMatrix(i + 2)(j) <> 0 Then
                                If bitMatrix(i + 3)(j) <> 0 Then
                                    MyBuilder.Append("E"c)
                                Else
                                    MyBuilder.Append("F"c)
                                End If
                            ElseIf bitMatrix(i + 3)(j) <> 0 Then
                                MyBuilder.Append("G"c)
                            Else
                                MyBuilder.Append("H"c)
                            End If
                        ElseIf bitMatrix(i + 1)(j) <> 0 Then
                            If i + 2 >= rows Then
                                MyBuilder.Append("L"c)
                            ElseIf bitMatrix(i + 2)(j) <> 0 Then
                                If bitMatrix(i + 3)(j) <> 0 Then
                                    MyBuilder.Append("I"c)
                                Else
                                    MyBuilder.Append("J"c)
                                End If
                            ElseIf bitMatrix(i + 3)(j) <> 0 Then
                                MyBuilder.Append("K"c)
                            Else
                                MyBuilder.Append("L"c)
                            End If
                        ElseIf i + 2 >= rows Then
                            MyBuilder.Append("P"c)
                        ElseIf bitMatrix(i + 2)(j) <> 0 Then
                            If bitMatrix(i + 3)(j) <> 0 Then
                                MyBuilder.Append("M"c)
                            Else
                                MyBuilder.Append("N"c)
                            End If
                        ElseIf bitMatrix(i + 3)(j) <> 0 Then
                            MyBuilder.Append("O"c)
                        Else
                            MyBuilder.Append("P"c)
                        End If
                    Next
                    MyBuilder.Append(" "c)
                    MyBuilder.Append(ControlChars.Cr)
                    MyBuilder.Append(ControlChars.Lf)
                Next
            Catch ex As System.IndexOutOfRangeException

                Return ""
            End Try

            Me.dataToEncode = dataToEncodeSave
            Me.applyTilde = applyTildeSave
            Me.readerIni = readerIniSave
            Me.ecLevel = ecLevelSave

            Return MyBuilder.ToString()
        End Function

        ''' <summary>
        ''' 1 for the full-size form, with its larger finder and reference grid, and 0 for the
        ''' compact form; set by FindSize.
        ''' </summary>
        Private core As Integer = 0
        ''' <summary>
        ''' Bitmap coordinates of the current symbol's centre. SetBit draws relative to them, and
        ''' AztecEncode moves centerx right by rows + 1 for each further symbol.
        ''' </summary>
        Private centery As Integer = 0
        Private centerx As Integer = 0
        ''' <summary>
        ''' Data layers around the core. With ecLevel 300 it is 0, giving the 11-module symbol whose
        ''' mode message holds a single byte.
        ''' </summary>
        Private nlayers As Integer = 0
        ''' <summary>
        ''' FindSize stores a capacity in bits here. AztecEncode then divides it into codewords of
        ''' the chosen width, and HLEncode subtracts the data words from it to get ncheck.
        ''' </summary>
        Private nwords As Integer = 0
        ''' <summary>
        ''' Holds the bit cost from BestPattern, which FindSize uses as its size estimate, and then
        ''' the count of data codewords after HLEncode.
        ''' </summary>
        Private ndata As Integer = 0
        Private ncheck As Integer = 0
        ''' <summary>
        ''' Field size for Reed-Solomon, 2 raised to the codeword width: 64, 256, 1024 or 4096 for
        ''' data and 16 for the mode message. ppoly is the matching reduction polynomial.
        ''' </summary>
        Private gfield As Integer = 0
        Private ppoly As Integer = 0
        ''' <summary>
        ''' Null-terminated copy of the winning pattern from BestPattern, read back by NextZ.
        ''' </summary>
        Private bpat(2047) As Char
        ''' <summary>
        ''' Codewords being built. Index ndata is the open word, which starts at 1 as a marker bit.
        ''' </summary>
        Private word(1663) As Integer
        ''' <summary>
        ''' Read position in dataToEncode. BestPattern puts it back after planning, so only reads
        ''' made by HLEncode advance it for good.
        ''' </summary>
        Private xin As Integer = 0
        ''' <summary>
        ''' Null-terminated header text that NextC returns before the input; it is filled only for
        ''' multi-symbol output, and xsa is its read position.
        ''' </summary>
        Private sah(49) As Char
        Private xsa As Integer = 0
        ''' <summary>
        ''' Bit budget for each symbol when the input is split, passed to BestPattern as its limit.
        ''' </summary>
        Private symmax As Integer = 0
        ''' <summary>
        ''' Matrix size in modules. With several symbols, cols spans all of them plus one blank
        ''' column between each pair.
        ''' </summary>
        Friend cols As Integer = 0
        Friend rows As Integer = 0
        ''' <summary>
        ''' One entry per character set 0 to 5. len is the cheapest bit cost of the input so far
        ''' when ending in that set, pat is the matching pattern, and ndat counts characters not yet
        ''' written into pat. The f arrays hold candidates for the next character until they are
        ''' committed.
        ''' </summary>
        Private len(5), flen(5), ndat(5), fndat(5) As Integer
        Private pat(5), fpat(5) As String
        ''' <summary>
        ''' Bit placement cursor: idx is the current word and bmsk the bit mask within it. pix is
        ''' NextZ's position in bpat.
        ''' </summary>
        Private idx As Integer = 0
        Private bmsk As Integer = 0
        Private pix As Integer = 0
        ''' <summary>
        ''' Log and antilog tables for the current gfield, rebuilt by ReedSolomon on each call.
        ''' </summary>
        Private log(4999), alog(4999) As Integer

        ''' <summary>
        ''' Makes set des's pattern a copy of set src's, appends src's pending character count if it
        ''' has one, then appends the letters that switch from src to des, and restarts the count
        ''' for des. Example: src 0 with 3 pending and an empty pattern, des 3, gives "3MP": three
        ''' upper-case characters, then latch to mixed and on to punctuation. In the row for set 5,
        ''' HLEncode turns U, L and M into a set change without writing bits.
        ''' </summary>
        Private Sub SwitchSets(ByVal src As Integer, ByVal des As Integer)
            Dim inc As Char() = New Char(4) {}
            Dim shft As String()() = New String(5)() {}

            shft(0) = New String() {"", "L", "M", "MP", "D", "B"}
            shft(1) = New String() {"MU", "", "M", "MP", "D", "B"}
            shft(2) = New String() {"U", "L", "", "P", "UD", "B"}
            shft(3) = New String() {"U", "UL", "UM", "", "UD", "UB"}
            shft(4) = New String() {"U", "UL", "UM", "UMP", "", "UB"}
            shft(5) = New String() {"U", "L", "M", "P", "D", ""}
            Dim s As String() = shft(src)

            pat(des) = pat(src)

            If ndat(src) <> 0 Then
                pat(des) = pat(des) & ndat(src).ToString()
            End If
            pat(des) = pat(des) & s(des)
            ndat(des) = 0
        End Sub

        ''' <summary>
        ''' Offers a one-character shift as the candidate for set cset. The candidate is the
        ''' committed pattern, its pending count, then s ('u' for an upper-case shift, 'p' for
        ''' punctuation), with the run count reset and v bits added for the shift code and the
        ''' character. The set stays cset afterward, and callers use it only when it beats the
        ''' candidate already in flen.
        ''' </summary>
        Private Sub SwitchShift(ByVal cset As Integer, ByVal s As String, ByVal v As Integer)
            Dim inc As Char() = New Char(4) {}
            fpat(cset) = pat(cset)

            If ndat(cset) <> 0 Then
                fpat(cset) = fpat(cset) & ndat(cset).ToString()
            End If
            fpat(cset) = fpat(cset) & s
            fndat(cset) = 0
            flen(cset) = len(cset) + v
        End Sub

        ''' <summary>
        ''' Returns the next input symbol as a code: header characters from sah first, then
        ''' dataToEncode, and -1 once both are used up. The pairs CR LF, '. ', ', ' and ': ' come
        ''' back as 256 to 259 and consume both characters, because set 3 has single codes for them.
        ''' When flags is set, 27 27 yields a plain 27, and 27 followed by '0', or by a digit n from
        ''' 1 to 6 and then n digits, yields 260. Any other escape gives a negative code, -2 from
        ''' the input.
        ''' </summary>
        Private Function NextC() As Integer
            Dim c As Integer = 0

            If sah(xsa) <> ControlChars.NullChar Then
                c = AscW(sah(xsa))
                xsa += 1
                If c = 13 AndAlso sah(xsa) = ControlChars.Lf Then
                    c = 256
                    xsa += 1
                End If
                If c = AscW("."c) AndAlso sah(xsa) = " "c Then
                    c = 257
                    xsa += 1
                End If
                If c = AscW(","c) AndAlso sah(xsa) = " "c Then
                    c = 258
                    xsa += 1
                End If
                If c = AscW(":"c) AndAlso sah(xsa) = " "c Then
                    c = 259
                    xsa += 1
                End If

                If flags = 1 AndAlso c = 27 Then
                    Select Case dataToEncode.Chars(xin)
                        Case ChrW(27)
                            xin += 1
                        Case "0"c
                            c = 260
                        Case "1"c, "2"c, "3"c, "4"c, "5"c, "6"c
                            Dim numDigits As Integer = 1
                            While numDigits <= AscW(dataToEncode.Chars(xin)) - AscW("0"c)
                                If Not ((dataToEncode.Chars(xin + numDigits) >= "0"c) AndAlso (dataToEncode.Chars(xin + numDigits) <= "9"c)) Then numDigits = 10
                                numDigits += 1
                            End While
                            If numDigits < 10 Then
                                c = 260
                            Else
                                c = -1
                            End If
                        Case Else
                            c = -1
                    End Select
                End If
            Else
                ' Merging a pair needs a following character, so the last input character comes
                ' back as itself.
                If xin < dataToEncode.Length Then
                    c = AscW(dataToEncode.Chars(xin))
                    xin += 1

                    If xin < dataToEncode.Length Then
                        If c = 13 AndAlso dataToEncode.Chars(xin) = ControlChars.Lf Then
                            c = 256
                            xin += 1
                        End If
                        If c = AscW("."c) AndAlso dataToEncode.Chars(xin) = " "c Then
                            c = 257
                            xin += 1
                        End If
                        If c = AscW(","c) AndAlso dataToEncode.Chars(xin) = " "c Then
                            c = 258
                            xin += 1
                        End If
                        If c = AscW(":"c) AndAlso dataToEncode.Chars(xin) = " "c Then
                            c = 259
                            xin += 1
                        End If

                        If flags <> 0 AndAlso c = 27 Then
                            Select Case dataToEncode.Chars(xin)
                                Case ChrW(27)
                                    xin += 1
                                Case "0"c
                                    c = 260
                                Case "1"c, "2"c, "3"c, "4"c, "5"c, "6"c
                                    Dim numDigits As Integer = 1

                                    ' Counts through the n digits after the escape digit; a
                                    ' non-digit forces numDigits to 10 so the test below fails.
                                    ' Example: 27, '3', '1', '2', '5' ends with numDigits 4 and
                                    ' gives 260.
                                    While numDigits <= AscW(dataToEncode.Chars(xin)) - AscW("0"c)
                                        If Not ((dataToEncode.Chars(xin + numDigits) >= "0"c) AndAlso (dataToEncode.Chars(xin + numDigits) <= "9"c)) Then numDigits = 10
                                        numDigits += 1
                                    End While
                                    If numDigits < 10 Then
                                        c = 260
                                    Else
                                        c = -2
                                    End If
                                Case Else
                                    c = -2
                            End Select
                        End If
                    End If

                Else
                    ' End of input.
                    c = -1

                End If
            End If

            Return c

        End Function

        ''' <summary>
        ''' Returns one more than the character's code in set sett, so 0 can mean the set cannot
        ''' encode it. The sets are 0 upper case, 1 lower case, 2 control and symbols, 3
        ''' punctuation, 4 digits and 5 bytes. Results above 257 pack two codes: MStuff writes the
        ''' low bits of result - 1, then (result &gt;&gt; 8) - 1. Example: '. ' in set 4 gives 526;
        ''' the low 4 bits of 525 are 13, the code for '.', and 526 &gt;&gt; 8 less 1 is 1, the code
        ''' for space.
        ''' </summary>
        Private Function Member(ByVal c As Integer, ByVal sett As Integer) As Integer

            If (encodingMode <> EncodingModes.Byte) OrElse (sett = 5) Then

                If encodingMode <> EncodingModes.Numeric OrElse sett = 4 Then
                    If encodingMode <> EncodingModes.Text OrElse sett <> 5 Then


                        Select Case sett
                            Case 0
                                ' Space is code 1 in sets 0, 1, 2 and 4, so each returns 2 for it;
                                ' 'A' is code 2.
                                If c <> 32 Then
                                    If (c >= 65) AndAlso (c <= 90) Then Return c - 65 + 3
                                Else
                                    Return 2
                                End If
                            Case 1
                                If c <> 32 Then
                                    If c >= AscW("a"c) AndAlso c <= AscW("z"c) Then Return c - AscW("a"c) + 3
                                Else
                                    Return 2
                                End If
                            Case 2
                                If c <> 32 Then
                                    ' Control characters 1 to 13 take codes 2 to 14, and 27 to 31
                                    ' take 15 to 19; the values returned are one higher.
                                    If (c >= 1) AndAlso (c <= 13) Then Return c - 1 + 3
                                    If (c >= 27) AndAlso (c <= 31) Then Return c - 27 + 16
                                    If c = 64 Then Return 21
                                    If c = 92 Then Return 22
                                    If (c >= 94) AndAlso (c <= 96) Then Return c - 94 + 23
                                    If c = AscW("|"c) Then Return 26
                                    If c = AscW("~"c) Then Return 27
                                    If c = 127 Then Return 28
                                    ' CR LF as a pair: 3086 has low 5 bits 14, the code for CR
                                    ' above, and 3087 >> 8 less 1 is 11, the code for LF.
                                    If c = 256 Then Return 3087
                                Else
                                    Return 2
                                End If
                            Case 3
                                If c <> 260 Then
                                    If c <> AscW(ControlChars.Cr) Then
                                        ' Codes 2 to 5 are the pair tokens 256 to 259 from NextC,
                                        ' and a lone CR is code 1.
                                        If (c >= 256) AndAlso (c <= 259) Then Return c - 256 + 3
                                        If (c >= 33) AndAlso (c <= 47) Then Return c - 33 + 7
                                        If (c >= 58) AndAlso (c <= 63) Then Return c - 58 + 22
                                        If c = 91 Then Return 28
                                        If c = 93 Then Return 29
                                        If c = AscW("{"c) Then Return 30
                                        If c = AscW("}"c) Then Return 31
                                    Else
                                        Return 2
                                    End If
                                Else
                                    ' 257 marks the escape token. MStuff writes it as punctuation
                                    ' code 0, then a 3-bit digit count and 4 bits per digit, and
                                    ' BestPattern prices it the same way.
                                    Return 257
                                End If
                            Case 4
                                If c <> 32 Then
                                    ' Digits 0 to 9 take codes 2 to 11, comma takes 12 and period
                                    ' 13.
                                    If (c >= AscW("0"c)) AndAlso (c <= AscW("9"c)) Then Return c - AscW("0"c) + 3
                                    If c = 44 Then Return 13
                                    If c = 46 Then Return 14
                                    If c = 257 Then Return 526
                                    If c = 258 Then Return 525
                                Else
                                    Return 2
                                End If
                            Case 5
                                If (c < 256) Then
                                    ' A byte's code equals the character value. The pair tokens
                                    ' expand to two bytes: CR then LF for 256, and the punctuation
                                    ' mark then a space for 257 to 259. Other characters above 255
                                    ' return 0.
                                    Return c + 1
                                Else
                                    If c = 256 Then Return 2830
                                    If c = 257 Then Return 8495
                                    If c = 258 Then Return 8493
                                    If c = 259 Then Return 8507
                                End If
                        End Select

                    End If
                End If
            End If

            Return 0
        End Function

        ''' <summary>
        ''' Plans the cheapest way to encode the input without consuming it. For each of the six
        ''' sets it tracks the bit cost and pattern of the best encoding that ends in that set,
        ''' updated one character at a time. Patterns are switch letters and decimal run lengths
        ''' that HLEncode replays. It stops at the end of input or once the cheapest cost reaches
        ''' max, stores the winner in bpat and its cost in ndata, and returns 1. It returns 0 if a
        ''' pattern grows past 2044 characters or NextC reports a bad escape.
        ''' </summary>
        Private Function BestPattern(ByVal max As Integer) As Integer
            Dim i As Integer
            Dim j As Integer
            Dim c As Integer = 0
            Dim k As Integer
            Dim newx As Integer
            Dim mapping As Integer()() = New Integer(5)() {}

            ' Bit cost of switching from the row's set to the column's set: 10 from upper to
            ' punctuation through mixed, 4 from digits back to upper, 9 from digits to lower. Row
            ' 5 is all zeros because byte runs are paid for per character.
            mapping(0) = New Integer() {0, 5, 5, 10, 5, 10}
            mapping(1) = New Integer() {10, 0, 5, 10, 5, 10}
            mapping(2) = New Integer() {5, 5, 0, 5, 10, 10}
            mapping(3) = New Integer() {5, 10, 10, 0, 10, 15}
            mapping(4) = New Integer() {4, 9, 9, 14, 0, 14}
            mapping(5) = New Integer(5) {}

            ' Bits per character in each set.
            Dim addtobl As Integer() = {5, 5, 5, 5, 4, 8}

            ' The input position is saved and put back at the end, so HLEncode can reread the same
            ' characters.
            newx = xin
            xsa = 0

            ' 30000 marks a set as not yet reached; only set 0 starts at cost 0, since encoding
            ' begins in upper case.
            For i = 0 To 6 - 1
                len(i) = 30000
                pat(i) = ""
                fpat(i) = ""
                ndat(i) = 0
            Next
            len(0) = 0
            backto = 1

            Do While len(j) < max
                c = NextC()
                If c < 0 Then Exit Do

                ' Leaving a byte run costs nothing extra, so when set 5 is cheaper, its pattern is
                ' copied to the set the run came from.
                If len(5) < len(backto) Then
                    SwitchSets(5, backto)
                    len(backto) = len(5) + mapping(5)(backto)
                End If

                ' Relaxes every switch from sets 0 to 4, so each len holds the cheapest cost of
                ' being in that set before this character. Entering set 5 from set 3 or 4 passes
                ' through set 0 (see SwitchSets), so the return set becomes 0.
                For i = 0 To 5 - 1
                    For j = 0 To 6 - 1
                        If len(j) > len(i) + mapping(i)(j) Then
                            SwitchSets(i, j)
                            len(j) = len(i) + mapping(i)(j)
                            If j = 5 Then
                                If i > 2 Then backto = 0 Else backto = i
                            End If
                        End If
                    Next
                Next
                For j = 0 To 6 - 1
                    flen(j) = 30000
                Next
                k = 0

                For i = 0 To 6 - 1     ' Attempt to switch to new character set

                    j = Member(c, i)

                    ' A set that holds c extends its run by one character at that set's width.
                    If j <> 0 Then
                        fpat(i) = pat(i)
                        fndat(i) = ndat(i) + 1
                        flen(i) = len(i) + addtobl(i)

                        ' A byte run of 32 needs the long length form that HLEncode writes, 5 zero
                        ' bits plus an 11-bit length, so 11 bits are added once.
                        If (i = 5) AndAlso (fndat(5) = 32) Then flen(5) = flen(5) + 11

                        ' The escape token costs 3 extra bits for the digit count. The count
                        ' character is read next, and a count of 1 to 7 reads that many further
                        ' characters at 4 bits each, so '3' adds 12 bits. k keeps this extra for
                        ' the shift prices below.
                        If j = 257 Then
                            flen(i) = flen(i) + 3
                            k = 3
                            j = NextC()
                            If (j > 48) AndAlso (j < 56) Then
                                Do While j > 48      ' digits >1
                                    flen(i) = flen(i) + 4
                                    k = k + 4
                                    NextC()
                                    j -= 1
                                Loop
                            End If
                        Else
                            ' A packed pair counts as two characters, so it costs two widths and
                            ' two in the run count.
                            If j > 257 Then

                                flen(i) = flen(i) + addtobl(i)
                                fndat(i) += 1

                                If (i = 5) AndAlso (fndat(5) = 32) Then flen(5) = flen(5) + 11
                            End If
                        End If
                    End If
                Next

                ' An upper-case character in lower-case or digit mode may cost less as a
                ' one-character shift (5 or 4 bits for the shift plus 5 for the character) than as
                ' a switch and back.
                If Member(c, 0) <> 0 AndAlso flen(1) > len(1) + 10 Then SwitchShift(1, "u", 10)

                If Member(c, 0) <> 0 AndAlso flen(4) > len(4) + 9 Then SwitchShift(4, "u", 9)

                ' Punctuation can be shifted into from sets 0 to 2 for 10 bits and from digits for
                ' 9, plus any escape digits counted in k.
                j = Member(c, 3)
                If j <> 0 Then
                    For i = 0 To 3 - 1
                        If flen(i) > len(i) + 10 + k Then SwitchShift(i, "p", 10 + k)
                    Next
                    If flen(4) > len(4) + 9 + k Then SwitchShift(4, "p", 9 + k)
                End If

                ' Commits the candidates and leaves the cheapest set in j, which the loop test
                ' compares with max.
                j = 0
                For i = 0 To 6 - 1
                    len(i) = flen(i)
                    If len(i) < len(j) Then j = i


                    ndat(i) = fndat(i)
                    pat(i) = fpat(i)
                    ' Keeps the plan within bpat's 2048 characters, terminator included.
                    If pat(i).Length > 2044 Then Return 0

                Next
            Loop

            ' -2 means a malformed escape in the input, which fails the plan.
            If c = -2 Then
                j = 0
            Else
                ' The cheapest set's pending count is appended so the pattern ends with its last
                ' run.
                If ndat(j) <> 0 Then
                    pat(j) = pat(j) & ndat(j).ToString()
                End If
                Dim ib As Char() = New Char(2047) {}
                ib = pat(j).ToCharArray()

                ' bpat is cleared first, so a shorter plan than the previous one still ends in a
                ' null.
                For i = 0 To bpat.Length - 1
                    bpat(i) = ControlChars.NullChar
                Next
                ib.CopyTo(bpat, 0)
                ndata = len(j)
                xin = newx
                j = 1
            End If

            Return j
        End Function

        ''' <summary>
        ''' Rounds nbits down to a whole number of codewords. The codeword width depends on the
        ''' size: 6 bits up to 382, 8 up to 2046, 10 up to 10234, and 12 above. Example: the 104
        ''' bits of one compact layer hold 17 six-bit words, 102 bits, which matches the 102 limit
        ''' in FindSize.
        ''' </summary>
        Private Shared Function BitCapacity(ByVal nbits As Integer) As Integer
            Dim codewordBits As Integer
            If nbits <= 382 Then
                codewordBits = 6
            ElseIf nbits <= 2046 Then
                codewordBits = 8
            ElseIf nbits <= 10234 Then
                codewordBits = 10
            Else
                codewordBits = 12
            End If
            Return (nbits - (nbits Mod codewordBits))

        End Function

        ''' <summary>
        ''' Chooses the symbol form and layer count for ndata bits and stores nlayers, core and the
        ''' total bit capacity in nwords, then derives rows, cols and the centre. Levels up to 99
        ''' add layers until BitCapacity covers data plus checks. 101 to 104 force that many compact
        ''' layers, 201 to 232 that many full layers, and 300 the zero-layer symbol. Returns the
        ''' bitmap size in bytes, ((cols + 7) &gt;&gt; 3) * rows, or 0 when nothing fits.
        ''' </summary>
        Private Function FindSize() As Integer
            Dim bitsNeeded As Integer

            If numOfSymbols > 1 Then
                ' With several symbols, each carries its share plus 20 bits of header, and 10 more
                ' plus 5 per character for msgApp; symmax is that total less 10.
                ndata = (ndata \ numOfSymbols) + 20

                If Not (msgApp.Length = 0) Then ndata = ndata + 10 + (5 * msgApp.Length)

                symmax = ndata - 10
            End If
            nwords = 0
            nlayers = 0
            core = 0

            ' bitsNeeded is the number of bits needed including checks. At level 0 it is (ndata + 18) /
            ' 0.77, so 100 bits need 153. Otherwise checks are ecLevel percent of the total,
            ' rounded up: level 23 with 100 bits adds (2300 + 76) \ 77 = 30, giving 130.
            If ecLevel < 100 Then
                If 0 = ecLevel Then
                    bitsNeeded = CInt(Fix(CSng(ndata + 18) / 0.77))
                Else
                    bitsNeeded = ndata + ((ecLevel * ndata) + 99 - ecLevel) \ (100 - ecLevel)

                End If

                ' Compact form is used when bitsNeeded is at most 102, or when none of these apply:
                ' reader initialization, ndata over 512, or bitsNeeded over 608. Compact layer n holds (n
                ' + 2) * 32 + 8 bits, so the running totals are 104, 240, 408 and 608.
                If Not ((readerIni OrElse ndata > 512 OrElse bitsNeeded > 608) AndAlso bitsNeeded > 102) Then
                    Do
                        nlayers += 1
                        nwords = nwords + ((nlayers + 2) * 32) + 8
                    Loop While BitCapacity(nwords) < bitsNeeded
                Else
                    ' Full layer n adds (n + 3) * 32 bits, giving running totals of 128, 288, 480
                    ' and so on.
                    Do
                        nlayers += 1
                        nwords = nwords + ((nlayers + 3) * 32)
                    Loop While BitCapacity(nwords) < bitsNeeded

                    ' Full symbols stop at 32 layers, or at 22 when reader initialization is
                    ' requested; beyond that nwords is cleared to signal failure.
                    If Not ((readerIni OrElse nlayers > 32) AndAlso nlayers > 22) Then
                        core = 1
                    Else
                        nwords = 0
                    End If
                End If

            Else

                ' Level codes above 99 select a fixed size instead of a percentage.
                If ecLevel >= 101 AndAlso ecLevel <= 104 Then
                    core = 0
                    nlayers = ecLevel - 100
                Else
                    If ecLevel >= 201 AndAlso ecLevel <= 232 Then
                        core = 1
                        nlayers = ecLevel - 200
                    Else
                        If ecLevel = 300 Then
                            numOfSymbols = 1
                            nwords = 7
                        End If
                    End If
                End If

                ' With reader initialization only one compact layer or up to 22 full layers are
                ' allowed; any other fixed size is dropped and fails.
                If readerIni Then
                    If Not ((core <> 0 OrElse nlayers <= 1) AndAlso nlayers <= 22) Then nlayers = 0
                End If

                If 0 <> nlayers Then
                    For i As Integer = 1 To nlayers

                        If 0 <> core Then
                            nwords = nwords + ((i + 3) * 32)
                        Else
                            nwords = nwords + ((i + 2) * 32) + 8
                        End If

                    Next
                    ' A forced size too small for the data fails.
                    If BitCapacity(nwords) < ndata Then
                        nwords = 0
                    End If

                End If

            End If

            If nwords <> 0 Then
                If 0 <> core Then
                    ' Full symbols grow by 4 per layer plus 2 for every 30 modules, for the
                    ' reference grid lines: 5 layers give 35, then 37.
                    rows = (15 + (nlayers * 4))
                    rows += 2 * ((rows - 2) \ 30)
                Else
                    ' Compact symbols are 11 plus 4 per layer, so 15, 19, 23, 27; the zero-layer
                    ' symbol is 11.
                    rows = (11 + (nlayers << 2))
                End If

                ' Symbols sit in a row with one blank column between them: two 15-module symbols
                ' give 31.
                cols = (numOfSymbols * rows) + numOfSymbols - 1
                ' Centre of the first symbol; 15 rows put it at 7.
                centery = (rows >> 1)
                centerx = (rows >> 1)
            End If

            If nwords <> 0 Then
                Return ((cols + 7) >> 3) * rows
            Else
                Return 0
            End If

        End Function


        ''' <summary>
        ''' Appends the low n bits of v, highest first, to word at the codeword width set by gfield.
        ''' word(ndata) carries a leading marker bit, so it reaches gfield when full and the marker
        ''' is subtracted. Codewords of all zeros or all ones are avoided by stuffing. When the
        ''' first width - 1 bits are all 0, the word closes as 0...01; when they are all 1, it
        ''' closes as 1...10. Example with 6-bit words: five 0 bits make 32, which becomes 1.
        ''' </summary>
        Private Sub Stuff(ByVal n As Integer, ByVal v As Integer)

            Do While n <> 0
                n -= 1
                word(ndata) = (word(ndata) << 1) + ((v >> n) Mod 2)
                If word(ndata) >= gfield Then
                    word(ndata) = word(ndata) - gfield
                    ndata += 1
                    word(ndata) = 1
                End If

                If word(ndata) = (gfield >> 1) Then
                    word(ndata) = 1
                    ndata += 1
                    word(ndata) = 1
                End If

                If word(ndata) = gfield - 1 Then
                    word(ndata) = gfield - 2
                    ndata += 1
                    word(ndata) = 1
                End If
            Loop
        End Sub

        ''' <summary>
        ''' Reads one character with NextC and writes its code in set sett at 5, 4 or 8 bits. For
        ''' the escape token 257 it then writes a 3-bit digit count from the next character and a
        ''' digit code for each of that many characters. For a packed pair above 257 it writes the
        ''' second code too and returns 1, telling HLEncode's counters that two characters were
        ''' used; otherwise it returns 0.
        ''' </summary>
        Private Function MStuff(ByVal sett As Integer) As Integer
            Dim ibac As Integer() = New Integer(5) {}

            ibac(0) = 5
            ibac(1) = 5
            ibac(2) = 5
            ibac(3) = 5
            ibac(4) = 4
            ibac(5) = 8


            Dim c As Integer = Member(NextC(), sett)

            If c > 0 Then Stuff(ibac(sett), c - 1)

            If (c = 257) Then
                Dim i As Integer
                i = NextC() - AscW("0"c)
                Stuff(3, i)

                If i > 0 AndAlso (i < 8) Then
                    Do While i > 0
                        c = Member(NextC(), 4)

                        If c > 0 Then Stuff(4, c - 1)

                        i -= 1
                    Loop
                End If
            Else
                If c > 257 Then
                    Stuff(ibac(sett), (c >> 8) - 1)
                    Return 1
                End If
            End If
            Return 0

        End Function


        ''' <summary>
        ''' Reads the next pattern item from bpat. A letter returns its character code, and a run of
        ''' decimal digits returns 256 plus its value, so "L12" yields 76 and then 268. HLEncode
        ''' tells the two apart by the 256 boundary.
        ''' </summary>
        Private Function NextZ() As Integer
            Dim d As Integer = AscW(bpat(pix))
            pix += 1
            If (d >= AscW("0"c)) AndAlso (d <= AscW("9"c)) Then
                d -= AscW("0"c)

                While bpat(pix) >= "0"c AndAlso bpat(pix) <= "9"c
                    d = 10 * d + AscW(bpat(pix)) - AscW("0"c)
                    pix += 1
                End While
                d += 256

            End If
            Return d
        End Function

        ''' <summary>
        ''' Replays bpat, starting in upper case. Letters become switch and shift codes, and each
        ''' run length writes that many characters through MStuff in the current set. Output goes to
        ''' word through Stuff, with ndata counting finished codewords. gfield must already hold the
        ''' data field size. At the end it sets ncheck to the words left for checks, and AztecEncode
        ''' treats fewer than 2 as not fitting.
        ''' </summary>
        Private Sub HLEncode()
            Dim i, j, n, k As Integer
            xsa = 0
            pix = 0
            ndata = 0
            word(0) = 1

            ' Multi-symbol output starts each symbol with two 29 codes: a latch to mixed, then
            ' mixed's latch back to upper, as cases 0 and 2 below show.
            If numOfSymbols > 1 Then
                Stuff(5, 29)
                Stuff(5, 29)
            End If

            Do
                i = NextZ()

                If i <> 0 Then
                    ' j holds the current set and is 0 at the start.
                    Select Case j
                        Case 0
                            If i < 256 Then
                                ' 'p' is a punctuation shift: code 0, then one character from set
                                ' 3.
                                If i = AscW("p"c) Then
                                    Stuff(5, 0)
                                    MStuff(3)
                                End If

                                ' Latch codes in upper case: 28 to lower, 29 to mixed, 30 to
                                ' digits, 31 to bytes.
                                If i = AscW("L"c) Then
                                    Stuff(5, 28)
                                    j = 1
                                End If

                                If i = AscW("M"c) Then
                                    Stuff(5, 29)
                                    j = 2
                                End If

                                If i = AscW("D"c) Then
                                    Stuff(5, 30)
                                    j = 4
                                End If

                                If i = AscW("B"c) Then
                                    Stuff(5, 31)
                                    j = 5
                                End If
                            Else

                                n = 256

                                ' Writes i - 256 characters; a packed pair counts double through
                                ' MStuff's return value.
                                Do While n < i
                                    n += MStuff(0)
                                    n += 1
                                Loop
                            End If
                        Case 1
                            If i < 256 Then
                                If i = AscW("p"c) Then
                                    Stuff(5, 0)
                                    MStuff(3)
                                End If

                                ' In lower case, 28 is a one-character shift to upper, so the set
                                ' does not change.
                                If i = AscW("u"c) Then
                                    Stuff(5, 28)
                                    MStuff(0)
                                End If

                                If i = AscW("M"c) Then
                                    Stuff(5, 29)
                                    j = 2
                                End If

                                If i = AscW("D"c) Then
                                    Stuff(5, 30)
                                    j = 4
                                End If

                                If i = AscW("B"c) Then
                                    Stuff(5, 31)
                                    j = 5
                                End If
                            Else


                                n = 256
                                Do While n < i
                                    n += MStuff(1)
                                    n += 1
                                Loop
                            End If
                        Case 2
                            If i < 256 Then
                                If i = AscW("p"c) Then
                                    Stuff(5, 0)
                                    MStuff(3)
                                End If

                                If i = AscW("L"c) Then
                                    Stuff(5, 28)
                                    j = 1
                                End If

                                ' In mixed, 29 latches to upper and 30 to punctuation.
                                If i = AscW("U"c) Then
                                    Stuff(5, 29)
                                    j = 0
                                End If

                                If i = AscW("P"c) Then
                                    Stuff(5, 30)
                                    j = 3
                                End If

                                If i = AscW("B"c) Then
                                    Stuff(5, 31)
                                    j = 5
                                End If
                            Else


                                n = 256
                                Do While n < i
                                    n += MStuff(2)
                                    n += 1
                                Loop
                            End If
                        Case 3
                            If i < 256 Then
                                ' The only way out of punctuation is code 31, back to upper.
                                If i = AscW("U"c) Then
                                    Stuff(5, 31)
                                    j = 0
                                End If
                            Else


                                n = 256
                                Do While n < i
                                    n += MStuff(3)
                                    n += 1
                                Loop
                            End If
                        Case 4
                            If i < 256 Then
                                ' Digit codes are 4 bits: 0 shifts to punctuation, 14 latches to
                                ' upper and 15 shifts to upper for one character.
                                If i = AscW("p"c) Then
                                    Stuff(4, 0)
                                    MStuff(3)
                                End If

                                If i = AscW("U"c) Then
                                    Stuff(4, 14)
                                    j = 0
                                End If

                                If i = AscW("u"c) Then
                                    Stuff(4, 15)
                                    MStuff(0)
                                End If
                            Else


                                n = 256
                                Do While n < i
                                    n += MStuff(4)
                                    n += 1
                                Loop
                            End If
                        ' After a byte run the letters only restore the earlier set; no code is
                        ' written for them.
                        Case Else

                            If i < 256 Then
                                If i = AscW("U"c) Then

                                    j = 0
                                End If

                                If i = AscW("L"c) Then
                                    j = 1
                                End If

                                If i = AscW("M"c) Then
                                    j = 2
                                End If
                            Else
                                ' Run lengths under 32 fit the 5-bit length. Longer runs write 5
                                ' zero bits and then the length less 31 in 11 bits, so 40 bytes
                                ' write 0 then 9.
                                i -= 256
                                If i < 32 Then
                                    Stuff(5, i)
                                Else
                                    Stuff(5, 0)
                                    Stuff(11, i - 31)
                                End If
                                k = 0
                                Do While k < i
                                    k += MStuff(5)
                                    k += 1
                                Loop
                            End If
                    End Select
                End If
            Loop While bpat(pix) <> ControlChars.NullChar

            ' Pads the open codeword with 1 bits until a new word starts, so the last data word is
            ' complete.
            Do While word(ndata) > 1
                Stuff(1, 1)
            Loop
            ' The codewords left after the data are used for error correction.
            ncheck = nwords - ndata

        End Sub

        ''' <summary>
        ''' Multiplies two field elements through the log tables, returning 0 if either is 0.
        ''' Example in GF(16) with ppoly 19: 2 times 8 is alog(1 + 3) = alog(4) = 3.
        ''' </summary>
        Private Function prod(ByVal x As Integer, ByVal y As Integer, ByVal gf As Integer) As Integer

            Return If(Convert.ToBoolean(x) AndAlso Convert.ToBoolean(y), alog((log(x) + log(y)) Mod (gf - 1)), 0)
        End Function

        ''' <summary>
        ''' Rebuilds the log tables for the current gfield and ppoly, then builds the generator
        ''' polynomial with roots alog(1) to alog(ncheck). Dividing the ndata data words by it
        ''' leaves ncheck check words from word(ndata) on.
        ''' </summary>
        Private Sub ReedSolomon()
            Dim i, j, k As Integer
            Dim check As Integer() = New Integer(ncheck) {}
            log(0) = 1 - gfield
            alog(0) = 1

            ' Each alog entry doubles the previous one and is reduced by ppoly on overflow, so
            ' gfield 16 with ppoly 19 runs 1, 2, 4, 8, 3, 6 and on; log is its inverse.
            For i = 1 To gfield - 1
                alog(i) = alog(i - 1) * 2
                If alog(i) >= gfield Then alog(i) = alog(i) Xor ppoly

                log(alog(i)) = i
            Next
            check(0) = 1

            ' Multiplies check by (x - alog(i)) for i from 1 to ncheck, building the generator's
            ' ncheck + 1 coefficients.
            For i = 1 To ncheck
                check(i) = check(i - 1)
                j = i - 1

                Do While j >= 1
                    check(j) = check(j - 1) Xor prod(check(j), alog(i), gfield)
                    j -= 1
                Loop
                check(0) = prod(check(0), alog(i), gfield)

            Next

            ' Clears the check area plus one word past it, since the division below reads
            ' word(ndata + j + 1).
            For i = ndata To ndata + ncheck
                word(i) = 0

            Next

            ' Long division: each data word is added into the remainder held in word(ndata)
            ' onward, which moves one place toward word(ndata) per step while the generator scaled
            ' by k is added.
            For i = 0 To ndata - 1
                k = (word(ndata) Xor word(i))

                For j = 0 To ncheck - 1
                    word((ndata + j)) = word((ndata + j + 1)) Xor prod(k, check((ncheck - j - 1)), gfield)
                Next
            Next

        End Sub

        ''' <summary>
        ''' Sets the module at (x, y), relative to the current centre, in a bitmap packed eight
        ''' modules per byte with the leftmost in the high bit; each row is (cols + 7) \ 8 bytes.
        ''' Example: cols 15 and centre 7 put (0, 0) in byte 0 + 2 * 7 = 14 with mask 1.
        ''' </summary>
        Private Sub SetBit(ByVal x As Integer, ByVal y As Integer, ByVal bitmap As Integer())
            bitmap((centerx + x) \ 8 + (((7 + cols) \ 8) * (centery + y))) = bitmap((centerx + x) \ 8 + (((7 + cols) \ 8) * (centery + y))) Or (1 << (7 - ((centerx + x) Mod 8)))
        End Sub

        ''' <summary>
        ''' Draws the next mode-message bit; words are read from word(0) upward, four bits each,
        ''' high bit first.
        ''' </summary>
        Private Sub NextMM(ByVal x As Integer, ByVal y As Integer, ByVal bitmap As Integer())
            If (word(idx) And bmsk) <> 0 Then
                SetBit(x, y, bitmap)
            End If
            If bmsk > 1 Then
                bmsk >>= 1
            Else
                bmsk = 8
                idx += 1
            End If
        End Sub

        ''' <summary>
        ''' Draws the next data bit, reading codewords from the last one back to word(0), low bit
        ''' first, with gfield &gt;&gt; 1 as the top bit. Once idx drops below 0, the remaining
        ''' positions stay blank.
        ''' </summary>
        Private Sub NextDat(ByVal x As Integer, ByVal y As Integer, ByVal bitmap As Integer())
            If idx >= 0 Then
                If (word(idx) And bmsk) <> 0 Then
                    SetBit(x, y, bitmap)
                End If

                If bmsk < (gfield >> 1) Then
                    bmsk <<= 1
                Else
                    bmsk = 1
                    idx -= 1
                End If
            End If
        End Sub

        ''' <summary>
        ''' Draws one symbol into the packed bitmap around the current centre: finder rings, the
        ''' reference grid for full symbols, the data layers and the mode message. The mode message
        ''' gets its own Reed-Solomon pass over GF(16), and gfield and ppoly are restored afterward
        ''' for later symbols. word must hold the data and check words, with nwords as their count.
        ''' </summary>
        Private Sub CreateBitMap(ByVal bitmap As Integer())

            Dim i As Integer
            Dim j As Integer
            Dim l As Integer
            Dim d1 As Integer
            Dim d2 As Integer

            ' Radius of the mode-message ring: 5 for compact, 7 for full.
            Dim wh As Integer = If(core <> 0, 7, 5)
            d2 = wh

            ' Dark squares at radii 0, 2, 4, and 6 for full symbols, with light squares between
            ' them, form the bullseye.
            For k As Integer = 0 To wh - 1 Step 2
                j = -k
                While j <= k
                    SetBit(k, j, bitmap)
                    SetBit(-k, j, bitmap)
                    SetBit(j, k, bitmap)
                    SetBit(j, -k, bitmap)
                    j += 1
                End While
            Next

            ' Six dark modules at three corners of the mode-message ring mark the orientation.
            SetBit(-wh, -(wh - 1), bitmap)
            SetBit(-wh, -wh, bitmap)
            SetBit(-(wh - 1), -wh, bitmap)
            SetBit(wh, -wh, bitmap)
            SetBit(wh, -(wh - 1), bitmap)
            SetBit(wh, (wh - 1), bitmap)

            ' Reference grid: along rows and columns at multiples of 16 from the centre, every
            ' second module is dark. The loop steps over even coordinates and sets those where i
            ' or j is a multiple of 8.
            If core <> 0 Then

                i = -(rows >> 2)
                While i <= (rows >> 2)
                    j = -(rows >> 2)
                    Do While j <= rows >> 2

                        If Not ((i Mod 8 <> 0) AndAlso (j Mod 8 <> 0)) Then SetBit(i + i, j + j, bitmap)

                        j += 1
                    Loop
                    i += 1
                End While


            End If

            ' Data placement starts from the last codeword, so the check words sit innermost and
            ' word(0) ends up in the outermost layer.
            idx = nwords - 1
            bmsk = 1

            j = 0
            ' Each layer is two modules thick, at distances d1 and d2 from the centre. Full
            ' symbols skip a distance that falls on a grid line, so layer 5 uses 17 and 18 instead
            ' of 16 and 17.
            For i = 0 To nlayers - 1
                d1 = d2 + 1
                If Not ((0 = core) OrElse ((d1 Mod 16) <> 0)) Then d1 += 1

                d2 = d1 + 1

                If Not ((0 = core) OrElse ((d2 Mod 16) <> 0)) Then d2 += 1

                j = 1 - d1

                ' Each side of the layer places the inner and outer module together. In full
                ' symbols, positions on a grid line along the side are skipped as well.
                While j <= d2
                    If Not ((core <> 0) AndAlso ((j Mod 16) = 0)) Then
                        NextDat(j, -d1, bitmap)
                        NextDat(j, -d2, bitmap)
                    End If
                    j += 1
                End While

                j = 1 - d1

                While j <= d2
                    If Not ((core <> 0) AndAlso ((j Mod 16) = 0)) Then
                        NextDat(d1, j, bitmap)
                        NextDat(d2, j, bitmap)
                    End If
                    j += 1
                End While

                j = d1 - 1

                While j >= -d2
                    If Not ((core <> 0) AndAlso ((j Mod 16) = 0)) Then
                        NextDat(j, d1, bitmap)
                        NextDat(j, d2, bitmap)
                    End If
                    j -= 1
                End While

                j = d1 - 1

                While j >= -d2
                    If Not ((core <> 0) AndAlso ((j Mod 16) = 0)) Then
                        NextDat(-d1, j, bitmap)
                        NextDat(-d2, j, bitmap)
                    End If
                    j -= 1
                End While

            Next
            Dim gfieldSave As Integer = gfield
            Dim ppolySave As Integer = ppoly

            ' Words 0 to 3 carry layers - 1 and data words - 1 for the full mode message. Reader
            ' initialization sets bit value 4 in word 1.
            If core <> 0 Then
                word(0) = ((nlayers - 1) >> 1)
                word(1) = ((8 * ((nlayers - 1) Mod 2)) + ((ndata - 1) >> 8))
                word(2) = (((ndata - 1) >> 4) And 15)
                word(3) = ((ndata - 1) And 15)
                If readerIni Then word(1) = word(1) Or 4

                ' ndata, gfield and ppoly are reassigned so ReedSolomon adds six check words to
                ' these four in GF(16).
                ndata = 4
                ncheck = 6
                gfield = 16
                ppoly = 19

                ReedSolomon()
                bmsk = 8
                idx = 0
                ' 40 bits around the ring at distance 7, ten per side, skipping the centre line
                ' where the grid runs.
                j = -5

                Do While j < 0
                    NextMM(j, -7, bitmap)
                    j += 1
                Loop

                j = 1
                Do While j < 6
                    NextMM(j, -7, bitmap)
                    j += 1
                Loop

                j = -5
                Do While j < 0
                    NextMM(7, j, bitmap)
                    j += 1
                Loop

                j = 1

                Do While j < 6
                    NextMM(7, j, bitmap)
                    j += 1
                Loop

                j = 5

                Do While j > 0
                    NextMM(j, 7, bitmap)
                    j -= 1
                Loop

                j = -1

                Do While j > -6
                    NextMM(j, 7, bitmap)
                    j -= 1
                Loop

                j = 5

                Do While j > 0

                    NextMM(-7, j, bitmap)
                    j -= 1
                Loop

                j = -1

                Do While j > -6
                    NextMM(-7, j, bitmap)
                    j -= 1
                Loop
            Else

                If nlayers <> 0 Then
                    ' Compact mode message: layers - 1 and data words - 1 in two 4-bit words plus
                    ' five check words, placed 7 bits per side around the ring at distance 5.
                    ' Reader initialization sets bit value 2 in word 0.
                    word(0) = (((nlayers - 1) << 2) + ((ndata - 1) >> 4))
                    word(1) = ((ndata - 1) And 15)
                    If readerIni Then word(0) = (word(0) Or 2)
                Else
                    ' With no layers the message holds one byte, the input read as a number modulo
                    ' 256, split into high and low 4 bits.
                    l = Convert.ToInt32(dataToEncode) Mod 256
                    word(0) = l \ 16
                    word(1) = l Mod 16
                End If
                ndata = 2
                ncheck = 5
                gfield = 16
                ppoly = 19
                ReedSolomon()

                If 0 = nlayers Then
                    For j = 0 To 7 - 1
                        word(j) = word(j) Xor 10
                    Next
                End If
                bmsk = 8
                idx = 0
                j = -3
                Do While j <= 3
                    NextMM(j, -5, bitmap)
                    j += 1
                Loop

                j = -3
                Do While j <= 3
                    NextMM(5, j, bitmap)
                    j += 1
                Loop

                j = 3
                Do While j >= -3
                    NextMM(j, 5, bitmap)
                    j -= 1
                Loop

                j = 3
                Do While j >= -3
                    NextMM(-5, j, bitmap)
                    j -= 1
                Loop
            End If

            ' Restores the data field so that any later symbol in the same run encodes with it.
            gfield = gfieldSave
            ppoly = ppolySave
        End Sub

        ''' <summary>
        ''' Encodes dataToEncode and returns the packed bitmap, or an empty array when nothing fits.
        ''' A sizing loop plans, sizes, picks the codeword width for the layer count and test-runs
        ''' HLEncode. If fewer than 2 check words remain, it raises ecLevel (0 jumps to 24, other
        ''' levels go up by 1) and retries while the level is below 99. A second pass then encodes
        ''' and draws each symbol. Nothing is drawn unless fill is nonzero, and ecLevel is restored
        ''' at the end.
        ''' </summary>
        Private Function AztecEncode(ByVal fill As Integer, ByVal show As Integer) As Integer()

            Dim err As Integer = 1
            Dim result As Integer = 0
            Dim i As Integer
            Dim j As Integer
            Dim dsave As Integer
            Dim tmpS As String = " "
            Dim tmpID As String = ""
            Dim firstLetter As String
            Dim secondLetterCode As Integer

            Dim ecLevelSave As Integer = ecLevel
            Dim symbolBits As Integer() = Nothing

            For i = 0 To sah.Length - 1
                sah(i) = ControlChars.NullChar
            Next


            ' Level 300 is the zero-layer symbol, which carries no data layers, so no plan is
            ' made.
            If ecLevel <> 300 Then
                xin = 0
                err = BestPattern(20000)

            End If
            If err <> 0 Then

                Do

                    result = 0


                    ' err now holds the bitmap size in bytes, which later sizes the returned
                    ' array.
                    err = FindSize()
                    If Not (0 = err OrElse 0 = nlayers) Then

                        ' The header is msgApp between spaces, if given, then two letters: 'A' for
                        ' this symbol and 'A' plus the count less 1 for the total, so "AC" for the
                        ' first of three.
                        tmpID = "AA"
                        For j = 0 To sah.Length - 1
                            sah(j) = ControlChars.NullChar
                        Next
                        If numOfSymbols > 1 Then

                            If Not (msgApp.Length = 0) Then

                                For j = 0 To sah.Length - 1
                                    If sah(j) = ControlChars.NullChar Then
                                        tmpS.ToCharArray().CopyTo(sah, j)
                                        Exit For
                                    End If
                                Next

                                For j = 0 To sah.Length - 1
                                    If sah(j) = ControlChars.NullChar Then
                                        msgApp.ToCharArray().CopyTo(sah, j)
                                        Exit For
                                    End If
                                Next

                                For j = 0 To sah.Length - 1
                                    If sah(j) = ControlChars.NullChar Then
                                        tmpS.ToCharArray().CopyTo(sah, j)
                                        Exit For
                                    End If
                                Next
                            End If

                            firstLetter = tmpID.Chars(0).ToString
                            secondLetterCode = AscW(tmpID.Chars(1))
                            secondLetterCode = secondLetterCode + (numOfSymbols - 1)

                            tmpID = firstLetter & ChrW(secondLetterCode)


                            For j = 0 To sah.Length - 1
                                If sah(j) = ControlChars.NullChar Then
                                    tmpID.ToCharArray().CopyTo(sah, j)
                                    Exit For
                                End If
                            Next

                        End If
                        ' nwords changes from bits to codewords for the trial and is put back
                        ' afterward, since the loop may size again.
                        dsave = nwords
                        ' Codeword width by layer count: 6 bits up to 2 layers, 8 up to 8, 10 up
                        ' to 22, and 12 above, each with its field size and polynomial.
                        If Not (nlayers > 2) Then
                            nwords \= 6
                            gfield = 64
                            ppoly = 67
                        ElseIf Not (nlayers > 8) Then
                            nwords \= 8
                            gfield = 256
                            ppoly = 301
                        ElseIf Not (nlayers > 22) Then
                            nwords \= 10
                            gfield = 1024
                            ppoly = 1033
                        Else
                            nwords \= 12
                            gfield = 4096
                            ppoly = 4201
                        End If

                        Do
                            result = 0
                            xin = 0
                            If numOfSymbols > 1 Then
                                i = 1
                                ' Test-encodes each leading symbol in turn. BestPattern with
                                ' symmax stops at the per-symbol budget, and HLEncode advances xin
                                ' past what it wrote.
                                Do While i < numOfSymbols AndAlso err <> 0
                                    BestPattern(symmax)
                                    HLEncode()
                                    If ncheck < 2 Then err = 0
                                    i += 1
                                Loop

                                If 0 <> err Then BestPattern(20000)
                            End If
                            If 0 <> err Then
                                HLEncode()
                                If ncheck < 2 Then
                                    ' Fixed sizes cannot grow, so multi-symbol output raises
                                    ' symmax by one and retries instead; otherwise the attempt
                                    ' fails.
                                    If (ecLevel >= 100) AndAlso (numOfSymbols > 1) Then
                                        symmax = symmax + 1
                                        result = 1
                                    Else
                                        err = 0
                                    End If
                                End If
                            End If
                        Loop While (result <> 0)

                        nwords = dsave
                    End If

                    ' Retries a failed fit with more check bits, stopping once ecLevel reaches 99.
                    If (err = 0) AndAlso (ecLevel < 99) Then
                        If ecLevel <> 0 Then
                            ecLevel += 1
                        Else
                            ecLevel = 24
                        End If
                        result = 1
                    End If
                Loop While (result <> 0)

            End If

            ' err is 0 after a failure, which gives an empty array.
            symbolBits = New Integer(err - 1) {}
            ' Drawing needs both a size that fits and a nonzero fill.
            If (err <> 0) AndAlso (fill <> 0) Then

                ' A zero-layer symbol skips the data path and draws only the finder and the mode
                ' message.
                If nlayers <> 0 Then


                    For j = 0 To sah.Length - 1
                        sah(j) = ControlChars.NullChar
                    Next
                    tmpID = "AA"

                    If numOfSymbols > 1 Then


                        If Not (msgApp.Length = 0) Then

                            For j = 0 To sah.Length - 1
                                If sah(j) = ControlChars.NullChar Then
                                    tmpS.ToCharArray().CopyTo(sah, j)
                                    Exit For
                                End If
                            Next

                            For j = 0 To sah.Length - 1
                                If sah(j) = ControlChars.NullChar Then
                                    msgApp.ToCharArray().CopyTo(sah, j)
                                    Exit For
                                End If
                            Next

                            For j = 0 To sah.Length - 1
                                If sah(j) = ControlChars.NullChar Then
                                    tmpS.ToCharArray().CopyTo(sah, j)
                                    Exit For
                                End If
                            Next
                        End If

                        firstLetter = tmpID.Chars(0).ToString
                        secondLetterCode = AscW(tmpID.Chars(1))
                        secondLetterCode = secondLetterCode + (numOfSymbols - 1)

                        tmpID = firstLetter & ChrW(secondLetterCode)


                        For j = 0 To sah.Length - 1
                            If sah(j) = ControlChars.NullChar Then
                                tmpID.ToCharArray().CopyTo(sah, j)
                                Exit For
                            End If
                        Next
                    End If

                    If Not (nlayers > 2) Then
                        nwords \= 6
                        gfield = 64
                        ppoly = 67
                    ElseIf Not (nlayers > 8) Then
                        nwords \= 8
                        gfield = 256
                        ppoly = 301
                    ElseIf Not (nlayers > 22) Then
                        nwords \= 10
                        gfield = 1024
                        ppoly = 1033
                    Else
                        nwords \= 12
                        gfield = 4096
                        ppoly = 4201
                    End If

                    xin = 0

                    If numOfSymbols > 1 Then


                        ' For each leading symbol: plan up to symmax, encode, add checks, draw,
                        ' then move the centre past it plus one blank column.
                        For i = 1 To numOfSymbols - 1
                            BestPattern(symmax)
                            HLEncode()
                            ReedSolomon()

                            CreateBitMap(symbolBits)

                            centerx += rows + 1
                            'edit character postion that will be encoded for next symbol
                            Dim headerLetterCode As Integer = 0
                            Dim tx As Integer = 0
                            ' Increments the first ID letter, two places before the header's
                            ' terminator, so three symbols read "AC", "BC", "CC".
                            For tx = 0 To sah.Length - 1

                                If sah(tx) = ControlChars.NullChar Then
                                    headerLetterCode = AscW(sah(tx - 2))
                                    headerLetterCode += 1
                                    sah(tx - 2) = ChrW(headerLetterCode)
                                    Exit For
                                End If
                            Next

                        Next
                        ' The last symbol takes whatever input remains, with no budget.
                        BestPattern(20000)
                    End If

                    HLEncode()

                    ReedSolomon()
                End If
                If 0 <> err Then

                    CreateBitMap(symbolBits)
                End If

            End If

            ecLevel = ecLevelSave

            Return symbolBits
        End Function

        ''' <summary>
        ''' Unpacks the byte bitmap into the 0/1 matrix, rows of cols entries, taking a new byte
        ''' every 8 columns and reading it high bit first. The byte index runs on across rows, which
        ''' matches SetBit's row length of (cols + 7) \ 8 bytes.
        ''' </summary>
        Private Function PlotSymbol(ByVal bitmapToDraw As Integer()(), ByVal bitmap As Integer()) As Integer()()
            Dim d As Integer = 0
            Dim c As Integer = 0
            Dim i As Integer = 0
            Dim j As Integer = 0
            Dim f As Integer = 0

            For i = 0 To rows - 1
                For j = 0 To cols - 1

                    If j Mod 8 = 0 Then
                        d = bitmap(c)
                        c += 1
                        f = 128
                    End If

                    If Not (j >= cols) Then
                        If (d And f) <> 0 Then
                            bitmapToDraw(i)(j) = 1
                        Else
                            bitmapToDraw(i)(j) = 0
                        End If
                        f >>= 1
                    End If
                Next
            Next

            Return bitmapToDraw

        End Function
        ''' <summary>
        ''' Keeps only '0' to '9', so "12-34 A" becomes "1234".
        ''' </summary>
        Private Function getNumericData(ByVal DataToCheck As String) As String
            Dim Result As String = ""

            Dim x As Integer = 0
            Do While x < DataToCheck.Length
                If DataToCheck.Chars(x) >= "0"c AndAlso DataToCheck.Chars(x) <= "9"c Then
                    Result &= DataToCheck.Chars(x)
                End If
                x += 1
            Loop

            Return Result
        End Function
        ''' <summary>
        ''' Keeps printable ASCII from '!' to '~' plus space, tab and CR; line feeds and non-ASCII
        ''' characters are dropped, so "Größe 5" becomes "Gre 5".
        ''' </summary>
        Private Function getAlphaNumericData(ByVal DataToCheck As String) As String
            Dim Result As String = ""

            Dim x As Integer = 0
            Do While x < DataToCheck.Length
                If (((DataToCheck.Chars(x) >= "!"c) AndAlso (DataToCheck.Chars(x) <= "~"c)) OrElse (DataToCheck.Chars(x) = ControlChars.Cr)) OrElse (((DataToCheck.Chars(x) = ControlChars.Tab) OrElse (DataToCheck.Chars(x) = " "c))) Then
                    Result &= DataToCheck.Chars(x)
                End If
                x += 1
            Loop

            Return Result
        End Function

        ''' <summary>
        ''' Runs the whole encoder on UserData with the current settings and returns the module
        ''' matrix, rows by cols, with 1 for dark. It also leaves rows and cols set for the caller.
        ''' If the input is empty after filtering, it returns Nothing with rows and cols at 0.
        ''' </summary>
        Friend Function EncodeMatrix() As Integer()()

            ' Buffers from a previous run are cleared first, since every stage assumes starting
            ' values.
            InitializeEncodingArrays()
            If applyTilde = True Then
                dataToEncode = ProcessTilde(UserData)
            Else
                dataToEncode = UserData
            End If
            ' Numeric mode keeps only digits and Text mode only the characters getAlphaNumericData
            ' allows; Auto and Byte pass the input through unchanged.
            If encodingMode <> EncodingModes.Numeric Then
                If encodingMode = EncodingModes.Text Then dataToEncode = getAlphaNumericData(dataToEncode)
            Else
                dataToEncode = getNumericData(dataToEncode)
            End If
            If dataToEncode.Length > 0 Then
                ' AztecEncode sets rows and cols through FindSize, so the matrix can only be
                ' allocated after it returns.
                Dim bitOutA As Integer() = AztecEncode(1, 0)
                Dim bitmapToDraw As Integer()() = New Integer(rows - 1)() {}
                Dim l As Integer = 0
                Do While l < rows
                    bitmapToDraw(l) = New Integer(cols - 1) {}
                    l += 1
                Loop

                Return PlotSymbol(bitmapToDraw, bitOutA)
            Else
                rows = 0
                cols = 0

                Return Nothing
            End If

        End Function

        ''' <summary>
        ''' Resets the pattern, codeword, cost and log-table arrays to zero or empty strings;
        ''' AztecEncode clears sah itself.
        ''' </summary>
        Private Sub InitializeEncodingArrays()
            Dim i As Integer = 0
            Do While i < bpat.Length
                bpat(i) = ControlChars.NullChar
                i += 1
            Loop
            i = 0
            Do While i < word.Length
                word(i) = 0
                i += 1
            Loop
            i = 0

            Do While i < len.Length
                len(i) = 0
                i += 1
            Loop

            i = 0
            Do While i < flen.Length
                flen(i) = 0
                i += 1
            Loop
            i = 0

            Do While i < ndat.Length
                ndat(i) = 0
                i += 1
            Loop

            i = 0
            Do While i < fndat.Length
                fndat(i) = 0
                i += 1
            Loop

            i = 0

            Do While i < pat.Length

                pat(i) = ""
                i += 1
            Loop
            i = 0

            Do While i < fpat.Length
                fpat(i) = ""
                i += 1
            Loop

            i = 0
            Do While i < log.Length
                log(i) = 0
                i += 1
            Loop
            i = 0

            Do While i < alog.Length
                alog(i) = 0
                i += 1
            Loop
        End Sub
    End Class
End Namespace
