' Stand-in for WMI's root\cimv2 service object (SWbemServices), with only what WMIFunctions asks:
' ExecQuery over Win32_Service filtered by Name. The print spooler here is the CUPS scheduler: the
' service Spooler is "Running" when `lpstat -r` answers that the scheduler is running, else "Stopped".
Friend Class WMIService
    Public Class Win32_Service
        Public State As String
    End Class

    Public Function ExecQuery(ByVal query As String) As List(Of Win32_Service)
        Dim services As New List(Of Win32_Service)
        Dim name As String = Text.RegularExpressions.Regex.Match(query, "from\s+Win32_Service\s+where\s+Name\s*=\s*'([^']*)'", Text.RegularExpressions.RegexOptions.IgnoreCase).Groups(1).Value
        If name.Equals("Spooler", StringComparison.OrdinalIgnoreCase) Then
            Dim info As New ProcessStartInfo("lpstat", "-r") With {.UseShellExecute = False, .RedirectStandardOutput = True}
            info.EnvironmentVariables("LC_ALL") = "C"
            Using p As Process = Process.Start(info)
                Dim answer As String = p.StandardOutput.ReadToEnd()
                p.WaitForExit()
                services.Add(New Win32_Service With {.State = If(answer.Contains("scheduler is running"), "Running", "Stopped")})
            End Using
        End If
        Return services
    End Function
End Class
