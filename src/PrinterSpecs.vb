' Measures and remembers each printer's hard margins, printable area and paper sizes, and keeps
' them in a shared in-process list that is also saved to a hidden XML file. A new instance
' attaches to a PrintDocument, loads the saved list once per process, and then fills its own
' values. Values for a printer already in the list are copied in; otherwise the device is queried
' through GDI, and the result is added to the list and saved when the resolution query succeeds.
' Property reads refresh from the list or the device first, and property writes are copied back
' into the matching list entry. Helper functions also read a printer's driver name and driver path
' through the spooler API.
Option Strict Off
Option Explicit On


Imports Microsoft.VisualBasic
Imports System
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing

''' <summary>
''' Holds the specifications of a printer installed on the system.
''' PrinterSpecs objects should always be fully populated.
''' </summary>
''' <remarks>Because of major discrepancies with other usages of the word 'known'; we like to inform you that PrinterSpecs are 'known' 
'''objects and we mean this to say 'cached' - or - to be more verbose, 'remembered.  Thanks for your time.</remarks>
Public Class PrinterSpecs
    Implements Iblueprint

#Region "GDI Functions"

    ''' <summary>
    ''' Index values passed to GetDeviceCaps. The physical and offset indices return device pixels,
    ''' and the LOGPIXELS indices return dots per inch, which are used to convert those pixels to
    ''' inches.
    ''' </summary>
    Private Const HORZSIZE As Short = 4
    Private Const VERTSIZE As Short = 6
    Private Const HORZRES As Short = 8
    Private Const VERTRES As Short = 10
    Private Const PHYSICALWIDTH As Short = 110
    Private Const PHYSICALHEIGHT As Short = 111
    Private Const PHYSICALOFFSETX As Short = 112
    Private Const PHYSICALOFFSETY As Short = 113
    Private Const LOGPIXELSX As Short = 88
    Private Const LOGPIXELSY As Short = 90

    ''' <summary>
    ''' Written as the version attribute of the saved file. loadKnownPrinters discards any file
    ''' whose version is below 4.
    ''' </summary>
    Private Const currentVersion As Integer = 4

    ''' <summary>
    ''' Used by updateHardMarginsFromPrinter on the device context of a measurement Graphics.
    ''' Results are widened to Single before any division.
    ''' </summary>
    Private Declare Function GetDeviceCaps Lib "GDI32" (ByVal hdc As IntPtr, ByVal nIndex As System.Int16) As System.Int16

#End Region
#Region "Winspool / API"

    ''' <summary>
    ''' Passed to OpenPrinter as a freshly created structure with no fields set.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayoutAttribute(System.Runtime.InteropServices.LayoutKind.Sequential)> _
    Public Structure PRINTER_DEFAULTS
        Public pDatatype As Integer
        Public pDevMode As Integer
        Public DesiredAccess As Integer
    End Structure

    ''' <summary>
    ''' Read with Marshal.PtrToStructure from the buffer filled by GetPrinterDriver at level 2. The
    ''' fields must stay in native order for the mapping to land on the right pointers.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayoutAttribute(System.Runtime.InteropServices.LayoutKind.Sequential)> _
    Private Structure DRIVER_INFO_2
        Public cVersion As IntPtr
        Public pName As IntPtr
        Public pEnvironment As IntPtr
        Public pDriverPath As IntPtr
        Public pDatafile As IntPtr
        Public pConfigFile As IntPtr
    End Structure

    ''' <summary>
    ''' Mapped sequentially from the level 2 GetPrinter buffer. Every pointer field points at a
    ''' string inside that same buffer, so the field order must match the native layout exactly.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayoutAttribute(System.Runtime.InteropServices.LayoutKind.Sequential)> _
   Private Structure PRINTER_INFO_2
        Public pServerName As IntPtr
        Public pPrinterName As IntPtr
        Public pShareName As IntPtr
        Public pPortName As IntPtr
        Public pDriverName As IntPtr
        Public pComment As IntPtr
        Public pLocation As IntPtr
        Public pDevMode As IntPtr
        Public pSepFile As IntPtr
        Public pPrintProcessor As IntPtr
        Public pDatatype As IntPtr
        Public pParameters As IntPtr
        Public pSecurityDescriptor As IntPtr
        Public Attributes As Integer
        Public Priority As Integer
        Public DefaultPriority As Integer
        Public StartTime As Integer
        Public UntilTime As Integer
        Public Status As Integer
        Public cJobs As Integer
        Public AveragePPM As Integer
    End Structure

    ''' <summary>
    ''' Bound to the wide-character entry point, so the strings it returns are read with
    ''' PtrToStringUni.
    ''' </summary>
    Declare Function GetPrinter Lib "winspool.drv" Alias "GetPrinterW" (ByVal hPrinter As IntPtr, ByVal Level As Integer, ByVal pPrinter As IntPtr, ByVal cbBuf As Integer, ByRef pcbNeeded As Integer) As Integer
    ''' <summary>
    ''' Bound to the ANSI entry point, so the printer name is marshalled as an ANSI string.
    ''' </summary>
    Declare Function OpenPrinter Lib "winspool.drv" Alias "OpenPrinterA" (ByVal pPrinterName As String, ByRef hPrinter As IntPtr, ByRef pDefault As PRINTER_DEFAULTS) As Integer
    Declare Function ClosePrinter Lib "winspool.drv" Alias "ClosePrinter" (ByVal hPrinter As IntPtr) As Integer
    ''' <summary>
    ''' Bound to the ANSI entry point, so the driver path it returns is read with PtrToStringAnsi.
    ''' </summary>
    Declare Function GetPrinterDriver Lib "winspool.drv" Alias "GetPrinterDriverA" (ByVal hPrinter As IntPtr, ByVal pEnvironment As IntPtr, ByVal Level As Integer, ByVal pDriverInfo As IntPtr, ByVal cdBuf As Integer, ByRef pcbNeeded As Integer) As Integer
#End Region

#Region "Printer Specifications (Measurements)"

    ''' <summary>
    ''' The measured values are produced as (device pixels / dots per inch) * 1000, so they come out
    ''' in thousandths of an inch. For example, 8.5 inches is stored as 8500.
    ''' </summary>
    Private mLeft As Integer
    Private mRight As Integer
    Private mTop As Integer
    Private mBottom As Integer
    Private mPrintableAreaWidth As Integer
    Private mPrintableAreaHeight As Integer
    ''' <summary>
    ''' Set from the printer's default page settings, from a Paper element marked Default in the
    ''' saved file, or to Letter (850 by 1100) on the error-5 path.
    ''' </summary>
    Private mDefaultPaperSize As PaperSize
    Private mPaperSizes As PrinterSettings.PaperSizeCollection
    ''' <summary>
    ''' Names the printer that the measured values currently belong to. updateHardMargins compares
    ''' it with cachedPrinterName to decide whether a refresh is needed, and it is the key used to
    ''' match entries in knownPrinters.
    ''' </summary>
    Private printerName As String

    ''' <summary>
    ''' Read only value. 
    ''' Represents the factory default paper size.
    ''' </summary>
    Public ReadOnly Property DefaultPaperSize() As PaperSize
        Get
            Return mDefaultPaperSize
        End Get
    End Property

    ''' <summary>
    ''' Read only value
    ''' Represents the paper sizes the printer supports
    ''' </summary>
    Public ReadOnly Property PaperSizes() As System.Drawing.Printing.PrinterSettings.PaperSizeCollection
        Get
            Return mPaperSizes
        End Get
    End Property

    ''' <summary>
    ''' Read/Write value
    ''' Represents how many hundredths of an inch the printer can print to on the width of a piece of paper.
    ''' </summary>
    Public Property PrintableAreaWidth() As Integer
        Get
            ' Each read first refreshes the instance. Once printerName matches cachedPrinterName,
            ' the refresh returns immediately, so repeated reads do not query the device again.
            updateHardMargins()
            Return mPrintableAreaWidth
        End Get
        Set(ByVal Value As Integer)
            ' The new value is copied into the shared list entry for this printer, so later
            ' instances for the same printer pick it up. The value is not saved to the file here.
            mPrintableAreaWidth = Value
            updateValuesinCollection()
        End Set
    End Property

    ''' <summary>
    ''' Read/Write value
    ''' Represents how many hundredths of an inch the printer can print to on the height of a piece of paper.
    ''' </summary>
    Public Property PrintableAreaHeight() As Integer
        Get
            updateHardMargins()
            Return mPrintableAreaHeight
        End Get
        Set(ByVal Value As Integer)
            mPrintableAreaHeight = Value
            updateValuesinCollection()
        End Set
    End Property

    ''' <summary>
    ''' Read/write value
    ''' Represents the specifications of the margins on the left side of a piece of paper in hundredths of an inch.
    ''' </summary>
    Public Property minLeftMargin() As Integer
        Get
            updateHardMargins()
            Return mLeft
        End Get
        Set(ByVal Value As Integer)
            mLeft = Value
            updateValuesinCollection()
        End Set
    End Property

    ''' <summary>
    ''' Read/write value
    ''' Represents the specifications of the margins on the right side of a piece of paper in hundredths of an inch.
    ''' </summary>
    Public Property minRightMargin() As Integer
        Get
            updateHardMargins()
            Return mRight
        End Get
        Set(ByVal Value As Integer)
            mRight = Value
            updateValuesinCollection()
        End Set
    End Property

    ''' <summary>
    ''' Read/write value
    ''' Represents the specifications of the margins on the top of a piece of paper in hundredths of an inch.
    ''' </summary>
    Public Property minTopMargin() As Integer
        Get
            updateHardMargins()
            Return mTop
        End Get
        Set(ByVal Value As Integer)
            mTop = Value
            updateValuesinCollection()
        End Set
    End Property

    ''' <summary>
    ''' Read/write value
    ''' Represents the specifications of the margins on the bottom of a piece of paper in hundredths of an inch.
    ''' </summary>
    Public Property minBottomMargin() As Integer
        Get
            updateHardMargins()
            Return mBottom
        End Get
        Set(ByVal Value As Integer)
            mBottom = Value
            updateValuesinCollection()
        End Set
    End Property

    ''' <summary>
    ''' Copies every measured field of this instance into the first entry of knownPrinters whose
    ''' printerName matches. If the list is Nothing, or no entry matches, nothing is stored.
    ''' </summary>
    Private Sub updateValuesinCollection()
        If Not knownPrinters Is Nothing Then
            Dim tempPrinterSpecs As PrinterSpecs
            For Each tempPrinterSpecs In knownPrinters
                If tempPrinterSpecs.printerName = printerName Then
                    tempPrinterSpecs.mBottom = mBottom
                    tempPrinterSpecs.mTop = mTop
                    tempPrinterSpecs.mLeft = mLeft
                    tempPrinterSpecs.mRight = mRight
                    tempPrinterSpecs.mPrintableAreaHeight = mPrintableAreaHeight
                    tempPrinterSpecs.mPrintableAreaWidth = mPrintableAreaWidth
                    ' The list entry and this instance end up referring to the same paper size
                    ' collection object.
                    tempPrinterSpecs.mPaperSizes = mPaperSizes
                    tempPrinterSpecs.mDefaultPaperSize = mDefaultPaperSize
                    Exit For
                End If
            Next
        End If

    End Sub

#End Region
#Region "Blueprint for GuiFrunction"
    ''' <summary>
    ''' Opens the printer and uses the usual two-call pattern for GetPrinterDriver at level 2: ask
    ''' for the needed size, allocate that much, then fill the buffer. Every failure raises a
    ''' Win32Exception, which the outer Catch swallows after closing the handle, so the caller
    ''' simply receives an empty string.
    ''' </summary>
    Public Shared Function getDriverPathForPrinter(ByVal sPrinterName As String) As String

        Dim _hPrinter As IntPtr
        Dim _cbinfo, _ret As Integer
        Dim _sTemp As String = ""
        Dim _pDriverInfo As IntPtr
        Dim vDefault As New PRINTER_DEFAULTS()
        Dim _dStruct As New DRIVER_INFO_2

        Try
            ' The return value is not checked. If the open fails, the first GetPrinterDriver call
            ' fails as well, and the method ends up returning an empty string.
            _ret = OpenPrinter(sPrinterName, _hPrinter, vDefault)

            'Call the GetPrinterDriver Function once...
            If 0 = GetPrinterDriver(_hPrinter, IntPtr.Zero, 2, _pDriverInfo, 0, _cbinfo) Then

                ' The size query is expected to fail while reporting the needed byte count. A zero
                ' count is treated as an error.
                If _cbinfo > 0 Then
                    _pDriverInfo = Marshal.AllocCoTaskMem(_cbinfo)

                    ' The second call receives the same variable for its buffer size and for its
                    ' needed size, so a successful call leaves the byte count unchanged.
                    If 0 < GetPrinterDriver(_hPrinter, IntPtr.Zero, 2, _pDriverInfo, _cbinfo, _cbinfo) Then
                        ' The driver path pointer points inside the allocated buffer, so the
                        ' string must be copied out before the buffer is freed at the end of this
                        ' branch.
                        _dStruct = CType(Marshal.PtrToStructure _
                            (_pDriverInfo, GetType(DRIVER_INFO_2)), DRIVER_INFO_2)

                        'Add each value to results.
                        _sTemp = Marshal.PtrToStringAnsi(_dStruct.pDriverPath)
                    Else
                        ' The buffer is freed before throwing, because the Catch block below only
                        ' closes the printer and does not release memory.
                        Marshal.FreeCoTaskMem(_pDriverInfo)
                        Throw New Win32Exception(Marshal.GetLastWin32Error)
                    End If

                    Marshal.FreeCoTaskMem(_pDriverInfo)

                Else
                    Throw New Win32Exception(Marshal.GetLastWin32Error)
                End If

            Else
                Throw New Win32Exception(Marshal.GetLastWin32Error)
            End If

            ' ClosePrinter also runs in the Catch block. A second close attempt that fails there
            ' is ignored.
            ClosePrinter(_hPrinter)
        Catch
            Try
                ClosePrinter(_hPrinter)
            Catch
                'do nothing if close tries to close again, couldn't be open.
            End Try
        End Try

        ' Returns an empty string when any step failed; otherwise it returns the driver path read
        ' from the buffer.
        getDriverPathForPrinter = _sTemp
    End Function

    ''' <summary>
    ''' Reads the level 2 printer information through GetPrinter using the same size-then-fill
    ''' pattern, and returns only the driver name. Any failure is swallowed after the printer is
    ''' closed, so the result is an empty string.
    ''' </summary>
    Public Shared Function getDriverNameForPrinter(ByVal sPrinterName As String) As String

        Dim _sTemp As String = ""
        Dim _hPrinter As New IntPtr
        Dim ps As String
        Dim pl As String
        Dim pd As String
        Dim pc As String
        Dim pdt As String
        Dim ppp As String
        Dim psf As String
        Dim pport As String
        Dim sr As IntPtr
        Dim pi2 As PRINTER_INFO_2
        Dim pBytesNeeded As Integer
        Dim pShareName As String
        Dim pParameters As String

        Try
            Dim vDefault As PRINTER_DEFAULTS
            pi2 = New PRINTER_INFO_2
            vDefault = New PRINTER_DEFAULTS()
            sr = New IntPtr()

            ' Unlike the driver path lookup, a failed open is detected here and goes straight to
            ' the Catch block.
            Dim ret As Integer = OpenPrinter(sPrinterName, _hPrinter, vDefault)
            If ret = 0 Then Throw New Win32Exception(Marshal.GetLastWin32Error)

            ' Called with a null buffer and a zero size only to learn pBytesNeeded. Its failure
            ' result is expected and is ignored.
            ret = GetPrinter(_hPrinter, 2, sr, 0, pBytesNeeded)

            Dim pPrinters As IntPtr = Marshal.AllocCoTaskMem(pBytesNeeded)

            ' The same variable carries both the buffer size and the needed count on this second
            ' call.
            ret = GetPrinter(_hPrinter, 2, pPrinters, pBytesNeeded, pBytesNeeded)

            If ret = 0 Then
                Marshal.FreeCoTaskMem(pPrinters)
                Throw New Win32Exception(Marshal.GetLastWin32Error)
            End If

            ' All the string pointers inside pi2 point into pPrinters, so every read from them has
            ' to happen before the buffer is freed.
            pi2 = CType(Marshal.PtrToStructure(pPrinters, GetType(PRINTER_INFO_2)), PRINTER_INFO_2)

            ps = Marshal.PtrToStringUni(pi2.pServerName)
            pl = Marshal.PtrToStringUni(pi2.pPrinterName)
            pShareName = Marshal.PtrToStringUni(pi2.pShareName)
            pport = Marshal.PtrToStringUni(pi2.pPortName)
            ' The driver name is the only value kept as the result. The other strings read here
            ' are held in locals.
            _sTemp = Marshal.PtrToStringUni(pi2.pDriverName)
            pdt = Marshal.PtrToStringUni(pi2.pComment)
            pd = Marshal.PtrToStringUni(pi2.pLocation)
            psf = Marshal.PtrToStringUni(pi2.pSepFile)
            ppp = Marshal.PtrToStringUni(pi2.pPrintProcessor)
            pc = Marshal.PtrToStringUni(pi2.pDatatype)
            pParameters = Marshal.PtrToStringUni(pi2.pParameters)

            ' Frees the buffer only after all the strings have been copied into managed strings.
            Marshal.FreeCoTaskMem(pPrinters)
            ClosePrinter(_hPrinter)
        Catch
            Try
                ClosePrinter(_hPrinter)
            Catch
                'do nothing if close tries to close again, couldn't be open.
            End Try
        End Try

        getDriverNameForPrinter = _sTemp
    End Function
#End Region
#Region "UpdateHardMargins() functions"

    ''' <summary>
    ''' Updates the printer specification for left, right, top, and bottom margins, relitive 
    ''' to a specific printer, from the current Printer Specifications Collection if the printer specification has already been calculated.
    ''' If not already calculated; the printer specifications left, right, top, and bottom margins,
    ''' then adds the calculations to the collection for next time. 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub updateHardMargins()
        ' Instance entry point used by the property getters and the constructor. It passes the
        ' instance itself to the shared worker.
        updateHardMargins(Me)
    End Sub

    ''' <summary>
    ''' Brings an instance up to date for the printer named by its cachedPrinterName. If the name is
    ''' unchanged, it returns at once. If the name is already in knownPrinters, the cached values
    ''' are copied in. Otherwise the device is measured, a copy of the result is appended to
    ''' knownPrinters, and the file is saved when the measurement succeeded. The debugginglocation
    ''' counter records the last step reached, for the error report.
    ''' </summary>
    Private Shared Sub updateHardMargins(ByRef PrinterSpecToUpdate As PrinterSpecs)
        Dim debugginglocation As Integer = 0
        Dim tempPrinterSpecs As PrinterSpecs
        Dim newPrinterToInsert As PrinterSpecs
        Dim saveresults As Boolean
        Dim cacheKey As String = ""
        Try
            'Exit the Sub if a PrintDocument has not been set            
            debugginglocation = 1
            ' Measuring needs the PrintDocument's PrinterSettings. Without one, the user is shown
            ' a message and the fields are left as they are.
            If PrinterSpecToUpdate.SourcePrintDocument Is Nothing Then
                MsgBox("Error: UpdateHardMargins can not be called when no source PrintDocument exists", MsgBoxStyle.Critical)
                Exit Sub
            End If

            'If nothing has changed; then return
            If PrinterSpecToUpdate.printerName = PrinterSpecToUpdate.cachedPrinterName Then
                ' The values already belong to the current printer, so there is nothing to
                ' refresh.
                Exit Sub
            Else
                ' printerName is switched to the new printer before the lookup. If the measurement
                ' later fails, the instance still records the new name and will not retry on the
                ' next read.
                PrinterSpecToUpdate.printerName = PrinterSpecToUpdate.cachedPrinterName
                debugginglocation = 2

                ' The first entry whose name matches wins. Entries loaded from the file and
                ' entries added at run time are searched the same way.
                If Not knownPrinters Is Nothing Then
                    For Each tempPrinterSpecs In knownPrinters
                        If tempPrinterSpecs.printerName = PrinterSpecToUpdate.printerName Then
                            'UpdateValues
                            PrinterSpecToUpdate.mBottom = tempPrinterSpecs.mBottom
                            PrinterSpecToUpdate.mTop = tempPrinterSpecs.mTop
                            PrinterSpecToUpdate.mLeft = tempPrinterSpecs.mLeft
                            PrinterSpecToUpdate.mRight = tempPrinterSpecs.mRight
                            PrinterSpecToUpdate.mPrintableAreaHeight = tempPrinterSpecs.mPrintableAreaHeight
                            PrinterSpecToUpdate.mPrintableAreaWidth = tempPrinterSpecs.mPrintableAreaWidth
                            debugginglocation = 3
                            ' The paper size collection and the default paper size are taken
                            ' through the entry's public properties, which return the fields
                            ' directly without refreshing.
                            PrinterSpecToUpdate.mPaperSizes = tempPrinterSpecs.PaperSizes
                            PrinterSpecToUpdate.mDefaultPaperSize = tempPrinterSpecs.DefaultPaperSize
                            ' Leaving here skips both the measurement and the save, which keeps a
                            ' cached printer from being re-queried.
                            Exit Sub
                        End If
                    Next
                End If


                ' This printer is new to the list. The return value is True only when
                ' GetDeviceCaps reported a positive resolution.
                debugginglocation = 4
                'First time this printer had its bounding box calculated...now add it to the public list

                'Information to update for this printer
                saveresults = updateHardMarginsFromPrinter(PrinterSpecToUpdate)

                debugginglocation = 5
                ' A snapshot built with Nothing as its document keeps its SourcePrintDocument
                ' empty, so its own constructor does not measure anything. However, if
                ' knownPrinters is still Nothing at this point, that constructor loads the file
                ' first.
                newPrinterToInsert = New PrinterSpecs(Nothing)
                newPrinterToInsert.printerName = PrinterSpecToUpdate.printerName
                cacheKey = newPrinterToInsert.printerName
                newPrinterToInsert.mBottom = PrinterSpecToUpdate.mBottom
                newPrinterToInsert.mTop = PrinterSpecToUpdate.mTop
                newPrinterToInsert.mLeft = PrinterSpecToUpdate.mLeft
                newPrinterToInsert.mRight = PrinterSpecToUpdate.mRight
                newPrinterToInsert.mPrintableAreaHeight = PrinterSpecToUpdate.mPrintableAreaHeight
                newPrinterToInsert.mPrintableAreaWidth = PrinterSpecToUpdate.mPrintableAreaWidth
                newPrinterToInsert.mPaperSizes = PrinterSpecToUpdate.mPaperSizes
                newPrinterToInsert.mDefaultPaperSize = PrinterSpecToUpdate.mDefaultPaperSize

                newPrinterToInsert.mPaperSizes = PrinterSpecToUpdate.mPaperSizes

                debugginglocation = 6
                ' The list can still be Nothing here if loading it failed, so it is created on
                ' demand before the snapshot is added.
                If knownPrinters Is Nothing Then knownPrinters = New Collection
                knownPrinters.Add(newPrinterToInsert)

                debugginglocation = 7
                ' The whole list is written only for a good measurement. Fallback values stay in
                ' memory for this run but are not saved, so the printer is measured again in a
                ' later run.
                If saveresults Then newPrinterToInsert.saveKnownPrinters()


            End If

        Catch ex As Exception
            ' The error report includes the printer name and the last step number reached.
            Debugger.errorOut("PrinterSpec:updateHardMargins()-" & cacheKey & "-" & CStr(debugginglocation), False, True, 0, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the margins, printable area and paper sizes of the given instance from its
    ''' PrintDocument's printer. It returns True only when both resolutions are positive. Any other
    ''' outcome returns False after either the fixed fallback values have been set or the error has
    ''' been reported.
    ''' </summary>
    Public Shared Function updateHardMarginsFromPrinter(ByRef PrinterSpecToUpdate As PrinterSpecs) As Boolean
        Dim tempprintTopVar, tempprintBottomVar, templeftVar, tempRightVar, tempPhysicalWidth, tempPhysicalHeight As Single
        Dim hDC As IntPtr
        Dim myVertRes, myHorzRes, myLogPixelsX, myLogPixelsY As Single
        Dim g As System.Drawing.Graphics
        On Error GoTo ErrorHandler

        'Exit the Sub if a PrintDocument has not been set
        If PrinterSpecToUpdate.SourcePrintDocument Is Nothing Then
            MsgBox("Error: UpdateHardMargins can not be called when no source PrintDocument exists", MsgBoxStyle.Critical)
            Return False
        End If

        'Information to update for this printer
        PrinterSpecToUpdate.printerName = PrinterSpecToUpdate.cachedPrinterName

        'derived API calls to find the Left and Right margins
        g = PrinterSpecToUpdate.SourcePrintDocument.PrinterSettings.CreateMeasurementGraphics()
        ' GetDeviceCaps needs a raw device context, which is borrowed from the measurement
        ' Graphics and handed back before the Graphics is disposed.
        hDC = g.GetHdc()
        ' These are raw device values in pixels. The physical size covers the whole sheet, and
        ' HORZRES and VERTRES cover only the printable part.
        tempPhysicalWidth = GetDeviceCaps(hDC, PHYSICALWIDTH)
        tempPhysicalHeight = GetDeviceCaps(hDC, PHYSICALHEIGHT)
        templeftVar = GetDeviceCaps(hDC, PHYSICALOFFSETX)
        tempprintTopVar = GetDeviceCaps(hDC, PHYSICALOFFSETY)
        myLogPixelsX = GetDeviceCaps(hDC, LOGPIXELSX)
        myLogPixelsY = GetDeviceCaps(hDC, LOGPIXELSY)
        myHorzRes = GetDeviceCaps(hDC, HORZRES)
        myVertRes = GetDeviceCaps(hDC, VERTRES)

        ' Both resolutions must be positive before they can be used as divisors. When this flag is
        ' False, the fallback values are used instead and the function returns False.
        Dim resolutionKnown As Boolean = myLogPixelsX > 0 And myLogPixelsY > 0
        If resolutionKnown Then
            ' Example: a 75 pixel offset at 600 dpi gives 75 / 600 * 1000 = 125. The printable
            ' area values here are taken from the full physical sheet size, not from HORZRES or
            ' VERTRES.
            PrinterSpecToUpdate.mLeft = CInt((templeftVar / myLogPixelsX) * 1000)
            PrinterSpecToUpdate.mTop = CInt((tempprintTopVar / myLogPixelsY) * 1000)
            PrinterSpecToUpdate.mPrintableAreaHeight = CInt((tempPhysicalHeight / myLogPixelsY) * 1000)
            ' For any printer whose name contains EASYCODE, compared without regard to case, the
            ' width is fixed at 4650 instead of the measured value.
            If InStr(PrinterSpecToUpdate.printerName, "EASYCODE", CompareMethod.Text) > 0 Then
                PrinterSpecToUpdate.mPrintableAreaWidth = 4650
            Else
                PrinterSpecToUpdate.mPrintableAreaWidth = CInt((tempPhysicalWidth / myLogPixelsX) * 1000)
            End If

            ' The right margin is what is left of the sheet after the left offset and the
            ' printable width. Example: (5100 - 75 - 4950) / 600 * 1000 = 125, so 125 thousandths
            ' of an inch.
            PrinterSpecToUpdate.mRight = CInt((((tempPhysicalWidth - templeftVar) - myHorzRes) / myLogPixelsX) * 1000) 'Providing a round off error.
            ' Calculated the same way as the right margin, using the top offset, VERTRES and the
            ' vertical resolution.
            PrinterSpecToUpdate.mBottom = CInt((((tempPhysicalHeight - tempprintTopVar) - myVertRes) / myLogPixelsY) * 1000)
        Else
            ' A resolution that is not positive takes fixed values instead of dividing by zero.
            ' The function returns False on this path, so these values are not saved to the file.
            PrinterSpecToUpdate.mLeft = 0
            PrinterSpecToUpdate.mTop = 0
            PrinterSpecToUpdate.mRight = 0
            PrinterSpecToUpdate.mBottom = 0
            PrinterSpecToUpdate.mPrintableAreaWidth = 8500
            PrinterSpecToUpdate.mPrintableAreaHeight = 11000

            ' The message tells the user to enter the values by hand, which the property setters
            ' allow.
            MsgBox("Unable to retrieve the specifications of " & PrinterSpecToUpdate.printerName & _
                   " automatically." & vbCr & _
                   "(GetDeviceCaps of printer resolution did not returned a positive number.)" & vbCr & _
                   "Please input values manually.", MsgBoxStyle.Information, "Error quering printer properties")

        End If

        ' The device context is released before the Graphics object is disposed.
        g.ReleaseHdc(hDC)
        g.Dispose()

        ' Paper sizes are taken from the PrinterSettings on both paths, so the fallback path still
        ' reports the real paper sizes and default paper.
        PrinterSpecToUpdate.mPaperSizes = PrinterSpecToUpdate.SourcePrintDocument.PrinterSettings.PaperSizes
        PrinterSpecToUpdate.mDefaultPaperSize = PrinterSpecToUpdate.SourcePrintDocument.PrinterSettings.DefaultPageSettings.PaperSize

        ' The returned flag decides whether updateHardMargins saves the list to the file.
        Return resolutionKnown
        'Return without saving.  This is a nonfatal error state, and the printer driver is suspected to be corrupt.
ErrorHandler:
        ' Error 5 is the Visual Basic invalid procedure call or argument error. On that error
        ' every field gets Letter fallback values: zero margins, an 8500 by 11000 area, and a
        ' Letter default paper size of 850 by 1100 in hundredths of an inch.
        If Err.Number() = 5 Then
            PrinterSpecToUpdate.mLeft = 0
            PrinterSpecToUpdate.mTop = 0
            PrinterSpecToUpdate.mRight = 0
            PrinterSpecToUpdate.mBottom = 0
            PrinterSpecToUpdate.mPrintableAreaWidth = 8500
            PrinterSpecToUpdate.mPrintableAreaHeight = 11000
            ' The paper list on this path comes from PrintOptions instead of the printer.
            PrinterSpecToUpdate.mPaperSizes = PrintOptions.NoPrinterPaperSizes
            PrinterSpecToUpdate.mDefaultPaperSize = New PaperSize("Letter (8.5 x 11 in.)", 850, 1100)
        Else
            ' Any other error is only reported, and the fields keep whatever values had been set
            ' before the failure.
            Debugger.errorOut("PrinterSpecs:updateHardMarginsFromPrinter", False, True, 0, Nothing)
        End If

        ' Both error paths return False, so nothing measured here is saved.
        Return False

    End Function

#End Region
#Region "SourcePrintDocument"

    Private mySourcePrintDocument As PrintDocument
    ''' <summary>
    ''' The document that the measurements come from. It can only be set through
    ''' set_SourcePrintDocument.
    ''' </summary>
    Private ReadOnly Property SourcePrintDocument() As PrintDocument
        Get
            Return mySourcePrintDocument
        End Get
    End Property

    ''' <summary>
    ''' Stores the document only when its printer name differs from cachedPrinterName. Passing
    ''' Nothing changes nothing. The new name is recorded, which makes the next updateHardMargins
    ''' call refresh the instance.
    ''' </summary>
    Private Sub set_SourcePrintDocument(ByRef value As PrintDocument)
        Dim _pName As String
        If Not value Is Nothing Then
            _pName = value.PrinterSettings.PrinterName
            ' A second document for the same printer is not stored, so the earlier document stays
            ' in use. Because cachedPrinterName starts as an empty string, a document whose
            ' printer name is also empty is never stored.
            If _pName <> cachedPrinterName Then
                cachedPrinterName = _pName
                mySourcePrintDocument = value
            End If
        End If
    End Sub

    ''' <summary>
    ''' The source of manipulating this object.
    ''' </summary>
    ''' <remarks>An ineffective cache of a previous printer name to check if its specs have already been calculated,
    ''' and the mechanism used to determine when the printer name has been changed.</remarks>
    Public Property cachedPrinterName() As String
        Set(ByVal Value As String)
            ' Setting this directly makes the next property read refresh the instance for the
            ' named printer, using the document already held.
            mcachedPrinterName = Value
        End Set
        Get
            Return mcachedPrinterName
        End Get
    End Property
    Private mcachedPrinterName As String = ""

#End Region

#Region "Printer List Functionality"

    ''' <summary>
    ''' Represents a collection of all the current working printer's specifications
    ''' </summary>
    ''' <remarks>Because of major discrepancies with other usages of the word 'known'; we like to inform you that PrinterSpecs are 'known' 
    ''' objects and we mean this to say 'cached' - or - to be more verbose, 'remembered.  Thanks for your time.</remarks>
    Public Shared knownPrinters As Microsoft.VisualBasic.Collection
    Private PrinterSpecsOutThere As Integer

#End Region

#Region "BluePrint Compliance"
    ''' <summary>
    ''' The element name used both when writing and when reading the printer list. The reader
    ''' compares it without regard to case.
    ''' </summary>
    Const mNodeName As String = "PrinterSecs"
    Public ReadOnly Property NodeName() As String Implements Iblueprint.NodeName
        Get
            Return mNodeName
        End Get
    End Property
    ''' <summary>
    ''' Rebuilds printer entries from a PrinterSecs element and appends them to knownPrinters. Each
    ''' Printer child supplies the measurement attributes, and each of its children is read as a
    ''' paper size. Any conversion error jumps to the handler, so entries already added stay in the
    ''' list and the rest are skipped.
    ''' </summary>
    Public WriteOnly Property blueprint() As System.Xml.XmlNode Implements Iblueprint.blueprint
        Set(ByVal Value As System.Xml.XmlNode)
            Dim index As Integer
            Dim tmpNode As System.Xml.XmlNode
            Dim newPrinterSpecs As PrinterSpecs
            Dim curNode As System.Xml.XmlNode
            Dim paperSizeList As Collection
            Dim paperNode As System.Xml.XmlNode
            Dim DefaultPaper As Boolean
            Dim curPaperName As String
            Dim curWidth As Integer
            Dim column As Integer
            Dim countOfPapersizes As Integer
            Dim curHeight As Integer
            Dim paperSizeArray() As PaperSize
            Dim PaperSize As System.Drawing.Printing.PaperSize

            On Error GoTo ErrorHandler
            ' The list is created before parsing. This also means the New PrinterSpecs(Nothing)
            ' calls below find it already set and do not reload the file.
            If knownPrinters Is Nothing Then
                knownPrinters = New Microsoft.VisualBasic.Collection
            End If
            ' Element and attribute names are matched after converting both sides to upper case.
            If UCase(Value.Name) = UCase(NodeName) Then
                For Each tmpNode In Value.ChildNodes
                    curNode = tmpNode
                    If UCase(curNode.Name) = UCase("Printer") Then
                        ' Built with no document, so the new entry is never measured and holds
                        ' only what the attributes provide.
                        newPrinterSpecs = New PrinterSpecs(Nothing)
                        For index = 0 To curNode.Attributes.Count - 1
                            Select Case UCase(curNode.Attributes(index).Name)
                                Case UCase("PrinterName")
                                    newPrinterSpecs.printerName = curNode.Attributes(index).Value
                                Case UCase("minBottomMargin")
                                    ' CInt raises an error for text that is not numeric, and that
                                    ' error ends the whole parse at the handler.
                                    newPrinterSpecs.mBottom = CInt(curNode.Attributes(index).Value)
                                Case UCase("minTopMargin")
                                    newPrinterSpecs.mTop = CInt(curNode.Attributes(index).Value)
                                Case UCase("minLeftMargin")
                                    newPrinterSpecs.mLeft = CInt(curNode.Attributes(index).Value)
                                Case UCase("minRightMargin")
                                    newPrinterSpecs.mRight = CInt(curNode.Attributes(index).Value)
                                Case UCase("PrintableAreaHeight")
                                    newPrinterSpecs.mPrintableAreaHeight = CInt(curNode.Attributes(index).Value)
                                Case UCase("PrintableAreaWidth")
                                    newPrinterSpecs.mPrintableAreaWidth = CInt(curNode.Attributes(index).Value)
                                Case Else
                                    ' An unrecognised attribute only produces a message. Parsing
                                    ' of the printer continues.
                                    MsgBox("Error: " & NodeName & "-unknown attribute:" & curNode.Attributes(index).Name)
                            End Select
                        Next

                        paperSizeList = New Collection
                        ' Every child element is treated as a paper entry, whatever its name.
                        For Each paperNode In curNode.ChildNodes()
                            curPaperName = ""
                            curWidth = 0
                            curHeight = 0
                            DefaultPaper = False
                            For column = 0 To paperNode.Attributes.Count - 1
                                Select Case UCase(paperNode.Attributes(column).Name)
                                    Case "PAPERNAME"
                                        curPaperName = paperNode.Attributes(column).Value
                                    Case "WIDTH"
                                        curWidth = CInt(paperNode.Attributes(column).Value)
                                    Case "HEIGHT"
                                        curHeight = CInt(paperNode.Attributes(column).Value)
                                    Case "DEFAULT"
                                        DefaultPaper = CBool(paperNode.Attributes(column).Value)
                                End Select
                            Next
                            ' Entries without a name, or with a zero width or zero height, are
                            ' dropped. A Default flag on a dropped entry is ignored.
                            If curPaperName <> "" And curWidth <> 0 And curHeight <> 0 Then
                                paperSizeList.Add(New System.Drawing.Printing.PaperSize(curPaperName, curWidth, curHeight))
                                ' If more than one paper entry is marked Default, the last one
                                ' read becomes the default.
                                If DefaultPaper Then
                                    newPrinterSpecs.mDefaultPaperSize = New System.Drawing.Printing.PaperSize(curPaperName, curWidth, curHeight)
                                End If
                            End If
                        Next
                        ' The paper size collection can only be built from an array, so the
                        ' Collection is copied into one first. A printer with no valid papers
                        ' keeps a paper size collection of Nothing.
                        If paperSizeList.Count > 0 Then
                            ReDim paperSizeArray(paperSizeList.Count - 1)
                            countOfPapersizes = 0
                            For Each PaperSize In paperSizeList
                                paperSizeArray(countOfPapersizes) = PaperSize
                                countOfPapersizes += 1
                            Next
                            newPrinterSpecs.mPaperSizes = New System.Drawing.Printing.PrinterSettings.PaperSizeCollection(paperSizeArray)

                        End If
                        ' Entries are appended without checking for duplicate names. Since lookups
                        ' take the first match, a later duplicate is never used.
                        knownPrinters.Add(newPrinterSpecs)
                    Else
                        ' A child element that is not a Printer is reported and skipped.
                        MsgBox(NodeName & " was unable to parse " & curNode.InnerXml & " FOR " & curNode.Name & " NODE")
                    End If
                    curNode = Nothing
                Next tmpNode

            Else
                MsgBox(NodeName & "'Printers' was unable to parse " & Value.InnerXml & " FOR " & Value.Name & " NODE")
            End If
            Exit Property
ErrorHandler:
            ' The error is reported, and the entries parsed before the failure remain in
            ' knownPrinters.
            Debugger.errorOut("StockDefn:bluePrint", False, True, 0, Nothing)
        End Set
    End Property
    ''' <summary>
    ''' Writes every entry of the shared knownPrinters list, not just this instance, as one
    ''' PrinterSecs element that is appended to parentNode. Numbers become attribute text through
    ''' implicit conversion under Option Strict Off. Paper entries are written only when a paper
    ''' size collection exists.
    ''' </summary>
    Public Overridable ReadOnly Property bluePrint(ByVal parentNode As System.Xml.XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As System.Xml.XmlNode Implements Iblueprint.blueprint
        Get
            Dim tempNode, tempPrinterNode, tempPaperNode As Xml.XmlNode
            Dim tempAttrib As Xml.XmlAttribute
            Dim ownerDoc As Xml.XmlDocument
            Dim PrinterSpec As PrinterSpecs
            Dim paperSizePrinter As System.Drawing.Printing.PaperSize
            On Error GoTo ErrorHandler

            ' New nodes must come from the parent's owner document so that they can be appended
            ' under the parent.
            ownerDoc = parentNode.OwnerDocument
            tempNode = ownerDoc.CreateNode(Xml.XmlNodeType.Element, mNodeName, "")

            For Each PrinterSpec In knownPrinters
                tempPrinterNode = ownerDoc.CreateNode(Xml.XmlNodeType.Element, "Printer", "")
                tempAttrib = ownerDoc.CreateAttribute("PrinterName")
                tempAttrib.Value = PrinterSpec.printerName
                tempPrinterNode.Attributes.Append(tempAttrib)

                tempAttrib = ownerDoc.CreateAttribute("minBottomMargin")
                ' Writes the stored fields directly. No refresh runs, so values that have not yet
                ' been measured are written as they currently stand.
                tempAttrib.Value = PrinterSpec.mBottom
                tempPrinterNode.Attributes.Append(tempAttrib)

                tempAttrib = ownerDoc.CreateAttribute("minTopMargin")
                tempAttrib.Value = PrinterSpec.mTop
                tempPrinterNode.Attributes.Append(tempAttrib)

                tempAttrib = ownerDoc.CreateAttribute("minLeftMargin")
                tempAttrib.Value = PrinterSpec.mLeft
                tempPrinterNode.Attributes.Append(tempAttrib)

                tempAttrib = ownerDoc.CreateAttribute("minRightMargin")
                tempAttrib.Value = PrinterSpec.mRight
                tempPrinterNode.Attributes.Append(tempAttrib)

                tempAttrib = ownerDoc.CreateAttribute("PrintableAreaHeight")
                tempAttrib.Value = PrinterSpec.mPrintableAreaHeight
                tempPrinterNode.Attributes.Append(tempAttrib)

                tempAttrib = ownerDoc.CreateAttribute("PrintableAreaWidth")
                tempAttrib.Value = PrinterSpec.mPrintableAreaWidth
                tempPrinterNode.Attributes.Append(tempAttrib)

                ' A printer whose paper size collection is Nothing is written without any Paper
                ' children.
                If Not PrinterSpec.PaperSizes Is Nothing Then
                For Each paperSizePrinter In PrinterSpec.PaperSizes
                    tempPaperNode = ownerDoc.CreateNode(Xml.XmlNodeType.Element, "Paper", "")
                    tempAttrib = ownerDoc.CreateAttribute("PaperName")
                    tempAttrib.Value = paperSizePrinter.PaperName
                    tempPaperNode.Attributes.Append(tempAttrib)
                    tempAttrib = ownerDoc.CreateAttribute("Width")
                    tempAttrib.Value = paperSizePrinter.Width
                    tempPaperNode.Attributes.Append(tempAttrib)
                    tempAttrib = ownerDoc.CreateAttribute("Height")
                    tempAttrib.Value = paperSizePrinter.Height
                    tempPaperNode.Attributes.Append(tempAttrib)
                    ' The default paper is matched by name only. Every paper entry that shares the
                    ' default's name gets Default set to True.
                    If Not PrinterSpec.DefaultPaperSize Is Nothing Then
                        If paperSizePrinter.PaperName = PrinterSpec.DefaultPaperSize.PaperName Then
                            tempAttrib = ownerDoc.CreateAttribute("Default")
                            tempAttrib.Value = True
                            tempPaperNode.Attributes.Append(tempAttrib)
                        End If
                    End If

                    tempPrinterNode.AppendChild(tempPaperNode)
                Next
                End If

                tempNode.AppendChild(tempPrinterNode)


            Next

            ownerDoc = Nothing
            ' The element is appended to parentNode and also returned, so callers can use either.
            parentNode.AppendChild(tempNode)
            Return tempNode
ErrorHandler:
            ' If an error occurs, the getter reports it and returns Nothing.
            Debugger.errorOut("StockDefn:bluePrint", False, True, 0, Nothing)
        End Get
    End Property

    ''' <summary>
    ''' Builds a Known_Printers element tagged with the current version, lets bluePrint add the
    ''' whole shared list under it, and writes the result as a hidden XML file in a folder under the
    ''' user's Personal folder. The folder is created if it is missing.
    ''' </summary>
    Public Sub saveKnownPrinters()

        On Error GoTo ErrorHandler
        Dim appFolder As String = "MidaDex"
        Dim appFolderInMyDocuments As New System.IO.DirectoryInfo(Environment.GetFolderPath(Environment.SpecialFolder.Personal _
                    ) & "\" & appFolder & " Labels\")
        If Not appFolderInMyDocuments.Exists Then
            appFolderInMyDocuments.Create()
        End If
        Dim strPrinterFile As String = appFolderInMyDocuments.FullName & "printerInfo.xml"
        Dim tempAttrib As Xml.XmlAttribute
        Dim doc As New Xml.XmlDocument

        doc.CreateNode(Xml.XmlNodeType.Element, "Document", "")

        Dim tempNode, tempFileNode As Xml.XmlNode
        tempFileNode = doc.CreateElement("Known_Printers")
        tempAttrib = doc.CreateAttribute("version")
        ' loadKnownPrinters only reads files whose version is 4 or higher.
        tempAttrib.Value = currentVersion
        tempFileNode.Attributes.Append(tempAttrib)

        ' tempFileNode is never attached to doc. It is written out directly through its OuterXml.
        tempNode = Me.bluePrint(tempFileNode, True, "")
        ' The old file is removed before writing, because the previous save left it hidden and the
        ' writer has to create it fresh.
        System.IO.File.Delete(strPrinterFile)
        Dim tempSW As New System.IO.StreamWriter(strPrinterFile)
        ' The XML declaration is written by hand ahead of the element, and the file is given the
        ' default encoding of StreamWriter.
        tempSW.Write("<?xml version=""1.0""?>" & tempFileNode.OuterXml())
        tempSW.Flush()
        tempSW.Close()
        tempSW = Nothing
        ' The file is hidden again after every save.
        System.IO.File.SetAttributes(strPrinterFile, IO.FileAttributes.Hidden)

        tempNode = Nothing
        doc = Nothing

        Exit Sub
ErrorHandler:
        Debugger.errorOut("PrinterSpecs:saveToFile", False, True, 0, Nothing)

    End Sub

    ''' <summary>
    ''' Replaces the shared list with the contents of the saved file. A missing file or a version
    ''' below 4 gives an empty list. Top-level nodes other than the declaration and Known_Printers
    ''' stop the load with a message, and any error leaves knownPrinters as Nothing.
    ''' </summary>
    Public Sub loadKnownPrinters()

        Dim intDocIndex, intBarIndex, version, attribIndex As Integer
        Dim curNode As System.Xml.XmlNode
        Dim attribName As String
        On Error GoTo ErrorHandler
        ' The list is dropped first, so a load that fails partway leaves it Nothing or holding
        ' only the entries parsed so far.
        If Not knownPrinters Is Nothing Then knownPrinters = Nothing
        Dim appFolder As String = "MidaDex"
        Dim appFolderInMyDocuments As New System.IO.DirectoryInfo(Environment.GetFolderPath(Environment.SpecialFolder.Personal _
                            ) & "\" & appFolder & " Labels\")
        Dim strPrinterFile As String = appFolderInMyDocuments.FullName & "printerInfo.xml"

        ' With no saved file there is nothing to load, so an empty list is created and every
        ' printer is measured fresh.
        If Not System.IO.File.Exists(strPrinterFile) Then
            knownPrinters = New Microsoft.VisualBasic.Collection
            Exit Sub
        End If

        Dim ownerDoc As New Xml.XmlDataDocument() 'New and declare variable for blank xml 
        Dim docNodeList As System.Xml.XmlNodeList
        ' Setting the resolver to Nothing stops the load from fetching any external resources that
        ' the file refers to.
        ownerDoc.XmlResolver = Nothing
        ownerDoc.Load(strPrinterFile)
        docNodeList = ownerDoc.ChildNodes
        ' Walks the top-level nodes. The XML declaration shows up as a node named xml and is
        ' skipped.
        For intDocIndex = 0 To docNodeList.Count - 1
            If docNodeList.Item(intDocIndex).Name = "Known_Printers" Then
                curNode = docNodeList.Item(intDocIndex)
                For attribIndex = 0 To curNode.Attributes.Count - 1
                    attribName = curNode.Attributes(attribIndex).Name
                    ' If the version attribute is missing, version stays 0 and the file is treated
                    ' as too old.
                    If attribName = "version" Then version = CInt(curNode.Attributes(attribIndex).Value)
                Next
                ' Files older than version 4 are ignored rather than converted. Their printers are
                ' measured again and saved in the current format.
                If version < 4 Then
                    knownPrinters = New Microsoft.VisualBasic.Collection
                    Exit Sub
                End If

                ' Every child of Known_Printers must be a PrinterSecs element. The first child
                ' that is not stops the load, keeping only the children read before it.
                For intBarIndex = 0 To curNode.ChildNodes.Count - 1
                    If curNode.ChildNodes(intBarIndex).LocalName = NodeName Then
                        ' Assigning to blueprint runs the parser above, which appends this
                        ' element's printers to knownPrinters.
                        blueprint = docNodeList.Item(intDocIndex).ChildNodes(intBarIndex)
                    Else
                        MsgBox("PrinterSpecsError=Can't Read: " & curNode.ChildNodes(intBarIndex).Name)
                        Exit Sub
                    End If
                Next

            ElseIf docNodeList.Item(intDocIndex).Name = "xml" Then 'Processing the bad file, remove this first line

            Else
                MsgBox("PrinterSpecsError=Can't Read: " & docNodeList.Item(intDocIndex).Name)
                Exit Sub
            End If
        Next intDocIndex
        docNodeList = Nothing
        ownerDoc = Nothing

        Exit Sub
ErrorHandler:
        ' The handler only reports the error. knownPrinters can stay Nothing, so the next
        ' constructor tries to load the file again.
        Debugger.errorOut("StockDefn:loadFromFile - Corrupt Stock Definition File", False, True, 0, Nothing)

    End Sub
#End Region

    ''' <summary>
    ''' The only constructor.
    ''' </summary>
    Public Sub New(ByRef sourcePrintDocumentToUse As PrintDocument)
        ' Attaches the document, loads the saved list if it is not loaded yet in this process,
        ' then measures the printer. The order matters: measuring first searches the loaded list,
        ' and only measures the device for printers that are missing from it.
        On Error GoTo ErrorHandler
        Me.set_SourcePrintDocument(sourcePrintDocumentToUse)
        ' loadKnownPrinters is only called while the shared list is Nothing, which normally means
        ' once per process.
        If knownPrinters Is Nothing Then
            loadKnownPrinters()
        End If
        ' Measurement needs a stored document, a running spooler and at least one installed
        ' printer. Because And does not short-circuit, every condition is evaluated even when the
        ' document is Nothing.
        If Not SourcePrintDocument Is Nothing And WMIFunctions.isSpoolerRuning() And PrinterSettings.InstalledPrinters.Count > 0 Then updateHardMargins()

        Exit Sub
ErrorHandler:
        Debugger.errorOut("PrinterSpecs:New", False, True, 0, Nothing)

    End Sub

End Class
