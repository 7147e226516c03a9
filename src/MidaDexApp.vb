Option Strict On
Option Explicit On
Imports Microsoft.Win32
Imports System.Runtime.CompilerServices

Public Class MidaDexApp
    Public Shared ConstantGapSizeBetweenControls As Integer = 4
    Public Shared MidaDexSplashScreen As New frmSplash()

    Private Shared Sub forceErrorForTestingPurposes()
        On Error GoTo ErrorHandler
        Dim W As frmSplash
        ' W is declared but never assigned, so calling Show on it raises a null reference error
        ' and control jumps to ErrorHandler, which passes the failure to Debugger.errorOut.
        W.Show()
        Exit Sub

ErrorHandler:
        Debugger.errorOut("MidaDexApp:forceErrorForTestingPurposes", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Returns the pixel width of text as drawn in this font. MeasureCharacterRanges measures one
    ''' range covering the whole string, and the right edge of that region's bounds plus one is
    ''' rounded to an integer, so a right edge of 57.3 gives CInt(58.3) = 58. Empty text skips
    ''' measuring and returns 1. The align methods below subtract this value from a label's Width to
    ''' find the spare space around its text.
    ''' </summary>
    Public Shared Function MeasureDisplayStringWidth(ByVal graphics As Graphics, ByVal text As String, ByVal font As System.Drawing.Font) As Integer
        If text.Length = 0 Then Return 1
        'measures the width of the text as drawn, so that labels align correctly depending on autosize.
        Dim stringFormat As New StringFormat
        ' The 1000 by 1000 box bounds the layout, so text wider than 1000 pixels wraps inside it
        ' and its full width is not reported.
        Dim rect As New RectangleF(0, 0, 1000, 1000)
        Dim ranges(0) As CharacterRange
        ranges(0) = New CharacterRange(0, text.Length)
        stringFormat.SetMeasurableCharacterRanges(ranges)
        Dim regions(0) As Region
        regions = graphics.MeasureCharacterRanges(text, font, rect, stringFormat)

        ' The bounds are read before the regions are disposed below, because a disposed Region can
        ' no longer report its bounds.
        rect = regions(0).GetBounds(graphics)
        stringFormat.Dispose()
        For Each r As Region In regions
            r.Dispose()
        Next
        Return CInt(rect.Right + 1.0F)
    End Function

    ''' <summary>
    ''' Moves the label so that its visible text, not its box, starts at SetterControl.Left. Take a
    ''' fixed-size right-aligned label of Width 100 holding 60 pixels of text: the pad is 40, so the
    ''' label sits 40 pixels left of the control. Centred or AutoSize labels use half the spare
    ''' width, which is 20 here. Left-aligned fixed labels use no pad.
    ''' </summary>
    Public Shared Sub alignLabelLeftWithControl(ByVal ControlToSet As Label, ByVal SetterControl As Control)
        Dim leftPad As Integer = 0
        'lets you set label alignment as left
        If Not ControlToSet.AutoSize And (ControlToSet.TextAlign = ContentAlignment.BottomRight Or ControlToSet.TextAlign = ContentAlignment.TopRight Or ControlToSet.TextAlign = ContentAlignment.MiddleRight) Then
            With ControlToSet
                Dim graphics As Graphics = .CreateGraphics
                leftPad = .Width - MidaDexApp.MeasureDisplayStringWidth(graphics, .Text, .Font)
                graphics.Dispose()
            End With
        ElseIf ControlToSet.AutoSize Or (Not ControlToSet.AutoSize And (ControlToSet.TextAlign = ContentAlignment.BottomCenter Or ControlToSet.TextAlign = ContentAlignment.TopCenter Or ControlToSet.TextAlign = ContentAlignment.MiddleCenter)) Then
            With ControlToSet
                Dim graphics As Graphics = .CreateGraphics
                leftPad = (.Width - MidaDexApp.MeasureDisplayStringWidth(graphics, .Text, .Font)) \ 2

                graphics.Dispose()
            End With
        End If
        ControlToSet.Left = SetterControl.Left - leftPad
    End Sub

    ''' <summary>
    ''' Mirrors alignLabelLeftWithControl, but the pad is measured on the label and added, so the
    ''' control's left edge lands where the label's text begins. A label at 10 with Width 100 and 60
    ''' pixels of right-aligned text gives Left = 50.
    ''' </summary>
    Public Shared Sub alignControlLeftWithLabel(ByVal ControlToSet As Control, ByVal SetterControl As Label)
        Dim leftPad As Integer = 0
        'lets you set label alignment as left
        If Not SetterControl.AutoSize And (SetterControl.TextAlign = ContentAlignment.BottomRight Or SetterControl.TextAlign = ContentAlignment.TopRight Or SetterControl.TextAlign = ContentAlignment.MiddleRight) Then
            With SetterControl
                Dim graphics As Graphics = .CreateGraphics
                leftPad = .Width - MidaDexApp.MeasureDisplayStringWidth(graphics, .Text, .Font)
                graphics.Dispose()
            End With
        ElseIf SetterControl.AutoSize Or (Not SetterControl.AutoSize And (SetterControl.TextAlign = ContentAlignment.BottomCenter Or SetterControl.TextAlign = ContentAlignment.TopCenter Or SetterControl.TextAlign = ContentAlignment.MiddleCenter)) Then
            With SetterControl
                Dim graphics As Graphics = .CreateGraphics
                leftPad = (.Width - MidaDexApp.MeasureDisplayStringWidth(graphics, .Text, .Font)) \ 2
                graphics.Dispose()
            End With
        End If

        ControlToSet.Left = SetterControl.Left + leftPad
    End Sub

    ''' <summary>
    ''' Places the control to the left of the label, ConstantGapSizeBetweenControls before the text.
    ''' For an AutoSize or right-aligned label the spare width is subtracted from the gap: Width 100
    ''' with 60 pixels of text gives leftPad = 4 - 40 = -36. The control's right edge then ends at
    ''' label.Left + 36, four pixels before the text at label.Left + 40. Left- and centre-aligned
    ''' fixed labels keep the gap of 4 from the label's left edge.
    ''' </summary>
    Public Shared Sub alignControlLeftOfLabel(ByVal ControlToSet As Control, ByVal SetterControl As Label)
        Dim leftPad As Integer = ConstantGapSizeBetweenControls
        'lets you set label alignment inside of the control the label is next to
        If SetterControl.AutoSize Or (Not SetterControl.AutoSize And (SetterControl.TextAlign = ContentAlignment.BottomRight Or SetterControl.TextAlign = ContentAlignment.TopRight Or SetterControl.TextAlign = ContentAlignment.MiddleRight)) Then
            With SetterControl
                Dim graphics As Graphics = .CreateGraphics
                leftPad = leftPad - (.Width - MidaDexApp.MeasureDisplayStringWidth(graphics, .Text, .Font))
                graphics.Dispose()
            End With
        End If

        ControlToSet.Left = SetterControl.Left - ControlToSet.Width - leftPad
    End Sub

    ''' <summary>
    ''' Places the control after the label's text. AutoSize or left-aligned labels add the measured
    ''' text width, so a label at 10 with 60 pixels of text puts the control at 10 + 4 + 60 = 74.
    ''' Other alignments add the full label Width, since their text may reach the right edge.
    ''' </summary>
    Public Shared Sub alignControlRightOfLabel(ByVal ControlToSet As Control, ByVal SetterControl As Label)
        Dim leftPad As Integer = ConstantGapSizeBetweenControls
        'lets you set label alignment inside of the control the label is next to
        If SetterControl.AutoSize Or (Not SetterControl.AutoSize And (SetterControl.TextAlign = ContentAlignment.BottomLeft Or SetterControl.TextAlign = ContentAlignment.TopLeft Or SetterControl.TextAlign = ContentAlignment.MiddleLeft)) Then
            With SetterControl
                Dim graphics As Graphics = .CreateGraphics
                leftPad = leftPad + MidaDexApp.MeasureDisplayStringWidth(graphics, .Text, .Font)
                graphics.Dispose()
            End With
        Else
            leftPad = leftPad + SetterControl.Width
        End If

        ControlToSet.Left = SetterControl.Left + leftPad
    End Sub

    ''' <summary>
    ''' Places the label to the left of the control. A fixed-size label ends exactly the gap before
    ''' the control, because Left = control.Left - 4 - Width. An AutoSize label is shifted by the
    ''' gap, its text width and half its spare width: Width 62 with 60 pixels of text gives leftPad
    ''' = 4 + 60 + 1 = 65.
    ''' </summary>
    Public Shared Sub alignLabelLeftOfControl(ByVal ControlToSet As Label, ByVal SetterControl As Control)
        Dim leftPad As Integer = ConstantGapSizeBetweenControls

        'lets you set label alignment inside of the control the label is next to
        If ControlToSet.AutoSize Then
            With ControlToSet
                Dim graphics As Graphics = .CreateGraphics
                Dim textwidth As Integer = MidaDexApp.MeasureDisplayStringWidth(graphics, .Text, .Font)
                leftPad = leftPad + textwidth + ((.Width - textwidth) \ 2)

                graphics.Dispose()
            End With
        Else
            leftPad = leftPad + ControlToSet.Width
        End If
        ControlToSet.Left = SetterControl.Left - leftPad
    End Sub

    ''' <summary>
    ''' Treats the text as centred whatever the label's AutoSize or TextAlign, subtracting half the
    ''' spare width so the text starts one gap after the control's right edge. A control at 10 with
    ''' Width 50 and a label of Width 100 holding 60 pixels of text gives Left = 10 + 50 + 4 - 20 =
    ''' 44, which puts the text at 64.
    ''' </summary>
    Public Shared Sub alignLabelRightOfControl(ByVal ControlToSet As Label, ByVal SetterControl As Control)
        Dim leftPad As Integer = ConstantGapSizeBetweenControls
        'lets you set label alignment inside of the control the label is next to
        With ControlToSet
            Dim graphics As Graphics = .CreateGraphics
            ControlToSet.Left = SetterControl.Left + SetterControl.Width + leftPad - ((.Width - MidaDexApp.MeasureDisplayStringWidth(graphics, .Text, .Font)) \ 2)
            graphics.Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Windows Forms needs the single-threaded apartment on the UI thread for dialogs, the
    ''' clipboard and COM-based controls.
    ''' </summary>
    <STAThread()>
    Public Shared Sub Main(ByVal CmdArgs() As String)
        On Error GoTo ErrorHandler
        MidaDexSplashScreen.Show()
        ' Refresh paints the splash at once, because no message loop runs until Application.Run
        ' below and the registry and install steps would otherwise leave it blank.
        MidaDexSplashScreen.Refresh()
        ' Both registry helpers check isAdmin themselves and write nothing without administrator
        ' rights.
        verifyNetworkAccessToCHMFiles()
        verifyFileTypeRegistration()
        LinkedData.MDAC_Validation_And_Install(isAdmin())
        ' Arguments are read after the setup steps, so any usage box appears over the splash. The
        ' joined file name is passed to the main form's constructor.
        Dim fileName As String = readArguments(CmdArgs)

        ' This is only a warning; the application still starts when these services are down.
        If Not WMIFunctions.isSpoolerRuning() Then
            MsgBox("Either the 'Window Management Instrumentation' service or the 'Print Spooler' service is not running." & vbCrLf & "Please start these services to enable printing capabilities.", MsgBoxStyle.Critical)
        End If

        ' Run blocks until the main form closes, and Main ends with it.
        System.Windows.Forms.Application.Run(New frmMidaDexMain(fileName))
        Exit Sub

' An error raised before Run, for example in the setup calls, lands here, and Main returns without
' showing the main form.
ErrorHandler:
        Debugger.errorOut("MidaDexApp:main", False, True, 0, Nothing)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Reads the start arguments: /D=n sets Debugger.debugThreshHold, any other /switch shows the
    ''' usage message, and the rest, joined by spaces, is the file name returned.
    ''' </summary>
    Public Shared Function readArguments(ByVal CmdArgs() As String) As String
        Dim fileName As String = ""
        ' An empty array has UBound -1, so the loop is skipped and an empty name is returned.
        For i As Integer = 0 To UBound(CmdArgs)
            ' The switch tests are case-sensitive text compares. Mid takes everything after "/D=",
            ' so "/D=3" sets the threshold to 3, a later /D= overrides an earlier one, and "/D=x"
            ' shows the debug usage text instead. A usage box does not stop the loop.
            If Left(CmdArgs(i), 3) = "/D=" Then
                If IsNumeric(Mid(CmdArgs(i), 4, Len(CmdArgs(i)) - 3)) Then
                    Debugger.debugThreshHold = CInt(Mid(CmdArgs(i), 4, Len(CmdArgs(i)) - 3))
                    MsgBox("DebugLevel Set to " & Debugger.debugThreshHold)
                Else
                    usage(Debugger.DebugUsage())
                End If
            ElseIf Left(CmdArgs(i), 1) = "/" Then
                usage(CmdArgs(i) & " - unknown")
            Else
                ' Plain arguments are joined with single spaces, so a path containing spaces that
                ' arrives split across several arguments is rebuilt here. The Open command that
                ' verifyFileTypeRegistration registers passes %1 unquoted, which can split a path
                ' this way. Trim then drops the leading space.
                fileName = fileName & " " & CmdArgs(i)
            End If
        Next
        Return Trim(fileName)
    End Function

    Public Shared Sub usage(ByVal appendedText As String)
        On Error GoTo ErrorHandler
        ' Chr(13) puts the appended text on its own line in the message box.
        MsgBox("Usage: FileName [FileSpec] [/D=(DebugType)]" & Chr(13) & appendedText)
        Exit Sub

ErrorHandler:
        Debugger.errorOut("mdlMain:usage", False, True, 0, Nothing)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Reports whether the current user is in the built-in Administrators role; callers use the
    ''' answer to decide whether to write machine-wide registry keys. The result is not cached, so
    ''' each caller re-evaluates it, and any failure is logged and counts as not admin.
    ''' </summary>
    Public Shared Function isAdmin() As Boolean
        Try
            ' On an OS whose major version number is 4, the function returns True without any role
            ' check.
            If System.Environment.OSVersion.Version.Major = 4 Then Return True
            Dim identity = System.Security.Principal.WindowsIdentity.GetCurrent()
            Dim principal = New System.Security.Principal.WindowsPrincipal(identity)

            Return principal.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator)
        Catch ex As Exception
            Debugger.errorOut("mdlMain:isAdmin", True, True, 0, Nothing)
            Return False
        End Try
    End Function

    Public Shared Sub verifyNetworkAccessToCHMFiles()
        'If launching chm files still fails, it may be that validators
        'are preventing unvalidated content from executing from the network, and since this 
        'application will not be signed, it will not be validated.
        'To enable this, the help viewer is allowed content up to the Local intranet zone (1).
        Try
            ' This runs only for administrators because the key lives under HKEY_LOCAL_MACHINE.
            ' The key is opened writable or created if absent, and SetValue with an Integer stores
            ' a DWORD, which is rewritten on every start.
            If isAdmin() Then
                Dim registryKey As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Microsoft\\HTMLHelp\\1.x\\ItssRestrictions", True)
                If registryKey Is Nothing Then registryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\\Microsoft\\HTMLHelp\\1.x\\ItssRestrictions")
                If Not registryKey Is Nothing Then
                    registryKey.SetValue("MaxAllowedZone", 1)
                    registryKey.Close()
                End If
            End If
        Catch ex As Exception
            Debugger.errorOut("mdlMain:verifyFileTypeRegistration", False, True, 0, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Registers two file types machine-wide each time an administrator starts the program. .IDA
    ''' maps to the LabelDocument class, with a default Open verb that launches this executable and
    ''' a View verb. .IDS maps to the StockDefinitions class, which has only a View verb. Every key
    ''' uses the same open-writable-or-create pattern, so repeated runs overwrite the same values. A
    ''' SecurityException is swallowed and other errors are logged.
    ''' </summary>
    Public Shared Sub verifyFileTypeRegistration()
        Dim extCode As Integer
        Dim LabelStockDocumentExtension As String = "IDA"
        Dim LabelStockDefinitionsExtension As String = "IDS"
        Dim appName As String = "MidaDex"
        Try
            If isAdmin() Then
                Dim regKey As Microsoft.Win32.RegistryKey
                regKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Classes\\." & LabelStockDocumentExtension, True)
                If regKey Is Nothing Then
                    regKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\\Classes\\." & LabelStockDocumentExtension)
                End If
                ' The empty value name sets the key's default value, which is how Windows links an
                ' extension to its class name.
                regKey.SetValue("", "MidaDex.LabelDocument")
                regKey.Close()

                regKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Classes\\" & appName & ".LabelDocument", True)
                If regKey Is Nothing Then
                    regKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\\Classes\\" & appName & ".LabelDocument")
                End If
                ' Both flags are Integers, so they are stored as DWORDs.
                regKey.SetValue("EditFlags", 0)
                regKey.SetValue("BrowserFlag", 8)
                regKey.SetValue("", appName & " Barcode Label Document")
                regKey.Close()


                ' Every backslash in the executable path is doubled. The first loop turns each
                ' backslash into *, a character file paths cannot contain, and the second turns
                ' each * into two backslashes, so C:\Apps\MidaDex.exe becomes
                ' C:\\Apps\\MidaDex.exe. Each loop stops after the pass in which Replace no longer
                ' changes the string.
                Dim applicationPath As String = Application.ExecutablePath
                While applicationPath <> Replace(applicationPath, "\", "*")
                    applicationPath = Replace(applicationPath, "\", "*")
                End While

                While applicationPath <> Replace(applicationPath, "*", "\\")
                    applicationPath = Replace(applicationPath, "*", "\\")
                End While

                regKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Classes\\" & appName & ".LabelDocument\\DefaultIcon", True)
                If regKey Is Nothing Then
                    regKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\\Classes\\" & appName & ".LabelDocument\\DefaultIcon")
                End If
                ' The ",0" suffix selects the executable's first icon resource.
                regKey.SetValue("", applicationPath & ",0")
                regKey.Close()

                regKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Classes\\" & appName & ".LabelDocument\\shell", True)
                If regKey Is Nothing Then
                    regKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\\Classes\\" & appName & ".LabelDocument\\shell")
                End If
                regKey.SetValue("", "Open")
                regKey.Close()

                regKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Classes\\" & appName & ".LabelDocument\\shell\\Open\\command", True)
                If regKey Is Nothing Then
                    regKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\\Classes\\" & appName & ".LabelDocument\\shell\\Open\\command")
                End If
                ' Each doubled quote in the literal yields one quote character, so the command is
                ' the quoted executable path followed by %1, which Windows replaces with the
                ' opened file's path.
                regKey.SetValue("", """" & applicationPath & """" & " %1")
                regKey.Close()

                regKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Classes\\" & appName & ".LabelDocument\\shell\\View\\command", True)
                If regKey Is Nothing Then
                    regKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\\Classes\\" & appName & ".LabelDocument\\shell\\View\\command")
                End If
                regKey.SetValue("", """c:\\Program Files\\Internet Explorer\\IEXPLORE.EXE"" %1")
                regKey.Close()

                regKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Classes\\." & LabelStockDefinitionsExtension, True)
                If regKey Is Nothing Then
                    regKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\\Classes\\." & LabelStockDefinitionsExtension)
                End If
                regKey.SetValue("", "MidaDex.StockDefinitions")
                regKey.Close()


                regKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Classes\\" & appName & ".StockDefinitions", True)
                If regKey Is Nothing Then
                    regKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\\Classes\\" & appName & ".StockDefinitions")
                End If
                regKey.SetValue("EditFlags", 0)
                regKey.SetValue("BrowserFlag", 8)
                regKey.SetValue("", appName & " Barcode Label (Paper) Stock Definitions")
                regKey.Close()


                regKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Classes\\" & appName & ".StockDefinitions\\shell", True)
                If regKey Is Nothing Then
                    regKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\\Classes\\" & appName & ".StockDefinitions\\shell")
                End If
                ' View is the default verb here, so double-clicking a stock definitions file runs
                ' the View command set below.
                regKey.SetValue("", "View")
                regKey.Close()

                regKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Classes\\" & appName & ".StockDefinitions\\shell\\View\\command", True)
                If regKey Is Nothing Then
                    regKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\\Classes\\" & appName & ".StockDefinitions\\shell\\View\\command")
                End If
                regKey.SetValue("", """c:\\Program Files\\Internet Explorer\\IEXPLORE.EXE"" %1")
                regKey.Close()
            End If
        Catch ex As Security.SecurityException
            'if security was not sufficient to set these registry settings,
            'this exception is ignored.
        Catch ex As Exception
            Debugger.errorOut("mdlMain:verifyFileTypeRegistration " & extCode, False, True, 0, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Members take the values 0 to 5 in declaration order, and the
    ''' RenderingMethod_RegistryEvaluation setter stores CInt of the value. Reordering or inserting
    ''' members would therefore change what already-saved numbers mean.
    ''' </summary>
    Public Enum RenderingTypes
        UseNonAntialised
        Antialiased
        AntialiasedAngled
        GDI
        GDISubPixel
        GDIPath

    End Enum

    ''' <summary>
    ''' True while this copy runs as the demo version, which limits what it prints.
    ''' </summary>
    Public Shared ReadOnly Property gbdemo() As Boolean
        Get
            Return frmAbout.amIADemo()
        End Get
    End Property

    Public Shared Property RenderingMethod_RegistryEvaluation() As MidaDex.RenderingTypes
        Get
            Return MidaDex.RenderingTypes.GDI
        End Get
        Set(ByVal value As MidaDex.RenderingTypes)
            Const appName As String = "MidaDex"

            Dim regKey As Microsoft.Win32.RegistryKey
            ' The setting lives in the current user's hive, so writing it needs no administrator
            ' rights; the key is created on first write.
            regKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\\" & appName & "\\Barcode Label Software\\", True)
            If regKey Is Nothing Then
                regKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\\" & appName & "\\Barcode Label Software\\")
            End If
            regKey.SetValue("RenderingMethod", CInt(value))
            regKey.Close()
        End Set
    End Property


    ''' <summary>
    ''' A missing setting defaults to True. On first use the key is created and True is written, and
    ''' an existing key without the value also yields True. SetValue with a Boolean stores its text,
    ''' "True" or "False", which CType converts back.
    ''' </summary>
    Public Shared Property registryUseRibbonsTheme() As Boolean
        Get
            Const appName As String = "MidaDex"

            Dim regKey As Microsoft.Win32.RegistryKey
            regKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\\" & appName & "\\Barcode Label Software\\", True)
            If regKey Is Nothing Then
                regKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\\" & appName & "\\Barcode Label Software\\")
                regKey.SetValue("useRibbonsTheme", True)
                regKey.Close()
                Return True
            Else
                Dim useTheme As Boolean = CType(regKey.GetValue("useRibbonsTheme", True), Boolean)
                regKey.Close()
                Return useTheme
            End If

        End Get
        Set(ByVal value As Boolean)
            Const appName As String = "MidaDex"
            Dim regKey As Microsoft.Win32.RegistryKey
            regKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\\" & appName & "\\Barcode Label Software\\", True)
            If regKey Is Nothing Then
                regKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\\" & appName & "\\Barcode Label Software\\")
            End If
            regKey.SetValue("useRibbonsTheme", value)
            regKey.Close()
        End Set
    End Property

    ''' <summary>
    ''' Keeps one flag per name under a QuickAccessItems subkey. If the subkey does not exist yet,
    ''' it is created with New, Open and Save set to True, and only those three exact names report
    ''' True. Once it exists, any name without a stored value reports False; for example, "Print"
    ''' reads False until the setter stores True for it.
    ''' </summary>
    Public Shared Property showQuickAccessItem(ByVal quickLinkName As String) As Boolean
        Get
            Const appName As String = "MidaDex"

            Dim regKey As Microsoft.Win32.RegistryKey
            regKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\\" & appName & "\\Barcode Label Software\\", True)
            If regKey Is Nothing Then regKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\\" & appName & "\\Barcode Label Software\\")
            regKey.Close()
            regKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\\" & appName & "\\Barcode Label Software\\QuickAccessItems", True)
            If regKey Is Nothing Then
                regKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\\" & appName & "\\Barcode Label Software\\QuickAccessItems")
                regKey.SetValue("New", True)
                regKey.SetValue("Open", True)
                regKey.SetValue("Save", True)
                regKey.Close()
                If quickLinkName = "New" Or quickLinkName = "Open" Or quickLinkName = "Save" Then Return True
                Return False
            Else
                Dim retVal As Boolean = CType(regKey.GetValue(quickLinkName, False), Boolean)
                regKey.Close()
                Return retVal
            End If
        End Get
        Set(ByVal Value As Boolean)
            Const appName As String = "MidaDex"
            Dim regKey As Microsoft.Win32.RegistryKey
            regKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\\" & appName & "\\Barcode Label Software\\", True)
            If regKey Is Nothing Then
                regKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\\" & appName & "\\Barcode Label Software\\")
            End If
            regKey.Close()
            regKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\\" & appName & "\\Barcode Label Software\\QuickAccessItems", True)
            If regKey Is Nothing Then
                regKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\\" & appName & "\\Barcode Label Software\\QuickAccessItems")
            End If
            ' Because the setter creates the parent and child keys as needed, it can run before
            ' any getter call.
            regKey.SetValue(quickLinkName, Value)
            regKey.Close()
        End Set
    End Property

    ''' <summary>
    ''' These two fields cache the Windows 8 check for the life of the process. The first call sets
    ''' isWin8Cached on every path, including failure, and later calls return bIsWin8.
    ''' </summary>
    Private Shared isWin8Cached As Boolean = False
    Private Shared bIsWin8 As Boolean = False
    Public Shared Function isWin8() As Boolean
        If isWin8Cached Then Return bIsWin8

        Try
            Dim p As String = Environment.GetEnvironmentVariable("systemroot")
            ' The version is read from explorer.exe's file version. Major 6 with minor 2 or more
            ' returns True, so 6.2 and 6.3 count, while 6.1 and any other major number return
            ' False. An unreadable file or a missing systemroot lands in Catch and is cached as
            ' False.
            Dim verInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(p & "\explorer.exe")
            If verInfo.FileMajorPart = 6 And verInfo.FileMinorPart >= 2 Then
                bIsWin8 = True
                isWin8Cached = True
                Return True
            Else
                isWin8Cached = True
                Return False
            End If
        Catch
            isWin8Cached = True
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Once a value is read, BORDERWIDTH holds it and isBORDERWIDTHCached stops further registry
    ''' reads. If the WindowMetrics key is absent, 0 is returned and nothing is cached, so the next
    ''' call tries again.
    ''' </summary>
    Private Shared isBORDERWIDTHCached As Boolean = False
    Public Shared BORDERWIDTH As Integer = 0
    Public Shared Function getWindowsBorderWidth() As Integer
        If isBORDERWIDTHCached Then Return BORDERWIDTH
        Dim subkey As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Control Panel\\Desktop\\WindowMetrics", False)
        If Not subkey Is Nothing Then
            ' The stored value is negated, so a stored -15 yields 15. Parse and ToString sit
            ' outside any Try, so a missing or non-numeric BorderWidth value raises an error to
            ' the caller.
            BORDERWIDTH = -Integer.Parse(subkey.GetValue("BorderWidth").ToString)
            isBORDERWIDTHCached = True
        End If
        Return BORDERWIDTH
    End Function


End Class
