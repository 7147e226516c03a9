<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLabelCreationWizardStockDefinition
    Inherits MidaDex.frmLabelCreationWizardTemplate

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo WriteError
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
        Exit Sub
WriteError:
        errorOut("frmLabelCreationWizardStockDefinition:Dispose", False, True, 0, Nothing)

    End Sub

    Friend WithEvents lblCalculateAutomatically As System.Windows.Forms.Label
    Friend WithEvents ckCustom As System.Windows.Forms.CheckBox
    Friend WithEvents lblCustom As System.Windows.Forms.Label
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.nbBottomMargin = New NumberBox()
        Me.nbRightMargin = New NumberBox()
        Me.lblMarginBottomUnits = New System.Windows.Forms.Label()
        Me.lblMarginRightUnits = New System.Windows.Forms.Label()
        Me.lblMarginBottom = New System.Windows.Forms.Label()
        Me.lblMarginRight = New System.Windows.Forms.Label()
        Me.nbLeftMargin = New NumberBox()
        Me.nbTopMargin = New NumberBox()
        Me.lblMarginLeftUnits = New System.Windows.Forms.Label()
        Me.lblMarginTopUnits = New System.Windows.Forms.Label()
        Me.lblMarginLeft = New System.Windows.Forms.Label()
        Me.lblMarginTop = New System.Windows.Forms.Label()
        Me.nbVerticalSpacing = New NumberBox()
        Me.nbHorizontalSpacing = New NumberBox()
        Me.lblLabelsperPage = New System.Windows.Forms.Label()
        Me.nudRowsPerPage = New System.Windows.Forms.NumericUpDown()
        Me.nudColsPerPage = New System.Windows.Forms.NumericUpDown()
        Me.lblColsPerPage = New System.Windows.Forms.Label()
        Me.lblRowsPerPage = New System.Windows.Forms.Label()
        Me.lblVerticalSpacingUnits = New System.Windows.Forms.Label()
        Me.lblHorizontalSpacingUnits = New System.Windows.Forms.Label()
        Me.lblVerticalSpacing = New System.Windows.Forms.Label()
        Me.lblHorizontalSpacing = New System.Windows.Forms.Label()
        Me.butSave = New System.Windows.Forms.Button()
        Me.pbExample = New System.Windows.Forms.PictureBox()
        Me.nbLabelHeight = New NumberBox()
        Me.nbLabelWidth = New NumberBox()
        Me.lblLabelHeightUnits = New System.Windows.Forms.Label()
        Me.lblLabelWidthUnits = New System.Windows.Forms.Label()
        Me.lblLabelHeight = New System.Windows.Forms.Label()
        Me.lblLabelWidth = New System.Windows.Forms.Label()
        Me.gbMargins = New System.Windows.Forms.GroupBox()
        Me.gbSpacing = New System.Windows.Forms.GroupBox()
        Me.gbLabelSize = New System.Windows.Forms.GroupBox()
        Me.lblCalculateAutomatically = New System.Windows.Forms.Label()
        Me.ckLabelSizeAutomatic = New System.Windows.Forms.CheckBox()
        Me.gbPaperType = New System.Windows.Forms.GroupBox()
        Me.ckCustom = New System.Windows.Forms.CheckBox()
        Me.lblCustom = New System.Windows.Forms.Label()
        Me.nbPaperWidth = New NumberBox()
        Me.nbPaperHeight = New NumberBox()
        Me.cmboPaperType = New System.Windows.Forms.ComboBox()
        Me.lblPaperWidthUnits = New System.Windows.Forms.Label()
        Me.lblPaperWidth = New System.Windows.Forms.Label()
        Me.lblPaperHeightUnits = New System.Windows.Forms.Label()
        Me.lblPaperHeight = New System.Windows.Forms.Label()
        Me.gbPrinterSelection = New System.Windows.Forms.GroupBox()
        Me.butPickAPredefinedLabel = New System.Windows.Forms.Button()
        Me.txLabelName = New System.Windows.Forms.TextBox()
        Me.pnlForm.SuspendLayout()
        CType(Me.nudRowsPerPage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudColsPerPage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbExample, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbMargins.SuspendLayout()
        Me.gbSpacing.SuspendLayout()
        Me.gbLabelSize.SuspendLayout()
        Me.gbPaperType.SuspendLayout()
        Me.gbPrinterSelection.SuspendLayout()
        Me.SuspendLayout()
        '
        'butNext
        '
        Me.butNext.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.butNext.Location = New System.Drawing.Point(437, 546)
        Me.butNext.Margin = New System.Windows.Forms.Padding(5)
        Me.butNext.Size = New System.Drawing.Size(90, 29)
        Me.butNext.TabIndex = 0
        Me.butNext.Text = "OK"
        '
        'butCancel
        '
        Me.butCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.butCancel.Location = New System.Drawing.Point(540, 546)
        Me.butCancel.Margin = New System.Windows.Forms.Padding(5)
        Me.butCancel.Size = New System.Drawing.Size(90, 29)
        Me.butCancel.TabIndex = 9
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.lblLabelsperPage)
        Me.pnlForm.Controls.Add(Me.gbPrinterSelection)
        Me.pnlForm.Controls.Add(Me.gbPaperType)
        Me.pnlForm.Controls.Add(Me.gbLabelSize)
        Me.pnlForm.Controls.Add(Me.gbSpacing)
        Me.pnlForm.Controls.Add(Me.gbMargins)
        Me.pnlForm.Controls.Add(Me.nudRowsPerPage)
        Me.pnlForm.Controls.Add(Me.nudColsPerPage)
        Me.pnlForm.Controls.Add(Me.lblColsPerPage)
        Me.pnlForm.Controls.Add(Me.lblRowsPerPage)
        Me.pnlForm.Controls.Add(Me.butSave)
        Me.pnlForm.Controls.Add(Me.pbExample)
        Me.pnlForm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.pnlForm.Margin = New System.Windows.Forms.Padding(5)
        Me.pnlForm.Size = New System.Drawing.Size(654, 589)
        Me.pnlForm.Controls.SetChildIndex(Me.pbExample, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.butSave, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblRowsPerPage, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblColsPerPage, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.nudColsPerPage, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.nudRowsPerPage, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.gbMargins, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.gbSpacing, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.gbLabelSize, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.gbPaperType, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.butCancel, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.butNext, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.gbPrinterSelection, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblLabelsperPage, 0)
        '
        'nbBottomMargin
        '
        Me.nbBottomMargin.Location = New System.Drawing.Point(284, 53)
        Me.nbBottomMargin.Margin = New System.Windows.Forms.Padding(4)
        Me.nbBottomMargin.Name = "nbBottomMargin"
        Me.nbBottomMargin.numberOfDecimalPlaces = 3
        Me.nbBottomMargin.positiveNumbersOnly = True
        Me.nbBottomMargin.Size = New System.Drawing.Size(62, 22)
        Me.nbBottomMargin.TabIndex = 14
        '
        'nbRightMargin
        '
        Me.nbRightMargin.Location = New System.Drawing.Point(103, 53)
        Me.nbRightMargin.Margin = New System.Windows.Forms.Padding(4)
        Me.nbRightMargin.Name = "nbRightMargin"
        Me.nbRightMargin.numberOfDecimalPlaces = 3
        Me.nbRightMargin.positiveNumbersOnly = True
        Me.nbRightMargin.Size = New System.Drawing.Size(62, 22)
        Me.nbRightMargin.TabIndex = 13
        '
        'lblMarginBottomUnits
        '
        Me.lblMarginBottomUnits.AutoSize = True
        Me.lblMarginBottomUnits.ForeColor = System.Drawing.Color.White
        Me.lblMarginBottomUnits.Location = New System.Drawing.Point(346, 59)
        Me.lblMarginBottomUnits.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMarginBottomUnits.Name = "lblMarginBottomUnits"
        Me.lblMarginBottomUnits.Size = New System.Drawing.Size(29, 13)
        Me.lblMarginBottomUnits.TabIndex = 67
        Me.lblMarginBottomUnits.Text = "units"
        '
        'lblMarginRightUnits
        '
        Me.lblMarginRightUnits.AutoSize = True
        Me.lblMarginRightUnits.ForeColor = System.Drawing.Color.White
        Me.lblMarginRightUnits.Location = New System.Drawing.Point(165, 59)
        Me.lblMarginRightUnits.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMarginRightUnits.Name = "lblMarginRightUnits"
        Me.lblMarginRightUnits.Size = New System.Drawing.Size(29, 13)
        Me.lblMarginRightUnits.TabIndex = 66
        Me.lblMarginRightUnits.Text = "units"
        '
        'lblMarginBottom
        '
        Me.lblMarginBottom.AutoSize = True
        Me.lblMarginBottom.ForeColor = System.Drawing.Color.White
        Me.lblMarginBottom.Location = New System.Drawing.Point(221, 59)
        Me.lblMarginBottom.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMarginBottom.Name = "lblMarginBottom"
        Me.lblMarginBottom.Size = New System.Drawing.Size(40, 13)
        Me.lblMarginBottom.TabIndex = 65
        Me.lblMarginBottom.Text = "Bottom"
        Me.lblMarginBottom.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblMarginRight
        '
        Me.lblMarginRight.AutoSize = True
        Me.lblMarginRight.ForeColor = System.Drawing.Color.White
        Me.lblMarginRight.Location = New System.Drawing.Point(36, 59)
        Me.lblMarginRight.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMarginRight.Name = "lblMarginRight"
        Me.lblMarginRight.Size = New System.Drawing.Size(31, 13)
        Me.lblMarginRight.TabIndex = 64
        Me.lblMarginRight.Text = "Right"
        Me.lblMarginRight.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'nbLeftMargin
        '
        Me.nbLeftMargin.Location = New System.Drawing.Point(103, 20)
        Me.nbLeftMargin.Margin = New System.Windows.Forms.Padding(4)
        Me.nbLeftMargin.Name = "nbLeftMargin"
        Me.nbLeftMargin.numberOfDecimalPlaces = 3
        Me.nbLeftMargin.positiveNumbersOnly = True
        Me.nbLeftMargin.Size = New System.Drawing.Size(62, 22)
        Me.nbLeftMargin.TabIndex = 11
        '
        'nbTopMargin
        '
        Me.nbTopMargin.Location = New System.Drawing.Point(284, 20)
        Me.nbTopMargin.Margin = New System.Windows.Forms.Padding(4)
        Me.nbTopMargin.Name = "nbTopMargin"
        Me.nbTopMargin.numberOfDecimalPlaces = 3
        Me.nbTopMargin.positiveNumbersOnly = True
        Me.nbTopMargin.Size = New System.Drawing.Size(62, 22)
        Me.nbTopMargin.TabIndex = 12
        '
        'lblMarginLeftUnits
        '
        Me.lblMarginLeftUnits.AutoSize = True
        Me.lblMarginLeftUnits.ForeColor = System.Drawing.Color.White
        Me.lblMarginLeftUnits.Location = New System.Drawing.Point(165, 28)
        Me.lblMarginLeftUnits.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMarginLeftUnits.Name = "lblMarginLeftUnits"
        Me.lblMarginLeftUnits.Size = New System.Drawing.Size(29, 13)
        Me.lblMarginLeftUnits.TabIndex = 61
        Me.lblMarginLeftUnits.Text = "units"
        '
        'lblMarginTopUnits
        '
        Me.lblMarginTopUnits.AutoSize = True
        Me.lblMarginTopUnits.ForeColor = System.Drawing.Color.White
        Me.lblMarginTopUnits.Location = New System.Drawing.Point(346, 28)
        Me.lblMarginTopUnits.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMarginTopUnits.Name = "lblMarginTopUnits"
        Me.lblMarginTopUnits.Size = New System.Drawing.Size(29, 13)
        Me.lblMarginTopUnits.TabIndex = 60
        Me.lblMarginTopUnits.Text = "units"
        '
        'lblMarginLeft
        '
        Me.lblMarginLeft.AutoSize = True
        Me.lblMarginLeft.ForeColor = System.Drawing.Color.White
        Me.lblMarginLeft.Location = New System.Drawing.Point(49, 28)
        Me.lblMarginLeft.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMarginLeft.Name = "lblMarginLeft"
        Me.lblMarginLeft.Size = New System.Drawing.Size(25, 13)
        Me.lblMarginLeft.TabIndex = 59
        Me.lblMarginLeft.Text = "Left"
        Me.lblMarginLeft.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblMarginTop
        '
        Me.lblMarginTop.AutoSize = True
        Me.lblMarginTop.ForeColor = System.Drawing.Color.White
        Me.lblMarginTop.Location = New System.Drawing.Point(233, 28)
        Me.lblMarginTop.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMarginTop.Name = "lblMarginTop"
        Me.lblMarginTop.Size = New System.Drawing.Size(24, 13)
        Me.lblMarginTop.TabIndex = 58
        Me.lblMarginTop.Text = "Top"
        Me.lblMarginTop.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'nbVerticalSpacing
        '
        Me.nbVerticalSpacing.Location = New System.Drawing.Point(284, 30)
        Me.nbVerticalSpacing.Margin = New System.Windows.Forms.Padding(4)
        Me.nbVerticalSpacing.Name = "nbVerticalSpacing"
        Me.nbVerticalSpacing.numberOfDecimalPlaces = 3
        Me.nbVerticalSpacing.positiveNumbersOnly = False
        Me.nbVerticalSpacing.Size = New System.Drawing.Size(62, 22)
        Me.nbVerticalSpacing.TabIndex = 10
        '
        'nbHorizontalSpacing
        '
        Me.nbHorizontalSpacing.Location = New System.Drawing.Point(103, 30)
        Me.nbHorizontalSpacing.Margin = New System.Windows.Forms.Padding(4)
        Me.nbHorizontalSpacing.Name = "nbHorizontalSpacing"
        Me.nbHorizontalSpacing.numberOfDecimalPlaces = 3
        Me.nbHorizontalSpacing.positiveNumbersOnly = False
        Me.nbHorizontalSpacing.Size = New System.Drawing.Size(62, 22)
        Me.nbHorizontalSpacing.TabIndex = 9
        '
        'lblLabelsperPage
        '
        Me.lblLabelsperPage.AutoSize = True
        Me.lblLabelsperPage.ForeColor = System.Drawing.Color.White
        Me.lblLabelsperPage.Location = New System.Drawing.Point(469, 497)
        Me.lblLabelsperPage.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLabelsperPage.Name = "lblLabelsperPage"
        Me.lblLabelsperPage.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblLabelsperPage.Size = New System.Drawing.Size(72, 13)
        Me.lblLabelsperPage.TabIndex = 54
        Me.lblLabelsperPage.Text = "Labels / Page"
        Me.lblLabelsperPage.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'nudRowsPerPage
        '
        Me.nudRowsPerPage.Location = New System.Drawing.Point(543, 197)
        Me.nudRowsPerPage.Margin = New System.Windows.Forms.Padding(4)
        Me.nudRowsPerPage.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudRowsPerPage.Name = "nudRowsPerPage"
        Me.nudRowsPerPage.Size = New System.Drawing.Size(75, 18)
        Me.nudRowsPerPage.TabIndex = 3
        Me.nudRowsPerPage.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'nudColsPerPage
        '
        Me.nudColsPerPage.Location = New System.Drawing.Point(543, 238)
        Me.nudColsPerPage.Margin = New System.Windows.Forms.Padding(4)
        Me.nudColsPerPage.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudColsPerPage.Name = "nudColsPerPage"
        Me.nudColsPerPage.Size = New System.Drawing.Size(75, 18)
        Me.nudColsPerPage.TabIndex = 4
        Me.nudColsPerPage.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblColsPerPage
        '
        Me.lblColsPerPage.AutoSize = True
        Me.lblColsPerPage.ForeColor = System.Drawing.Color.White
        Me.lblColsPerPage.Location = New System.Drawing.Point(455, 245)
        Me.lblColsPerPage.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblColsPerPage.Name = "lblColsPerPage"
        Me.lblColsPerPage.Size = New System.Drawing.Size(47, 13)
        Me.lblColsPerPage.TabIndex = 50
        Me.lblColsPerPage.Text = "Columns"
        Me.lblColsPerPage.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblRowsPerPage
        '
        Me.lblRowsPerPage.AutoSize = True
        Me.lblRowsPerPage.ForeColor = System.Drawing.Color.White
        Me.lblRowsPerPage.Location = New System.Drawing.Point(480, 204)
        Me.lblRowsPerPage.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblRowsPerPage.Name = "lblRowsPerPage"
        Me.lblRowsPerPage.Size = New System.Drawing.Size(33, 13)
        Me.lblRowsPerPage.TabIndex = 49
        Me.lblRowsPerPage.Text = "Rows"
        Me.lblRowsPerPage.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblVerticalSpacingUnits
        '
        Me.lblVerticalSpacingUnits.AutoSize = True
        Me.lblVerticalSpacingUnits.ForeColor = System.Drawing.Color.White
        Me.lblVerticalSpacingUnits.Location = New System.Drawing.Point(346, 36)
        Me.lblVerticalSpacingUnits.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblVerticalSpacingUnits.Name = "lblVerticalSpacingUnits"
        Me.lblVerticalSpacingUnits.Size = New System.Drawing.Size(29, 13)
        Me.lblVerticalSpacingUnits.TabIndex = 48
        Me.lblVerticalSpacingUnits.Text = "units"
        '
        'lblHorizontalSpacingUnits
        '
        Me.lblHorizontalSpacingUnits.AutoSize = True
        Me.lblHorizontalSpacingUnits.ForeColor = System.Drawing.Color.White
        Me.lblHorizontalSpacingUnits.Location = New System.Drawing.Point(165, 36)
        Me.lblHorizontalSpacingUnits.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHorizontalSpacingUnits.Name = "lblHorizontalSpacingUnits"
        Me.lblHorizontalSpacingUnits.Size = New System.Drawing.Size(29, 13)
        Me.lblHorizontalSpacingUnits.TabIndex = 47
        Me.lblHorizontalSpacingUnits.Text = "units"
        '
        'lblVerticalSpacing
        '
        Me.lblVerticalSpacing.AutoSize = True
        Me.lblVerticalSpacing.ForeColor = System.Drawing.Color.White
        Me.lblVerticalSpacing.Location = New System.Drawing.Point(208, 36)
        Me.lblVerticalSpacing.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblVerticalSpacing.Name = "lblVerticalSpacing"
        Me.lblVerticalSpacing.Size = New System.Drawing.Size(41, 13)
        Me.lblVerticalSpacing.TabIndex = 46
        Me.lblVerticalSpacing.Text = "Vertical"
        Me.lblVerticalSpacing.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblHorizontalSpacing
        '
        Me.lblHorizontalSpacing.AutoSize = True
        Me.lblHorizontalSpacing.ForeColor = System.Drawing.Color.White
        Me.lblHorizontalSpacing.Location = New System.Drawing.Point(6, 36)
        Me.lblHorizontalSpacing.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHorizontalSpacing.Name = "lblHorizontalSpacing"
        Me.lblHorizontalSpacing.Size = New System.Drawing.Size(53, 13)
        Me.lblHorizontalSpacing.TabIndex = 45
        Me.lblHorizontalSpacing.Text = "Horizontal"
        Me.lblHorizontalSpacing.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'butSave
        '
        Me.butSave.BackColor = System.Drawing.Color.White
        Me.butSave.ForeColor = System.Drawing.Color.Black
        Me.butSave.Location = New System.Drawing.Point(24, 546)
        Me.butSave.Margin = New System.Windows.Forms.Padding(4)
        Me.butSave.Name = "butSave"
        Me.butSave.Size = New System.Drawing.Size(90, 29)
        Me.butSave.TabIndex = 8
        Me.butSave.Text = "Save"
        Me.butSave.UseVisualStyleBackColor = False
        '
        'pbExample
        '
        Me.pbExample.BackColor = System.Drawing.Color.White
        Me.pbExample.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbExample.Location = New System.Drawing.Point(432, 280)
        Me.pbExample.Margin = New System.Windows.Forms.Padding(4)
        Me.pbExample.Name = "pbExample"
        Me.pbExample.Size = New System.Drawing.Size(197, 206)
        Me.pbExample.TabIndex = 57
        Me.pbExample.TabStop = False
        '
        'nbLabelHeight
        '
        Me.nbLabelHeight.Location = New System.Drawing.Point(284, 49)
        Me.nbLabelHeight.Margin = New System.Windows.Forms.Padding(4)
        Me.nbLabelHeight.Name = "nbLabelHeight"
        Me.nbLabelHeight.numberOfDecimalPlaces = 3
        Me.nbLabelHeight.positiveNumbersOnly = True
        Me.nbLabelHeight.Size = New System.Drawing.Size(62, 22)
        Me.nbLabelHeight.TabIndex = 8
        '
        'nbLabelWidth
        '
        Me.nbLabelWidth.Location = New System.Drawing.Point(103, 49)
        Me.nbLabelWidth.Margin = New System.Windows.Forms.Padding(4)
        Me.nbLabelWidth.Name = "nbLabelWidth"
        Me.nbLabelWidth.numberOfDecimalPlaces = 3
        Me.nbLabelWidth.positiveNumbersOnly = True
        Me.nbLabelWidth.Size = New System.Drawing.Size(62, 22)
        Me.nbLabelWidth.TabIndex = 7
        '
        'lblLabelHeightUnits
        '
        Me.lblLabelHeightUnits.AutoSize = True
        Me.lblLabelHeightUnits.ForeColor = System.Drawing.Color.White
        Me.lblLabelHeightUnits.Location = New System.Drawing.Point(346, 55)
        Me.lblLabelHeightUnits.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLabelHeightUnits.Name = "lblLabelHeightUnits"
        Me.lblLabelHeightUnits.Size = New System.Drawing.Size(29, 13)
        Me.lblLabelHeightUnits.TabIndex = 79
        Me.lblLabelHeightUnits.Text = "units"
        '
        'lblLabelWidthUnits
        '
        Me.lblLabelWidthUnits.AutoSize = True
        Me.lblLabelWidthUnits.ForeColor = System.Drawing.Color.White
        Me.lblLabelWidthUnits.Location = New System.Drawing.Point(165, 55)
        Me.lblLabelWidthUnits.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLabelWidthUnits.Name = "lblLabelWidthUnits"
        Me.lblLabelWidthUnits.Size = New System.Drawing.Size(29, 13)
        Me.lblLabelWidthUnits.TabIndex = 78
        Me.lblLabelWidthUnits.Text = "units"
        '
        'lblLabelHeight
        '
        Me.lblLabelHeight.AutoSize = True
        Me.lblLabelHeight.ForeColor = System.Drawing.Color.White
        Me.lblLabelHeight.Location = New System.Drawing.Point(222, 55)
        Me.lblLabelHeight.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLabelHeight.Name = "lblLabelHeight"
        Me.lblLabelHeight.Size = New System.Drawing.Size(37, 13)
        Me.lblLabelHeight.TabIndex = 77
        Me.lblLabelHeight.Text = "Height"
        Me.lblLabelHeight.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblLabelWidth
        '
        Me.lblLabelWidth.AutoSize = True
        Me.lblLabelWidth.ForeColor = System.Drawing.Color.White
        Me.lblLabelWidth.Location = New System.Drawing.Point(18, 55)
        Me.lblLabelWidth.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLabelWidth.Name = "lblLabelWidth"
        Me.lblLabelWidth.Size = New System.Drawing.Size(33, 13)
        Me.lblLabelWidth.TabIndex = 76
        Me.lblLabelWidth.Text = "Width"
        Me.lblLabelWidth.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'gbMargins
        '
        Me.gbMargins.Controls.Add(Me.nbRightMargin)
        Me.gbMargins.Controls.Add(Me.nbLeftMargin)
        Me.gbMargins.Controls.Add(Me.nbTopMargin)
        Me.gbMargins.Controls.Add(Me.nbBottomMargin)
        Me.gbMargins.Controls.Add(Me.lblMarginRight)
        Me.gbMargins.Controls.Add(Me.lblMarginBottom)
        Me.gbMargins.Controls.Add(Me.lblMarginLeftUnits)
        Me.gbMargins.Controls.Add(Me.lblMarginRightUnits)
        Me.gbMargins.Controls.Add(Me.lblMarginTopUnits)
        Me.gbMargins.Controls.Add(Me.lblMarginBottomUnits)
        Me.gbMargins.Controls.Add(Me.lblMarginLeft)
        Me.gbMargins.Controls.Add(Me.lblMarginTop)
        Me.gbMargins.ForeColor = System.Drawing.Color.White
        Me.gbMargins.Location = New System.Drawing.Point(13, 434)
        Me.gbMargins.Margin = New System.Windows.Forms.Padding(4)
        Me.gbMargins.Name = "gbMargins"
        Me.gbMargins.Padding = New System.Windows.Forms.Padding(4)
        Me.gbMargins.Size = New System.Drawing.Size(406, 92)
        Me.gbMargins.TabIndex = 7
        Me.gbMargins.TabStop = False
        Me.gbMargins.Text = "Margins"
        '
        'gbSpacing
        '
        Me.gbSpacing.Controls.Add(Me.nbHorizontalSpacing)
        Me.gbSpacing.Controls.Add(Me.nbVerticalSpacing)
        Me.gbSpacing.Controls.Add(Me.lblHorizontalSpacing)
        Me.gbSpacing.Controls.Add(Me.lblVerticalSpacingUnits)
        Me.gbSpacing.Controls.Add(Me.lblHorizontalSpacingUnits)
        Me.gbSpacing.Controls.Add(Me.lblVerticalSpacing)
        Me.gbSpacing.ForeColor = System.Drawing.Color.White
        Me.gbSpacing.Location = New System.Drawing.Point(13, 362)
        Me.gbSpacing.Margin = New System.Windows.Forms.Padding(4)
        Me.gbSpacing.Name = "gbSpacing"
        Me.gbSpacing.Padding = New System.Windows.Forms.Padding(4)
        Me.gbSpacing.Size = New System.Drawing.Size(406, 72)
        Me.gbSpacing.TabIndex = 6
        Me.gbSpacing.TabStop = False
        Me.gbSpacing.Text = "Spacing Between Labels"
        '
        'gbLabelSize
        '
        Me.gbLabelSize.Controls.Add(Me.nbLabelWidth)
        Me.gbLabelSize.Controls.Add(Me.lblCalculateAutomatically)
        Me.gbLabelSize.Controls.Add(Me.ckLabelSizeAutomatic)
        Me.gbLabelSize.Controls.Add(Me.lblLabelWidthUnits)
        Me.gbLabelSize.Controls.Add(Me.nbLabelHeight)
        Me.gbLabelSize.Controls.Add(Me.lblLabelWidth)
        Me.gbLabelSize.Controls.Add(Me.lblLabelHeightUnits)
        Me.gbLabelSize.Controls.Add(Me.lblLabelHeight)
        Me.gbLabelSize.ForeColor = System.Drawing.Color.White
        Me.gbLabelSize.Location = New System.Drawing.Point(13, 280)
        Me.gbLabelSize.Margin = New System.Windows.Forms.Padding(4)
        Me.gbLabelSize.Name = "gbLabelSize"
        Me.gbLabelSize.Padding = New System.Windows.Forms.Padding(4)
        Me.gbLabelSize.Size = New System.Drawing.Size(406, 83)
        Me.gbLabelSize.TabIndex = 5
        Me.gbLabelSize.TabStop = False
        Me.gbLabelSize.Text = "Label Size"
        '
        'lblCalculateAutomatically
        '
        Me.lblCalculateAutomatically.AutoSize = True
        Me.lblCalculateAutomatically.ForeColor = System.Drawing.Color.White
        Me.lblCalculateAutomatically.Location = New System.Drawing.Point(53, 20)
        Me.lblCalculateAutomatically.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCalculateAutomatically.Name = "lblCalculateAutomatically"
        Me.lblCalculateAutomatically.Size = New System.Drawing.Size(114, 13)
        Me.lblCalculateAutomatically.TabIndex = 80
        Me.lblCalculateAutomatically.Text = "Calculate Automatically"
        '
        'ckLabelSizeAutomatic
        '
        Me.ckLabelSizeAutomatic.Location = New System.Drawing.Point(24, 20)
        Me.ckLabelSizeAutomatic.Margin = New System.Windows.Forms.Padding(4)
        Me.ckLabelSizeAutomatic.Name = "ckLabelSizeAutomatic"
        Me.ckLabelSizeAutomatic.Size = New System.Drawing.Size(19, 20)
        Me.ckLabelSizeAutomatic.TabIndex = 5
        '
        'gbPaperType
        '
        Me.gbPaperType.Controls.Add(Me.ckCustom)
        Me.gbPaperType.Controls.Add(Me.lblCustom)
        Me.gbPaperType.Controls.Add(Me.nbPaperWidth)
        Me.gbPaperType.Controls.Add(Me.nbPaperHeight)
        Me.gbPaperType.Controls.Add(Me.cmboPaperType)
        Me.gbPaperType.Controls.Add(Me.lblPaperWidthUnits)
        Me.gbPaperType.Controls.Add(Me.lblPaperWidth)
        Me.gbPaperType.Controls.Add(Me.lblPaperHeightUnits)
        Me.gbPaperType.Controls.Add(Me.lblPaperHeight)
        Me.gbPaperType.ForeColor = System.Drawing.Color.White
        Me.gbPaperType.Location = New System.Drawing.Point(13, 186)
        Me.gbPaperType.Margin = New System.Windows.Forms.Padding(4)
        Me.gbPaperType.Name = "gbPaperType"
        Me.gbPaperType.Padding = New System.Windows.Forms.Padding(4)
        Me.gbPaperType.Size = New System.Drawing.Size(406, 94)
        Me.gbPaperType.TabIndex = 2
        Me.gbPaperType.TabStop = False
        Me.gbPaperType.Text = "Paper Type"
        '
        'ckCustom
        '
        Me.ckCustom.Location = New System.Drawing.Point(293, 26)
        Me.ckCustom.Margin = New System.Windows.Forms.Padding(4)
        Me.ckCustom.Name = "ckCustom"
        Me.ckCustom.Size = New System.Drawing.Size(18, 19)
        Me.ckCustom.TabIndex = 87
        Me.ckCustom.Visible = False
        '
        'lblCustom
        '
        Me.lblCustom.AutoSize = True
        Me.lblCustom.ForeColor = System.Drawing.Color.White
        Me.lblCustom.Location = New System.Drawing.Point(318, 26)
        Me.lblCustom.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCustom.Name = "lblCustom"
        Me.lblCustom.Size = New System.Drawing.Size(42, 13)
        Me.lblCustom.TabIndex = 88
        Me.lblCustom.Text = "Custom"
        Me.lblCustom.Visible = False
        '
        'nbPaperWidth
        '
        Me.nbPaperWidth.Location = New System.Drawing.Point(103, 56)
        Me.nbPaperWidth.Margin = New System.Windows.Forms.Padding(4)
        Me.nbPaperWidth.Name = "nbPaperWidth"
        Me.nbPaperWidth.numberOfDecimalPlaces = 3
        Me.nbPaperWidth.positiveNumbersOnly = True
        Me.nbPaperWidth.Size = New System.Drawing.Size(62, 22)
        Me.nbPaperWidth.TabIndex = 3
        '
        'nbPaperHeight
        '
        Me.nbPaperHeight.Enabled = False
        Me.nbPaperHeight.Location = New System.Drawing.Point(284, 56)
        Me.nbPaperHeight.Margin = New System.Windows.Forms.Padding(4)
        Me.nbPaperHeight.Name = "nbPaperHeight"
        Me.nbPaperHeight.numberOfDecimalPlaces = 3
        Me.nbPaperHeight.positiveNumbersOnly = True
        Me.nbPaperHeight.Size = New System.Drawing.Size(62, 22)
        Me.nbPaperHeight.TabIndex = 4
        '
        'cmboPaperType
        '
        Me.cmboPaperType.Location = New System.Drawing.Point(13, 20)
        Me.cmboPaperType.Margin = New System.Windows.Forms.Padding(4)
        Me.cmboPaperType.Name = "cmboPaperType"
        Me.cmboPaperType.Size = New System.Drawing.Size(270, 20)
        Me.cmboPaperType.TabIndex = 2
        '
        'lblPaperWidthUnits
        '
        Me.lblPaperWidthUnits.AutoSize = True
        Me.lblPaperWidthUnits.ForeColor = System.Drawing.Color.White
        Me.lblPaperWidthUnits.Location = New System.Drawing.Point(165, 64)
        Me.lblPaperWidthUnits.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPaperWidthUnits.Name = "lblPaperWidthUnits"
        Me.lblPaperWidthUnits.Size = New System.Drawing.Size(29, 13)
        Me.lblPaperWidthUnits.TabIndex = 84
        Me.lblPaperWidthUnits.Text = "units"
        '
        'lblPaperWidth
        '
        Me.lblPaperWidth.AutoSize = True
        Me.lblPaperWidth.ForeColor = System.Drawing.Color.White
        Me.lblPaperWidth.Location = New System.Drawing.Point(37, 61)
        Me.lblPaperWidth.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPaperWidth.Name = "lblPaperWidth"
        Me.lblPaperWidth.Size = New System.Drawing.Size(33, 13)
        Me.lblPaperWidth.TabIndex = 82
        Me.lblPaperWidth.Text = "Width"
        Me.lblPaperWidth.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPaperHeightUnits
        '
        Me.lblPaperHeightUnits.AutoSize = True
        Me.lblPaperHeightUnits.ForeColor = System.Drawing.Color.White
        Me.lblPaperHeightUnits.Location = New System.Drawing.Point(346, 64)
        Me.lblPaperHeightUnits.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPaperHeightUnits.Name = "lblPaperHeightUnits"
        Me.lblPaperHeightUnits.Size = New System.Drawing.Size(29, 13)
        Me.lblPaperHeightUnits.TabIndex = 85
        Me.lblPaperHeightUnits.Text = "units"
        '
        'lblPaperHeight
        '
        Me.lblPaperHeight.AutoSize = True
        Me.lblPaperHeight.ForeColor = System.Drawing.Color.White
        Me.lblPaperHeight.Location = New System.Drawing.Point(222, 61)
        Me.lblPaperHeight.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPaperHeight.Name = "lblPaperHeight"
        Me.lblPaperHeight.Size = New System.Drawing.Size(37, 13)
        Me.lblPaperHeight.TabIndex = 83
        Me.lblPaperHeight.Text = "Height"
        Me.lblPaperHeight.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'gbPrinterSelection
        '
        Me.gbPrinterSelection.Controls.Add(Me.butPickAPredefinedLabel)
        Me.gbPrinterSelection.Controls.Add(Me.txLabelName)
        Me.gbPrinterSelection.ForeColor = System.Drawing.Color.White
        Me.gbPrinterSelection.Location = New System.Drawing.Point(13, 124)
        Me.gbPrinterSelection.Margin = New System.Windows.Forms.Padding(4)
        Me.gbPrinterSelection.Name = "gbPrinterSelection"
        Me.gbPrinterSelection.Padding = New System.Windows.Forms.Padding(4)
        Me.gbPrinterSelection.Size = New System.Drawing.Size(604, 62)
        Me.gbPrinterSelection.TabIndex = 1
        Me.gbPrinterSelection.TabStop = False
        Me.gbPrinterSelection.Text = "Label Name"
        '
        'butPickAPredefinedLabel
        '
        Me.butPickAPredefinedLabel.BackColor = System.Drawing.Color.White
        Me.butPickAPredefinedLabel.ForeColor = System.Drawing.Color.Black
        Me.butPickAPredefinedLabel.Location = New System.Drawing.Point(481, 18)
        Me.butPickAPredefinedLabel.Margin = New System.Windows.Forms.Padding(4)
        Me.butPickAPredefinedLabel.Name = "butPickAPredefinedLabel"
        Me.butPickAPredefinedLabel.Size = New System.Drawing.Size(99, 31)
        Me.butPickAPredefinedLabel.TabIndex = 9
        Me.butPickAPredefinedLabel.Text = "Browse"
        Me.butPickAPredefinedLabel.UseVisualStyleBackColor = False
        '
        'txLabelName
        '
        Me.txLabelName.Location = New System.Drawing.Point(13, 20)
        Me.txLabelName.Margin = New System.Windows.Forms.Padding(4)
        Me.txLabelName.Name = "txLabelName"
        Me.txLabelName.Size = New System.Drawing.Size(455, 18)
        Me.txLabelName.TabIndex = 0
        '
        'frmLabelCreationWizardStockDefinition
        '
        Me.ClientSize = New System.Drawing.Size(654, 590)
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.Name = "frmLabelCreationWizardStockDefinition"
        Me.Text = "Label Stock Properties"
        Me.WizardDescription = "Define the label stock you plan to use"
        Me.WizardName = "Label Stock Definition"
        Me.pnlForm.ResumeLayout(False)
        Me.pnlForm.PerformLayout()
        CType(Me.nudRowsPerPage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudColsPerPage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbExample, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbMargins.ResumeLayout(False)
        Me.gbMargins.PerformLayout()
        Me.gbSpacing.ResumeLayout(False)
        Me.gbSpacing.PerformLayout()
        Me.gbLabelSize.ResumeLayout(False)
        Me.gbLabelSize.PerformLayout()
        Me.gbPaperType.ResumeLayout(False)
        Me.gbPaperType.PerformLayout()
        Me.gbPrinterSelection.ResumeLayout(False)
        Me.gbPrinterSelection.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents nbBottomMargin As MidaDex.NumberBox
    Friend WithEvents nbRightMargin As MidaDex.NumberBox
    Friend WithEvents nbLeftMargin As MidaDex.NumberBox
    Friend WithEvents nbTopMargin As MidaDex.NumberBox
    Friend WithEvents nbVerticalSpacing As MidaDex.NumberBox
    Friend WithEvents nbHorizontalSpacing As MidaDex.NumberBox
    Friend WithEvents lblLabelsperPage As System.Windows.Forms.Label
    Friend WithEvents nudRowsPerPage As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudColsPerPage As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblColsPerPage As System.Windows.Forms.Label
    Friend WithEvents lblRowsPerPage As System.Windows.Forms.Label
    Friend WithEvents lblVerticalSpacingUnits As System.Windows.Forms.Label
    Friend WithEvents lblHorizontalSpacingUnits As System.Windows.Forms.Label
    Friend WithEvents lblVerticalSpacing As System.Windows.Forms.Label
    Friend WithEvents lblHorizontalSpacing As System.Windows.Forms.Label
    Friend WithEvents butSave As System.Windows.Forms.Button
    Friend WithEvents lblMarginBottomUnits As System.Windows.Forms.Label
    Friend WithEvents lblMarginRightUnits As System.Windows.Forms.Label
    Friend WithEvents lblMarginLeftUnits As System.Windows.Forms.Label
    Friend WithEvents lblMarginTopUnits As System.Windows.Forms.Label
    Friend WithEvents lblMarginLeft As System.Windows.Forms.Label
    Friend WithEvents lblMarginTop As System.Windows.Forms.Label
    Friend WithEvents pbExample As System.Windows.Forms.PictureBox
    Friend WithEvents lblMarginBottom As System.Windows.Forms.Label
    Friend WithEvents lblMarginRight As System.Windows.Forms.Label
    Friend WithEvents nbLabelHeight As MidaDex.NumberBox
    Friend WithEvents nbLabelWidth As MidaDex.NumberBox
    Friend WithEvents lblLabelHeightUnits As System.Windows.Forms.Label
    Friend WithEvents lblLabelWidthUnits As System.Windows.Forms.Label
    Friend WithEvents lblLabelHeight As System.Windows.Forms.Label
    Friend WithEvents lblLabelWidth As System.Windows.Forms.Label
    Friend WithEvents gbMargins As System.Windows.Forms.GroupBox
    Friend WithEvents gbSpacing As System.Windows.Forms.GroupBox
    Friend WithEvents gbLabelSize As System.Windows.Forms.GroupBox
    Friend WithEvents ckLabelSizeAutomatic As System.Windows.Forms.CheckBox
    Friend WithEvents gbPaperType As System.Windows.Forms.GroupBox
    Friend WithEvents lblPaperWidthUnits As System.Windows.Forms.Label
    Friend WithEvents nbPaperHeight As MidaDex.NumberBox
    Friend WithEvents lblPaperWidth As System.Windows.Forms.Label
    Friend WithEvents lblPaperHeightUnits As System.Windows.Forms.Label
    Friend WithEvents lblPaperHeight As System.Windows.Forms.Label
    Friend WithEvents nbPaperWidth As MidaDex.NumberBox
    Friend WithEvents cmboPaperType As System.Windows.Forms.ComboBox
    Friend WithEvents gbPrinterSelection As System.Windows.Forms.GroupBox
    Friend WithEvents txLabelName As System.Windows.Forms.TextBox
    Friend WithEvents butPickAPredefinedLabel As System.Windows.Forms.Button
End Class
