Namespace Windows.Forms.LinearBarCode
''' <summary>
''' Start and end positions as Single values, with no unit fixed here.
''' </summary>
Class UPCHRTextPositions
    ''' <summary>
    ''' All seven fields are Single and start at 0 when an instance is created, so a new object
    ''' reads 0 for every position.
    ''' </summary>
    Private iFirstCharacterStart As Single
    Private iSecondCharacterStart As Single
    Private iThirdCharacterStart As Single
    Private iFourthCharacterStart As Single
    Private iSupplementStart As Single
    ''' <summary>
    ''' The end fields are written only through their setters; Clear skips them, so a reused
    ''' instance keeps the previous end values until they are set again.
    ''' </summary>
    Private iSecondCharacterEnd As Single
    Private iThirdCharacterEnd As Single
    ''' <summary>
    ''' The setter stores the value as given, so nothing here keeps an end at or after its matching
    ''' start.
    ''' </summary>
    Public Property SecondCharacterEnd() As Single
        Get
            Return iSecondCharacterEnd
        End Get
        Set(ByVal Value As Single)
            iSecondCharacterEnd = Value
        End Set
    End Property
    Public Property ThirdCharacterEnd() As Single
        Get
            Return iThirdCharacterEnd
        End Get
        Set(ByVal Value As Single)
            iThirdCharacterEnd = Value
        End Set
    End Property
    Public Property FirstCharacterStart() As Single
        Get
            Return iFirstCharacterStart
        End Get
        Set(ByVal Value As Single)
            iFirstCharacterStart = Value
        End Set
    End Property
    Public Property SecondCharacterStart() As Single
        Get
            Return iSecondCharacterStart
        End Get
        Set(ByVal Value As Single)
            iSecondCharacterStart = Value
        End Set
    End Property
    Public Property ThirdCharacterStart() As Single
        Get
            Return iThirdCharacterStart
        End Get
        Set(ByVal Value As Single)
            iThirdCharacterStart = Value
        End Set
    End Property
    Public Property FourthCharacterStart() As Single
        Get
            Return iFourthCharacterStart
        End Get
        Set(ByVal Value As Single)
            iFourthCharacterStart = Value
        End Set
    End Property
    ''' <summary>
    ''' The supplement start is stored apart from the four character starts, with no ordering
    ''' between them enforced here.
    ''' </summary>
    Public Property SupplementStart() As Single
        Get
            Return iSupplementStart
        End Get
        Set(ByVal Value As Single)
            iSupplementStart = Value
        End Set
    End Property
    ''' <summary>
    ''' Resets the five start positions only. SecondCharacterEnd and ThirdCharacterEnd keep their
    ''' values.
    ''' </summary>
    Public Sub Clear()
        ' After Clear, every start reads 0 while an end may keep an old value, for example
        ' SecondCharacterStart 0 with SecondCharacterEnd still 12.5.
        iFirstCharacterStart = 0
        iSecondCharacterStart = 0
        iThirdCharacterStart = 0
        iFourthCharacterStart = 0
        iSupplementStart = 0
    End Sub
End Class
End Namespace
