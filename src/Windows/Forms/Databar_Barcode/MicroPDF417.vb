Namespace Windows.Forms.Databar_Barcode
''' <summary>
''' MicroPDF417 symbols (ISO/IEC 24728): the CC-A and CC-B components of a composite symbol and
''' the standalone MicroPDF417 symbology of the Databar control.
''' </summary>
Public Class MicroPDF417

    Public Enum MicroPDF417_CompactionModes
        Text = 0
        Binary = 1
    End Enum

    ''' <summary>The 52 left and right (0) and centre (1) row address patterns, 10 modules each.</summary>
    Private Shared ReadOnly RAPs()() As Integer = {
        New Integer() {802, 930, 946, 818, 882, 890, 826, 954, 922, 986, 970, 906, 778,
                       794, 786, 914, 978, 982, 980, 916, 948, 932, 934, 942, 940, 936,
                       808, 812, 814, 806, 822, 950, 918, 790, 788, 820, 884, 868, 870,
                       878, 876, 872, 840, 856, 860, 862, 846, 844, 836, 838, 834, 866},
        New Integer() {718, 590, 622, 558, 550, 566, 534, 530, 538, 570, 562, 546, 610,
                       626, 634, 762, 754, 758, 630, 628, 612, 614, 582, 578, 706, 738,
                       742, 740, 748, 620, 556, 552, 616, 744, 712, 716, 708, 710, 646,
                       654, 652, 668, 664, 696, 688, 656, 720, 592, 600, 604, 732, 734}}

    ''' <summary>
    ''' Symbol sizes in order of capacity: columns, rows, error correction codewords and the
    ''' starting left, centre and right row address patterns. The CC-A sizes (ISO/IEC 24723)
    ''' come first, then the MicroPDF417 sizes.
    ''' </summary>
    Private Shared ReadOnly CCAMetrics()() As Integer = {
        New Integer() {2, 5, 4, 39, 0, 19}, New Integer() {2, 6, 4, 1, 0, 33}, New Integer() {2, 7, 5, 32, 0, 12},
        New Integer() {2, 8, 5, 8, 0, 40}, New Integer() {2, 9, 6, 14, 0, 46}, New Integer() {2, 10, 6, 43, 0, 23},
        New Integer() {2, 12, 7, 20, 0, 52}, New Integer() {3, 4, 4, 11, 43, 23}, New Integer() {3, 5, 5, 1, 33, 13},
        New Integer() {3, 6, 6, 5, 37, 17}, New Integer() {3, 7, 7, 15, 47, 27}, New Integer() {3, 8, 7, 21, 1, 33},
        New Integer() {4, 3, 4, 40, 20, 52}, New Integer() {4, 4, 5, 43, 23, 3}, New Integer() {4, 5, 6, 46, 26, 6},
        New Integer() {4, 6, 7, 34, 14, 46}, New Integer() {4, 7, 8, 29, 9, 41}}
    Private Shared ReadOnly Metrics()() As Integer = {
        New Integer() {1, 11, 7, 1, 0, 9}, New Integer() {1, 14, 7, 8, 0, 8}, New Integer() {1, 17, 7, 36, 0, 36},
        New Integer() {1, 20, 8, 19, 0, 19}, New Integer() {1, 24, 8, 9, 0, 17}, New Integer() {1, 28, 8, 25, 0, 33},
        New Integer() {2, 8, 8, 1, 0, 1}, New Integer() {2, 11, 9, 1, 0, 9}, New Integer() {2, 14, 9, 8, 0, 8},
        New Integer() {2, 17, 10, 36, 0, 36}, New Integer() {2, 20, 11, 19, 0, 19}, New Integer() {2, 23, 13, 9, 0, 17},
        New Integer() {2, 26, 15, 27, 0, 35}, New Integer() {3, 6, 12, 1, 1, 1}, New Integer() {3, 8, 14, 7, 7, 7},
        New Integer() {3, 10, 16, 15, 15, 15}, New Integer() {3, 12, 18, 25, 25, 25}, New Integer() {3, 15, 21, 37, 37, 37},
        New Integer() {3, 20, 26, 1, 17, 33}, New Integer() {3, 26, 32, 1, 9, 17}, New Integer() {3, 32, 38, 21, 29, 37},
        New Integer() {3, 38, 44, 15, 31, 47}, New Integer() {3, 44, 50, 1, 25, 49}, New Integer() {4, 4, 8, 47, 19, 43},
        New Integer() {4, 6, 12, 1, 1, 1}, New Integer() {4, 8, 14, 7, 7, 7}, New Integer() {4, 10, 16, 15, 15, 15},
        New Integer() {4, 12, 18, 25, 25, 25}, New Integer() {4, 15, 21, 37, 37, 37}, New Integer() {4, 20, 26, 1, 17, 33},
        New Integer() {4, 26, 32, 1, 9, 17}, New Integer() {4, 32, 38, 21, 29, 37}, New Integer() {4, 38, 44, 15, 31, 47},
        New Integer() {4, 44, 50, 1, 25, 49}}

    Private Shared Function RAPModules(ByVal rap As Integer, ByVal centre As Integer) As String
        Return Convert.ToString(RAPs(centre)(rap), 2).PadLeft(10, "0"c)
    End Function

    ''' <summary>
    ''' The module rows of the smallest symbol of the given columns (0: any) that holds the
    ''' codewords, padded with 900 and followed by its error correction. cca picks the CC-A sizes,
    ''' whose 3-column form has no left row address pattern. Returns Nothing when nothing fits.
    ''' </summary>
    Friend Shared Function Encode(ByVal data As IList(Of Integer), ByVal columns As Integer, ByVal cca As Boolean) As List(Of String)
        Dim m() As Integer = Nothing
        For Each candidate As Integer() In If(cca, CCAMetrics, Metrics)
            If (columns = 0 OrElse candidate(0) = columns) AndAlso candidate(0) * candidate(1) - candidate(2) >= data.Count Then
                m = candidate
                Exit For
            End If
        Next
        If m Is Nothing Then Return Nothing
        Dim c As Integer = m(0), r As Integer = m(1), k As Integer = m(2)
        Dim cws As New List(Of Integer)(data)
        While cws.Count < c * r - k
            cws.Add(900)
        End While
        cws.AddRange(PDF417.ErrorCodewords(cws, k))
        Dim rows As New List(Of String)
        For i As Integer = 0 To r - 1
            Dim cluster As Integer = (i + m(3) - 1) Mod 3
            Dim left As String = RAPModules((i + m(3) - 1) Mod 52, 0)
            Dim centre As String = RAPModules((i + m(4) - 1 + 52) Mod 52, 1)
            Dim right As String = RAPModules((i + m(5) - 1) Mod 52, 0)
            Dim sb As New System.Text.StringBuilder
            If Not (c = 3 AndAlso cca) Then sb.Append(left)
            For j As Integer = 0 To c - 1
                If (c = 3 AndAlso j = 1) OrElse (c = 4 AndAlso j = 2) Then sb.Append(centre)
                sb.Append(PDF417.CodewordModules(cws(i * c + j), cluster))
            Next
            sb.Append(right).Append("1")
            rows.Add(sb.ToString)
        Next
        Return rows
    End Function

End Class
End Namespace
