Imports System.IO
Imports System.Reflection

''' <summary>
''' The program's start and label documents: the start arguments through MidaDexApp and
''' frmMidaDexMain, and a label document saved and opened again.
''' </summary>
Public Class DocumentsTests

    ''' <summary>
    ''' Runs act while a timer closes each message box and error display that opens, as a user
    ''' would, and returns their texts.
    ''' </summary>
    Private Shared Function WithMessagesClosed(ByVal act As Action) As List(Of String)
        Dim seen As New List(Of String)
        Dim closer As New Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms
                                        If f.GetType().Name = "MessageBoxForm" Then
                                            seen.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                                            f.Close()
                                            Exit For
                                        ElseIf TypeOf f Is frmErrorDisplay Then
                                            seen.Add(f.Controls.Find("txDescr", True)(0).Text & " | " & f.Controls.Find("txDetails", True)(0).Text)
                                            f.Close()
                                            Exit For
                                        End If
                                    Next
                                End Sub
        closer.Start()
        Try
            TestSupport.WithDemoReminderClosed(Function()
                                                   act()
                                                   Return True
                                               End Function)
        Finally
            closer.Stop()
            closer.Dispose()
        End Try
        Return seen
    End Function

    <Fact>
    Public Sub Explore()
        MidaDexApp.registryUseRibbonsTheme = False
        Dim main As frmMidaDexMain = Nothing
        Dim msgs = WithMessagesClosed(Sub()
                                          main = New frmMidaDexMain("")
                                          main.Show()
                                          Application.DoEvents()
                                          main.OpenNewDocument()
                                      End Sub)
        File.WriteAllText("/tmp/explore.txt", String.Join(vbLf & "----" & vbLf, msgs))
    End Sub
End Class
