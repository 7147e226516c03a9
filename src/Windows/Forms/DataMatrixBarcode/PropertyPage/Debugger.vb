' Reports an exception by writing a header, the failing method, the source, the message, any inner
' exception and the stack trace to PropertyPageError.txt in the startup folder. It then shows the
' same details in a message box, or a simpler message box if reporting fails.
Namespace Windows.Forms.DataMatrixBarcode.PropertyPage
Public Class Debugger
    Public Shared Sub errorOut(ByVal headerMesg As String, ByVal ex As Exception)
        Dim stackTrace As String = ""
        Dim innerEx As String = ""

        Try
            If ex IsNot Nothing Then
                stackTrace = ex.StackTrace.ToString
                innerEx = String.Concat(ex.Source, " - ", ex.Message, " ", ex.InnerException)
            End If
        Catch
            ' If reading the exception's details throws, the header text is shown in their place.
            innerEx = headerMesg
        End Try
        Try
            ' CreateText overwrites the file, so it holds only the latest report.
            Dim s As System.IO.StreamWriter = System.IO.File.CreateText(System.Windows.Forms.Application.StartupPath & "\PropertyPageError.txt")
            s.WriteLine(headerMesg & ex.TargetSite.ToString)
            s.WriteLine("-------------------------------------------------------------")
            s.WriteLine(innerEx)
            s.WriteLine(stackTrace)
            s.WriteLine("-------------------------------------------------------------")
            s.Close()
            System.Windows.Forms.MessageBox.Show(headerMesg & " unhandled error in (" & ex.TargetSite.ToString & ")" & vbLf & innerEx, "ERROR - " & headerMesg)
        Catch ex2 As Exception
            System.Windows.Forms.MessageBox.Show("Error reporting error: " & innerEx & vbLf & "in" & ex2.Source & " - " & ex2.Message & vbLf & ex2.StackTrace.ToString)
        End Try
    End Sub
End Class
End Namespace
