Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Net
Imports System.Drawing.Imaging

''' <summary>
''' Shared logging and error-reporting helpers: debugOut writes filtered lines to a desktop log, and
''' errorOut writes an error log, shows a dialog and can post a report with an optional screenshot.
''' </summary>
Public Class Debugger


    ''' <summary>
    ''' Debug Usage
    ''' </summary>
    Public Shared Function DebugUsage() As String
        ' Builds help text for the /D switch, one value per line, joined with carriage returns;
        ' the listed numbers are typed by hand, so they must be kept in step with DebugLevels.
        Dim usageText As String

        usageText = "DebugTypes:"
        usageText &= vbCr & "        None = 0"
        usageText &= vbCr & "        Errors = 1"
        usageText &= vbCr & "        ComponentCreationDeletion = 2"
        usageText &= vbCr & "        MouseEvents = 4"
        usageText &= vbCr & "        Rotating = 8"
        usageText &= vbCr & "        CopyPaste = 16"
        usageText &= vbCr & "        OtherMajorAction = 32"
        usageText &= vbCr & "        Unused1 = 64"
        usageText &= vbCr & "        ValidateSettings_Paint_DrawSelf = 128"
        usageText &= vbCr & "        StretchGrabRelease = 256"
        usageText &= vbCr & "        OtherMinorActions = 512"
        usageText &= vbCr & "        Unused2 = 1024"
        usageText &= vbCr & "        MoveSelected = 2048"
        usageText &= vbCr & "        OtherHelpers = 4096"
        usageText &= vbCr & "        Trace = 8192"
        usageText &= vbCr & "ex /D=8193 [reports Errors(1) and Trace(8192)] "
        usageText &= vbCr & "ex /D=16382 [reports everything]"
        Return usageText
    End Function

    ''' <summary>
    ''' Bit mask of enabled DebugLevels; at zero only calls with level None pass the check in
    ''' debugOut, so nothing else is logged.
    ''' </summary>
    Public Shared debugThreshHold As Integer = 0
    ''' <summary>
    ''' Each member is a single bit, so levels can be combined with Or into debugThreshHold.
    ''' </summary>
    Public Enum DebugLevels As Integer
        None = 0
        Errors = 1
        ComponentCreationDeletion = 2
        MouseEvents = 4
        Rotating = 8
        CopyPaste = 16
        OtherMajorAction = 32
        Unused1 = 64
        ValidateSettings_Paint_DrawSelf = 128
        StretchGrabRelease = 256
        OtherMinorActions = 512
        Unused2 = 1024
        MoveSelected = 2048
        OtherHelpers = 4096
        Trace = 8192
    End Enum
    ''' <summary>
    ''' Opened on the first message that passes the filter and not closed here; AutoFlush puts each
    ''' line on disk as soon as it is written.
    ''' </summary>
    Private Shared debugFile As StreamWriter
    Public Shared Sub debugOut(ByVal mesg As String, ByVal level As DebugLevels)
        ' A message passes only when every bit of level is also set in the threshold. With
        ' threshold 8193, Trace gives 8192 And 8193 = 8192 and is written, while Rotating gives 8
        ' And 8193 = 0 and is dropped; None (0) always passes.
        If level = (level And debugThreshHold) Then
            If debugFile Is Nothing Then
                ' File.CreateText overwrites an existing file, so each run starts a fresh log
                ' named after the application.
                debugFile = File.CreateText(Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\" & VersionInfo.name & " debug.log")
                debugFile.AutoFlush = True
            End If
            ' The level is written as its number, for example "8192-message".
            debugFile.WriteLine(level & "-" & mesg)
        End If
    End Sub
    ''' <summary>
    ''' Shorthand for debugOut at Trace level, so it writes only when bit 8192 is set in the
    ''' threshold.
    ''' </summary>
    Public Shared Sub traceOut(ByVal mesg As String)
        debugOut(mesg, DebugLevels.Trace)
    End Sub

    ''' <summary>
    ''' Appends one report to a log whose name includes firstErrorTime, so every error in a session
    ''' goes to the same file; errorOut sets that value before calling here. Returns False after
    ''' telling the user when neither the startup folder nor the temp folder accepts the file.
    ''' </summary>
    Private Shared Function writeErrorOut(ByVal errMessage As String) As Boolean
        Dim errorFilePath As String = Application.StartupPath & "\" & VersionInfo.name & "error(" & firstErrorTime & ").log"

        Dim errorMesg As String = ""
        Try
            Dim errorFile As StreamWriter = Nothing

            Try
                errorFile = File.AppendText(errorFilePath)
            Catch
                'try to place it in the temp folder

                errorFilePath = IO.Path.GetTempPath & "\" & VersionInfo.name & "error(" & firstErrorTime & ").log"
                Try
                    errorFile = File.AppendText(errorFilePath)
                Catch ex As Exception
                    errorMesg = ex.Message
                End Try


            End Try

            ' errorFile is still Nothing only when both AppendText calls failed.
            If errorFile IsNot Nothing Then
                errorFile.WriteLine(errMessage)
                errorFile.Close()
                Return True
            End If
            MsgBox("Could not produce error log: " & errorFilePath & vbNewLine & errorMesg)
            Return False
        Catch exp As Exception

            MsgBox("Unable to create error report: " & errorFilePath & vbNewLine & exp.Message, MsgBoxStyle.Critical, "writeErrorOut -- Reporting Error")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds the text written to the error log: application name and versions, operating system
    ''' and runtime, then source, number, message, method and stack trace of e.
    ''' </summary>
    Private Shared Function produceErrorMessage(ByVal e As Exception, ByVal errNumber As String, ByVal MethodName As String) As String
        'helper routine for producing error messages
        On Error Resume Next

        Dim errorL As String

        ' Under On Error Resume Next, a failing statement, such as a lookup that returns Nothing
        ' or an exception without a stack trace, is skipped, and the text is returned without that
        ' part instead of throwing.
        Dim assemblyInfo As System.Reflection.AssemblyFileVersionAttribute
        assemblyInfo = Attribute.GetCustomAttribute(System.Reflection.Assembly.GetExecutingAssembly(), GetType(System.Reflection.AssemblyFileVersionAttribute))

        Const lineBreak As String = vbNewLine

        errorL = "Application Name: " & VersionInfo.name & lineBreak
        errorL &= "Application Version:  " & Application.ProductVersion & " (" & assemblyInfo.Version & ")" & lineBreak
        errorL &= "Operating System: " & Environment.OSVersion.ToString & lineBreak
        errorL &= ".Net Framework: " & Environment.Version.ToString & lineBreak
        errorL &= "----------------------------------------------------------------------------" & lineBreak
        errorL &= "Source: " & e.Source & lineBreak & "Error Number: " & errNumber & lineBreak & "Error Description: " & e.Message & lineBreak & "Method: " & MethodName & vbNewLine
        errorL &= "----------------------------------------------------------------------------" & lineBreak
        errorL &= "Stack Trace" & lineBreak & e.StackTrace.ToString & lineBreak
        errorL &= "----------------------------------------------------------------------------" & lineBreak
        Return errorL
    End Function


    'internal resource for error reporting
    Private Shared firstErrorTime As String
    ''' <summary>
    ''' Reports an error in stages: build the text, write the log and debug line, then, unless
    ''' silent, show frmErrorDisplay, and if DisplaySendOption is set, capture the screen and post a
    ''' report when the user agrees. Each stage has its own Try, so a failure there is added to
    ''' errorString and the log, and later stages still run.
    ''' </summary>
    Public Shared Sub errorOut(ByVal headerMesg As String, Optional ByVal silent As Boolean = False, Optional ByVal DisplaySendOption As Boolean = True, Optional ByVal overrideErrNumber As Integer = 0, Optional ByVal overrideException As Exception = Nothing)
        Dim errorLogWritten As Boolean

        ' Without an explicit exception, the current VB Err object supplies it and its number, so
        ' such calls belong inside an error handler where Err is still set.
        If overrideException Is Nothing Then
            overrideException = Err.GetException()
            overrideErrNumber = Err.Number
        End If


        ' Erroring guards against reentry: a second report raised while one is showing its dialog
        ' waits here, pumping messages until the first finishes; when isWin8 is true, the second
        ' report returns at once and is dropped.
        Do While Erroring
            Application.DoEvents()
            If MidaDexApp.isWin8() Then Return
        Loop

        Erroring = True
        Try
            Dim errorString As String = "" 'anything that goes wrong inside this try catch gets reported after the main error message is displayed
            Dim stackTrace As String = ""
            Dim basicMessage As String = ""
            Dim mainError As String = ""
            Dim errNum As String = ""
            Dim mainErrorMessage As String = ""

            ' Any of these can throw, for instance when the exception has no stack trace; values
            ' captured before the failure are kept.
            Try
                stackTrace = overrideException.StackTrace.ToString
                basicMessage = overrideException.Message
                mainError = overrideException.Source & " (" & overrideException.GetType.ToString & ")"
                errNum = overrideErrNumber

                mainErrorMessage = produceErrorMessage(overrideException, errNum, headerMesg)
            Catch
            End Try 'best effort to capture everything
            ' Resets the VB Err object now that its values have been copied out.
            Err.Clear()

            ' Set once per process, so later errors reuse the same log name; slashes and colons in
            ' the date-time text are replaced because they cannot appear in a file name. This must
            ' run before writeErrorOut, which builds its path from it.
            If firstErrorTime = "" Then
                firstErrorTime = Replace(Now.ToString, "/", "-")
                firstErrorTime = Replace(firstErrorTime, ":", ".")
            End If

            ' The log is written before any UI, so a silent call or a failing dialog still leaves
            ' a record; the result decides which fallback the outer Catch uses.
            errorLogWritten = writeErrorOut(mainErrorMessage) 'write to a file 
            debugOut(basicMessage, DebugLevels.Errors) 'write to debuglog.

            If silent Then
                Erroring = False
                Exit Sub
            End If

            Dim wantToSendInfo As Boolean = False
            Try
                ' The dialog is modal, so SendErrorReport is read after the user closes it and
                ' before it is disposed.
                Dim em As New frmErrorDisplay(headerMesg, basicMessage, stackTrace, mainError, errNum, DisplaySendOption, False)
                em.ShowDialog()
                wantToSendInfo = em.SendErrorReport
                em.Close()
                em.Dispose()

                Application.DoEvents()
            Catch ex As Exception
                errorString &= vbNewLine & produceErrorMessage(ex, "none", "Debugger:errorOut(displaying Error Message)")
                writeErrorOut(produceErrorMessage(ex, "none", "Debugger:errorOut(displaying Error Message)"))
            End Try

            ' When sending is not offered, the flow stops after the dialog and skips the
            ' screenshot and network steps.
            If Not DisplaySendOption Then
                Erroring = False
                Exit Sub
            End If

            ' The screenshot is kept in memory as JPEG so it can be posted without a file; canSS
            ' records whether capture worked and picks the request format below.
            Dim ms As New MemoryStream
            Dim canSS As Boolean = True
            Dim doSS As Boolean = False
            Try
                ScreenCapture.CaptureScreen().Save(ms, ImageFormat.Jpeg)
            Catch ex As Exception
                doSS = False
                canSS = False
                errorString &= vbNewLine & produceErrorMessage(ex, "none", "Debugger:errorOut(capturing info)")
                writeErrorOut(produceErrorMessage(ex, "none", "Debugger:errorOut(capturing info)"))
            End Try
            Try
                ' The desktop copy is written only when doSS is True; FileMode.CreateNew throws if
                ' a file with the same name already exists, and that failure is only logged.
                If doSS Then
                    Dim filePath As String = Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\" & VersionInfo.name & "error(" & firstErrorTime & ").jpg"

                    Dim fs As New FileStream(filePath, FileMode.CreateNew)
                    ' GetBuffer can be longer than the data written, so exactly ms.Length bytes
                    ' are copied.
                    fs.Write(ms.GetBuffer, 0, CInt(ms.Length))
                    fs.Close()
                End If
            Catch ex As Exception
                errorString &= vbNewLine & produceErrorMessage(ex, "none", "Debugger:errorOut(saving info)")
                writeErrorOut(produceErrorMessage(ex, "none", "Debugger:errorOut(saving info)"))
            End Try

            Try
                Dim usersEmailAddress As String = Nothing

                ' Nothing is sent unless the user chose to in the dialog; a cancelled InputBox
                ' returns an empty string, and the report is still sent without an address.
                If wantToSendInfo Then
                    usersEmailAddress = InputBox("Please provide an email address so that the MidaDex staff can contact you when a resolution is determined.", "Reply Email Address")

                    '' Construct the web site address 
                    'same info, but url readable and passed along to our outlook thing.
                    Dim assemblyInfo As System.Reflection.AssemblyFileVersionAttribute
                    assemblyInfo = Attribute.GetCustomAttribute(System.Reflection.Assembly.GetExecutingAssembly(), GetType(System.Reflection.AssemblyFileVersionAttribute))
                    ' Every field goes into the query string, escaped with EscapeDataString;
                    ' appending an empty string first turns a Nothing value into empty text. Line
                    ' feeds in the stack trace become carriage returns.
                    Dim reportAddress As String = bugTrackerLocation & "?" & "ApplicationName=" & Uri.EscapeDataString(VersionInfo.name & "") & "&" & "ApplicationVersion=" & Uri.EscapeDataString(Application.ProductVersion & " (" & assemblyInfo.Version & ")") & "&" & "OperatingSystem=" & Uri.EscapeDataString(Environment.OSVersion.ToString) & "&" & "dotNetFramework=" & Uri.EscapeDataString(Environment.Version.ToString) & "&" & "Source=" & Uri.EscapeDataString(mainError & "") & "&" & "ErrorNumber=" & Uri.EscapeDataString(errNum & "") & "&" & "ErrorDescription=" & Uri.EscapeDataString(basicMessage & "") & "&" & "Method=" & Uri.EscapeDataString(headerMesg & "") & "&" & "StaceTrace=" & Uri.EscapeDataString(Replace(stackTrace, Chr(10), Chr(13)) & "") & "&" & "ErrorsDuringReporing=" & Uri.EscapeDataString(errorString & "") & "&" & "EmailAddress=" & Uri.EscapeDataString(usersEmailAddress & "")

                    ' Without a screenshot the POST has an empty body: opening and closing the
                    ' request stream sends zero bytes, and reading the response completes the
                    ' request.
                    If Not canSS Then
                        Dim request As System.Net.WebRequest = System.Net.WebRequest.Create(reportAddress)
                        request.Method = "POST"
                        request.GetRequestStream.Close()
                        request.GetResponse().Close()
                    Else
                        ' Set some reference to our online database 
                        Dim request As System.Net.WebRequest = System.Net.WebRequest.Create(reportAddress)
                        ' Only the upload branch raises the timeout, since it carries the image.
                        request.Timeout = 1000 * 5 * 60 ' 5 minutes

                        ' Set the Method property to POST to send a POST request to the Web server 
                        Dim boundary As String = Guid.NewGuid().ToString().Replace("-", "") 'Create Boundary 
                        ' A GUID without dashes makes a boundary unlikely to appear inside the
                        ' JPEG bytes; the part opens with two dashes plus the boundary, and the
                        ' body closes with the boundary followed by two dashes.
                        request.ContentType = "multipart/form-data; boundary=" & boundary
                        request.Method = "POST"

                        Dim memStream As New System.IO.MemoryStream()
                        Dim writer As New System.IO.StreamWriter(memStream) 'As StreamWriter 
                        writer.Write("--" & boundary & vbNewLine)
                        writer.Write("Content-Disposition: form-data; name=""upload""; filename=""screenshot.jpg""" & vbNewLine)
                        writer.Write("Content-Type: image/jpeg " & vbNewLine & vbNewLine)
                        ' Flushing before writing the image straight into memStream keeps the part
                        ' headers ahead of the image bytes; otherwise the buffered header text
                        ' would land after them.
                        writer.Flush()

                        memStream.Write(ms.GetBuffer, 0, CInt(ms.Length))
                        writer.Write(vbNewLine)
                        writer.Write("--" & boundary & "--" & vbNewLine)
                        ' This flush puts the closing boundary into memStream before its length is
                        ' used as ContentLength, so the declared length matches the bytes sent.
                        writer.Flush()

                        'send it 
                        'Get the request stream and write the file to it 
                        request.ContentLength = memStream.Length
                        Dim responseStream As System.IO.Stream = request.GetRequestStream() 'As Stream 
                        memStream.WriteTo(responseStream)
                        responseStream.Close()
                        memStream.Close()
                        request.GetResponse().Close()
                    End If
                End If
            Catch ex As Exception
                ' Even logging a send failure is wrapped, so it cannot escape to the outer
                ' handler.
                Try
                    errorString &= vbNewLine & produceErrorMessage(ex, "none", "Debugger:errorOut(sending report)")
                    writeErrorOut(produceErrorMessage(ex, "none", "Debugger:errorOut(sending report)"))
                Catch
                End Try
            End Try

        Catch exp As Exception

            ' Something failed outside the staged Try blocks; if the first log write worked, this
            ' failure is appended there too, otherwise the user sees it in a message box because
            ' no file could be written.
            If errorLogWritten Then
                writeErrorOut(produceErrorMessage(exp, "none", "errorOut(sending report)"))
            Else
                MsgBox("An error occurred while handling the error." & vbNewLine & exp.Message & vbCr & exp.StackTrace.ToString, MsgBoxStyle.Critical, "Error: Debugger:errorOut")
            End If
        Finally
            ' Finally also runs on the Exit Sub paths, so the guard is released on every exit.
            Erroring = False
        End Try
    End Sub
    ''' <summary>
    ''' Shared by all callers; True while a report is in progress.
    ''' </summary>
    Public Shared Erroring As Boolean = False
    ''' <summary>
    ''' Base address for posted reports; errorOut appends the query string.
    ''' </summary>
    Public Shared bugTrackerLocation As String = "http://www.vendor-support.example/LabelSoftware/bugTracker.aspx"

#Region "Screen Capture"

    ''' <summary>
    ''' Copies the whole display into a managed Image through GDI calls.
    ''' </summary>
    Private Class ScreenCapture

        Private Declare Function CreateDC Lib "gdi32" Alias "CreateDCA" (ByVal lpDriverName As String, ByVal lpDeviceName As String, ByVal lpOutput As String, ByVal lpInitData As String) As Integer

        Private Declare Function CreateCompatibleDC Lib "GDI32" (ByVal hDC As Integer) As Integer

        Private Declare Function CreateCompatibleBitmap Lib "GDI32" (ByVal hDC As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer) As Integer

        Private Declare Function GetDeviceCaps Lib "gdi32" (ByVal hdc As Integer, ByVal nIndex As Integer) As Integer

        Private Declare Function SelectObject Lib "GDI32" (ByVal hDC As Integer, ByVal hObject As Integer) As Integer

        Private Declare Function BitBlt Lib "GDI32" (ByVal srchDC As Integer, ByVal srcX As Integer, ByVal srcY As Integer, ByVal srcW As Integer, ByVal srcH As Integer, ByVal desthDC As Integer, ByVal destX As Integer, ByVal destY As Integer, ByVal op As Integer) As Integer

        Private Declare Function DeleteDC Lib "GDI32" (ByVal hDC As Integer) As Integer

        Private Declare Function DeleteObject Lib "GDI32" (ByVal hObj As Integer) As Integer
        ''' <summary>
        ''' Raster operation passed to BitBlt that copies source pixels straight to the destination.
        ''' </summary>
        Const SRCCOPY As Integer = 13369376

        ''' <summary>
        ''' Creates a display DC and a compatible memory DC, copies the screen into a bitmap
        ''' selected into the memory DC, then selects the old bitmap back so the captured bitmap is
        ''' released before both DCs are deleted. Width and height are read from the display DC's
        ''' device capabilities.
        ''' </summary>
        Public Shared Function CaptureScreen() As System.Drawing.Image

            Dim lngWidth, lngHeight As Integer
            Dim DisplayDC, MemDC, Bmp, BmpOld, Retval As Integer
            Dim strDriverName As String = "DISPLAY"
            Dim strDeviceName As String = ""
            Dim strOutput As String = ""
            Dim lptr As IntPtr

            DisplayDC = CreateDC(strDriverName, strDeviceName, strOutput, "")

            MemDC = CreateCompatibleDC(DisplayDC)

            lngWidth = GetDeviceCaps(DisplayDC, 8)
            lngHeight = GetDeviceCaps(DisplayDC, 10)

            Bmp = CreateCompatibleBitmap(DisplayDC, lngWidth, lngHeight)

            BmpOld = SelectObject(MemDC, Bmp)

            Retval = BitBlt(MemDC, 0, 0, lngWidth, lngHeight, DisplayDC, 0, 0, SRCCOPY)

            ' SelectObject returns the handle it replaces, so this both restores the memory DC's
            ' original bitmap and gets back the captured one.
            Bmp = SelectObject(MemDC, BmpOld)

            Retval = DeleteDC(DisplayDC)
            Retval = DeleteDC(MemDC)


            lptr = New IntPtr(Bmp)

            Dim capturedImage As System.Drawing.Image = System.Drawing.Image.FromHbitmap(lptr)
            ' The GDI bitmap is deleted only after FromHbitmap has built the managed image from
            ' it.
            Retval = DeleteObject(Bmp)
            Return capturedImage

        End Function
    End Class

#End Region

    Public Const SAVESCREENSHOTWITHERROR As Boolean = False

    Public Const SENDSCREENSHOTWITHERROR As Boolean = True

End Class
