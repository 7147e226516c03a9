Imports System.Windows.Forms
Imports System.IO
Imports System

Namespace Windows.Forms.Databar_Barcode.PropertyPage
Public Class Debugger

    ''' <summary>
    ''' Writes the details to PropertyPageError.txt in the startup folder, then shows them to the
    ''' user.
    ''' </summary>
    Public Shared Sub errorOut(ByVal headerMesg As String, ByVal ex As Exception)
        Dim tstr As String = ""
        Dim tstr2 As String = ""
        Try
            If Not ex Is Nothing Then
                tstr = ex.StackTrace.ToString
                tstr2 = String.Concat(ex.Source, " - ", ex.Message, " ", ex.InnerException)
            End If
        Catch
            ' If the exception's details cannot be read, the header stands in as the description.
            tstr2 = headerMesg
        End Try
        Try
            'log the error to a file
            Dim fs As StreamWriter = File.CreateText(Application.StartupPath & "\PropertyPageError.txt")
            ' CreateText overwrites the file, so it holds only the latest error.
            fs.WriteLine(headerMesg & ex.TargetSite.ToString)
            fs.WriteLine("-------------------------------------------------------------")
            fs.WriteLine(tstr2)
            fs.WriteLine(tstr)
            fs.WriteLine("-------------------------------------------------------------")
            fs.Close()

            'show the message to the user
            MessageBox.Show(headerMesg & " unhandled error in (" & ex.TargetSite.ToString & ")" & vbLf & tstr2, "ERROR - " & headerMesg)
        Catch error5 As Exception
            ' Any failure while logging or showing ends in this simpler message.
            MessageBox.Show("Error reporting error: " & tstr2 & vbLf & "in" & error5.Source & " - " & error5.Message & vbLf & error5.StackTrace.ToString)
        End Try
    End Sub
End Class
End Namespace
