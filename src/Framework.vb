Imports System.Xml

Public Class undoRedoItem
    Public actionType As actionTypes
    Public componentID As Integer
    Public changeDefinition As XmlNode
    'if this undoRedoItem is a particular action item then
    '   undoRedoItems is Nothing
    'otherwise it is a group of undoRedoItems (MULTIUNDO).
    Public undoRedoItems As Collection
End Class
''' <summary>
''' Answers are kept in shared fields for the life of the process, so every form and thread sees the
''' same cached result.
''' </summary>
Public Class WMIFunctions
    Private Shared bisSpoolerRunning As Boolean = False
    Private Shared bisSpoolerRunning_cached As Boolean = False

    Public Shared Function isSpoolerRuning() As Boolean
        ' isSpooler is checked directly before doing OLE printing,
        ' and it is best to do a WMI call at that specific point in time
        ' instead of during the startup of the program.

        ' Note: I could be that the user later start/stops the spooler using
        ' other admin tools. Therefore consider doing a wmi check directly at start of
        ' of doing OLE related stuff instead of using caching.
        If bisSpoolerRunning_cached Then Return bisSpoolerRunning

        Try
            'Returns the status of the print spooler service
            Dim objWMI = GetObject("winmgmts:{impersonationLevel=impersonate}!\\.\root\cimv2")
            Dim spoolers = objWMI.ExecQuery("Select * from Win32_Service where  Name = 'Spooler'")
            ' If the query finds no Spooler service, the loop ends without a match and the result
            ' is False.
            For Each spooler In spoolers
                If (spooler.State = "Running") Then
                    bisSpoolerRunning = True
                    bisSpoolerRunning_cached = True
                    Return True
                End If
            Next
            'Spooler is not running
            bisSpoolerRunning = False
            bisSpoolerRunning_cached = True
            Return False
        Catch ex As Exception
            bisSpoolerRunning = False
            bisSpoolerRunning_cached = True
            Return False
        End Try
    End Function

End Class
