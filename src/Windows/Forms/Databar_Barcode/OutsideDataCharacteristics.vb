' Sorts a value into one of five fixed groups and holds that group's parameters as read/write
' properties. The constructor and ResetCharacteristics both go through SetValues, so one instance
' can be reused for a new value. Each group starts where the previous one ends: the previous start
' plus the product of the previous group's odd and even total values. As a result, the groups
' cover 0 to 2840 without gaps.
Namespace Windows.Forms.Databar_Barcode
Public Class OutsideDataCharacteristics

    Private m_groupNumber As Integer
    Public Property GroupNumber() As Integer
        Get
            Return m_groupNumber
        End Get
        Set(ByVal value As Integer)
            m_groupNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Start of this group's range. Subtracting it from the input gives the position within the
    ''' group; for example, 500 lands in group 2 at offset 500 - 161 = 339.
    ''' </summary>
    Private m_sumOfPreviousGroups As Integer
    Public Property SumOfPreviousGroups() As Integer
        Get
            Return m_sumOfPreviousGroups
        End Get
        Set(ByVal value As Integer)
            m_sumOfPreviousGroups = value
        End Set
    End Property

    ''' <summary>
    ''' In every group the odd and even module counts add up to 16, for example 12 + 4 or 10 + 6.
    ''' </summary>
    Private m_oddSubsetModules As Integer
    Public Property OddSubsetModules() As Integer
        Get
            Return m_oddSubsetModules
        End Get
        Set(ByVal value As Integer)
            m_oddSubsetModules = value
        End Set
    End Property

    Private m_evenSubsetModules As Integer
    Public Property EvenSubsetModules() As Integer
        Get
            Return m_evenSubsetModules
        End Get
        Set(ByVal value As Integer)
            m_evenSubsetModules = value
        End Set
    End Property

    Private m_oddWidestElements As Integer
    Public Property OddWidestElements() As Integer
        Get
            Return m_oddWidestElements
        End Get
        Set(ByVal value As Integer)
            m_oddWidestElements = value
        End Set
    End Property

    Private m_evenWidestElements As Integer
    Public Property EvenWidestElements() As Integer
        Get
            Return m_evenWidestElements
        End Get
        Set(ByVal value As Integer)
            m_evenWidestElements = value
        End Set
    End Property

    ''' <summary>
    ''' Odd total times even total is the group's size. For group 2 that is 80 * 10 = 800, so 161 +
    ''' 800 = 961 starts group 3.
    ''' </summary>
    Private m_oddSubsetTotalValue As Integer
    Public Property OddSubsetTotalValue() As Integer
        Get
            Return m_oddSubsetTotalValue
        End Get
        Set(ByVal value As Integer)
            m_oddSubsetTotalValue = value
        End Set
    End Property

    Private m_evenSubsetTotalValue As Integer
    Public Property EvenSubsetTotalValue() As Integer
        Get
            Return m_evenSubsetTotalValue
        End Get
        Set(ByVal value As Integer)
            m_evenSubsetTotalValue = value
        End Set
    End Property

    Public Sub New(ByVal ValueRange As Long)
        SetValues(ValueRange)
    End Sub

    ''' <summary>
    ''' Overwrites every property using the same selection as the constructor, unless the value
    ''' matches no group.
    ''' </summary>
    Public Sub ResetCharacteristics(ByVal intNewValueRange As Long)
        SetValues(intNewValueRange)
    End Sub

    ''' <summary>
    ''' Values above 2840 match no branch and leave all fields unchanged: 0 after construction, or
    ''' the previous group's values after a reset. Values of 0 or below fall into group 1.
    ''' </summary>
    Private Sub SetValues(ByVal iValueRange As Long)
        ' Each upper bound is one less than the next group's SumOfPreviousGroups. Because of the
        ' branch order, the lower-bound checks in later branches always hold once reached.
        If iValueRange <= 160 Then
            m_groupNumber = 1
            m_sumOfPreviousGroups = 0
            m_oddSubsetModules = 12
            m_evenSubsetModules = 4
            m_oddWidestElements = 8
            m_evenWidestElements = 1
            m_oddSubsetTotalValue = 161
            m_evenSubsetTotalValue = 1
        ElseIf (iValueRange > 160 AndAlso _
              iValueRange <= 960) Then
            m_groupNumber = 2
            m_sumOfPreviousGroups = 161
            m_oddSubsetModules = 10
            m_evenSubsetModules = 6
            m_oddWidestElements = 6
            m_evenWidestElements = 3
            m_oddSubsetTotalValue = 80
            m_evenSubsetTotalValue = 10
        ElseIf (iValueRange > 960 AndAlso _
              iValueRange <= 2014) Then
            m_groupNumber = 3
            m_sumOfPreviousGroups = 961
            m_oddSubsetModules = 8
            m_evenSubsetModules = 8
            m_oddWidestElements = 4
            m_evenWidestElements = 5
            m_oddSubsetTotalValue = 31
            m_evenSubsetTotalValue = 34
        ElseIf (iValueRange > 2014 AndAlso _
              iValueRange <= 2714) Then
            m_groupNumber = 4
            m_sumOfPreviousGroups = 2015
            m_oddSubsetModules = 6
            m_evenSubsetModules = 10
            m_oddWidestElements = 3
            m_evenWidestElements = 6
            m_oddSubsetTotalValue = 10
            m_evenSubsetTotalValue = 70
        ElseIf (iValueRange > 2714 AndAlso _
              iValueRange <= 2840) Then
            ' Group 5 covers 2715 to 2840, and its 1 * 126 = 126 values end the range.
            m_groupNumber = 5
            m_sumOfPreviousGroups = 2715
            m_oddSubsetModules = 4
            m_evenSubsetModules = 12
            m_oddWidestElements = 1
            m_evenWidestElements = 8
            m_oddSubsetTotalValue = 1
            m_evenSubsetTotalValue = 126
        End If
    End Sub

End Class
End Namespace
