Imports System.Text

Namespace Windows.Forms.Databar_Barcode
Public Class CompositeBarcode

    Enum CompositeCodeTypes
        CCA
        CCB
        CCC
    End Enum

    ''' <summary>
    ''' FNC1 travels in the data as ChrW(202), the character Ê used in the string searches.
    ''' </summary>
    Private Const FNC_1 As Integer = 202

    Private Const ALPHA_TO_NUMERIC_LATCH As String = "000"

    Private Const NUMERIC_TO_ALPHA_LATCH As String = "0000"

    Private Const ALPHA_TO_ISO_LATCH As String = "00100"

    Private Const ISO_TO_NUMERIC_LATCH As String = "000"

    Private Const ISO_TO_ALPHANUMERIC_LATCH As String = "00100"

    Private NumberColumns As Integer

    ''' <summary>
    ''' Starts True because general-purpose compaction starts in numeric mode, and the byte padding
    ''' reads the value left by the last character encoded. Fields are not reset, so a second call
    ''' on the same instance starts from the state the first one left.
    ''' </summary>
    Protected blnNumericLastCompaction As Boolean = True

    Private UserDataToEncode As String = ""

    Private GeneralPurposeData As String = ""

    Public Sub New(ByVal strDataToEncode As String, ByVal NumCols As Integer)
        ' Parentheses around AIs are removed, so "(17)231015(10)AB" becomes "1723101510AB". The
        ' index checks below expect the AI digits at position 0 of this string.
        UserDataToEncode = strDataToEncode.Replace("(", "").Replace(")", "")
        NumberColumns = NumCols
    End Sub

    ''' <summary>Complete process for creating the composite barcode. 
    '''This function is only for Composite codes B and C.</summary>
    Public Function GetCompositeBarcode() As String

        Dim CompositeCodeType As String = ""

        Dim CCBCoding As New StringBuilder
        Dim sizeofdatatoencode As Integer = UserDataToEncode.Length

        ' get the encoding method for the composite code
        CompositeCodeType = GetCompositeEncodationMethod()
        ' The method bits ("10", "11" or "0") go first. GetCompressedDataField must run before
        ' compaction because it sets GeneralPurposeData.
        CCBCoding.Append(CompositeCodeType)

        'get the compressed data field
        CCBCoding.Append(GetCompressedDataField(CompositeCodeType))

        ' compress data and append to the CCB coding if not in numeric mode
        CCBCoding.Append(DoGeneralPurposeCompaction(CCBCoding.Length))

        ' pad the binary coding
        CCBCoding.Append(PadDataToEncodeCCB(CCBCoding.ToString))

        Return CCBCoding.ToString()
    End Function

    ''' <summary>The same bit string padded to the CC-A size of NumberColumns columns that holds it
    '''(length 0 pad, so no CC-A size, when it holds more than the largest).</summary>
    Public Function GetCompositeBarcodeCCA() As String
        Dim CCACoding As New StringBuilder
        Dim CompositeCodeType As String = GetCompositeEncodationMethod()
        CCACoding.Append(CompositeCodeType)
        CCACoding.Append(GetCompressedDataField(CompositeCodeType))
        CCACoding.Append(DoGeneralPurposeCompaction(CCACoding.Length))
        CCACoding.Append(PadDataToEncode(CCACoding.ToString))
        Return CCACoding.ToString()
    End Function

    ''' <summary>Pad out the coding to 59 (if gs1-128) or 78 code words.</summary>
    Private Function PadDataToEncode(ByVal dataToEncode As String) As String
        Dim TargetCodeWordSize As Integer = 0
        Dim FinalCodePad As New StringBuilder

        ' The targets are bit lengths per column count and follow the same pad rule as
        ' PadDataToEncodeCCB. Lengths outside the listed ranges, or column counts other than 2 to
        ' 4, leave the target at 0.
        If NumberColumns = 2 Then

            If dataToEncode.Length <= 59 Then
                TargetCodeWordSize = 59
            ElseIf dataToEncode.Length <= 78 Then
                TargetCodeWordSize = 78
            ElseIf dataToEncode.Length <= 88 Then
                TargetCodeWordSize = 88
            ElseIf dataToEncode.Length <= 108 Then
                TargetCodeWordSize = 108
            ElseIf dataToEncode.Length <= 118 Then
                TargetCodeWordSize = 118
            ElseIf dataToEncode.Length <= 138 Then
                TargetCodeWordSize = 138
            ElseIf dataToEncode.Length <= 167 Then
                TargetCodeWordSize = 167
            End If


        ElseIf NumberColumns = 3 Then

            If dataToEncode.Length <= 78 Then
                TargetCodeWordSize = 78
            ElseIf dataToEncode.Length <= 98 Then
                TargetCodeWordSize = 98
            ElseIf dataToEncode.Length <= 118 Then
                TargetCodeWordSize = 118
            ElseIf dataToEncode.Length <= 138 Then
                TargetCodeWordSize = 138
            ElseIf dataToEncode.Length <= 167 Then
                TargetCodeWordSize = 167
            ElseIf dataToEncode.Length = 171 Then
                TargetCodeWordSize = 216
            End If


        ElseIf NumberColumns = 4 Then

            If dataToEncode.Length <= 78 Then
                TargetCodeWordSize = 78
            ElseIf dataToEncode.Length <= 108 Then
                TargetCodeWordSize = 108
            ElseIf dataToEncode.Length <= 138 Then
                TargetCodeWordSize = 138
            ElseIf dataToEncode.Length <= 167 Then
                TargetCodeWordSize = 167
            ElseIf dataToEncode.Length <= 197 Then
                TargetCodeWordSize = 197
            End If

        End If

        Dim NumCharsToPad As Integer = TargetCodeWordSize - dataToEncode.Length
        If NumCharsToPad = 0 Then
            Return FinalCodePad.ToString
        ElseIf blnNumericLastCompaction AndAlso NumCharsToPad <= 4 Then
            For i As Integer = 1 To NumCharsToPad
                FinalCodePad.Append("0")
            Next
            Return FinalCodePad.ToString
        ElseIf blnNumericLastCompaction AndAlso NumCharsToPad > 4 Then

            FinalCodePad.Append(NUMERIC_TO_ALPHA_LATCH)
            NumCharsToPad -= 4
        End If


        'this finds the number of complete alphanumeric latches
        Dim NumfullLatches As Integer = NumCharsToPad \ 5
        'this finds the extra characters above fulll latch
        Dim numCharsAboveFullLatch As Integer = NumCharsToPad Mod 5

        For i1 As Integer = 1 To NumfullLatches
            FinalCodePad.Append(ALPHA_TO_ISO_LATCH)
        Next

        If numCharsAboveFullLatch > 0 Then
            FinalCodePad.Append(ALPHA_TO_ISO_LATCH.Substring(0, numCharsAboveFullLatch))
        End If


        Return FinalCodePad.ToString
    End Function

    ''' <summary>Finds the number of rows for a given number of columns.</summary>
    Private Function NumberOfRows(ByVal SizeOfBitString As Integer) As Integer
        ' Bits become bytes by truncating division plus one, so 64 bits counts as 9 bytes and 0
        ' bits as 1. The result is 0 when the count exceeds the table or the column count is not 1
        ' to 4.
        Dim NumBytes As Integer = SizeOfBitString \ 8 + 1
        Dim NumRows As Integer = 0

        If NumberColumns = 1 Then

            'Find number of rows
            If NumBytes <= 3 Then
                NumRows = 11
            ElseIf NumBytes <= 7 Then
                NumRows = 14
            ElseIf NumBytes <= 10 Then
                NumRows = 17
            ElseIf NumBytes <= 13 Then
                NumRows = 20
            ElseIf NumBytes <= 18 Then
                NumRows = 24
            ElseIf NumBytes <= 22 Then
                NumRows = 28
            End If

        ElseIf NumberColumns = 2 Then

            'Find number of rows
            If NumBytes <= 8 Then
                NumRows = 8
            ElseIf NumBytes <= 14 Then
                NumRows = 11
            ElseIf NumBytes <= 21 Then
                NumRows = 14
            ElseIf NumBytes <= 27 Then
                NumRows = 17
            ElseIf NumBytes <= 33 Then
                NumRows = 20
            ElseIf NumBytes <= 38 Then
                NumRows = 23
            ElseIf NumBytes <= 43 Then
                NumRows = 26
            End If

        ElseIf NumberColumns = 3 Then

            If NumBytes <= 6 Then
                NumRows = 6
            ElseIf NumBytes <= 10 Then
                NumRows = 8
            ElseIf NumBytes <= 15 Then
                NumRows = 10
            ElseIf NumBytes <= 20 Then
                NumRows = 12
            ElseIf NumBytes <= 27 Then
                NumRows = 15
            ElseIf NumBytes <= 39 Then
                NumRows = 20
            ElseIf NumBytes <= 54 Then
                NumRows = 26
            ElseIf NumBytes <= 68 Then
                NumRows = 32
            ElseIf NumBytes <= 82 Then
                NumRows = 38
            ElseIf NumBytes <= 97 Then
                NumRows = 44
            End If

        ElseIf NumberColumns = 4 Then

            If NumBytes <= 8 Then
                NumRows = 4
            ElseIf NumBytes <= 13 Then
                NumRows = 6
            ElseIf NumBytes <= 20 Then
                NumRows = 8
            ElseIf NumBytes <= 27 Then
                NumRows = 10
            ElseIf NumBytes <= 34 Then
                NumRows = 12
            ElseIf NumBytes <= 45 Then
                NumRows = 15
            ElseIf NumBytes <= 63 Then
                NumRows = 20
            ElseIf NumBytes <= 85 Then
                NumRows = 26
            ElseIf NumBytes <= 106 Then
                NumRows = 32
            ElseIf NumBytes <= 128 Then
                NumRows = 38
            ElseIf NumBytes <= 150 Then
                NumRows = 44
            End If

        End If

        Return NumRows


    End Function

    ''' <summary>Finds the number of bytes that can be stored in any given 
    '''row for the specified number of columns.</summary>
    Private Function MaxSymbolBytes(ByVal NumberOfRows As Integer) As Integer
        ' This is the inverse of the NumberOfRows table for the same column count, so the two must
        ' list the same rows and byte counts. A row count not listed gives 0.
        Dim NumBytes As Integer = 0

        If NumberColumns = 1 Then


            'Size of encodable data
            If NumberOfRows = 11 Then
                NumBytes = 3
            ElseIf NumberOfRows = 14 Then
                NumBytes = 7
            ElseIf NumberOfRows = 17 Then
                NumBytes = 10
            ElseIf NumberOfRows = 20 Then
                NumBytes = 13
            ElseIf NumberOfRows = 24 Then
                NumBytes = 18
            ElseIf NumberOfRows = 28 Then
                NumBytes = 22
            End If

        ElseIf NumberColumns = 2 Then


            'Find the greatest number or encodable Bytes
            If NumberOfRows = 8 Then
                NumBytes = 8
            ElseIf NumberOfRows = 11 Then
                NumBytes = 14
            ElseIf NumberOfRows = 14 Then
                NumBytes = 21
            ElseIf NumberOfRows = 17 Then
                NumBytes = 27
            ElseIf NumberOfRows = 20 Then
                NumBytes = 33
            ElseIf NumberOfRows = 23 Then
                NumBytes = 38
            ElseIf NumberOfRows = 26 Then
                NumBytes = 43
            End If

        ElseIf NumberColumns = 3 Then

            'Find number of Bytes
            If NumberOfRows = 6 Then
                NumBytes = 6
            ElseIf NumberOfRows = 8 Then
                NumBytes = 10
            ElseIf NumberOfRows = 10 Then
                NumBytes = 15
            ElseIf NumberOfRows = 12 Then
                NumBytes = 20
            ElseIf NumberOfRows = 15 Then
                NumBytes = 27
            ElseIf NumberOfRows = 20 Then
                NumBytes = 39
            ElseIf NumberOfRows = 26 Then
                NumBytes = 54
            ElseIf NumberOfRows = 32 Then
                NumBytes = 68
            ElseIf NumberOfRows = 38 Then
                NumBytes = 82
            ElseIf NumberOfRows = 44 Then
                NumBytes = 97
            End If

        ElseIf NumberColumns = 4 Then

            'Find number of Bytes
            If NumberOfRows = 4 Then
                NumBytes = 8
            ElseIf NumberOfRows = 6 Then
                NumBytes = 13
            ElseIf NumberOfRows = 8 Then
                NumBytes = 20
            ElseIf NumberOfRows = 10 Then
                NumBytes = 27
            ElseIf NumberOfRows = 12 Then
                NumBytes = 34
            ElseIf NumberOfRows = 15 Then
                NumBytes = 45
            ElseIf NumberOfRows = 20 Then
                NumBytes = 63
            ElseIf NumberOfRows = 26 Then
                NumBytes = 85
            ElseIf NumberOfRows = 32 Then
                NumBytes = 106
            ElseIf NumberOfRows = 38 Then
                NumBytes = 128
            ElseIf NumberOfRows = 44 Then
                NumBytes = 150
            End If

        End If


        Return NumBytes

    End Function

    ''' <summary>Pad the encoded data out to fit the symbol to an even 8 bits (big) or 4 bits (little).</summary>
    Private Function PadDataToEncodeCCB(ByVal dataToEncode As String) As String

        'Pad the ecoded data out to fit the symbol to an even 8 bits
        '   Use a latch from compaction to the ISO646 set (00100)

        Dim SizeofDataAsSymbol As Integer = 0
        Dim FinalCodePad As New StringBuilder

        ' The data already ends on a byte boundary, so nothing is added.
        If dataToEncode.Length Mod 8 = 0 Then
            Return ""
        Else
            ' Rounds up to the next multiple of 8: 43 bits gives 48, so 5 pad bits. The pad length
            ' is always 1 to 7.
            SizeofDataAsSymbol = dataToEncode.Length + (8 - dataToEncode.Length Mod 8)
        End If

        Dim NumCharsToPad As Integer = SizeofDataAsSymbol - dataToEncode.Length
        If NumCharsToPad = 0 Then
            Return FinalCodePad.ToString
        ElseIf blnNumericLastCompaction AndAlso NumCharsToPad <= 4 Then
            For i As Integer = 1 To NumCharsToPad
                FinalCodePad.Append("0")
            Next
            Return FinalCodePad.ToString
        ElseIf blnNumericLastCompaction AndAlso NumCharsToPad > 4 Then

            ' For five to seven bits, a full latch to alpha comes first and the alpha pad below
            ' fills the rest. 7 bits gives 0000 001.
            FinalCodePad.Append(NUMERIC_TO_ALPHA_LATCH)
            NumCharsToPad -= 4
        End If


        'this finds the number of complete alphanumeric latches
        Dim NumfullLatches As Integer = NumCharsToPad \ 5
        'this finds the extra characters above fulll latch
        Dim numCharsAboveFullLatch As Integer = NumCharsToPad Mod 5

        ' The pad repeats 00100 and cuts it to fit. In alpha mode 5 bits gives 00100, and 2 bits
        ' gives 00.
        For i1 As Integer = 1 To NumfullLatches
            FinalCodePad.Append(ALPHA_TO_ISO_LATCH)
        Next

        If numCharsAboveFullLatch > 0 Then
            FinalCodePad.Append(ALPHA_TO_ISO_LATCH.Substring(0, numCharsAboveFullLatch))
        End If


        Return FinalCodePad.ToString
    End Function

    ''' <summary>Find the compressed data for the data to encode.  Builds the binary coding and
    '''determines the loaction and value of the GeneralPurposeData.</summary>
    Private Function GetCompositeEncodationMethod() As String
        Dim cc As String = ""

        'Conditons for code 9 are (in CCA and CCB):
        'Code 10
        'Code 11
        'Code 17

        'Rules for CCC with code 11 are:
        'Code 90 only
        'Next all alpha characters *followed by*:
        'code 10 and not
        'code 11 or code 17
        '
        '*All alpha characters can be a number from
        '0-9 or a letter from A-Z.

        '----------- Get the encoding mode -----------------

        'Check for CCA and CCB modes

        ' A leading 10, 11 or 17 selects "10". An AI 11 or 17 that does not lead the data does not.
        If (UserDataToEncode.IndexOf("10") = 0) OrElse (UserDataToEncode.IndexOf("11") = 0) OrElse (UserDataToEncode.IndexOf("17") = 0) Then
            cc = "10"
        End If

        'Check the conditions for CCC
        If UserDataToEncode.IndexOf("90") = 0 Then

            'if this is a 90 determine what mode to run in
            Dim StringToCheck As String = UserDataToEncode.Substring(2)
            ' Ê is ChrW(202), the FNC_1 value. The scan stops at the first FNC1, which is kept as
            ' the last character. Being neither upper case nor a digit, it ends the loop with
            ' False.
            Dim LocationOfNewByte = StringToCheck.IndexOf("Ê"c)
            If LocationOfNewByte >= 0 Then
                StringToCheck = StringToCheck.Substring(0, LocationOfNewByte + 1)
            End If

            Dim OkForCCC As Boolean = False
            Dim MaxAheadToCheck = 0
            ' At most four characters after the 90 are read, and an empty remainder gives -1 so
            ' the loop does not run. "901234A" reads only "1234" and falls back to "0", while
            ' "9012A" selects "11".
            If StringToCheck.Length < 4 Then
                MaxAheadToCheck = StringToCheck.Length - 1
            Else
                MaxAheadToCheck = 3
            End If
            For i As Integer = 0 To MaxAheadToCheck
                If Char.IsUpper(StringToCheck, i) Then
                    OkForCCC = True
                    Exit For
                ElseIf Char.IsUpper(StringToCheck, i) = False AndAlso OkForCCC = False AndAlso Char.IsNumber(StringToCheck, i) = False Then
                    OkForCCC = False
                    Exit For
                End If
            Next

            ' A leading 90 decides alone. When no letter is found, cc is cleared even if the check
            ' above chose "10".
            If OkForCCC Then
                cc = "11"
            Else
                cc = ""
            End If
        End If

        'if no mode then set to GS1-128
        If cc = "" Then
            ' The GS1-128 fallback writes one "0" method bit, and the whole input goes to
            ' general-purpose compaction.
            cc = "0"
            GeneralPurposeData = UserDataToEncode
        End If

        Return cc
    End Function

    ''' <summary>Adapt as neccessary for use in other symbologies.</summary>
    Private Function GetCompressedDataField(ByVal EncodationMethod As String) As String

        Dim CompressedDataField As New StringBuilder

        'The general purpose data field or last pad fields
        'is usually implicit, but it can be explicitly set as well.

        'If no switch to the general purose data field (ESCS)
        'then the default is the general purose data field.
        'Using the ESCS is considered a language switch and the general
        'purose data field has to be reset to another language.

        '#####################################################################
        'Code 11           0    0    1    0    0     = ESC 3   (2 acounted for in general purpose data field)

        'escape sequence  10    4    1
        '                 10    5    1
        '                 11    0    
        '                 ststem character used
        'if no code 11 then (11) is not the start of the general purose data field.
        '######################################################################
        '     CCA purpose data field


        If EncodationMethod = "10" Then

            'Four bit linkage flag
            'far left most digit
            ' 0=the following characters are NOT the general purose data field
            ' 1=the following characters ARE the general purose data field
            ' if the next integer encountered is a 10 then linking (from this
            'point the link would be 0000 and the string would not be ended. Can return to 
            'calling function and check.)

            Dim LinkFlag As String = "" 'value of trailing digit
            Dim IntB1, IntB2, IntB3 As Integer 'Cols 1-3 byte characters
            Dim Number As Integer 'intger value of the byte string

            Dim BinaryString As String = "" 'string that holds the binary in binary
            ' the binary string is decalres as 16-bit becase
            ' 2 colums (data length of 16 bits) is the maximum.

            Try
                'assume default or no code 11
                Dim EscBLoc As Integer = 0
                Dim NewByteLocation As Integer = 0

                If (UserDataToEncode.IndexOf("11") = 0) OrElse (UserDataToEncode.IndexOf("17") = 0) Then
                    Dim EscSLoc As Integer = 0
                    If UserDataToEncode.Length > 10 Then
                        ' IndexOf with start 8 and count 2 only finds "10" starting exactly at
                        ' index 8, right after the two AI digits and the six date digits. The
                        ' length check keeps that range inside the string.
                        NewByteLocation = (UserDataToEncode.IndexOf("10", 8, 2))
                    End If

                    EscSLoc = UserDataToEncode.IndexOf("17")
                    EscBLoc = UserDataToEncode.IndexOf("11")

                    '#####################################################################################
                    'set up for 17 below
                    Dim IsOnlyNumbers As Boolean = False
                    ' Chars(2) to Chars(7) need at least eight characters. Shorter input throws
                    ' and lands in the Catch, and so does a non-digit date when Integer.Parse runs
                    ' below.
                    If Char.IsNumber(UserDataToEncode.Chars(2)) AndAlso _
                    Char.IsNumber(UserDataToEncode.Chars(3)) AndAlso _
                    Char.IsNumber(UserDataToEncode.Chars(4)) AndAlso _
                    Char.IsNumber(UserDataToEncode.Chars(5)) AndAlso _
                    Char.IsNumber(UserDataToEncode.Chars(6)) AndAlso _
                    Char.IsNumber(UserDataToEncode.Chars(7)) Then
                        IsOnlyNumbers = True
                    End If

                    If IsOnlyNumbers = True Then
                        If EscSLoc = 0 Then
                            Dim strED As String = UserDataToEncode.Substring(EscSLoc + 2, 6)
                            ' A leading 17 sets the link flag bit to 1 and a leading 11 sets it to
                            ' 0. The flag is written after the 16-bit date.
                            LinkFlag = "1"
                        End If
                        If EscBLoc = 0 Then
                            Dim strED As String = UserDataToEncode.Substring(EscBLoc + 2, 6)
                            LinkFlag = "0"
                        End If
                    Else
                        LinkFlag = "0"
                    End If

                    If LinkFlag <> "" Then
                        Dim LocN As Integer = 0  'hold location of escape sequence
                        IntB1 = Integer.Parse(UserDataToEncode.Substring(LocN + 2, 2))
                        IntB2 = Integer.Parse(UserDataToEncode.Substring(LocN + 4, 2))
                        IntB3 = Integer.Parse(UserDataToEncode.Substring(LocN + 6, 2))
                        ' Packs the six date digits YYMMDD into one number: YY*384 + (MM-1)*32 +
                        ' DD. 384 is 12*32, so months 1-12 and days 0-31 never overlap. 231015
                        ' gives 23*384 + 9*32 + 15 = 9135. The largest, 991231, gives 38399, which
                        ' fits the 16 bits padded below.
                        Number = IntB1 * 384 + (IntB2 - 1) * 32 + IntB3
                        BinaryString = ConvertToBinary(Number)
                        BinaryString = BinaryString.PadLeft(16, "0")
                        CompressedDataField.Append(BinaryString) 'add binary characters to binary string
                        CompressedDataField.Append(LinkFlag)
                    Else
                        CompressedDataField.Append("11")
                    End If
                    '#####################################################################################

                    'set the location of the cutoff


                    If NewByteLocation = 8 Then
                        ' For "1723101510AB", an AI 10 at index 8 starts the general-purpose data
                        ' at "AB". NewByteLocation stays 0 for inputs of 10 characters or fewer.
                        GeneralPurposeData = UserDataToEncode.Substring(NewByteLocation + 2)
                    End If

                ElseIf UserDataToEncode.IndexOf("10") = 0 Then

                    ' A leading AI 10 is dropped, and the rest goes to general-purpose compaction.
                    GeneralPurposeData = UserDataToEncode.Substring(2)

                    CompressedDataField.Append("11")

                End If

                ' This is the fallback when nothing above set the data: everything after the two
                ' AI digits and six date digits goes to general-purpose compaction, led by FNC1 so
                ' that it is not read as an AI 10 lot number (FNC1 alone when nothing follows).
                If GeneralPurposeData = "" AndAlso UserDataToEncode.IndexOf("10") <> 0 Then
                    GeneralPurposeData = ChrW(FNC_1) & UserDataToEncode.Substring(Math.Min(8, UserDataToEncode.Length))
                End If

            Catch

                ' A date that is not six digits goes as "no date" (11), and FNC1 then leads the
                ' whole data into general-purpose compaction.
                CompressedDataField.Append("11")
                GeneralPurposeData = ChrW(FNC_1) & UserDataToEncode
            End Try

        ElseIf EncodationMethod = "11" Then

            'Setup variables and get the numeric part of the encoded
            Dim NumberString As String = UserDataToEncode.Substring(2)
            Dim fnc1Location = NumberString.IndexOf("Ê"c)
            If fnc1Location >= 0 Then
                ' Cuts at the first FNC1, keeping it as the last character of NumberString.
                NumberString = NumberString.Substring(0, fnc1Location + 1)
            End If


            'Find if the string can be coded as alpha up to a comma or maximum of 4 characters 
            'IsAlphaEncodable1 = check as strict alpha string
            'IsAlphaEncodable2 = check as either an alpha or numeric string
            '   for alpha string check. That is, check to see if such is encodable
            'as an alpha-numeric string. This is the translation of a character
            'set 64 (alpha numeric) to an ISO646 (all characters) character set.
            ' Determine if the next is an alpha or numeric string (to the comma or a
            'maximum of 4 characters) can be encoded the next string in an
            'alphabetical (character set 64) set or an all character set (ISO 646).
            'For an all character set the subset (character set 64-alphabetic) 
            'is checked.
            If IsAlphaEncodable(NumberString.ToCharArray) Then
                CompressedDataField.Append("11")
                'Word codes
            Else
                If NumberString.Length >= 2 Then
                    If Char.IsNumber(NumberString, 0) AndAlso Char.IsNumber(NumberString, 1) Then
                        CompressedDataField.Append("10")
                    Else
                        CompressedDataField.Append("0")
                    End If
                Else
                    CompressedDataField.Append("0")
                End If
            End If

            ' to comma or maximum to 4 characters to the next starting area
            'for code 11

            ', or maximum to 4 characters to the next starting area

            ' When no FNC1 follows the 90 data, an extra 0 bit is written.
            If fnc1Location < 0 Then CompressedDataField.Append("0")

            Dim CodedNumbers As New StringBuilder
            Dim orgLetter As String = ""
            Dim LetterLocation As Integer = 0
            ' The digits before the first uppercase letter join one number, and that letter is
            ' kept. Data after the letter goes to general-purpose compaction.
            For n1 As Integer = 0 To NumberString.Length - 1
                If Char.IsNumber(NumberString, n1) Then
                    CodedNumbers.Append(NumberString.Substring(n1, 1))
                ElseIf Char.IsUpper(NumberString, n1) Then
                    orgLetter = NumberString.Substring(n1, 1)
                    LetterLocation = n1
                    Exit For
                End If
            Next

            'Get the value of the number
            Dim ValOfNumber As Integer

            If CodedNumbers.ToString = "" Then
                ValOfNumber = 0
            Else
                ValOfNumber = CInt(CodedNumbers.ToString)
            End If


            'Get the binary coding -- there are two possible styles and to be 
            'sure that the user always gets the correct one the data is figured 
            'out here instead of the ISO646Display control
            Dim BinaryCoding As String = IsInEncodation11Table(orgLetter)
            Dim BinaryNum As String = ""
            ' The short form needs a number below 31 and a letter from the 4-bit table, giving 5 +
            ' 4 bits. "9012B" gives 01100 then 0000. 31 is excluded because 11111 in the first
            ' five bits marks the long form below.
            If (ValOfNumber < 31) AndAlso (BinaryCoding <> "11111") Then
                BinaryNum = ConvertToBinary(ValOfNumber)
                BinaryNum = BinaryNum.PadLeft(5, "0")
                CompressedDataField.Append(BinaryNum)
                CompressedDataField.Append(BinaryCoding)
            Else
                ' The long form is 11111, then the number in 10 bits (up to 1023), then the letter
                ' as its offset from A in 5 bits. "90250Z" gives 11111 0011111010 11001. orgLetter
                ' must be non-empty here.
                CompressedDataField.Append("11111")
                BinaryNum = ConvertToBinary(ValOfNumber)
                BinaryNum = BinaryNum.PadLeft(10, "0")
                CompressedDataField.Append(BinaryNum)
                Dim IntContOrgVal As Integer = AscW(orgLetter.ToCharArray()(0))
                Dim OrgDiffToValOfA As Integer = IntContOrgVal - 65
                BinaryNum = ConvertToBinary(OrgDiffToValOfA)
                BinaryNum = BinaryNum.PadLeft(5, "0")
                CompressedDataField.Append(BinaryNum)
            End If

            GeneralPurposeData = UserDataToEncode.Substring(LetterLocation + 3)

        End If

        Return CompressedDataField.ToString
    End Function

    ''' <summary>
    ''' Sixteen letters have 4-bit codes. Any other input, the empty string included, returns the
    ''' 5-bit "11111", which callers compare against rather than checking the length.
    ''' </summary>
    Private Function IsInEncodation11Table(ByVal LetterToCheck As String) As String

        If LetterToCheck = "B" Then
            Return "0000"
        ElseIf LetterToCheck = "D" Then
            Return "0001"
        ElseIf LetterToCheck = "H" Then
            Return "0010"
        ElseIf LetterToCheck = "I" Then
            Return "0011"
        ElseIf LetterToCheck = "J" Then
            Return "0100"
        ElseIf LetterToCheck = "K" Then
            Return "0101"
        ElseIf LetterToCheck = "L" Then
            Return "0110"
        ElseIf LetterToCheck = "N" Then
            Return "0111"
        ElseIf LetterToCheck = "P" Then
            Return "1000"
        ElseIf LetterToCheck = "Q" Then
            Return "1001"
        ElseIf LetterToCheck = "R" Then
            Return "1010"
        ElseIf LetterToCheck = "S" Then
            Return "1011"
        ElseIf LetterToCheck = "T" Then
            Return "1100"
        ElseIf LetterToCheck = "V" Then
            Return "1101"
        ElseIf LetterToCheck = "W" Then
            Return "1110"
        ElseIf LetterToCheck = "Z" Then
            Return "1111"
        Else
            Return "11111"
        End If

    End Function

    Private Function IsAlphaEncodable(ByVal DataToTest As Char()) As Boolean
        For i As Integer = 0 To DataToTest.Length - 1
            If (Char.IsNumber(DataToTest(i))) = False AndAlso (Char.IsUpper(DataToTest(i))) = False AndAlso DataToTest(i) <> ChrW(FNC_1) Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Returns the plain binary digits of a non-negative value, working on value+1 with a strict
    ''' &gt; test. For 5: 6 &gt; 4 gives 1, 2 &gt; 2 gives 0, 2 &gt; 1 gives 1, so "101". The result
    ''' can carry one leading zero (3 gives "011"), and 0 gives "0". Callers set the width with
    ''' PadLeft, which never shortens a longer result.
    ''' </summary>
    Private Function ConvertToBinary(ByVal ValToConvert As Integer) As String
        Dim IntFromString As Integer = ValToConvert + 1
        Dim NumofDigits As Integer = 32
        'get the size of the given byte
        Do
            NumofDigits -= 1
        Loop Until IntFromString >= (Math.Pow(2, NumofDigits - 1))
        Dim binaryStr As String = ""
        For E As Integer = NumofDigits To 1 Step -1
            If IntFromString > (Math.Pow(2, E - 1)) Then
                IntFromString -= (Math.Pow(2, E - 1))
                binaryStr += "1"
            Else
                binaryStr += "0"
            End If
        Next
        Return binaryStr
    End Function


    Private Function DoGeneralPurposeCompaction(ByVal LengthOfEncodingMethodAndCompressed As Integer) As String

        '####################################### Start Code 9 plus numeric general purose data compaction #####################
        Dim dataToCompactCharString() As Char = GeneralPurposeData.ToCharArray()
        Dim DataCodeSet As New StringBuilder
        Dim TempVal As Integer = 0
        Dim TempString As String = ""

        'Flag to switch from code 9 general purpose 
        '#####################################################################################

        'Code 9
        '00 10 01 0001
        '--------------------
        '00100=010 0=Alphanumeric general purpose and return

        'if NO code 10 (valid as CCV Version 1)
        '(11) is the start of the general purpose data field.
        '#####################################################################################

        'else code 9 another escape code then Return Code Not Available
        'else no code 9 then the code is encoded with CC version 0 and
        'the general purposre data field is assumed.


        Dim CompactionMode As Integer = 1
        ' The three mode blocks are separate If statements, not ElseIf. A latch from numeric into
        ' alpha, or from alpha into ISO, hands the current character to the next block in the same
        ' pass. A latch back to a lower mode instead steps the loop variable back by one.
        For XCodingLoop = 0 To GeneralPurposeData.Length - 1
            Dim AdvanceToNextChar As Boolean = False

            Dim NumCharsToDequeueNumerically As Integer = 2

            'Numric Compaction
            If CompactionMode = 1 Then

                If XCodingLoop <= GeneralPurposeData.Length - NumCharsToDequeueNumerically Then
                    ' A pair is two digits, or a digit with FNC1 on either side. Two FNC1s never
                    ' pair.
                    If (Char.IsNumber(dataToCompactCharString(XCodingLoop)) = True AndAlso Char.IsNumber(dataToCompactCharString(XCodingLoop + 1)) = True) OrElse
                    (Char.IsNumber(dataToCompactCharString(XCodingLoop)) = True AndAlso dataToCompactCharString(XCodingLoop + 1) = ChrW(FNC_1)) OrElse
                    (Char.IsNumber(dataToCompactCharString(XCodingLoop + 1)) = True AndAlso dataToCompactCharString(XCodingLoop) = ChrW(FNC_1)) Then

                        'Do the code 10 casestring
                        DataCodeSet.Append(DoNumericEncoding(GeneralPurposeData.Substring(XCodingLoop, 2), 7))

                        ' The For variable is changed inside the loop. Adding one here skips the
                        ' second character of the pair just encoded, so Next moves past both.
                        XCodingLoop += 1
                        blnNumericLastCompaction = True
                    Else
                        AdvanceToNextChar = True
                    End If
                Else
                    AdvanceToNextChar = True
                End If

                If AdvanceToNextChar Then
                    ' At least two characters remain but they do not form a pair, so this latches
                    ' to alpha. The alpha block below then encodes this same character.
                    If (XCodingLoop <= GeneralPurposeData.Length - 2) Then
                        DataCodeSet.Append(NUMERIC_TO_ALPHA_LATCH)
                        CompactionMode = 2
                    End If

                    ' A trailing non-digit in numeric mode still needs the latch, because the
                    ' check above only latches when two or more characters remain.
                    If XCodingLoop = GeneralPurposeData.Length - 1 AndAlso (Char.IsNumber(dataToCompactCharString(XCodingLoop)) = False) Then
                        DataCodeSet.Append(NUMERIC_TO_ALPHA_LATCH)
                        CompactionMode = 2
                    End If

                    If XCodingLoop = GeneralPurposeData.Length - 1 AndAlso Char.IsNumber(dataToCompactCharString(XCodingLoop)) Then

                        'If in general purpose compaction mode 1 and near the end of the
                        'code then add a numeric mode switch

                        'find the number of rows and pad size using the
                        'general purpose compaction size and the size of the numeric information.
                        'Size of pad minus two to account of the code word numeric switch character and the
                        'character that will be added to the pad added

                        Dim NumberOfRows As Integer = Me.NumberOfRows(LengthOfEncodingMethodAndCompressed + DataCodeSet.Length)
                        ' Counts the bits left in the smallest symbol that holds what is written
                        ' so far. Example: 50 bits with 2 columns counts as 7 bytes, so 8 rows
                        ' holding 8 bytes (64 bits), leaving 14. If no row count fits, both
                        ' lookups give 0 and the remainder is negative, which takes the last
                        ' branch.
                        Dim MaxSymbolBytes As Integer = (Me.MaxSymbolBytes(NumberOfRows) * 8) - (LengthOfEncodingMethodAndCompressed + DataCodeSet.Length)

                        Dim PadSize As Integer = 0
                        If MaxSymbolBytes >= 7 Then
                            PadSize = Integer.Parse(GeneralPurposeData.Substring(XCodingLoop, 1))
                            ' With seven or more bits left, the final digit is paired with FNC1
                            ' (value 10) as 11*d + 10 + 8, the same as DoNumericEncoding on digit
                            ' plus FNC1. A 7 gives 95.
                            TempVal = (11 * PadSize) + 10 + 8
                            TempString = ConvertToBinary(TempVal)
                            DataCodeSet.Append(TempString.PadLeft(7, "0"))
                        ElseIf MaxSymbolBytes >= 4 AndAlso MaxSymbolBytes <= 6 Then
                            PadSize = Integer.Parse(GeneralPurposeData.Substring(XCodingLoop, 1))
                            ' With four to six bits left, the digit is written as d+1 in four
                            ' bits, so 0 gives "0001" and 9 gives "1010".
                            PadSize += 1
                            TempString = ConvertToBinary(PadSize)
                            DataCodeSet.Append(TempString.PadLeft(4, "0"))
                        Else
                            'Do the code 10 case
                            TempString = DoNumericEncoding(GeneralPurposeData.Substring(XCodingLoop, 1) + "Ê", 7)
                            DataCodeSet.Append(TempString)
                        End If

                        blnNumericLastCompaction = True
                    End If
                End If
            End If

            'Auto alphabetic compaction 2
            If CompactionMode = 2 Then

                'this mode can be entered into directly. If switching from
                'code 9 then the switch from the header to alpha will be an escape
                'followed by either an ISO646 (all characters), alpha code 64,
                'or numeric mode. This is set in Start Code 9.

                If dataToCompactCharString(XCodingLoop) = ChrW(FNC_1) Then

                    'code 128 encoding of FNC1, after which compaction returns to numeric
                    DataCodeSet.Append("01111")
                    CompactionMode = 1 : blnNumericLastCompaction = True

                ElseIf (Char.IsNumber(dataToCompactCharString(XCodingLoop)) = False) AndAlso (dataToCompactCharString(XCodingLoop) <> ChrW(FNC_1)) AndAlso ((dataToCompactCharString(XCodingLoop) > "Z"c) OrElse (dataToCompactCharString(XCodingLoop) < "A"c)) AndAlso dataToCompactCharString(XCodingLoop) <> "*"c AndAlso dataToCompactCharString(XCodingLoop) <> ","c AndAlso dataToCompactCharString(XCodingLoop) <> "-"c AndAlso dataToCompactCharString(XCodingLoop) <> "."c AndAlso dataToCompactCharString(XCodingLoop) <> "/"c Then

                    'the character can not be encoded in the alphanumeric
                    'set so switch to the ISO646 (all characters) set
                    DataCodeSet.Append(ALPHA_TO_ISO_LATCH)
                    ' The ISO block below then encodes this same character in this pass.
                    CompactionMode = 3

                Else

                    'switch back to numeric compaction if the next 6 characters
                    '(or the last 4 characters) are all digits
                    If (XCodingLoop <= GeneralPurposeData.Length - 6) Then
                        ' The stream returns to numeric only for a run of six digits, or when
                        ' exactly four digits end the data. Shorter runs stay in alpha.
                        If ((Char.IsNumber(dataToCompactCharString(XCodingLoop)) AndAlso Char.IsNumber(dataToCompactCharString(XCodingLoop + 1))) AndAlso Char.IsNumber(dataToCompactCharString(XCodingLoop + 2)) AndAlso Char.IsNumber(dataToCompactCharString(XCodingLoop + 3)) AndAlso Char.IsNumber(dataToCompactCharString(XCodingLoop + 4)) AndAlso Char.IsNumber(dataToCompactCharString(XCodingLoop + 5))) Then
                            DataCodeSet.Append(ALPHA_TO_NUMERIC_LATCH)
                            CompactionMode = 1
                            ' Stepping back one makes Next return to this same character, and the
                            ' numeric block reads it again in the following pass.
                            XCodingLoop -= 1
                        End If
                    ElseIf XCodingLoop = GeneralPurposeData.Length - 4 Then
                        If (Char.IsNumber(dataToCompactCharString(XCodingLoop)) AndAlso Char.IsNumber(dataToCompactCharString(XCodingLoop + 1))) AndAlso Char.IsNumber(dataToCompactCharString(XCodingLoop + 2)) AndAlso Char.IsNumber(dataToCompactCharString(XCodingLoop + 3)) Then
                            DataCodeSet.Append(ALPHA_TO_NUMERIC_LATCH)
                            CompactionMode = 1
                            XCodingLoop -= 1
                        End If
                    End If
                End If

                ' This is tested again because the look-ahead above may have latched back to
                ' numeric.
                If CompactionMode = 2 Then

                    If dataToCompactCharString(XCodingLoop) = "*"c Then
                        DataCodeSet.Append("111010")
                    ElseIf dataToCompactCharString(XCodingLoop) = ","c Then
                        DataCodeSet.Append("111011")
                    ElseIf dataToCompactCharString(XCodingLoop) = "-"c Then
                        DataCodeSet.Append("111100")
                    ElseIf dataToCompactCharString(XCodingLoop) = "."c Then
                        DataCodeSet.Append("111101")
                    ElseIf dataToCompactCharString(XCodingLoop) = "/"c Then
                        DataCodeSet.Append("111110")
                    ElseIf Char.IsNumber(dataToCompactCharString(XCodingLoop)) Then

                        ' Digits map to 5 to 14 ('0' is 48, and 48-43 = 5), which leaves 0 to 4
                        ' unused. Codes starting with "000", and the value 4 ("00100"), would read
                        ' as the latches. FNC1 takes 15 ("01111").
                        TempVal = AscW(dataToCompactCharString(XCodingLoop)) - 43
                        TempString = ConvertToBinary(TempVal)
                        DataCodeSet.Append(TempString.PadLeft(5, "0"))

                    ElseIf Char.IsUpper(dataToCompactCharString(XCodingLoop)) Then

                        ' Letters map to 32 to 57 ('A' 65-33 = 32, 'Z' gives 57). The leading 1 of
                        ' a 6-bit value keeps them apart from the 5-bit codes, which all start
                        ' with 0. The punctuation codes above use 58 to 62.
                        TempVal = AscW(dataToCompactCharString(XCodingLoop)) - 33
                        TempString = ConvertToBinary(TempVal)
                        DataCodeSet.Append(TempString.PadLeft(6, "0"))

                    End If
                    ' Tells the final byte padding that the stream is no longer in numeric mode.
                    blnNumericLastCompaction = False
                End If 'compaction=2
            End If

            'Auto alphabetic compaction 3

            If CompactionMode = 3 Then

                'this mode can NOT be entered into directly from the general
                'purose data field header. It can only be entered into from the
                'AUTO_ALPHABETIC_COMPACTION_2 as an ISO646 latch.

                If dataToCompactCharString(XCodingLoop) = ChrW(FNC_1) Then
                    'use the Code 128 set A- coding method, then back to numeric.

                    DataCodeSet.Append("01111")
                    CompactionMode = 1 : blnNumericLastCompaction = True
                Else

                    'At this point the characters are searched forward to see if it can
                    'switch back to the alphanumeric or the numeric compaction.
                    'If so the latch is set and the code is backed up one character
                    'to switch to the alphanumeric or numeric string
                    'compaction method.

                    Dim TestedAlphaNumeric As String = ""


                    ' ISOEncodingCheckAhead indexes the first four characters, so it is only
                    ' called with at least four remaining.
                    If GeneralPurposeData.Substring(XCodingLoop).Length >= 4 Then
                        TestedAlphaNumeric = ISOEncodingCheckAhead(GeneralPurposeData.Substring(XCodingLoop))
                    End If

                    If TestedAlphaNumeric = "" Then
                        ' With no qualifying run ahead, a single digit still latches back to
                        ' numeric from ISO.
                        If Char.IsNumber(dataToCompactCharString(XCodingLoop)) Then

                            DataCodeSet.Append(ALPHA_TO_NUMERIC_LATCH)
                            CompactionMode = 1
                            XCodingLoop -= 1
                        Else

                            TempString = GetISO646BinaryValue(dataToCompactCharString(XCodingLoop))
                            DataCodeSet.Append(TempString)
                            blnNumericLastCompaction = False
                        End If
                    Else
                        DataCodeSet.Append(TestedAlphaNumeric)

                        ' The strings are compared by value. ALPHA_TO_ISO_LATCH and
                        ' ISO_TO_ALPHANUMERIC_LATCH hold the same bits, as do
                        ' ALPHA_TO_NUMERIC_LATCH and ISO_TO_NUMERIC_LATCH, so this matches what
                        ' the look-ahead returns.
                        If TestedAlphaNumeric = ALPHA_TO_NUMERIC_LATCH Then
                            CompactionMode = 1
                        ElseIf TestedAlphaNumeric = ALPHA_TO_ISO_LATCH Then
                            CompactionMode = 2
                        End If
                        XCodingLoop -= 1
                    End If 'end alpha numeric test is true
                End If 'end if no an FNC_1 is found
            End If
        Next

        Return DataCodeSet.ToString
    End Function

    ''' <summary>
    ''' NumbersToEncode must have even length, since each two characters become one value
    ''' NumPadChars wide. An odd length reads past the end.
    ''' </summary>
    Private Function DoNumericEncoding(ByVal NumbersToEncode As String, ByVal NumPadChars As Integer) As String
        Dim EncodedStr As New StringBuilder
        Dim NumbersToEncodeChars() As Char = NumbersToEncode.ToCharArray

        For XNumEncoder As Integer = 0 To NumbersToEncode.Length - 1 Step 2

            Dim BytePartNum As Integer = 0
            Dim ColumnPartNum As Integer = 0
            Dim EncodedNumber As Integer = 0

            If Char.IsNumber(NumbersToEncodeChars(XNumEncoder)) Then
                BytePartNum = Integer.Parse(NumbersToEncode.Substring(XNumEncoder, 1))
            Else
                BytePartNum = 10
            End If
            If Char.IsNumber(NumbersToEncodeChars(XNumEncoder + 1)) Then
                ColumnPartNum = Integer.Parse(NumbersToEncode.Substring(XNumEncoder + 1, 1))
            Else
                ColumnPartNum = 10
            End If

            ' The pair value is 11 times the first digit plus the second plus 8, with FNC1
            ' counting as 10. "12" gives 21 (0010101), and "9" followed by FNC1 gives 117. Callers
            ' pass pairs with at least one digit, so the top value is 11*10+9+8 = 127 and always
            ' fits 7 bits. The lowest is 8, so no pair starts with the four zeros of
            ' NUMERIC_TO_ALPHA_LATCH.
            EncodedNumber = (11 * BytePartNum) + ColumnPartNum + 8
            EncodedStr.Append(ConvertToBinary(EncodedNumber).PadLeft(NumPadChars, "0"))

        Next

        Return EncodedStr.ToString
    End Function

    ''' <summary>
    ''' Returns the numeric latch when the first four characters are digits or FNC1 and the rest of
    ''' the look-ahead (up to ten) are numeric or alphanumeric. Returns the alphanumeric latch when
    ''' the first five are alphanumeric, and an empty string otherwise. Numeric wins when both hold.
    ''' </summary>
    Private Function ISOEncodingCheckAhead(ByVal StringToCheck As String) As String
        'this checks "ahead" to see if it is necessary to switch 
        'to numerics or back to alpha-numerics from the 
        'general purpose data field for alpha characters. When
        'entering this subroutine the first character seen is an
        'alpha and is known (a numeric would not encounter this 
        'code or take this branch. It is then checked if the next
        'characters (up to 10) are numeric or alpha numeric.

        'ISO646
        'This mode can be entered
        'to by value or by mode.
        ' __*_,_-_._/

        'ISO646

        'This mode can be entered
        'to by value or by mode.
        ' __"_%_&_'_(_)_*_+_,_-_._/_:_;_<_=_>_?_


        Dim EncodedString As String = ""
        Dim CharsToCheck As Integer = 0

        If StringToCheck.Length >= 10 Then
            CharsToCheck = 10
        Else
            CharsToCheck = StringToCheck.Length
        End If
        ' At most ten characters are copied. With fewer than four, the index reads below would
        ' throw.
        Dim CharArray() As Char = StringToCheck.ToCharArray(0, CharsToCheck)


        'Check numeric
        If (IsNumericEncodingChar(CharArray(0))) AndAlso _
           (IsNumericEncodingChar(CharArray(1))) AndAlso _
           (IsNumericEncodingChar(CharArray(2))) AndAlso _
           (IsNumericEncodingChar(CharArray(3))) Then

            Dim allNum As Boolean = True
            For n As Integer = 4 To CharsToCheck - 1
                If (IsNumericEncodingChar(CharArray(n)) = False) AndAlso (IsAlphanumericEncodingChar(CharArray(n)) = False) Then
                    allNum = False
                    Exit For
                End If
            Next

            If allNum Then
                EncodedString = ALPHA_TO_NUMERIC_LATCH
            End If
        End If

        'Check alpha
        If EncodedString = "" Then

            'Check alpha-numeric
            If (CharsToCheck >= 5) Then
                ' Only the first five characters decide this result; the loop below walks from
                ' index 4 back down to 0.
                If (IsAlphanumericEncodingChar(CharArray(0))) AndAlso _
                   (IsAlphanumericEncodingChar(CharArray(1))) AndAlso _
                   (IsAlphanumericEncodingChar(CharArray(2))) AndAlso _
                   (IsAlphanumericEncodingChar(CharArray(3))) AndAlso _
                   (IsAlphanumericEncodingChar(CharArray(4))) Then

                    Dim allAlphaNum As Boolean = True
                    Dim n As Integer = 4
                    Do While n <= CharsToCheck
                        If n < 0 Then
                            Exit Do
                        End If
                        If (IsAlphanumericEncodingChar(CharArray(n))) = False Then
                            allAlphaNum = False
                            Exit Do
                        End If
                        n -= 1
                    Loop
                    If (allAlphaNum = True) Then
                        EncodedString = ISO_TO_ALPHANUMERIC_LATCH
                    End If
                End If

            End If

        End If

        Return EncodedString
    End Function

    Private Function IsAlphanumericEncodingChar(ByVal CharToCheck As Char) As Boolean
        Dim bAlphanumericChar As Boolean = False

        If CharToCheck = "*"c Then
            bAlphanumericChar = True
        ElseIf CharToCheck = ","c Then
            bAlphanumericChar = True
        ElseIf CharToCheck = "-"c Then
            bAlphanumericChar = True
        ElseIf CharToCheck = "."c Then
            bAlphanumericChar = True
        ElseIf CharToCheck = "/"c Then
            bAlphanumericChar = True
        ElseIf Char.IsNumber(CharToCheck) Then
            bAlphanumericChar = True
        ElseIf Char.IsUpper(CharToCheck) Then
            bAlphanumericChar = True
        Else
            bAlphanumericChar = False
        End If

        Return bAlphanumericChar
    End Function



    Private Function IsNumericEncodingChar(ByVal CharToCheck As Char) As Boolean
        Dim bNumericChar As Boolean

        If Char.IsNumber(CharToCheck) Then
            bNumericChar = True
        ElseIf CharToCheck = ChrW(FNC_1) Then
            bNumericChar = True
        Else
            bNumericChar = False
        End If

        Return bNumericChar
    End Function

    Private Function GetISO646BinaryValue(ByVal CharToConvert As Char) As String

        Dim BinaryCode As String = ""
        Dim TempNum As Integer = 0

        If Char.IsNumber(CharToConvert) Then
            ' ISO mode shares the 5-bit digit codes with alpha mode. Uppercase becomes 7 bits from
            ' 64 ('A' 65-1), and lowercase 7 bits from 90 ('a' 97-7) up to 115 ('z'). The
            ' punctuation table uses 8-bit values from 232.
            TempNum = AscW(CharToConvert) - 43
            BinaryCode = ConvertToBinary(TempNum)
            BinaryCode = BinaryCode.PadLeft(5, "0")

        ElseIf CharToConvert = ChrW(FNC_1) Then
            'code 128 encoding of FNC1
            BinaryCode = "01111"

        ElseIf Char.IsUpper(CharToConvert) Then
            TempNum = AscW(CharToConvert) - 1
            BinaryCode = ConvertToBinary(TempNum)
            BinaryCode = BinaryCode.PadLeft(7, "0")

        ElseIf Char.IsLower(CharToConvert) Then
            TempNum = AscW(CharToConvert) - 7
            BinaryCode = ConvertToBinary(TempNum)
            BinaryCode = BinaryCode.PadLeft(7, "0")

        ElseIf CharToConvert = "!"c Then
            BinaryCode = "11101000"
        ElseIf CharToConvert = ControlChars.Quote Then
            BinaryCode = "11101001"
        ElseIf CharToConvert = "%"c Then
            BinaryCode = "11101010"
        ElseIf CharToConvert = "&"c Then
            BinaryCode = "11101011"
        ElseIf CharToConvert = "'"c Then
            BinaryCode = "11101100"
        ElseIf CharToConvert = "("c Then
            BinaryCode = "11101101"
        ElseIf CharToConvert = ")"c Then
            BinaryCode = "11101110"
        ElseIf CharToConvert = "*"c Then
            BinaryCode = "11101111"
        ElseIf CharToConvert = "+"c Then
            BinaryCode = "11110000"
        ElseIf CharToConvert = ","c Then
            BinaryCode = "11110001"
        ElseIf CharToConvert = "-"c Then
            BinaryCode = "11110010"
        ElseIf CharToConvert = "."c Then
            BinaryCode = "11110011"
        ElseIf CharToConvert = "/"c Then
            BinaryCode = "11110100"
        ElseIf CharToConvert = ":"c Then
            BinaryCode = "11110101"
        ElseIf CharToConvert = ";"c Then
            BinaryCode = "11110110"
        ElseIf CharToConvert = "<"c Then
            BinaryCode = "11110111"
        ElseIf CharToConvert = "="c Then
            BinaryCode = "11111000"
        ElseIf CharToConvert = ">"c Then
            BinaryCode = "11111001"
        ElseIf CharToConvert = "?"c Then
            BinaryCode = "11111010"
        ElseIf CharToConvert = "_"c Then
            BinaryCode = "11111011"
        ElseIf CharToConvert = " "c Then
            BinaryCode = "11111100"
        Else
            ' Characters outside this table give an empty code, so they add no bits.
            BinaryCode = ""
        End If

        Return BinaryCode

    End Function

End Class
End Namespace
