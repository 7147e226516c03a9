''' <summary>
''' Fixed text constants describing this build's year, version parts, product and Aztec symbology,
''' kept Friend and hidden from IntelliSense by EditorBrowsable Never.
''' </summary>
<System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
Friend Module AztecDLLInfo
    Public Const Year As String = "2022"
    Public Const Major As String = "04"
    Public Const Minor As String = "21"
    Public Const Product As String = "Server Control"
    Public Const Bitness As String = "0"
    Public Const Version As String = " - Demo Version"
    Public Const Symbology As String = "Aztec"
End Module
