' Turns a text string into a Data Matrix symbol, returned either as a grid of 0/1 modules or as
' lines of font letters that each draw four module rows. FontEncodeDM saves the caller-facing
' settings, stores the input in UserData and calls EncodeMatrix. EncodeMatrix expands high
' characters into byte characters, resolves tilde escapes through ProcessTilde, picks an encoding
' mode per character, writes data codewords, chooses a size from the shared tables, pads, and
' appends Reed-Solomon codewords. It then places the bits with PlaceBitInDatamatrix, and
' AddFinderPattern adds the borders. The results live in instance fields, chiefly
' ConfigurationIndex and ConfigurationSettings, which FontEncodeDM reads after the call, so one
' instance handles one encoding at a time.
Imports System.ComponentModel

Namespace Windows.Forms.DataMatrixBarcode

    ''' <summary>
    ''' A UserControl hidden from the toolbox that serves as a holder for the encoding methods and
    ''' their state; none of its members paint anything.
    ''' </summary>
    <ToolboxItem(False)> Public Class DataMatrixEncoder
        Inherits UserControl

        ''' <summary>
        ''' Mode numbers stored per character in mvarEncoderByte and used as row and column indexes
        ''' of mvarSwitchCost and of each cost(i) entry, so their order 0-3 must match those tables.
        ''' </summary>
        Private Const dmASCII As Integer = 0
        Private Const dmC40 As Integer = 1
        Private Const dmTXT As Integer = 2
        Private Const dmBASE256 As Integer = 3
        ''' <summary>
        ''' Highest mode number; the cost loops run k from dmASCII to this value, so a new mode
        ''' needs this and mvarSwitchCost extended together.
        ''' </summary>
        Private Const dmMaxEncoding As Integer = 3

        ''' <summary>
        ''' Codeword values with a fixed meaning in the symbol. ProcessTilde inserts characters
        ''' whose codes equal these values (è 232, é 233, ê 234, ì 236, í 237, ñ 241), and the ASCII
        ''' writer emits a character equal to FNC1 as the single codeword 232.
        ''' </summary>
        Private Const FNC1 As Integer = &HE8
        Private Const STRUCTURED_APPEND As Integer = &HE9
        Private Const READER_PROGRAMMING As Integer = &HEA
        Private Const MACRO5 As Integer = &HEC
        Private Const MACRO6 As Integer = &HED
        Private Const ECI As Integer = &HF1

        ''' <summary>
        ''' Character count of mvarDataToEncode after byte expansion, tilde processing and per-mode
        ''' truncation; every per-character array in EncodeMatrix is sized from it.
        ''' </summary>
        Private mvarTextLength As Integer
        ''' <summary>
        ''' One mode number per input character, from the cost search or the fixed mode, followed by
        ''' a 255 end marker; the codeword writer dispatches on these entries.
        ''' </summary>
        Private mvarEncoderByte() As Byte
        ''' <summary>
        ''' Codeword count the cost search predicts for the whole text, taken from cost(0) of the
        ''' mode chosen for the first run; it is set only when the cost search runs.
        ''' </summary>
        Private mvarEncoderLength As Integer
        ''' <summary>
        ''' Codeword buffer: data codewords from index 0, then padding, then, after Array.Resize,
        ''' the interleaved error codewords up to totalCWCount.
        ''' </summary>
        Private mvarCodeWords() As Integer
        ''' <summary>
        ''' Full symbol size in modules, the mapping area plus two border modules per region, e.g.
        ''' 32 for 32x32 (28 + 2 × 2).
        ''' </summary>
        Private mvarRows As Integer
        Private mvarCols As Integer
        ''' <summary>
        ''' Jagged module grid indexed (row)(col), 1 meaning dark; it first holds only the mapping
        ''' area and is then replaced by the bordered grid from AddFinderPattern.
        ''' </summary>
        Private mvarFinal()() As Integer
        ''' <summary>
        ''' Mode forced by the encodingMode setting or by a leading FNC1; a value equal to
        ''' EncodingModes.Auto selects the cost search.
        ''' </summary>
        Private mvarEncMode As Integer
        ''' <summary>
        ''' The symbol tables below are parallel: index k, the ConfigurationIndex, describes one
        ''' size, 0-23 square from 10x10 to 144x144 and 24-29 rectangular. Each total size equals
        ''' regions × (region interior + 2), e.g. index 25 gives 1 × (6 + 2) = 8 rows and 2 × (14 +
        ''' 2) = 32 columns.
        ''' </summary>
        Private Shared mvarLengthRows() As Integer = {10, 12, 14, 16, 18, 20, 22, 24, 26, 32, 36, 40, 44, 48, 52, 64, 72, 80, 88, 96, 104, 120, 132, 144, 8, 8, 12, 12, 16, 16}
        Private Shared mvarLengthCols() As Integer = {10, 12, 14, 16, 18, 20, 22, 24, 26, 32, 36, 40, 44, 48, 52, 64, 72, 80, 88, 96, 104, 120, 132, 144, 18, 32, 26, 36, 36, 48}
        ''' <summary>
        ''' Data codeword capacity per size. The size search climbs this list, so it must rise
        ''' within 0-23; 1558 at index 23 is the largest and is also the writer's output limit.
        ''' </summary>
        Private Shared mvarDataCWCount() As Integer = {3, 5, 8, 12, 18, 22, 30, 36, 44, 62, 86, 114, 144, 174, 204, 280, 368, 456, 576, 696, 816, 1050, 1304, 1558, 5, 10, 16, 22, 32, 49}
        ''' <summary>
        ''' Reed-Solomon codewords per size, split evenly across mvarInterleavedBlocks blocks, e.g.
        ''' 620 / 10 = 62 per block for 144x144.
        ''' </summary>
        Private Shared mvarSolomonCWCount() As Integer = {5, 7, 10, 12, 14, 18, 20, 24, 28, 36, 42, 48, 56, 68, 84, 112, 144, 192, 224, 272, 336, 408, 496, 620, 7, 11, 14, 18, 24, 28}
        ''' <summary>
        ''' Interior rows and columns of one data region, not counting its two border modules.
        ''' </summary>
        Private Shared mvarDataRegionRows() As Integer = {8, 10, 12, 14, 16, 18, 20, 22, 24, 14, 16, 18, 20, 22, 24, 14, 16, 18, 20, 22, 24, 18, 20, 22, 6, 6, 10, 10, 14, 14}
        Private Shared mvarDataRegionCols() As Integer = {8, 10, 12, 14, 16, 18, 20, 22, 24, 14, 16, 18, 20, 22, 24, 14, 16, 18, 20, 22, 24, 18, 20, 22, 16, 14, 24, 16, 16, 22}
        ''' <summary>
        ''' Number of data regions down and across; each one gets its own solid and alternating
        ''' border pair in AddFinderPattern.
        ''' </summary>
        Private Shared mvarRegionRows() As Integer = {1, 1, 1, 1, 1, 1, 1, 1, 1, 2, 2, 2, 2, 2, 2, 4, 4, 4, 4, 4, 4, 6, 6, 6, 1, 1, 1, 1, 1, 1}
        Private Shared mvarRegionCols() As Integer = {1, 1, 1, 1, 1, 1, 1, 1, 1, 2, 2, 2, 2, 2, 2, 4, 4, 4, 4, 4, 4, 6, 6, 6, 1, 2, 1, 2, 2, 2}
        ''' <summary>
        ''' Number of interleaved Reed-Solomon blocks; data codeword i belongs to block i Mod this
        ''' value.
        ''' </summary>
        Private Shared mvarInterleavedBlocks() As Integer = {1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 2, 2, 4, 4, 4, 4, 6, 6, 8, 10, 1, 1, 1, 1, 1, 1}
        ''' <summary>
        ''' Logarithm table for the field arithmetic of the Reed-Solomon step: a times b is
        ''' mvarALogTab((mvarLogTab(a) + mvarLogTab(b)) Mod 255). Entry 0 holds -255 and is not
        ''' read, since both callers test for zero first.
        ''' </summary>
        Private Shared mvarLogTab() As Integer = {-255, 255, 1, 240, 2, 225, 241, 53, 3, 38, 226, 133, 242, 43, 54, 210, 4, 195, 39, 114, 227, 106, 134, 28, 243, 140, 44, 23, 55, 118, 211, 234, 5, 219, 196, 96, 40, 222, 115, 103, 228, 78, 107, 125, 135, 8, 29, 162, 244, 186, 141, 180, 45, 99, 24, 49, 56, 13, 119, 153, 212, 199, 235, 91, 6, 76, 220, 217, 197, 11, 97, 184, 41, 36, 223, 253, 116, 138, 104, 193, 229, 86, 79, 171, 108, 165, 126, 145, 136, 34, 9, 74, 30, 32, 163, 84, 245, 173, 187, 204, 142, 81, 181, 190, 46, 88, 100, 159, 25, 231, 50, 207, 57, 147, 14, 67, 120, 128, 154, 248, 213, 167, 200, 63, 236, 110, 92, 176, 7, 161, 77, 124, 221, 102, 218, 95, 198, 90, 12, 152, 98, 48, 185, 179, 42, 209, 37, 132, 224, 52, 254, 239, 117, 233, 139, 22, 105, 27, 194, 113, 230, 206, 87, 158, 80, 189, 172, 203, 109, 175, 166, 62, 127, 247, 146, 66, 137, 192, 35, 252, 10, 183, 75, 216, 31, 83, 33, 73, 164, 144, 85, 170, 246, 65, 174, 61, 188, 202, 205, 157, 143, 169, 82, 72, 182, 215, 191, 251, 47, 178, 89, 151, 101, 94, 160, 123, 26, 112, 232, 21, 51, 238, 208, 131, 58, 69, 148, 18, 15, 16, 68, 17, 121, 149, 129, 19, 155, 59, 249, 70, 214, 250, 168, 71, 201, 156, 64, 60, 237, 130, 111, 20, 93, 122, 177, 150}
        ''' <summary>
        ''' Antilogarithm table, the inverse of mvarLogTab for exponents 0-254; each use reduces the
        ''' index Mod 255 first.
        ''' </summary>
        Private Shared mvarALogTab() As Integer = {1, 2, 4, 8, 16, 32, 64, 128, 45, 90, 180, 69, 138, 57, 114, 228, 229, 231, 227, 235, 251, 219, 155, 27, 54, 108, 216, 157, 23, 46, 92, 184, 93, 186, 89, 178, 73, 146, 9, 18, 36, 72, 144, 13, 26, 52, 104, 208, 141, 55, 110, 220, 149, 7, 14, 28, 56, 112, 224, 237, 247, 195, 171, 123, 246, 193, 175, 115, 230, 225, 239, 243, 203, 187, 91, 182, 65, 130, 41, 82, 164, 101, 202, 185, 95, 190, 81, 162, 105, 210, 137, 63, 126, 252, 213, 135, 35, 70, 140, 53, 106, 212, 133, 39, 78, 156, 21, 42, 84, 168, 125, 250, 217, 159, 19, 38, 76, 152, 29, 58, 116, 232, 253, 215, 131, 43, 86, 172, 117, 234, 249, 223, 147, 11, 22, 44, 88, 176, 77, 154, 25, 50, 100, 200, 189, 87, 174, 113, 226, 233, 255, 211, 139, 59, 118, 236, 245, 199, 163, 107, 214, 129, 47, 94, 188, 85, 170, 121, 242, 201, 191, 83, 166, 97, 194, 169, 127, 254, 209, 143, 51, 102, 204, 181, 71, 142, 49, 98, 196, 165, 103, 206, 177, 79, 158, 17, 34, 68, 136, 61, 122, 244, 197, 167, 99, 198, 161, 111, 222, 145, 15, 30, 60, 120, 240, 205, 183, 67, 134, 33, 66, 132, 37, 74, 148, 5, 10, 20, 40, 80, 160, 109, 218, 153, 31, 62, 124, 248, 221, 151, 3, 6, 12, 24, 48, 96, 192, 173, 119, 238, 241, 207, 179, 75, 150, 1}
        ''' <summary>
        ''' Extra codewords for moving from the row's mode to the column's mode, in the order ASCII,
        ''' C40, Text, Base256. ASCII to Base256 costs 2, matching the latch 231 plus length
        ''' codeword the writer emits; leaving Base256 costs 0 to ASCII because the writer emits no
        ''' unlatch for it.
        ''' </summary>
        Private Shared mvarSwitchCost()() As Integer = {New Integer() {0, 1, 1, 2}, New Integer() {1, 0, 2, 3}, New Integer() {1, 2, 0, 3}, New Integer() {0, 1, 1, 0}}

        ''' <summary>
        ''' Dimensions of the chosen size, copied from the tables by EncodeMatrix: total modules and
        ''' region counts per direction.
        ''' </summary>
        Private rowsTotal As Integer
        Private colsTotal As Integer
        Private rowsRegion As Integer
        Private colsRegion As Integer

        ''' <summary>
        ''' Interior size of one data region, passed on to AddFinderPattern.
        ''' </summary>
        Private rowsRegionCW As Integer
        Private colsRegionCW As Integer
        ''' <summary>
        ''' Size of the mapping area, the symbol minus all region borders, e.g. 10 - 2 = 8 for
        ''' 10x10; codeword bits are placed only in this area.
        ''' </summary>
        Private rowsLengthMatrice As Integer
        Private colsLengthMatrice As Integer
        ''' <summary>
        ''' Block count and error codewords per block for the Reed-Solomon step.
        ''' </summary>
        Private nblocks As Integer
        Private errorBlocks As Integer


        ''' <summary>
        ''' Maps ConfigurationIndex back to its PreferredFormats value, the inverse of the Select in
        ''' EncodeMatrix; after an encoding it reports the size actually used, and -1 or any index
        ''' outside 0-29 reads as Auto.
        ''' </summary>
        Friend ReadOnly Property inCurrentFormat() As PreferredFormats
            Get
                Select Case ConfigurationIndex
                    Case -1
                        Return PreferredFormats.Auto
                    Case 0
                        Return PreferredFormats.C10X10
                    Case 1
                        Return PreferredFormats.C12X12
                    Case 2
                        Return PreferredFormats.C14X14
                    Case 3
                        Return PreferredFormats.C16X16
                    Case 4
                        Return PreferredFormats.C18X18
                    Case 5
                        Return PreferredFormats.C20X20
                    Case 6
                        Return PreferredFormats.C22X22
                    Case 7
                        Return PreferredFormats.C24X24
                    Case 8
                        Return PreferredFormats.C26X26
                    Case 9
                        Return PreferredFormats.C32X32
                    Case 10
                        Return PreferredFormats.C36X36
                    Case 11
                        Return PreferredFormats.C40X40
                    Case 12
                        Return PreferredFormats.C44X44
                    Case 13
                        Return PreferredFormats.C48X48
                    Case 14
                        Return PreferredFormats.C52X52
                    Case 15
                        Return PreferredFormats.C64X64
                    Case 16
                        Return PreferredFormats.C72X72
                    Case 17
                        Return PreferredFormats.C80X80
                    Case 18
                        Return PreferredFormats.C88X88
                    Case 19
                        Return PreferredFormats.C96X96
                    Case 20
                        Return PreferredFormats.C104X104
                    Case 21
                        Return PreferredFormats.C120X120
                    Case 22
                        Return PreferredFormats.C132X132
                    Case 23
                        Return PreferredFormats.C144X144
                    Case 24
                        Return PreferredFormats.C8X18
                    Case 25
                        Return PreferredFormats.C8X32
                    Case 26
                        Return PreferredFormats.C12X26
                    Case 27
                        Return PreferredFormats.C12X36
                    Case 28
                        Return PreferredFormats.C16X36
                    Case 29
                        Return PreferredFormats.C16X48
                    Case Else
                        Return PreferredFormats.Auto
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Concatenates acrossLimit rows of testArray, downLimit values each, into strArrayString,
        ''' with a comma after every value and a line feed after every row.
        ''' </summary>
        Private Sub arrayToFile(testArray()() As Integer, acrossLimit As Integer, downLimit As Integer)

            Dim acrossIndex As Integer
            Dim downIndex As Integer

            Dim strArrayString As String = ""

            acrossIndex = 0
            Do Until acrossIndex >= acrossLimit
                downIndex = 0
                Do Until downIndex >= downLimit
                    strArrayString &= testArray(acrossIndex)(downIndex).ToString & ","
                    downIndex += 1
                Loop
                strArrayString &= vbLf
                acrossIndex += 1
            Loop

        End Sub


        ''' <summary>
        ''' Encodes UserData under the current applyTilde, encodingMode and preferredFormat and
        ''' returns the bordered module grid, setting ConfigurationIndex and, when a size fits,
        ''' ConfigurationSettings. A C40 or Text character that no set holds gives an empty array;
        ''' when no size fits, placement is skipped and mvarFinal comes back as any earlier call
        ''' left it.
        ''' </summary>
        Friend Function EncodeMatrix() As Integer()()

            ' UserData must keep at least one character after trimming, because the FNC1 test
            ' below reads Chars(0).
            mvarDataToEncode = UserData.Trim

            ' In Auto and Base256 each character above 127 becomes two or three characters holding
            ' its UTF-8 bytes, so later steps see byte values. This runs before ProcessTilde, so
            ' the marker characters that step inserts stay single characters.
            If encodingMode = EncodingModes.Auto OrElse encodingMode = EncodingModes.Base256 Then

                Dim strTmpData As String = ""
                Dim DtaLen As Integer = mvarDataToEncode.Length
                Dim charPos As Integer
                Dim code As Long
                charPos = 0
                Do While (charPos < DtaLen)
                    code = Convert.ToInt32(mvarDataToEncode.Chars(charPos))
                    If (code < 0) Then
                        code += 65536
                    End If
                    If (code > 127) Then
                        ' Codes above 2047 take three bytes, 1110xxxx 10xxxxxx 10xxxxxx. Example
                        ' U+20AC (8364): 8364 \ 4096 = 2 gives 226, (8364 \ 64) And 63 = 2 gives
                        ' 130, 8364 And 63 = 44 gives 172. Each half of a surrogate pair is
                        ' expanded on its own.
                        If (code > 2047) Then
                            strTmpData &= ChrW(CInt(((code \ 4096) And 15) Or 224))
                            strTmpData &= ChrW(CInt(((code \ 64) And 63) Or 128))
                            strTmpData &= ChrW(CInt((code And 63) Or 128))
                        Else
                            ' Codes 128-2047 take two bytes, 110xxxxx 10xxxxxx. Example é (233):
                            ' 233 \ 64 = 3 gives 195, and 233 And 63 = 41 gives 169.
                            strTmpData &= ChrW(CInt((code \ 64) Or 192))
                            strTmpData &= ChrW(CInt((code And 63) Or 128))
                        End If
                    Else
                        strTmpData &= mvarDataToEncode.Chars(charPos)
                    End If
                    charPos += 1
                Loop

                mvarDataToEncode = strTmpData
            End If

            Dim specialSymbols() As String

            ' ProcessTilde stores, at the index of each marker character it writes, the extra data
            ' that marker carries, such as structured append characters or ECI codeword
            ' characters. An array is a reference type, so passing it ByVal still lets
            ' ProcessTilde fill this one.
            specialSymbols = New String(4999) {}

            If applyTilde Then

                ' Must come after the byte expansion and before the length is measured, since
                ' escapes change the character count.
                mvarDataToEncode = ProcessTilde(mvarDataToEncode, specialSymbols)

            End If

            ' Now we know that there's no more ~ combinations left

            mvarTextLength = mvarDataToEncode.Length

            ' Input caps for the explicit modes, applied after tilde processing; Auto is not
            ' capped here and relies instead on the writer's 1558-codeword limit and the size
            ' search.
            If encodingMode = EncodingModes.C40 And mvarTextLength > 2334 Then

                mvarDataToEncode = mvarDataToEncode.Substring(0, 2334)

            ElseIf encodingMode = EncodingModes.Text And mvarTextLength > 1439 Then

                mvarDataToEncode = mvarDataToEncode.Substring(0, 1439)

            ElseIf encodingMode = EncodingModes.Ascii And mvarTextLength > 1725 Then

                mvarDataToEncode = mvarDataToEncode.Substring(0, 1725)

            ElseIf encodingMode = EncodingModes.Base256 And mvarTextLength > 1553 Then
                mvarDataToEncode = mvarDataToEncode.Substring(0, 1553)
            End If

            ' Measured again because the cut above may have shortened the text.
            mvarTextLength = mvarDataToEncode.Length


            ' Auto (-1) reaches the cost search below, since no mode number is -1. C40 and Text are
            ' cast straight to mode numbers, so their enum values must equal dmC40 and dmTXT.
            If encodingMode = EncodingModes.Ascii Then
                mvarEncMode = dmASCII
            ElseIf encodingMode = EncodingModes.Base256 Then
                mvarEncMode = dmBASE256
            Else
                mvarEncMode = CInt(encodingMode)
            End If


            ' A leading FNC1 forces ASCII for the whole text and skips the cost search. Only the
            ' ASCII writer emits it as codeword 232; C40 or Text would send it as an upper-shifted
            ' 'h'.
            If (System.Convert.ToInt32(mvarDataToEncode.Chars(0)) = FNC1) Then
                mvarEncMode = dmASCII
            End If

            'You don't want to put FNC1 as first if number are following
            If (mvarTextLength > 1) Then
                ' The same rule applies when FNC1 is the second character; the length guard is
                ' needed because a one-character text has no Chars(1).
                If (System.Convert.ToInt32(mvarDataToEncode.Chars(1)) = FNC1) Then
                    mvarEncMode = dmASCII
                End If

            End If


            Dim i As Integer = 0
            Dim j As Integer
            Dim k As Integer
            Dim l As Integer
            Dim n As Integer
            Dim char1 As Char
            ' One entry per character plus the 255 end marker at index mvarTextLength.
            Dim strTempByte(mvarTextLength) As Byte

            '========= Get the right encoding for each data
            If (mvarEncMode = EncodingModes.Auto) Then
                ' Auto: a backward pass fills cost(i)(m), the codewords needed from character i to
                ' the end when a run in mode m starts at i, and prevMode(i)(m), the characters
                ' that run covers. A forward pass then picks modes run by run. A cost of 0 means m
                ' cannot start at i; ASCII and Base256 entries are at least 1, so the forward pass
                ' always finds a mode and always advances.
                Dim cost()() As Integer
                Dim prevMode()() As Integer
                Dim min As Integer
                Dim bestMode As Integer
                Dim tmp As Integer

                ' Rows are indexed by character position, the four columns by mode number.
                ReDim cost(mvarTextLength - 1)
                ReDim prevMode(mvarTextLength - 1)

                For i = 0 To mvarTextLength - 1
                    prevMode(i) = New Integer(3) {}
                    Array.Clear(prevMode(i), 0, 4)
                    cost(i) = New Integer(3) {}
                    Array.Clear(cost(i), 0, 4)
                Next

                Dim bNoNum As Boolean
                ' Positions are filled from the end because each cost adds the best cost found
                ' after the characters it consumes.
                i = mvarTextLength
                Do While (i > 0)

                    i -= 1
                    '========= If the current character is a digit..
                    bestMode = dmASCII
                    j = 1
                    l = 1
                    ' True when there is no next character or it is not a digit. A digit followed
                    ' by a digit is priced as one ASCII codeword for both (j = 2); a character
                    ' above 127 costs two, an upper shift plus its value (l = 2).
                    bNoNum = (i + 1 >= mvarTextLength) OrElse (mvarDataToEncode(i + 1) < "0"c Or mvarDataToEncode(i + 1) > "9"c)
                    If (mvarDataToEncode(i) >= "0"c And mvarDataToEncode(i) <= "9"c) And Not bNoNum Then
                        j = 2
                    ElseIf (System.Convert.ToInt32(mvarDataToEncode.Chars(i)) And &H80) <> 0 Then
                        l = 2
                    End If

                    '========= Get the minimum cost of the following data
                    min = 0
                    ' Best continuation after this ASCII step, adding the switch cost out of
                    ' ASCII. The strict < keeps the lower mode number on ties, and min stays 0
                    ' when the text ends here.
                    If i + j < mvarTextLength Then
                        For k = dmASCII To dmMaxEncoding
                            If (cost(i + j)(k) > 0) Then
                                tmp = cost(i + j)(k) + mvarSwitchCost(dmASCII)(k)
                                If (tmp < min Or min = 0) Then
                                    min = tmp
                                    bestMode = k
                                End If
                            End If
                        Next
                    End If
                    '========= ASCII encoding
                    cost(i)(dmASCII) = l + min
                    prevMode(i)(dmASCII) = j
                    ' When the best continuation stays in ASCII, the run grows by that run's
                    ' length, so prevMode(i)(dmASCII) counts the whole ASCII stretch. Example
                    ' "A12": position 1 covers the digit pair, 2 characters, so position 0 becomes
                    ' 1 + 2 = 3 with cost 2.
                    If (min > 0 And bestMode = dmASCII) Then prevMode(i)(bestMode) += prevMode(i + j)(bestMode)

                    ' C40 price: walk forward from i, counting values in k, one for a space, digit
                    ' or capital, two for anything else, plus two for a character above 127 (upper
                    ' shift). Every three values make two codewords (l). The walk stops when k is
                    ' back to 0 or the text ends.
                    k = 0
                    l = 0
                    j = 0
                    Do
                        n = (i + j)
                        j += 1
                        char1 = mvarDataToEncode(n)
                        If (System.Convert.ToInt32(char1) And &H80) <> 0 Then
                            k += 2
                            char1 = ChrW(System.Convert.ToInt32(char1) And &H7F)
                        End If
                        If Not (char1 = " "c) And (char1 < "0"c Or char1 > "9"c) And (char1 < "A"c Or char1 > "Z"c) Then
                            k += 1
                        End If
                        k += 1

                        '========= Three values fill two bytes
                        Do While (k >= 3)
                            ' Example "ABC": k reaches 3 on C and drops to 0 with l = 2, so the
                            ' walk stops with j = 3 and C40 costs 2 for those characters.
                            k -= 3
                            l += 2
                        Loop
                    Loop While k > 0 AndAlso i + j < mvarTextLength

                    '========= If the data is ended..
                    If (k = 0) Then

                        ' C40 gets a cost only when the group closes exactly on a three-value
                        ' boundary. Otherwise cost(i)(dmC40) stays 0 and the forward pass skips C40
                        ' here.
                        min = 0
                        ' Continuation costs here use the C40 row of mvarSwitchCost.
                        If (i + j < mvarTextLength) Then
                            For k = dmASCII To dmMaxEncoding
                                If (cost(i + j)(k) > 0) Then
                                    tmp = cost(i + j)(k) + mvarSwitchCost(dmC40)(k)
                                    If (tmp < min Or min = 0) Then
                                        min = tmp
                                        bestMode = k
                                    End If
                                End If
                            Next
                        End If

                        '========= C40 encoding
                        cost(i)(dmC40) = l + min
                        prevMode(i)(dmC40) = j
                        If (min > 0 And bestMode = dmC40) Then prevMode(i)(bestMode) += prevMode(i + j)(bestMode)
                    End If

                    ' Text price: the same walk as C40, but lowercase letters form the one-value
                    ' set and capitals take two values.
                    k = 0
                    l = 0
                    j = 0

                    Do
                        char1 = mvarDataToEncode(i + j)
                        j += 1
                        If (System.Convert.ToInt32(char1) And &H80) <> 0 Then
                            k += 2
                            char1 = ChrW(System.Convert.ToInt32(char1) And &H7F)
                        End If

                        If Not (char1 = " "c) And (char1 < "0"c Or char1 > "9"c) And (char1 < "a"c Or char1 > "z"c) Then
                            k += 1
                        End If


                        '========= Three values fill two bytes
                        k += 1
                        Do While (k >= 3)
                            k -= 3
                            l += 2
                        Loop
                    Loop While (k > 0 AndAlso i + j < mvarTextLength)

                    '========= If the data is ended..
                    If (k = 0 And j > 0) Then

                        min = 0
                        If i + j < mvarTextLength Then

                            For k = dmASCII To dmMaxEncoding

                                If cost(i + j)(k) > 0 Then
                                    tmp = cost(i + j)(k) + mvarSwitchCost(dmTXT)(k)
                                    If (tmp < min Or min = 0) Then
                                        min = tmp
                                        bestMode = k
                                    End If
                                End If
                            Next
                        End If

                        '========= Text encoding
                        cost(i)(dmTXT) = l + min
                        prevMode(i)(dmTXT) = j
                        If (min > 0 And bestMode = dmTXT) Then prevMode(i)(bestMode) += prevMode(i + j)(bestMode)
                    End If

                    ' Base256 price: one codeword for this character plus the best continuation
                    ' from i + 1, so a Base256 run is built one character at a time through
                    ' prevMode. The last character has no continuation and costs 1.
                    min = 0
                    For k = dmASCII To dmMaxEncoding

                        If i < mvarTextLength - 1 Then
                            If cost(i + 1)(k) > 0 Then
                                ' Extending a Base256 run whose carried cost is exactly 249 adds
                                ' 1, matching the second length codeword the writer emits for runs
                                ' of 250 bytes or more.
                                tmp = cost(i + 1)(k) + mvarSwitchCost(dmBASE256)(k) + If(k = dmBASE256 And cost(i + 1)(k) = 249, 1, 0)

                                If (tmp < min Or min = 0) Then
                                    min = tmp
                                    bestMode = k
                                End If
                            End If
                        End If
                    Next

                    '========= Base 256 encoding
                    cost(i)(dmBASE256) = 1 + min
                    prevMode(i)(dmBASE256) = 1
                    If (min > 0 And bestMode = dmBASE256) Then prevMode(i)(bestMode) += prevMode(i + 1)(bestMode)

                Loop

                '========= Get the best encoding from the beginning

                i = 0
                ' j holds the mode of the previous run, starting in ASCII like the writer's
                ' intMode.
                j = 0

                Do While (i < mvarTextLength)

                    min = 0
                    bestMode = dmASCII
                    For k = dmASCII To dmMaxEncoding

                        If cost(i)(k) <= 0 Then
                            GoTo nextloop
                        End If
                        tmp = cost(i)(k) + mvarSwitchCost(j)(k)
                        ' And binds tighter than Or, so this reads: cheaper, or equal while
                        ' staying in the current mode, or the first candidate. Ties therefore
                        ' avoid a switch.
                        If (tmp < min Or tmp = min And k = j Or min = 0) Then

                            bestMode = k
                            min = tmp

                        End If
nextloop:
                    Next

                    j = bestMode

                    ' Marks the next prevMode(i)(bestMode) characters with the chosen mode and
                    ' jumps past them; the next run start is priced against this mode.
                    k = prevMode(i)(bestMode)
                    If i = 0 Then

                        mvarEncoderLength = cost(i)(bestMode)

                    End If
                    Do While (i < mvarTextLength) And (k > 0)
                        strTempByte(i) = CType(bestMode, Byte)
                        k -= 1
                        i += 1
                    Loop

                Loop

            Else   '========= With the specified encoding mode..

                ' Fixed mode: every character gets mvarEncMode. A mode that cannot take a
                ' character is not checked here; the C40/Text writer returns an empty array when
                ' it meets one.
                Do While (i < mvarTextLength)

                    strTempByte(i) = CType(mvarEncMode, Byte)
                    i += 1

                Loop


            End If

            ' End marker; i equals mvarTextLength in both branches here.
            strTempByte(i) = 255

            mvarEncoderByte = strTempByte

            '========= Modes
            '==========================================================================


            mvarCodeWords = New Integer(1560) {}

            ' Codeword writer: cpt is the next input character, outVal the next output slot and
            ' intMode the mode the output is latched in. Each pass of the loop below handles one
            ' group or run, chosen by mvarEncoderByte(cpt).
            Dim byDta As Byte

            Dim intMode As Integer = dmASCII

            Dim TextExt As String
            Dim Tarr() As Byte
            Dim T1 As String = ""
            Dim setIndex As Integer
            Dim T2 As String
            Dim X As Integer
            Dim W As Integer
            Dim cpt As Integer = 0
            Dim outVal As Integer = 0
            Dim tmpShift As Double
            Dim tmpDouble As Double

            'Shift 2 set (C40 and Text)
            Dim strPunct As String = "!""#$%&'()*+,-./:;<=>?@[\]^_"

            'C40
            Dim strC40Basic As String = " 0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"
            ' Shift 3 set for C40, lowercase letters and the symbols after them; a character's
            ' value is its index, so '`' is 0 and 'a' is 1.
            Dim strC40Shift3 As String = "`abcdefghijklmnopqrstuvwxyz{|}~" & ChrW(127)

            'Text
            Dim strASCLow As String = " 0123456789abcdefghijklmnopqrstuvwxyz"
            ' Text swaps the cases of C40: lowercase sits in the basic set and capitals in Shift
            ' 3, where 'A' is 1.
            Dim strASCHigh As String = "`ABCDEFGHIJKLMNOPQRSTUVWXYZ{|}~" & ChrW(127)

            Dim tempVal As Integer
            ' Stops at 1558 codewords, the largest capacity in mvarDataCWCount; any text left when
            ' that limit is hit is not written.
            Do While (cpt < mvarTextLength) And (outVal < 1558)

                ' With one character or none left while latched in Base256, the state drops to
                ' ASCII, so a Base256 character here gets a fresh latch and length. No unlatch
                ' codeword is written for Base256.
                If (mvarTextLength - cpt <= 1) And (intMode = dmBASE256) Then
                    intMode = dmASCII
                End If


                byDta = mvarEncoderByte(cpt)

                Select Case byDta

                    ' C40 and Text: characters become values in Tarr, W of them pending, and each
                    ' three values are packed into two codewords. The group loop runs until the
                    ' pending values close on a triple or the text ends, so it can take characters
                    ' that mvarEncoderByte marks for another mode.
                    Case dmC40, dmTXT

                        ' Six slots: up to two pending values plus the four that one
                        ' upper-shifted, shifted character can add.
                        ReDim Tarr(5)

                        W = 0
                        TextExt = strPunct

                        If byDta = dmC40 Then
                            T1 = strC40Basic
                            T2 = strC40Shift3
                        ElseIf byDta = dmTXT Then
                            T1 = strASCLow
                            T2 = strASCHigh
                        Else
                            T2 = ""
                        End If

                        '========= While the three bytes haven't been filled...
                        Do
                            char1 = mvarDataToEncode(cpt)
                            cpt += 1
                            Dim wBefore As Integer = W
                            '========= Shift Upper
                            If (Convert.ToInt32(char1) And &H80) <> 0 Then
                                ' A character above 127 is sent as upper shift (Shift 2, value 30)
                                ' followed by its code minus 128.
                                char1 = ChrW(Convert.ToInt32(char1) And &H7F)
                                Tarr(W) = 1
                                Tarr(W + 1) = 30

                                W += 2
                            End If
                            setIndex = T1.IndexOf(char1)

                            If (setIndex >= 0) Then

                                ' Basic set values start at 3, because 0-2 are the shift codes.
                                ' Example: 'A' is at index 11 of strC40Basic, giving 14.
                                Tarr(W) = CByte((setIndex + 3) Mod 40)
                                W += 1

                            Else
                                '========= Shift 1: control characters
                                If Convert.ToInt32(char1) < 32 Then

                                    ' Shift 1 (value 0), then the control code itself, 0-31.
                                    Tarr(W) = 0
                                    Tarr(W + 1) = CByte(System.Convert.ToInt32(char1))
                                    W += 2
                                Else
                                    '========= Shift 2:
                                    setIndex = TextExt.IndexOf(char1)
                                    ' Shift 2 (value 1), then the index in strPunct, e.g. '!'
                                    ' gives 1, 0.
                                    If (setIndex >= 0) Then
                                        Tarr(W) = 1
                                        Tarr(W + 1) = CByte(setIndex)
                                        W += 2
                                    Else
                                        '========= Shift 3:
                                        setIndex = T2.IndexOf(char1)
                                        ' Shift 3 (value 2), then the index in T2.
                                        If (setIndex >= 0) Then
                                            Tarr(W) = 2
                                            Tarr(W + 1) = CByte(setIndex)
                                            W += 2

                                        Else

                                            ' No set holds the character, so the encoding ends
                                            ' with an empty array, and ConfigurationIndex and
                                            ' ConfigurationSettings keep their previous values.
                                            Return New Integer(-1)() {}
                                        End If
                                    End If
                                End If
                            End If

                            ' A last char whose values would leave one value over after a triple is
                            ' written whole in ASCII below, after the values before it.
                            Dim asciiLast As Boolean = cpt = mvarTextLength AndAlso W = 4 AndAlso wBefore <> 1
                            If asciiLast Then W = wBefore

                            ' Two values left at the very end get a Shift 1 value 0 so that a full
                            ' triple can be written.
                            If W = 2 And cpt = mvarTextLength Then
                                Tarr(W) = 0
                                W += 1
                            End If

                            ' At output slot 1555 a Text group is not packed; intMode becomes Text
                            ' without any codeword being written.
                            If (byDta = dmTXT And outVal = 1555) Then

                                intMode = dmTXT

                            Else

                                Do While (W >= 3)
                                    ' Triple packing: X = 1600·v1 + 40·v2 + v3 + 1, written as
                                    ' high byte then low byte. Example "ABC" in C40: values 14,
                                    ' 15, 16 give 23017, written as 89 and 233.
                                    X = (Tarr(0) * 1600 + Tarr(1) * 40 + Tarr(2) + 1)

                                    ' The latch goes just before the first packed pair of a run:
                                    ' 254 first when the output is latched in the other of C40 and
                                    ' Text, then 230 for C40 or 239 for Text.
                                    If (intMode <> byDta) Then

                                        If (intMode = dmC40 Or intMode = dmTXT) Then

                                            mvarCodeWords(outVal) = 254
                                            outVal += 1

                                        End If

                                        If (byDta = dmC40) Then

                                            mvarCodeWords(outVal) = 230
                                            outVal += 1
                                        ElseIf (byDta = dmTXT) Then

                                            mvarCodeWords(outVal) = 239
                                            outVal += 1

                                        End If

                                        intMode = byDta

                                    End If

                                    ' The mask keeps bits 8 and up, so for the non-negative X here
                                    ' this equals X \ 256.
                                    mvarCodeWords(outVal) = (X And 2147483392) \ 256
                                    outVal += 1

                                    mvarCodeWords(outVal) = X And 255
                                    outVal += 1

                                    W -= 3
                                    ' Values past the written triple move to the front of Tarr.
                                    Tarr(0) = Tarr(3)
                                    Tarr(1) = Tarr(4)
                                    Tarr(2) = Tarr(5)

                                Loop

                            End If

                            ' Two values still pending at the end are written as a triple whose
                            ' third value is 0, since 177.77… × 9 is 1600. Only Text then
                            ' unlatches with 254.
                            If W = 2 And mvarTextLength = cpt Then

                                tmpShift = 177.77777777777777 * Tarr(0)
                                tmpDouble = tmpShift * 9 + Tarr(1) * 40 + 1

                                mvarCodeWords(outVal) = CInt(Math.Floor(tmpDouble / 256.0))
                                outVal += 1
                                mvarCodeWords(outVal) = CInt(Math.Floor(tmpDouble Mod 256.0))
                                outVal += 1

                                If (intMode = dmTXT) Then

                                    mvarCodeWords(outVal) = &HFE

                                    outVal += 1
                                    intMode = dmASCII

                                End If

                            ElseIf (W = 1 Or asciiLast) And mvarTextLength = cpt Then

                                ' One value left at the end: unlatch (if latched) and write the last
                                ' char as an ASCII codeword (code + 1), after an upper shift (235)
                                ' for a code above 127. char1 has already lost its high bit here.
                                If intMode = dmC40 Or intMode = dmTXT Then
                                    mvarCodeWords(outVal) = &HFE
                                    outVal += 1
                                End If
                                intMode = dmASCII
                                ' mvarDataToEncode still holds the full code, so the upper shift
                                ' test reads it while char1 supplies the low seven bits; code 200
                                ' gives 235, then 73.
                                If Convert.ToInt32(mvarDataToEncode(cpt - 1)) > 127 Then
                                    mvarCodeWords(outVal) = &HEB
                                    outVal += 1
                                End If
                                mvarCodeWords(outVal) = Convert.ToInt32(char1) + 1
                                outVal += 1
                            End If

                        Loop While (W > 0) And (cpt < mvarTextLength)

                    ' ASCII: unlatch with 254 only when leaving C40 or Text. Each step then writes
                    ' a digit pair, FNC1, a character up to 127, or an upper-shifted character.
                    Case dmASCII
                        If intMode <> byDta Then
                            If intMode = dmC40 Or intMode = dmTXT Then
                                mvarCodeWords(outVal) = &HFE
                                outVal += 1
                            End If
                        End If
                        intMode = dmASCII
                        Dim cpt1 As Boolean
                        Dim cpt2 As Boolean
                        ' Two digits starting at cpt pack into 130 plus their two-digit value,
                        ' e.g. "42" gives 172. The digit test uses NumericHelper on single
                        ' characters.
                        cpt1 = (mvarTextLength - cpt >= 2)
                        cpt2 = False
                        If cpt1 Then
                            cpt2 = NumericHelper.IsNumeric(mvarDataToEncode.Substring(cpt, 1)) And NumericHelper.IsNumeric(mvarDataToEncode.Substring(cpt + 1, 1))
                        End If

                        If cpt1 And cpt2 Then

                            mvarCodeWords(outVal) = (Convert.ToInt32(mvarDataToEncode.Chars(cpt)) - 48) * 10 + Convert.ToInt32(mvarDataToEncode.Chars(cpt + 1)) - 48 + 130
                            outVal += 1

                            cpt += 2

                        ElseIf (Convert.ToInt32(mvarDataToEncode.Chars(cpt)) = FNC1) Then

                            mvarCodeWords(outVal) = FNC1
                            cpt += 1
                            outVal += 1

                        ElseIf (Convert.ToInt32(mvarDataToEncode.Chars(cpt)) <= 127) Then

                            ' Plain character: code + 1, e.g. 'A' (65) gives 66.
                            mvarCodeWords(outVal) = Convert.ToInt32(mvarDataToEncode.Chars(cpt)) + 1
                            cpt += 1
                            outVal += 1

                        Else

                            ' Above 127: upper shift 235, then code - 127, which is (code - 128) +
                            ' 1; e.g. 200 gives 235, 73. Marker characters such as é (233) from
                            ' ProcessTilde also take this path.
                            mvarCodeWords(outVal) = &HEB
                            mvarCodeWords(outVal + 1) = Convert.ToInt32(mvarDataToEncode.Chars(cpt)) - 127
                            cpt += 1
                            outVal += 2

                        End If


                    ' Base256: tcpt counts the consecutive Base256-marked characters from cpt, at
                    ' most 1553. On entry the latch 231 and a length field come first. Each
                    ' codeword after the latch is randomized as value + ((position × 149) Mod 255)
                    ' + 1, Mod 256, where position = outVal + 1 counts from 1.
                    Case dmBASE256
                        '========= Number of bytes..

                        Dim tcpt As Integer = 0
                        Dim lastIndex As Integer


                        lastIndex = mvarTextLength - 1
                        i = cpt
                        Do While i <= lastIndex AndAlso mvarEncoderByte(i) = dmBASE256 AndAlso tcpt < 1553
                            tcpt += 1
                            i += 1
                        Loop


                        '========= Is the mode changed?
                        If intMode <> byDta Then

                            mvarCodeWords(outVal) = 231
                            outVal += 1

                            ' A length under 250 takes one codeword. Example tcpt = 5 at outVal 1:
                            ' position 2, 298 Mod 255 = 43, so 5 + 43 + 1 = 49.
                            If tcpt < 250 Then
                                mvarCodeWords(outVal) = (((tcpt + (((outVal + 1) * 149) Mod 255)) + 1) Mod 256)
                                outVal += 1
                            Else
                                ' A length of 250 or more takes 249 + tcpt \ 250, then tcpt Mod
                                ' 250; e.g. 300 gives 250 and 50 before randomizing.
                                mvarCodeWords(outVal) = CInt(Math.Floor((249.0 + tcpt \ 250 + (((outVal + 1) * 149) Mod 255) + 1.0) Mod 256.0))
                                outVal += 1
                                mvarCodeWords(outVal) = (((tcpt Mod 250) + (((outVal + 1) * 149) Mod 255)) + 1) Mod 256
                                outVal += 1
                            End If
                        End If
                        '========= Bytes to write
                        Do While (tcpt > 0) And outVal < 1558
                            tcpt -= 1
                            ' Each byte is randomized the same way at its own position; the outVal
                            ' limit can end a run before tcpt reaches 0.
                            mvarCodeWords(outVal) = (((Convert.ToInt32(mvarDataToEncode.Chars(cpt)) + (((outVal + 1) * 149) Mod 255)) + 1) Mod 256)
                            cpt += 1
                            outVal += 1

                        Loop

                        intMode = dmBASE256

                End Select
            Loop

            'selecting the dimension of the matrix
            Select Case preferredFormat
                ' The inverse of inCurrentFormat: Auto gives -1 and each fixed size its table
                ' index, so the two mappings must change together.
                Case PreferredFormats.Auto
                    ConfigurationIndex = -1
                Case PreferredFormats.C10X10
                    ConfigurationIndex = 0
                Case PreferredFormats.C12X12
                    ConfigurationIndex = 1
                Case PreferredFormats.C14X14
                    ConfigurationIndex = 2
                Case PreferredFormats.C16X16
                    ConfigurationIndex = 3
                Case PreferredFormats.C18X18
                    ConfigurationIndex = 4
                Case PreferredFormats.C20X20
                    ConfigurationIndex = 5
                Case PreferredFormats.C22X22
                    ConfigurationIndex = 6
                Case PreferredFormats.C24X24
                    ConfigurationIndex = 7
                Case PreferredFormats.C26X26
                    ConfigurationIndex = 8
                Case PreferredFormats.C32X32
                    ConfigurationIndex = 9
                Case PreferredFormats.C36X36
                    ConfigurationIndex = 10
                Case PreferredFormats.C40X40
                    ConfigurationIndex = 11
                Case PreferredFormats.C44X44
                    ConfigurationIndex = 12
                Case PreferredFormats.C48X48
                    ConfigurationIndex = 13
                Case PreferredFormats.C52X52
                    ConfigurationIndex = 14
                Case PreferredFormats.C64X64
                    ConfigurationIndex = 15
                Case PreferredFormats.C72X72
                    ConfigurationIndex = 16
                Case PreferredFormats.C80X80
                    ConfigurationIndex = 17
                Case PreferredFormats.C88X88
                    ConfigurationIndex = 18
                Case PreferredFormats.C96X96
                    ConfigurationIndex = 19
                Case PreferredFormats.C104X104
                    ConfigurationIndex = 20
                Case PreferredFormats.C120X120
                    ConfigurationIndex = 21
                Case PreferredFormats.C132X132
                    ConfigurationIndex = 22
                Case PreferredFormats.C144X144
                    ConfigurationIndex = 23
                Case PreferredFormats.C8X18
                    ConfigurationIndex = 24
                Case PreferredFormats.C8X32
                    ConfigurationIndex = 25
                Case PreferredFormats.C12X26
                    ConfigurationIndex = 26
                Case PreferredFormats.C12X36
                    ConfigurationIndex = 27
                Case PreferredFormats.C16X36
                    ConfigurationIndex = 28
                Case PreferredFormats.C16X48
                    ConfigurationIndex = 29
            End Select


            ' A size is searched for only when the writer produced 1 to 1558 codewords; otherwise
            ' ConfigurationIndex becomes -1.
            If outVal > 0 And outVal <= 1558 Then
                'loop to determine appropriate symbol
                If ConfigurationIndex <> -1 Then
                    'if preferredFormat is selected then check if preferred is large enough for data
                    If outVal > mvarDataCWCount(ConfigurationIndex) Then
                        'if the symbol selected is too small resize
                        ConfigurationIndex = 0
                    End If
                Else
                    'Start at smallest size if automatic symbol size was selected
                    ConfigurationIndex = 0
                End If

                'Look for Data CodeWord Capacity
                Do While mvarDataCWCount(ConfigurationIndex) < outVal
                    ' Example: 10 codewords in Auto pass capacities 3, 5 and 8 and stop at 12,
                    ' index 3, giving 16x16. A fixed size that is too small restarts from index 0,
                    ' so the result is then square.
                    ConfigurationIndex += 1
                    ' Reaching 24 would step from the square sizes into the rectangular ones, and
                    ' 30 is past the tables, so either ends the search with -1.
                    If mvarDataCWCount(ConfigurationIndex - 1) < outVal And (ConfigurationIndex = 24 Or ConfigurationIndex = 30) Then
                        ConfigurationIndex = -1
                        Exit Do
                    End If
                Loop
            Else
                ConfigurationIndex = -1
            End If

            ' neededLength stays 0 when no size was found, which makes the check after padding
            ' reject the result.
            Dim neededLength As Integer = 0
            If ConfigurationIndex <> -1 Then

                'Gets the appropriate needed data cw count
                neededLength = mvarDataCWCount(ConfigurationIndex)
                If outVal < neededLength And Not intMode = dmASCII Then
                    ' If intMode is not ASCII then unlatch from C40 or Text (254)
                    If intMode = dmC40 Or intMode = dmTXT Then
                        mvarCodeWords(outVal) = &HFE
                        outVal += 1
                    End If
                End If
                '========= Padding:
                If outVal < neededLength Then
                    ' The first pad codeword is 129 with no randomizing.
                    mvarCodeWords(outVal) = &H81

                    outVal += 1
                End If
                Do While (outVal < neededLength)

                    ' Later pads are randomized by position: 129 + ((position × 149) Mod 253) + 1,
                    ' minus 254 above 254. Example outVal 4, position 5: 745 Mod 253 = 239, and
                    ' 129 + 239 + 1 = 369 is written as 115.
                    tempVal = 129 + (((outVal + 1) * 149) Mod 253) + 1
                    If (tempVal <= 254) Then
                        mvarCodeWords(outVal) = tempVal
                    Else
                        mvarCodeWords(outVal) = tempVal - 254
                    End If
                    outVal += 1
                Loop
            End If
            'End of data encoding

            If outVal > neededLength Then
                ' More codewords than the chosen size holds, or no size at all: no symbol is
                ' built.
                ConfigurationIndex = -1
            End If


            'Error Correction Codewords Generation
            If ConfigurationIndex <> -1 Then

                Dim Ecc() As Integer
                Dim Result As Integer

                ' Copies the size's table values into the shared fields that the placement and
                ' AddFinderPattern read.
                totalDataCWCount = mvarDataCWCount(ConfigurationIndex)
                solomonCWCount = mvarSolomonCWCount(ConfigurationIndex)

                totalCWCount = totalDataCWCount + solomonCWCount

                rowsTotal = mvarLengthRows(ConfigurationIndex)
                colsTotal = mvarLengthCols(ConfigurationIndex)

                rowsRegion = mvarRegionRows(ConfigurationIndex)
                colsRegion = mvarRegionCols(ConfigurationIndex)

                rowsRegionCW = mvarDataRegionRows(ConfigurationIndex)
                colsRegionCW = mvarDataRegionCols(ConfigurationIndex)

                ' Mapping area, e.g. for 32x32: 32 - 2 × 2 = 28 rows and columns, two 14-wide
                ' regions each way.
                rowsLengthMatrice = rowsTotal - 2 * rowsRegion
                colsLengthMatrice = colsTotal - 2 * colsRegion

                nblocks = mvarInterleavedBlocks(ConfigurationIndex)

                ' Error codewords per block.
                errorBlocks = solomonCWCount \ nblocks

                ' g holds the generator polynomial coefficients from the constant term upward; its
                ' leading 1 is not stored.
                ReDim g(errorBlocks - 1)
                'Generator Polynomial
                For i = 0 To errorBlocks - 1
                    g(i) = 1
                Next i

                ' Multiplies the product in place by (x + mvarALogTab(i)) for i = 1 to
                ' errorBlocks, going down so g(j - 1) still holds the old value when it is added.
                ' The initial 1s matter: at step i, g(i - 1) has not been touched yet and stands
                ' for the previous product's leading 1.
                For i = 1 To errorBlocks
                    For j = i - 1 To 0 Step -1
                        ' Multiplication through logs; a zero coefficient has no log and stays
                        ' zero.
                        If g(j) <> 0 And i <> 0 Then g(j) = mvarALogTab((mvarLogTab(g(j)) + i) Mod 255)
                        If j > 0 Then g(j) = g(j) Xor g(j - 1)
                    Next j
                Next i

                'Byte by Byte generation of the error correction
                errorBlocks = solomonCWCount \ nblocks

                Dim b As Integer
                ' Block b takes the data codewords b, b + nblocks, b + 2·nblocks and so on, and
                ' divides them by g in the shift register Ecc, whose top cell Ecc(errorBlocks - 1)
                ' is fed back.
                For b = 0 To nblocks - 1
                    ReDim Ecc(errorBlocks - 1)

                    For i = b To totalDataCWCount - 1 Step nblocks
                        Result = mvarCodeWords(i) Xor Ecc(errorBlocks - 1)
                        For j = errorBlocks - 1 To 0 Step -1
                            If Result <> 0 And g(j) <> 0 Then
                                Ecc(j) = mvarALogTab((mvarLogTab(Result) + mvarLogTab(g(j))) Mod 255)
                            Else
                                Ecc(j) = 0
                            End If

                            ' Shifts the register up one cell while adding the product.
                            If j > 0 Then Ecc(j) = Ecc(j - 1) Xor Ecc(j)
                        Next j
                    Next i

                    ' The error codewords of block b interleave the same way: every nblocks-th
                    ' position, at the positions whose index Mod nblocks is b. In 144x144 (1558
                    ' data codewords, 10 blocks) the first error codeword so belongs to block 8.
                    j = totalDataCWCount + (b - totalDataCWCount Mod nblocks + nblocks) Mod nblocks
                    ' Sets the buffer to data plus error codewords, keeping the data part; after
                    ' the first block the size no longer changes.
                    Array.Resize(mvarCodeWords, totalCWCount)

                    ' Ecc is written from its top cell down, so the highest-order remainder
                    ' coefficient comes first in the symbol.
                    For i = errorBlocks - 1 To 0 Step -1
                        mvarCodeWords(j) = Ecc(i)
                        j += nblocks
                    Next i
                Next
                'end with error codewords

                'Grid matrix Size and Codewords Layout
                ReDim codeWordsBits(totalCWCount - 1)

                ' Each codeword becomes an 8-character string of '0' and '1', most significant bit
                ' first; e.g. 66 gives "01000010". Placement reads these characters in order.
                For i = 0 To totalCWCount - 1
                    Dim val As System.Int32
                    Dim bitVal As Byte = &H80
                    val = mvarCodeWords(i)
                    Dim strTempString As String
                    strTempString = ""
                    For j = 0 To 7
                        If (val And bitVal) > 0 Then
                            strTempString &= "1"
                        Else
                            strTempString &= "0"
                        End If
                        bitVal \= 2
                    Next

                    codeWordsBits(i) = strTempString
                Next

                mvarCols = colsLengthMatrice + 2 * colsRegion
                mvarRows = rowsLengthMatrice + 2 * rowsRegion

                ' mvarFinal and assigned cover only the mapping area; assigned uses 255 for free
                ' and 1 for filled.
                ReDim mvarFinal(rowsLengthMatrice - 1)

                ReDim assigned(rowsLengthMatrice - 1, colsLengthMatrice - 1)

                i = 0
                Do Until (i = rowsLengthMatrice)
                    For j = 0 To colsLengthMatrice - 1
                        assigned(i, j) = 255
                    Next
                    mvarFinal(i) = New Integer(colsLengthMatrice - 1) {}

                    i += 1
                Loop

                'deposit the most important bits of the last codeword in corners in two patterns
                If (rowsLengthMatrice * colsLengthMatrice Mod 8 = 4) Then
                    ' When the area is 4 modules over a multiple of 8, e.g. 12x12 with a 10 × 10 =
                    ' 100 module area, the bottom-right 2 × 2 block gets a fixed pattern, dark on
                    ' its diagonal, and is marked filled so no codeword bit overwrites it.
                    mvarFinal(rowsLengthMatrice - 2)(colsLengthMatrice - 2) = 1
                    mvarFinal(rowsLengthMatrice - 1)(colsLengthMatrice - 1) = 1
                    mvarFinal(rowsLengthMatrice - 1)(colsLengthMatrice - 2) = 0
                    mvarFinal(rowsLengthMatrice - 2)(colsLengthMatrice - 1) = 0

                    assigned(rowsLengthMatrice - 2, colsLengthMatrice - 2) = 1
                    assigned(rowsLengthMatrice - 1, colsLengthMatrice - 1) = 1
                    assigned(rowsLengthMatrice - 1, colsLengthMatrice - 2) = 1
                    assigned(rowsLengthMatrice - 2, colsLengthMatrice - 1) = 1

                End If

                Dim codeWordIndex As Integer
                Dim row As Integer
                Dim col As Integer
                ' Placement walks diagonals of the mapping area from row 4, column 0. Each
                ' codeword fills an 8-module shape anchored at (row, col); at four corner
                ' positions a special split shape is used instead. Modules outside the area wrap
                ' through PlaceBitInDatamatrix.
                row = 4
                col = 0
                'place data in the matrix in 2 * 2 blocks as the bits are read
                codeWordIndex = 0
                Do

                    ' Corner 1, when the walk reaches the row below the area at column 0: three
                    ' bits in the last row and five along the top-right corner.
                    If (row = rowsLengthMatrice And col = 0) Then

                        Dim strTempString As String = codeWordsBits(codeWordIndex)
                        Dim tmpString As String = strTempString.Chars(0)
                        Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, rowsLengthMatrice - 1, 0, rowsLengthMatrice, colsLengthMatrice)
                        tmpString = strTempString.Chars(1)
                        Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, rowsLengthMatrice - 1, 1, rowsLengthMatrice, colsLengthMatrice)
                        tmpString = strTempString.Chars(2)
                        Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, rowsLengthMatrice - 1, 2, rowsLengthMatrice, colsLengthMatrice)
                        tmpString = strTempString.Chars(3)
                        Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, 0, colsLengthMatrice - 2, rowsLengthMatrice, colsLengthMatrice)
                        tmpString = strTempString.Chars(4)
                        Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, 0, colsLengthMatrice - 1, rowsLengthMatrice, colsLengthMatrice)
                        tmpString = strTempString.Chars(5)
                        Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, 1, colsLengthMatrice - 1, rowsLengthMatrice, colsLengthMatrice)
                        tmpString = strTempString.Chars(6)
                        Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, 2, colsLengthMatrice - 1, rowsLengthMatrice, colsLengthMatrice)
                        tmpString = strTempString.Chars(7)
                        Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, 3, colsLengthMatrice - 1, rowsLengthMatrice, colsLengthMatrice)
                        codeWordIndex += 1

                    ElseIf (row = rowsLengthMatrice - 2 And col = 0 And colsLengthMatrice Mod 4 <> 0) Then

                        ' Corner 2, for column counts not divisible by 4.
                        Dim strTempString As String = codeWordsBits(codeWordIndex)
                        Dim tmpString As String = strTempString.Chars(0)

                        Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, rowsLengthMatrice - 3, 0, rowsLengthMatrice, colsLengthMatrice)
                        tmpString = strTempString.Chars(1)
                        Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, rowsLengthMatrice - 2, 0, rowsLengthMatrice, colsLengthMatrice)
                        tmpString = strTempString.Chars(2)
                        Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, rowsLengthMatrice - 1, 0, rowsLengthMatrice, colsLengthMatrice)
                        tmpString = strTempString.Chars(3)
                        Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, 0, colsLengthMatrice - 4, rowsLengthMatrice, colsLengthMatrice)
                        tmpString = strTempString.Chars(4)
                        Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, 0, colsLengthMatrice - 3, rowsLengthMatrice, colsLengthMatrice)
                        tmpString = strTempString.Chars(5)
                        Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, 0, colsLengthMatrice - 2, rowsLengthMatrice, colsLengthMatrice)
                        tmpString = strTempString.Chars(6)
                        Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, 0, colsLengthMatrice - 1, rowsLengthMatrice, colsLengthMatrice)
                        tmpString = strTempString.Chars(7)
                        Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, 1, colsLengthMatrice - 1, rowsLengthMatrice, colsLengthMatrice)
                        codeWordIndex += 1

                    ElseIf (row = rowsLengthMatrice - 2 And col = 0 And colsLengthMatrice Mod 8 = 4) Then

                        ' Corner 3, for column counts leaving 4 Mod 8; such counts are divisible
                        ' by 4, so corner 2 never takes them.
                        Dim strTempString As String = codeWordsBits(codeWordIndex)

                        Dim tmpString As String = strTempString.Chars(0)
                        Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, rowsLengthMatrice - 3, 0, rowsLengthMatrice, colsLengthMatrice)
                        tmpString = strTempString.Chars(1)
                        Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, rowsLengthMatrice - 2, 0, rowsLengthMatrice, colsLengthMatrice)
                        tmpString = strTempString.Chars(2)
                        Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, rowsLengthMatrice - 1, 0, rowsLengthMatrice, colsLengthMatrice)
                        tmpString = strTempString.Chars(3)
                        Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, 0, colsLengthMatrice - 2, rowsLengthMatrice, colsLengthMatrice)
                        tmpString = strTempString.Chars(4)
                        Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, 0, colsLengthMatrice - 1, rowsLengthMatrice, colsLengthMatrice)
                        tmpString = strTempString.Chars(5)
                        Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, 1, colsLengthMatrice - 1, rowsLengthMatrice, colsLengthMatrice)
                        tmpString = strTempString.Chars(6)
                        Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, 2, colsLengthMatrice - 1, rowsLengthMatrice, colsLengthMatrice)
                        tmpString = strTempString.Chars(7)
                        Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, 3, colsLengthMatrice - 1, rowsLengthMatrice, colsLengthMatrice)
                        codeWordIndex += 1

                    ElseIf (row = rowsLengthMatrice + 4 And col = 2 And colsLengthMatrice Mod 8 = 0) Then

                        ' Corner 4, for column counts divisible by 8, reached four rows past the
                        ' bottom at column 2.
                        Dim strTempString As String = codeWordsBits(codeWordIndex)

                        Dim tmpString As String = strTempString.Chars(0)
                        Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, rowsLengthMatrice - 1, 0, rowsLengthMatrice, colsLengthMatrice)
                        tmpString = strTempString.Chars(1)
                        Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, rowsLengthMatrice - 1, colsLengthMatrice - 1, rowsLengthMatrice, colsLengthMatrice)
                        tmpString = strTempString.Chars(2)
                        Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, 0, colsLengthMatrice - 3, rowsLengthMatrice, colsLengthMatrice)
                        tmpString = strTempString.Chars(3)
                        Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, 0, colsLengthMatrice - 2, rowsLengthMatrice, colsLengthMatrice)
                        tmpString = strTempString.Chars(4)
                        Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, 0, colsLengthMatrice - 1, rowsLengthMatrice, colsLengthMatrice)
                        tmpString = strTempString.Chars(5)
                        Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, 1, colsLengthMatrice - 3, rowsLengthMatrice, colsLengthMatrice)
                        tmpString = strTempString.Chars(6)
                        Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, 1, colsLengthMatrice - 2, rowsLengthMatrice, colsLengthMatrice)
                        tmpString = strTempString.Chars(7)
                        Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, 1, colsLengthMatrice - 1, rowsLengthMatrice, colsLengthMatrice)
                        codeWordIndex += 1

                    End If
                    Dim check1 As Boolean
                    Dim check2 As Boolean

                    check1 = False
                    check2 = False

                    ' Sweep upward-right, then downward-left
                    i = 1
                    ' Pass 1 sweeps up and right, pass 2 down and left; each places a codeword at
                    ' every free anchor inside the area.
                    Do While i <= 2

                        Do
                            If i = 1 Then
                                check1 = row < rowsLengthMatrice And col >= 0
                            ElseIf i = 2 Then
                                check1 = row >= 0 And col < colsLengthMatrice
                            End If

                            If check1 Then
                                ' True for any anchor not yet filled, whether 255 or any value
                                ' other than 1.
                                If assigned(row, col) = 255 Or Not (assigned(row, col) = 1) Then

                                    Dim strTempString As String = codeWordsBits(codeWordIndex)

                                    Dim tmpString As String = strTempString.Chars(0)
                                    ' Shape: bits 0-1 two rows above the anchor, bits 2-4 one row
                                    ' above, bits 5-7 in the anchor row, the last bit on the
                                    ' anchor itself.
                                    Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, row - 2, col - 2, rowsLengthMatrice, colsLengthMatrice)
                                    tmpString = strTempString.Chars(1)
                                    Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, row - 2, col - 1, rowsLengthMatrice, colsLengthMatrice)
                                    tmpString = strTempString.Chars(2)
                                    Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, row - 1, col - 2, rowsLengthMatrice, colsLengthMatrice)
                                    tmpString = strTempString.Chars(3)
                                    Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, row - 1, col - 1, rowsLengthMatrice, colsLengthMatrice)
                                    tmpString = strTempString.Chars(4)
                                    Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, row - 1, col, rowsLengthMatrice, colsLengthMatrice)
                                    tmpString = strTempString.Chars(5)
                                    Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, row, col - 2, rowsLengthMatrice, colsLengthMatrice)
                                    tmpString = strTempString.Chars(6)
                                    Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, row, col - 1, rowsLengthMatrice, colsLengthMatrice)
                                    tmpString = strTempString.Chars(7)
                                    Call Me.PlaceBitInDatamatrix(mvarFinal, assigned, tmpString, row, col, rowsLengthMatrice, colsLengthMatrice)
                                    codeWordIndex += 1
                                End If

                            End If
                            If i = 1 Then
                                row -= 2
                                col += 2
                                check2 = (row >= 0 And col < colsLengthMatrice)

                            ElseIf i = 2 Then
                                row += 2
                                col -= 2
                                check2 = (row < rowsLengthMatrice And col >= 0)
                            End If
                        Loop While check2

                        ' Moves to the start of the next diagonal: after the upward sweep one row
                        ' down and three columns right, after the downward sweep three rows down
                        ' and one column right.
                        If i = 1 Then
                            row += 1
                            col += 3
                        ElseIf i = 2 Then
                            row += 3
                            col += 1
                        End If
                        i += 1
                    Loop
                Loop While row < rowsLengthMatrice Or col < colsLengthMatrice


                ' The full size is published for FontEncodeDM, which loops over it.
                ConfigurationSettings.Columns = mvarCols
                ConfigurationSettings.Rows = mvarRows

                ' quietZone 0, so the bordered grid starts at row and column 0.
                mvarFinal = AddFinderPattern(mvarFinal, rowsRegion, colsRegion, rowsRegionCW, colsRegionCW, 0)

            End If

            Return mvarFinal

        End Function

        ''' <summary>
        ''' Builds the full symbol from the mapping area: each data region gets a solid dark left
        ''' column and bottom row, an alternating top row and right column, and its slice of Matrix
        ''' inside. The array has three extra rows and columns plus 2 × quietZone, and those stay
        ''' light.
        ''' </summary>
        Private Function AddFinderPattern(ByVal Matrix()() As Integer, ByVal rowsRegion As Integer, ByVal colsRegion As Integer, ByVal rowsRegionCW As Integer, ByVal colsRegionCW As Integer, ByVal quietZone As Integer) As Integer()()
            Dim nRows As Integer
            Dim nCols As Integer

            ' Full symbol size, e.g. 2 regions of 14 + 2 give 32.
            nRows = (rowsRegionCW + 2) * rowsRegion
            nCols = (colsRegionCW + 2) * colsRegion

            Dim finalArray()() As Integer

            ReDim finalArray(nRows + 3 + 2 * quietZone - 1)

            Dim row As Integer
            Dim col As Integer

            For row = 0 To nRows + 3 + 2 * quietZone - 1
                finalArray(row) = New Integer(nCols + 3 + 2 * quietZone - 1) {}
                Array.Clear(finalArray(row), 0, nCols + 3 + 2 * quietZone)
            Next row


            ' Rows past nRows stay as the cleared light rows.
            For row = 0 To nRows - 1

                finalArray(row + quietZone) = New Integer(nCols + 3 + 2 * quietZone - 1) {}

                finalArray(row + quietZone)(0) = 0
                finalArray(row + quietZone)(nCols) = 0

                For col = 0 To nCols - 1
                    If ((col Mod (colsRegionCW + 2) = 0) Or row Mod (rowsRegionCW + 2) = (rowsRegionCW + 1)) Then ' solid edges are dark
                        finalArray(row + quietZone)(col + quietZone) = 1
                    ElseIf (row Mod (rowsRegionCW + 2) = 0) Then ' alternating pattern start with dark
                        finalArray(row + quietZone)(col + quietZone) = If(col Mod 2 <> 0, 0, 1)
                    ElseIf (col Mod (colsRegionCW + 2) = colsRegionCW + 1) Then ' alternating pattern start with light
                        finalArray(row + quietZone)(col + quietZone) = If(row Mod 2 = 0, 0, 1)
                    Else
                        ' Interior module: each region above and to the left adds two border
                        ' modules, so row 17 of a 32x32 symbol maps to 17 - 1 - 2 = 14 in Matrix,
                        ' the first row of the second region row.
                        finalArray(row + quietZone)(col + quietZone) = Matrix(row - 1 - 2 * (row \ (rowsRegionCW + 2)))(col - 1 - 2 * ((col) \ (colsRegionCW + 2)))
                    End If
                Next col

            Next row

            Return finalArray

        End Function

        ''' <summary>
        ''' Writes one bit, given as "0" or "1", into the mapping area unless that module is already
        ''' filled, then marks it filled. Negative coordinates wrap to the opposite edge with a
        ''' shift of the other coordinate; with 10 rows a row of -1 becomes 9 and the column moves
        ''' by 4 - (14 Mod 8) = -2.
        ''' </summary>
        Private Sub PlaceBitInDatamatrix(ByRef datamatrix()() As Integer, ByRef assigned(,) As Byte, ByVal bit As String, ByVal row As Integer, ByVal col As Integer, ByVal totalRows As Integer, ByVal totalCols As Integer)

            If (row < 0) Then
                row += totalRows
                col += 4 - (((totalRows + 4) Mod 8))
            End If
            If (col < 0) Then
                col += totalCols
                row += 4 - (((totalCols + 4) Mod 8))
            End If

            ' Filled modules, including the fixed corner pattern, are never overwritten.
            If Not (assigned(row, col) <> 255 AndAlso assigned(row, col) = 1) Then
                datamatrix(row)(col) = Convert.ToByte(bit)
                assigned(row, col) = 1
            End If

        End Sub

        ''' <summary>
        ''' Resolves the input's escapes. First, parenthesized application identifiers become "~1"
        ''' markers; then a scan replaces each tilde sequence with characters or check characters
        ''' and records extra data in specialSymbol at the marker's output position.
        ''' </summary>
        Private Function ProcessTilde(ByVal UserDataToEncode As String, ByVal specialSymbol() As String) As String
            Dim i As Integer
            Dim ReturnString As String = ""
            Dim MinimumStringLocation As Integer = 0

            Dim ClosePosition As Integer
            Dim OpenPosition As Integer

            OpenPosition = UserDataToEncode.IndexOf("("c)
            ClosePosition = UserDataToEncode.IndexOf(")"c)

            ' A '(' at index 1 moves the expected start to 1, so one character may stand before
            ' the first bracket.
            If OpenPosition = 1 Then MinimumStringLocation = 1

            ' First bracket pair at the start with 2 to 8 characters inside: the ')' is removed
            ' and the '(' becomes "~1". Example "(01)123" becomes "~101123", which the scan turns
            ' into FNC1 followed by 01123.
            If OpenPosition = MinimumStringLocation And (ClosePosition = MinimumStringLocation + 3 Or _
                ClosePosition = MinimumStringLocation + 4 Or ClosePosition = MinimumStringLocation + 5 Or _
                ClosePosition = MinimumStringLocation + 6 Or ClosePosition = MinimumStringLocation + 7 Or _
                ClosePosition = MinimumStringLocation + 8 Or ClosePosition = MinimumStringLocation + 9) Then

                If ClosePosition = MinimumStringLocation + 3 Then
                    UserDataToEncode = UserDataToEncode.Remove(MinimumStringLocation + 3, 1)
                End If

                If ClosePosition = MinimumStringLocation + 4 Then
                    UserDataToEncode = UserDataToEncode.Remove(MinimumStringLocation + 4, 1)
                End If

                If ClosePosition = MinimumStringLocation + 5 Then
                    UserDataToEncode = UserDataToEncode.Remove(MinimumStringLocation + 5, 1)
                End If

                If ClosePosition = MinimumStringLocation + 6 Then
                    UserDataToEncode = UserDataToEncode.Remove(MinimumStringLocation + 6, 1)
                End If

                If ClosePosition = MinimumStringLocation + 7 Then
                    UserDataToEncode = UserDataToEncode.Remove(MinimumStringLocation + 7, 1)
                End If

                If ClosePosition = MinimumStringLocation + 8 Then
                    UserDataToEncode = UserDataToEncode.Remove(MinimumStringLocation + 8, 1)
                End If

                If ClosePosition = MinimumStringLocation + 9 Then
                    UserDataToEncode = UserDataToEncode.Remove(MinimumStringLocation + 9, 1)
                End If

                UserDataToEncode = replaceAt(UserDataToEncode, "("c, "~1", MinimumStringLocation)
            End If

            ClosePosition = UserDataToEncode.IndexOf(")"c)
            OpenPosition = UserDataToEncode.IndexOf("("c)

            ' If another bracket pair follows, every '(' in the text becomes "~1" and every ')' is
            ' dropped.
            If OpenPosition > MinimumStringLocation And ClosePosition > OpenPosition Then
                Dim b As New System.Text.StringBuilder
                Dim BLen As Integer = UserDataToEncode.Length

                i = 0
                Do While i < BLen
                    If UserDataToEncode.Chars(i) = "("c Then
                        b.Append("~1")
                    ElseIf UserDataToEncode.Chars(i) = ")"c Then
                        GoTo skip
                    Else
                        b.Append(UserDataToEncode.Chars(i))
                    End If

skip:
                    i += 1
                Loop
                UserDataToEncode = b.ToString
            End If

            Dim nrChar As Integer
            Dim charActual As Integer
            Dim charNext As Integer
            Dim e As Char

            nrChar = UserDataToEncode.Length

            charActual = 0

            ' Main scan: charActual indexes the input and ReturnString collects the output. Each
            ' escape moves charActual past its parameters, and the loop's own step adds one more.
            Do While charActual < nrChar
                charNext = AscW(UserDataToEncode.Chars(charActual))

                Dim digitChar As Boolean = True

                If charNext = Convert.ToInt32("~"c) Then

                    ' ~m or ~f followed by two digits appends a check character computed over the
                    ' last NN matching characters already output; the escape takes four input
                    ' characters.
                    If (charActual < (nrChar - 3)) AndAlso (UserDataToEncode.Substring(charActual + 1, 1) = "m" OrElse UserDataToEncode.Substring(charActual + 1, 1) = "f") AndAlso NumericHelper.IsNumeric(UserDataToEncode.Substring(charActual + 2, 2)) Then

                        Dim cnt As Integer = CInt(NumericHelper.Val(UserDataToEncode.Substring(charActual + 2, 2)))
                        Dim outNext As Integer
                        Dim outTotal As Integer
                        Dim outTripplet As Integer
                        Dim lastChar As Integer = 0
                        Dim leftOverChar As Integer = 0
                        Dim newUpper As Integer = ReturnString.Length
                        Dim strProcessed As String = ""

                        ' ~m: mod 10 check over the last cnt digits, weighted 3, 1, 3 … from the
                        ' right. Example 123: 3·3 + 2·1 + 1·3 = 14, so 10 - 4 = 6 is appended.
                        ' With fewer digits than cnt, all of them are used.
                        If UserDataToEncode.Substring(charActual + 1, 1) = "m" Then
                            For outNext = newUpper To 1 Step -1
                                If NumericHelper.IsNumeric(ReturnString.Substring(outNext - 1, 1)) Then
                                    strProcessed = ReturnString.Substring(outNext - 1, 1) & strProcessed
                                    leftOverChar += 1
                                End If
                                If leftOverChar = cnt Then Exit For
                            Next

                            outTripplet = 3
                            outTotal = 0
                            For outNext = strProcessed.Length To 1 Step -1
                                outTotal = CType((outTotal + (NumericHelper.Val(strProcessed.Substring(outNext - 1, 1)) * outTripplet)), Integer)
                                outTripplet = 4 - outTripplet
                            Next
                            Dim tmpModulus As Integer = outTotal Mod 10
                            If tmpModulus = 0 Then
                                ReturnString &= "0"
                            Else
                                ReturnString &= (10 - tmpModulus).ToString
                            End If
                        ElseIf UserDataToEncode.Substring(charActual + 1, 1) = "f" Then

                            ' ~f: mod 43 check over the last cnt characters found in the
                            ' 43-character set, summing their set indexes. Example AB: 10 + 11 =
                            ' 21, so 'L' is appended.
                            For outNext = newUpper To 1 Step -1
                                lastChar = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ-. $/+%".IndexOf(ReturnString.Substring(outNext - 1, 1)) + 1
                                If lastChar > 0 Then
                                    strProcessed = ReturnString.Substring(outNext - 1, 1) & strProcessed
                                    leftOverChar += 1
                                End If
                                If leftOverChar = cnt Then Exit For
                            Next

                            outTotal = 0
                            For outNext = 1 To strProcessed.Length
                                outTotal += "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ-. $/+%".IndexOf(strProcessed.Substring(outNext - 1, 1))
                            Next
                            outTotal = outTotal Mod 43
                            ReturnString &= "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ-. $/+%".Substring(outTotal, 1)
                        End If

                        charActual += 3
                    ElseIf charActual < nrChar - 1 Then
                        e = UserDataToEncode.Chars(charActual + 1)

                        ' ~~ gives one literal '~'.
                        If e = "~"c Then
                            ReturnString &= "~"
                            digitChar = False
                            charActual += 1
                        End If

                        ' ~1 gives the FNC1 marker è (232).
                        If e = "1"c Then
                            specialSymbol(ReturnString.Length) = ""
                            ReturnString &= "è" ' FNC1
                            digitChar = False
                            charActual += 1
                        End If

                        ' ~2 plus three characters gives the structured append marker é (233),
                        ' with the three characters kept in specialSymbol; without three following
                        ' characters it falls through.
                        If e = "2"c Then
                            If charActual < (nrChar - 4) Then
                                specialSymbol(ReturnString.Length) = UserDataToEncode.Chars(charActual + 2) & UserDataToEncode.Chars(charActual + 3) & UserDataToEncode.Chars(charActual + 4)
                                ReturnString &= "é" ' Structured append
                                digitChar = False
                                charActual += 4

                            End If
                        End If

                        ' ~3, ~5 and ~6 count only at the very start of the output (markers 234,
                        ' 236, 237); elsewhere they fall through and keep the '~'.
                        If e = "3"c AndAlso ReturnString.Length = 0 Then
                            specialSymbol(ReturnString.Length) = ""
                            ReturnString &= "ê"
                            digitChar = False
                            charActual += 1
                        End If

                        If e = "5"c AndAlso ReturnString.Length = 0 Then

                            specialSymbol(ReturnString.Length) = ""
                            ReturnString &= "ì"
                            digitChar = False
                            charActual += 1
                        End If

                        If e = "6"c AndAlso ReturnString.Length = 0 Then
                            specialSymbol(ReturnString.Length) = ""
                            ReturnString &= "í"
                            digitChar = False
                            charActual += 1
                        End If

                        ' ~7 plus six digits gives the ECI marker ñ (241), with the number stored
                        ' in specialSymbol as one to three codeword characters. A failed parse
                        ' counts as 0.
                        If e = "7"c AndAlso charActual < (nrChar - 7) Then
                            Dim ReadNumber As String = UserDataToEncode.Substring(charActual + 2, (charActual + 8) - (charActual + 2))
                            Dim mvarnumber As Double = 0

                            Try
                                mvarnumber = Double.Parse(ReadNumber)
                            Catch
                                mvarnumber = 0
                            End Try

                            ' Up to 126: one character, number + 1.
                            If mvarnumber <= 126 Then
                                specialSymbol(ReturnString.Length) = ChrW(CInt(Fix(mvarnumber + 1)))
                                ReturnString &= "ñ"

                            End If

                            ' 127 to 16382: (n - 127) \ 254 + 128 and (n - 127) Mod 254 + 1; e.g.
                            ' 1000 gives 131 and 112.
                            If mvarnumber >= 127 AndAlso mvarnumber <= 16382 Then
                                Dim eciCodeword1 As Integer = CInt(Int((mvarnumber - 127) / 254)) + 128 ' The result needs 128 added to differ from 0-127
                                Dim eciCodeword2 As Integer = CInt(Int((mvarnumber - 127) Mod 254)) + 1 ' Minimum eciCodeword2 = 1

                                specialSymbol(ReturnString.Length) = ChrW(eciCodeword1) & ChrW(eciCodeword2)
                                ReturnString &= "ñ"
                            End If

                            ' 16383 and up: three characters, the first counting from 192.
                            If mvarnumber >= 16383 Then
                                Dim eciCodeword1 As Integer = CInt(Int(((mvarnumber) - 16383) / 64516)) + 192
                                Dim eciCodeword2 As Integer = CInt(Int(((mvarnumber) - 16383) / 254))
                                eciCodeword2 = (eciCodeword2 Mod 254) + 1 ' Minimum eciCodeword2 = 1
                                Dim eciCodeword3 As Integer = CInt(Int((mvarnumber - 16383) Mod 254)) + 1 ' Minimum eciCodeword3 = 1

                                specialSymbol(ReturnString.Length) = ChrW(eciCodeword1) & ChrW(eciCodeword2) & ChrW(eciCodeword3)

                                ReturnString &= "ñ"

                            End If

                            digitChar = False
                            ' Skips the 7 and the six digits; with too few characters after it, ~7
                            ' stays literal text.
                            charActual += 7
                        End If
                        If e = "d"c Then
                            ' "~d123" gives the character with that decimal code

                            If charActual < (nrChar - 4) Then
                                ' ~d plus three digits gives the character with that code, capped
                                ' at 255.
                                Dim ReadNumber As String = UserDataToEncode.Substring(charActual + 2, (charActual + 5) - (charActual + 2))
                                Dim mvarnumber As Integer = 0

                                Try
                                    mvarnumber = Integer.Parse(ReadNumber)
                                    If mvarnumber > 255 Then mvarnumber = 255
                                    ReturnString &= ChrW(mvarnumber)
                                    charActual += 4
                                Catch
                                    ' Digits that do not parse: only the '~' is output, and the
                                    ' scan goes on at the 'd'.
                                    ReturnString &= ChrW(charNext)
                                End Try
                                digitChar = False
                            End If
                        End If

                        ' No escape matched: the '~' is kept and the next character is read as
                        ' ordinary text.
                        If digitChar Then ReturnString &= "~"
                    End If

                Else
                    ' Ordinary characters are copied unchanged.
                    ReturnString &= ChrW(charNext)
                End If

                charActual += 1
            Loop

            Return ReturnString

        End Function

        ''' <summary>
        ''' Returns str with the single character at idx replaced by replacement, whatever that
        ''' character is; e.g. ("(01", "(", "~1", 0) gives "~101".
        ''' </summary>
        Private Shared Function replaceAt(ByVal str As String, ByVal OldChar As Char, ByVal replacement As String, ByVal idx As Integer) As String
            Dim S As String = str.Substring(0, idx)
            S &= replacement & str.Substring(idx + 1)
            Return S
        End Function

        ''' <summary>
        ''' Encodes DataToEncode with the given tilde, mode and size settings and returns text for a
        ''' font that shows four module rows per character. The four settings and mvarDataToEncode
        ''' are restored afterwards; UserData, ConfigurationIndex and ConfigurationSettings keep the
        ''' values from this encoding.
        ''' </summary>
        Friend Function FontEncodeDM(ByVal DataToEncode As String, ByVal ProcessTilde As Boolean, ByVal em As EncodingModes, ByVal pf As PreferredFormats) As String

            ' Empty input returns empty text without touching any state.
            If DataToEncode = "" Then Return ""
            Dim sbReturn As New System.Text.StringBuilder


            Dim prv_ApplyTilde As Boolean = applyTilde
            Dim prv_EncodingMode As EncodingModes = encodingMode
            Dim prv_PreferredFormat As PreferredFormats = preferredFormat
            Dim prv_DataToEncode As String = mvarDataToEncode

            ' The text that is encoded is the result of appDemo.appendDemo.
            DataToEncode = appDemo.appendDemo(DataToEncode)

            UserData = DataToEncode

            preferredFormat = pf

            encodingMode = em
            applyTilde = ProcessTilde

            ' Must run before the loop, since it sets ConfigurationSettings.Rows and Columns.
            Dim DMDotMatrice()() As Integer = EncodeMatrix()

            Dim rows As Integer = 0
            ' Each output line covers module rows rows to rows + 3 and is framed by a space on
            ' each side and CR LF. Every size in the tables has an even row count, so rows + 1 is
            ' in range.
            Do While (rows < ConfigurationSettings.Rows)
                ' Four lines of modules per line of font
                sbReturn.Append(" ")
                Dim x As Integer = 0
                Do While (x < ConfigurationSettings.Columns)

                    ' Column letter from four modules top to bottom, a light module counting as 1:
                    ' index 8·top + 4·second + 2·third + fourth, so A is all dark and P all light;
                    ' e.g. dark, light, dark, dark gives E. Past the last row the lower two count
                    ' as light.
                    If DMDotMatrice(rows)(x) <> 0 Then
                        If DMDotMatrice(rows + 1)(x) <> 0 Then
                            If (rows + 2) >= ConfigurationSettings.Rows Then
                                sbReturn.Append("D")
                            ElseIf DMDotMatrice(rows + 2)(x) <> 0 Then
                                If DMDotMatrice(rows + 3)(x) <> 0 Then
                                    sbReturn.Append("A")
                                Else
                                    sbReturn.Append("B")
                                End If
                            Else
                                If DMDotMatrice(rows + 3)(x) <> 0 Then
                                    sbReturn.Append("C")
                                Else
                                    sbReturn.Append("D")
                                End If
                            End If
                        Else
                            If (rows + 2) >= ConfigurationSettings.Rows Then
                                sbReturn.Append("H")
                            ElseIf DMDotMatrice(rows + 2)(x) <> 0 Then
                                If DMDotMatrice(rows + 3)(x) <> 0 Then
                                    sbReturn.Append("E")
                                Else
                                    sbReturn.Append("F")
                                End If
                            Else
                                If DMDotMatrice(rows + 3)(x) <> 0 Then
                                    sbReturn.Append("G")
                                Else
                                    sbReturn.Append("H")
                                End If
                            End If
                        End If
                    Else
                        If DMDotMatrice(rows + 1)(x) <> 0 Then
                            If (rows + 2) >= ConfigurationSettings.Rows Then
                                sbReturn.Append("L")
                            ElseIf DMDotMatrice(rows + 2)(x) <> 0 Then
                                If DMDotMatrice(rows + 3)(x) <> 0 Then
                                    sbReturn.Append("I")
                                Else
                                    sbReturn.Append("J")
                                End If
                            Else
                                If DMDotMatrice(rows + 3)(x) <> 0 Then
                                    sbReturn.Append("K")
                                Else
                                    sbReturn.Append("L")
                                End If
                            End If
                        Else
                            If (rows + 2) >= ConfigurationSettings.Rows Then
                                sbReturn.Append("P")
                            ElseIf DMDotMatrice(rows + 2)(x) <> 0 Then
                                If DMDotMatrice(rows + 3)(x) <> 0 Then
                                    sbReturn.Append("M")
                                Else
                                    sbReturn.Append("N")
                                End If
                            Else
                                If DMDotMatrice(rows + 3)(x) <> 0 Then
                                    sbReturn.Append("O")
                                Else
                                    sbReturn.Append("P")
                                End If
                            End If
                        End If
                    End If

                    x += 1
                Loop
                sbReturn.Append(" ")
                sbReturn.Append(vbCr)
                sbReturn.Append(vbLf)
                rows += 4
            Loop
            ' Puts back the settings saved before the call.
            mvarDataToEncode = prv_DataToEncode
            applyTilde = prv_ApplyTilde
            encodingMode = prv_EncodingMode
            preferredFormat = prv_PreferredFormat

            Return sbReturn.ToString
        End Function

        Private Sub DataMatrixEncoder_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        End Sub


        Private appDemo As New AppendDemo
        ''' <summary>
        ''' Text that EncodeMatrix encodes; FontEncodeDM overwrites it.
        ''' </summary>
        Friend UserData As String = "MidaDex.com, Inc."
        ''' <summary>
        ''' When True, EncodeMatrix runs ProcessTilde on the input.
        ''' </summary>
        Friend applyTilde As Boolean = True

        Friend encodingMode As EncodingModes = EncodingModes.Auto
        Friend preferredFormat As PreferredFormats = PreferredFormats.Auto
        ''' <summary>
        ''' Full symbol rows and columns of the last encoding that found a size.
        ''' </summary>
        Friend ConfigurationSettings As New currentConfiguration
        ''' <summary>
        ''' -1 for Auto or no fitting size, else an index 0-29 into the symbol tables. EncodeMatrix
        ''' sets it from preferredFormat before the size search and leaves the chosen index.
        ''' </summary>
        Friend ConfigurationIndex As Integer = -1

        ''' <summary>
        ''' A value type; EncodeMatrix assigns the properties straight on the ConfigurationSettings
        ''' field, which changes the field itself.
        ''' </summary>
        Friend Structure currentConfiguration

            Private mRows As Integer
            Private mColumns As Integer

            Public Property Rows() As Integer
                Get
                    Return mRows
                End Get
                Set(ByVal value As Integer)
                    mRows = value
                End Set
            End Property

            Public Property Columns() As Integer
                Get
                    Return mColumns
                End Get
                Set(ByVal value As Integer)
                    mColumns = value
                End Set
            End Property
        End Structure


        Public Sub New()
        End Sub

        Private mvarDataToEncode As String = ""

        ''' <summary>
        ''' Filled-module map for the mapping area: 255 free, 1 filled.
        ''' </summary>
        Private assigned(,) As Byte
        Private totalDataCWCount As Integer
        Private solomonCWCount As Integer
        Private totalCWCount As Integer

        ''' <summary>
        ''' Generator polynomial coefficients, from the constant term up, shared by all blocks of
        ''' one size.
        ''' </summary>
        Private g() As Integer

        ''' <summary>
        ''' Each codeword as eight '0'/'1' characters, read bit by bit during placement.
        ''' </summary>
        Private codeWordsBits() As String

        ''' <summary>
        ''' EncodeMatrix declares its own i and j, so its loops do not use these fields.
        ''' </summary>
        Private i As Integer
        Private j As Integer


        ''' <summary>
        ''' Parsing helpers used for the digit tests and values in EncodeMatrix and ProcessTilde.
        ''' </summary>
        Public NotInheritable Class NumericHelper
            ''' <summary>
            ''' True when the text parses as a number with NumberStyles.Any, under the en-US culture
            ''' for text starting with '$' and the invariant culture otherwise, or as a Boolean.
            ''' Other objects parse through ToString with the current culture; Nothing gives False.
            ''' </summary>
            Public Shared Function IsNumeric(ByVal expression As Object) As Boolean
                If expression IsNot Nothing Then
                    Dim r As Double
                    If TypeOf expression Is String Then
                        Dim culture As System.Globalization.CultureInfo
                        If DirectCast(expression, String).StartsWith("$") Then
                            culture = New System.Globalization.CultureInfo("en-US")
                        Else
                            culture = System.Globalization.CultureInfo.InvariantCulture
                        End If

                        If Double.TryParse(DirectCast(expression, String), System.Globalization.NumberStyles.Any, culture, r) Then
                            Return True
                        End If
                    Else
                        If Double.TryParse(expression.ToString(), r) Then
                            Return True
                        End If
                    End If

                    Dim b As Boolean
                    If Boolean.TryParse(expression.ToString(), b) Then
                        Return True
                    End If
                End If

                Return False
            End Function

            ''' <summary>
            ''' Value of the longest prefix that parses with the current culture, tried from the
            ''' full length down; e.g. "12ab" gives 12. Nothing or no numeric prefix gives 0.
            ''' </summary>
            Public Shared Function Val(ByVal expression As String) As Double
                Dim r As Double

                If expression IsNot Nothing Then

                    Dim i As Integer = expression.Length
                    Do While i > 0

                        If Double.TryParse(expression.Substring(0, i), r) Then Return r
                        i -= 1
                    Loop
                End If

                Return 0
            End Function


            ''' <summary>
            ''' Whole-text parse: True gives -1, False 0, a date its day of month, anything else 0.
            ''' </summary>
            Public Shared Function Val(ByVal expression As Object) As Double
                Dim r As Double

                If expression Is Nothing Then Return 0
                If Double.TryParse(expression.ToString(), r) Then
                    Return r
                End If

                Dim b As Boolean
                If Boolean.TryParse(expression.ToString(), b) Then
                    If b Then
                        Return -1
                    Else
                        Return 0
                    End If
                End If

                Dim d As DateTime
                If DateTime.TryParse(expression.ToString(), d) Then
                    Return d.Day
                End If

                Return 0
            End Function

            ''' <summary>
            ''' Digit value of a single character, 0 for anything that is not a digit.
            ''' </summary>
            Public Shared Function Val(ByVal expression As Char) As Integer
                Dim r As Integer
                If Integer.TryParse(expression.ToString(), r) Then
                    Return r
                End If

                Return 0
            End Function
        End Class
    End Class
End Namespace
