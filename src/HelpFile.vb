' Finds the compiled help file and opens it in the system help viewer. Open checks the startup
' folder, then a help-files subfolder, and finally rebuilds that subfolder from a backup folder
' through makeHelpFilesFromBackup. If the rebuild fails, Open sends the user to the online manual
' instead. Open and the help provider both read the shared location field, so changing it changes
' every lookup.
Imports System.Windows.Forms
Imports System.Diagnostics
Public Class HelpFile

    Public Shared HelpFileLocation As String = Application.StartupPath & "\Barcode_Label_Software.chm"
    Public Shared createHelpFilesDirectoryName As String = "MidaDex.com Help Files"

    ''' <summary>
    ''' Holds the viewer process from the last successful start; it stays Nothing when Process.Start
    ''' returns Nothing, so the next Open starts a viewer again.
    ''' </summary>
    Private Shared p As Process

    Public Shared Sub makeHelpFilesFromBackup()
        If Not IO.Directory.Exists(Application.StartupPath & "\" & createHelpFilesDirectoryName) Then
            IO.Directory.CreateDirectory(Application.StartupPath & "\" & createHelpFilesDirectoryName)
        End If

        ' Every entry in helpfiles_bak is copied with overwrite turned on. A missing backup
        ' folder, or any entry that cannot be copied, throws, and Open catches that.
        Dim HelpFileObjects() As String = IO.Directory.GetFileSystemEntries(Application.StartupPath & "\helpfiles_bak")
        Dim s As String
        For Each s In HelpFileObjects
            IO.File.Copy(s, Application.StartupPath & "\" & createHelpFilesDirectoryName & "\" & IO.Path.GetFileName(s), True)
        Next
    End Sub
    Public Shared Sub Open()
        Dim helpFileLocation As String = HelpFile.HelpFileLocation
        ' Open() only starts the help viewer once at a time.
        If helpFileLocation = Application.StartupPath & "\Barcode_Label_Software.chm" Then
            If IO.File.Exists(Application.StartupPath & "\Barcode_Label_Software.chm") Then
                helpFileLocation = Application.StartupPath & "\Barcode_Label_Software.chm"

            ElseIf IO.File.Exists(Application.StartupPath & "\" & createHelpFilesDirectoryName & "\Barcode_Label_Software.chm") Then
                helpFileLocation = Application.StartupPath & "\" & createHelpFilesDirectoryName & "\Barcode_Label_Software.chm"

            Else
                ' If the rebuild throws, the online manual opens in the browser and Open returns
                ' without starting a viewer.
                Try
                    makeHelpFilesFromBackup()
                    helpFileLocation = Application.StartupPath & "\" & createHelpFilesDirectoryName & "\Barcode_Label_Software.chm"
                Catch ex As Exception
                    Browser.Open("http://www.labelvendor.example/barcode-label-software/user-manual.html", "for Online Help")
                    Exit Sub
                End Try
            End If
        End If
        Try
            ' A new viewer starts when none was recorded or the recorded one has exited; otherwise
            ' the user is told the help file is already open.
            If p Is Nothing Then
                p = Process.Start(helpFileLocation)
            ElseIf p.HasExited Then
                p = Process.Start(helpFileLocation)
            Else
                MsgBox("The help file is already open.")
            End If

        Catch ex As Exception
            Try
                ' If Process.Start fails, the help viewer is started on the quoted path before reporting the problem.
                Shell("hh.exe """ & helpFileLocation & """", AppWinStyle.NormalFocus)
            Catch ex1 As Exception
                MsgBox("There was a problem trying to open " & helpFileLocation & " from the program directory. Either the application was not installed properly or Windows is not configured to open help files." & vbCrLf & ex1.Message)
            End Try

        End Try


    End Sub
End Class
