' Holds the print configuration for one label design and drives printing and print preview through
' one PrintDocument. A printer is chosen through the PrinterName property, which checks the name,
' falls back to another installed printer when it must, refreshes a cloned PrinterSettings cache
' and marks the canvas's saved barcode metafiles stale. updatePageSettings then copies paper size
' and source from that cache onto the document and zeroes its margins. Print and showPrintPreview
' first run the options dialog, reopening it on Abort, and the PrintPage handler lays labels out
' in a row and column grid from the stock definition, advancing the canvas's current label number
' across pages and restoring it when the range ends. The settings are also read from and written
' to an XML node, with the stock definition as a child node.
Option Strict Off
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

''' <summary>
''' The fallback paper list and the one-time no-printer warning flag are shared by all instances;
''' every other field belongs to one label design.
''' </summary>
Public Class PrintOptions
    Implements MidaDex.Iblueprint
    Public mGetPrinterPaperSizes As System.Drawing.Printing.PrinterSettings.PaperSizeCollection = Nothing
    Public Shared mNoPrinterPaperSizes As System.Drawing.Printing.PrinterSettings.PaperSizeCollection = Nothing
    Public Shared ReadOnly Property NoPrinterPaperSizes() As System.Drawing.Printing.PrinterSettings.PaperSizeCollection
        Get
            ' Built on first use and then kept. setPrinterPageSize uses this list in place of the
            ' printer's own when the cached printer name is one of the no-default-printer
            ' placeholders.
            If mNoPrinterPaperSizes Is Nothing Then
                ' An upper bound of 5 gives six elements, 0 to 5. Sizes are in hundredths of an
                ' inch, as PaperSize expects: 850 x 1100 is 8.5 x 11 in, and A4's 210 x 297 mm is
                ' 8.27 x 11.69 in, stored as 827 x 1169.
                Dim mlePaperSizes(5) As System.Drawing.Printing.PaperSize
                mlePaperSizes(0) = New System.Drawing.Printing.PaperSize("Letter (8.5 x 11 in.)", 850, 1100)
                mlePaperSizes(1) = New System.Drawing.Printing.PaperSize("Legal (8.5 x 14 in.)", 850, 1400)
                mlePaperSizes(2) = New System.Drawing.Printing.PaperSize("A4 (210 x 297 mm.)", 827, 1169)
                mlePaperSizes(3) = New System.Drawing.Printing.PaperSize("A5 (148 x 210 mm.)", 583, 827)
                mlePaperSizes(4) = New System.Drawing.Printing.PaperSize("Thermal (4 x 4 in.)", 400, 400)
                mlePaperSizes(5) = New System.Drawing.Printing.PaperSize("Thermal (4 x 6 in.)", 400, 600)
                mNoPrinterPaperSizes = New PrinterSettings.PaperSizeCollection(mlePaperSizes)
            End If
            Return mNoPrinterPaperSizes
        End Get
    End Property

    ''' <summary>
    ''' Created in the constructor. Its Closing handler cancels the close and only hides the window,
    ''' so this one instance is reused for every preview.
    ''' </summary>
    Private WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Public WithEvents PrintDocument1 As New System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' The controller the document prints through. Mono's preview leaves its own on the document,
    ''' so closing the preview puts this one back.
    ''' </summary>
    Private ReadOnly printingController As PrintController = PrintDocument1.PrintController
    Public ignoreMarginsOutofRange As Boolean
    ''' <summary>
    ''' Returns a single PaperSize, the default one reported by the printer specs object.
    ''' </summary>
    Public ReadOnly Property GetDefaultPaperSizes() As System.Drawing.Printing.PaperSize
        Get
            Return Me.mPrinterSpecifications.DefaultPaperSize
        End Get
    End Property

    Public ReadOnly Property GetPrinterPaperSizes() As System.Drawing.Printing.PrinterSettings.PaperSizeCollection
        Get
            Return mPrinterSpecifications.PaperSizes
        End Get
    End Property
    Public PrintRangeDefinition As PrintRangeDefn
    Public LabelStockDefinition As StockDefn
    ''' <summary>
    ''' Declared after PrintDocument1, so the initializer receives the constructed document. Moving
    ''' this declaration above that one would pass Nothing.
    ''' </summary>
    Private mPrinterSpecifications As PrinterSpecs = New PrinterSpecs(PrintDocument1)

    ''' <summary>
    ''' Last name accepted by the PrinterName setter. The getter pushes it back onto the document
    ''' when the cached settings name differs from it.
    ''' </summary>
    Private mPrinterName As String
    ''' <summary>
    ''' One-based cell on the sheet where printing starts. On the first page, PrintPage skips the
    ''' cells before it.
    ''' </summary>
    Public Property FirstLabelStockPosition() As Integer
        Get
            Return mFirstLabelStockPosition
        End Get
        Set(ByVal Value As Integer)
            mFirstLabelStockPosition = Value
        End Set
    End Property
    Private mFirstLabelStockPosition As Integer = 1
    Private mLabelsToPrintPerPage As Integer = 0
    ''' <summary>
    ''' When True, every page after the first fills all cells, whatever the start position and
    ''' per-page count.
    ''' </summary>
    Public UseSubsetForFirstPageOnly As Boolean = True
    Public Property LabelsToPrintPerPage() As Integer
        Get
            ' Option Strict is off, so the Integer is read as a Boolean: any nonzero explicit
            ' value wins, and zero falls through to the computed count.
            If mLabelsToPrintPerPage Then Return mLabelsToPrintPerPage
            ' The count runs from the start cell to the sheet's end. For example, 10 rows x 3
            ' columns with the first position 5 gives 30 - 5 + 1 = 26 cells, covering positions 5
            ' to 30.
            Return LabelStockDefinition.RowsPerPage * LabelStockDefinition.ColsPerPage - mFirstLabelStockPosition + 1
        End Get
        Set(ByVal Value As Integer)
            mLabelsToPrintPerPage = Value
        End Set
    End Property

    ''' <summary>
    ''' This and the margin properties below pass through the specs object's values. The unit is the
    ''' thousandths of an inch that setPrinterPageSize and PrintPage assume: they divide by 10 to
    ''' compare with PaperSize hundredths and by 1000 after converting as inches.
    ''' </summary>
    Public ReadOnly Property PrintableAreaWidth() As Integer
        Get
            Return mPrinterSpecifications.PrintableAreaWidth
        End Get
    End Property

    Public ReadOnly Property PrintableAreaHeight() As Integer
        Get
            Return mPrinterSpecifications.PrintableAreaHeight
        End Get
    End Property

    Public ReadOnly Property minLeftMargin() As Integer
        Get
            Return mPrinterSpecifications.minLeftMargin
        End Get
    End Property

    Public ReadOnly Property minRightMargin() As Integer
        Get
            Return mPrinterSpecifications.minRightMargin
        End Get
    End Property

    Public ReadOnly Property minTopMargin() As Integer
        Get
            Return mPrinterSpecifications.minTopMargin
        End Get
    End Property

    Public ReadOnly Property minBottomMargin() As Integer
        Get
            Return mPrinterSpecifications.minBottomMargin
        End Get
    End Property

    Public ReadOnly Property KnownPrinterSpecs() As PrinterSpecs
        Get
            Return mPrinterSpecifications
        End Get
    End Property

    Public ReadOnly Property isThermalPrinter() As Boolean
        Get

            ' The answer is cached against the printer name it was computed for. It is worked out
            ' again only when the cached settings report a different printer.
            Dim mps_PrinterName As String
            mps_PrinterName = Me.cachedPrintSettings_PrinterName
            If mps_PrinterName <> mPrinterNameCachedBy Then
                mPrinterNameCachedBy = mps_PrinterName
                ' The flag is reset before detection, so a printer that fails the test keeps a
                ' cached False.
                misThermalPrinter = False
            Else
                Return misThermalPrinter
            End If

            ' These placeholder names stand for the no-default-printer state, and they are never
            ' treated as thermal.
            If mps_PrinterName = "<no default printer>" Or _
               mps_PrinterName = "Default printer is not set." Then
                misThermalPrinter = False
                Return False
            End If

            Dim mlePaperSources As System.Drawing.Printing.PaperSource
            ' Detection rests only on paper source names: the first source whose upper-cased name
            ' matches one of these three marks the printer as thermal.
            For Each mlePaperSources In Me.getPrintSettings.PaperSources
                Select Case UCase$(mlePaperSources.SourceName)
                    Case "INTERNAL SPOOL", "TOF BACKUP DISABLED", "TOF BACKUP ENABLED"
                        misThermalPrinter = True
                        Return True
                End Select
            Next
            Return False
        End Get

    End Property

    Private misThermalPrinter As Boolean = False
    Private mPrinterNameCachedBy As String = ""
    Public ReadOnly Property CurrentPaperSize() As System.Drawing.Printing.PaperSize
        Get
            Return mPaperSize
        End Get
    End Property
    Private mPaperSize As Printing.PaperSize

    Public Property PrinterName() As String
        Get
            ' If the cache names a different printer than mPrinterName, mPrinterName is pushed
            ' onto the document. A failed validity check restores the previous cached name;
            ' otherwise the cache is refreshed from the document.
            Dim prev_printerName As String = cachedPrintSettings_PrinterName
            If cachedPrintSettings_PrinterName <> mPrinterName Then
                PrintDocument1.PrinterSettings.PrinterName = mPrinterName
                If Not Me.getPrintSettings.IsValid Then
                    mPrinterName = prev_printerName
                    PrintDocument1.PrinterSettings.PrinterName = mPrinterName
                Else
                    refreshPrinterSettingCache()
                End If
            End If
            Return mPrinterName
        End Get
        Set(ByVal Value As String)
            ' A separate PrinterSettings object is used to test the name, so the document is not
            ' touched until a printer is accepted.
            Dim p As New System.Drawing.Printing.PrinterSettings
            p.PrinterName = Value
            Dim is_valid As Boolean
            Dim string_printer As String
            ' Names containing a double backslash are accepted only on a case-insensitive match
            ' against the installed printers list; other names rely on PrinterSettings.IsValid.
            If InStr(Value, "\\") > 0 Then
                For Each string_printer In Printing.PrinterSettings.InstalledPrinters
                    If UCase$(Value) = UCase$(string_printer) Then
                        is_valid = True
                        Exit For
                    End If
                Next
            Else
                is_valid = p.IsValid
            End If

            If Not is_valid Then
                ' If a real printer is already cached, the user is warned and the current printer
                ' is kept: mPrinterName is re-read from the cache further down.
                If cachedPrintSettings_PrinterName <> "" And cachedPrintSettings_PrinterName <> "<no default printer>" And cachedPrintSettings_PrinterName <> "Default printer is not set." Then
                    MsgBox(p.PrinterName & " is not currently a valid printer on your system." & Chr(13) & VersionInfo.name & " will attempt to configure the document for your default printer.", MsgBoxStyle.Critical)
                    p.PrinterName = cachedPrintSettings_PrinterName
                Else
                    ' The shared flag limits this warning to once per process. The early return
                    ' skips metafile invalidation and page settings.
                    If Printing.PrinterSettings.InstalledPrinters Is Nothing Then
                        If PrintOptions.haveWarnedAboutNoPrinter Then Return
                        PrintOptions.haveWarnedAboutNoPrinter = True
                        MsgBox("Since there are no printing devices found on your system. Print and Print Preview functionality will be degraded.")
                        Return
                    End If

                    Dim could_find_a_valid_printer As Boolean
                    ' Installed printers are tried in enumeration order, and the first valid one
                    ' becomes the document's printer.
                    For Each string_printer In Printing.PrinterSettings.InstalledPrinters
                        p.PrinterName = string_printer
                        If p.IsValid Then
                            MsgBox(Value & " is not currently a valid printer on your system." & Chr(13) & VersionInfo.name & " will attempt to configure the document to valid printer on your system: " & string_printer & ".", MsgBoxStyle.Critical)
                            p.PrinterName = string_printer
                            ' Reading Me.PrinterName runs its getter, which can itself push
                            ' mPrinterName onto the document before the chosen printer is set.
                            mPrinterSpecifications.cachedPrinterName = Me.PrinterName
                            PrintDocument1.PrinterSettings.PrinterName = string_printer
                            refreshPrinterSettingCache()
                            could_find_a_valid_printer = True
                            Exit For
                        End If
                    Next
                    ' Shows the same once-per-process warning when no installed printer passes
                    ' IsValid.
                    If Not could_find_a_valid_printer Then
                        If PrintOptions.haveWarnedAboutNoPrinter Then Return
                        PrintOptions.haveWarnedAboutNoPrinter = True
                        MsgBox("Since there are no valid printing devices found on your system. Print and Print Preview functionality will be degraded." & Chr(13) & "If network printers are used, please ensure that the printer servers are currently accessible through the network.")
                        Return
                    End If
                End If
            Else
                Dim prev_printerName As String = cachedPrintSettings_PrinterName
                mPrinterName = cachedPrintSettings_PrinterName
                ' If the requested printer is already the cached one, the setter returns here, so
                ' canvas metafiles and page settings are left as they are.
                If prev_printerName = Value Then
                    Return
                Else
                    ' The specs object records the outgoing name before the document switches to
                    ' the new printer and the cache is refreshed.
                    mPrinterSpecifications.cachedPrinterName = Me.PrinterName
                    PrintDocument1.PrinterSettings.PrinterName = Value
                    refreshPrinterSettingCache()
                End If

            End If

            ' Re-read from the cache, so this holds the printer actually in use, which after a
            ' fallback differs from Value.
            mPrinterName = cachedPrintSettings_PrinterName
            'Mark all DDComponents as modified to they will not use the MetaFiles they have already saved.
            LabelComponent1.DDCanvas1.metaFileValid = False


            Dim mlDDComponent As MidaDex.DDComponent
            ' Only subcomponents of the barcode types tested here lose their saved metafiles;
            ' other subcomponent types keep theirs.
            For Each mlDDComponent In LabelComponent1.DDCanvas1.containedDDComponents
                If TypeOf mlDDComponent.DdSubComponent1 Is MidaDex.DDBarcode_Linear Then
                    mlDDComponent.DdSubComponent1.metaFileValid = False
                End If
                If TypeOf mlDDComponent.DdSubComponent1 Is MidaDex.DDBarcode_Maxicode Then
                    mlDDComponent.DdSubComponent1.metaFileValid = False
                ElseIf TypeOf mlDDComponent.DdSubComponent1 Is MidaDex.DDBarcode_DataMatrix Then
                    mlDDComponent.DdSubComponent1.metaFileValid = False
                ElseIf TypeOf mlDDComponent.DdSubComponent1 Is MidaDex.DDBarcode_PDF417 Then
                    mlDDComponent.DdSubComponent1.metaFileValid = False
                ElseIf TypeOf mlDDComponent.DdSubComponent1 Is MidaDex.DDBarCode_Databar Then
                    mlDDComponent.DdSubComponent1.metaFileValid = False
                End If
            Next

            ' The canvas is revalidated first, then the new printer's paper size and source and
            ' zero margins are applied to the document.
            LabelComponent1.DDCanvas1.validateSettings()
            updatePageSettings()
        End Set
    End Property

    ''' <summary>
    ''' Shared, so the no-printer warning appears at most once per process across all instances.
    ''' </summary>
    Private Shared haveWarnedAboutNoPrinter As Boolean

    Public Function attemptToSetPageSizeForCurrentPrinter(ByRef labelPaperSize As System.Drawing.Printing.PaperSize) As Boolean

        ' When labelPaperSize is Nothing, nothing is assigned and the function returns the Boolean
        ' default, False.
        If Not labelPaperSize Is Nothing Then
            'set printer paper size value
            Return setPrinterPageSize(Me.PrintDocument1.PrinterSettings, labelPaperSize, False)
        End If

    End Function


    ''' <summary>
    ''' Matches the label's paper against the named printer's sizes and sets the match as the
    ''' default page size. The width test compares the printable width in thousandths of an inch,
    ''' divided by 10, with the paper width in hundredths: 8500 / 10 = 850 is at least 400, so a
    ''' 4-inch thermal stock fits.
    ''' </summary>
    Private Function setPrinterPageSize(ByRef p As System.Drawing.Printing.PrinterSettings, ByRef labelPaperSize As System.Drawing.Printing.PaperSize, ByVal [force] As Boolean) As Boolean
        Dim is_paper_size_supported As Boolean = True
        ' Any runtime error jumps to the handler at the end, which returns True when no spooler or
        ' printer is present and reports every other error.
        On Error GoTo skip_known_paper_sizes

        Dim pd As New System.Drawing.Printing.PrintDocument
        Dim mlePrinterSpecs As New PrinterSpecs(pd)
        pd.PrinterSettings.PrinterName = p.PrinterName

        If mlePrinterSpecs.PrintableAreaWidth / 10 >= labelPaperSize.Width Then
            Dim mlPaperSize As System.Drawing.Printing.PaperSize
            Dim mlPrinterPaperSizes As System.Drawing.Printing.PrinterSettings.PaperSizeCollection
            ' Under a placeholder printer name, the static fallback list is searched instead of
            ' the printer's own sizes.
            If cachedPrintSettings_PrinterName = "<no default printer>" Or cachedPrintSettings_PrinterName = "Default printer is not set." Then
                mlPrinterPaperSizes = PrintOptions.NoPrinterPaperSizes
            Else
                mlPrinterPaperSizes = p.PaperSizes
            End If
            For Each mlPaperSize In mlPrinterPaperSizes
                ' In the fits branch, a size matches by paper name or by exact width and height.
                ' The printer's own PaperSize instance is assigned, not labelPaperSize.
                If mlPaperSize.PaperName = labelPaperSize.PaperName Or (mlPaperSize.Width = labelPaperSize.Width And mlPaperSize.Height = labelPaperSize.Height) Then
                    p.DefaultPageSettings.PaperSize = mlPaperSize
                    Return True
                End If
            Next
            MsgBox("No paper match found, please pick another papersize", MsgBoxStyle.Information)
            ' Assigning to the function name sets the False result, and control still reaches the
            ' cleanup below.
            setPrinterPageSize = False
        Else
            ' In this branch only the paper name counts as a match.
            If [force] Or is_paper_size_supported Then
                Dim mlPaperSize As System.Drawing.Printing.PaperSize
                Dim mlPrinterPaperSizes As System.Drawing.Printing.PrinterSettings.PaperSizeCollection
                If cachedPrintSettings_PrinterName = "<no default printer>" Or cachedPrintSettings_PrinterName = "Default printer is not set." Then
                    mlPrinterPaperSizes = PrintOptions.NoPrinterPaperSizes
                Else
                    mlPrinterPaperSizes = p.PaperSizes
                End If
                For Each mlPaperSize In mlPrinterPaperSizes
                    If mlPaperSize.PaperName = labelPaperSize.PaperName Then
                        p.DefaultPageSettings.PaperSize = mlPaperSize
                        Return True
                    End If
                Next
                MsgBox("No paper match found, please pick another papersize", MsgBoxStyle.Information)
                setPrinterPageSize = False
            Else
                'test to see if the printer can handle a non-standard paper size.
                Select Case frmBut1But2But3Box.YesNoAlwaysBox("Warning: " & p.PrinterName & " can not fit the specified paper type - " & labelPaperSize.PaperName & "." & Chr(13) & "The max paper width the printer can support is " & mlePrinterSpecs.PrintableAreaWidth \ 10 / 100 & " in." & Chr(13) & "Would you like to continue anyway?", "")
                    Case frmBut1But2But3Box.But1But2But3Results.None
                        setPrinterPageSize = False
                    Case frmBut1But2But3Box.But1But2But3Results.But1
                        ' But1 retries the whole match with force set. But2 and closing the box
                        ' without a choice return False.
                        setPrinterPageSize = Me.setPrinterPageSize(p, labelPaperSize, True)
                    Case frmBut1But2But3Box.But1But2But3Results.But2
                        setPrinterPageSize = False
                    Case frmBut1But2But3Box.But1But2But3Results.But3

                        Dim pdKnown As New System.Drawing.Printing.PrintDocument
                        Dim mlePinterSpecs As New PrinterSpecs(pdKnown)
                        ' But3 records the label's width, converted from hundredths to thousandths
                        ' of an inch (400 becomes 4000), as this printer's printable width, saves
                        ' it with the known printers, then retries with force set.
                        pdKnown.DefaultPageSettings.PrinterSettings.PrinterName = p.PrinterName

                        mlePinterSpecs.PrintableAreaWidth = labelPaperSize.Width * 10
                        mlePinterSpecs.saveKnownPrinters()

                        setPrinterPageSize = Me.setPrinterPageSize(p, labelPaperSize, True)
                End Select

            End If
        End If
        ' Only paths that don't Return earlier reach this cleanup. Exit Function keeps them out of
        ' the error handler below.
        mlePrinterSpecs = Nothing
        pd.Dispose()
        Exit Function
skip_known_paper_sizes:

        ' Not binds looser than =, so this reads Not (isSpoolerRuning = True). Machines with no
        ' spooler or no installed printers get True without any report.
        If Not WMIFunctions.isSpoolerRuning = True Then Return True
        If Printing.PrinterSettings.InstalledPrinters Is Nothing Then Return True
        If Printing.PrinterSettings.InstalledPrinters.Count = 0 Then Return True
        ' All other errors are reported, and the function returns False.
        Debugger.errorOut("PrintOptions:setPrinterPageSize", False, True, 0, Nothing)
    End Function


    Public Sub New(ByRef mLabel As LabelComponent, Optional ByRef stockDefinition As StockDefn = Nothing, Optional ByRef rangeDefinition As PrintRangeDefn = Nothing)
        On Error GoTo errorOut
        ' Must come first: the range definition, the PrinterName setter and updatePageSettings all
        ' reach the canvas through this reference.
        Me.LabelComponent1 = mLabel
        ' StandardPrintController prints without the framework's progress dialog, which leaves the
        ' status window built by initStatusForm.
        Me.PrintDocument1.PrintController = New System.Drawing.Printing.StandardPrintController
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        'PrintPreviewDialog1
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Location = New System.Drawing.Point(266, 21)
        Me.PrintPreviewDialog1.MaximumSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Opacity = 1
        Me.PrintPreviewDialog1.TransparencyKey = System.Drawing.Color.Empty
        Me.PrintPreviewDialog1.Visible = False
        ' A stock definition made here is bound to this instance; one passed in is used as it is.
        If stockDefinition Is Nothing Then
            Me.LabelStockDefinition = New StockDefn(Me)
        Else
            Me.LabelStockDefinition = stockDefinition
        End If

        If rangeDefinition Is Nothing Then
            Me.PrintRangeDefinition = New PrintRangeDefn(Me.LabelComponent1.DDCanvas1)
        Else
            Me.PrintRangeDefinition = rangeDefinition
        End If

        ' Running the document's current printer name through the setter validates it, fills the
        ' cache, and applies page settings through the fallback rules above.
        Me.PrinterName = PrintDocument1.PrinterSettings.PrinterName

        Exit Sub
errorOut:
        ' Error 5 is reported as an unavailable printer and then logged; every other error goes
        ' only to the general error report.
        If Err.Number = 5 Then

            MsgBox("The printer selected '" & PrintDocument1.PrinterSettings.PrinterName & "' is unavailable. Please Pick a different printer." & Chr(13) & "[" & Err.Description & "]", MsgBoxStyle.Critical, "Printer Unavailable")
            Debugger.errorOut("PrintOptions:New", False, False, 0, Nothing)
            Exit Sub
        End If

        Debugger.errorOut("PrintOptions:New", False, True, 0, Nothing)

    End Sub

    Private pageCount As Integer
    Friend LabelComponent1 As LabelComponent
    Public Sub Dispose()
        Me.PrintPreviewDialog1.Dispose()
        Me.PrintDocument1.Dispose()
        ' The status label and form exist only while a print job is running, so they are disposed
        ' only when present.
        If Not frmPrintingStatus Is Nothing Then
            Me.lblPrintingStatus.Dispose()
            Me.frmPrintingStatus.Dispose()
        End If
    End Sub
    Private mPrinterSettings As System.Drawing.Printing.PrinterSettings

    ''' <summary>
    ''' Horizontal DPI taken from the printer's measurement graphics, or 600 if it has not been
    ''' measured or measurement fails.
    ''' </summary>
    Public ReadOnly Property cachedPrinterResolution() As Single
        Get
            Return mCachedPrinterResolution
        End Get
    End Property
    Private mps_PrinterName As String = ""
    ''' <summary>
    ''' Nothing in this class sets this to False. Code elsewhere clears it so that the next read of
    ''' the cache refreshes it.
    ''' </summary>
    Public isCachedPrinterSettingsValid As Boolean
    Public ReadOnly Property cachedPrintSettings_PrinterName() As String
        Get
            If Not isCachedPrinterSettingsValid Then
                refreshPrinterSettingCache()
                isCachedPrinterSettingsValid = True
            End If
            Return mps_PrinterName
        End Get
    End Property

    Private mCachedPrinterResolution As Single = 600
    Private Sub refreshPrinterSettingCache()
        ' The clone keeps later changes to the document out of the cache until the next refresh.
        mPrinterSettings = PrintDocument1.PrinterSettings.Clone
        ' Mono's Clone starts the copy's page settings afresh; the paper chosen for the stock is
        ' carried over, as the copy would carry it on .NET.
        mPrinterSettings.DefaultPageSettings.PaperSize = PrintDocument1.PrinterSettings.DefaultPageSettings.PaperSize
        mPrinterSettings.DefaultPageSettings.PaperSource = PrintDocument1.PrinterSettings.DefaultPageSettings.PaperSource
        mps_PrinterName = mPrinterSettings.PrinterName

        Dim minBottom As Integer = mPrinterSpecifications.minBottomMargin

        Try
            ' DpiX of the printer's measurement graphics becomes the cached resolution. Any
            ' exception here keeps 600.
            Dim gTest As Graphics = mPrinterSettings.CreateMeasurementGraphics
            mCachedPrinterResolution = gTest.DpiX
            gTest.Dispose()
        Catch
            mCachedPrinterResolution = 600
        End Try
    End Sub
    Public Function getPrintSettings() As System.Drawing.Printing.PrinterSettings
        On Error GoTo errorOut
        ' The cache is filled lazily on first use.
        If Not isCachedPrinterSettingsValid Then
            refreshPrinterSettingCache()
            isCachedPrinterSettingsValid = True
        End If
        Return mPrinterSettings
' After an error is reported, the function ends without a Return and yields Nothing.
errorOut:

        Debugger.errorOut("PrintOptions:getPrintSettings", False, True, 0, Nothing)

    End Function

    Public Sub Print(Optional ByVal silent As Boolean = False)
        On Error GoTo errorOut
        ' These counters and the saved label number are shared with PrintPage. PrintPage restores
        ' the canvas to the saved number when the range is finished.
        Me.pageCount = 1
        Me.labelCount = 0
        Me.currentLabelNumber = LabelComponent1.DDCanvas1.currentLabelNumber
        ' The field flag stays set for the whole job and is cleared on both the normal and the
        ' error path.
        Me.LabelComponent1.DDCanvas1.LabelFields.PrintingIgnoreCurrentLabelNumber = True
        Dim mName As String
        mName = LabelComponent1.DDCanvas1.DesignSpaceParent.shortFileName
        ' A blank short file name is replaced with the application name, so the job always has a
        ' name.
        If Trim$(mName) = "" Then mName = VersionInfo.name
        PrintDocument1.DocumentName = mName
        Dim mResult As DialogResult
        If Not silent Then
            mResult = showPrintOptions(False, True)
            ' Abort from the options dialog reopens it, until the user picks another result.
            While mResult = DialogResult.Abort
                mResult = showPrintOptions(False, True)
            End While
        End If


        ' Reads as (Not mResult = Cancel) Or silent. A silent call prints with mResult still at
        ' its default.
        If Not mResult = DialogResult.Cancel Or silent Then

            Me.initStatusForm()


            Dim isThermal As Boolean = False
            If isThermal = False Then
                ' Copies and collation come from the range definition. Print then raises PrintPage
                ' once per page, synchronously, before returning.
                PrintDocument1.PrinterSettings.Copies = PrintRangeDefinition.copies
                PrintDocument1.PrinterSettings.Collate = PrintRangeDefinition.collate
                PrintDocument1.Print()
            Else
                Dim mCount As Integer

                Me.LabelComponent1.DDCanvas1.currentLabelNumber = PrintRangeDefinition.firstLabelToPrint
                exitPrinting = False
                mCount = PrintRangeDefinition.firstLabelToPrint
                While PrintRangeDefinition.lastLabelToPrint >= LabelComponent1.DDCanvas1.currentLabelNumber And Not exitPrinting
                    lblPrintingStatus.Text = mName & " Label " & mCount - PrintRangeDefinition.firstLabelToPrint + 1 & " of " & PrintRangeDefinition.lastLabelToPrint - PrintRangeDefinition.firstLabelToPrint + 1
                    frmPrintingStatus.ClientSize = New System.Drawing.Size(lblPrintingStatus.Width + 20, frmPrintingStatus.ClientSize.Height)
                    frmPrintingStatus.Refresh()
                    PrintDocument1.PrinterSettings.Copies = PrintRangeDefinition.copies
                    PrintDocument1.PrinterSettings.Collate = PrintRangeDefinition.collate
                    LabelComponent1.DDCanvas1.currentLabelNumber = mCount
                    LabelComponent1.DDCanvas1.validateSettings(False)
                    mCount = mCount + 1
                End While

                exitPrinting = False
                LabelComponent1.DDCanvas1.currentLabelNumber = Me.currentLabelNumber
                Me.duplicateLabelCount = 0
                printingFirstPage = True
                LabelComponent1.DDCanvas1.validateSettings(False)
            End If

            ' The status form opened before printing is torn down here after Print returns.
            ' PrintPage recreates it if it is found missing.
            frmPrintingStatus.Close()
            lblPrintingStatus.Dispose()
            frmPrintingStatus.Dispose()
            Me.frmPrintingStatus = Nothing
        End If
        LabelComponent1.DDCanvas1.LabelFields.PrintingIgnoreCurrentLabelNumber = False

        Exit Sub
errorOut:

        ' Error details are captured before On Error Resume Next clears them, so the cleanup that
        ' follows cannot lose them.
        Dim eX As Exception = Err.GetException
        Dim [eNum] As Integer = Err.Number
        Dim eMsg As String = Err.Description


        On Error Resume Next
        LabelComponent1.DDCanvas1.LabelFields.PrintingIgnoreCurrentLabelNumber = False


        If Not frmPrintingStatus Is Nothing Then
            frmPrintingStatus.Close()
            lblPrintingStatus.Dispose()
            frmPrintingStatus.Dispose()
            Me.frmPrintingStatus = Nothing
        End If

        ' This message text is reported as an unavailable printer rather than as a general error.
        If eMsg = "A StartDocPrinter call was not issued" Then

            MsgBox("Printer currently unavailable: " & Me.PrinterName, MsgBoxStyle.Critical)
            Exit Sub
        End If

        If [eNum] = 5 Then
            MsgBox("The printer you have selected '" & PrintDocument1.PrinterSettings.PrinterName & "' is unavailable. Please Pick a different printer." & Chr(13) & "[" & eMsg & "]", MsgBoxStyle.Critical, "Printer Unavailable")
            Exit Sub
        End If
        Debugger.errorOut("PrintOptions:Print", False, True, [eNum], eX)

    End Sub

    Private frmPrintingStatus As System.Windows.Forms.Form
    Private lblPrintingStatus As System.Windows.Forms.Label
    ''' <summary>
    ''' The form's height is set from the label's height before AutoSize is turned on. PrintPage
    ''' later widens the form to the label's width plus 20 after each text update.
    ''' </summary>
    Private Sub initStatusForm()
        frmPrintingStatus = New System.Windows.Forms.Form
        lblPrintingStatus = New System.Windows.Forms.Label
        frmPrintingStatus.Text = "Printing"
        lblPrintingStatus.Top = 5
        lblPrintingStatus.Left = 5
        frmPrintingStatus.Controls.Add(lblPrintingStatus)
        frmPrintingStatus.ClientSize = New System.Drawing.Size(frmPrintingStatus.ClientSize.Width, lblPrintingStatus.Height + 20)
        frmPrintingStatus.MinimizeBox = False
        frmPrintingStatus.MaximizeBox = False
        lblPrintingStatus.AutoSize = True
        lblPrintingStatus.Visible = True
        frmPrintingStatus.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        frmPrintingStatus.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        frmPrintingStatus.Show()

    End Sub
    Public Sub showPrintPreview()
        On Error GoTo errorOut
        Me.pageCount = 1
        ' The preview takes its document name from the full file name, whereas Print uses the
        ' short one.
        Me.PrintDocument1.DocumentName = LabelComponent1.DDCanvas1.DesignSpaceParent.filename
        Dim mResult As DialogResult = showPrintOptions(True, False)
        While mResult = DialogResult.Abort
            mResult = showPrintOptions(True, False)
        End While

        If mResult = DialogResult.Cancel Then Exit Sub
        Me.currentLabelNumber = LabelComponent1.DDCanvas1.currentLabelNumber
        Me.PrintPreviewDialog1.Icon = LabelComponent1.DDCanvas1.ParentForm.Icon
        Me.PrintPreviewDialog1.WindowState = FormWindowState.Maximized
        ' While this is set, PrintPage skips serial number increments and the status window, and
        ' the final page resets the preview.
        Me.printPreviewing = True

        Me.PrintPreviewDialog1.Document = PrintDocument1
        ' When the main form's ribbon is hidden, the preview opens as an MDI child of the document
        ' form's parent form.
        If Not CType(LabelComponent1.DDCanvas1.DesignSpaceParent.ParentForm.MdiParent, frmMidaDexMain).Ribbon1.Visible Then
            Me.PrintPreviewDialog1.MdiParent = LabelComponent1.DDCanvas1.ParentForm.ParentForm
        End If

        Me.PrintPreviewDialog1.Text = "Print Preview - " & CType(LabelComponent1.DDCanvas1.ParentForm, frmMidaDexDocument).Text
        Me.PrintPreviewDialog1.UseAntiAlias = True
        ' Shown without blocking. Pages are produced through PrintPage while the preview renders.
        Me.PrintPreviewDialog1.Show()
        Exit Sub
errorOut:
        If Err.Number = 5 Then

            MsgBox("The printer you have selected '" & PrintDocument1.PrinterSettings.PrinterName & "' is unavailable. Please Pick a different printer." & Chr(13) & "[" & Err.Description & "]", MsgBoxStyle.Critical, "Printer Unavailable")
            Exit Sub
        End If

        Debugger.errorOut("PrintOptions:showPrintPreview", False, True, 0, Nothing)

    End Sub
    ''' <summary>
    ''' Shared between Print or preview and PrintPage across pages: labelCount adds up the labels
    ''' drawn, duplicateLabelCount counts copies of the current label, and currentLabelNumber is the
    ''' number to restore afterwards.
    ''' </summary>
    Private exitPrinting As Boolean
    Private labelCount As Integer = 0
    Private currentLabelNumber As Integer
    Private duplicateLabelCount As Integer
    Private printingFirstPage As Boolean = True
    Private printPreviewing As Boolean


    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        On Error GoTo errorOut

        ' IncludeNormal is a local set to False, so each test on it below takes its Not
        ' IncludeNormal side.
        Dim IncludeNormal As Boolean = False

        ' Checked before pageCount increments. Print and preview start pageCount at 1, so the
        ' collection runs on the 100th page event, the 200th and so on.
        If pageCount Mod 100 = 0 Then
            GC.Collect()
        End If
        exitPrinting = False
        pageCount = pageCount + 1
        ' The first page of a run reapplies page settings and starts at the range's first label.
        If printingFirstPage Then updatePageSettings()

        If printingFirstPage Then
            LabelComponent1.DDCanvas1.currentLabelNumber = PrintRangeDefinition.firstLabelToPrint
        End If

        LabelComponent1.DDCanvas1.validateSettings(False)
        e.Graphics.PageScale = 1
        e.Graphics.PageUnit = GraphicsUnit.Point

        ' The page graphics origin sits at the printer's hard margin, so that margin (in
        ' thousandths of an inch, converted as inches then divided by 1000) is taken off the
        ' stock's left margin.
        Dim marginStartX As Single = CInt(LabelStockDefinition.MarginLeft - RulerConverter.UnitsToPoints(minLeftMargin, supportedUnits.inch) / 1000)
        Dim marginStartY As Single

        ' Thermal printers use the stock top margin with no hard-margin adjustment.
        If Me.isThermalPrinter = False Then
            marginStartY = CInt(LabelStockDefinition.MarginTop - RulerConverter.UnitsToPoints(minTopMargin, supportedUnits.inch) / 1000)
        Else
            marginStartY = CInt(LabelStockDefinition.MarginTop)
        End If

        Dim labelCounter As Integer = 0
        Dim rowIndex As Integer
        Dim colIndex As Integer
        Dim colCount As Integer
        Dim rowCount As Integer
        ' Vertical ordering swaps the counts, so the outer loop walks columns. A 10-row by
        ' 3-column sheet then runs 3 outer passes of 10 cells each, stepping Y inside.
        If PrintRangeDefinition.printOrdering = printOrderingTypes.horizontal Then
            rowCount = LabelStockDefinition.RowsPerPage
            colCount = LabelStockDefinition.ColsPerPage
        Else
            colCount = LabelStockDefinition.RowsPerPage
            rowCount = LabelStockDefinition.ColsPerPage
        End If

        Dim currX As Integer = CInt(marginStartX)
        Dim currY As Integer = CInt(marginStartY)

        For rowIndex = 1 To rowCount
            For colIndex = 1 To colCount
                labelCounter = labelCounter + 1

                ' And binds tighter than Or. A cell prints when it lies in the first-page window,
                ' for example cells 5 to 30 for position 5 and 26 per page, or on any later page
                ' when UseSubsetForFirstPageOnly is True.
                If labelCounter >= FirstLabelStockPosition And labelCounter <= (FirstLabelStockPosition + LabelsToPrintPerPage) - 1 Or (UseSubsetForFirstPageOnly = True And printingFirstPage = False) Then
                    labelCount = labelCount + 1

                    ' Revalidating before drawing makes the fields reflect the current label
                    ' number.
                    LabelComponent1.DDCanvas1.validateSettings(False)
                    Me.LabelComponent1.DDCanvas1.drawSelf(e.Graphics, currX, currY, True)

                    Me.duplicateLabelCount = Me.duplicateLabelCount + 1
                    ' Each label fills duplicates + 1 consecutive cells before the number
                    ' advances; duplicates = 2 gives three identical labels.
                    If duplicateLabelCount >= PrintRangeDefinition.duplicates + 1 Then
                        ' Serial fields advance only on a real print, so a preview leaves the next
                        ' numbers unchanged.
                        If Not printPreviewing Then
                            Dim fieldIndex As Integer
                            For fieldIndex = 0 To LabelComponent1.DDCanvas1.LabelFields.FieldCount - 1
                                If LabelComponent1.DDCanvas1.LabelFields.Item(fieldIndex).isSerialNumber Then
                                    LabelComponent1.DDCanvas1.LabelFields.Item(fieldIndex).incrementNextNumberBy(1)
                                End If
                            Next
                        End If

                        ' Past the last label the loops are abandoned, and the sheet's remaining
                        ' cells stay blank.
                        If Me.LabelComponent1.DDCanvas1.currentLabelNumber < PrintRangeDefinition.lastLabelToPrint Then
                            duplicateLabelCount = 0
                            If Not IncludeNormal Or printPreviewing Then Me.LabelComponent1.DDCanvas1.currentLabelNumber = Me.LabelComponent1.DDCanvas1.currentLabelNumber + 1
                            Me.LabelComponent1.DDCanvas1.validateSettings(False)
                        Else
                            exitPrinting = True
                            GoTo exitForLoop
                        End If
                    End If
                End If

                If PrintRangeDefinition.printOrdering = printOrderingTypes.horizontal Then
                    ' Positions come from the cell index rather than a running sum. Cell index c
                    ' gives start + c x (width + spacing), so with a 100-point width and 10-point
                    ' spacing the third cell starts 220 points in.
                    currX = CInt(marginStartX + Me.LabelComponent1.DDCanvas1.componentWidth * colIndex + LabelStockDefinition.horizontalSpacing * colIndex)
                Else
                    currY = CInt(marginStartY + Me.LabelComponent1.DDCanvas1.componentHeight * colIndex + LabelStockDefinition.verticalSpacing * colIndex)
                End If
            Next colIndex

            ' After each inner pass, the inner axis returns to its margin and the outer axis steps
            ' by the pass index.
            If PrintRangeDefinition.printOrdering = printOrderingTypes.horizontal Then
                currX = CInt(marginStartX)
                currY = CInt(marginStartY + Me.LabelComponent1.DDCanvas1.componentHeight * rowIndex + LabelStockDefinition.verticalSpacing * rowIndex)
            Else
                currY = CInt(marginStartY)
                currX = CInt(marginStartX + Me.LabelComponent1.DDCanvas1.componentWidth * rowIndex + LabelStockDefinition.horizontalSpacing * rowIndex)
            End If
        Next rowIndex
        System.Windows.Forms.Application.DoEvents()

exitForLoop:
        ' The status text is updated only for a real print. The form is created if Print has not
        ' made it yet.
        If Not IncludeNormal And Not printPreviewing Then
            If frmPrintingStatus Is Nothing Then initStatusForm()

            lblPrintingStatus.Text = PrintDocument1.DocumentName & " Label " & labelCount & " of " & PrintRangeDefinition.lastLabelToPrint - PrintRangeDefinition.firstLabelToPrint + 1
            frmPrintingStatus.ClientSize = New System.Drawing.Size(lblPrintingStatus.Width + 20, frmPrintingStatus.ClientSize.Height)
            frmPrintingStatus.Refresh()
        End If
        ' Cleared after the first page, so later pages skip the start-position window and page
        ' settings.
        If printingFirstPage Then printingFirstPage = False
        ' More pages follow while the current label is within the range and no stop was signalled.
        If PrintRangeDefinition.lastLabelToPrint >= LabelComponent1.DDCanvas1.currentLabelNumber And Not exitPrinting Then
            If Not IncludeNormal Or printPreviewing Then
                e.HasMorePages = True
            Else
                e.HasMorePages = False
            End If
        Else
            ' At the end of a preview, the dialog is shown, its page selector is reset to 1, and
            ' the label number, counters and first-page flag are restored for the next run.
            If Me.printPreviewing Then
                Me.PrintPreviewDialog1.Visible = True
                ' The page selector is reached by control index, so this depends on the dialog's
                ' built-in layout: the ToolStrip of .NET 2 and later at index 1, or Mono's ToolBar
                ' at index 0.
                If TypeOf Me.PrintPreviewDialog1.Controls(1) Is ToolStrip Then
                    CType(Me.PrintPreviewDialog1.Controls(1).Controls(0), NumericUpDown).Value = 1
                Else
                    CType(CType(Me.PrintPreviewDialog1.Controls(0), ToolBar).Controls(1), NumericUpDown).Value = 1
                End If
                Me.printPreviewing = False
                Me.LabelComponent1.DDCanvas1.currentLabelNumber = Me.currentLabelNumber
                Me.duplicateLabelCount = 0
                e.HasMorePages = False
                printingFirstPage = True
                LabelComponent1.DDCanvas1.validateSettings(False)

            Else
                ' At the end of a real print, the canvas returns to the label number saved before
                ' printing, so the design view is unchanged.
                If Not IncludeNormal Then

                    LabelComponent1.DDCanvas1.currentLabelNumber = Me.currentLabelNumber
                    Me.duplicateLabelCount = 0
                    e.HasMorePages = False

                    printingFirstPage = True
                    LabelComponent1.DDCanvas1.validateSettings(False)
                Else
                    exitPrinting = True
                    e.HasMorePages = False
                End If
            End If
        End If

        Exit Sub
errorOut:

        Debugger.errorOut("PrintOptions:PrintDocument1_PrintPage", False, True, 0, Nothing)

    End Sub


    Public Function showPrintOptions(ByVal showAsPrintPreview As Boolean, ByVal showAsPrint As Boolean) As System.Windows.Forms.DialogResult

        On Error GoTo errorOut
        ' The document's page settings are brought up to date before the dialog reads them.
        updatePageSettings()
        Dim mForm As New frmPrintOptions(Me)
        mForm.MdiParent = Nothing
        If showAsPrintPreview Or showAsPrint Then
            ' With either flag, the full dialog opens modally with a matching button caption, and
            ' its result is returned.
            mForm.butPrint.Text = If(showAsPrintPreview, "Print Preview", "Print")
            showPrintOptions = mForm.ShowDialog()
            mForm.Dispose()
            Exit Function
        Else
            ' With neither flag, the range, ordering and advanced controls are hidden, giving a
            ' printer-only selector.
            mForm.butPrint.Text = "OK"
            mForm.gbRange.Visible = False
            mForm.gbOrdering.Visible = False
            mForm.gbOrdering.Visible = False
            mForm.butAdvanced.Visible = False
            mForm.lblPaperType.Visible = False
            mForm.lblPaperTypeLabel.Visible = False
            ' The buttons are moved under the printer group, and the form shrinks to end 5 pixels
            ' below them.
            mForm.butPrint.Top = mForm.gbPrinterSelection.Top + mForm.gbPrinterSelection.Height + mForm.butPrint.Height + 5
            mForm.butCancel.Top = mForm.butPrint.Top
            mForm.ClientSize = New System.Drawing.Size(mForm.ClientSize.Width, mForm.butPrint.Top + mForm.butPrint.Height + 5)
            mForm.Text = "Printer Selection"

            Dim oldPrinterName As String = Me.PrinterName
            Dim mDialogResult As DialogResult = mForm.ShowDialog()
            mForm.Dispose()


            ' Unless cancelled, the stock definition dialog follows and its result is returned. A
            ' cancel leaves the default DialogResult.
            If mDialogResult <> System.Windows.Forms.DialogResult.Cancel Then
                Return LabelComponent1.PrintingLayout.LabelStockDefinition.ShowDialog(False, supportedUnits.inch, "")
            End If
        End If

        Exit Function
errorOut:

        Debugger.errorOut("PrintOptions:showPrintOptions", False, True, 0, Nothing)

    End Function
    Private Sub updatePageSettings()
        On Error GoTo errorOut
        ' Empty and placeholder printer names leave the document's page settings unchanged.
        If Me.PrinterName = "" Or Me.PrinterName = "<no default printer>" Or Me.PrinterName = "Default printer is not set." Then
            Exit Sub
        End If

        Dim p As String
        ' The name is applied to the document only on an exact, case-sensitive match in the
        ' installed printers list.
        For Each p In Printing.PrinterSettings.InstalledPrinters
            If p = Me.PrinterName Then
                mPrinterSpecifications.cachedPrinterName = Me.PrinterName
                PrintDocument1.PrinterSettings.PrinterName = Me.PrinterName
                refreshPrinterSettingCache()
            End If
        Next
        ' Margins are zeroed because PrintPage positions labels itself from the stock margins.
        With Me.PrintDocument1.DefaultPageSettings.Margins
            .Left = 0
            .Right = 0
            .Top = 0
            .Bottom = 0
        End With
        ' Paper size and source are copied from the cache, which was refreshed above whenever the
        ' printer matched.
        Me.PrintDocument1.DefaultPageSettings.PaperSize = Me.getPrintSettings.DefaultPageSettings.PaperSize
        Me.PrintDocument1.DefaultPageSettings.PaperSource = Me.getPrintSettings.DefaultPageSettings.PaperSource

        Exit Sub
errorOut:

        Debugger.errorOut("PrintOptions:updatePageSettings", False, True, 0, Nothing)

    End Sub

    Private Sub PrintPreviewDialog1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles PrintPreviewDialog1.Closing
        On Error GoTo errorOut
        ' Cancelling the close keeps the dialog alive for reuse.
        e.Cancel = True
        Me.PrintPreviewDialog1.Visible = False
        ' The print controller is restored, then the canvas is revalidated and redrawn at the
        ' label number PrintPage restored.
        Me.PrintDocument1.PrintController = printingController
        Me.LabelComponent1.DDCanvas1.validateSettings(False)
        Me.LabelComponent1.DDCanvas1.Refresh()
        Exit Sub
errorOut:

        Debugger.errorOut("PrintOptions:PrintPreviewDialog1_Closing", False, True, 0, Nothing)

    End Sub

    Private Const mNodeName As String = "PrintOptions"
    Public ReadOnly Property NodeName() As String Implements MidaDex.Iblueprint.nodeName
        Get
            Return mNodeName
        End Get
    End Property

    Public WriteOnly Property blueprint() As System.Xml.XmlNode Implements MidaDex.Iblueprint.blueprint
        Set(ByVal Value As System.Xml.XmlNode)
            On Error GoTo errorOut
            Dim mlXMLNode As System.Xml.XmlNode
            Dim mlCount As Integer
            Dim mlCount1 As Integer
            Dim mlFirstLabelToPrint As Integer
            Dim mlLastLabelToPrint As Integer

            mlXMLNode = Value
            ' Node and attribute names are compared case-insensitively.
            If UCase(mlXMLNode.Name) = UCase(NodeName) Then
                For mlCount = 0 To mlXMLNode.Attributes.Count - 1
                    Select Case UCase(mlXMLNode.Attributes(mlCount).Name)
                        Case UCase("PrinterName")
                            ' Goes through the setter, so a saved printer that is missing triggers
                            ' the same fallback and warnings as a live choice.
                            PrinterName = mlXMLNode.Attributes(mlCount).Value
                        Case UCase("SeperatePrintJobsPerLabel")
                            'saving this for a future version
                        Case UCase("rememberLastUsedOptions")
                            ' The attribute's presence alone sets the flag, whatever its value.
                            Me.rememberLastUsedOptions = True
                        Case UCase("firstLabelToPrint")
                            ' With Option Strict off, the text is converted implicitly. A
                            ' non-numeric value raises an error that goes to errorOut.
                            mlFirstLabelToPrint = mlXMLNode.Attributes(mlCount).Value
                        Case UCase("lastLabelToPrint")
                            mlLastLabelToPrint = mlXMLNode.Attributes(mlCount).Value
                        Case Else
                            ' An unknown attribute is reported and skipped, and parsing goes on.
                            MsgBox("Error: " & Me.NodeName & "-unknown attribute:" & mlXMLNode.Attributes(mlCount).Name)
                    End Select
                Next

                For mlCount1 = 0 To mlXMLNode.ChildNodes.Count - 1
                    Select Case UCase(mlXMLNode.ChildNodes(mlCount1).Name)

                        ' The stock definition is the only child node read; any other child is
                        ' reported.
                        Case UCase(LabelStockDefinition.NodeName)
                            LabelStockDefinition.blueprint = mlXMLNode.ChildNodes(mlCount1)
                        Case Else
                            MsgBox(Me.NodeName & " was unable to parse " & mlXMLNode.InnerXml & " FOR " & mlXMLNode.Name & " NODE")
                    End Select
                Next
            Else
                MsgBox(Me.NodeName & " was unable to parse " & mlXMLNode.InnerXml & " FOR " & mlXMLNode.Name & " NODE")
            End If
            ' The range is applied only when both bounds were read and are positive; otherwise the
            ' range definition keeps its current values.
            If mlLastLabelToPrint > 0 And mlFirstLabelToPrint > 0 Then
                Me.PrintRangeDefinition.setPrintRange(mlFirstLabelToPrint, mlLastLabelToPrint)
            End If

            mlXMLNode = Nothing
            Exit Property
errorOut:

            Debugger.errorOut("PrintOptions:bluePrint", False, True, 0, Nothing)

        End Set
    End Property

    Public Overridable ReadOnly Property bluePrint(ByVal parentNode As System.Xml.XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As System.Xml.XmlNode Implements MidaDex.Iblueprint.bluePrint
        Get
            On Error GoTo errorOut
            Dim mlXMLDocument As System.Xml.XmlDocument
            Dim mlXMLNode As System.Xml.XmlNode
            Dim mlAddNode As System.Xml.XmlNode
            Dim mlXMLAttribute As System.Xml.XmlAttribute

            mlXMLDocument = parentNode.OwnerDocument
            mlXMLNode = mlXMLDocument.CreateNode(Xml.XmlNodeType.Element, mNodeName, "")
            mlXMLAttribute = mlXMLDocument.CreateAttribute("PrinterName")
            ' Reading PrinterName runs its getter, which can resync the document before the name
            ' is written.
            mlXMLAttribute.Value = PrinterName
            mlXMLNode.Attributes.Append(mlXMLAttribute)
            ' The range is saved only when rememberLastUsedOptions is set, and the Boolean is
            ' written as its string form.
            If rememberLastUsedOptions = True Then
                mlXMLAttribute = mlXMLDocument.CreateAttribute("rememberLastUsedOptions")
                mlXMLAttribute.Value = rememberLastUsedOptions
                mlXMLNode.Attributes.Append(mlXMLAttribute)

                mlXMLAttribute = mlXMLDocument.CreateAttribute("firstLabelToPrint")
                mlXMLAttribute.Value = PrintRangeDefinition.firstLabelToPrint
                mlXMLNode.Attributes.Append(mlXMLAttribute)

                mlXMLAttribute = mlXMLDocument.CreateAttribute("lastLabelToPrint")
                mlXMLAttribute.Value = PrintRangeDefinition.lastLabelToPrint
                mlXMLNode.Attributes.Append(mlXMLAttribute)
            End If
            mlXMLDocument = Nothing

            ' The stock definition receives the new node as its parent node, before that node is
            ' attached to parentNode.
            mlAddNode = LabelStockDefinition.bluePrint(mlXMLNode, True, "")
            parentNode.AppendChild(mlXMLNode)
            Return mlXMLNode

' On error, the failure is reported and the property yields Nothing.
errorOut:

            Debugger.errorOut("PrintOptions:bluePrint", False, True, 0, Nothing)

        End Get
    End Property

    ''' <summary>
    ''' Set by loading a saved node that carries the attribute, and it controls whether the print
    ''' range is saved.
    ''' </summary>
    Public rememberLastUsedOptions As Boolean


    ''' <summary>
    ''' Hides the first item of the preview toolbar: the ToolStrip at control index 1 (.NET 2 and
    ''' later) or Mono's ToolBar at index 0, so this depends on the dialog's built-in layout.
    ''' </summary>
    Private Sub PrintPreviewDialog1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintPreviewDialog1.Activated
        If TypeOf Me.PrintPreviewDialog1.Controls(1) Is ToolStrip Then
            Dim mStrip As ToolStrip
            mStrip = Me.PrintPreviewDialog1.Controls(1)
            mStrip.Items.Item(0).Visible = False
        Else
            CType(Me.PrintPreviewDialog1.Controls(0), System.Windows.Forms.ToolBar).Buttons(0).Visible = False
        End If

        ' When the preview is an MDI child, the main form's menu items and toolbar buttons are
        ' updated each time the preview activates.
        If Not Me.PrintPreviewDialog1.MdiParent Is Nothing Then CType(Me.PrintPreviewDialog1.MdiParent, frmMidaDexMain).UpdateMainMenuItemsAndToolBarButtons(False, Nothing)

    End Sub
End Class
