' Reports an exception by overwriting PropertyPageError.txt in the application's startup folder
' with the header, the method that threw, and the source, message, inner exception and stack
' trace. It then shows the same details in a message box. If writing the log or showing the box
' throws, a second message box reports that failure instead.
Imports System.Windows.Forms
Imports System.IO
Imports System

Namespace Windows.Forms.Databar_Barcode.PropertyPage
Public Class Debugger

    Public Shared Sub errorOut(ByVal headerMesg As String, ByVal ex As Exception)
        Dim stackTrace As String = ""
        Dim innerEx As String = ""
        ' Gathering the details is guarded on its own, so a failure there still leaves the header
        ' as the logged text.
        Try
            If Not ex Is Nothing Then
                stackTrace = ex.StackTrace.ToString
                innerEx = String.Concat(ex.Source, " - ", ex.Message, " ", ex.InnerException)
            End If
        Catch
            innerEx = headerMesg
        End Try
        Try
            'log the error to a file
            Dim fs As StreamWriter = File.CreateText(Application.StartupPath & "\PropertyPageError.txt")
            fs.WriteLine(headerMesg & ex.TargetSite.ToString)
            fs.WriteLine("-------------------------------------------------------------")
            fs.WriteLine(innerEx)
            fs.WriteLine(stackTrace)
            fs.WriteLine("-------------------------------------------------------------")
            fs.Close()

            'show the message to the user
            MessageBox.Show(headerMesg & " unhandled error in (" & ex.TargetSite.ToString & ")" & vbLf & innerEx, "ERROR - " & headerMesg)
        Catch ex2 As Exception
            MessageBox.Show("Error reporting error: " & innerEx & vbLf & "in" & ex2.Source & " - " & ex2.Message & vbLf & ex2.StackTrace.ToString)
        End Try
    End Sub
End Class
End Namespace
