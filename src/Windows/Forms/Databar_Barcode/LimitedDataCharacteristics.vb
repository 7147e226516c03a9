' Maps a value in the range 0 to 2013570 to one of seven back-to-back groups and stores that
' group's fixed characteristics. It has the same shape as the four-group InsideDataCharacteristics
' table but covers a wider range. Construction and ResetCharacteristics both call SetValues, so an
' instance can be reset for another value. In every group the odd and even subset modules add up
' to 26, and the widest elements add up to 9.
Namespace Windows.Forms.Databar_Barcode
Public Class LimitedDataCharacteristics
#Region "  Exported data characteristics structure "
    <System.ComponentModel.Description("The unique group identifier for the table")>
    Public Property GroupNumber As Integer

    <System.ComponentModel.Description("The sum of all previous groups")>
    Public Property SumOfPreviousGroups As Integer

    <System.ComponentModel.Description("The total number of single x dimensions in the odd bars for the section based on the data value.")>
    Public Property OddSubsetModules As Integer

    <System.ComponentModel.Description("The total number of single x dimensions in the even bars for the section based on the data value.")>
    Public Property EvenSubsetModules As Integer

    <System.ComponentModel.Description("The largest bar width for the odd bars in the section.")>
    Public Property OddWidestElements As Integer

    <System.ComponentModel.Description("The largest bar width for the even bars in the section.")>
    Public Property EvenWidestElements As Integer

    <System.ComponentModel.Description("Total value of the odd subset modules.")>
    Public Property OddSubsetTotalValue As Integer

    <System.ComponentModel.Description("Total value of the even subset modules.")>
    Public Property EvenSubsetTotalValue As Integer

    Public Sub New(ValueRange As Long)
        SetValues(ValueRange)
    End Sub

    ''' <summary>
    ''' Overwrites all eight properties when the new value falls inside a range; otherwise it leaves
    ''' them as they were.
    ''' </summary>
    Public Sub ResetCharacteristics(ByVal intNewValueRange As Long)
        SetValues(intNewValueRange)
    End Sub

    ''' <summary>
    ''' The ranges have no gaps. Each group starts at its SumOfPreviousGroups, which is the previous
    ''' group's start plus that previous group's OddSubsetTotalValue × EvenSubsetTotalValue. Values
    ''' above 2013570 match no case.
    ''' </summary>
    Private Sub SetValues(ByVal iValueRange As Long)
        Select Case iValueRange
            ' Check: 1 × 16632 = 16632 = 2013570 − 1996939 + 1, so 2013570 is the largest value
            ' that any case accepts.
            Case 1996939L To 2013570L
                GroupNumber = 7
                SumOfPreviousGroups = 1996939
                OddSubsetModules = 7
                EvenSubsetModules = 19
                OddWidestElements = 1
                EvenWidestElements = 8
                OddSubsetTotalValue = 1
                EvenSubsetTotalValue = 16632
            Case 1979845L To 1996938L
                GroupNumber = 6
                SumOfPreviousGroups = 1979845
                OddSubsetModules = 19
                EvenSubsetModules = 7
                OddWidestElements = 8
                EvenWidestElements = 1
                OddSubsetTotalValue = 17094
                EvenSubsetTotalValue = 1
            ' Example: 1500000 lands here, and 1500000 − 1491021 = 8979, which lies within this
            ' group's 203 × 2408 = 488824 values.
            Case 1491021L To 1979844L
                GroupNumber = 5
                SumOfPreviousGroups = 1491021
                OddSubsetModules = 11
                EvenSubsetModules = 15
                OddWidestElements = 4
                EvenWidestElements = 5
                OddSubsetTotalValue = 203
                EvenSubsetTotalValue = 2408
            Case 1000776L To 1491020L
                GroupNumber = 4
                SumOfPreviousGroups = 1000776
                OddSubsetModules = 15
                EvenSubsetModules = 11
                OddWidestElements = 5
                EvenWidestElements = 4
                OddSubsetTotalValue = 2415
                EvenSubsetTotalValue = 203
            Case 820064L To 1000775L
                GroupNumber = 3
                SumOfPreviousGroups = 820064
                OddSubsetModules = 9
                EvenSubsetModules = 17
                OddWidestElements = 3
                EvenWidestElements = 6
                OddSubsetTotalValue = 28
                EvenSubsetTotalValue = 6454
            ' The modules split evenly here (13 and 13), but the widest elements stay uneven at 5
            ' and 4, keeping their sum at 9.
            Case 183064L To 820063L
                GroupNumber = 2
                SumOfPreviousGroups = 183064
                OddSubsetModules = 13
                EvenSubsetModules = 13
                OddWidestElements = 5
                EvenWidestElements = 4
                OddSubsetTotalValue = 875
                EvenSubsetTotalValue = 728
            ' Negative values also fall here. The hex literals give 17 and 9 modules, widths of 6
            ' and 3, and an even total of 28, so 6538 × 28 = 183064 values cover 0 to 183063.
            Case Is <= 183063L
                GroupNumber = &H1
                SumOfPreviousGroups = 0
                OddSubsetModules = &H11
                EvenSubsetModules = &H9
                OddWidestElements = &H6
                EvenWidestElements = &H3
                OddSubsetTotalValue = 6538
                EvenSubsetTotalValue = &H1C
        End Select
    End Sub
#End Region
End Class
End Namespace
