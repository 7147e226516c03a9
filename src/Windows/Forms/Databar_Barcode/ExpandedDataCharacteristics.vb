' Picks one of five value groups for a DataBar expanded character value and holds that group's
' fixed parameters. These are its number, its first value, its odd and even module counts, its
' widest element sizes and its subset total values. The constructor and ResetCharacteristics both
' go through SetValues, so one instance can be reused for successive values by resetting it.
Namespace Windows.Forms.Databar_Barcode
Public Class ExpandedDataCharacteristics

    ''' <summary>
    ''' Builds the characteristics from the group that contains ValueRange.
    ''' </summary>
    Public Sub New(ValueRange As Int64)
        SetValues(ValueRange)
    End Sub

    ''' <summary>
    ''' Re-selects the group in place. If the new value matches no range, the previous group's
    ''' values are kept.
    ''' </summary>
    Public Sub ResetCharacteristics(intNewValueRange As Int64)
        SetValues(intNewValueRange)
    End Sub

#Region "Private Members"

    ''' <summary>
    ''' All eight fields are set together by SetValues. They stay zero on a new instance whose value
    ''' lies above every range.
    ''' </summary>
    Private _groupNumber As Integer
    Private _sumOfPreviousGroups As Integer
    Private _oddSubsetModules As Integer
    Private _evenSubsetModules As Integer
    Private _oddWidestElements As Integer
    Private _evenWidestElements As Integer
    Private _oddSubsetTotalValue As Integer
    Private _evenSubsetTotalValue As Integer

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Ranges are contiguous and inclusive: up to 347, 348–1387, 1388–2947, 2948–3987 and
    ''' 3988–4191. Values above 4191 change nothing.
    ''' </summary>
    Private Sub SetValues(iValueRange As Int64)

        ' Negative values also land here, because only the upper bound is tested.
        If iValueRange <= 347 Then
            _groupNumber = 1
            _sumOfPreviousGroups = 0
            _oddSubsetModules = 12
            ' In every group the odd and even module counts add up to 17, for example 12 + 5 here
            ' and 4 + 13 in group 5.
            _evenSubsetModules = 5
            _oddWidestElements = 7
            _evenWidestElements = 2
            _oddSubsetTotalValue = 87
            _evenSubsetTotalValue = 4
        ElseIf iValueRange > 347 AndAlso iValueRange <= 1387 Then
            _groupNumber = 2
            ' Each group's value equals its range's lower bound. For example, 1500 selects group
            ' 3, and 1500 − 1388 gives 112 within that group.
            _sumOfPreviousGroups = 348
            _oddSubsetModules = 10
            _evenSubsetModules = 7
            _oddWidestElements = 5
            _evenWidestElements = 4
            _oddSubsetTotalValue = 52
            _evenSubsetTotalValue = 20
        ElseIf iValueRange > 1387 AndAlso iValueRange <= 2947 Then
            _groupNumber = 3
            _sumOfPreviousGroups = 1388
            _oddSubsetModules = 8
            _evenSubsetModules = 9
            _oddWidestElements = 4
            _evenWidestElements = 5
            _oddSubsetTotalValue = 30
            _evenSubsetTotalValue = 52
        ElseIf iValueRange > 2947 AndAlso iValueRange <= 3987 Then
            _groupNumber = 4
            _sumOfPreviousGroups = 2948
            _oddSubsetModules = 6
            _evenSubsetModules = 11
            _oddWidestElements = 3
            _evenWidestElements = 6
            _oddSubsetTotalValue = 10
            _evenSubsetTotalValue = 104
        ElseIf iValueRange > 3987 AndAlso iValueRange <= 4191 Then
            _groupNumber = 5
            _sumOfPreviousGroups = 3988
            _oddSubsetModules = 4
            _evenSubsetModules = 13
            _oddWidestElements = 1
            _evenWidestElements = 8
            _oddSubsetTotalValue = 1
            _evenSubsetTotalValue = 204
        End If

    End Sub

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' The setters overwrite a single field without recomputing the others, so values assigned here
    ''' need not match any group's row.
    ''' </summary>
    Public Property GroupNumber() As Integer
        Get
            Return _groupNumber
        End Get
        Set(ByVal value As Integer)
            _groupNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the first value of the selected range, not a running total kept by this class.
    ''' </summary>
    Public Property SumOfPreviousGroups() As Integer
        Get
            Return _sumOfPreviousGroups
        End Get
        Set(ByVal value As Integer)
            _sumOfPreviousGroups = value
        End Set
    End Property

    Public Property OddSubsetModules() As Integer
        Get
            Return _oddSubsetModules
        End Get
        Set(ByVal value As Integer)
            _oddSubsetModules = value
        End Set
    End Property

    Public Property EvenSubsetModules() As Integer
        Get
            Return _evenSubsetModules
        End Get
        Set(ByVal value As Integer)
            _evenSubsetModules = value
        End Set
    End Property

    Public Property OddWidestElements() As Integer
        Get
            Return _oddWidestElements
        End Get
        Set(ByVal value As Integer)
            _oddWidestElements = value
        End Set
    End Property

    Public Property EvenWidestElements() As Integer
        Get
            Return _evenWidestElements
        End Get
        Set(ByVal value As Integer)
            _evenWidestElements = value
        End Set
    End Property

    Public Property OddSubsetTotalValue() As Integer
        Get
            Return _oddSubsetTotalValue
        End Get
        Set(ByVal value As Integer)
            _oddSubsetTotalValue = value
        End Set
    End Property

    ''' <summary>
    ''' The even subset total rises from group 1 to group 5 while the odd subset total falls.
    ''' </summary>
    Public Property EvenSubsetTotalValue() As Integer
        Get
            Return _evenSubsetTotalValue
        End Get
        Set(ByVal value As Integer)
            _evenSubsetTotalValue = value
        End Set
    End Property

#End Region

End Class
End Namespace
