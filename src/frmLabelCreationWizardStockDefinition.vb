''' <summary>
''' Lets the user define a label stock (paper, margins, label size, spacing and rows and columns per
''' page) and draws a scaled preview of the resulting sheet. The constructors take a StockDefn and,
''' optionally, a PrintOptions that supplies the canvas units and printer name. Load fills the
''' controls, either with defaults for a new definition or with the stock's stored point values
''' converted into the current units, then lists the paper types and sets loaded so that the change
''' handlers start to redraw. Most control changes mark the form as edited and call updateExample,
''' which rebuilds the cached bitmap mBackGroundBMP that Paint then reuses. validateData writes the
''' control values back through setDimensions and, when print options are present, asks the printer
''' to accept the paper size; butSave_Click saves the stock only after that succeeds.
''' </summary>
Public Class frmLabelCreationWizardStockDefinition
    Inherits frmLabelCreationWizardTemplate
    ''' <summary>
    ''' The stock definition being edited. validateData writes the entered values into it, and
    ''' updateExample and Load use its calcLabelDimension to size labels.
    ''' </summary>
    Dim mStockValue As StockDefn
    ''' <summary>
    ''' Stays Nothing when the form is built with the first constructor. In that case the preview
    ''' draws numbered placeholder boxes instead of the label design, and no printer paper check is
    ''' made on validation.
    ''' </summary>
    Dim mPrintOptions As PrintOptions

    ''' <summary>
    ''' Every value shown in the boxes is in these units; conversions to and from the stock's stored
    ''' values go through points via RulerConverter.
    ''' </summary>
    Private mUnits As supportedUnits
    ''' <summary>
    ''' Set only around Load's final programmatic check of ckLabelSizeAutomatic, so that its handler
    ''' skips the redraw.
    ''' </summary>
    Private AutoCheckNoUpdate As Boolean
    ''' <summary>
    ''' Two fixed texts in this name mean there is no printer, and the code then uses
    ''' PrintOptions.NoPrinterPaperSizes. An empty name leaves each PrintDocument on its default
    ''' printer.
    ''' </summary>
    Private myPrinterName As String
    ''' <summary>
    ''' False until Load has filled the controls. updateExample and
    ''' cmboPaperType_SelectedIndexChanged return at once before then, so the events raised while
    ''' Load sets values draw nothing.
    ''' </summary>
    Private loaded As Boolean
    ''' <summary>
    ''' Set as the last step of Load. Until then the EditMode setter ignores every write, including
    ''' those made by handlers that Load's own assignments trigger.
    ''' </summary>
    Private CanEditModeBeChanged As Boolean

    ''' <summary>
    ''' Stores the units and shows their name on every units caption. It does not convert values
    ''' already in the boxes, so it is called from the constructor, before Load fills them.
    ''' </summary>
    Protected Sub setUnits(ByVal units As supportedUnits)
        On Error GoTo WriteError
        Dim UnitsName As String = RulerConverter.UnitsName(units)
        Me.mUnits = units
        Me.lblHorizontalSpacingUnits.Text = UnitsName
        Me.lblVerticalSpacingUnits.Text = UnitsName
        Me.lblMarginBottomUnits.Text = UnitsName
        Me.lblMarginLeftUnits.Text = UnitsName
        Me.lblMarginRightUnits.Text = UnitsName
        Me.lblMarginTopUnits.Text = UnitsName
        Me.lblPaperWidthUnits.Text = UnitsName
        Me.lblPaperHeightUnits.Text = UnitsName
        Me.lblLabelHeightUnits.Text = UnitsName
        Me.lblLabelWidthUnits.Text = UnitsName
        Exit Sub
WriteError:
        errorOut("frmLabelCreationWizardStockDefinition:setUnits", False, True, 0, Nothing)

    End Sub

    ''' <summary>
    ''' wizardMode is kept in the base form's member. mPrintOptions stays Nothing with this
    ''' constructor.
    ''' </summary>
    Sub New(ByVal stock As StockDefn, ByVal units As supportedUnits, ByVal wizardMode As Boolean, ByVal printerName As String)
        InitializeComponent()
        mStockValue = stock
        setUnits(units)
        Me.wizardMode = wizardMode
        myPrinterName = printerName
    End Sub

    ''' <summary>
    ''' Takes the stock, the units and the printer from the print options' canvas, then keeps the
    ''' options so that the preview can draw the real label and validateData can check the paper
    ''' with the printer.
    ''' </summary>
    Sub New(ByRef PrintingOptions As PrintOptions, ByVal wizardMode As Boolean)
        MyClass.New(PrintingOptions.LabelStockDefinition, _
                    PrintingOptions.LabelComponent1.DDCanvas1.Units, _
                    wizardMode, _
                    PrintingOptions.PrinterName)
        Me.mPrintOptions = PrintingOptions
    End Sub

#Region "Property section"
    ''' <summary>
    ''' Reading EditMode reports whether the save button is visible. Turning edit mode on while the
    ''' name box is disabled replaces the name with a custom title, so an edited predefined stock
    ''' does not keep its original name.
    ''' </summary>
    Property EditMode() As Boolean
        Get
            EditMode = Me.butSave.Visible 'show save button
        End Get
        Set(ByVal NewValue As Boolean)
            If Me.CanEditModeBeChanged Then ' this is turned on when form was finished loading - if we attempt to change edit mode before this point bad results occure!
                If NewValue = True Then
                    If Me.txLabelName.Enabled = False Then ' if we are turning editing mode on we need to chance the textbox to be regulary
                        Me.txLabelName.Text = "Custom Label Definition"
                    End If
                End If
                Me.butSave.Visible = NewValue
                Me.txLabelName.Enabled = NewValue

            End If
        End Set
    End Property
#End Region

#Region "Thing that show changes and affect pbExampel"

    ''' <summary>
    ''' Remember the last gap highlight, so the parameterless updateExample (used by Paint and after
    ''' saving) redraws the same one.
    ''' </summary>
    Private bShowHGapsLastTime As Boolean
    Private bShowVGapsLastTime As Boolean

    ''' <summary>
    ''' Replaces non-numeric row or column text with 1 before multiplying them. For example, 3
    ''' columns and 10 rows show "Labels / Page = 30". The preview is then redrawn with automatic
    ''' label sizing applied if it is checked.
    ''' </summary>
    Private Sub ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudRowsPerPage.TextChanged, nudColsPerPage.TextChanged, nudRowsPerPage.Enter, nudColsPerPage.Enter 'test the number controls
        On Error GoTo WriteError
        If IsNumeric(Me.nudColsPerPage.Text) = False Then
            Me.nudColsPerPage.Text = "1"
        End If
        If IsNumeric(Me.nudRowsPerPage.Text) = False Then
            Me.nudRowsPerPage.Text = "1"
        End If
        Me.lblLabelsperPage.Text = "Labels / Page = " & CType(Me.nudColsPerPage.Text, Integer) * CType(Me.nudRowsPerPage.Text, Integer)
        Me.EditMode = True
        updateExample(False, False, Me.ckLabelSizeAutomatic.Checked)
        Exit Sub
WriteError:
        errorOut("frmLabelCreationWizardStockDefinition:ValueChanged", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Entering or changing the horizontal spacing redraws with the column gaps highlighted in red.
    ''' Unlike measurementChanged, it does not set EditMode.
    ''' </summary>
    Private Sub nbHorizontalSpacing_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles nbHorizontalSpacing.Enter, nbHorizontalSpacing.ValueChanged
        On Error GoTo WriteError
        updateExample(True, False, ckLabelSizeAutomatic.Checked)
        Exit Sub
WriteError:
        errorOut("frmLabelCreationWizardStockDefinition:nbHorizontalSpacing_Enter", False, True, 0, Nothing)

    End Sub
    ''' <summary>
    ''' Entering or changing the vertical spacing redraws with the row gaps highlighted. Like the
    ''' horizontal handler, it leaves EditMode alone.
    ''' </summary>
    Private Sub nbVerticalSpacing_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles nbVerticalSpacing.Enter, nbVerticalSpacing.ValueChanged
        On Error GoTo WriteError
        updateExample(False, True, ckLabelSizeAutomatic.Checked)
        Exit Sub
WriteError:
        errorOut("frmLabelCreationWizardStockDefinition:nbVerticalSpacing_Enter", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Any paper, margin or label measurement marks the form as edited and redraws without a gap
    ''' highlight, recalculating the label size when automatic sizing is checked.
    ''' </summary>
    Private Sub measurementChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nbTopMargin.Enter, nbPaperHeight.Enter, nbPaperWidth.Enter, nbLeftMargin.Enter, nbLabelHeight.Enter, nbLabelWidth.Enter, nbBottomMargin.Enter, nbRightMargin.Enter, nbLabelHeight.ValueChanged, nbLabelWidth.ValueChanged, nbBottomMargin.ValueChanged, nbRightMargin.ValueChanged, nbTopMargin.ValueChanged, nbPaperWidth.ValueChanged, nbPaperHeight.ValueChanged, nbLeftMargin.ValueChanged
        On Error GoTo WriteError
        Me.EditMode = True
        Me.updateExample(False, False, Me.ckLabelSizeAutomatic.Checked)
        Exit Sub
WriteError:
        errorOut("frmLabelCreationWizardStockDefinition:measurementChanged", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' When custom paper is on, the paper list is locked and width and height can be typed. When it
    ''' is turned off, the size of the selected paper name is copied from the printer's paper list
    ''' into the boxes.
    ''' </summary>
    Private Sub ckCustom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo WriteError
        Me.cmboPaperType.Enabled = Not Me.ckCustom.Checked
        Me.nbPaperWidth.Enabled = Me.ckCustom.Checked
        Me.nbPaperHeight.Enabled = Me.ckCustom.Checked
        If Me.ckCustom.Checked = False Then
            'synch the values with the selected paper size
            Dim prtdoc As New System.Drawing.Printing.PrintDocument
            Dim pSize As Drawing.Printing.PaperSize
            Dim psCol As System.Drawing.Printing.PrinterSettings.PaperSizeCollection
            ' These two texts are the no-printer markers, which switch the lookup to the fixed
            ' list in PrintOptions.NoPrinterPaperSizes.
            If Me.myPrinterName = "<no default printer>" Or Me.myPrinterName = "Default printer is not set." Then
                psCol = PrintOptions.NoPrinterPaperSizes
            Else
                ' An empty printer name leaves the PrintDocument on its default printer.
                If myPrinterName <> "" Then prtdoc.PrinterSettings.PrinterName = myPrinterName
                psCol = prtdoc.PrinterSettings.PaperSizes
            End If

            For Each pSize In psCol
                If pSize.PaperName = Me.cmboPaperType.GetItemText(Me.cmboPaperType.SelectedItem) Then

                    ' PaperSize reports width and height in hundredths of an inch, so dividing by
                    ' 100 gives inches, and these are converted through points into the form's
                    ' units. For example, a width of 850 gives 8.5 inches, which shows as 8.5 when
                    ' the form is in inches.
                    Me.nbPaperWidth.Text = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints((pSize.Width / 100), supportedUnits.inch), Me.mUnits)
                    Me.nbPaperHeight.Text = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints((pSize.Height / 100), supportedUnits.inch), Me.mUnits)
                    Exit For
                End If
            Next
            ' If no paper name matches, the boxes keep their previous values.
            prtdoc.Dispose()
        End If

        Me.EditMode = True

        Exit Sub
WriteError:
        errorOut("frmLabelCreationWizardStockDefinition:ckCustom_CheckedChanged", False, True, 0, Nothing)

    End Sub

    ''' <summary>
    ''' With automatic sizing, the label width and height boxes are locked because updateExample
    ''' fills them from calcLabelDimension.
    ''' </summary>
    Private Sub ckLabelSizeAutomatic_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckLabelSizeAutomatic.CheckedChanged
        On Error GoTo WriteError

        Me.nbLabelHeight.Enabled = Not Me.ckLabelSizeAutomatic.Checked
        Me.nbLabelWidth.Enabled = Not Me.ckLabelSizeAutomatic.Checked
        Me.EditMode = True
        ' Skipped only during Load's final forced check, which happens after Load has already
        ' drawn the preview.
        If AutoCheckNoUpdate = False Then
            updateExample(False, False, Me.ckLabelSizeAutomatic.Checked)
        End If
        Exit Sub
WriteError:

        errorOut("frmLabelCreationWizardStockDefinition:ckLabelSizeAutomatic_CheckedChanged", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Copies the selected paper's size into the paper boxes. It does nothing before loaded is set,
    ''' and in custom mode it only marks the form as edited, leaving the typed size alone.
    ''' </summary>
    Private Sub cmboPaperType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmboPaperType.SelectedIndexChanged
        On Error GoTo WriteError
        If loaded = False Then Exit Sub
        Dim boxWidth, boxHeight As Single
        Me.EditMode = True
        If Me.ckCustom.Checked = True Then Exit Sub
        ' When the selected name is the stock's own paper and its size is known, the stored size
        ' is used rather than whatever the printer reports for that name.
        If mStockValue.PaperName = Me.cmboPaperType.GetItemText(Me.cmboPaperType.SelectedItem) = True And mStockValue.PaperSize Is Nothing = False Then
            'paper name is the same and the paper size is known - this will happen in all cases except
            'when the user is creating  new form Not reading data from file
            boxWidth = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints((mStockValue.PaperSize.Width / 100), supportedUnits.inch), Me.mUnits)
            boxHeight = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints((mStockValue.PaperSize.Height / 100), supportedUnits.inch), Me.mUnits)
        Else
            Dim pSize As Drawing.Printing.PaperSize
            Dim psCol As System.Drawing.Printing.PrinterSettings.PaperSizeCollection = Nothing
            Dim prtdoc As System.Drawing.Printing.PrintDocument
            ' The paper list comes from the print options' cached sizes if there are any;
            ' otherwise a PrintDocument is made for the named printer, or for the default printer
            ' when the name is empty.
            If mPrintOptions Is Nothing = False Then
                If mPrintOptions.GetPrinterPaperSizes Is Nothing = False Then
                    psCol = mPrintOptions.GetPrinterPaperSizes
                Else
                    If myPrinterName <> "" Then
                        prtdoc = New System.Drawing.Printing.PrintDocument
                        prtdoc.PrinterSettings.PrinterName = myPrinterName
                    Else
                        prtdoc = New System.Drawing.Printing.PrintDocument
                    End If
                End If
            Else
                If myPrinterName <> "" Then
                    prtdoc = New System.Drawing.Printing.PrintDocument
                    prtdoc.PrinterSettings.PrinterName = myPrinterName
                Else
                    prtdoc = New System.Drawing.Printing.PrintDocument
                End If
            End If

            ' psCol is still Nothing only when a PrintDocument was created above, so the
            ' PrintDocument is read and disposed only on this path.
            If psCol Is Nothing = True Then
                If myPrinterName = "<no default printer>" Or myPrinterName = "Default printer is not set." Then
                    psCol = PrintOptions.NoPrinterPaperSizes
                Else
                    psCol = prtdoc.PrinterSettings.PaperSizes
                End If
                prtdoc.Dispose()

            End If

            ' If no listed paper matches, boxWidth and boxHeight stay at 0 and 0 is written into
            ' the boxes. updateExample then resets any size of 0 or less to 1.
            For Each pSize In psCol
                If pSize.PaperName = Me.cmboPaperType.GetItemText(Me.cmboPaperType.SelectedItem) Then
                    'need to make sure the paper has this value
                    boxWidth = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints((pSize.Width / 100), supportedUnits.inch), Me.mUnits)
                    boxHeight = RulerConverter.PointsToUnits(RulerConverter.UnitsToPoints((pSize.Height / 100), supportedUnits.inch), Me.mUnits)
                    Exit For
                End If
            Next
        End If
        ' The paper boxes are enabled only while their text is written and are left disabled,
        ' because a listed paper's size is not edited by hand.
        Me.nbPaperWidth.Enabled = True
        Me.nbPaperHeight.Enabled = True
        Me.nbPaperWidth.Text = boxWidth
        Me.nbPaperHeight.Text = boxHeight
        Me.nbPaperWidth.Enabled = False
        Me.nbPaperHeight.Enabled = False

        Exit Sub
WriteError:

        errorOut("frmLabelCreationWizardStockDefinition:cmboPaperType_SelectedIndexChanged", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Draws the cached bitmap. On the first paint there is none yet, so the preview is built with
    ''' the last gap flags.
    ''' </summary>
    Private Sub pbExample_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbExample.Paint
        On Error GoTo WriteError
        If mBackGroundBMP Is Nothing Then
            updateExample()
        Else
            e.Graphics.DrawImage(mBackGroundBMP, 0, 0)
        End If
        Exit Sub
WriteError:

        errorOut("frmLabelCreationWizardStockDefinition:pbExample_Paint", False, True, 0, Nothing)
    End Sub
    Dim mBackGroundBMP As Bitmap
    ''' <summary>
    ''' Repeats the last gap highlight and passes False for NoIgnoreCalAuto, so the label size boxes
    ''' are drawn as they stand and not overwritten.
    ''' </summary>
    Public Sub updateExample()
        updateExample(bShowHGapsLastTime, bShowVGapsLastTime, False)
    End Sub
    ''' <summary>
    ''' With On Error Resume Next, a value that fails to convert skips only that statement and the
    ''' drawing continues. The method cleans up the counts and paper size, works out the
    ''' pixels-per-point scale, decides the label size, draws the sheet into mBackGroundBMP and then
    ''' copies it to the picture box.
    ''' </summary>
    Public Sub updateExample(ByVal showHGaps As Boolean, ByVal showVGaps As Boolean, ByVal NoIgnoreCalAuto As Boolean)
        On Error Resume Next
        If loaded = False Then Exit Sub
        bShowHGapsLastTime = showHGaps
        bShowVGapsLastTime = showVGaps
        ' Zero or non-numeric row and column counts become 1, so that the drawing loops run at
        ' least once.
        If IsNumeric(Me.nudColsPerPage.Text) = False Or Me.nudColsPerPage.Text = "0" Then
            Me.nudColsPerPage.Text = "1"
        End If
        If IsNumeric(Me.nudRowsPerPage.Text) = False Or Me.nudRowsPerPage.Text = "0" Then
            Me.nudRowsPerPage.Text = "1"
        End If
        ' A paper size of zero or less becomes 1, which keeps the scale divisions below from
        ' dividing by zero.
        If CType(Me.nbPaperWidth.Text, Single) <= 0 Then Me.nbPaperWidth.Text = "1"
        If CType(Me.nbPaperHeight.Text, Single) <= 0 Then Me.nbPaperHeight.Text = "1"


        ' Preview pixels per point on each axis. For example, a 200-pixel-wide preview of a paper
        ' 600 points wide gives 1/3 pixel per point.
        Dim scaleX As Single = pbExample.Width / RulerConverter.UnitsToPoints(CType(Me.nbPaperWidth.Text, Single), Me.mUnits)
        Dim scaleY As Single = pbExample.Height / RulerConverter.UnitsToPoints(CType(Me.nbPaperHeight.Text, Single), Me.mUnits)

        If Me.nudRowsPerPage.Text = "" Or IsNumeric(Me.nudRowsPerPage.Text) = False Then
            Me.nudRowsPerPage.Text = "1"
        Else
            ' Only the first three characters are read, and any count above 100 is capped at 100.
            If CType(Strings.Left(Me.nudRowsPerPage.Text, 3), Integer) > 100 Then
                Me.nudRowsPerPage.Text = "100"
            End If
        End If
        If Me.nudColsPerPage.Text = "" Or IsNumeric(Me.nudColsPerPage.Text) = False Then
            Me.nudColsPerPage.Text = "1"
        Else
            If CType(Strings.Left(Me.nudColsPerPage.Text, 3), Integer) > 100 Then
                Me.nudColsPerPage.Text = "100"
            End If
        End If
        ' Each measurement is multiplied by the scale and converted to points, giving a length in
        ' the same pixel space as pbExample's width and height.
        Dim LeftMargin As Single = RulerConverter.UnitsToPoints(CType(Me.nbLeftMargin.Text, Single) * scaleX, Me.mUnits)
        Dim TopMargin As Single = RulerConverter.UnitsToPoints(CType(Me.nbTopMargin.Text, Single) * scaleY, Me.mUnits)
        Dim BottomMargin As Single = RulerConverter.UnitsToPoints(CType(Me.nbBottomMargin.Text, Single) * scaleY, Me.mUnits)
        Dim RightMargin As Single = RulerConverter.UnitsToPoints(CType(Me.nbRightMargin.Text, Single) * scaleX, Me.mUnits)

        Dim LabelHGap As Single = RulerConverter.UnitsToPoints(CType(Me.nbHorizontalSpacing.Text, Single) * scaleX, Me.mUnits)
        Dim LabelVGap As Single = RulerConverter.UnitsToPoints(CType(Me.nbVerticalSpacing.Text, Single) * scaleY, Me.mUnits)
        Dim calcWidth, calcHeight As Single 'real label value
        Dim LabelHeight, LabelWidth As Single ' value in pixals
        ' For a predefined stock (name box disabled) without automatic sizing, the right and
        ' bottom margins are passed as 0, so the calculated fit depends only on the left and top
        ' margins. Otherwise all four margins are passed.
        If txLabelName.Enabled = False And Me.ckLabelSizeAutomatic.Checked = False Then
            calcWidth = Me.mStockValue.calcLabelDimension(CType(Me.nudColsPerPage.Text, Integer), CType(Me.nbHorizontalSpacing.Text, Decimal), CType(Me.nbLeftMargin.Text, Decimal), 0, CType(Me.nbPaperWidth.Text, Decimal))
            calcHeight = Me.mStockValue.calcLabelDimension(CType(Me.nudRowsPerPage.Text, Integer), CType(Me.nbVerticalSpacing.Text, Decimal), CType(Me.nbTopMargin.Text, Decimal), 0, CType(Me.nbPaperHeight.Text, Decimal))
        Else
            calcWidth = Me.mStockValue.calcLabelDimension(CType(Me.nudColsPerPage.Text, Integer), CType(Me.nbHorizontalSpacing.Text, Decimal), CType(Me.nbLeftMargin.Text, Decimal), CType(Me.nbRightMargin.Text, Decimal), CType(Me.nbPaperWidth.Text, Decimal))
            calcHeight = Me.mStockValue.calcLabelDimension(CType(Me.nudRowsPerPage.Text, Integer), CType(Me.nbVerticalSpacing.Text, Decimal), CType(Me.nbTopMargin.Text, Decimal), CType(Me.nbBottomMargin.Text, Decimal), CType(Me.nbPaperHeight.Text, Decimal))
        End If
        Dim labelTooLarge As Boolean
        ' With automatic sizing requested, the calculated size is written into the label boxes and
        ' drawn. Otherwise the typed size is drawn, and labelTooLarge is set when it exceeds the
        ' calculated fit.
        If Me.ckLabelSizeAutomatic.Checked = True And NoIgnoreCalAuto = True Then
            Me.nbLabelWidth.Enabled = True
            Me.nbLabelHeight.Enabled = True
            Me.nbLabelWidth.Text = calcWidth
            Me.nbLabelHeight.Text = calcHeight
            Me.nbLabelWidth.Enabled = False
            Me.nbLabelHeight.Enabled = False
            LabelWidth = RulerConverter.UnitsToPoints(calcWidth * scaleX, Me.mUnits)
            LabelHeight = RulerConverter.UnitsToPoints(calcHeight * scaleY, Me.mUnits)
        Else
            LabelWidth = RulerConverter.UnitsToPoints(CType(Me.nbLabelWidth.Text, Single) * scaleX, Me.mUnits)
            ' For example, a calculated fit of 2.5 against a typed width of 2.625 sets
            ' labelTooLarge. The labels are then drawn unclipped, with a red cross over the
            ' preview.
            If calcWidth < CType(Me.nbLabelWidth.Text, Single) Then
                labelTooLarge = True 'the label width is to large for this location
            End If
            LabelHeight = RulerConverter.UnitsToPoints(CType(Me.nbLabelHeight.Text, Single) * scaleY, Me.mUnits)
            If calcHeight < CType(Me.nbLabelHeight.Text, Single) Then
                labelTooLarge = True 'the label height is to large for this location
            End If
        End If
        Dim yPos As Single = TopMargin
        'move down and over

        If mBackGroundBMP Is Nothing Then
            ' The cached bitmap is made at pbExample's size. Later calls replace it whenever its
            ' size differs from the form's Width and Height.
            Dim gfx As Graphics = Me.pbExample.CreateGraphics()
            Me.mBackGroundBMP = New Bitmap(Me.pbExample.Width, Me.pbExample.Height, gfx)
            gfx.Dispose()
        Else
            If mBackGroundBMP.Width <> Me.Width Or _
            mBackGroundBMP.Height <> Me.Height Then
                If mBackGroundBMP Is Nothing = False Then
                    mBackGroundBMP.Dispose()
                End If
                Dim gfx As Graphics = Me.pbExample.CreateGraphics()
                Me.mBackGroundBMP = New Bitmap(Me.pbExample.Width, Me.pbExample.Height, gfx)
                gfx.Dispose()
            End If
        End If

        ' The path holds the whole area and the print area. Filling it with GraphicsPath's default
        ' alternate fill mode paints only the ring between them, so the margins show gray and the
        ' print area stays white.
        Dim bGrafx As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Me.mBackGroundBMP)
        bGrafx.Clear(Drawing.Color.White)
        Dim bgRegion As Drawing.Drawing2D.GraphicsPath = New Drawing2D.GraphicsPath()
        bgRegion.AddRectangle(New RectangleF(0, 0, Me.Width, Me.Height))

        Dim printAreaWidth As Single = Me.pbExample.Width - RightMargin - LeftMargin
        Dim printAreaHeight As Single = Me.pbExample.Height - BottomMargin - TopMargin
        ' If the margins leave no room (a negative print area), the inner rectangle becomes the
        ' full preview size offset by the margins, and the whole preview is treated as the print
        ' area.
        If LeftMargin >= 0 And TopMargin >= 0 And printAreaWidth >= 0 And printAreaHeight >= 0 Then
            bgRegion.AddRectangle(New RectangleF(LeftMargin, TopMargin, printAreaWidth, printAreaHeight))
        Else
            bgRegion.AddRectangle(New RectangleF(LeftMargin, TopMargin, Me.pbExample.Width, Me.pbExample.Height))
            printAreaWidth = Me.pbExample.Width
            printAreaHeight = Me.pbExample.Height
        End If
        bGrafx.FillPath(Brushes.Gainsboro, bgRegion)
        bgRegion.Dispose()
        Dim textFont As New Font("Arial", 6)
        Dim textFormat As New StringFormat(Drawing.StringFormatFlags.FitBlackBox)
        Dim xPos As Single
        Dim ThisLabelHeight As Single
        ' The loop bounds are the text of the row and column boxes, which were already checked as
        ' numeric and capped at 100 above.
        For cy As Integer = 1 To nudRowsPerPage.Text
            xPos = LeftMargin 'reset x position to the left margin
            For cx As Integer = 1 To nudColsPerPage.Text
                ' li keeps its value across iterations, so the placeholder labels are numbered 1,
                ' 2, 3 and onward, row by row across the whole sheet.
                Dim li As Integer = li + 1
                Dim ThisLabelWidth As Single
                ' A label that would cross the print area's right or bottom edge is cut to fit,
                ' unless the label is flagged too large. For example, with the print area ending
                ' at 190 px, xPos at 150 and a label width of 50, the drawn width is 40.
                If printAreaWidth + LeftMargin < xPos + LabelWidth And labelTooLarge = False Then
                    ThisLabelWidth = printAreaWidth + LeftMargin - xPos
                Else
                    ThisLabelWidth = LabelWidth
                End If
                If printAreaHeight + TopMargin < yPos + LabelHeight And labelTooLarge = False Then
                    ThisLabelHeight = printAreaHeight + TopMargin - yPos
                Else
                    ThisLabelHeight = LabelHeight
                End If

                ' With print options present, the real label design is drawn into each cell by the
                ' canvas and outlined in gray. Without them, a gray numbered placeholder is drawn
                ' instead.
                If mPrintOptions Is Nothing = False Then
                    'draw the picture
                    mPrintOptions.LabelComponent1.DDCanvas1.drawLabel(bGrafx, xPos, yPos, ThisLabelWidth, ThisLabelHeight)
                    bGrafx.DrawRectangle(Pens.Gray, xPos, yPos, ThisLabelWidth, ThisLabelHeight)
                Else
                    bGrafx.FillRectangle(Brushes.LightGray, xPos, yPos, ThisLabelWidth, ThisLabelHeight)
                    bGrafx.DrawString("Label " & li, textFont, Brushes.Black, New RectangleF(xPos, yPos, ThisLabelWidth, ThisLabelHeight), textFormat)
                    bGrafx.DrawRectangle(Pens.Black, xPos, yPos, ThisLabelWidth, ThisLabelHeight)
                End If
                xPos = xPos + ThisLabelWidth + LabelHGap
            Next
            ' The next row starts below the height of the last label drawn in this row plus the
            ' vertical gap.
            yPos = yPos + ThisLabelHeight + LabelVGap
        Next
        textFont.Dispose()
        textFormat.Dispose()
        ' The red cross spans the whole preview whenever any typed label dimension exceeds the
        ' calculated fit.
        If labelTooLarge = True Then
            'this is just to show if something is wrong - remove if Not needed
            bGrafx.DrawLine(Pens.Red, 0, 0, Me.pbExample.Width, Me.pbExample.Height)
            bGrafx.DrawLine(Pens.Red, 0, Me.pbExample.Height, Me.pbExample.Width, 0)
        End If
        ' One line per gap between columns (columns minus 1) is drawn through the gap's centre,
        ' with a pen as wide as the gap. If both flags are set, only the horizontal gaps are
        ' shown.
        If showHGaps = True Then
            'show the horizontal gaps
            xPos = LabelWidth + LeftMargin + (LabelHGap / 2)
            Dim hGapPen As New Drawing.Pen(Drawing.Color.Red, LabelHGap)
            For cx As Integer = 2 To CType(Me.nudColsPerPage.Text, Integer)
                bGrafx.DrawLine(hGapPen, xPos, 0, xPos, Me.pbExample.Height)
                xPos = xPos + LabelWidth + LabelHGap
            Next
            hGapPen.Dispose()
        ElseIf showVGaps = True Then
            'show the Vertical gaps
            yPos = LabelHeight + TopMargin + (LabelVGap / 2)
            Dim vGapPen As New Drawing.Pen(Drawing.Color.Red, LabelVGap)
            For cy As Integer = 2 To CType(Me.nudRowsPerPage.Text, Integer)
                bGrafx.DrawLine(vGapPen, 0, yPos, Me.pbExample.Width, yPos)
                yPos = yPos + LabelHeight + LabelVGap
            Next
            vGapPen.Dispose()
        End If
        ' Copies the finished bitmap straight to the screen. Paint uses the same bitmap for later
        ' repaints.
        Dim g As Graphics = Me.pbExample.CreateGraphics()

        g.DrawImage(Me.mBackGroundBMP, 0, 0)
        g.Dispose()
        bGrafx.Dispose()
    End Sub
#End Region
#Region "Process and save data"
    ''' <summary>
    ''' Fails when the name box is editable but empty. It then builds the paper name, stores every
    ''' dimension through setDimensions and, with print options present, requires the printer to
    ''' accept the paper size before setting the product and label names.
    ''' </summary>
    Public Overrides Function validateData() As Boolean
        On Error GoTo WriteError
        If Me.txLabelName.Text = "" And Me.txLabelName.Enabled = True Then
            MsgBox("Please first provide a label name for this definition")
            Return False
        ElseIf Me.txLabelName.Text = "" Then
            Me.mStockValue.ProductName = "Custom"
        End If

        Dim Papername As String
        Dim bResult As Boolean
        If ckCustom.Checked = True Then
            Dim prefix As String
            ' The prefix is the first five characters of the file name before its first dot, or
            ' "Label" when there is no file name. For example, "mystock.lbl" gives "mysto".
            If Me.mStockValue.shortFileName = "" Then
                prefix = "Label"
            Else
                prefix = Strings.Left(Split(Me.mStockValue.shortFileName, ".")(0), 5)
            End If
            ' The size text is the whole part, the current culture's decimal separator and two
            ' digits padded from the fraction. For example, int 8 and fraction 5 give "8.50" in a
            ' culture that uses a point, producing a name such as "mysto (8.50 x 11.00 <units
            ' name>)".
            Dim paperW As String = Me.nbPaperWidth.Value.int & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & Strings.Left(Me.nbPaperWidth.Value.fraction & "00", 2)
            Dim paperH As String = Me.nbPaperHeight.Value.int & System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator & Strings.Left(Me.nbPaperHeight.Value.fraction & "00", 2)

            Papername = prefix & " (" & paperW & " x " & paperH & " " & RulerConverter.UnitsName(Me.mUnits) & ")"
        Else
            Papername = Me.cmboPaperType.GetItemText(Me.cmboPaperType.SelectedItem)
        End If

        ' The last argument is True when the name box is disabled, meaning a predefined stock is
        ' being edited. A False result from setDimensions ends validation here.
        bResult = Me.mStockValue.setDimensions(CType(Me.nudColsPerPage.Text, Integer), CType(Me.nudRowsPerPage.Text, Integer), _
                         tSng(Me.nbLabelWidth.Text), tSng(Me.nbLabelHeight.Text), _
                         tSng(Me.nbLeftMargin.Text), tSng(Me.nbTopMargin.Text), _
                         tSng(Me.nbRightMargin.Text), tSng(Me.nbBottomMargin.Text), _
                         tSng(Me.nbVerticalSpacing.Text), tSng(Me.nbHorizontalSpacing.Text), _
                         tSng(Me.nbPaperWidth.Text), tSng(Me.nbPaperHeight.Text), _
                         Papername, _
                         Me.mUnits, _
                         Not Me.txLabelName.Enabled)

        If bResult = False Then Return bResult
        If Me.mPrintOptions Is Nothing = False Then
            ' If the printer rejects the stock's paper size, validation stops before the product
            ' and label names are set.
            If Me.mPrintOptions.attemptToSetPageSizeForCurrentPrinter(Me.mStockValue.PaperSize) = True Then
                bResult = True
            Else
                Return False 'paper size is not supported - give up on this definition
            End If
        End If
        ' A user-named definition is always filed under the product "Custom".
        If Me.txLabelName.Enabled = True Then
            Me.mStockValue.ProductName = "Custom"
        End If
        Me.mStockValue.LabelName = Me.txLabelName.Text



        Me.EditMode = True

        ' The canvas settings are revalidated so that the label picture reflects the new stock
        ' dimensions.
        If Me.mPrintOptions Is Nothing = False And bResult = True Then
            'update the label picture
            Me.mPrintOptions.LabelComponent1.DDCanvas1.validateSettings(False)
        End If

        Return bResult
WriteError:
        ' On a runtime error the result returned is whatever bResult held: False if the error came
        ' before setDimensions returned.
        errorOut("frmLabelCreationWizardStockDefinition:validateData", False, True, 0, Nothing)
        Return bResult
    End Function

    ''' <summary>
    ''' Converts only the first seven characters, so long text is cut before conversion. For
    ''' example, "2.6666666" becomes 2.66666. Non-numeric text raises an error, which the caller's
    ''' error handler catches.
    ''' </summary>
    Private Function tSng(ByVal num As String) As Single
        tSng = CType(Strings.Left(num, 7), Single)
        Exit Function
    End Function
    ''' <summary>
    ''' The stock is saved only when validation passes. The preview is refreshed either way.
    ''' </summary>
    Private Sub butSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSave.Click
        On Error GoTo WriteError
        If validateData() = True Then
            Me.mStockValue.save(False)
        End If
        Me.pbExample.Refresh()
        updateExample()
        Exit Sub
WriteError:
        errorOut("frmLabelCreationWizardStockDefinition:butSave_Click", False, True, 0, Nothing)
    End Sub
#End Region
#Region "find default values and assign them"

    ''' <summary>
    ''' Wizard mode: no name and nothing on menu yet
    ''' normal mode - yes name and update button
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub frmLabelCreationWizardStockDefinition_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        On Error GoTo WriteError

        ' A new definition in wizard mode starts with no gaps. Default margins and label sizes are
        ' set only when the stock has no file behind it.
        If wizardMode = True And Me.mStockValue.LabelName = "" Then
            'new label definition
            Me.nbHorizontalSpacing.Text = "0"
            Me.nbVerticalSpacing.Text = "0"
            If Me.mStockValue.filename = "" Then
                If Me.mPrintOptions Is Nothing = False Then
                    ' Thermal printers get zero margins. Other printers get half an inch (36
                    ' points) on each side, converted into the form's units.
                    If Me.mPrintOptions.isThermalPrinter = True Then
                        'set magins to null by default if  the printer type is thermal
                        Me.nbRightMargin.Text = "0"
                        Me.nbLeftMargin.Text = "0"
                        Me.nbTopMargin.Text = "0"
                        Me.nbBottomMargin.Text = "0"
                    Else
                        'set magins to 1/2 by default if we are making a new form
                        Me.nbRightMargin.Text = RulerConverter.PointsToUnits(0.5 * 72, Me.mUnits)
                        Me.nbLeftMargin.Text = RulerConverter.PointsToUnits(0.5 * 72, Me.mUnits)
                        Me.nbTopMargin.Text = RulerConverter.PointsToUnits(0.5 * 72, Me.mUnits)
                        Me.nbBottomMargin.Text = RulerConverter.PointsToUnits(0.5 * 72, Me.mUnits)
                    End If
                Else
                    Me.nbRightMargin.Text = "0"
                    Me.nbLeftMargin.Text = "0"
                    Me.nbTopMargin.Text = "0"
                    Me.nbBottomMargin.Text = "0"
                End If
                ' The label size is calculated from whatever the paper boxes hold at this point,
                ' because the paper list is filled and the paper size copied only further down.
                Me.nbLabelWidth.Text = Me.mStockValue.calcLabelDimension(CType(Me.nudColsPerPage.Text, Integer), CType(Me.nbHorizontalSpacing.Text, Decimal), CType(Me.nbLeftMargin.Text, Decimal), CType(Me.nbRightMargin.Text, Decimal), CType(Me.nbPaperWidth.Text, Decimal))
                Me.nbLabelHeight.Text = Me.mStockValue.calcLabelDimension(CType(Me.nudRowsPerPage.Text, Integer), CType(Me.nbVerticalSpacing.Text, Decimal), CType(Me.nbTopMargin.Text, Decimal), CType(Me.nbBottomMargin.Text, Decimal), CType(Me.nbPaperHeight.Text, Decimal))
            End If

            Me.ckLabelSizeAutomatic.Checked = True
            Me.txLabelName.Text = "New Custom Label Definition"
            Me.txLabelName.Enabled = True
        Else
#If DEMOVERSION = 0 Then
                ' In builds where DEMOVERSION is 0, the name box is enabled according to EditMode,
                ' meaning whether the save button is visible at this moment.
                Me.txLabelName.Enabled = EditMode
#End If
            Me.txLabelName.Text = Me.mStockValue.LabelName
            Me.butSave.Visible = False
            Me.ckLabelSizeAutomatic.Checked = False
            ' The stored margins, sizes and spacings are in points and are converted into the
            ' form's units for display.
            Me.nbRightMargin.Text = RulerConverter.PointsToUnits(Me.mStockValue.MarginRight, Me.mUnits)
            Me.nbLeftMargin.Text = RulerConverter.PointsToUnits(Me.mStockValue.MarginLeft, Me.mUnits)
            Me.nbTopMargin.Text = RulerConverter.PointsToUnits(Me.mStockValue.MarginTop, Me.mUnits)
            Me.nbBottomMargin.Text = RulerConverter.PointsToUnits(Me.mStockValue.MarginBottom, Me.mUnits)
            Me.nbLabelWidth.Text = RulerConverter.PointsToUnits(Me.mStockValue.LabelWidth, Me.mUnits)
            Me.nbLabelHeight.Text = RulerConverter.PointsToUnits(Me.mStockValue.LabelHeight, Me.mUnits)


            Me.nbHorizontalSpacing.Text = RulerConverter.PointsToUnits(Me.mStockValue.horizontalSpacing, Me.mUnits)
            Me.nbVerticalSpacing.Text = RulerConverter.PointsToUnits(Me.mStockValue.verticalSpacing, Me.mUnits)
            Me.nudRowsPerPage.Text = CStr(Me.mStockValue.RowsPerPage)
            Me.nudColsPerPage.Text = CStr(Me.mStockValue.ColsPerPage)
            ' A stored label width of 0 switches on automatic sizing.
            If Me.nbLabelWidth.Text = "0" Then
                Me.ckLabelSizeAutomatic.Checked = True
            End If
        End If
        ' An editable name always comes with a visible save button.
        If Me.txLabelName.Enabled = True Then
            Me.butSave.Visible = True
        End If

        ' The paper list is filled while loaded is still False, so the selection change it raises
        ' is ignored. The paper size is then copied explicitly once loaded is set.
        populatePaperTypes()
        Me.butPickAPredefinedLabel.Visible = Not wizardMode

        ' In wizard mode the name box widens to take the space of the hidden predefined-label
        ' button.
        If wizardMode = True Then Me.txLabelName.Width = Me.butPickAPredefinedLabel.Width + Me.butPickAPredefinedLabel.Left - Me.txLabelName.Left
        loaded = True
        cmboPaperType_SelectedIndexChanged(Nothing, Nothing)

        Me.pbExample.Visible = True
        Me.fixAlignmentOfControls()
        Me.Visible = True
        Me.Refresh()
        Me.pbExample.Refresh()
        ' The preview is drawn once with the loaded values. Automatic sizing is then forced on
        ' without a redraw, and edit mode is unlocked last, so that none of Load's own changes
        ' counted as edits.
        updateExample(False, False, Me.ckLabelSizeAutomatic.Checked)
        AutoCheckNoUpdate = True
        Me.ckLabelSizeAutomatic.Checked = True
        AutoCheckNoUpdate = False
        Me.CanEditModeBeChanged = True
        Exit Sub
WriteError:

        errorOut("frmLabelCreationWizardStockDefinition:frmWizardLabelStockDefinition_Load", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Lists the printer's paper names and selects one: the stock's paper if it is listed,
    ''' otherwise the printer's default paper, otherwise the first entry. A stock paper name that is
    ''' not listed selects the first entry, even when the default is listed.
    ''' </summary>
    Private Sub populatePaperTypes()
        On Error GoTo WriteError
        Me.cmboPaperType.Items.Clear()
        Dim dPaperName As String = ""
        Dim prtdoc As New System.Drawing.Printing.PrintDocument
        Dim indexCount As Integer = 0
        Dim placeOfLastPaperName As Integer = -1
        Dim pSize As Drawing.Printing.PaperSize
        Dim psCol As System.Drawing.Printing.PrinterSettings.PaperSizeCollection
        Dim defualtIndex As Integer = -1

        ' The default paper name comes from the no-printer list, from the print options' cached
        ' default, or from the named printer's default page settings. With an empty printer name
        ' and no cached default, it stays empty.
        If Me.myPrinterName = "<no default printer>" Or Me.myPrinterName = "Default printer is not set." Then
            'this seems like a good palace to put the default printers paper type
            dPaperName = PrintOptions.NoPrinterPaperSizes(0).PaperName

        Else
            If mPrintOptions Is Nothing = False Then
                If mPrintOptions.GetDefaultPaperSizes Is Nothing = False Then
                    dPaperName = mPrintOptions.GetDefaultPaperSizes.PaperName
                Else
                    If myPrinterName <> "" Then
                        prtdoc.PrinterSettings.PrinterName = myPrinterName
                        dPaperName = prtdoc.PrinterSettings.DefaultPageSettings.PaperSize.PaperName
                    End If
                End If

            Else
                If myPrinterName <> "" Then
                    prtdoc.PrinterSettings.PrinterName = myPrinterName
                    dPaperName = prtdoc.PrinterSettings.DefaultPageSettings.PaperSize.PaperName
                End If
            End If
        End If


        ' The names are listed from the same sources in the same order as the default paper name
        ' above.
        If Me.myPrinterName = "<no default printer>" Or Me.myPrinterName = "Default printer is not set." Then
            psCol = PrintOptions.NoPrinterPaperSizes
        Else
            If mPrintOptions Is Nothing = True Then
                psCol = prtdoc.PrinterSettings.PaperSizes 'errors here for thermal printers
            Else
                If mPrintOptions.GetPrinterPaperSizes Is Nothing = True Then
                    psCol = prtdoc.PrinterSettings.PaperSizes
                Else
                    psCol = mPrintOptions.GetPrinterPaperSizes
                End If
            End If

        End If
        If psCol Is Nothing = False Then
            For Each pSize In psCol
                Me.cmboPaperType.Items.Add(pSize.PaperName)
                ' When a name matches the stock's paper, its index is recorded only as the stock's
                ' position, not as the default's.
                If mStockValue.PaperName = pSize.PaperName Then
                    placeOfLastPaperName = indexCount
                Else
                    If dPaperName = pSize.PaperName Then
                        defualtIndex = indexCount
                    End If
                End If
                indexCount = indexCount + 1
            Next
        End If

        ' For example, with the list A, B, C, a stock paper of "B" selects index 1, while a stock
        ' with no paper name and a printer default of "C" selects index 2.
        If Me.cmboPaperType.Items.Count > 0 Then
            If placeOfLastPaperName = -1 And mStockValue.PaperName <> "" Then
                Me.cmboPaperType.SelectedIndex = 0
            Else
                If placeOfLastPaperName = -1 And defualtIndex = -1 Then
                    Me.cmboPaperType.SelectedIndex = 0
                Else
                    If Me.cmboPaperType.Items.Count >= 1 Then
                        If placeOfLastPaperName <> -1 Then
                            Me.cmboPaperType.SelectedIndex = placeOfLastPaperName
                        Else
                            Me.cmboPaperType.SelectedIndex = defualtIndex
                        End If
                    End If
                End If
            End If
        End If
        prtdoc.Dispose()

        Exit Sub
WriteError:

        errorOut("frmLabelCreationWizardStockDefinition:populatePaperTypes", False, True, 0, Nothing)
    End Sub
#End Region

    Private Sub butPickAPredefinedLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butPickAPredefinedLabel.Click
        If wizardMode = True Then
            MsgBox("This should not be seen is wizard mode")
            Exit Sub
        End If
        ' Not reachable in wizard mode. The form hides, hands over to the stock chooser, and ends
        ' its dialog with Cancel when the chooser returns; the caller disposes it. (Disposed here,
        ' under Mono it never raised the closing that enables the windows its dialog disabled.)
        Me.Hide()
        Me.mPrintOptions.LabelStockDefinition.choose(False)
        Me.DialogResult = DialogResult.Cancel
    End Sub


    ''' <summary>
    ''' Places each caption to the left of its control and each units caption to the right. It runs
    ''' from Load and on every resize.
    ''' </summary>
    Sub fixAlignmentOfControls()
        'messed up the alinging flag in the IDE this lines up all the titles and numbers
        MidaDexApp.alignLabelLeftOfControl(Me.lblPaperWidth, Me.nbPaperWidth)
        MidaDexApp.alignLabelLeftOfControl(Me.lblPaperHeight, Me.nbPaperHeight)
        MidaDexApp.alignLabelLeftOfControl(Me.lblLabelWidth, Me.nbLabelWidth)
        MidaDexApp.alignLabelLeftOfControl(Me.lblLabelHeight, Me.nbLabelHeight)
        MidaDexApp.alignLabelLeftOfControl(Me.lblHorizontalSpacing, Me.nbHorizontalSpacing)
        MidaDexApp.alignLabelLeftOfControl(Me.lblVerticalSpacing, Me.nbVerticalSpacing)
        MidaDexApp.alignLabelLeftOfControl(Me.lblMarginLeft, Me.nbLeftMargin)
        MidaDexApp.alignLabelLeftOfControl(Me.lblMarginTop, Me.nbTopMargin)
        MidaDexApp.alignLabelLeftOfControl(Me.lblMarginRight, Me.nbRightMargin)
        MidaDexApp.alignLabelLeftOfControl(Me.lblMarginBottom, Me.nbBottomMargin)
        MidaDexApp.alignLabelLeftOfControl(Me.lblRowsPerPage, Me.nudRowsPerPage)
        MidaDexApp.alignLabelLeftOfControl(Me.lblColsPerPage, Me.nudColsPerPage)

        MidaDexApp.alignLabelRightOfControl(Me.lblPaperWidthUnits, Me.nbPaperWidth)
        MidaDexApp.alignLabelRightOfControl(Me.lblPaperHeightUnits, Me.nbPaperHeight)
        MidaDexApp.alignLabelRightOfControl(Me.lblLabelWidthUnits, Me.nbLabelWidth)
        MidaDexApp.alignLabelRightOfControl(Me.lblLabelHeightUnits, Me.nbLabelHeight)
        MidaDexApp.alignLabelRightOfControl(Me.lblHorizontalSpacingUnits, Me.nbHorizontalSpacing)
        MidaDexApp.alignLabelRightOfControl(Me.lblVerticalSpacingUnits, Me.nbVerticalSpacing)
        MidaDexApp.alignLabelRightOfControl(Me.lblMarginLeftUnits, Me.nbLeftMargin)
        MidaDexApp.alignLabelRightOfControl(Me.lblMarginTopUnits, Me.nbTopMargin)
        MidaDexApp.alignLabelRightOfControl(Me.lblMarginRightUnits, Me.nbRightMargin)
        MidaDexApp.alignLabelRightOfControl(Me.lblMarginBottomUnits, Me.nbBottomMargin)

        ' The checkbox captions are separate labels that sit to the right of their boxes; clicking
        ' them toggles the boxes through the click handlers below.
        MidaDexApp.alignLabelRightOfControl(Me.lblCalculateAutomatically, Me.ckLabelSizeAutomatic)
        MidaDexApp.alignLabelRightOfControl(Me.lblCustom, Me.ckCustom)

    End Sub
    Private Sub frmLabelCreationWizardStockDefinition_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        fixAlignmentOfControls()
    End Sub

    ''' <summary>
    ''' Toggling the box raises its CheckedChanged event, exactly as clicking the box itself would.
    ''' </summary>
    Private Sub lblCalculateAutomatically_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCalculateAutomatically.Click
        Me.ckLabelSizeAutomatic.Checked = Not Me.ckLabelSizeAutomatic.Checked
    End Sub

    ''' <summary>
    ''' Toggles ckCustom, as if its box had been clicked.
    ''' </summary>
    Private Sub lblCustom_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblCustom.Click
        Me.ckCustom.Checked = Not Me.ckCustom.Checked
    End Sub
End Class
