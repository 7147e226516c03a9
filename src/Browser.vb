Imports MidaDex.Windows.Forms.LinearBarCode
Imports System.Runtime.InteropServices

Public Class Browser

    ''' <summary>
    ''' Falls back from Process.Start to Shell and, if both throw, asks the user to open the address
    ''' by hand; DescriptionOfURL appears only in that message.
    ''' </summary>
    Public Shared Sub Open(ByVal url As String, Optional ByVal DescriptionOfURL As String = "")
        Try
            System.Diagnostics.Process.Start(url)
        Catch ex As Exception
            Try
                Shell(url)
            Catch ex2 As Exception
                MsgBox("Please open " & url & " " & DescriptionOfURL, MsgBoxStyle.OkOnly, "NOTE:")
            End Try
        End Try
    End Sub
End Class
