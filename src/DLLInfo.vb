''' <summary>
''' Same build-description constants as AztecDLLInfo but for PDF417; both modules expose identical
''' member names, so unqualified references are ambiguous and need the module prefix.
''' </summary>
<System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
Friend Module DLLInfo
    Public Const Year As String = "2022"
    Public Const Major As String = "04"
    Public Const Minor As String = "21"
    Public Const Product As String = "Server Control"
    Public Const Bitness As String = "0"
    Public Const Version As String = " - Demo Version"
    Public Const Symbology As String = "PDF417"
End Module
