' Holds one label-stock layout (label size, grid of rows and columns, gaps, margins and paper
' size) and moves it between XML, files, dialogs and an attached print setup. Reading goes from
' loadFromFile, or choose, into the blueprint setter, which copies each attribute into the fields;
' writing goes from save to saveToFile, which calls the bluePrint getter to build the XML element.
' setDimensions checks that a grid fits the paper, then stores every measure in points. When the
' instance is built with a PrintOptions, label width and height live on that canvas, and PaperSize
' falls back to the printer's defaults.
Imports System.Drawing.Printing
Public Class StockDefn
    Implements Iblueprint
    Shared PredefinedStockDefinitionsfileName As String = "PredefinedLabelDefinitions.ids"
    ''' <summary>
    ''' Builds the path of the bundled definitions file from the running executable's folder, so it
    ''' does not depend on the current directory.
    ''' </summary>
    Public Shared ReadOnly Property PredefinedStockDefinitionsPath() As String
        Get
            Dim idx As Integer
            Dim tpath As String = ""

            ' The loop scans backwards for the last backslash (or the platform's separator) and
            ' keeps it in tpath. If there is none, tpath stays empty and a bare file name is returned.
            For idx = Len(System.Windows.Forms.Application.ExecutablePath) To 1 Step -1
                If Mid(System.Windows.Forms.Application.ExecutablePath, idx, 1) = "\" Or Mid(System.Windows.Forms.Application.ExecutablePath, idx, 1) = IO.Path.DirectorySeparatorChar Then
                    ' idx is the position of the separator itself, so the kept prefix ends with it
                    ' and the file name can be appended directly.
                    tpath = Microsoft.VisualBasic.Left$(System.Windows.Forms.Application.ExecutablePath, idx)
                    Exit For
                End If
            Next
            Return tpath & PredefinedStockDefinitionsfileName
        End Get

    End Property
    Public Shared ReadOnly Property CustomStockDefinitionsFolderName() As String
        Get
            Dim SoftwareFolderName As String = "MidaDex"
            ' The result ends with a backslash so callers can append a file name; this property
            ' does not create the folder, and save does that before use.
            Return System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\" & SoftwareFolderName & " Labels\Stock Templates\"

        End Get

    End Property
    Private Const midaDexStockFileExtention As String = "ids"
    Public Shared ReadOnly Property fileExtension As String
        Get
            Return midaDexStockFileExtention
        End Get
    End Property
    Dim mLabelName As String = ""
    Dim mLabelId As Integer = 0
    ''' <summary>
    ''' Used only while no PrintOptions is attached; otherwise LabelHeight reads and writes the
    ''' canvas instead.
    ''' </summary>
    Dim mLabelHeight As Single = 0
    Dim mLabelWidth As Single = 0

    ''' <summary>
    ''' Rows and columns start at 1, so an unloaded definition describes a single label per page.
    ''' </summary>
    Dim mRowsPerPage As Integer = 1
    Dim mColsPerPage As Integer = 1

    Dim mHorizontalSpacing As Single = 0
    Dim mVerticalSpacing As Single = 0

    Dim mMarginLeft As Single = 0
    Dim mMarginRight As Single = 0
    Dim mMarginTop As Single = 0
    Dim mMarginBottom As Single = 0
    Dim bCustomPaperType As Boolean
    ''' <summary>
    ''' Default shown until a loaded or edited definition supplies its own product name.
    ''' </summary>
    Dim mProductName As String = "Custom"
    Dim mDescription As String = ""
    Public Property ProductName As String
        Get
            Return mProductName
        End Get
        Set(value As String)
            mProductName = value
        End Set
    End Property
    Public Property LabelName As String
        Get
            ' With no explicit name, the file's last path segment is used, extension included; for
            ' example "C:\Labels\Avery.ids" gives "Avery.ids".
            If mLabelName <> "" Then
                Return mLabelName
            Else
                Return shortFileName
            End If
        End Get
        Set(value As String)
            mLabelName = value
        End Set
    End Property
    Public Property LabelID As Integer
        Get
            Return mLabelId
        End Get
        Set(value As Integer)
            mLabelId = value
        End Set
    End Property

    Public Property Description As String
        Get
            Return mDescription
        End Get
        Set(value As String)
            mDescription = value
        End Set
    End Property
    ReadOnly Property CustomPaperType As Boolean
        Get
            Return bCustomPaperType
        End Get
    End Property
    ReadOnly Property RowsPerPage As Integer
        Get
            Return mRowsPerPage
        End Get

    End Property
    ReadOnly Property ColsPerPage As Integer
        Get
            Return mColsPerPage
        End Get

    End Property
    ReadOnly Property horizontalSpacing As Single
        Get
            Return mHorizontalSpacing

        End Get

    End Property
    ReadOnly Property verticalSpacing As Single
        Get
            Return mVerticalSpacing

        End Get

    End Property

    Public Property MarginLeft As Single
        Get
            Return mMarginLeft
        End Get
        Set(ByVal value As Single)
            mMarginLeft = value
        End Set
    End Property
    Public Property MarginRight As Single
        Get
            Return mMarginRight
        End Get
        Set(ByVal value As Single)
            mMarginRight = value
        End Set
    End Property
    Public Property MarginTop As Single
        Get
            Return mMarginTop
        End Get
        Set(ByVal value As Single)
            mMarginTop = value
        End Set
    End Property
    Public Property MarginBottom As Single
        Get
            Return mMarginBottom
        End Get
        Set(ByVal value As Single)
            mMarginBottom = value
        End Set
    End Property

    Public Property LabelHeight As Single
        Get
            ' With a PrintOptions attached, the label size is the live canvas component size, so
            ' edits here resize the design directly.
            If mPrintOptions Is Nothing Then
                Return mLabelHeight
            Else
                Return mPrintOptions.LabelComponent1.DDCanvas1.componentHeight
            End If
        End Get
        Set(ByVal value As Single)
            If mPrintOptions Is Nothing Then
                mLabelHeight = value
            Else
                mPrintOptions.LabelComponent1.DDCanvas1.componentHeight = value
            End If
        End Set
    End Property
    Public Property LabelWidth As Single
        Get
            If mPrintOptions Is Nothing Then
                Return mLabelWidth
            Else
                Return mPrintOptions.LabelComponent1.DDCanvas1.componentWidth
            End If
        End Get
        Set(ByVal value As Single)
            If mPrintOptions Is Nothing Then
                mLabelWidth = value
            Else
                mPrintOptions.LabelComponent1.DDCanvas1.componentWidth = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' System.Drawing.Printing.PaperSize keeps width and height in hundredths of an inch; the
    ''' properties below convert to and from points.
    ''' </summary>
    Dim mPaperSize As PaperSize
    ReadOnly Property PaperWidth As Single
        Get
            If mPaperSize Is Nothing Then
                Return 0
            Else
                ' Width is in hundredths of an inch, so 850 becomes 8.5 inches before
                ' RulerConverter turns it into points.
                Return RulerConverter.UnitsToPoints(mPaperSize.Width / 100, supportedUnits.inch)
            End If
        End Get
    End Property
    ReadOnly Property PaperHeight As Single
        Get
            If mPaperSize Is Nothing Then
                Return 0
            Else
                Return RulerConverter.UnitsToPoints(mPaperSize.Height / 100, supportedUnits.inch)
            End If
        End Get
    End Property
    ReadOnly Property PaperName As String
        Get
            If mPaperSize Is Nothing Then
                Return ""
            Else
                Return mPaperSize.PaperName
            End If
        End Get

    End Property
    ''' <summary>
    ''' The same name marks the element that bluePrint writes, the element the blueprint setter
    ''' accepts, and the children that loadFromFile reads.
    ''' </summary>
    Const mNodeName As String = "StockDefn"
    ''' <summary>
    ''' Fixed culture, so decimals are written with a period and read back the same way on machines
    ''' with any regional setting.
    ''' </summary>
    Dim CI_US As New Globalization.CultureInfo("en-US")
    Dim mFileName As String
    Dim loadedFromFileSoIgnoreRightAndBottomMarginsOutOfBounds As Boolean = False

    ''' <summary>
    ''' Filled only when loadFromFile runs with ID -1; getAllStockDefinitionssinFile replaces it
    ''' with a fresh collection before each load.
    ''' </summary>
    Dim allStockDefs As Collection

    Public ReadOnly Property PaperSize As PaperSize
        Get
            ' The paper size is resolved once and cached. With no PrintOptions it stays Nothing,
            ' and with one it comes from the printer defaults.
            If mPaperSize Is Nothing Then
                If mPrintOptions Is Nothing Then
                    mPaperSize = Nothing
                Else
                    ' Either of the two no-printer texts selects the first fallback size, because
                    ' there is no printer to ask for a default.
                    If mPrintOptions.cachedPrintSettings_PrinterName = "<no default printer>" Or mPrintOptions.cachedPrintSettings_PrinterName = "Default printer is not set." Then
                        mPaperSize = PrintOptions.NoPrinterPaperSizes(0)
                    Else
                        mPaperSize = mPrintOptions.GetDefaultPaperSizes
                    End If
                End If

            End If
            Return mPaperSize
        End Get
    End Property

    ''' <summary>
    ''' width and height arrive in points. They are multiplied by 100 and converted to inches, which
    ''' gives the hundredths of an inch that PaperSize expects. CInt rounds to the nearest whole
    ''' hundredth.
    ''' </summary>
    Sub setPaperSize(width As Single, height As Single, PaperName As String)
        On Error GoTo errorOut
        If (Not mPaperSize Is Nothing) Then
            mPaperSize = Nothing
        End If

        mPaperSize = New PaperSize(PaperName, CInt(RulerConverter.PointsToUnits(width * 100, supportedUnits.inch)), CInt(RulerConverter.PointsToUnits(height * 100, supportedUnits.inch)))
        Exit Sub
errorOut:
        Debugger.errorOut("StockDefn:setPaperSize", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' All measures arrive in the given units. Fields change only when the columns fit across and
    ''' the rows fit down the page. On failure a message gives the minimum size needed, the function
    ''' returns False, and nothing is stored.
    ''' </summary>
    Public Function setDimensions(
        numCols As Integer,
        numRows As Integer,
        lw As Single,
        lh As Single,
        lm As Single,
        tm As Single,
        rm As Single,
        bm As Single,
        vGap As Single,
        hGap As Single,
        pw As Single,
        ph As Single,
        PaperName As String,
        units As supportedUnits,
        ignoreRightandBottomOnly As Boolean
        ) As Boolean

        On Error GoTo errorout

        Dim tlabelType As String = "Label"
        Dim w As Single
        Dim nb As New NumberBox
        nb.numberOfDecimalPlaces = 3

        ' When ignoreRightandBottomOnly is True, the fit check treats the right margin as zero,
        ' though the real rm is still stored below. The bottom margin gets the same treatment.
        If ignoreRightandBottomOnly = True Then
            nb.Text = CStr(calcLabelDimension(numCols, hGap, lm, 0, pw))
        Else
            nb.Text = CStr(calcLabelDimension(numCols, hGap, lm, rm, pw))
        End If
        ' The per-label space comes back through a NumberBox set to three decimals before it is
        ' compared with the requested label width.
        w = CSng(nb.Text)

        ' Example: pw 8.5, lm 0.25, rm 0.25, 3 columns and hGap 0.125 give (8.5 - 0.5 - 0.25) / 3
        ' = 2.583, so lw 2.5 fits and lw 2.625 does not.
        If w >= lw Then

            If ignoreRightandBottomOnly = True Then
                nb.Text = CStr(calcLabelDimension(numRows, vGap, tm, 0, ph))
            Else
                nb.Text = CStr(calcLabelDimension(numRows, vGap, tm, bm, ph))
            End If
            w = CSng(nb.Text)

            If w >= lh Then
                ' Set through the property rather than the field, so an attached canvas receives
                ' the new width.
                LabelWidth = RulerConverter.UnitsToPoints(lw, units)
                mColsPerPage = numCols
                mHorizontalSpacing = RulerConverter.UnitsToPoints(hGap, units)

                mMarginLeft = RulerConverter.UnitsToPoints(lm, units)
                mMarginRight = RulerConverter.UnitsToPoints(rm, units)
                LabelHeight = RulerConverter.UnitsToPoints(lh, units)
                mRowsPerPage = numRows
                mVerticalSpacing = RulerConverter.UnitsToPoints(vGap, units)

                mMarginTop = RulerConverter.UnitsToPoints(tm, units)
                mMarginBottom = RulerConverter.UnitsToPoints(bm, units)

                ' Paper dimensions are converted to points here; setPaperSize then turns them into
                ' hundredths of an inch.
                setPaperSize(RulerConverter.UnitsToPoints(pw, units), RulerConverter.UnitsToPoints(ph, units), PaperName)

                Return True
            Else
                ' Total height the grid needs, in the caller's units, for the message. For
                ' example, tm 0.5, bm 0.5, 10 rows of 1.0 and vGap 0.1 give 1 + 0.9 + 10 = 11.9.
                w = tm + bm + vGap * (numRows - 1) + lh * numRows
                MsgBox(tlabelType & "s and spacing can not fit vertically on the page" & vbCr & "PaperHeight = " & CStr(ph) & " " & RulerConverter.UnitsName(units) & vbCr & "Minimum Required = " & CStr(w) & " " & RulerConverter.UnitsName(units), MsgBoxStyle.Critical)
                Return False
            End If

        Else
            ' With the horizontal example above and lw 2.625, the minimum reported is 0.25 + 0.25
            ' + 0.125 * 2 + 2.625 * 3 = 8.625.
            w = lm + rm + hGap * (numCols - 1) + lw * numCols
            MsgBox(tlabelType & "s and spacing can not fit horizontally on the page" & vbCr & "PaperWidth = " & CStr(pw) & " " & RulerConverter.UnitsName(units) & vbCr & "Minimum Required = " & CStr(w) & " " & RulerConverter.UnitsName(units), MsgBoxStyle.Critical)
            Return False
        End If

        Exit Function
errorout:
        Debugger.errorOut("StockDefn:setDimensions", False, True, 0, Nothing)

    End Function
    ''' <summary>
    ''' Space left for one label along one direction: the full length, minus both margins and the
    ''' gaps between labels, divided by the label count. For example, space 11, margins 0.5 and 0.5,
    ''' 10 labels and gap 0 give 1.0.
    ''' </summary>
    Function calcLabelDimension(numofLabelsInDirection As Integer, bufferSpace As Single, margin1 As Single, margin2 As Single, space As Single) As Single
        On Error GoTo errorOut
        Return (space - margin1 - margin2 - bufferSpace * (numofLabelsInDirection - 1)) / numofLabelsInDirection
        Exit Function
errorOut:
        Debugger.errorOut("StockDefn:calcLabelDimension", False, True, 0, Nothing)
    End Function
    ''' <summary>
    ''' Assigned only in the constructor. Its presence decides whether sizes live on the canvas and
    ''' whether dialogs refresh the canvas afterwards.
    ''' </summary>
    Dim mPrintOptions As PrintOptions

    Public ReadOnly Property NodeName As String Implements Iblueprint.nodename
        Get
            Return mNodeName
        End Get
    End Property

    ''' <summary>
    ''' Copies attributes of a matching element into this instance. Names are compared upper-cased,
    ''' so letter case does not matter. Attributes that are absent leave earlier values unchanged.
    ''' An unknown attribute shows a message, but parsing continues with the next one.
    ''' </summary>
    Public WriteOnly Property blueprint() As System.Xml.XmlNode Implements Iblueprint.blueprint
        Set(ByVal Value As System.Xml.XmlNode)
            On Error GoTo errorOut

            Dim Attil As Integer
            With Value
                If UCase(.Name) = UCase(NodeName) Then
                    For Attil = 0 To .Attributes.Count - 1
                        Select Case UCase(.Attributes(Attil).Name)
                            Case UCase("LabelName")
                                mLabelName = .Attributes(Attil).Value
                            Case UCase("ProductName")
                                mProductName = .Attributes(Attil).Value
                            Case UCase("LabelID")
                                mLabelId = CInt(.Attributes(Attil).Value)
                            Case UCase("RowsPerPage")
                                mRowsPerPage = CInt(.Attributes(Attil).Value)
                            Case UCase("ColsPerPage")
                                mColsPerPage = CInt(.Attributes(Attil).Value)
                            Case UCase("HorizontalSpacing")
                                mHorizontalSpacing = Convert.ToSingle(.Attributes(Attil).Value, CI_US)
                            Case UCase("VerticalSpacing")
                                mVerticalSpacing = Convert.ToSingle(.Attributes(Attil).Value, CI_US)

                            Case UCase("MarginLeft")
                                ' Margins and label sizes go through their properties, so label
                                ' width and height reach an attached canvas.
                                MarginLeft = Convert.ToSingle(.Attributes(Attil).Value, CI_US)

                            Case UCase("MarginRight")
                                MarginRight = Convert.ToSingle(.Attributes(Attil).Value, CI_US)

                            Case UCase("MarginTop")
                                MarginTop = Convert.ToSingle(.Attributes(Attil).Value, CI_US)

                            Case UCase("MarginBottom")
                                MarginBottom = Convert.ToSingle(.Attributes(Attil).Value, CI_US)

                            Case UCase("LabelWidth")
                                LabelWidth = Convert.ToSingle(.Attributes(Attil).Value, CI_US)
                            Case UCase("LabelHeight")
                                LabelHeight = Convert.ToSingle(.Attributes(Attil).Value, CI_US)
                            Case UCase("Description")
                                Description = .Attributes(Attil).Value
                            Case UCase("Paper")

                                ' "*" stands for a US Letter page of 8.5 by 11 inches. It is named
                                ' after the loaded file, or "Custom" when no file is set.
                                If Trim(.Attributes(Attil).Value) = "*" Then
                                    Dim pN As String
                                    If shortFileName = "" Then
                                        pN = "Custom"
                                    Else
                                        pN = shortFileName
                                    End If
                                    setPaperSize(RulerConverter.UnitsToPoints(8.5, supportedUnits.inch), RulerConverter.UnitsToPoints(11, supportedUnits.inch), pN)
                                Else
                                    Dim str() As String
                                    ' The value is expected as width::height::name in hundredths
                                    ' of an inch. For example, "850::1100::Letter" becomes 8.5 by
                                    ' 11 inches named Letter. Any other part count, such as a name
                                    ' that itself holds "::", leaves the paper unchanged.
                                    str = Split(.Attributes(Attil).Value, "::")
                                    If UBound(str) = 2 Then
                                        setPaperSize(RulerConverter.UnitsToPoints(Convert.ToSingle(str(0), CI_US) / 100, supportedUnits.inch), RulerConverter.UnitsToPoints(Convert.ToSingle(str(1), CI_US) / 100, supportedUnits.inch), str(2))
                                    End If
                                End If
                            Case Else
                                MsgBox("Error: " & NodeName & "-unknown attribute:" & .Attributes(Attil).Name)
                        End Select

                    Next
                Else
                    MsgBox(NodeName & " was unable to parse " & .InnerXml & " FOR " & .Name & " NODE")
                End If
            End With
            Exit Property
errorOut:
            Debugger.errorOut("StockDefn:bluePrint", False, True, 0, Nothing)
        End Set
    End Property

    ''' <summary>
    ''' Builds a StockDefn element in parentNode's owner document, appends it to parentNode and
    ''' returns it, so parentNode must belong to a document. Measures are written in points with the
    ''' US culture. Label width and height are read through the properties, so a live canvas size is
    ''' what gets saved.
    ''' </summary>
    Public Overridable ReadOnly Property bluePrint(parentNode As System.Xml.XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As System.Xml.XmlNode Implements Iblueprint.blueprint
        Get
            On Error GoTo errorOut
            Dim myNode As System.Xml.XmlNode
            Dim xmlA As System.Xml.XmlAttribute
            Dim mydoc As System.Xml.XmlDocument = parentNode.OwnerDocument
            myNode = mydoc.CreateNode(Xml.XmlNodeType.Element, mNodeName, "")
            xmlA = mydoc.CreateAttribute("LabelName")
            xmlA.Value = mLabelName
            myNode.Attributes.Append(xmlA)

            xmlA = mydoc.CreateAttribute("ProductName")
            xmlA.Value = mProductName
            myNode.Attributes.Append(xmlA)

            xmlA = mydoc.CreateAttribute("LabelID")
            ' LabelID is always written as 0, not as mLabelId, so a saved template reloads with ID
            ' 0.
            xmlA.Value = "0"
            myNode.Attributes.Append(xmlA)

            xmlA = mydoc.CreateAttribute("RowsPerPage")
            xmlA.Value = CStr(mRowsPerPage)
            myNode.Attributes.Append(xmlA)

            xmlA = mydoc.CreateAttribute("ColsPerPage")
            xmlA.Value = CStr(mColsPerPage)
            myNode.Attributes.Append(xmlA)

            xmlA = mydoc.CreateAttribute("HorizontalSpacing")
            xmlA.Value = mHorizontalSpacing.ToString(CI_US)
            myNode.Attributes.Append(xmlA)

            xmlA = mydoc.CreateAttribute("VerticalSpacing")
            xmlA.Value = mVerticalSpacing.ToString(CI_US)
            myNode.Attributes.Append(xmlA)

            xmlA = mydoc.CreateAttribute("MarginLeft")
            xmlA.Value = MarginLeft.ToString(CI_US)
            myNode.Attributes.Append(xmlA)

            xmlA = mydoc.CreateAttribute("MarginRight")
            xmlA.Value = MarginRight.ToString(CI_US)
            myNode.Attributes.Append(xmlA)

            xmlA = mydoc.CreateAttribute("MarginTop")
            xmlA.Value = MarginTop.ToString(CI_US)
            myNode.Attributes.Append(xmlA)

            xmlA = mydoc.CreateAttribute("MarginBottom")
            xmlA.Value = MarginBottom.ToString(CI_US)
            myNode.Attributes.Append(xmlA)


            xmlA = mydoc.CreateAttribute("LabelWidth")
            xmlA.Value = LabelWidth.ToString(CI_US)
            myNode.Attributes.Append(xmlA)

            xmlA = mydoc.CreateAttribute("LabelHeight")
            xmlA.Value = LabelHeight.ToString(CI_US)
            myNode.Attributes.Append(xmlA)

            xmlA = mydoc.CreateAttribute("Paper")
            ' Written in the same width::height::name hundredths format that the setter parses.
            ' Reading PaperSize here may first resolve it from the printer defaults.
            xmlA.Value = PaperSize.Width.ToString(CI_US) & "::" & PaperSize.Height.ToString(CI_US) & "::" & PaperSize.PaperName
            myNode.Attributes.Append(xmlA)

            mydoc = Nothing

            parentNode.AppendChild(myNode)
            Return myNode
            Exit Property
errorOut:
            Debugger.errorOut("StockDefn:bluePrint", False, True, 0, Nothing)
        End Get
    End Property

    ''' <summary>
    ''' Set by loadFromFile and save, and cleared by Edit.
    ''' </summary>
    Public ReadOnly Property filename As String
        Get
            Return mFileName
        End Get
    End Property

    ''' <summary>
    ''' Returns the text after the last backslash; a path without one comes back whole.
    ''' </summary>
    Public ReadOnly Property shortFileName As String
        Get
            If filename = "" Then
                Return ""
            Else
                Dim fullpath() As String = Split(filename, "\")
                Return fullpath(UBound(fullpath))
            End If

        End Get
    End Property

    ''' <summary>
    ''' Writes an XML declaration followed by a Label_Stock_Definition root that holds one StockDefn
    ''' element. StreamWriter replaces any file already at that path.
    ''' </summary>
    Private Sub saveToFile(fileName As String)
        On Error GoTo errorOut

        Dim outnode As System.Xml.XmlNode
        Dim xmldoc As New System.Xml.XmlDocument
        Dim xmlDefinitionRoot As System.Xml.XmlNode

        xmldoc.CreateNode(Xml.XmlNodeType.Element, "Document", "")

        xmlDefinitionRoot = xmldoc.CreateElement("Label_Stock_Definition")

        outnode = bluePrint(xmlDefinitionRoot)

        Dim tsw As New System.IO.StreamWriter(fileName)
        ' The root is never attached to xmldoc, so its OuterXml is written after a hand-written
        ' declaration.
        tsw.Write("<?xml version=""1.0""?>" & xmlDefinitionRoot.OuterXml)
        tsw.Flush()
        tsw.Close()

        tsw = Nothing
        outnode = Nothing
        xmldoc = Nothing

        Exit Sub
errorOut:
        Debugger.errorOut("StockDefn:saveToFile", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' Loads in "all" mode, where each StockDefn element becomes a separate new instance. As a side
    ''' effect, this instance's file name and label ID (-1) are also set. If loading stops early,
    ''' whatever was collected so far is returned.
    ''' </summary>
    Public Function getAllStockDefinitionssinFile(ByVal fileName As String) As Collection
        allStockDefs = Nothing
        allStockDefs = New Collection
        loadFromFile(fileName, -1)

        Return allStockDefs
        Exit Function
    End Function

    ''' <summary>
    ''' IDofLabel picks the mode. -1 collects every definition into allStockDefs; 0 loads the first
    ''' definition into Me; any other value loads the definition whose LabelID attribute equals it.
    ''' Files saved by bluePrint always hold LabelID 0. Any failure shows a message or reports the
    ''' error and returns Nothing.
    ''' </summary>
    Public Function loadFromFile(fileName As String, Optional ByVal IDofLabel As Integer = 0) As StockDefn
        On Error GoTo errorOut

        ' Set on every load; nothing shown here reads it.
        loadedFromFileSoIgnoreRightAndBottomMarginsOutOfBounds = True

        Dim i As Integer
        Dim ii As Integer

        Dim xmlStockDoc As New System.Xml.XmlDataDocument
        Dim xmlDefinitionRoot As System.Xml.XmlNode
        Dim xmlAttribute As System.Xml.XmlAttribute
        'open file
        xmlStockDoc.XmlResolver = Nothing
        xmlStockDoc.Load(fileName)

        ' File name and ID are stored before parsing, so they stay set even when the load then
        ' fails.
        mFileName = fileName

        mLabelId = IDofLabel

        Dim tStockDefn As StockDefn = Nothing

        With xmlStockDoc.ChildNodes
            For i = 0 To .Count - 1
                If .Item(i).Name = "Label_Stock_Definition" Then
                    xmlDefinitionRoot = .Item(i)
                    With xmlDefinitionRoot
                        For ii = 0 To .ChildNodes.Count - 1
                            ' Every child of the root must be a StockDefn element. Anything else,
                            ' including a comment node, stops the load and returns Nothing.
                            If .ChildNodes(ii).LocalName = NodeName Then

                                If IDofLabel = -1 Then
                                    tStockDefn = New StockDefn
                                    tStockDefn.blueprint = xmlStockDoc.ChildNodes(i).ChildNodes(ii)
                                    allStockDefs.Add(tStockDefn)


                                ElseIf IDofLabel = 0 Then
                                    blueprint = xmlStockDoc.ChildNodes(i).ChildNodes(ii)
                                    ' Mode 0 stops at the first definition, so later definitions
                                    ' in the file are ignored.
                                    Return Me
                                Else
                                    For Each xmlAttribute In xmlDefinitionRoot.ChildNodes(ii).Attributes
                                        If xmlAttribute.Name = "LabelID" Then
                                            ' The attribute is parsed with CInt. A non-numeric
                                            ' value jumps to the error handler, which reports a
                                            ' corrupt file.
                                            If CInt(xmlDefinitionRoot.ChildNodes(ii).Attributes("LabelID").Value) = IDofLabel Then
                                                blueprint = xmlStockDoc.ChildNodes(i).ChildNodes(ii)
                                                Return Me
                                            End If
                                        End If
                                    Next

                                End If
                            Else
                                MsgBox("StockDefnError=Can't Read: " & .ChildNodes(ii).Name)
                                Return Nothing
                            End If
                        Next


                    End With

                Else
                    ' Besides the root, only the XML declaration (named "xml") is allowed at the
                    ' top level.
                    If .Item(i).Name <> "xml" Then
                        MsgBox("StockDefnError=Can't Read: " & .Item(i).Name)
                        Return Nothing
                    End If

                End If

            Next
            ' Reached when modes 0 and positive found no match. Mode -1 falls through and returns
            ' Nothing, leaving its results in allStockDefs.
            If IDofLabel <> -1 Then
                MsgBox("Error: Unable to find Label " & CStr(mLabelId) & " in " & vbCr & mFileName, MsgBoxStyle.OkOnly, "StockDefn:loadFromFile")
                Return Nothing
            End If

        End With

        Exit Function
errorOut:
        Debugger.errorOut("StockDefn:loadFromFile - Corrupt Stock Definition File", False, True, 0, Nothing)
        Return Nothing
    End Function
    ''' <summary>
    ''' One dialog is kept for this instance, so its settings are reset on each interactive save.
    ''' </summary>
    Friend WithEvents SaveFileDialog1 As New SaveFileDialog
    ''' <summary>
    ''' Creates the custom templates folder if needed, then picks a target file. Interactive mode
    ''' asks the user. Silent mode keeps the current file name, or derives one from LabelName when
    ''' there is none. Saving over the bundled definitions file is refused with a message.
    ''' </summary>
    Public Sub save(Optional silent As Boolean = False)
        On Error GoTo errorOut

        Dim fio As New IO.DirectoryInfo(CustomStockDefinitionsFolderName)
        If fio.Exists = False Then fio.Create()
        If silent = False Then
            SaveFileDialog1.InitialDirectory = fio.FullName
            SaveFileDialog1.Filter = "MidaDex Stock Template(*.ids)|*.ids"
            SaveFileDialog1.FileName = fio.FullName & LabelName & ".ids"
            If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Dim fic As New IO.FileInfo(SaveFileDialog1.FileName)

                ' Only the base name the user picked is kept. The file is forced into the custom
                ' folder with an .ids extension, so picking "D:\other\Foo.txt" saves as "<custom
                ' folder>\Foo.ids". Cancel returns with the file name unchanged.
                mFileName = fio.FullName & Microsoft.VisualBasic.Left(fic.Name, fic.Name.Length - fic.Extension.Length) & ".ids"
            Else
                Return
            End If


        Else
            If mFileName = "" Then
                mFileName = fio.FullName & LabelName & ".ids"
            End If
        End If
        If filename = PredefinedStockDefinitionsPath Then
            Dim Title As String = "Label Definition Save Error"

            MsgBox("Sorry you can not save definition as " & vbCr & PredefinedStockDefinitionsPath, MsgBoxStyle.OkOnly, Title)

        Else
            saveToFile(filename)
        End If
        Exit Sub
errorOut:
        ' Error 5 is sent to the error reporter with its last flag False instead of True.
        If Err.Number = 5 Then
            Debugger.errorOut("StockDefn:saveDesignSpace", False, False, 0, Nothing)
        Else
            Debugger.errorOut("StockDefn:saveDesignSpace", False, True, 0, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Shows the stock picker and, on OK with a selection, copies that definition into this
    ''' instance. The copy serialises it into a throwaway document and feeds the element to the
    ''' blueprint setter, so no reference to the picked object is kept. The file name is left as it
    ''' was.
    ''' </summary>
    Public Function choose(ByVal wizardMode As Boolean) As Boolean
        On Error GoTo errorOut
        Dim lbWizard As New frmLabelCreationWizardLabelStockPicker(wizardMode, mPrintOptions)
        If Not mPrintOptions Is Nothing Then
            ' The picker is owned by the design window only while that window is visible.
            If mPrintOptions.LabelComponent1.DDCanvas1.DesignSpaceParent.ParentForm.Visible Then
                lbWizard.Owner = mPrintOptions.LabelComponent1.DDCanvas1.DesignSpaceParent.ParentForm
            End If
        End If
        Dim chosen As Boolean = False
        If lbWizard.ShowDialog() = System.Windows.Forms.DialogResult.OK AndAlso Not lbWizard.selectedStockDefinition Is Nothing Then
            Dim xmldoc As New System.Xml.XmlDocument
            Dim xmlDefinitionRoot As Xml.XmlNode

            xmldoc.CreateNode(Xml.XmlNodeType.Element, "Document", "")
            xmlDefinitionRoot = xmldoc.CreateElement("Label_Stock_Definition")

            blueprint = lbWizard.selectedStockDefinition.bluePrint(xmlDefinitionRoot)

            xmldoc = Nothing
            chosen = True
        End If
        lbWizard.Dispose()
        Return chosen

        Exit Function
errorOut:
        Debugger.errorOut("StockDefn:choose", False, True, 0, Nothing)
    End Function
    ''' <summary>
    ''' Opens the stock definition wizard with the label name filled in and returns the dialog
    ''' result. The result can be DialogResult.None if an error interrupts it. With a PrintOptions
    ''' attached, the wizard works on that, and the canvas is marked stale and redrawn after the
    ''' dialog whatever the result.
    ''' </summary>
    Public Function Edit(ByVal wizardMode As Boolean, Optional ByVal units As supportedUnits = supportedUnits.inch, Optional ByVal PrinterForDeterminingSupportedPaper As String = "") As DialogResult
        On Error GoTo errorout
        Dim dr As DialogResult
        Dim lbWizard As frmLabelCreationWizardStockDefinition

        If Not mPrintOptions Is Nothing Then
            lbWizard = New frmLabelCreationWizardStockDefinition(mPrintOptions, wizardMode)
        Else
            lbWizard = New frmLabelCreationWizardStockDefinition(Me, units, wizardMode, PrinterForDeterminingSupportedPaper)
        End If
        ' Clearing the file name means a later silent save builds a new path from LabelName, so
        ' the loaded file, such as the bundled one, is not overwritten.
        mFileName = ""
        lbWizard.txLabelName.Text = LabelName
        dr = lbWizard.ShowDialog()
        If Not mPrintOptions Is Nothing Then
            mPrintOptions.LabelComponent1.DDCanvas1.metaFileValid = False
            mPrintOptions.LabelComponent1.DDCanvas1.validateSettings()
            mPrintOptions.LabelComponent1.DDCanvas1.updateBackground(False, False)
            mPrintOptions.LabelComponent1.DDCanvas1.Refresh()
        End If

        lbWizard.Dispose()
        Return dr
        Exit Function
errorout:
        Debugger.errorOut("StockDefn:ShowDialog", False, True, 0, Nothing)
        Return dr
    End Function

    ''' <summary>
    ''' Same flow as Edit, but the file name and the name box are left untouched.
    ''' </summary>
    Public Function ShowDialog(ByVal wizardMode As Boolean, Optional ByVal units As supportedUnits = supportedUnits.inch, Optional ByVal PrinterForDeterminingSupportedPaper As String = "") As DialogResult
        On Error GoTo errorout
        Dim lbWizard As frmLabelCreationWizardStockDefinition
        Dim res As DialogResult
        If Not mPrintOptions Is Nothing Then
            lbWizard = New frmLabelCreationWizardStockDefinition(mPrintOptions, wizardMode)
        Else
            lbWizard = New frmLabelCreationWizardStockDefinition(Me, units, wizardMode, PrinterForDeterminingSupportedPaper)
        End If
        res = lbWizard.ShowDialog()
        If Not mPrintOptions Is Nothing Then
            mPrintOptions.LabelComponent1.DDCanvas1.metaFileValid = False
            mPrintOptions.LabelComponent1.DDCanvas1.validateSettings()
            mPrintOptions.LabelComponent1.DDCanvas1.updateBackground(False, False)
            mPrintOptions.LabelComponent1.DDCanvas1.Refresh()
        End If
        lbWizard.Dispose()
        Return res
        Exit Function
errorout:
        Debugger.errorOut("StockDefn:ShowDialog", False, True, 0, Nothing)
        Return res
    End Function

    ''' <summary>
    ''' Without a PrintOptions, the instance stores its own label size and has no printer default
    ''' for its paper size.
    ''' </summary>
    Public Sub New(Optional ByVal mPrinterOptions As PrintOptions = Nothing)
        On Error GoTo errorOut
        mPrintOptions = mPrinterOptions
        Exit Sub
errorOut:
        Debugger.errorOut("StockDefn:New", False, True, 0, Nothing)
    End Sub
End Class
