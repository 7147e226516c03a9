Imports Microsoft.Win32

Public Class RecentFiles
    ''' <summary>
    ''' Caps both how many entries getRecentFiles returns and how many makeRecentDocument keeps.
    ''' </summary>
    Public Shared maxSavedRecentDocuments As Integer = 10

    ''' <summary>
    ''' Returns Nothing when no list has been saved yet, so callers must check before iterating.
    ''' Otherwise it reads values named "1" to ValueCount, in order, into a 1-based Collection, up
    ''' to maxSavedRecentDocuments, and reads a missing number as an empty string.
    ''' </summary>
    Public Shared Function getRecentFiles() As Collection
        Const appName As String = "MidaDex"

        Dim regKey As Microsoft.Win32.RegistryKey
        regKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\\" & appName & "\\Barcode Label Software\\Recent Files", True)
        If regKey Is Nothing Then
            Return Nothing
        Else
            Dim colTmp As New Collection
            For i As Integer = 1 To regKey.ValueCount
                If i <= maxSavedRecentDocuments Then
                    colTmp.Add(CType(regKey.GetValue(i.ToString, ""), String))
                End If
            Next
            regKey.Close()
            Return colTmp
        End If
    End Function

    ''' <summary>
    ''' Moves filename to the top of the list. All numbered values are read and deleted, and any
    ''' entry equal to filename is dropped, using an exact, case-sensitive compare. Filename is then
    ''' written as "1" if it exists, and at most the first maxSavedRecentDocuments - 1 remaining
    ''' entries are rewritten as "2", "3" and so on, skipping files that no longer exist. With 12
    ''' saved entries and an existing file, only the first 9 old ones are checked, so at most 10 are
    ''' kept.
    ''' </summary>
    Public Shared Sub makeRecentDocument(ByVal filename As String)
        Dim regKey As Microsoft.Win32.RegistryKey = Nothing
        Try
            Const appName As String = "MidaDex"

            regKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\\" & appName & "\\Barcode Label Software\\Recent Files", True)
            If regKey Is Nothing Then
                regKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\\" & appName & "\\Barcode Label Software\\Recent Files")
                ' A brand-new list receives filename without the existence check used below.
                regKey.SetValue("1", filename)
            Else
                Dim oldKeys As New Collection

                'loop through and make a collection of old keys
                Dim v As String
                For i As Integer = 1 To regKey.ValueCount
                    v = CType(regKey.GetValue(i.ToString, ""), String)

                    'purge item from registry
                    Try
                        ' Deleting every value first ensures no stale higher-numbered entry
                        ' survives the renumbering; a missing number is ignored.
                        regKey.DeleteValue(i.ToString)
                    Catch
                    End Try

                    'add item to collection if it is not the current filename
                    If v <> filename Then
                        oldKeys.Add(v)
                    End If
                Next

                Dim addedCount As Integer = 0

                'add the current file
                If System.IO.File.Exists(filename) Then
                    addedCount = 1
                    regKey.SetValue("1", filename)
                End If

                Dim maxCountOfListBeforeAddingCurrent As Integer
                If oldKeys.Count > maxSavedRecentDocuments - 1 Then
                    maxCountOfListBeforeAddingCurrent = maxSavedRecentDocuments - 1
                Else
                    maxCountOfListBeforeAddingCurrent = oldKeys.Count
                End If

                For i As Integer = 1 To oldKeys.Count
                    If i > maxCountOfListBeforeAddingCurrent Then
                        Exit For
                    Else
                        If System.IO.File.Exists(CType(oldKeys.Item(i), String)) Then
                            addedCount += 1
                            regKey.SetValue(addedCount.ToString, CType(oldKeys.Item(i), String))
                        End If
                    End If
                Next
            End If
            regKey.Close()
        Catch ex As Security.SecurityException
            'if security was not sufficient to write the recent files list,
            'this exception is ignored.
        Catch ex As Exception
            Debugger.errorOut("MidaDexApp:makeRecentDocument ", False, True, 0, Nothing)
        Finally
            If regKey IsNot Nothing Then
                regKey.Close()
            End If
        End Try
    End Sub

End Class
