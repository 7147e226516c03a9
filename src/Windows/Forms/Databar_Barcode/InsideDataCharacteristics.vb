' Maps a value to one of four back-to-back groups and stores that group's fixed characteristics in
' public properties. The constructor and ResetCharacteristics both go through SetValues, so one
' instance can be reused for another value. In each group the odd and even subset modules add up
' to 15, and the widest elements add up to 9.
Namespace Windows.Forms.Databar_Barcode
Public Class InsideDataCharacteristics
#Region "  Exported data characteristics structure "
    Public Property GroupNumber As Integer

    Public Property SumOfPreviousGroups As Integer

    Public Property OddSubsetModules As Integer

    Public Property EvenSubsetModules As Integer

    Public Property OddWidestElements As Integer

    Public Property EvenWidestElements As Integer

    Public Property OddSubsetTotalValue As Integer

    Public Property EvenSubsetTotalValue As Integer

    Public Sub New(ValueRange As Long)
        SetValues(ValueRange)
    End Sub

    Public Sub ResetCharacteristics(ByVal intNewValueRange As Long)
        SetValues(intNewValueRange)
    End Sub

    ''' <summary>
    ''' Cases are tested from the top down. A value above 1596 matches no case, so every property
    ''' keeps its prior value, which is zero on a new instance. Negative values fall into group 1.
    ''' </summary>
    Private Sub SetValues(ByVal iValueRange As Long)
        Select Case iValueRange
            ' Each range's width equals OddSubsetTotalValue times EvenSubsetTotalValue; for
            ' example, 81 × 1 = 81 values from 1516 to 1596. The &H...S literals are Short values
            ' widened to Integer.
            Case 1516L To 1596L
                GroupNumber = &H4S
                SumOfPreviousGroups = 1516
                OddSubsetModules = &HBS
                EvenSubsetModules = &H4S
                OddWidestElements = &H8S
                EvenWidestElements = &H1S
                OddSubsetTotalValue = 81
                EvenSubsetTotalValue = &H1S
            Case 1036L To 1515L
                GroupNumber = &H3S
                SumOfPreviousGroups = 1036
                OddSubsetModules = &H9S
                EvenSubsetModules = &H6S
                OddWidestElements = &H6S
                EvenWidestElements = &H3S
                OddSubsetTotalValue = 48
                EvenSubsetTotalValue = &HAS
            ' Example: 1000 lands here, and subtracting SumOfPreviousGroups (&H150S = 336) leaves
            ' 664, which is inside this group's 20 × 35 = 700 values.
            Case 336L To 1035L
                GroupNumber = &H2S
                SumOfPreviousGroups = &H150S
                OddSubsetModules = &H7S
                EvenSubsetModules = &H8S
                OddWidestElements = &H4S
                EvenWidestElements = &H5S
                OddSubsetTotalValue = 20
                EvenSubsetTotalValue = &H23S
            Case Is <= 335L
                GroupNumber = &H1S
                SumOfPreviousGroups = &H0S
                OddSubsetModules = &H5S
                EvenSubsetModules = &HAS
                OddWidestElements = &H2S
                EvenWidestElements = &H7S
                OddSubsetTotalValue = &H4S
                EvenSubsetTotalValue = &H54S
        End Select
    End Sub
#End Region
End Class
End Namespace
