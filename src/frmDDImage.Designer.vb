Partial Public Class frmDDImage
    Inherits frmDDLinkedSubComponent

    Friend WithEvents butImageBrowser As System.Windows.Forms.Button

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo subError

        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)

        Exit Sub
subError:
        Debugger.errorOut("frmDDImage:Dispose", False, True, 0, Nothing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDDImage))
        Me.butImageBrowser = New System.Windows.Forms.Button()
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
        Me.lblStartIndex.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblStartIndex.Location = New System.Drawing.Point(12, 138)
        Me.ToolTip1.SetToolTip(Me.lblStartIndex, "First character to use from linked cell")
        '
        'lblLength
        '
        Me.lblLength.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblLength.Location = New System.Drawing.Point(116, 138)
        Me.ToolTip1.SetToolTip(Me.lblLength, "Number of characters to use from linked cell")
        '
        'lblFullLinkedCell
        '
        Me.lblFullLinkedCell.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblFullLinkedCell.Location = New System.Drawing.Point(27, 119)
        Me.ToolTip1.SetToolTip(Me.lblFullLinkedCell, "If checked, the full contents of the cell will be used")
        '
        'tpAnchor
        '
        Me.tpAnchor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.tpAnchor.Size = New System.Drawing.Size(388, 329)
        '
        'butAnchorBottomRight
        '
        Me.butAnchorBottomRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'butAnchorBottomCenter
        '
        Me.butAnchorBottomCenter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'butAnchorTopCenter
        '
        Me.butAnchorTopCenter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'butAnchorTopLeft
        '
        Me.butAnchorTopLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'butAnchorMiddleRight
        '
        Me.butAnchorMiddleRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'butAnchorMiddleCenter
        '
        Me.butAnchorMiddleCenter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'butAnchorMiddleLeft
        '
        Me.butAnchorMiddleLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'butAnchorBottomLeft
        '
        Me.butAnchorBottomLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'butAnchorTopRight
        '
        Me.butAnchorTopRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'GroupBox1
        '
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'lblAnchor
        '
        Me.lblAnchor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'gbLinkedValue
        '
        Me.gbLinkedValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.gbLinkedValue.Size = New System.Drawing.Size(352, 85)
        Me.ToolTip1.SetToolTip(Me.gbLinkedValue, "Value pulled from an externally linked datasource")
        '
        'gbformulaValue
        '
        Me.gbformulaValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.gbformulaValue.Location = New System.Drawing.Point(18, 60)
        Me.gbformulaValue.Size = New System.Drawing.Size(352, 47)
        Me.ToolTip1.SetToolTip(Me.gbformulaValue, "Formula used to calculate a value based on the Label Number  (ie L# * 3 + 1 & ""I" & _
                "DAutomation"" & L# * 3 + 1)")
        '
        'DataGrid1
        '
        Me.DataGrid1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.DataGrid1.Size = New System.Drawing.Size(329, 0)
        Me.ToolTip1.SetToolTip(Me.DataGrid1, "Click the column to select")
        '
        'txExample
        '
        Me.txExample.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.txExample.Location = New System.Drawing.Point(224, 154)
        Me.txExample.Size = New System.Drawing.Size(118, 18)
        Me.ToolTip1.SetToolTip(Me.txExample, "The value used from the linked cell")
        '
        'nudStartIndex
        '
        Me.nudStartIndex.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.nudStartIndex.Location = New System.Drawing.Point(13, 59)
        Me.ToolTip1.SetToolTip(Me.nudStartIndex, "First character to use from linked cell")
        '
        'nudLength
        '
        Me.nudLength.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.nudLength.Location = New System.Drawing.Point(117, 59)
        Me.ToolTip1.SetToolTip(Me.nudLength, "Number of characters to use from linked cell")
        '
        'lblExample
        '
        Me.lblExample.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblExample.Location = New System.Drawing.Point(223, 138)
        Me.ToolTip1.SetToolTip(Me.lblExample, "The value used from the linked cell")
        '
        'chFullLinkedCell
        '
        Me.chFullLinkedCell.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.chFullLinkedCell.Location = New System.Drawing.Point(13, 120)
        Me.ToolTip1.SetToolTip(Me.chFullLinkedCell, "If checked, the full contents of the cell will be used")
        '
        'lblSourceColumn
        '
        Me.lblSourceColumn.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblSourceColumn.Location = New System.Drawing.Point(223, 120)
        Me.ToolTip1.SetToolTip(Me.lblSourceColumn, "Source Column (starting with zero)")
        '
        'tpValue
        '
        Me.tpValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.tpValue.Size = New System.Drawing.Size(388, 329)
        Me.ToolTip1.SetToolTip(Me.tpValue, "Place your cursor over the text for a detailed description of the property")
        '
        'nudSourceColumn
        '
        Me.nudSourceColumn.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.nudSourceColumn.Location = New System.Drawing.Point(294, 19)
        Me.ToolTip1.SetToolTip(Me.nudSourceColumn, "Source Column (starting with zero)")
        '
        'lblValue
        '
        Me.lblValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblValue.Location = New System.Drawing.Point(10, 126)
        Me.ToolTip1.SetToolTip(Me.lblValue, "The calculated value at the current label based on the above formula")
        '
        'txValue
        '
        Me.txValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.txValue.Location = New System.Drawing.Point(10, 141)
        Me.txValue.Size = New System.Drawing.Size(332, 34)
        Me.ToolTip1.SetToolTip(Me.txValue, "The calculated value at the current label based on the above formula")
        '
        'FormulaControl1
        '
        Me.FormulaControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.FormulaControl1.Size = New System.Drawing.Size(332, 101)
        Me.ToolTip1.SetToolTip(Me.FormulaControl1, "Formula used to calculate a value")
        '
        'lblValueType
        '
        Me.lblValueType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblValueType.Location = New System.Drawing.Point(58, 12)
        '
        'txPrefix
        '
        Me.txPrefix.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.txPrefix.Location = New System.Drawing.Point(39, 20)
        Me.txPrefix.Size = New System.Drawing.Size(126, 18)
        Me.ToolTip1.SetToolTip(Me.txPrefix, "Appended prefix to the above value")
        '
        'lblPrefix
        '
        Me.lblPrefix.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblPrefix.Location = New System.Drawing.Point(9, 26)
        Me.ToolTip1.SetToolTip(Me.lblPrefix, "Appended prefix to the above value")
        '
        'lblSuffix
        '
        Me.lblSuffix.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblSuffix.Location = New System.Drawing.Point(185, 27)
        Me.ToolTip1.SetToolTip(Me.lblSuffix, "Appended suffix to the above value")
        '
        'txSuffix
        '
        Me.txSuffix.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.txSuffix.Location = New System.Drawing.Point(215, 20)
        Me.txSuffix.Size = New System.Drawing.Size(126, 18)
        Me.ToolTip1.SetToolTip(Me.txSuffix, "Appended suffix to the above value")
        '
        'cmboValueType
        '
        Me.cmboValueType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.cmboValueType.Size = New System.Drawing.Size(258, 20)
        Me.ToolTip1.SetToolTip(Me.cmboValueType, "Standard: Constant Text, Incremented: Changing by a constant value, Formula: Adva" & _
                "nced calculation based on label number, External Data: Pulls from an external dat" & _
                "asource")
        '
        'cmboTableName
        '
        Me.cmboTableName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.cmboTableName.Size = New System.Drawing.Size(258, 20)
        Me.ToolTip1.SetToolTip(Me.cmboTableName, "Identifies the linked external datasource")
        '
        'lblTableName
        '
        Me.lblTableName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblTableName.Location = New System.Drawing.Point(55, 39)
        '
        'gbIncrementedValue
        '
        Me.gbIncrementedValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.gbIncrementedValue.Location = New System.Drawing.Point(18, 60)
        Me.gbIncrementedValue.Size = New System.Drawing.Size(352, 85)
        Me.ToolTip1.SetToolTip(Me.gbIncrementedValue, "Incremented Value")
        '
        'nbStepValue
        '
        Me.nbStepValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.nbStepValue.Size = New System.Drawing.Size(245, 21)
        Me.ToolTip1.SetToolTip(Me.nbStepValue, "Represents the amount the value will change on every label")
        '
        'nb_fv_StartValue
        '
        Me.nb_fv_StartValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.nb_fv_StartValue.Size = New System.Drawing.Size(245, 21)
        Me.ToolTip1.SetToolTip(Me.nb_fv_StartValue, "Initial value (value of the first label)")
        '
        'lblStepValue
        '
        Me.lblStepValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblStepValue.Location = New System.Drawing.Point(61, 48)
        Me.ToolTip1.SetToolTip(Me.lblStepValue, "Represents the amount the value will change on every label")
        '
        'lblStartValue
        '
        Me.lblStartValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblStartValue.Location = New System.Drawing.Point(35, 23)
        Me.ToolTip1.SetToolTip(Me.lblStartValue, "Initial value (value of the first label)")
        '
        'gbStandardValue
        '
        Me.gbStandardValue.Controls.Add(Me.butImageBrowser)
        Me.gbStandardValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.gbStandardValue.Location = New System.Drawing.Point(18, 60)
        Me.gbStandardValue.Size = New System.Drawing.Size(352, 66)
        Me.ToolTip1.SetToolTip(Me.gbStandardValue, "Constant Value")
        Me.gbStandardValue.Controls.SetChildIndex(Me.tx_SV_StandardValue, 0)
        Me.gbStandardValue.Controls.SetChildIndex(Me.butImageBrowser, 0)
        '
        'tx_SV_StandardValue
        '
        Me.tx_SV_StandardValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.tx_SV_StandardValue.Size = New System.Drawing.Size(332, 151)
        Me.ToolTip1.SetToolTip(Me.tx_SV_StandardValue, "Constant Value")
        '
        'gbGlobalAppendValues
        '
        Me.gbGlobalAppendValues.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.gbGlobalAppendValues.Location = New System.Drawing.Point(18, 155)
        Me.gbGlobalAppendValues.Size = New System.Drawing.Size(352, 49)
        '
        'TabControl1
        '
        Me.TabControl1.Size = New System.Drawing.Size(396, 325)
        Me.ToolTip1.SetToolTip(Me.TabControl1, "Place your cursor over the text for a detailed description of the property")
        '
        'butOK
        '
        Me.butOK.Location = New System.Drawing.Point(149, 371)
        Me.butOK.Size = New System.Drawing.Size(82, 25)
        Me.ToolTip1.SetToolTip(Me.butOK, "Applies and Closes")
        '
        'butCancel
        '
        Me.butCancel.Location = New System.Drawing.Point(236, 371)
        Me.ToolTip1.SetToolTip(Me.butCancel, "Cancels configuration changes")
        '
        'butApply
        '
        Me.butApply.Location = New System.Drawing.Point(322, 371)
        Me.butApply.Size = New System.Drawing.Size(82, 25)
        Me.ToolTip1.SetToolTip(Me.butApply, "Applies configuration changes")
        '
        'cmbAngle
        '
        Me.ToolTip1.SetToolTip(Me.cmbAngle, "The angle of the component")
        '
        'lblLeftUnits
        '
        Me.lblLeftUnits.Location = New System.Drawing.Point(136, 76)
        Me.ToolTip1.SetToolTip(Me.lblLeftUnits, "The left most position of the component")
        '
        'lblTopUnits
        '
        Me.lblTopUnits.Location = New System.Drawing.Point(136, 137)
        Me.ToolTip1.SetToolTip(Me.lblTopUnits, "The top most position of the component")
        '
        'nbLeft
        '
        Me.ToolTip1.SetToolTip(Me.nbLeft, "The left most position of the component")
        '
        'nbTop
        '
        Me.ToolTip1.SetToolTip(Me.nbTop, "The top most position of the component")
        '
        'lblAngle
        '
        Me.lblAngle.Location = New System.Drawing.Point(40, 215)
        Me.ToolTip1.SetToolTip(Me.lblAngle, "The angle of the component")
        '
        'lblTop
        '
        Me.lblTop.Location = New System.Drawing.Point(50, 137)
        Me.ToolTip1.SetToolTip(Me.lblTop, "The top most position of the component")
        '
        'lblLeft
        '
        Me.lblLeft.Location = New System.Drawing.Point(51, 76)
        Me.ToolTip1.SetToolTip(Me.lblLeft, "The left most position of the component")
        '
        'lblHeight
        '
        Me.lblHeight.Location = New System.Drawing.Point(205, 137)
        Me.ToolTip1.SetToolTip(Me.lblHeight, "The height of the component")
        '
        'lblWidth
        '
        Me.lblWidth.Location = New System.Drawing.Point(210, 76)
        Me.ToolTip1.SetToolTip(Me.lblWidth, "The width of the component")
        '
        'nbHeight
        '
        Me.ToolTip1.SetToolTip(Me.nbHeight, "The height of the component")
        '
        'nbWidth
        '
        Me.ToolTip1.SetToolTip(Me.nbWidth, "The width of the component")
        '
        'lblHeightUnits
        '
        Me.lblHeightUnits.Location = New System.Drawing.Point(306, 137)
        Me.ToolTip1.SetToolTip(Me.lblHeightUnits, "The height of the component")
        '
        'lblWidthUnits
        '
        Me.lblWidthUnits.Location = New System.Drawing.Point(306, 76)
        Me.ToolTip1.SetToolTip(Me.lblWidthUnits, "The width of the component")
        '
        'tpPosition
        '
        Me.tpPosition.Size = New System.Drawing.Size(388, 329)
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(246, 196)
        '
        'butImageBrowser
        '
        Me.butImageBrowser.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butImageBrowser.AutoSize = True
        Me.butImageBrowser.ForeColor = System.Drawing.Color.Black
        Me.butImageBrowser.Location = New System.Drawing.Point(269, 35)
        Me.butImageBrowser.Name = "butImageBrowser"
        Me.butImageBrowser.Size = New System.Drawing.Size(72, 25)
        Me.butImageBrowser.TabIndex = 5
        Me.butImageBrowser.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.butImageBrowser, "Select an image to use")
        '
        'frmDDImage
        '
        Me.ClientSize = New System.Drawing.Size(412, 411)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(420, 431)
        Me.Name = "frmDDImage"
        Me.Text = "Image Properties"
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
