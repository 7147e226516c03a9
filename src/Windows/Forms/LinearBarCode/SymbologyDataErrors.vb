Namespace Windows.Forms.LinearBarCode
''' <summary>
''' Holds one error number and description. Clear sets them to 0 and "".
''' </summary>
Class SymbologyDataErrors
    ''' <summary>
    ''' Holds Nothing until the setter or Clear assigns it, so a new instance returns Nothing here
    ''' while a cleared one returns an empty string.
    ''' </summary>
    Private sErrorDescription As String
    ''' <summary>
    ''' Starts at 0, the value Clear also writes, so new and cleared instances match here.
    ''' </summary>
    Private iErrorNumber As Integer
    Public Property ErrorDescription() As String
        Get
            Return sErrorDescription
        End Get
        Set(ByVal Value As String)
            sErrorDescription = Value
        End Set
    End Property
    Public Property ErrorNumber() As Integer
        Get
            Return iErrorNumber
        End Get
        Set(ByVal Value As Integer)
            iErrorNumber = Value
        End Set
    End Property
    Public Sub Clear()
        iErrorNumber = 0
        sErrorDescription = ""
    End Sub
End Class
End Namespace
