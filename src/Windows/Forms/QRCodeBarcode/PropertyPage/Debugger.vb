' Reports an exception by overwriting PropertyPageError.txt in the application's startup folder
' with the header, source, message, inner exception and stack trace, then showing them in a
' message box, and shows a second message box instead if any of that fails.
Namespace Windows.Forms.QRCodeBarcode.PropertyPage

    Public Class Debugger
        Public Shared Sub errorOut(ByVal headerMesg As String, ByVal ex As Exception)
            Dim st As String = ""
            Dim excepMesg As String = ""
            Try

                If Not ex Is Nothing Then
                    st = ex.StackTrace.ToString
                    excepMesg = String.Concat(ex.Source, " - ", ex.Message, " ", ex.InnerException)
                End If
            Catch
                excepMesg = headerMesg
            End Try

            Dim objWriter As System.IO.StreamWriter
            Try
                ' File.CreateText replaces any earlier file, so it holds only the latest reported
                ' error; a failure while writing or showing lands in the Catch below.
                objWriter = System.IO.File.CreateText(Application.StartupPath & "\PropertyPageError.txt")
                objWriter.WriteLine(headerMesg & ex.TargetSite.ToString)
                objWriter.WriteLine("-------------------------------------------------------------")
                objWriter.WriteLine(excepMesg)
                objWriter.WriteLine(st)
                objWriter.WriteLine("-------------------------------------------------------------")
                objWriter.Close()
                MessageBox.Show(headerMesg & " unhandled error in (" & ex.TargetSite.ToString & ")" & vbLf & excepMesg, "ERROR - " & headerMesg)
            Catch ex2 As Exception
                MessageBox.Show("Error reporting error: " & excepMesg & vbLf & "in" & ex2.Source & " - " & ex2.Message & vbLf & ex2.StackTrace.ToString)
            End Try
        End Sub
    End Class
End Namespace
