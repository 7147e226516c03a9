Imports System.Text

Namespace Windows.Forms.QRCodeBarcode

    ''' <summary>
    ''' QR Code and Micro QR encoder after ISO/IEC 18004: numeric, alphanumeric and byte mode,
    ''' Reed-Solomon blocks, format and version information and the mask chosen by penalty.
    ''' EncodeMatrix returns the symbol without quiet zone, indexed (x)(y), 1 for a dark module.
    ''' </summary>
    <System.ComponentModel.ToolboxItem(False)> _
    Public Class QRCodeBarcodeEncoder
        Inherits System.Windows.Forms.UserControl

        Private appDemo As New AppendDemo
        Friend UserData As String = ""
        ''' <summary>
        ''' The preferred mode: data the mode cannot hold is encoded in the next wider one
        ''' (Numeric, Alphanumeric, Byte).
        ''' </summary>
        Friend encodingMode As EncodingModes = EncodingModes.Numeric
        Friend ec As ErrorCorrectionLevels = ErrorCorrectionLevels.M
        ''' <summary>
        ''' The preferred version: data that does not fit takes the next larger one, from M4 on to
        ''' V01. AUTO takes the smallest of V01 to V40.
        ''' </summary>
        Friend version As Versions = Versions.AUTO
        ''' <summary>
        ''' False keeps mask pattern 0 instead of the one with the lowest penalty.
        ''' </summary>
        Friend applyBestMask As Boolean = True
        Friend applyTilde As Boolean = False
        ''' <summary>
        ''' Modules per side of the last symbol encoded; 0 when the data did not fit.
        ''' </summary>
        Friend QRBmpSize As Integer = 0

        Private Const ALPHANUMERIC_SET As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ $%*+-./:"

        ' Error correction codewords per block and number of blocks, by level (L, M, Q, H) and
        ' version (ISO/IEC 18004 table 9).
        Private Shared ReadOnly ECC_PER_BLOCK As Integer(,) = { _
            {0, 7, 10, 15, 20, 26, 18, 20, 24, 30, 18, 20, 24, 26, 30, 22, 24, 28, 30, 28, 28, 28, 28, 30, 30, 26, 28, 30, 30, 30, 30, 30, 30, 30, 30, 30, 30, 30, 30, 30, 30}, _
            {0, 10, 16, 26, 18, 24, 16, 18, 22, 22, 26, 30, 22, 22, 24, 24, 28, 28, 26, 26, 26, 26, 28, 28, 28, 28, 28, 28, 28, 28, 28, 28, 28, 28, 28, 28, 28, 28, 28, 28, 28}, _
            {0, 13, 22, 18, 26, 18, 24, 18, 22, 20, 24, 28, 26, 24, 20, 30, 24, 28, 28, 26, 30, 28, 30, 30, 30, 30, 28, 30, 30, 30, 30, 30, 30, 30, 30, 30, 30, 30, 30, 30, 30}, _
            {0, 17, 28, 22, 16, 22, 28, 26, 26, 24, 28, 24, 28, 22, 24, 24, 30, 28, 28, 26, 28, 30, 24, 30, 30, 30, 30, 30, 30, 30, 30, 30, 30, 30, 30, 30, 30, 30, 30, 30, 30}}
        Private Shared ReadOnly NUM_BLOCKS As Integer(,) = { _
            {0, 1, 1, 1, 1, 1, 2, 2, 2, 2, 4, 4, 4, 4, 4, 6, 6, 6, 6, 7, 8, 8, 9, 9, 10, 12, 12, 12, 13, 14, 15, 16, 17, 18, 19, 19, 20, 21, 22, 24, 25}, _
            {0, 1, 1, 1, 2, 2, 4, 4, 4, 5, 5, 5, 8, 9, 9, 10, 10, 11, 13, 14, 16, 17, 17, 18, 20, 21, 23, 25, 26, 28, 29, 31, 33, 35, 37, 38, 40, 43, 45, 47, 49}, _
            {0, 1, 1, 2, 2, 4, 4, 6, 6, 8, 8, 8, 10, 12, 16, 12, 17, 16, 18, 21, 20, 23, 23, 25, 27, 29, 34, 34, 35, 38, 40, 43, 45, 48, 51, 53, 56, 59, 62, 65, 68}, _
            {0, 1, 1, 2, 4, 4, 4, 5, 6, 8, 8, 11, 11, 16, 16, 18, 16, 19, 21, 25, 25, 25, 34, 30, 32, 35, 37, 40, 42, 45, 48, 51, 54, 57, 60, 63, 66, 70, 74, 77, 81}}
        ' Micro QR M1 to M4 by level (L, M, Q): data bits, error correction codewords and the
        ' symbol number of the format information; 0 bits marks a level the version lacks.
        Private Shared ReadOnly MICRO_DATA_BITS As Integer(,) = {{20, 0, 0}, {40, 32, 0}, {84, 68, 0}, {128, 112, 80}}
        Private Shared ReadOnly MICRO_ECC As Integer(,) = {{2, 0, 0}, {5, 6, 0}, {6, 8, 0}, {8, 10, 14}}
        Private Shared ReadOnly MICRO_SYMBOL_NUMBER As Integer(,) = {{0, 0, 0}, {1, 2, 0}, {3, 4, 0}, {5, 6, 7}}
        ' Format information bits of L, M, Q, H.
        Private Shared ReadOnly EC_FORMAT_BITS As Integer() = {1, 0, 3, 2}

        ''' <summary>
        ''' Replaces each "~dNNN" with the character whose code is the three-digit decimal NNN,
        ''' capped at 255. Any other tilde is kept.
        ''' </summary>
        Private Function ProcessTilde(ByVal data As String) As String
            Dim sb As New StringBuilder
            Dim i As Integer = 0
            Do While i < data.Length
                Dim code As Integer
                If data.Chars(i) = "~"c AndAlso i + 5 <= data.Length AndAlso data.Chars(i + 1) = "d"c _
                    AndAlso Integer.TryParse(data.Substring(i + 2, 3), code) AndAlso code >= 0 Then
                    sb.Append(ChrW(Math.Min(code, 255)))
                    i += 5
                Else
                    sb.Append(data.Chars(i))
                    i += 1
                End If
            Loop
            Return sb.ToString()
        End Function

        ''' <summary>
        ''' Encodes DataToEncode with the given settings and returns the symbol as text for a
        ''' matrix font: one line per four module rows, one letter per column of those four rows,
        ''' 'A' + 15 - value with the top row as the high bit ('P' is all light), each line ended
        ''' with CR LF. QuietZone light modules surround the symbol. The control's own settings are
        ''' kept; "" when the data does not fit.
        ''' </summary>
        Friend Function FontEncodeQR(ByVal DataToEncode As String, ByVal ProcessTilde As Boolean, ByVal EncMode As EncodingModes, ByVal Version As Versions, ByVal ECLevel As ErrorCorrectionLevels, ByVal BestMask As Boolean, ByVal QuietZone As Integer) As String
            Dim saveData As String = UserData, saveTilde As Boolean = applyTilde, saveMode As EncodingModes = encodingMode
            Dim saveVersion As Versions = Me.version, saveEc As ErrorCorrectionLevels = ec, saveMask As Boolean = applyBestMask
            Dim matrix As Integer()()
            Try
                UserData = appDemo.appendDemo(DataToEncode)
                applyTilde = ProcessTilde
                encodingMode = EncMode
                Me.version = Version
                ec = ECLevel
                applyBestMask = BestMask
                matrix = EncodeMatrix()
            Finally
                UserData = saveData : applyTilde = saveTilde : encodingMode = saveMode
                Me.version = saveVersion : ec = saveEc : applyBestMask = saveMask
            End Try
            If matrix Is Nothing Then Return ""

            If QuietZone < 0 Then QuietZone = 0
            Dim size As Integer = matrix.Length
            Dim full As Integer = size + 2 * QuietZone
            Dim sb As New StringBuilder
            For row As Integer = 0 To full - 1 Step 4
                For col As Integer = 0 To full - 1
                    Dim value As Integer = 0
                    For k As Integer = 0 To 3
                        Dim x As Integer = col - QuietZone, y As Integer = row + k - QuietZone
                        value <<= 1
                        If x >= 0 AndAlso x < size AndAlso y >= 0 AndAlso y < size AndAlso matrix(x)(y) <> 0 Then value = value Or 1
                    Next
                    sb.Append(ChrW(AscW("A"c) + 15 - value))
                Next
                sb.Append(ControlChars.Cr).Append(ControlChars.Lf)
            Next
            Return sb.ToString()
        End Function

        ''' <summary>
        ''' Encodes UserData with the current settings. Returns the modules indexed (x)(y), 1 for
        ''' dark, and sets QRBmpSize; returns Nothing and sets QRBmpSize to 0 when the data does
        ''' not fit any allowed version.
        ''' </summary>
        Friend Function EncodeMatrix() As Integer()()
            Dim modules As Boolean(,) = EncodeSymbol()
            If modules Is Nothing Then
                QRBmpSize = 0
                Return Nothing
            End If
            QRBmpSize = modules.GetLength(0)
            Dim result As Integer()() = New Integer(QRBmpSize - 1)() {}
            For x As Integer = 0 To QRBmpSize - 1
                result(x) = New Integer(QRBmpSize - 1) {}
                For y As Integer = 0 To QRBmpSize - 1
                    If modules(x, y) Then result(x)(y) = 1
                Next
            Next
            Return result
        End Function

#Region " Data encoding "
        ''' <summary>
        ''' Character count bits; ver &lt; 0 is Micro QR (M1 = -4 to M4 = -1). 0 when the version
        ''' lacks the mode.
        ''' </summary>
        Private Shared Function CountBits(ByVal mode As EncodingModes, ByVal ver As Integer) As Integer
            If ver < 0 Then
                Dim m As Integer = ver + 5
                Select Case mode
                    Case EncodingModes.Numeric : Return 2 + m
                    Case EncodingModes.Alphanumeric : Return If(m >= 2, 1 + m, 0)
                    Case Else : Return If(m >= 3, 1 + m, 0)
                End Select
            End If
            Dim band As Integer = If(ver <= 9, 0, If(ver <= 26, 1, 2))
            Select Case mode
                Case EncodingModes.Numeric : Return {10, 12, 14}(band)
                Case EncodingModes.Alphanumeric : Return {9, 11, 13}(band)
                Case Else : Return {8, 16, 16}(band)
            End Select
        End Function

        Private Shared Sub AppendBits(ByVal bits As List(Of Boolean), ByVal value As Integer, ByVal length As Integer)
            For i As Integer = length - 1 To 0 Step -1
                bits.Add(((value >> i) And 1) <> 0)
            Next
        End Sub

        ''' <summary>
        ''' The narrowest mode that holds the text, but not narrower than the preferred one.
        ''' </summary>
        Private Function ChooseMode(ByVal text As String) As EncodingModes
            Dim needed As EncodingModes = EncodingModes.Numeric
            For Each c As Char In text
                If c < "0"c OrElse c > "9"c Then
                    If ALPHANUMERIC_SET.IndexOf(c) < 0 Then
                        needed = EncodingModes.Byte
                        Exit For
                    End If
                    needed = EncodingModes.Alphanumeric
                End If
            Next
            If encodingMode > needed Then Return encodingMode
            Return needed
        End Function

        ''' <summary>
        ''' The data bits after the character count; count is the number of characters (bytes in
        ''' byte mode). Byte mode uses ISO 8859-1, or UTF-8 when a character lies beyond it.
        ''' </summary>
        Private Shared Function PayloadBits(ByVal text As String, ByVal mode As EncodingModes, ByRef count As Integer) As List(Of Boolean)
            Dim bits As New List(Of Boolean)
            Select Case mode
                Case EncodingModes.Numeric
                    count = text.Length
                    For i As Integer = 0 To text.Length - 1 Step 3
                        Dim n As Integer = Math.Min(3, text.Length - i)
                        AppendBits(bits, Integer.Parse(text.Substring(i, n)), n * 3 + 1)
                    Next
                Case EncodingModes.Alphanumeric
                    count = text.Length
                    For i As Integer = 0 To text.Length - 1 Step 2
                        If i + 1 < text.Length Then
                            AppendBits(bits, ALPHANUMERIC_SET.IndexOf(text.Chars(i)) * 45 + ALPHANUMERIC_SET.IndexOf(text.Chars(i + 1)), 11)
                        Else
                            AppendBits(bits, ALPHANUMERIC_SET.IndexOf(text.Chars(i)), 6)
                        End If
                    Next
                Case Else
                    Dim latin As Boolean = True
                    For Each c As Char In text
                        If AscW(c) > 255 Then latin = False
                    Next
                    Dim bytes As Byte() = If(latin, Encoding.GetEncoding(28591).GetBytes(text), Encoding.UTF8.GetBytes(text))
                    count = bytes.Length
                    For Each b As Byte In bytes
                        AppendBits(bits, b, 8)
                    Next
            End Select
            Return bits
        End Function

        ''' <summary>
        ''' The versions tried in order: the preferred one and every larger one.
        ''' </summary>
        Private Function CandidateVersions() As List(Of Integer)
            Dim list As New List(Of Integer)
            Dim first As Integer = CInt(version)
            If first = Versions.AUTO Then first = Versions.V01
            For v As Integer = first To Versions.V40
                If v <> Versions.AUTO Then list.Add(v)
            Next
            Return list
        End Function

        ''' <summary>
        ''' Builds the finished symbol, or Nothing when the data fits no allowed version.
        ''' </summary>
        Private Function EncodeSymbol() As Boolean(,)
            Dim text As String = If(UserData, "")
            If applyTilde Then text = ProcessTilde(text)
            Dim mode As EncodingModes = ChooseMode(text)
            Dim count As Integer
            Dim payload As List(Of Boolean) = PayloadBits(text, mode, count)
            Dim level As Integer = CInt(ec)

            For Each ver As Integer In CandidateVersions()
                Dim cBits As Integer = CountBits(mode, ver)
                If cBits = 0 OrElse count >= (1 << cBits) Then Continue For

                Dim micro As Boolean = ver < 0
                Dim rank As Integer = level
                Dim capacity As Integer
                If micro Then
                    ' M1 has error detection only; M2 and M3 go up to M, M4 up to Q.
                    rank = Math.Min(level, {0, 1, 1, 2}(ver + 4))
                    capacity = MICRO_DATA_BITS(ver + 4, rank)
                Else
                    capacity = (TotalCodewords(ver) - ECC_PER_BLOCK(rank, ver) * NUM_BLOCKS(rank, ver)) * 8
                End If

                Dim bits As New List(Of Boolean)
                If micro Then
                    AppendBits(bits, CInt(mode), ver + 4)
                Else
                    AppendBits(bits, {1, 2, 4}(CInt(mode)), 4)
                End If
                AppendBits(bits, count, cBits)
                bits.AddRange(payload)
                If bits.Count > capacity Then Continue For

                ' Terminator (as much as fits), zero bits to the codeword boundary, pad codewords;
                ' the final 4-bit codeword of M1 and M3 is padded with zeros.
                Dim terminator As Integer = If(micro, 2 * (ver + 5) + 1, 4)
                AppendBits(bits, 0, Math.Min(terminator, capacity - bits.Count))
                Do While bits.Count Mod 8 <> 0 AndAlso bits.Count < capacity
                    bits.Add(False)
                Loop
                Dim pad As Integer = &HEC
                Do While bits.Count < capacity
                    If capacity - bits.Count >= 8 Then
                        AppendBits(bits, pad, 8)
                        pad = pad Xor &HEC Xor &H11
                    Else
                        bits.Add(False)
                    End If
                Loop

                ' Data codewords; a final 4-bit codeword sits in the high half of its byte.
                Dim data As Byte() = New Byte((capacity + 7) \ 8 - 1) {}
                For i As Integer = 0 To capacity - 1
                    If bits(i) Then data(i >> 3) = CByte(data(i >> 3) Or (&H80 >> (i And 7)))
                Next

                Dim stream As New List(Of Boolean)
                If micro Then
                    Dim ecc As Byte() = ReedSolomon(data, MICRO_ECC(ver + 4, rank))
                    For i As Integer = 0 To capacity - 1
                        stream.Add(bits(i))
                    Next
                    For Each b As Byte In ecc
                        AppendBits(stream, b, 8)
                    Next
                    Return BuildMicroMatrix(ver + 5, MICRO_SYMBOL_NUMBER(ver + 4, rank), stream)
                End If
                For Each b As Byte In InterleaveBlocks(data, ver, rank)
                    AppendBits(stream, b, 8)
                Next
                Return BuildMatrix(ver, rank, stream)
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Modules left for data and error correction in QR version ver, divided by 8.
        ''' </summary>
        Private Shared Function TotalCodewords(ByVal ver As Integer) As Integer
            Dim result As Integer = (16 * ver + 128) * ver + 64
            If ver >= 2 Then
                Dim numAlign As Integer = ver \ 7 + 2
                result -= (25 * numAlign - 10) * numAlign - 55
                If ver >= 7 Then result -= 36
            End If
            Return result \ 8
        End Function

        ''' <summary>
        ''' Splits the data into the version's blocks (short blocks first), adds each block's
        ''' error correction and interleaves data codewords, then error correction codewords.
        ''' </summary>
        Private Shared Function InterleaveBlocks(ByVal data As Byte(), ByVal ver As Integer, ByVal rank As Integer) As List(Of Byte)
            Dim numBlocks As Integer = NUM_BLOCKS(rank, ver)
            Dim eccLen As Integer = ECC_PER_BLOCK(rank, ver)
            Dim total As Integer = TotalCodewords(ver)
            Dim numShort As Integer = numBlocks - total Mod numBlocks
            Dim shortData As Integer = total \ numBlocks - eccLen

            Dim blocks As New List(Of Byte())
            Dim eccs As New List(Of Byte())
            Dim offset As Integer = 0
            For b As Integer = 0 To numBlocks - 1
                Dim len As Integer = shortData + If(b < numShort, 0, 1)
                Dim block As Byte() = New Byte(len - 1) {}
                Array.Copy(data, offset, block, 0, len)
                offset += len
                blocks.Add(block)
                eccs.Add(ReedSolomon(block, eccLen))
            Next

            Dim result As New List(Of Byte)
            For i As Integer = 0 To shortData
                For Each block As Byte() In blocks
                    If i < block.Length Then result.Add(block(i))
                Next
            Next
            For i As Integer = 0 To eccLen - 1
                For Each e As Byte() In eccs
                    result.Add(e(i))
                Next
            Next
            Return result
        End Function

        Private Shared Function GfMultiply(ByVal x As Integer, ByVal y As Integer) As Integer
            Dim z As Integer = 0
            For i As Integer = 7 To 0 Step -1
                z = (z << 1) Xor ((z >> 7) * &H11D)
                If ((y >> i) And 1) <> 0 Then z = z Xor x
            Next
            Return z
        End Function

        ''' <summary>
        ''' Reed-Solomon error correction codewords over GF(256), polynomial x^8+x^4+x^3+x^2+1,
        ''' generator roots 2^0 to 2^(degree-1).
        ''' </summary>
        Private Shared Function ReedSolomon(ByVal data As Byte(), ByVal degree As Integer) As Byte()
            Dim divisor As Integer() = New Integer(degree - 1) {}
            divisor(degree - 1) = 1
            Dim root As Integer = 1
            For i As Integer = 0 To degree - 1
                For j As Integer = 0 To degree - 1
                    divisor(j) = GfMultiply(divisor(j), root)
                    If j + 1 < degree Then divisor(j) = divisor(j) Xor divisor(j + 1)
                Next
                root = GfMultiply(root, 2)
            Next

            Dim remainder As Integer() = New Integer(degree - 1) {}
            For Each b As Byte In data
                Dim factor As Integer = b Xor remainder(0)
                Array.Copy(remainder, 1, remainder, 0, degree - 1)
                remainder(degree - 1) = 0
                For j As Integer = 0 To degree - 1
                    remainder(j) = remainder(j) Xor GfMultiply(divisor(j), factor)
                Next
            Next
            Dim result As Byte() = New Byte(degree - 1) {}
            For j As Integer = 0 To degree - 1
                result(j) = CByte(remainder(j))
            Next
            Return result
        End Function
#End Region

#Region " Symbol building "
        ''' <summary>
        ''' BCH code of a 5-bit value with the 10 check bits of generator 10100110111.
        ''' </summary>
        Private Shared Function FormatBch(ByVal data As Integer) As Integer
            Dim remainder As Integer = data
            For i As Integer = 0 To 9
                remainder = (remainder << 1) Xor ((remainder >> 9) * &H537)
            Next
            Return (data << 10) Or (remainder And &H3FF)
        End Function

        Private Shared Sub SetFunction(ByVal modules As Boolean(,), ByVal isFunction As Boolean(,), ByVal x As Integer, ByVal y As Integer, ByVal dark As Boolean)
            modules(x, y) = dark
            isFunction(x, y) = True
        End Sub

        ''' <summary>
        ''' Finder pattern centred on (cx, cy) with its light separator, clipped to the symbol.
        ''' </summary>
        Private Shared Sub DrawFinder(ByVal modules As Boolean(,), ByVal isFunction As Boolean(,), ByVal cx As Integer, ByVal cy As Integer)
            Dim size As Integer = modules.GetLength(0)
            For dy As Integer = -4 To 4
                For dx As Integer = -4 To 4
                    Dim x As Integer = cx + dx, y As Integer = cy + dy
                    If x >= 0 AndAlso x < size AndAlso y >= 0 AndAlso y < size Then
                        Dim dist As Integer = Math.Max(Math.Abs(dx), Math.Abs(dy))
                        SetFunction(modules, isFunction, x, y, dist <> 2 AndAlso dist <> 4)
                    End If
                Next
            Next
        End Sub

        ''' <summary>
        ''' Places the bit stream in two-module columns from the bottom right corner, upwards and
        ''' downwards in turn, skipping function modules (and, in QR, the timing column 6).
        ''' </summary>
        Private Shared Sub PlaceData(ByVal modules As Boolean(,), ByVal isFunction As Boolean(,), ByVal stream As List(Of Boolean), ByVal skipColumn6 As Boolean)
            Dim size As Integer = modules.GetLength(0)
            Dim i As Integer = 0
            Dim upward As Boolean = True
            Dim right As Integer = size - 1
            Do While right >= 1
                If skipColumn6 AndAlso right = 6 Then right = 5
                For vert As Integer = 0 To size - 1
                    Dim y As Integer = If(upward, size - 1 - vert, vert)
                    For j As Integer = 0 To 1
                        Dim x As Integer = right - j
                        If Not isFunction(x, y) AndAlso i < stream.Count Then
                            modules(x, y) = stream(i)
                            i += 1
                        End If
                    Next
                Next
                upward = Not upward
                right -= 2
            Loop
        End Sub

        ''' <summary>
        ''' Data mask condition of QR mask pattern 0 to 7 at column x, row y.
        ''' </summary>
        Private Shared Function MaskBit(ByVal mask As Integer, ByVal x As Integer, ByVal y As Integer) As Boolean
            Select Case mask
                Case 0 : Return (x + y) Mod 2 = 0
                Case 1 : Return y Mod 2 = 0
                Case 2 : Return x Mod 3 = 0
                Case 3 : Return (x + y) Mod 3 = 0
                Case 4 : Return (x \ 3 + y \ 2) Mod 2 = 0
                Case 5 : Return (x * y) Mod 2 + (x * y) Mod 3 = 0
                Case 6 : Return ((x * y) Mod 2 + (x * y) Mod 3) Mod 2 = 0
                Case Else : Return ((x + y) Mod 2 + (x * y) Mod 3) Mod 2 = 0
            End Select
        End Function

        Private Shared Function ApplyMask(ByVal modules As Boolean(,), ByVal isFunction As Boolean(,), ByVal mask As Integer) As Boolean(,)
            Dim size As Integer = modules.GetLength(0)
            Dim result As Boolean(,) = CType(modules.Clone(), Boolean(,))
            For x As Integer = 0 To size - 1
                For y As Integer = 0 To size - 1
                    If Not isFunction(x, y) AndAlso MaskBit(mask, x, y) Then result(x, y) = Not result(x, y)
                Next
            Next
            Return result
        End Function

        Private Shared Sub DrawFormatBits(ByVal modules As Boolean(,), ByVal isFunction As Boolean(,), ByVal rank As Integer, ByVal mask As Integer)
            Dim size As Integer = modules.GetLength(0)
            Dim bits As Integer = FormatBch((EC_FORMAT_BITS(rank) << 3) Or mask) Xor &H5412
            For i As Integer = 0 To 14
                Dim dark As Boolean = ((bits >> i) And 1) <> 0
                ' First copy around the top left finder, second split between the other two.
                If i < 6 Then
                    SetFunction(modules, isFunction, 8, i, dark)
                ElseIf i < 8 Then
                    SetFunction(modules, isFunction, 8, i + 1, dark)
                ElseIf i = 8 Then
                    SetFunction(modules, isFunction, 7, 8, dark)
                Else
                    SetFunction(modules, isFunction, 14 - i, 8, dark)
                End If
                If i < 8 Then
                    SetFunction(modules, isFunction, size - 1 - i, 8, dark)
                Else
                    SetFunction(modules, isFunction, 8, size - 15 + i, dark)
                End If
            Next
            SetFunction(modules, isFunction, 8, size - 8, True)
        End Sub

        ''' <summary>
        ''' Penalty of ISO/IEC 18004 7.8.3: runs of five or more, 2x2 blocks, finder-like
        ''' 1:1:3:1:1 patterns beside four light modules, and the dark share off 50 %.
        ''' </summary>
        Private Shared Function Penalty(ByVal modules As Boolean(,)) As Integer
            Dim size As Integer = modules.GetLength(0)
            Dim score As Integer = 0
            Dim dark As Integer = 0
            For pass As Integer = 0 To 1
                For a As Integer = 0 To size - 1
                    Dim run As Integer = 0
                    Dim last As Boolean = False
                    Dim line As Boolean() = New Boolean(size - 1) {}
                    For b As Integer = 0 To size - 1
                        line(b) = If(pass = 0, modules(b, a), modules(a, b))
                        If pass = 0 AndAlso line(b) Then dark += 1
                        If b > 0 AndAlso line(b) = last Then
                            run += 1
                        Else
                            If run >= 5 Then score += run - 2
                            run = 1
                            last = line(b)
                        End If
                    Next
                    If run >= 5 Then score += run - 2
                    For b As Integer = 0 To size - 7
                        If line(b) AndAlso Not line(b + 1) AndAlso line(b + 2) AndAlso line(b + 3) AndAlso line(b + 4) _
                            AndAlso Not line(b + 5) AndAlso line(b + 6) Then
                            If LightRun(line, b - 4, b - 1) OrElse LightRun(line, b + 7, b + 10) Then score += 40
                        End If
                    Next
                Next
            Next
            For x As Integer = 0 To size - 2
                For y As Integer = 0 To size - 2
                    Dim c As Boolean = modules(x, y)
                    If c = modules(x + 1, y) AndAlso c = modules(x, y + 1) AndAlso c = modules(x + 1, y + 1) Then score += 3
                Next
            Next
            score += CInt(Math.Floor(Math.Abs(dark * 100.0 / (size * size) - 50) / 5)) * 10
            Return score
        End Function

        ''' <summary>
        ''' True when line(from) to line(upTo) are light; beyond the symbol counts as light.
        ''' </summary>
        Private Shared Function LightRun(ByVal line As Boolean(), ByVal from As Integer, ByVal upTo As Integer) As Boolean
            For i As Integer = from To upTo
                If i >= 0 AndAlso i < line.Length AndAlso line(i) Then Return False
            Next
            Return True
        End Function

        Private Function BuildMatrix(ByVal ver As Integer, ByVal rank As Integer, ByVal stream As List(Of Boolean)) As Boolean(,)
            Dim size As Integer = ver * 4 + 17
            Dim modules As Boolean(,) = New Boolean(size - 1, size - 1) {}
            Dim isFunction As Boolean(,) = New Boolean(size - 1, size - 1) {}

            For i As Integer = 0 To size - 1
                SetFunction(modules, isFunction, 6, i, i Mod 2 = 0)
                SetFunction(modules, isFunction, i, 6, i Mod 2 = 0)
            Next
            DrawFinder(modules, isFunction, 3, 3)
            DrawFinder(modules, isFunction, size - 4, 3)
            DrawFinder(modules, isFunction, 3, size - 4)

            If ver >= 2 Then
                ' Alignment pattern centres: 6, then evenly spaced up to size - 7.
                Dim numAlign As Integer = ver \ 7 + 2
                Dim stepSize As Integer = If(ver = 32, 26, ((ver * 4 + numAlign * 2 + 1) \ (numAlign * 2 - 2)) * 2)
                Dim positions As Integer() = New Integer(numAlign - 1) {}
                positions(0) = 6
                For k As Integer = 1 To numAlign - 1
                    positions(k) = size - 7 - (numAlign - 1 - k) * stepSize
                Next
                For Each cx As Integer In positions
                    For Each cy As Integer In positions
                        If (cx = 6 AndAlso cy = 6) OrElse (cx = 6 AndAlso cy = size - 7) OrElse (cx = size - 7 AndAlso cy = 6) Then Continue For
                        For dy As Integer = -2 To 2
                            For dx As Integer = -2 To 2
                                SetFunction(modules, isFunction, cx + dx, cy + dy, Math.Max(Math.Abs(dx), Math.Abs(dy)) <> 1)
                            Next
                        Next
                    Next
                Next
            End If

            DrawFormatBits(modules, isFunction, rank, 0)
            If ver >= 7 Then
                Dim remainder As Integer = ver
                For i As Integer = 0 To 11
                    remainder = (remainder << 1) Xor ((remainder >> 11) * &H1F25)
                Next
                Dim bits As Integer = (ver << 12) Or (remainder And &HFFF)
                For i As Integer = 0 To 17
                    Dim dark As Boolean = ((bits >> i) And 1) <> 0
                    SetFunction(modules, isFunction, size - 11 + i Mod 3, i \ 3, dark)
                    SetFunction(modules, isFunction, i \ 3, size - 11 + i Mod 3, dark)
                Next
            End If

            PlaceData(modules, isFunction, stream, True)

            Dim best As Boolean(,) = Nothing
            Dim bestScore As Integer = Integer.MaxValue
            For mask As Integer = 0 To If(applyBestMask, 7, 0)
                Dim candidate As Boolean(,) = ApplyMask(modules, isFunction, mask)
                DrawFormatBits(candidate, isFunction, rank, mask)
                Dim score As Integer = If(applyBestMask, Penalty(candidate), 0)
                If score < bestScore Then
                    bestScore = score
                    best = candidate
                End If
            Next
            Return best
        End Function

        ''' <summary>
        ''' Micro QR symbol m (1 to 4): one finder, timing along row 0 and column 0, format
        ''' information beside the finder, and of the four masks the one whose right and bottom
        ''' edges are darkest (ISO/IEC 18004 7.8.3.2).
        ''' </summary>
        Private Function BuildMicroMatrix(ByVal m As Integer, ByVal symbolNumber As Integer, ByVal stream As List(Of Boolean)) As Boolean(,)
            Dim size As Integer = m * 2 + 9
            Dim modules As Boolean(,) = New Boolean(size - 1, size - 1) {}
            Dim isFunction As Boolean(,) = New Boolean(size - 1, size - 1) {}

            DrawFinder(modules, isFunction, 3, 3)
            For i As Integer = 8 To size - 1
                SetFunction(modules, isFunction, i, 0, i Mod 2 = 0)
                SetFunction(modules, isFunction, 0, i, i Mod 2 = 0)
            Next
            For i As Integer = 1 To 8
                SetFunction(modules, isFunction, i, 8, False)
                SetFunction(modules, isFunction, 8, i, False)
            Next

            PlaceData(modules, isFunction, stream, False)

            ' Micro QR masks 0 to 3 are QR masks 1, 4, 6 and 7.
            Dim qrMasks As Integer() = {1, 4, 6, 7}
            Dim best As Boolean(,) = Nothing
            Dim bestScore As Integer = -1
            For mask As Integer = 0 To If(applyBestMask, 3, 0)
                Dim candidate As Boolean(,) = ApplyMask(modules, isFunction, qrMasks(mask))
                Dim bits As Integer = FormatBch((symbolNumber << 2) Or mask) Xor &H4445
                For i As Integer = 0 To 14
                    Dim dark As Boolean = ((bits >> (14 - i)) And 1) <> 0
                    If i < 8 Then
                        candidate(i + 1, 8) = dark
                    Else
                        candidate(8, 15 - i) = dark
                    End If
                Next
                Dim sum1 As Integer = 0, sum2 As Integer = 0
                For i As Integer = 1 To size - 1
                    If candidate(size - 1, i) Then sum1 += 1
                    If candidate(i, size - 1) Then sum2 += 1
                Next
                Dim score As Integer = If(sum1 <= sum2, sum1 * 16 + sum2, sum2 * 16 + sum1)
                If score > bestScore Then
                    bestScore = score
                    best = candidate
                End If
            Next
            Return best
        End Function
#End Region

    End Class
End Namespace
