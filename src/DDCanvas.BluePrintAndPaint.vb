' Part of the canvas control that holds a label's design. It builds the canvas context menu and
' writes the canvas to XML and reads it back: label colour and grid-line attributes, then the base
' component node, the LabelFields node and one node per layered element. Painting draws only the
' selection handles of selected elements. On mouse hover it works out the allowed left, top, right
' and bottom range from the printer's minimum margins and the label stock layout.
#Region "Imports"

Imports System.Drawing.Printing
Imports System.Xml

#End Region

Partial Public Class DDCanvas
    Inherits DDSubComponent

#Region "Fields and Constants"
    ' Used to configure the node name for xml parsing

#End Region

#Region "Component Designer generated code"
    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmCanvas = New System.Windows.Forms.ContextMenu
        Me.miAddItem = New System.Windows.Forms.MenuItem
        Me.miAddText = New System.Windows.Forms.MenuItem
        Me.miAddImage = New System.Windows.Forms.MenuItem
        Me.miAddBarcode = New System.Windows.Forms.MenuItem
        Me.miAddBarcodeAztec = New System.Windows.Forms.MenuItem
        Me.miAddBarcodeRSS = New System.Windows.Forms.MenuItem
        Me.miAddBarcodeDataMatrix = New System.Windows.Forms.MenuItem
        Me.miAddBarcodeLinear = New System.Windows.Forms.MenuItem
        Me.miAddBarcodeMaxicode = New System.Windows.Forms.MenuItem
        Me.miAddBarcodePDF417 = New System.Windows.Forms.MenuItem
        Me.miAddBarcodeQRCode = New System.Windows.Forms.MenuItem
        Me.miAddShape = New System.Windows.Forms.MenuItem
        Me.miAddShapeEllipse = New System.Windows.Forms.MenuItem
        Me.miAddShapeRectangle = New System.Windows.Forms.MenuItem
        Me.miAddLine = New System.Windows.Forms.MenuItem
        Me.miAddLineH = New System.Windows.Forms.MenuItem
        Me.miAddLineV = New System.Windows.Forms.MenuItem
        Me.miAddLineD = New System.Windows.Forms.MenuItem
        Me.miAddMICR = New System.Windows.Forms.MenuItem
        Me.miAddRFID = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.miAlign = New System.Windows.Forms.MenuItem
        Me.miAlignHorizontal = New System.Windows.Forms.MenuItem
        Me.miAlignHorizontalTop = New System.Windows.Forms.MenuItem
        Me.miAlignHorizontalMiddle = New System.Windows.Forms.MenuItem
        Me.miAlignHorizontalBottom = New System.Windows.Forms.MenuItem
        Me.miAlignVertical = New System.Windows.Forms.MenuItem
        Me.miAlignVerticalLeft = New System.Windows.Forms.MenuItem
        Me.miAlignVerticalMiddle = New System.Windows.Forms.MenuItem
        Me.miAlignVerticalRight = New System.Windows.Forms.MenuItem
        Me.miAlignCenter = New System.Windows.Forms.MenuItem
        Me.miSpacing = New System.Windows.Forms.MenuItem
        Me.miSpacingHorizontal = New System.Windows.Forms.MenuItem
        Me.miSpacingVertical = New System.Windows.Forms.MenuItem
        Me.miSeperatorAlign = New System.Windows.Forms.MenuItem
        Me.miPaste = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.miUndo = New System.Windows.Forms.MenuItem
        Me.miRedo = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.miProperties = New System.Windows.Forms.MenuItem
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 15000
        Me.ToolTip1.InitialDelay = 0
        Me.ToolTip1.ReshowDelay = 0
        '
        'cmCanvas
        '
        Me.cmCanvas.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miAddItem, Me.MenuItem2, Me.miAlign, Me.miSpacing, Me.miSeperatorAlign, Me.miPaste, Me.MenuItem5, Me.miUndo, Me.miRedo, Me.MenuItem4, Me.miProperties})
        '
        'miAddItem
        '
        Me.miAddItem.Index = 0
        Me.miAddItem.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miAddText, Me.miAddImage, Me.miAddBarcode, Me.miAddShape, Me.miAddLine, Me.miAddMICR, Me.miAddRFID})
        Me.miAddItem.Text = "Add Item"
        '
        'miAddText
        '
        Me.miAddText.Index = 0
        Me.miAddText.Text = "Text"
        '
        'miAddImage
        '
        Me.miAddImage.Index = 1
        Me.miAddImage.Text = "Image"
        '
        'miAddBarcode
        '
        Me.miAddBarcode.Index = 2
        Me.miAddBarcode.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miAddBarcodeAztec, Me.miAddBarcodeRSS, Me.miAddBarcodeDataMatrix, Me.miAddBarcodeLinear, Me.miAddBarcodeMaxicode, Me.miAddBarcodePDF417, Me.miAddBarcodeQRCode})
        Me.miAddBarcode.Text = "Barcode"
        '
        'miAddBarcodeAztec
        '
        Me.miAddBarcodeAztec.Index = 0
        Me.miAddBarcodeAztec.Text = "Aztec"
        '
        'miAddBarcodeRSS
        '
        Me.miAddBarcodeRSS.Index = 1
        Me.miAddBarcodeRSS.Text = "DataBar"
        '
        'miAddBarcodeDataMatrix
        '
        Me.miAddBarcodeDataMatrix.Index = 2
        Me.miAddBarcodeDataMatrix.Text = "DataMatrix"
        '
        'miAddBarcodeLinear
        '
        Me.miAddBarcodeLinear.Index = 3
        Me.miAddBarcodeLinear.Text = "Linear"
        '
        'miAddBarcodeMaxicode
        '
        Me.miAddBarcodeMaxicode.Index = 4
        Me.miAddBarcodeMaxicode.Text = "Maxicode"
        '
        'miAddBarcodePDF417
        '
        Me.miAddBarcodePDF417.Index = 5
        Me.miAddBarcodePDF417.Text = "PDF417"
        '
        'miAddBarcodeQRCode
        '
        Me.miAddBarcodeQRCode.Index = 6
        Me.miAddBarcodeQRCode.Text = "QRCode"
        '
        'miAddShape
        '
        Me.miAddShape.Index = 3
        Me.miAddShape.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miAddShapeEllipse, Me.miAddShapeRectangle})
        Me.miAddShape.Text = "Shape"
        '
        'miAddShapeEllipse
        '
        Me.miAddShapeEllipse.Index = 0
        Me.miAddShapeEllipse.Text = "Ellipse"
        '
        'miAddShapeRectangle
        '
        Me.miAddShapeRectangle.Index = 1
        Me.miAddShapeRectangle.Text = "Rectangle"
        '
        'miAddLine
        '
        Me.miAddLine.Index = 4
        Me.miAddLine.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miAddLineH, Me.miAddLineV, Me.miAddLineD})
        Me.miAddLine.Text = "Line"
        '
        'miAddLineH
        '
        Me.miAddLineH.Index = 0
        Me.miAddLineH.Text = "Horizontal"
        '
        'miAddLineV
        '
        Me.miAddLineV.Index = 1
        Me.miAddLineV.Text = "Vertical"
        '
        'miAddLineD
        '
        Me.miAddLineD.Index = 2
        Me.miAddLineD.Text = "Diagonal"
        '
        'miAddMICR
        '
        Me.miAddMICR.Index = 5
        Me.miAddMICR.Text = "MICR"
        '
        'miAddRFID
        '
        Me.miAddRFID.Index = 6
        Me.miAddRFID.Text = "RFID"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "-"
        '
        'miAlign
        '
        Me.miAlign.Index = 2
        Me.miAlign.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miAlignHorizontal, Me.miAlignVertical, Me.miAlignCenter})
        Me.miAlign.Text = "Align"
        '
        'miAlignHorizontal
        '
        Me.miAlignHorizontal.Index = 0
        Me.miAlignHorizontal.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miAlignHorizontalTop, Me.miAlignHorizontalMiddle, Me.miAlignHorizontalBottom})
        Me.miAlignHorizontal.Text = "Horizontal"
        '
        'miAlignHorizontalTop
        '
        Me.miAlignHorizontalTop.Index = 0
        Me.miAlignHorizontalTop.Text = "Top"
        '
        'miAlignHorizontalMiddle
        '
        Me.miAlignHorizontalMiddle.Index = 1
        Me.miAlignHorizontalMiddle.Text = "Middle"
        '
        'miAlignHorizontalBottom
        '
        Me.miAlignHorizontalBottom.Index = 2
        Me.miAlignHorizontalBottom.Text = "Bottom"
        '
        'miAlignVertical
        '
        Me.miAlignVertical.Index = 1
        Me.miAlignVertical.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miAlignVerticalLeft, Me.miAlignVerticalMiddle, Me.miAlignVerticalRight})
        Me.miAlignVertical.Text = "Vertical"
        '
        'miAlignVerticalLeft
        '
        Me.miAlignVerticalLeft.Index = 0
        Me.miAlignVerticalLeft.Text = "Left"
        '
        'miAlignVerticalMiddle
        '
        Me.miAlignVerticalMiddle.Index = 1
        Me.miAlignVerticalMiddle.Text = "Middle"
        '
        'miAlignVerticalRight
        '
        Me.miAlignVerticalRight.Index = 2
        Me.miAlignVerticalRight.Text = "Right"
        '
        'miAlignCenter
        '
        Me.miAlignCenter.Index = 2
        Me.miAlignCenter.Text = "Center"
        '
        'miSpacing
        '
        Me.miSpacing.Index = 3
        Me.miSpacing.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miSpacingHorizontal, Me.miSpacingVertical})
        Me.miSpacing.Text = "Spacing"
        '
        'miSpacingHorizontal
        '
        Me.miSpacingHorizontal.Index = 0
        Me.miSpacingHorizontal.Text = "Horizontal"
        '
        'miSpacingVertical
        '
        Me.miSpacingVertical.Index = 1
        Me.miSpacingVertical.Text = "Vertical"
        '
        'miSeperatorAlign
        '
        Me.miSeperatorAlign.Index = 4
        Me.miSeperatorAlign.Text = "-"
        '
        'miPaste
        '
        Me.miPaste.Index = 5
        Me.miPaste.Text = "Paste"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 6
        Me.MenuItem5.Text = "-"
        '
        'miUndo
        '
        Me.miUndo.Index = 7
        Me.miUndo.Text = "Undo"
        '
        'miRedo
        '
        Me.miRedo.Index = 8
        Me.miRedo.Text = "Redo"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 9
        Me.MenuItem4.Text = "-"
        '
        'miProperties
        '
        Me.miProperties.Index = 10
        Me.miProperties.Text = "Properties"
        '
        'DDCanvas
        '
        Me.BackColor = System.Drawing.Color.White
        Me.ContextMenu = Me.cmCanvas
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "DDCanvas"
        Me.Size = New System.Drawing.Size(576, 192)
        Me.ResumeLayout(False)

    End Sub
#End Region

#Region "Runtime designer functionality"
    ''' <summary>
    ''' The same name is used as the root element name when the getter writes the canvas.
    ''' </summary>
    Public Overrides ReadOnly Property NodeName() As String
        Get
            Return mNodeName
        End Get
    End Property

    Public Overrides ReadOnly Property bluePrint(ByVal parentNode As XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As XmlNode
        Get
            ' On any error control jumps to errorOut, which reports and then reaches End Get
            ' without a Return, so the property yields Nothing and nothing is appended to
            ' parentNode.
            On Error GoTo errorOut

            Dim ownerNode, labelFieldsNode As XmlNode
            Dim xmlattr As XmlAttribute
            ' Cache the document
            Dim myDoc As XmlDocument = parentNode.OwnerDocument

            ' Generate the root node
            ownerNode = myDoc.CreateNode(XmlNodeType.Element, mNodeName, "")

            ' Generate the label color attribute...
            xmlattr = myDoc.CreateAttribute("LabelColor")
            ' ToArgb gives a signed integer, so opaque white is stored as "-1"; the setter reads
            ' it back with FromArgb(CInt(...)).
            xmlattr.Value = CStr(Me.labelColor.ToArgb)
            ownerNode.Attributes.Append(xmlattr)

            xmlattr = myDoc.CreateAttribute("ShowGridLines")
            ' CStr writes "True" or "False", which CBool in the setter parses back.
            xmlattr.Value = CStr(Me.showGridLines)
            ownerNode.Attributes.Append(xmlattr)

            ' Generate the component node...
            ownerNode.AppendChild(MyBase.bluePrint(ownerNode, True, ""))

            ' Generate subcomponent nodes...
            If includingSubComponents Then
                'Add the Label Layout Node
                labelFieldsNode = LabelFields.bluePrint(ownerNode, True, "")

                'Add all other subcomponents
                Dim subDD As DDComponent
                ' The nodes returned by LabelFields and by each element's subcomponent are not
                ' appended here; they are passed ownerNode as parent. The order of
                ' layeredDDComponents becomes the order in which the setter re-adds the elements.
                For Each subDD In Me.layeredDDComponents
                    labelFieldsNode = subDD.DdSubComponent1.bluePrint(ownerNode, includingSubComponents, saveLocation)
                Next
            End If
            ' Tidy up
            myDoc = Nothing

            ' The finished node is attached to the parent only after all of its children are
            ' built.
            parentNode.AppendChild(ownerNode)
            Return ownerNode

errorOut:
            Debugger.errorOut("DDCanvas:bluePrint", False, True, 0, Nothing)
        End Get
    End Property

    ''' <summary>
    ''' Reads a Canvas node as the getter (or copy) writes it: the label colour and grid lines, the
    ''' canvas's own SubComponent (label size), the LabelFields, and each element, which is added
    ''' through addItem and left selected.
    ''' </summary>
    Public Overrides WriteOnly Property bluePrint() As XmlNode
        Set(ByVal Value As XmlNode)
            On Error GoTo errorOut
            For Each att As XmlAttribute In Value.Attributes
                ' Attribute names are compared in upper case, so their casing does not matter;
                ' unknown attributes are ignored.
                Select Case UCase(att.Name)
                    Case "LABELCOLOR" : labelColor = System.Drawing.Color.FromArgb(CInt(att.Value))
                    Case "SHOWGRIDLINES" : showGridLines = CBool(att.Value)
                End Select
            Next
            For Each child As XmlNode In Value.ChildNodes
                ' Any child that is neither the base component node nor the LabelFields node is
                ' treated as an element and passed to addItem.
                If UCase(child.Name) = UCase(MyBase.NodeName) Then
                    MyBase.bluePrint = child
                ElseIf UCase(child.Name) = UCase(LabelFields.NodeName) Then
                    LabelFields.blueprint = child
                Else
                    addItem(child, False)
                End If
            Next
            ' Leaves before errorOut so that a successful read is not reported as an error.
            Exit Property
errorOut:
            Debugger.errorOut("DDCanvas:bluePrint", False, True, 0, Nothing)
        End Set
    End Property


#End Region

#Region "Custom drawing and painting events for our user component"
    ''' <summary>
    ''' The extra False argument is fixed for every caller of drawSelf.
    ''' </summary>
    Public Overrides Sub drawSelf(ByVal g As Graphics, ByVal xOffset As Single, ByVal yOffset As Single, ByVal printing As Boolean)
        Me.drawSelfExtended(g, xOffset, yOffset, printing, False)
    End Sub
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' While zooming, nothing is drawn here.
        If Me.zooming Then
            Return
        End If

        'Draw all of the handles
        Dim ddc As DDComponent
        For Each ddc In Me.selectedDDComponents()
            ddc.refreshHandles(e.Graphics, False)
        Next
    End Sub
#End Region

#Region "Control Area Calculation Routines"

    ''' <summary>
    ''' Results go into the shared range fields and printerOK. If the print spooler is not running
    ''' or no printer is installed, the range falls back to the whole component.
    ''' </summary>
    Private Sub DDCanvas_MouseHover(ByVal sender As Object, ByVal e As EventArgs)
        'Determine the min/max bounds for this label given the paper size and margin constraints, 
        'as well as the number of labels per page, the size of the label and the spacing

        Dim LandScapeHeight, landScapeWidth As Single

        If Not ((Not WMIFunctions.isSpoolerRuning()) Or (PrinterSettings.InstalledPrinters.Count = 0)) Then

            Dim printLayout As PrintOptions = Me.OwnerLabelComponent.PrintingLayout
            ' Printer margins are in thousandths of an inch and are converted to points. For
            ' example, a printer minimum of 18 pt against a stock left margin of 12 pt gives
            ' minLeftInRange 6; a stock margin of 20 gives 0.
            If RulerConverter.UnitsToPoints(printLayout.minLeftMargin / 1000, supportedUnits.inch) > printLayout.LabelStockDefinition.MarginLeft Then
                minLeftInRange = RulerConverter.UnitsToPoints(printLayout.minLeftMargin / 1000, supportedUnits.inch) - printLayout.LabelStockDefinition.MarginLeft
            Else
                minLeftInRange = 0
            End If

            ' Thermal printers skip the top limit here and the bottom limit below.
            If Not printLayout.isThermalPrinter And (RulerConverter.UnitsToPoints(printLayout.minTopMargin / 1000.0F, supportedUnits.inch) > printLayout.LabelStockDefinition.MarginTop) Then
                minTopInRange = RulerConverter.UnitsToPoints(printLayout.minTopMargin / 1000.0F, supportedUnits.inch) - printLayout.LabelStockDefinition.MarginTop
            Else
                minTopInRange = 0
            End If

            If RulerConverter.UnitsToPoints((printLayout.PrintableAreaWidth - printLayout.minRightMargin) / 1000.0F, supportedUnits.inch) < printLayout.LabelStockDefinition.PaperWidth - printLayout.LabelStockDefinition.MarginRight Then
                landScapeWidth = RulerConverter.UnitsToPoints((printLayout.PrintableAreaWidth - printLayout.minRightMargin) / 1000.0F, supportedUnits.inch)
                ' For example, width 600, horizontal spacing 10, 2 columns, componentWidth 200 and
                ' left margin 20 give 200 + (600 − 10 − 400 − 20) = 370.
                maxRightInRange = componentWidth + (landScapeWidth - printLayout.LabelStockDefinition.horizontalSpacing * (printLayout.LabelStockDefinition.ColsPerPage - 1) _
                                - componentWidth * printLayout.LabelStockDefinition.ColsPerPage - printLayout.LabelStockDefinition.MarginLeft)
            Else
                maxRightInRange = componentWidth
            End If

            ' Without a current paper size the printable height is used (thousandths of an inch);
            ' otherwise the paper height is used, which PaperSize gives in hundredths of an inch.
            If printLayout.CurrentPaperSize Is Nothing Then
                LandScapeHeight = RulerConverter.UnitsToPoints(printLayout.PrintableAreaHeight / 1000.0F, supportedUnits.inch)
            Else
                LandScapeHeight = RulerConverter.UnitsToPoints(printLayout.CurrentPaperSize.Height / 100.0F, supportedUnits.inch)
            End If

            If Not printLayout.isThermalPrinter And LandScapeHeight - RulerConverter.UnitsToPoints(printLayout.minBottomMargin / 1000.0F, supportedUnits.inch) <= printLayout.LabelStockDefinition.PaperHeight - printLayout.LabelStockDefinition.MarginBottom Then
                maxBottomInRange = componentHeight + LandScapeHeight - RulerConverter.UnitsToPoints(printLayout.minBottomMargin / 1000.0F, supportedUnits.inch) - _
                                printLayout.LabelStockDefinition.verticalSpacing * (printLayout.LabelStockDefinition.RowsPerPage - 1) _
                                    - componentHeight * printLayout.LabelStockDefinition.RowsPerPage - printLayout.LabelStockDefinition.MarginTop
            Else
                maxBottomInRange = componentHeight
            End If
            printLayout = Nothing

            ' The printer counts as usable only if neither the printer name nor the cached name
            ' holds its placeholder text.
            If (Not Me.OwnerLabelComponent.PrintingLayout.PrinterName = "<no default printer>" And Not Me.OwnerLabelComponent.PrintingLayout.cachedPrintSettings_PrinterName = "Default printer is not set.") Then
                printerOK = True
            Else
                printerOK = False
            End If
        Else
            printerOK = False
            minLeftInRange = 0
            minTopInRange = 0

            maxRightInRange = componentWidth
            maxBottomInRange = componentHeight

        End If


    End Sub

#End Region


End Class
