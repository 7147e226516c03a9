' Stand-in for Microsoft.VisualBasic.Interaction.GetObject where it is asked for WMI: Mono binds no
' "winmgmts:" moniker (Marshal.BindToMoniker is not implemented), so such a moniker gets the WMI
' stand-in (WMIService); any other call goes on to the runtime's GetObject. An unqualified
' GetObject in the project binds to this module of the root namespace first.
Friend Module GetObjectStandIn
    Friend Function GetObject(Optional ByVal PathName As String = Nothing, Optional ByVal [Class] As String = Nothing) As Object
        If PathName IsNot Nothing AndAlso PathName.StartsWith("winmgmts:", StringComparison.OrdinalIgnoreCase) Then Return New WMIService()
        Return Microsoft.VisualBasic.Interaction.GetObject(PathName, [Class])
    End Function
End Module
