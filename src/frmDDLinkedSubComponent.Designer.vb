Partial Class frmDDLinkedSubComponent
    Inherits frmDDSubComponent

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo errlabel
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
        Exit Sub
errlabel:
        errorOut("frmDDLinkedSubComponent:Dispose", False, True, 0, Nothing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tpValue As System.Windows.Forms.TabPage
    Friend WithEvents lblValueType As System.Windows.Forms.Label
    Friend WithEvents cmboValueType As System.Windows.Forms.ComboBox
    Friend WithEvents lblTableName As System.Windows.Forms.Label
    Friend WithEvents cmboTableName As System.Windows.Forms.ComboBox
    Friend WithEvents gbStandardValue As System.Windows.Forms.GroupBox
    Friend WithEvents tx_SV_StandardValue As System.Windows.Forms.TextBox
    Friend WithEvents gbIncrementedValue As System.Windows.Forms.GroupBox
    Friend WithEvents lblStartValue As System.Windows.Forms.Label
    Friend WithEvents nb_fv_StartValue As MidaDex.NumberBox
    Friend WithEvents lblStepValue As System.Windows.Forms.Label
    Friend WithEvents nbStepValue As MidaDex.NumberBox
    Friend WithEvents gbformulaValue As System.Windows.Forms.GroupBox
    Friend WithEvents FormulaControl1 As MidaDex.FormulaControl
    Friend WithEvents lblValue As System.Windows.Forms.Label
    Friend WithEvents txValue As System.Windows.Forms.TextBox
    Friend WithEvents gbLinkedValue As System.Windows.Forms.GroupBox
    Friend WithEvents DataGrid1 As System.Windows.Forms.DataGrid
    Friend WithEvents chFullLinkedCell As System.Windows.Forms.CheckBox
    Friend WithEvents lblFullLinkedCell As System.Windows.Forms.Label
    Friend WithEvents lblSourceColumn As System.Windows.Forms.Label
    Friend WithEvents nudSourceColumn As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblStartIndex As System.Windows.Forms.Label
    Friend WithEvents nudStartIndex As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblLength As System.Windows.Forms.Label
    Friend WithEvents nudLength As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblExample As System.Windows.Forms.Label
    Friend WithEvents txExample As System.Windows.Forms.TextBox
    Friend WithEvents gbGlobalAppendValues As System.Windows.Forms.GroupBox
    Friend WithEvents lblPrefix As System.Windows.Forms.Label
    Friend WithEvents txPrefix As System.Windows.Forms.TextBox
    Friend WithEvents lblSuffix As System.Windows.Forms.Label
    Friend WithEvents txSuffix As System.Windows.Forms.TextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tpValue = New System.Windows.Forms.TabPage()
        Me.lblValueType = New System.Windows.Forms.Label()
        Me.cmboValueType = New System.Windows.Forms.ComboBox()
        Me.lblTableName = New System.Windows.Forms.Label()
        Me.cmboTableName = New System.Windows.Forms.ComboBox()
        Me.gbStandardValue = New System.Windows.Forms.GroupBox()
        Me.tx_SV_StandardValue = New System.Windows.Forms.TextBox()
        Me.gbIncrementedValue = New System.Windows.Forms.GroupBox()
        Me.lblStartValue = New System.Windows.Forms.Label()
        Me.nb_fv_StartValue = New MidaDex.NumberBox()
        Me.lblStepValue = New System.Windows.Forms.Label()
        Me.nbStepValue = New MidaDex.NumberBox()
        Me.gbformulaValue = New System.Windows.Forms.GroupBox()
        Me.FormulaControl1 = New MidaDex.FormulaControl()
        Me.lblValue = New System.Windows.Forms.Label()
        Me.txValue = New System.Windows.Forms.TextBox()
        Me.gbLinkedValue = New System.Windows.Forms.GroupBox()
        Me.DataGrid1 = New System.Windows.Forms.DataGrid()
        Me.chFullLinkedCell = New System.Windows.Forms.CheckBox()
        Me.lblFullLinkedCell = New System.Windows.Forms.Label()
        Me.lblSourceColumn = New System.Windows.Forms.Label()
        Me.nudSourceColumn = New System.Windows.Forms.NumericUpDown()
        Me.lblStartIndex = New System.Windows.Forms.Label()
        Me.nudStartIndex = New System.Windows.Forms.NumericUpDown()
        Me.lblLength = New System.Windows.Forms.Label()
        Me.nudLength = New System.Windows.Forms.NumericUpDown()
        Me.lblExample = New System.Windows.Forms.Label()
        Me.txExample = New System.Windows.Forms.TextBox()
        Me.gbGlobalAppendValues = New System.Windows.Forms.GroupBox()
        Me.lblPrefix = New System.Windows.Forms.Label()
        Me.txPrefix = New System.Windows.Forms.TextBox()
        Me.lblSuffix = New System.Windows.Forms.Label()
        Me.txSuffix = New System.Windows.Forms.TextBox()
        Me.TabControl1.SuspendLayout()
        Me.tpValue.SuspendLayout()
        Me.gbStandardValue.SuspendLayout()
        Me.gbIncrementedValue.SuspendLayout()
        Me.gbformulaValue.SuspendLayout()
        Me.gbLinkedValue.SuspendLayout()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSourceColumn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudStartIndex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLength, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbGlobalAppendValues.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tpValue)
        Me.TabControl1.Controls.SetChildIndex(Me.tpValue, 1)
        '
        'tpValue
        '
        Me.tpValue.Controls.Add(Me.lblValueType)
        Me.tpValue.Controls.Add(Me.cmboValueType)
        Me.tpValue.Controls.Add(Me.lblTableName)
        Me.tpValue.Controls.Add(Me.cmboTableName)
        Me.tpValue.Controls.Add(Me.gbStandardValue)
        Me.tpValue.Controls.Add(Me.gbIncrementedValue)
        Me.tpValue.Controls.Add(Me.gbformulaValue)
        Me.tpValue.Controls.Add(Me.gbLinkedValue)
        Me.tpValue.Controls.Add(Me.gbGlobalAppendValues)
        Me.tpValue.ForeColor = System.Drawing.Color.Black
        Me.tpValue.Location = New System.Drawing.Point(4, 24)
        Me.tpValue.Name = "tpValue"
        Me.tpValue.Size = New System.Drawing.Size(388, 315)
        Me.tpValue.TabIndex = 1
        Me.tpValue.Text = "Value"
        Me.ToolTip1.SetToolTip(Me.tpValue, "Place your cursor over the text for a detailed description of the property")
        Me.tpValue.UseVisualStyleBackColor = True
        '
        'lblValueType
        '
        Me.lblValueType.AutoSize = True
        Me.lblValueType.Location = New System.Drawing.Point(65, 12)
        Me.lblValueType.Name = "lblValueType"
        Me.lblValueType.TabIndex = 1
        Me.lblValueType.Text = "Value Type"
        '
        'cmboValueType
        '
        Me.cmboValueType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboValueType.Items.AddRange(New Object() {"Standard", "Incremented", "Formula", "Linked"})
        Me.cmboValueType.Location = New System.Drawing.Point(134, 4)
        Me.cmboValueType.Name = "cmboValueType"
        Me.cmboValueType.Size = New System.Drawing.Size(232, 23)
        Me.cmboValueType.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.cmboValueType, "Standard: Constant Text, Incremented: Changing by a constant value, Formula: Advanced calculation based on label number, Linked: Pulls from an external datasource")
        '
        'lblTableName
        '
        Me.lblTableName.AutoSize = True
        Me.lblTableName.Location = New System.Drawing.Point(57, 39)
        Me.lblTableName.Name = "lblTableName"
        Me.lblTableName.TabIndex = 3
        Me.lblTableName.Text = "Data Set"
        '
        'cmboTableName
        '
        Me.cmboTableName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboTableName.Location = New System.Drawing.Point(134, 33)
        Me.cmboTableName.Name = "cmboTableName"
        Me.cmboTableName.Size = New System.Drawing.Size(232, 23)
        Me.cmboTableName.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.cmboTableName, "Identifies the linked external datasource")
        '
        'gbStandardValue
        '
        Me.gbStandardValue.Controls.Add(Me.tx_SV_StandardValue)
        Me.gbStandardValue.Location = New System.Drawing.Point(22, 65)
        Me.gbStandardValue.Name = "gbStandardValue"
        Me.gbStandardValue.Size = New System.Drawing.Size(344, 186)
        Me.gbStandardValue.TabIndex = 5
        Me.gbStandardValue.TabStop = False
        Me.gbStandardValue.Text = "Standard Value"
        Me.ToolTip1.SetToolTip(Me.gbStandardValue, "Constant Value")
        '
        'tx_SV_StandardValue
        '
        Me.tx_SV_StandardValue.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tx_SV_StandardValue.Location = New System.Drawing.Point(10, 18)
        Me.tx_SV_StandardValue.Multiline = True
        Me.tx_SV_StandardValue.Name = "tx_SV_StandardValue"
        Me.tx_SV_StandardValue.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tx_SV_StandardValue.Size = New System.Drawing.Size(324, 157)
        Me.tx_SV_StandardValue.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.tx_SV_StandardValue, "Constant Value")
        '
        'gbIncrementedValue
        '
        Me.gbIncrementedValue.Controls.Add(Me.lblStartValue)
        Me.gbIncrementedValue.Controls.Add(Me.nb_fv_StartValue)
        Me.gbIncrementedValue.Controls.Add(Me.lblStepValue)
        Me.gbIncrementedValue.Controls.Add(Me.nbStepValue)
        Me.gbIncrementedValue.Location = New System.Drawing.Point(22, 65)
        Me.gbIncrementedValue.Name = "gbIncrementedValue"
        Me.gbIncrementedValue.Size = New System.Drawing.Size(344, 186)
        Me.gbIncrementedValue.TabIndex = 7
        Me.gbIncrementedValue.TabStop = False
        Me.gbIncrementedValue.Text = "Incremented Value"
        Me.ToolTip1.SetToolTip(Me.gbIncrementedValue, "Incremented Value")
        '
        'lblStartValue
        '
        Me.lblStartValue.AutoSize = True
        Me.lblStartValue.Location = New System.Drawing.Point(20, 23)
        Me.lblStartValue.Name = "lblStartValue"
        Me.lblStartValue.TabIndex = 8
        Me.lblStartValue.Text = "Start Value"
        Me.ToolTip1.SetToolTip(Me.lblStartValue, "Initial value (value of the first label)")
        '
        'nb_fv_StartValue
        '
        Me.nb_fv_StartValue.Location = New System.Drawing.Point(90, 20)
        Me.nb_fv_StartValue.Name = "nb_fv_StartValue"
        Me.nb_fv_StartValue.numberOfDecimalPlaces = 10
        Me.nb_fv_StartValue.positiveNumbersOnly = False
        Me.nb_fv_StartValue.Size = New System.Drawing.Size(237, 21)
        Me.nb_fv_StartValue.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.nb_fv_StartValue, "Initial value (value of the first label)")
        '
        'lblStepValue
        '
        Me.lblStepValue.AutoSize = True
        Me.lblStepValue.Location = New System.Drawing.Point(54, 48)
        Me.lblStepValue.Name = "lblStepValue"
        Me.lblStepValue.TabIndex = 10
        Me.lblStepValue.Text = "Step"
        Me.ToolTip1.SetToolTip(Me.lblStepValue, "Represents the amount the value will change on every label")
        '
        'nbStepValue
        '
        Me.nbStepValue.Location = New System.Drawing.Point(90, 45)
        Me.nbStepValue.Name = "nbStepValue"
        Me.nbStepValue.numberOfDecimalPlaces = 10
        Me.nbStepValue.positiveNumbersOnly = False
        Me.nbStepValue.Size = New System.Drawing.Size(237, 21)
        Me.nbStepValue.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.nbStepValue, "Represents the amount the value will change on every label")
        '
        'gbformulaValue
        '
        Me.gbformulaValue.Controls.Add(Me.FormulaControl1)
        Me.gbformulaValue.Controls.Add(Me.lblValue)
        Me.gbformulaValue.Controls.Add(Me.txValue)
        Me.gbformulaValue.Location = New System.Drawing.Point(22, 65)
        Me.gbformulaValue.Name = "gbformulaValue"
        Me.gbformulaValue.Size = New System.Drawing.Size(344, 186)
        Me.gbformulaValue.TabIndex = 12
        Me.gbformulaValue.TabStop = False
        Me.gbformulaValue.Text = "Formula"
        Me.ToolTip1.SetToolTip(Me.gbformulaValue, "Formula used to calculate a value based on the Label Number  (ie L# * 3 + 1 & ""MidaDex"" & L# * 3 + 1)")
        '
        'FormulaControl1
        '
        Me.FormulaControl1.Location = New System.Drawing.Point(10, 18)
        Me.FormulaControl1.Name = "FormulaControl1"
        Me.FormulaControl1.Size = New System.Drawing.Size(323, 100)
        Me.FormulaControl1.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.FormulaControl1, "Formula used to calculate a value")
        '
        'lblValue
        '
        Me.lblValue.AutoSize = True
        Me.lblValue.Location = New System.Drawing.Point(10, 124)
        Me.lblValue.Name = "lblValue"
        Me.lblValue.TabIndex = 14
        Me.lblValue.Text = "Value"
        Me.ToolTip1.SetToolTip(Me.lblValue, "The calculated value at the current label based on the above formula")
        '
        'txValue
        '
        Me.txValue.Location = New System.Drawing.Point(12, 140)
        Me.txValue.Multiline = True
        Me.txValue.Name = "txValue"
        Me.txValue.ReadOnly = True
        Me.txValue.Size = New System.Drawing.Size(321, 37)
        Me.txValue.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.txValue, "The calculated value at the current label based on the above formula")
        '
        'gbLinkedValue
        '
        Me.gbLinkedValue.Controls.Add(Me.DataGrid1)
        Me.gbLinkedValue.Controls.Add(Me.chFullLinkedCell)
        Me.gbLinkedValue.Controls.Add(Me.lblFullLinkedCell)
        Me.gbLinkedValue.Controls.Add(Me.lblSourceColumn)
        Me.gbLinkedValue.Controls.Add(Me.nudSourceColumn)
        Me.gbLinkedValue.Controls.Add(Me.lblStartIndex)
        Me.gbLinkedValue.Controls.Add(Me.nudStartIndex)
        Me.gbLinkedValue.Controls.Add(Me.lblLength)
        Me.gbLinkedValue.Controls.Add(Me.nudLength)
        Me.gbLinkedValue.Controls.Add(Me.lblExample)
        Me.gbLinkedValue.Controls.Add(Me.txExample)
        Me.gbLinkedValue.Location = New System.Drawing.Point(22, 65)
        Me.gbLinkedValue.Name = "gbLinkedValue"
        Me.gbLinkedValue.Size = New System.Drawing.Size(344, 186)
        Me.gbLinkedValue.TabIndex = 16
        Me.gbLinkedValue.TabStop = False
        Me.gbLinkedValue.Text = "Linked Value"
        Me.ToolTip1.SetToolTip(Me.gbLinkedValue, "Value pulled from an externally linked datasource")
        '
        'DataGrid1
        '
        Me.DataGrid1.CaptionVisible = False
        Me.DataGrid1.DataMember = ""
        Me.DataGrid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGrid1.Location = New System.Drawing.Point(10, 18)
        Me.DataGrid1.Name = "DataGrid1"
        Me.DataGrid1.ReadOnly = True
        Me.DataGrid1.Size = New System.Drawing.Size(321, 97)
        Me.DataGrid1.TabIndex = 17
        Me.ToolTip1.SetToolTip(Me.DataGrid1, "Click the column to select")
        '
        'chFullLinkedCell
        '
        Me.chFullLinkedCell.Location = New System.Drawing.Point(13, 126)
        Me.chFullLinkedCell.Name = "chFullLinkedCell"
        Me.chFullLinkedCell.Size = New System.Drawing.Size(14, 14)
        Me.chFullLinkedCell.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.chFullLinkedCell, "If checked, the full contents of the cell will be used")
        '
        'lblFullLinkedCell
        '
        Me.lblFullLinkedCell.AutoSize = True
        Me.lblFullLinkedCell.Location = New System.Drawing.Point(27, 125)
        Me.lblFullLinkedCell.Name = "lblFullLinkedCell"
        Me.lblFullLinkedCell.TabIndex = 19
        Me.lblFullLinkedCell.Text = "Full Cell"
        Me.ToolTip1.SetToolTip(Me.lblFullLinkedCell, "If checked, the full contents of the cell will be used")
        '
        'lblSourceColumn
        '
        Me.lblSourceColumn.AutoSize = True
        Me.lblSourceColumn.Location = New System.Drawing.Point(192, 126)
        Me.lblSourceColumn.Name = "lblSourceColumn"
        Me.lblSourceColumn.TabIndex = 20
        Me.lblSourceColumn.Text = "Source Column"
        Me.ToolTip1.SetToolTip(Me.lblSourceColumn, "Source Column (starting with zero)")
        '
        'nudSourceColumn
        '
        Me.nudSourceColumn.Location = New System.Drawing.Point(286, 120)
        Me.nudSourceColumn.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudSourceColumn.Name = "nudSourceColumn"
        Me.nudSourceColumn.Size = New System.Drawing.Size(48, 21)
        Me.nudSourceColumn.TabIndex = 21
        Me.ToolTip1.SetToolTip(Me.nudSourceColumn, "Source Column (starting with zero)")
        '
        'lblStartIndex
        '
        Me.lblStartIndex.AutoSize = True
        Me.lblStartIndex.Location = New System.Drawing.Point(11, 144)
        Me.lblStartIndex.Name = "lblStartIndex"
        Me.lblStartIndex.TabIndex = 22
        Me.lblStartIndex.Text = "Start Index"
        Me.ToolTip1.SetToolTip(Me.lblStartIndex, "First character to use from linked cell")
        '
        'nudStartIndex
        '
        Me.nudStartIndex.Location = New System.Drawing.Point(13, 160)
        Me.nudStartIndex.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudStartIndex.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudStartIndex.Name = "nudStartIndex"
        Me.nudStartIndex.Size = New System.Drawing.Size(48, 21)
        Me.nudStartIndex.TabIndex = 23
        Me.nudStartIndex.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ToolTip1.SetToolTip(Me.nudStartIndex, "First character to use from linked cell")
        '
        'lblLength
        '
        Me.lblLength.AutoSize = True
        Me.lblLength.Location = New System.Drawing.Point(111, 144)
        Me.lblLength.Name = "lblLength"
        Me.lblLength.TabIndex = 24
        Me.lblLength.Text = "Length"
        Me.ToolTip1.SetToolTip(Me.lblLength, "Number of characters to use from linked cell")
        '
        'nudLength
        '
        Me.nudLength.Location = New System.Drawing.Point(113, 160)
        Me.nudLength.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudLength.Name = "nudLength"
        Me.nudLength.Size = New System.Drawing.Size(48, 21)
        Me.nudLength.TabIndex = 25
        Me.nudLength.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ToolTip1.SetToolTip(Me.nudLength, "Number of characters to use from linked cell")
        '
        'lblExample
        '
        Me.lblExample.AutoSize = True
        Me.lblExample.Location = New System.Drawing.Point(192, 144)
        Me.lblExample.Name = "lblExample"
        Me.lblExample.TabIndex = 26
        Me.lblExample.Text = "Example"
        Me.ToolTip1.SetToolTip(Me.lblExample, "The value used from the linked cell")
        '
        'txExample
        '
        Me.txExample.Location = New System.Drawing.Point(194, 160)
        Me.txExample.Name = "txExample"
        Me.txExample.ReadOnly = True
        Me.txExample.Size = New System.Drawing.Size(140, 21)
        Me.txExample.TabIndex = 27
        Me.ToolTip1.SetToolTip(Me.txExample, "The value used from the linked cell")
        '
        'gbGlobalAppendValues
        '
        Me.gbGlobalAppendValues.Controls.Add(Me.lblPrefix)
        Me.gbGlobalAppendValues.Controls.Add(Me.txPrefix)
        Me.gbGlobalAppendValues.Controls.Add(Me.lblSuffix)
        Me.gbGlobalAppendValues.Controls.Add(Me.txSuffix)
        Me.gbGlobalAppendValues.Location = New System.Drawing.Point(22, 261)
        Me.gbGlobalAppendValues.Name = "gbGlobalAppendValues"
        Me.gbGlobalAppendValues.Size = New System.Drawing.Size(344, 53)
        Me.gbGlobalAppendValues.TabIndex = 28
        Me.gbGlobalAppendValues.TabStop = False
        Me.gbGlobalAppendValues.Text = "Append to the Value"
        '
        'lblPrefix
        '
        Me.lblPrefix.AutoSize = True
        Me.lblPrefix.Location = New System.Drawing.Point(9, 26)
        Me.lblPrefix.Name = "lblPrefix"
        Me.lblPrefix.TabIndex = 29
        Me.lblPrefix.Text = "Prefix"
        Me.ToolTip1.SetToolTip(Me.lblPrefix, "Appended prefix to the above value")
        '
        'txPrefix
        '
        Me.txPrefix.Location = New System.Drawing.Point(47, 20)
        Me.txPrefix.Name = "txPrefix"
        Me.txPrefix.Size = New System.Drawing.Size(114, 21)
        Me.txPrefix.TabIndex = 30
        Me.ToolTip1.SetToolTip(Me.txPrefix, "Appended prefix to the above value")
        '
        'lblSuffix
        '
        Me.lblSuffix.AutoSize = True
        Me.lblSuffix.Location = New System.Drawing.Point(181, 27)
        Me.lblSuffix.Name = "lblSuffix"
        Me.lblSuffix.TabIndex = 31
        Me.lblSuffix.Text = "Suffix"
        Me.ToolTip1.SetToolTip(Me.lblSuffix, "Appended suffix to the above value")
        '
        'txSuffix
        '
        Me.txSuffix.Location = New System.Drawing.Point(218, 20)
        Me.txSuffix.Name = "txSuffix"
        Me.txSuffix.Size = New System.Drawing.Size(114, 21)
        Me.txSuffix.TabIndex = 32
        Me.ToolTip1.SetToolTip(Me.txSuffix, "Appended suffix to the above value")
        '
        'frmDDLinkedSubComponent
        '
        Me.ClientSize = New System.Drawing.Size(412, 423)
        Me.Name = "frmDDLinkedSubComponent"
        Me.Text = "Component Properties"
        Me.TabControl1.ResumeLayout(False)
        Me.tpValue.ResumeLayout(False)
        Me.tpValue.PerformLayout()
        Me.gbStandardValue.ResumeLayout(False)
        Me.gbStandardValue.PerformLayout()
        Me.gbIncrementedValue.ResumeLayout(False)
        Me.gbIncrementedValue.PerformLayout()
        Me.gbformulaValue.ResumeLayout(False)
        Me.gbformulaValue.PerformLayout()
        Me.gbLinkedValue.ResumeLayout(False)
        Me.gbLinkedValue.PerformLayout()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSourceColumn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudStartIndex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLength, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbGlobalAppendValues.ResumeLayout(False)
        Me.gbGlobalAppendValues.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
