Imports System.Text

Namespace Windows.Forms.LinearBarCode

''' <summary>
''' Turns UserData into what the painters of CalculateSizePaint draw. EncodedData holds the symbol's
''' characters in order (start, data, check characters, stop), each a key of the table its painter
''' looks up; HRText holds the human readable text. Data a symbology cannot take leaves both empty
''' and puts its description in DataErrors, which is drawn in place of the bars. The tables are the
''' published ones of each symbology, in the forms the painters read: n and w for narrow and wide
''' elements, 1 to 4 for widths in modules, 1 and 0 for the tall and short bars of Postnet and
''' Planet.
''' </summary>
Public Class LinearEncoder
    Inherits System.Windows.Forms.UserControl

#Region " settings "

    ''' <summary>
    ''' Code 128 unless set otherwise, as SymbologyID describes.
    ''' </summary>
    Friend symbology As Symbologies = Symbologies.Code128
    Friend UserData As String = ""
    ''' <summary>
    ''' Adds the optional check character of Codabar, Code 11, Code 39, the 2 of 5 codes and MSI.
    ''' The check characters a symbology cannot go without (Code 93, Code 128, EAN/UPC, Postnet,
    ''' Planet, Telepen, Intelligent Mail) are always added.
    ''' </summary>
    Friend checkCharacter As Boolean = False
    ''' <summary>
    ''' Shows an optional check character in HRText. EAN/UPC text always carries its check digit.
    ''' </summary>
    Friend inCheckCharacterInText As Boolean = True
    ''' <summary>
    ''' Code 128 Auto only: ~ddd in the data stands for the character with code ddd (000 to 255),
    ''' so ~029 is GS and ~202 is FNC1.
    ''' </summary>
    Friend applyTilde As Boolean = False
    Friend Code128CharacterSet As Code128CharacterSets = Code128CharacterSets.Auto
    ''' <summary>
    ''' "0" or "1", or "AUTO" to take the number system from the first digit of the data.
    ''' </summary>
    Friend inUPCESystem As String = "0"
    ''' <summary>
    ''' Codabar start and stop, A to D; data that starts and ends with A to D brings its own.
    ''' </summary>
    Friend inCODABARStartChar As String = "A"
    Friend inCODABARStopChar As String = "B"

#End Region

#Region " results of EncodeDataForBarcoding "

    Friend EncodedData As New StringBuilder
    Friend HRText As New StringBuilder
    Friend DataErrors As New SymbologyDataErrors
    ''' <summary>
    ''' The 2 or 5 digit EAN/UPC add-on, written after the main digits with a + or a space
    ''' ("012345678905+12"); the matching flag tells which one is there.
    ''' </summary>
    Friend UPCEANSupplement As String = ""
    Friend blnUPCEANSupplement2 As Boolean
    Friend blnUPCEANSupplement5 As Boolean

#End Region

    Public Sub New()
        MyBase.New()
        DataErrors.Clear()
    End Sub

#Region " tables "

    ''' <summary>
    ''' Element colours of one character for the painters: Code 39 has 5 bars and 4 spaces; Code 93
    ''' and Code 128 3 bars and 3 spaces; Code 11 and Codabar one more space for the gap between
    ''' characters.
    ''' </summary>
    Friend Const CODE39_BAR_PATTERN As String = "bwbwbwbwb"
    Friend Const CODE93_BAR_PATTERN As String = "bwbwbw"
    Friend Const CODE128_BAR_PATTERN As String = "bwbwbw"
    Friend Const CODE11_BAR_PATTERN As String = "bwbwbw"
    Friend Const CODABAR_BAR_PATTERN As String = "bwbwbwbw"

    ''' <summary>
    ''' Telepen start ("_") and stop ("z"), narrow 1 and wide 3 modules.
    ''' </summary>
    Friend Const TELEPEN_START As String = "nnnnnnnnnnww"
    Friend Const TELEPEN_STOP As String = "wwnnnnnnnnnn"

    ''' <summary>
    ''' Builds a table of {key, pattern} rows from key, pattern, key, pattern...
    ''' </summary>
    Private Shared Function Pairs(ByVal ParamArray items As String()) As String()()
        Dim rows(items.Length \ 2 - 1)() As String
        For i As Integer = 0 To rows.Length - 1
            rows(i) = New String() {items(2 * i), items(2 * i + 1)}
        Next
        Return rows
    End Function

    ' Keys in the order of the symbology's character values, so a key's row number is its value.
    Friend Shared ReadOnly set39 As String()() = Pairs( _
        "0", "nnnwwnwnn", "1", "wnnwnnnnw", "2", "nnwwnnnnw", "3", "wnwwnnnnn", "4", "nnnwwnnnw", "5", "wnnwwnnnn", _
        "6", "nnwwwnnnn", "7", "nnnwnnwnw", "8", "wnnwnnwnn", "9", "nnwwnnwnn", "A", "wnnnnwnnw", "B", "nnwnnwnnw", _
        "C", "wnwnnwnnn", "D", "nnnnwwnnw", "E", "wnnnwwnnn", "F", "nnwnwwnnn", "G", "nnnnnwwnw", "H", "wnnnnwwnn", _
        "I", "nnwnnwwnn", "J", "nnnnwwwnn", "K", "wnnnnnnww", "L", "nnwnnnnww", "M", "wnwnnnnwn", "N", "nnnnwnnww", _
        "O", "wnnnwnnwn", "P", "nnwnwnnwn", "Q", "nnnnnnwww", "R", "wnnnnnwwn", "S", "nnwnnnwwn", "T", "nnnnwnwwn", _
        "U", "wwnnnnnnw", "V", "nwwnnnnnw", "W", "wwwnnnnnn", "X", "nwnnwnnnw", "Y", "wwnnwnnnn", "Z", "nwwnwnnnn", _
        "-", "nwnnnnwnw", ".", "wwnnnnwnn", " ", "nwwnnnwnn", "$", "nwnwnwnnn", "/", "nwnwnnnwn", "+", "nwnnnwnwn", _
        "%", "nnnwnwnwn", "*", "nwnnwnwnn")
    Friend Shared ReadOnly set93 As String()() = Pairs( _
        "0", "131112", "1", "111213", "2", "111312", "3", "111411", "4", "121113", "5", "121212", _
        "6", "121311", "7", "111114", "8", "131211", "9", "141111", "A", "211113", "B", "211212", _
        "C", "211311", "D", "221112", "E", "221211", "F", "231111", "G", "112113", "H", "112212", _
        "I", "112311", "J", "122112", "K", "132111", "L", "111123", "M", "111222", "N", "111321", _
        "O", "121122", "P", "131121", "Q", "212112", "R", "212211", "S", "211122", "T", "211221", _
        "U", "221121", "V", "222111", "W", "112122", "X", "112221", "Y", "122121", "Z", "123111", _
        "-", "121131", ".", "311112", " ", "311211", "$", "321111", "/", "112131", "+", "113121", _
        "%", "211131", "_1", "121221", "_2", "312111", "_3", "311121", "_4", "122211")
    Friend Shared ReadOnly set11 As String()() = Pairs( _
        "0", "nnnnw", "1", "wnnnw", "2", "nwnnw", "3", "wwnnn", "4", "nnwnw", "5", "wnwnn", _
        "6", "nwwnn", "7", "nnnww", "8", "wnnwn", "9", "wnnnn", "-", "nnwnn")
    Friend Shared ReadOnly set25 As String()() = Pairs( _
        "0", "nnwwn", "1", "wnnnw", "2", "nwnnw", "3", "wwnnn", "4", "nnwnw", "5", "wnwnn", _
        "6", "nwwnn", "7", "nnnww", "8", "wnnwn", "9", "nwnwn")
    Friend Shared ReadOnly setCODABAR As String()() = Pairs( _
        "0", "nnnnnww", "1", "nnnnwwn", "2", "nnnwnnw", "3", "wwnnnnn", "4", "nnwnnwn", "5", "wnnnnwn", _
        "6", "nwnnnnw", "7", "nwnnwnn", "8", "nwwnnnn", "9", "wnnwnnn", "-", "nnnwwnn", "$", "nnwwnnn", _
        ":", "wnnnwnw", "/", "wnwnnnw", ".", "wnwnwnn", "+", "nnwnwnw", "A", "nnwwnwn", "B", "nwnwnnw", _
        "C", "nnnwnww", "D", "nnnwwwn")
    Friend Shared ReadOnly setMSI As String()() = Pairs( _
        "0", "nwnwnwnw", "1", "nwnwnwwn", "2", "nwnwwnnw", "3", "nwnwwnwn", "4", "nwwnnwnw", "5", "nwwnnwwn", _
        "6", "nwwnwnnw", "7", "nwwnwnwn", "8", "wnnwnwnw", "9", "wnnwnwwn")
    Friend Shared ReadOnly setPOSTNET As String()() = Pairs( _
        "0", "11000", "1", "00011", "2", "00101", "3", "00110", "4", "01001", "5", "01010", _
        "6", "01100", "7", "10001", "8", "10010", "9", "10100")
    Friend Shared ReadOnly setPLANET As String()() = Pairs( _
        "0", "00111", "1", "11100", "2", "11010", "3", "11001", "4", "10110", "5", "10101", _
        "6", "10011", "7", "01110", "8", "01101", "9", "01011")
    Friend Shared ReadOnly setEANLeftA As String()() = Pairs( _
        "0", "3211", "1", "2221", "2", "2122", "3", "1411", "4", "1132", "5", "1231", _
        "6", "1114", "7", "1312", "8", "1213", "9", "3112")
    Friend Shared ReadOnly setEANLeftB As String()() = Pairs( _
        "0", "1123", "1", "1222", "2", "2212", "3", "1141", "4", "2311", "5", "1321", _
        "6", "4111", "7", "2131", "8", "3121", "9", "2113")
    Friend Shared ReadOnly setEANRight As String()() = Pairs( _
        "0", "3211", "1", "2221", "2", "2122", "3", "1411", "4", "1132", "5", "1231", _
        "6", "1114", "7", "1312", "8", "1213", "9", "3112")
    Friend Shared ReadOnly setUPCALeft As String()() = Pairs( _
        "0", "3211", "1", "2221", "2", "2122", "3", "1411", "4", "1132", "5", "1231", _
        "6", "1114", "7", "1312", "8", "1213", "9", "3112")
    Friend Shared ReadOnly setUPCARight As String()() = Pairs( _
        "0", "3211", "1", "2221", "2", "2122", "3", "1411", "4", "1132", "5", "1231", _
        "6", "1114", "7", "1312", "8", "1213", "9", "3112")
    Friend Shared ReadOnly setUPCEOdd As String()() = Pairs( _
        "0", "3211", "1", "2221", "2", "2122", "3", "1411", "4", "1132", "5", "1231", _
        "6", "1114", "7", "1312", "8", "1213", "9", "3112")
    Friend Shared ReadOnly setUPCEEven As String()() = Pairs( _
        "0", "1123", "1", "1222", "2", "2212", "3", "1141", "4", "2311", "5", "1321", _
        "6", "4111", "7", "2131", "8", "3121", "9", "2113")
    Friend Shared ReadOnly set128 As String() = { _
        "212222", "222122", "222221", "121223", "121322", "131222", "122213", "122312", "132212", "221213", _
        "221312", "231212", "112232", "122132", "122231", "113222", "123122", "123221", "223211", "221132", _
        "221231", "213212", "223112", "312131", "311222", "321122", "321221", "312212", "322112", "322211", _
        "212123", "212321", "232121", "111323", "131123", "131321", "112313", "132113", "132311", "211313", _
        "231113", "231311", "112133", "112331", "132131", "113123", "113321", "133121", "313121", "211331", _
        "231131", "213113", "213311", "213131", "311123", "311321", "331121", "312113", "312311", "332111", _
        "314111", "221411", "431111", "111224", "111422", "121124", "121421", "141122", "141221", "112214", _
        "112412", "122114", "122411", "142112", "142211", "241211", "221114", "413111", "241112", "134111", _
        "111242", "121142", "121241", "114212", "124112", "124211", "411212", "421112", "421211", "212141", _
        "214121", "412121", "111143", "111341", "131141", "114113", "114311", "411113", "411311", "113141", _
        "114131", "311141", "411131", "211412", "211214", "211232", "2331112"}
    Friend Shared ReadOnly setTELEPEN As String() = { _
        "wnwnwnwn", "nnwnwnwnnn", "wwwnwnnn", "nnnnwnwnwn", "wnnnwnwnnn", "nnwwwnwn", "nwnwwnwn", "nnnnnnwnwnnn", _
        "wnwwwnnn", "nnwnnnwnwn", "wwnnwnwn", "nnnnwwwnnn", "wnnnnnwnwn", "nnnwnwwnnn", "nwnnnwwnnn", "nnnnnnnnwnwn", _
        "wnwnnnwnnn", "nnwnwwwn", "wwwwwn", "nnnnwnnnwnnn", "wnnnwwwn", "nnwwnnwnnn", "nwnwnnwnnn", "nnnnnnwwwn", _
        "wnnwnwwn", "nnwnnnnnwnnn", "wwnnnnwnnn", "nnnnnwnwwn", "wnnnnnnnwnnn", "nnnwnnnwwn", "nwnnnnnwwn", "nnnnnnnnnnwnnn", _
        "wnwnwwnn", "nnwnwnnnwn", "wwwnnnwn", "nnnnwnwwnn", "wnnnwnnnwn", "nnwwwwnn", "nwnwwwnn", "nnnnnnwnnnwn", _
        "wnwwnnwn", "nnwnnnwwnn", "wwnnwwnn", "nnnnwwnnwn", "wnnnnnwwnn", "nnnwnwnnwn", "nwnnnwnnwn", "nnnnnnnnwwnn", _
        "wnwnnnnnwn", "nnwnnwnwnn", "wwnwnwnn", "nnnnwnnnnnwn", "wnnnnwnwnn", "nnwwnnnnwn", "nwnwnnnnwn", "nnnnnnnwnwnn", _
        "wnnwnnnwnn", "nnwnnnnnnnwn", "wwnnnnnnwn", "nnnnnwnnnwnn", "wnnnnnnnnnwn", "nnnwnnnnnwnn", "nwnnnnnnnwnn", "nnnnnnnnnnnnwn", _
        "wnwnwnnnnn", "nnwnwnww", "wwwnww", "nnnnwnwnnnnn", "wnnnwnww", "nnwwwnnnnn", "nwnwwnnnnn", "nnnnnnwnww", _
        "wnwwww", "nnwnnnwnnnnn", "wwnnwnnnnn", "nnnnwwww", "wnnnnnwnnnnn", "nnnwnwww", "nwnnnwww", "nnnnnnnnwnnnnn", _
        "wnwnnnww", "nnwnwwnnnn", "wwwwnnnn", "nnnnwnnnww", "wnnnwwnnnn", "nnwwnnww", "nwnwnnww", "nnnnnnwwnnnn", _
        "wnnwnwnnnn", "nnwnnnnnww", "wwnnnnww", "nnnnnwnwnnnn", "wnnnnnnnww", "nnnwnnnwnnnn", "nwnnnnnwnnnn", "nnnnnnnnnnww", _
        "wnwnnwnw", "nnwnwnnnnnnn", "wwwnnnnnnn", "nnnnwnnwnw", "wnnnwnnnnnnn", "nnwwnwnw", "nwnwnwnw", "nnnnnnwnnnnnnn", _
        "wnwwnnnnnn", "nnwnnnnwnw", "wwnnnwnw", "nnnnwwnnnnnn", "wnnnnnnwnw", "nnnwnwnnnnnn", "nwnnnwnnnnnn", "nnnnnnnnnwnw", _
        "wnwnnnnnnnnn", "nnwnnwnnnw", "wwnwnnnw", "nnnnwnnnnnnnnn", "wnnnnwnnnw", "nnwwnnnnnnnn", "nwnwnnnnnnnn", "nnnnnnnwnnnw", _
        "wnnwnnnnnw", "nnwnnnnnnnnnnn", "wwnnnnnnnnnn", "nnnnnwnnnnnw", "wnnnnnnnnnnnnn", "nnnwnnnnnnnw", "nwnnnnnnnnnw", "nnnnnnnnnnnnnnnn"}

    ''' <summary>
    ''' Code 128 character sets by value 0 to 106. Set A: space to _ then NUL to US; set B: space
    ''' to DEL; set C: the digit pairs 00 to 99. Values 96 to 106 (FNC3, FNC2, Shift, Code C, Code B,
    ''' Code A, FNC1, Start A, Start B, Start C, Stop) are the characters 196 to 206 in every set;
    ''' PaintCode128New draws 203 to 206 itself. set128 holds the widths of each value.
    ''' </summary>
    Friend Shared ReadOnly set128A As String() = Code128Set(0)
    Friend Shared ReadOnly set128B As String() = Code128Set(1)
    Friend Shared ReadOnly set128C As String() = Code128Set(2)

    Private Shared Function Code128Set(ByVal which As Integer) As String()
        Dim chars(106) As String
        For v As Integer = 0 To 106
            If v >= 96 AndAlso (which <> 2 OrElse v >= 100) Then
                chars(v) = ChrW(v + 100)
            ElseIf which = 0 Then
                chars(v) = ChrW(If(v < 64, v + 32, v - 64))
            ElseIf which = 1 Then
                chars(v) = ChrW(v + 32)
            Else
                chars(v) = v.ToString("00")
            End If
        Next
        Return chars
    End Function

    ''' <summary>
    ''' EAN-13: the first digit sets whether digits 2 to 6 come from table A or B (digit 1 is always
    ''' A).
    ''' </summary>
    Friend Shared ReadOnly setEANCode As String() = {"AAAAA", "ABABB", "ABBAB", "ABBBA", "BAABB", "BBAAB", "BBBAA", "BABAB", "BABBA", "BBABA"}
    ''' <summary>
    ''' UPC-E: the check digit sets the odd (O) or even (E) table of each of the six digits.
    ''' </summary>
    Friend Shared ReadOnly UPCESystem0 As String() = {"EEEOOO", "EEOEOO", "EEOOEO", "EEOOOE", "EOEEOO", "EOOEEO", "EOOOEE", "EOEOEO", "EOEOOE", "EOOEOE"}
    Friend Shared ReadOnly UPCESystem1 As String() = {"OOOEEE", "OOEOEE", "OOEEOE", "OOEEEO", "OEOOEE", "OEEOOE", "OEEEOO", "OEOEOE", "OEOEEO", "OEEOEO"}
    ''' <summary>
    ''' 5-digit add-on: its checksum digit sets the table of each digit.
    ''' </summary>
    Friend Shared ReadOnly fiveSuplement As String() = {"EEOOO", "EOEOO", "EOOEO", "EOOOE", "OEEOO", "OOEEO", "OOOEE", "OEOEO", "OEOOE", "OOEOE"}

    ''' <summary>
    ''' Intelligent Mail bar to character map (USPS-B-3200), four numbers a bar: the descender's
    ''' character (0 = A to 9 = J) and bit, then the ascender's character and bit.
    ''' </summary>
    Friend Shared ReadOnly IMB_BAR_MAP As Integer() = { _
        7, 2, 4, 3, 1, 10, 0, 0, 9, 12, 2, 8, 5, 5, 6, 11, 8, 9, 3, 1, _
        0, 1, 5, 12, 2, 5, 1, 8, 4, 4, 9, 11, 6, 3, 8, 10, 3, 9, 7, 6, _
        5, 11, 1, 4, 8, 5, 2, 12, 9, 10, 0, 2, 7, 1, 6, 7, 3, 6, 4, 9, _
        0, 3, 8, 6, 6, 4, 2, 7, 1, 1, 9, 9, 7, 10, 5, 2, 4, 0, 3, 8, _
        6, 2, 0, 4, 8, 11, 1, 0, 9, 8, 3, 12, 2, 6, 7, 7, 5, 1, 4, 10, _
        1, 12, 6, 9, 7, 3, 8, 0, 5, 8, 9, 7, 4, 6, 2, 10, 3, 4, 0, 5, _
        8, 4, 5, 7, 7, 11, 1, 9, 6, 0, 9, 6, 0, 6, 4, 8, 2, 1, 3, 2, _
        5, 9, 8, 12, 4, 11, 6, 1, 9, 5, 7, 4, 3, 3, 1, 2, 0, 7, 2, 0, _
        1, 3, 4, 1, 6, 10, 3, 5, 8, 7, 9, 4, 2, 11, 5, 6, 0, 8, 7, 12, _
        4, 2, 8, 1, 5, 10, 3, 0, 9, 3, 0, 9, 6, 5, 2, 4, 7, 8, 1, 7, _
        5, 0, 4, 5, 2, 3, 0, 10, 6, 12, 9, 2, 3, 11, 1, 6, 8, 8, 7, 9, _
        5, 4, 0, 11, 1, 5, 2, 2, 9, 1, 4, 12, 8, 3, 6, 6, 7, 0, 3, 7, _
        4, 7, 7, 5, 0, 12, 1, 11, 2, 9, 9, 0, 6, 8, 5, 3, 3, 10, 8, 2}

    ''' <summary>
    ''' The 5 of 13 (1287) and 2 of 13 (78) character tables of Intelligent Mail, built as the
    ''' specification builds them: each value and its bit reverse side by side, palindromes from the
    ''' end.
    ''' </summary>
    Private Shared ReadOnly IMB_TABLE_5OF13 As Integer() = BuildNof13(5, 1287)
    Private Shared ReadOnly IMB_TABLE_2OF13 As Integer() = BuildNof13(2, 78)

    Private Shared Function BuildNof13(ByVal n As Integer, ByVal length As Integer) As Integer()
        Dim table(length - 1) As Integer
        Dim lower As Integer = 0
        Dim upper As Integer = length - 1
        For count As Integer = 0 To 8191
            Dim bits As Integer = 0
            Dim reverse As Integer = 0
            For b As Integer = 0 To 12
                If (count >> b And 1) = 1 Then
                    bits += 1
                    reverse = reverse Or (1 << (12 - b))
                End If
            Next
            If bits <> n OrElse reverse < count Then Continue For
            If reverse = count Then
                table(upper) = count
                upper -= 1
            Else
                table(lower) = count
                table(lower + 1) = reverse
                lower += 2
            End If
        Next
        Return table
    End Function

#End Region

#Region " lookups "

    ''' <summary>
    ''' Row of the table whose key is character, or -1.
    ''' </summary>
    Friend Function findChar(ByVal table As String()(), ByVal character As String) As Integer
        For i As Integer = 0 To table.Length - 1
            If table(i)(0) = character Then Return i
        Next
        Return -1
    End Function

    Friend Function findChar(ByVal table As String(), ByVal character As String) As Integer
        Return Array.IndexOf(table, character)
    End Function

    ''' <summary>
    ''' True when the text reads as a number in the current culture, such as "0.25" or ".5".
    ''' </summary>
    Friend Function EnsureNumber(ByVal text As String) As Boolean
        Dim result As Double
        Return text IsNot Nothing AndAlso Double.TryParse(text, Globalization.NumberStyles.Float, Globalization.CultureInfo.CurrentCulture, result)
    End Function

    ''' <summary>
    ''' Empties what the last encoding left: the encoded characters, the text and the add-on.
    ''' </summary>
    Friend Sub ClearTableValues()
        EncodedData.Length = 0
        HRText.Length = 0
        UPCEANSupplement = ""
        blnUPCEANSupplement2 = False
        blnUPCEANSupplement5 = False
    End Sub

#End Region

#Region " encoding "

    ''' <summary>
    ''' Encodes UserData for the current symbology into EncodedData and HRText, or leaves them empty
    ''' with the reason in DataErrors.
    ''' </summary>
    Friend Sub EncodeDataForBarcoding()
        ClearTableValues()
        DataErrors.Clear()
        Dim data As String = If(UserData, "")
        If data.Length = 0 Then
            SetError(1, "There is no data to encode.")
            Return
        End If
        Select Case symbology
            Case Symbologies.Codabar
                EncodeCodabar(data)
            Case Symbologies.Code11
                EncodeCode11(data)
            Case Symbologies.Code128
                EncodeCode128(data)
            Case Symbologies.Code39
                EncodeCode39(data, False)
            Case Symbologies.Code39Ext
                EncodeCode39(data, True)
            Case Symbologies.Code93
                EncodeCode93(data, False)
            Case Symbologies.Code93Ext
                EncodeCode93(data, True)
            Case Symbologies.Ean13, Symbologies.Ean8, Symbologies.UPCa, Symbologies.UPCe
                EncodeEANUPC(data)
            Case Symbologies.Ind25, Symbologies.Interleaved25, Symbologies.Mat25, Symbologies.MSI
                EncodeNumeric(data)
            Case Symbologies.Postnet, Symbologies.Planet
                EncodePostnetPlanet(data)
            Case Symbologies.Telepen
                EncodeTelepen(data)
            Case Symbologies.IntelligentMail
                EncodeIntelligentMail(data)
        End Select
        If DataErrors.ErrorDescription <> "" Then
            ClearTableValues()
        End If
    End Sub

    ''' <summary>
    ''' Errors: 1 no data, 2 a character the symbology lacks, 3 a wrong length, 4 a wrong check
    ''' digit, 5 a wrong setting.
    ''' </summary>
    Private Sub SetError(ByVal number As Integer, ByVal description As String)
        DataErrors.ErrorNumber = number
        DataErrors.ErrorDescription = description
    End Sub

    Private Function SymbologyName() As String
        Return [Enum].GetName(GetType(Symbologies), symbology)
    End Function

    Private Function BadCharacter(ByVal text As String, ByVal allowed As String) As Boolean
        For Each c As Char In text
            If allowed.IndexOf(c) < 0 Then
                SetError(2, SymbologyName() & " cannot encode the character '" & c & "' (code " & AscW(c) & ").")
                Return True
            End If
        Next
        Return False
    End Function

    Private Const DIGITS As String = "0123456789"

    ''' <summary>
    ''' Modulo 10 check digit with weights 3, 1, 3... from the rightmost digit (EAN/UPC, 2 of 5).
    ''' </summary>
    Private Shared Function Modulo10Weighted(ByVal digitText As String) As Char
        Dim sum As Integer = 0
        For i As Integer = 0 To digitText.Length - 1
            Dim weight As Integer = If((digitText.Length - 1 - i) Mod 2 = 0, 3, 1)
            sum += (AscW(digitText(i)) - 48) * weight
        Next
        Return ChrW(48 + (10 - sum Mod 10) Mod 10)
    End Function

    ''' <summary>
    ''' Adds the optional check character to EncodedData and, when asked, to HRText.
    ''' </summary>
    Private Sub AppendCheck(ByVal check As String)
        EncodedData.Append(check)
        If inCheckCharacterInText Then HRText.Append(check)
    End Sub

    ''' <summary>
    ''' Codabar: start, data (0-9 - $ : / . +), the optional modulo 16 check character over all of
    ''' them, stop.
    ''' </summary>
    Private Sub EncodeCodabar(ByVal data As String)
        Const ALPHABET As String = "0123456789-$:/.+ABCD"
        Dim startChar As String = If(inCODABARStartChar, "").ToUpper
        Dim stopChar As String = If(inCODABARStopChar, "").ToUpper
        If data.Length >= 2 AndAlso "ABCD".IndexOf(Char.ToUpper(data(0))) >= 0 AndAlso "ABCD".IndexOf(Char.ToUpper(data(data.Length - 1))) >= 0 Then
            startChar = Char.ToUpper(data(0))
            stopChar = Char.ToUpper(data(data.Length - 1))
            data = data.Substring(1, data.Length - 2)
        End If
        If startChar.Length <> 1 OrElse "ABCD".IndexOf(startChar) < 0 OrElse stopChar.Length <> 1 OrElse "ABCD".IndexOf(stopChar) < 0 Then
            SetError(5, "The Codabar start and stop characters must be A, B, C or D.")
            Return
        End If
        If data.Length = 0 Then
            SetError(1, "There is no data to encode.")
            Return
        End If
        If BadCharacter(data, ALPHABET.Substring(0, 16)) Then Return
        EncodedData.Append(startChar).Append(data)
        HRText.Append(data)
        If checkCharacter Then
            Dim sum As Integer = 0
            For Each c As Char In startChar & data & stopChar
                sum += ALPHABET.IndexOf(c)
            Next
            AppendCheck(ALPHABET((16 - sum Mod 16) Mod 16))
        End If
        EncodedData.Append(stopChar)
    End Sub

    ''' <summary>
    ''' Code 11: data (0-9 and -), the optional check character C (weights 1 to 10 from the right,
    ''' modulo 11, 10 written -) and for 10 or more data characters also K (weights 1 to 9 over data
    ''' and C), between the start and stop written ( and ).
    ''' </summary>
    Private Sub EncodeCode11(ByVal data As String)
        Const ALPHABET As String = "0123456789-"
        If BadCharacter(data, ALPHABET) Then Return
        EncodedData.Append("(").Append(data)
        HRText.Append(data)
        If checkCharacter Then
            Dim checks As String = data
            For Each maxWeight As Integer In If(data.Length >= 10, New Integer() {10, 9}, New Integer() {10})
                Dim sum As Integer = 0
                For i As Integer = 0 To checks.Length - 1
                    sum += ALPHABET.IndexOf(checks(i)) * ((checks.Length - 1 - i) Mod maxWeight + 1)
                Next
                checks &= ALPHABET(sum Mod 11)
            Next
            AppendCheck(checks.Substring(data.Length))
        End If
        EncodedData.Append(")")
    End Sub

    ''' <summary>
    ''' Code 39 between its * start and stop, with the optional modulo 43 check character. The
    ''' full-ASCII form writes each character as one or two Code 39 characters: $A to $Z for codes 1
    ''' to 26, %A to %W and %U for the other controls and signs, /A to /Z for ! to : and +A to +Z
    ''' for a to z.
    ''' </summary>
    Private Sub EncodeCode39(ByVal data As String, ByVal fullAscii As Boolean)
        Const ALPHABET As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ-. $/+%"
        Dim symbols As String = data
        If fullAscii Then
            symbols = FullAsciiSymbols(data, "$", "%", "/", "+", "")
            If symbols Is Nothing Then Return
        ElseIf BadCharacter(data, ALPHABET) Then
            Return
        End If
        EncodedData.Append("*").Append(symbols)
        HRText.Append(data)
        If checkCharacter Then
            Dim sum As Integer = 0
            For Each c As Char In symbols
                sum += ALPHABET.IndexOf(c)
            Next
            AppendCheck(ALPHABET(sum Mod 43))
        End If
        EncodedData.Append("*")
    End Sub

    ''' <summary>
    ''' The full-ASCII symbols of data for Code 39 and Code 93 (Nothing, with the error set, for a
    ''' character past code 127), each character's pair given the four shift
    ''' characters and the signs that stand for themselves besides space, - . 0-9 and A-Z (in
    ''' Code 93 also $ % / +, whose shift characters are separate ones).
    ''' </summary>
    Private Function FullAsciiSymbols(ByVal data As String, ByVal dollar As String, ByVal percent As String, ByVal slash As String, ByVal plus As String, ByVal plain As String) As String
        Dim sb As New StringBuilder
        For Each c As Char In data
            Dim code As Integer = AscW(c)
            If code > 127 Then
                SetError(2, SymbologyName() & " cannot encode the character '" & c & "' (code " & code & ").")
                Return Nothing
            End If
            sb.Append(FullAsciiPair(code, dollar, percent, slash, plus, plain))
        Next
        Return sb.ToString
    End Function

    Private Shared Function FullAsciiPair(ByVal code As Integer, ByVal dollar As String, ByVal percent As String, ByVal slash As String, ByVal plus As String, ByVal plain As String) As String
        Dim c As Char = ChrW(code)
        If code = 0 Then Return percent & "U"
        If code <= 26 Then Return dollar & ChrW(64 + code)
        If code <= 31 Then Return percent & ChrW(65 + code - 27)
        If code = 32 OrElse plain.IndexOf(c) >= 0 Then Return c
        If code <= 44 Then Return slash & ChrW(65 + code - 33)
        If code = 47 AndAlso plain.IndexOf(c) < 0 Then Return slash & "O"
        If code <= 57 Then Return c
        If code = 58 Then Return slash & "Z"
        If code <= 63 Then Return percent & ChrW(70 + code - 59)
        If code = 64 Then Return percent & "V"
        If code <= 90 Then Return c
        If code <= 95 Then Return percent & ChrW(75 + code - 91)
        If code = 96 Then Return percent & "W"
        If code <= 122 Then Return plus & ChrW(code - 32)
        Return percent & ChrW(80 + code - 123)
    End Function

    ''' <summary>
    ''' Code 93 between its start and stop written ( and ), with its two check characters C
    ''' (weights 1 to 20 from the right) and K (weights 1 to 15 over data and C), modulo 47. The
    ''' shift characters ($) (%) (/) (+) of the full-ASCII form are written ! # &amp; @, which the
    ''' painters turn into the _1 to _4 keys of set93.
    ''' </summary>
    Private Sub EncodeCode93(ByVal data As String, ByVal fullAscii As Boolean)
        Const ALPHABET As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ-. $/+%!#&@"
        Dim symbols As String = data
        If fullAscii Then
            symbols = FullAsciiSymbols(data, "!", "#", "&", "@", "$%+/")
            If symbols Is Nothing Then Return
        ElseIf BadCharacter(data, ALPHABET.Substring(0, 43)) Then
            Return
        End If
        For Each maxWeight As Integer In New Integer() {20, 15}
            Dim sum As Integer = 0
            For i As Integer = 0 To symbols.Length - 1
                sum += ALPHABET.IndexOf(symbols(i)) * ((symbols.Length - 1 - i) Mod maxWeight + 1)
            Next
            symbols &= ALPHABET(sum Mod 47)
        Next
        EncodedData.Append("(").Append(symbols).Append(")")
        HRText.Append(data)
    End Sub

    ''' <summary>
    ''' Code 128 in the chosen set. A, B and C take the data as it is (C only pairs of digits); Auto
    ''' picks the sets itself and writes every value as its set B character. The modulo 103 check
    ''' character is always added, as a set B character, and never shown.
    ''' </summary>
    Private Sub EncodeCode128(ByVal data As String)
        If Code128CharacterSet = Code128CharacterSets.Auto AndAlso applyTilde Then
            data = ApplyTildeCodes(data)
        End If
        Dim values As New List(Of Integer)
        Dim startValue As Integer
        Select Case Code128CharacterSet
            Case Code128CharacterSets.A, Code128CharacterSets.B
                Dim table As String() = If(Code128CharacterSet = Code128CharacterSets.A, set128A, set128B)
                startValue = If(Code128CharacterSet = Code128CharacterSets.A, 103, 104)
                For Each c As Char In data
                    Dim v As Integer = findChar(table, c)
                    If v < 0 OrElse (v > 97 AndAlso v <> 102) Then
                        SetError(2, "Code 128 set " & Code128CharacterSet.ToString & " cannot encode the character '" & c & "' (code " & AscW(c) & ").")
                        Return
                    End If
                    values.Add(v)
                Next
                EncodedData.Append(ChrW(startValue + 100)).Append(data)
            Case Code128CharacterSets.C
                startValue = 105
                If BadCharacter(data, DIGITS) Then Return
                If data.Length Mod 2 = 1 Then
                    SetError(3, "Code 128 set C encodes pairs of digits: give an even number of digits, or use the Auto set.")
                    Return
                End If
                For i As Integer = 0 To data.Length - 1 Step 2
                    values.Add(Integer.Parse(data.Substring(i, 2)))
                Next
                EncodedData.Append(ChrW(startValue + 100)).Append(data)
            Case Else
                startValue = Code128Auto(data, values)
                If startValue = 0 Then Return
                EncodedData.Append(ChrW(startValue + 100))
                For Each v As Integer In values
                    EncodedData.Append(set128B(v))
                Next
        End Select
        Dim sum As Integer = startValue
        For i As Integer = 0 To values.Count - 1
            sum += values(i) * (i + 1)
        Next
        EncodedData.Append(set128B(sum Mod 103)).Append(ChrW(206))
        For Each c As Char In data
            If AscW(c) >= 32 AndAlso AscW(c) < 127 Then HRText.Append(c)
        Next
    End Sub

    ''' <summary>
    ''' Replaces each ~ddd (000 to 255) by the character with that code.
    ''' </summary>
    Private Shared Function ApplyTildeCodes(ByVal data As String) As String
        Dim sb As New StringBuilder
        Dim i As Integer = 0
        Do While i < data.Length
            Dim code As Integer
            If data(i) = "~"c AndAlso i + 4 <= data.Length AndAlso _
                    Integer.TryParse(data.Substring(i + 1, 3), Globalization.NumberStyles.None, Globalization.CultureInfo.InvariantCulture, code) AndAlso code <= 255 Then
                sb.Append(ChrW(code))
                i += 4
            Else
                sb.Append(data(i))
                i += 1
            End If
        Loop
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Value of a character in Code 128 set A (0) or B (1), FNC1 to FNC3 included, or -1.
    ''' </summary>
    Private Shared Function Code128Value(ByVal c As Char, ByVal inSet As Integer) As Integer
        Dim v As Integer = Array.IndexOf(If(inSet = 0, set128A, set128B), c.ToString)
        If v < 0 OrElse (v > 97 AndAlso v <> 102) Then Return -1
        Return v
    End Function

    Private Shared Function DigitRun(ByVal data As String, ByVal start As Integer) As Integer
        Dim n As Integer = 0
        Do While start + n < data.Length AndAlso Char.IsDigit(data(start + n)) AndAlso AscW(data(start + n)) < 128
            n += 1
        Loop
        Return n
    End Function

    ''' <summary>
    ''' Auto set choice: set C for runs of 4 or more digits (or data of an even number of digits
    ''' only), otherwise B, or A where control characters come first; Shift for a single character
    ''' of the other set. Fills values and returns the start value, or 0 after an error.
    ''' </summary>
    Private Function Code128Auto(ByVal data As String, ByVal values As List(Of Integer)) As Integer
        For Each c As Char In data
            If Code128Value(c, 0) < 0 AndAlso Code128Value(c, 1) < 0 Then
                SetError(2, "Code 128 cannot encode the character '" & c & "' (code " & AscW(c) & ").")
                Return 0
            End If
        Next
        Dim current As Integer ' 0 set A, 1 set B, 2 set C
        Dim run As Integer = DigitRun(data, 0)
        If run >= 4 OrElse (run = data.Length AndAlso run Mod 2 = 0) Then
            current = 2
        Else
            current = PreferredSet(data, 0)
        End If
        Dim startValue As Integer = 103 + current
        Dim i As Integer = 0
        Do While i < data.Length
            If current = 2 Then
                If DigitRun(data, i) >= 2 Then
                    values.Add(Integer.Parse(data.Substring(i, 2)))
                    i += 2
                ElseIf AscW(data(i)) = 202 Then
                    values.Add(102)
                    i += 1
                Else
                    current = PreferredSet(data, i)
                    values.Add(If(current = 0, 101, 100))
                End If
            Else
                run = DigitRun(data, i)
                If run >= 4 Then
                    If run Mod 2 = 1 Then
                        values.Add(Code128Value(data(i), current))
                        i += 1
                    End If
                    values.Add(99)
                    current = 2
                ElseIf Code128Value(data(i), current) >= 0 Then
                    values.Add(Code128Value(data(i), current))
                    i += 1
                ElseIf i + 1 < data.Length AndAlso Code128Value(data(i + 1), current) >= 0 Then
                    values.Add(98)
                    values.Add(Code128Value(data(i), 1 - current))
                    i += 1
                Else
                    current = 1 - current
                    values.Add(If(current = 0, 101, 100))
                End If
            End If
        Loop
        Return startValue
    End Function

    ''' <summary>
    ''' Set A when a control character comes before any lower case letter from position start on,
    ''' else set B.
    ''' </summary>
    Private Shared Function PreferredSet(ByVal data As String, ByVal start As Integer) As Integer
        For i As Integer = start To data.Length - 1
            If Code128Value(data(i), 1) < 0 Then Return 0
            If Code128Value(data(i), 0) < 0 Then Return 1
        Next
        Return 1
    End Function

    ''' <summary>
    ''' EAN-13 (12 digits), EAN-8 (7), UPC-A (11) and UPC-E (6, or 7 with the number system first):
    ''' the modulo 10 check digit is added, or checked when given. A 2 or 5 digit add-on may follow
    ''' after a + or a space. UPC-E is checked over the UPC-A number it stands for.
    ''' </summary>
    Private Sub EncodeEANUPC(ByVal data As String)
        Dim main As String = data
        Dim separator As Integer = data.IndexOfAny(New Char() {"+"c, " "c})
        If separator >= 0 Then
            main = data.Substring(0, separator)
            UPCEANSupplement = data.Substring(separator + 1)
            If BadCharacter(UPCEANSupplement, DIGITS) Then Return
            If UPCEANSupplement.Length <> 2 AndAlso UPCEANSupplement.Length <> 5 Then
                SetError(3, "The add-on after the " & SymbologyName() & " digits must have 2 or 5 digits.")
                Return
            End If
        End If
        If main.Length = 0 Then
            SetError(1, "There is no data to encode.")
            Return
        End If
        If BadCharacter(main, DIGITS) Then Return
        Dim length As Integer
        Select Case symbology
            Case Symbologies.Ean13
                length = 12
            Case Symbologies.Ean8
                length = 7
            Case Symbologies.UPCa
                length = 11
            Case Else
                length = 7
                Dim system As String
                If If(inUPCESystem, "").ToUpper = "AUTO" Then
                    system = main.Substring(0, 1)
                    If main.Length < 7 OrElse (system <> "0" AndAlso system <> "1") Then
                        SetError(3, "With the UPC-E number system AUTO the data starts with it: 0 or 1 and 6 digits, and the check digit if you have it.")
                        Return
                    End If
                Else
                    system = If(inUPCESystem = "1", "1", "0")
                    If main.Length = 6 Then
                        main = system & main
                    ElseIf main.Length >= 7 AndAlso main.Substring(0, 1) <> system Then
                        SetError(5, "The UPC-E data starts with number system " & main.Substring(0, 1) & ", but the UPC-E system is " & system & ".")
                        Return
                    End If
                End If
        End Select
        If main.Length <> length AndAlso main.Length <> length + 1 Then
            SetError(3, SymbologyName() & " takes " & length & " digits, or " & (length + 1) & " with the check digit, not " & main.Length & ".")
            Return
        End If
        Dim check As Char = Modulo10Weighted(If(symbology = Symbologies.UPCe, UPCEToUPCA(main.Substring(0, 7)), main.Substring(0, length)))
        If main.Length = length + 1 AndAlso main(length) <> check Then
            SetError(4, "The check digit of " & main & " should be " & check & ".")
            Return
        End If
        main = main.Substring(0, length) & check
        blnUPCEANSupplement2 = (UPCEANSupplement.Length = 2)
        blnUPCEANSupplement5 = (UPCEANSupplement.Length = 5)
        EncodedData.Append(main)
        HRText.Append(main)
    End Sub

    ''' <summary>
    ''' The 11 digits of the UPC-A number that a number system and 6 UPC-E digits stand for.
    ''' </summary>
    Private Shared Function UPCEToUPCA(ByVal upce As String) As String
        Dim d As String = upce.Substring(1)
        Select Case d(5)
            Case "0"c, "1"c, "2"c
                Return upce(0) & d.Substring(0, 2) & d(5) & "0000" & d.Substring(2, 3)
            Case "3"c
                Return upce(0) & d.Substring(0, 3) & "00000" & d.Substring(3, 2)
            Case "4"c
                Return upce(0) & d.Substring(0, 4) & "00000" & d(4)
            Case Else
                Return upce(0) & d.Substring(0, 5) & "0000" & d(5)
        End Select
    End Function

    ''' <summary>
    ''' Industrial, Interleaved and Matrix 2 of 5 and MSI: digits between a start and stop written (
    ''' and ), with the optional check digit: modulo 10 with weights 3 and 1 for 2 of 5, the Luhn
    ''' modulo 10 for MSI. Interleaved 2 of 5 gets a leading 0 when the count is odd.
    ''' </summary>
    Private Sub EncodeNumeric(ByVal data As String)
        If BadCharacter(data, DIGITS) Then Return
        Dim check As String = ""
        If checkCharacter Then
            If symbology = Symbologies.MSI Then
                Dim sum As Integer = 0
                For i As Integer = 0 To data.Length - 1
                    Dim d As Integer = AscW(data(data.Length - 1 - i)) - 48
                    If i Mod 2 = 0 Then d *= 2
                    sum += d \ 10 + d Mod 10
                Next
                check = ((10 - sum Mod 10) Mod 10).ToString
            Else
                check = Modulo10Weighted(data)
            End If
        End If
        If symbology = Symbologies.Interleaved25 AndAlso (data.Length + check.Length) Mod 2 = 1 Then
            data = "0" & data
        End If
        EncodedData.Append("(").Append(data)
        HRText.Append(data)
        If checkCharacter Then AppendCheck(check)
        EncodedData.Append(")")
    End Sub

    ''' <summary>
    ''' Postnet (5, 9 or 11 digits) and Planet (11 or 13 digits) between their frame bars written (
    ''' and ), with the check digit that brings the digit sum to a multiple of 10; a given one is
    ''' checked. Spaces and dashes are left out.
    ''' </summary>
    Private Sub EncodePostnetPlanet(ByVal data As String)
        data = data.Replace(" ", "").Replace("-", "")
        If BadCharacter(data, DIGITS) Then Return
        Dim lengths As Integer() = If(symbology = Symbologies.Postnet, New Integer() {5, 9, 11}, New Integer() {11, 13})
        Dim length As Integer = -1
        For Each l As Integer In lengths
            If data.Length = l OrElse data.Length = l + 1 Then length = l
        Next
        If length < 0 Then
            SetError(3, SymbologyName() & " takes " & String.Join(", ", Array.ConvertAll(lengths, Function(l) l.ToString)) & " digits, with or without the check digit.")
            Return
        End If
        Dim sum As Integer = 0
        For i As Integer = 0 To length - 1
            sum += AscW(data(i)) - 48
        Next
        Dim check As String = ((10 - sum Mod 10) Mod 10).ToString
        If data.Length > length AndAlso data.Substring(length) <> check Then
            SetError(4, "The check digit of " & data & " should be " & check & ".")
            Return
        End If
        data = data.Substring(0, length)
        EncodedData.Append("(").Append(data).Append(check).Append(")")
        HRText.Append(data)
        If inCheckCharacterInText Then HRText.Append(check)
    End Sub

    ''' <summary>
    ''' Telepen (ASCII 0 to 127) with its check character, 127 less the sum of the codes modulo
    ''' 127. PaintTelepen adds the start and stop.
    ''' </summary>
    Private Sub EncodeTelepen(ByVal data As String)
        Dim sum As Integer = 0
        For Each c As Char In data
            If AscW(c) > 127 Then
                SetError(2, SymbologyName() & " cannot encode the character '" & c & "' (code " & AscW(c) & ").")
                Return
            End If
            sum += AscW(c)
        Next
        EncodedData.Append(data).Append(ChrW((127 - sum Mod 127) Mod 127))
        HRText.Append(data)
    End Sub

    ''' <summary>
    ''' Intelligent Mail (USPS-B-3200): a 20 digit tracking code and a 0, 5, 9 or 11 digit routing
    ''' code become 65 bars, F (full), A (ascender), D (descender) or T (tracker). Spaces and dashes
    ''' are left out.
    ''' </summary>
    Private Sub EncodeIntelligentMail(ByVal data As String)
        data = data.Replace(" ", "").Replace("-", "")
        If BadCharacter(data, DIGITS) Then Return
        If data.Length <> 20 AndAlso data.Length <> 25 AndAlso data.Length <> 29 AndAlso data.Length <> 31 Then
            SetError(3, "Intelligent Mail takes a 20 digit tracking code and a routing code of 0, 5, 9 or 11 digits.")
            Return
        End If
        If data(1) > "4"c Then
            SetError(2, "The second digit of the Intelligent Mail barcode identifier must be 0 to 4.")
            Return
        End If
        ' The number as 13 bytes, most significant first: routing code plus its offset, then the
        ' tracking digits (the second in base 5).
        Dim value(12) As Integer
        Dim routing As String = data.Substring(20)
        For Each c As Char In routing
            MultiplyAdd(value, 10, AscW(c) - 48)
        Next
        Select Case routing.Length
            Case 5
                MultiplyAdd(value, 1, 1)
            Case 9
                MultiplyAdd(value, 1, 100001)
            Case 11
                MultiplyAdd(value, 1, 1000100001)
        End Select
        For i As Integer = 0 To 19
            MultiplyAdd(value, If(i = 1, 5, 10), AscW(data(i)) - 48)
        Next
        Dim fcs As Integer = FrameCheckSequence(value)
        Dim codewords(9) As Integer
        codewords(9) = DivideRemainder(value, 636) * 2
        For i As Integer = 8 To 1 Step -1
            codewords(i) = DivideRemainder(value, 1365)
        Next
        codewords(0) = DivideRemainder(value, 659)
        If (fcs And &H400) <> 0 Then codewords(0) += 659
        Dim characters(9) As Integer
        For i As Integer = 0 To 9
            characters(i) = If(codewords(i) < 1287, IMB_TABLE_5OF13(codewords(i)), IMB_TABLE_2OF13(codewords(i) - 1287))
            If (fcs >> i And 1) = 1 Then characters(i) = characters(i) Xor &H1FFF
        Next
        For bar As Integer = 0 To 64
            Dim descender As Integer = characters(IMB_BAR_MAP(4 * bar)) >> IMB_BAR_MAP(4 * bar + 1) And 1
            Dim ascender As Integer = characters(IMB_BAR_MAP(4 * bar + 2)) >> IMB_BAR_MAP(4 * bar + 3) And 1
            EncodedData.Append("TDAF"(descender + 2 * ascender))
        Next
        HRText.Append(data)
    End Sub

    Private Shared Sub MultiplyAdd(ByVal value As Integer(), ByVal factor As Integer, ByVal addend As Integer)
        Dim carry As Integer = addend
        For i As Integer = value.Length - 1 To 0 Step -1
            Dim x As Integer = value(i) * factor + carry
            value(i) = x And &HFF
            carry = x >> 8
        Next
    End Sub

    Private Shared Function DivideRemainder(ByVal value As Integer(), ByVal divisor As Integer) As Integer
        Dim remainder As Integer = 0
        For i As Integer = 0 To value.Length - 1
            Dim x As Integer = remainder << 8 Or value(i)
            value(i) = x \ divisor
            remainder = x Mod divisor
        Next
        Return remainder
    End Function

    ''' <summary>
    ''' The 11 bit CRC of the 102 bit number (generator &amp;HF35, first two bits skipped).
    ''' </summary>
    Private Shared Function FrameCheckSequence(ByVal value As Integer()) As Integer
        Dim fcs As Integer = &H7FF
        For i As Integer = 0 To 12
            Dim data As Integer = value(i) << If(i = 0, 5, 3)
            For bit As Integer = If(i = 0, 2, 0) To 7
                If ((fcs Xor data) And &H400) <> 0 Then
                    fcs = (fcs << 1) Xor &HF35
                Else
                    fcs <<= 1
                End If
                fcs = fcs And &H7FF
                data <<= 1
            Next
        Next
        Return fcs
    End Function

#End Region

End Class

End Namespace
