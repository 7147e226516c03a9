''' <summary>
''' Edition flags fixed at compile time, plus the application's product name.
''' </summary>
Class VersionInfo
    'DO NOT CHANGE

    Public Const isFree As Boolean = False
    Public Const isPro As Boolean = True
    Public Const isRFID As Boolean = False
    Public Const isBankCheck As Boolean = False
    Public Const isEasyBarcode As Boolean = False

    Public Const ForceDemo As Boolean = True
    ''' <summary>
    ''' Shared rather than Const because ProductName is known only at run time.
    ''' </summary>
    Public Shared name As String = System.Windows.Forms.Application.ProductName
End Class
