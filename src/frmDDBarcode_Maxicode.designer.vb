Imports System.ComponentModel

Partial Class frmDDBarcode_Maxicode
    Inherits MidaDex.frmDDLinkedSubComponent

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo errorHandle
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            If Not (mBarcodeForm Is Nothing) Then
                mBarcodeForm.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
        Exit Sub
errorHandle:
        errorOut("frmDDBarcode_Maxicode:Dispose", False, True, 0, Nothing)
    End Sub
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDDBarcode_Maxicode))
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.tpAnchor.SuspendLayout()
        Me.gbLinkedValue.SuspendLayout()
        Me.gbformulaValue.SuspendLayout()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudStartIndex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLength, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpValue.SuspendLayout()
        CType(Me.nudSourceColumn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbIncrementedValue.SuspendLayout()
        Me.gbStandardValue.SuspendLayout()
        Me.gbGlobalAppendValues.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tpPosition.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblStartIndex
        '
        Me.lblStartIndex.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblStartIndex.Location = New System.Drawing.Point(11, 144)
        Me.lblStartIndex.Size = New System.Drawing.Size(65, 15)
        Me.ToolTip1.SetToolTip(Me.lblStartIndex, "First character to use from linked cell")
        '
        'lblLength
        '
        Me.lblLength.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblLength.Location = New System.Drawing.Point(111, 144)
        Me.lblLength.Size = New System.Drawing.Size(45, 15)
        Me.ToolTip1.SetToolTip(Me.lblLength, "Number of characters to use from linked cell")
        '
        'lblFullLinkedCell
        '
        Me.lblFullLinkedCell.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblFullLinkedCell.Location = New System.Drawing.Point(27, 125)
        Me.lblFullLinkedCell.Size = New System.Drawing.Size(51, 15)
        Me.ToolTip1.SetToolTip(Me.lblFullLinkedCell, "If checked, the full contents of the cell will be used")
        '
        'tpAnchor
        '
        Me.tpAnchor.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'butAnchorBottomRight
        '
        Me.butAnchorBottomRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'butAnchorBottomCenter
        '
        Me.butAnchorBottomCenter.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'butAnchorTopCenter
        '
        Me.butAnchorTopCenter.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'butAnchorTopLeft
        '
        Me.butAnchorTopLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'butAnchorMiddleRight
        '
        Me.butAnchorMiddleRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'butAnchorMiddleCenter
        '
        Me.butAnchorMiddleCenter.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'butAnchorMiddleLeft
        '
        Me.butAnchorMiddleLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'butAnchorBottomLeft
        '
        Me.butAnchorBottomLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'butAnchorTopRight
        '
        Me.butAnchorTopRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'GroupBox1
        '
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'lblAnchor
        '
        Me.lblAnchor.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblAnchor.Size = New System.Drawing.Size(369, 45)
        '
        'gbLinkedValue
        '
        Me.gbLinkedValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.gbLinkedValue.Location = New System.Drawing.Point(22, 65)
        Me.gbLinkedValue.Size = New System.Drawing.Size(344, 186)
        Me.ToolTip1.SetToolTip(Me.gbLinkedValue, "Value pulled from an externally linked datasource")
        '
        'gbformulaValue
        '
        Me.gbformulaValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.gbformulaValue.Location = New System.Drawing.Point(22, 65)
        Me.gbformulaValue.Size = New System.Drawing.Size(344, 186)
        Me.ToolTip1.SetToolTip(Me.gbformulaValue, "Formula used to calculate a value based on the Label Number  (ie L# * 3 + 1 & ""ID" & _
        "Automation"" & L# * 3 + 1)")
        '
        'DataGrid1
        '
        Me.DataGrid1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.DataGrid1.Size = New System.Drawing.Size(321, 97)
        Me.ToolTip1.SetToolTip(Me.DataGrid1, "Click the column to select")
        '
        'txExample
        '
        Me.txExample.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.txExample.Location = New System.Drawing.Point(194, 160)
        Me.txExample.Size = New System.Drawing.Size(140, 21)
        Me.ToolTip1.SetToolTip(Me.txExample, "The value used from the linked cell")
        '
        'nudStartIndex
        '
        Me.nudStartIndex.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.nudStartIndex.Location = New System.Drawing.Point(13, 160)
        Me.nudStartIndex.Size = New System.Drawing.Size(48, 21)
        Me.ToolTip1.SetToolTip(Me.nudStartIndex, "First character to use from linked cell")
        '
        'nudLength
        '
        Me.nudLength.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.nudLength.Location = New System.Drawing.Point(113, 160)
        Me.nudLength.Size = New System.Drawing.Size(48, 21)
        Me.ToolTip1.SetToolTip(Me.nudLength, "Number of characters to use from linked cell")
        '
        'lblExample
        '
        Me.lblExample.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblExample.Location = New System.Drawing.Point(192, 144)
        Me.lblExample.Size = New System.Drawing.Size(56, 15)
        Me.ToolTip1.SetToolTip(Me.lblExample, "The value used from the linked cell")
        '
        'chFullLinkedCell
        '
        Me.chFullLinkedCell.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.chFullLinkedCell.Location = New System.Drawing.Point(13, 126)
        Me.ToolTip1.SetToolTip(Me.chFullLinkedCell, "If checked, the full contents of the cell will be used")
        '
        'lblSourceColumn
        '
        Me.lblSourceColumn.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblSourceColumn.Location = New System.Drawing.Point(192, 126)
        Me.lblSourceColumn.Size = New System.Drawing.Size(92, 15)
        Me.ToolTip1.SetToolTip(Me.lblSourceColumn, "Source Column (starting with zero)")
        '
        'tpValue
        '
        Me.tpValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.ToolTip1.SetToolTip(Me.tpValue, "Place your cursor over the text for a detailed description of the property")
        '
        'nudSourceColumn
        '
        Me.nudSourceColumn.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.nudSourceColumn.Location = New System.Drawing.Point(286, 120)
        Me.nudSourceColumn.Size = New System.Drawing.Size(48, 21)
        Me.ToolTip1.SetToolTip(Me.nudSourceColumn, "Source Column (starting with zero)")
        '
        'lblValue
        '
        Me.lblValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblValue.Location = New System.Drawing.Point(10, 145)
        Me.lblValue.Size = New System.Drawing.Size(38, 15)
        Me.ToolTip1.SetToolTip(Me.lblValue, "The calculated value at the current label based on the above formula")
        '
        'txValue
        '
        Me.txValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.txValue.Location = New System.Drawing.Point(12, 144)
        Me.txValue.Size = New System.Drawing.Size(321, 37)
        Me.ToolTip1.SetToolTip(Me.txValue, "The calculated value at the current label based on the above formula")
        '
        'FormulaControl1
        '
        Me.FormulaControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.FormulaControl1.Size = New System.Drawing.Size(323, 120)
        Me.ToolTip1.SetToolTip(Me.FormulaControl1, "Formula used to calculate a value")
        '
        'lblValueType
        '
        Me.lblValueType.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblValueType.Location = New System.Drawing.Point(65, 12)
        Me.lblValueType.Size = New System.Drawing.Size(67, 15)
        '
        'txPrefix
        '
        Me.txPrefix.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.txPrefix.Location = New System.Drawing.Point(47, 20)
        Me.txPrefix.Size = New System.Drawing.Size(114, 21)
        Me.ToolTip1.SetToolTip(Me.txPrefix, "Appended prefix to the above value")
        '
        'lblPrefix
        '
        Me.lblPrefix.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblPrefix.Location = New System.Drawing.Point(9, 26)
        Me.lblPrefix.Size = New System.Drawing.Size(38, 15)
        Me.ToolTip1.SetToolTip(Me.lblPrefix, "Appended prefix to the above value")
        '
        'lblSuffix
        '
        Me.lblSuffix.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblSuffix.Location = New System.Drawing.Point(181, 27)
        Me.lblSuffix.Size = New System.Drawing.Size(37, 15)
        Me.ToolTip1.SetToolTip(Me.lblSuffix, "Appended suffix to the above value")
        '
        'txSuffix
        '
        Me.txSuffix.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.txSuffix.Location = New System.Drawing.Point(218, 20)
        Me.txSuffix.Size = New System.Drawing.Size(114, 21)
        Me.ToolTip1.SetToolTip(Me.txSuffix, "Appended suffix to the above value")
        '
        'cmboValueType
        '
        Me.cmboValueType.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.cmboValueType.Location = New System.Drawing.Point(134, 4)
        Me.cmboValueType.Size = New System.Drawing.Size(232, 23)
        Me.ToolTip1.SetToolTip(Me.cmboValueType, "Standard: Constant Text, Incremented: Changing by a constant value, Formula: Advan" & _
        "ced calculation based on label number, External Data: Pulls from an external data" & _
        "source")
        '
        'cmboTableName
        '
        Me.cmboTableName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.cmboTableName.Location = New System.Drawing.Point(134, 33)
        Me.cmboTableName.Size = New System.Drawing.Size(232, 23)
        Me.ToolTip1.SetToolTip(Me.cmboTableName, "Identifies the linked external datasource")
        '
        'lblTableName
        '
        Me.lblTableName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblTableName.Location = New System.Drawing.Point(57, 39)
        Me.lblTableName.Size = New System.Drawing.Size(75, 15)
        '
        'gbIncrementedValue
        '
        Me.gbIncrementedValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.gbIncrementedValue.Location = New System.Drawing.Point(22, 65)
        Me.gbIncrementedValue.Size = New System.Drawing.Size(344, 186)
        Me.ToolTip1.SetToolTip(Me.gbIncrementedValue, "Incremented Value")
        '
        'nbStepValue
        '
        Me.nbStepValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.nbStepValue.Size = New System.Drawing.Size(237, 21)
        Me.ToolTip1.SetToolTip(Me.nbStepValue, "Represents the amount the value will change on every label")
        '
        'nb_fv_StartValue
        '
        Me.nb_fv_StartValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.nb_fv_StartValue.Size = New System.Drawing.Size(237, 21)
        Me.ToolTip1.SetToolTip(Me.nb_fv_StartValue, "Initial value (value of the first label)")
        '
        'lblStepValue
        '
        Me.lblStepValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblStepValue.Location = New System.Drawing.Point(54, 48)
        Me.lblStepValue.Size = New System.Drawing.Size(32, 15)
        Me.ToolTip1.SetToolTip(Me.lblStepValue, "Represents the amount the value will change on every label")
        '
        'lblStartValue
        '
        Me.lblStartValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblStartValue.Location = New System.Drawing.Point(20, 23)
        Me.lblStartValue.Size = New System.Drawing.Size(66, 15)
        Me.ToolTip1.SetToolTip(Me.lblStartValue, "Initial value (value of the first label)")
        '
        'gbStandardValue
        '
        Me.gbStandardValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.gbStandardValue.Location = New System.Drawing.Point(22, 65)
        Me.gbStandardValue.Size = New System.Drawing.Size(344, 186)
        Me.ToolTip1.SetToolTip(Me.gbStandardValue, "Constant Value")
        '
        'tx_SV_StandardValue
        '
        Me.tx_SV_StandardValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.tx_SV_StandardValue.Size = New System.Drawing.Size(324, 157)
        Me.ToolTip1.SetToolTip(Me.tx_SV_StandardValue, "Constant Value")
        '
        'gbGlobalAppendValues
        '
        Me.gbGlobalAppendValues.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.gbGlobalAppendValues.Location = New System.Drawing.Point(22, 261)
        Me.gbGlobalAppendValues.Size = New System.Drawing.Size(344, 53)
        '
        'TabControl1
        '
        Me.TabControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.TabControl1.Multiline = True
        Me.ToolTip1.SetToolTip(Me.TabControl1, "Place your cursor over the text for a detailed description of the property")
        '
        'butOK
        '
        Me.butOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.ToolTip1.SetToolTip(Me.butOK, "Applies and Closes")
        '
        'butCancel
        '
        Me.butCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.ToolTip1.SetToolTip(Me.butCancel, "Cancels configuration changes")
        '
        'butApply
        '
        Me.butApply.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.ToolTip1.SetToolTip(Me.butApply, "Applies configuration changes")
        '
        'cmbAngle
        '
        Me.cmbAngle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.cmbAngle.Size = New System.Drawing.Size(58, 23)
        Me.ToolTip1.SetToolTip(Me.cmbAngle, "The angle of the component")
        '
        'lblLeftUnits
        '
        Me.lblLeftUnits.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblLeftUnits.Size = New System.Drawing.Size(33, 15)
        Me.ToolTip1.SetToolTip(Me.lblLeftUnits, "The left most position of the component")
        '
        'lblTopUnits
        '
        Me.lblTopUnits.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblTopUnits.Size = New System.Drawing.Size(33, 15)
        Me.ToolTip1.SetToolTip(Me.lblTopUnits, "The top most position of the component")
        '
        'nbLeft
        '
        Me.nbLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.ToolTip1.SetToolTip(Me.nbLeft, "The left most position of the component")
        '
        'nbTop
        '
        Me.nbTop.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.ToolTip1.SetToolTip(Me.nbTop, "The top most position of the component")
        '
        'lblAngle
        '
        Me.lblAngle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblAngle.Size = New System.Drawing.Size(38, 15)
        Me.ToolTip1.SetToolTip(Me.lblAngle, "The angle of the component")
        '
        'lblTop
        '
        Me.lblTop.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblTop.Size = New System.Drawing.Size(28, 15)
        Me.ToolTip1.SetToolTip(Me.lblTop, "The top most position of the component")
        '
        'lblLeft
        '
        Me.lblLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblLeft.Size = New System.Drawing.Size(27, 15)
        Me.ToolTip1.SetToolTip(Me.lblLeft, "The left most position of the component")
        '
        'lblHeight
        '
        Me.lblHeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblHeight.Size = New System.Drawing.Size(43, 15)
        Me.ToolTip1.SetToolTip(Me.lblHeight, "The height of the component")
        '
        'lblWidth
        '
        Me.lblWidth.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblWidth.Size = New System.Drawing.Size(38, 15)
        Me.ToolTip1.SetToolTip(Me.lblWidth, "The width of the component")
        '
        'nbHeight
        '
        Me.nbHeight.Enabled = False
        Me.nbHeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.ToolTip1.SetToolTip(Me.nbHeight, "The height of the component")
        '
        'nbWidth
        '
        Me.nbWidth.Enabled = False
        Me.nbWidth.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.ToolTip1.SetToolTip(Me.nbWidth, "The width of the component")
        '
        'lblHeightUnits
        '
        Me.lblHeightUnits.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblHeightUnits.Size = New System.Drawing.Size(33, 15)
        Me.ToolTip1.SetToolTip(Me.lblHeightUnits, "The height of the component")
        '
        'lblWidthUnits
        '
        Me.lblWidthUnits.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblWidthUnits.Size = New System.Drawing.Size(33, 15)
        Me.ToolTip1.SetToolTip(Me.lblWidthUnits, "The width of the component")
        '
        'tpPosition
        '
        Me.tpPosition.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'PictureBox1
        '
        Me.PictureBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'frmDDBarcode_Maxicode
        '
        Me.ClientSize = New System.Drawing.Size(420, 450)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDDBarcode_Maxicode"
        Me.Text = "Maxicode Barcode Properties"
        Me.ToolTip1.SetToolTip(Me, "Place your cursor over the text for a detailed description of the property")
        Me.tpAnchor.ResumeLayout(False)
        Me.tpAnchor.PerformLayout()
        Me.gbLinkedValue.ResumeLayout(False)
        Me.gbLinkedValue.PerformLayout()
        Me.gbformulaValue.ResumeLayout(False)
        Me.gbformulaValue.PerformLayout()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudStartIndex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLength, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpValue.ResumeLayout(False)
        Me.tpValue.PerformLayout()
        CType(Me.nudSourceColumn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbIncrementedValue.ResumeLayout(False)
        Me.gbIncrementedValue.PerformLayout()
        Me.gbStandardValue.ResumeLayout(False)
        Me.gbStandardValue.PerformLayout()
        Me.gbGlobalAppendValues.ResumeLayout(False)
        Me.gbGlobalAppendValues.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.tpPosition.ResumeLayout(False)
        Me.tpPosition.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
