Partial Class frmLinkExternalSource
    Inherits MidaDex.frmRoundedDialog

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo ErrorHandler

        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
        Exit Sub

ErrorHandler:
        Call MidaDex.Debugger.errorOut("frmLinkExternalSource:Dispose", False, True, 0, Nothing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents DataGrid1 As System.Windows.Forms.DataGrid
    Friend WithEvents lblExternalDataType As System.Windows.Forms.Label
    Friend WithEvents cmboDataSourceType As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents butLinkData As System.Windows.Forms.Button
    Friend WithEvents ckHeaderRow As System.Windows.Forms.CheckBox
    Friend WithEvents lblSourceTable As System.Windows.Forms.Label
    Friend WithEvents cmboSourceTable As System.Windows.Forms.ComboBox
    Friend WithEvents lblSourcePath As System.Windows.Forms.Label
    Friend WithEvents txSourcePath As System.Windows.Forms.TextBox
    Friend WithEvents butFindData As System.Windows.Forms.Button
    Friend WithEvents butRemoveLink As System.Windows.Forms.Button
    Friend WithEvents butClose As System.Windows.Forms.Button
    Friend WithEvents ckEmbedData As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblDataBaseName As System.Windows.Forms.Label
    Friend WithEvents lblHeaderRow As System.Windows.Forms.Label
    Friend WithEvents lblEmbedData As System.Windows.Forms.Label
    Friend WithEvents cmboDataBaseName As System.Windows.Forms.ComboBox
    Friend WithEvents myHelpProvider1 As myHelpProvider
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLinkExternalSource))
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.DataGrid1 = New System.Windows.Forms.DataGrid()
        Me.lblExternalDataType = New System.Windows.Forms.Label()
        Me.cmboDataSourceType = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmboDataBaseName = New System.Windows.Forms.ComboBox()
        Me.lblEmbedData = New System.Windows.Forms.Label()
        Me.lblHeaderRow = New System.Windows.Forms.Label()
        Me.lblDataBaseName = New System.Windows.Forms.Label()
        Me.ckEmbedData = New System.Windows.Forms.CheckBox()
        Me.butLinkData = New System.Windows.Forms.Button()
        Me.ckHeaderRow = New System.Windows.Forms.CheckBox()
        Me.lblSourceTable = New System.Windows.Forms.Label()
        Me.cmboSourceTable = New System.Windows.Forms.ComboBox()
        Me.lblSourcePath = New System.Windows.Forms.Label()
        Me.txSourcePath = New System.Windows.Forms.TextBox()
        Me.butFindData = New System.Windows.Forms.Button()
        Me.butRemoveLink = New System.Windows.Forms.Button()
        Me.butClose = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.myHelpProvider1 = New MidaDex.myHelpProvider()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGrid1
        '
        Me.DataGrid1.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGrid1.CaptionText = "No Linked Data"
        Me.DataGrid1.DataMember = ""
        Me.DataGrid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGrid1.Location = New System.Drawing.Point(10, 244)
        Me.DataGrid1.Name = "DataGrid1"
        Me.DataGrid1.ReadOnly = True
        Me.DataGrid1.Size = New System.Drawing.Size(412, 155)
        Me.DataGrid1.TabIndex = 26
        '
        'lblExternalDataType
        '
        Me.lblExternalDataType.AutoSize = True
        Me.lblExternalDataType.Location = New System.Drawing.Point(20, 44)
        Me.lblExternalDataType.Name = "lblExternalDataType"
        Me.lblExternalDataType.Size = New System.Drawing.Size(110, 15)
        Me.lblExternalDataType.TabIndex = 25
        Me.lblExternalDataType.Text = "External Data Type"
        '
        'cmboDataSourceType
        '
        Me.cmboDataSourceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboDataSourceType.Location = New System.Drawing.Point(136, 36)
        Me.cmboDataSourceType.Name = "cmboDataSourceType"
        Me.cmboDataSourceType.Size = New System.Drawing.Size(277, 23)
        Me.cmboDataSourceType.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmboDataBaseName)
        Me.GroupBox1.Controls.Add(Me.lblEmbedData)
        Me.GroupBox1.Controls.Add(Me.lblHeaderRow)
        Me.GroupBox1.Controls.Add(Me.lblDataBaseName)
        Me.GroupBox1.Controls.Add(Me.ckEmbedData)
        Me.GroupBox1.Controls.Add(Me.butLinkData)
        Me.GroupBox1.Controls.Add(Me.ckHeaderRow)
        Me.GroupBox1.Controls.Add(Me.lblSourceTable)
        Me.GroupBox1.Controls.Add(Me.cmboSourceTable)
        Me.GroupBox1.Controls.Add(Me.lblSourcePath)
        Me.GroupBox1.Controls.Add(Me.txSourcePath)
        Me.GroupBox1.Controls.Add(Me.butFindData)
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Location = New System.Drawing.Point(10, 59)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(412, 181)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Access"
        Me.GroupBox1.Visible = False
        '
        'cmboDataBaseName
        '
        Me.cmboDataBaseName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboDataBaseName.ItemHeight = 15
        Me.cmboDataBaseName.Location = New System.Drawing.Point(126, 83)
        Me.cmboDataBaseName.Name = "cmboDataBaseName"
        Me.cmboDataBaseName.Size = New System.Drawing.Size(277, 23)
        Me.cmboDataBaseName.TabIndex = 28
        '
        'lblEmbedData
        '
        Me.lblEmbedData.AutoSize = True
        Me.lblEmbedData.Location = New System.Drawing.Point(200, 145)
        Me.lblEmbedData.Name = "lblEmbedData"
        Me.lblEmbedData.Size = New System.Drawing.Size(76, 15)
        Me.lblEmbedData.TabIndex = 27
        Me.lblEmbedData.Text = "Embed Data"
        '
        'lblHeaderRow
        '
        Me.lblHeaderRow.AutoSize = True
        Me.lblHeaderRow.Location = New System.Drawing.Point(200, 50)
        Me.lblHeaderRow.Name = "lblHeaderRow"
        Me.lblHeaderRow.Size = New System.Drawing.Size(76, 15)
        Me.lblHeaderRow.TabIndex = 26
        Me.lblHeaderRow.Text = "Header Row"
        '
        'lblDataBaseName
        '
        Me.lblDataBaseName.AutoSize = True
        Me.lblDataBaseName.Location = New System.Drawing.Point(10, 91)
        Me.lblDataBaseName.Name = "lblDataBaseName"
        Me.lblDataBaseName.Size = New System.Drawing.Size(98, 15)
        Me.lblDataBaseName.TabIndex = 25
        Me.lblDataBaseName.Text = "Database Name"
        Me.lblDataBaseName.Visible = False
        '
        'ckEmbedData
        '
        Me.ckEmbedData.Location = New System.Drawing.Point(182, 146)
        Me.ckEmbedData.Name = "ckEmbedData"
        Me.ckEmbedData.Size = New System.Drawing.Size(14, 14)
        Me.ckEmbedData.TabIndex = 12
        '
        'butLinkData
        '
        Me.butLinkData.BackColor = System.Drawing.Color.White
        Me.butLinkData.ForeColor = System.Drawing.Color.Black
        Me.butLinkData.Location = New System.Drawing.Point(307, 146)
        Me.butLinkData.Name = "butLinkData"
        Me.butLinkData.Size = New System.Drawing.Size(96, 26)
        Me.butLinkData.TabIndex = 13
        Me.butLinkData.Text = "Link Data"
        Me.butLinkData.UseVisualStyleBackColor = False
        '
        'ckHeaderRow
        '
        Me.ckHeaderRow.Location = New System.Drawing.Point(182, 51)
        Me.ckHeaderRow.Name = "ckHeaderRow"
        Me.ckHeaderRow.Size = New System.Drawing.Size(14, 14)
        Me.ckHeaderRow.TabIndex = 8
        '
        'lblSourceTable
        '
        Me.lblSourceTable.AutoSize = True
        Me.lblSourceTable.Location = New System.Drawing.Point(10, 126)
        Me.lblSourceTable.Name = "lblSourceTable"
        Me.lblSourceTable.Size = New System.Drawing.Size(80, 15)
        Me.lblSourceTable.TabIndex = 10
        Me.lblSourceTable.Text = "Source Table"
        '
        'cmboSourceTable
        '
        Me.cmboSourceTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboSourceTable.ItemHeight = 15
        Me.cmboSourceTable.Location = New System.Drawing.Point(126, 117)
        Me.cmboSourceTable.Name = "cmboSourceTable"
        Me.cmboSourceTable.Size = New System.Drawing.Size(277, 23)
        Me.cmboSourceTable.TabIndex = 11
        '
        'lblSourcePath
        '
        Me.lblSourcePath.AutoSize = True
        Me.lblSourcePath.Location = New System.Drawing.Point(10, 31)
        Me.lblSourcePath.Name = "lblSourcePath"
        Me.lblSourcePath.Size = New System.Drawing.Size(74, 15)
        Me.lblSourcePath.TabIndex = 8
        Me.lblSourcePath.Text = "Source Path"
        '
        'txSourcePath
        '
        Me.txSourcePath.Enabled = False
        Me.txSourcePath.Location = New System.Drawing.Point(126, 24)
        Me.txSourcePath.Name = "txSourcePath"
        Me.txSourcePath.Size = New System.Drawing.Size(277, 21)
        Me.txSourcePath.TabIndex = 7
        '
        'butFindData
        '
        Me.butFindData.BackColor = System.Drawing.Color.White
        Me.butFindData.ForeColor = System.Drawing.Color.Black
        Me.butFindData.Location = New System.Drawing.Point(307, 51)
        Me.butFindData.Name = "butFindData"
        Me.butFindData.Size = New System.Drawing.Size(96, 26)
        Me.butFindData.TabIndex = 9
        Me.butFindData.Text = "Search"
        Me.butFindData.UseVisualStyleBackColor = False
        '
        'butRemoveLink
        '
        Me.butRemoveLink.BackColor = System.Drawing.Color.White
        Me.butRemoveLink.ForeColor = System.Drawing.Color.Black
        Me.butRemoveLink.Location = New System.Drawing.Point(10, 407)
        Me.butRemoveLink.Name = "butRemoveLink"
        Me.butRemoveLink.Size = New System.Drawing.Size(96, 26)
        Me.butRemoveLink.TabIndex = 14
        Me.butRemoveLink.Text = "Remove Link"
        Me.butRemoveLink.UseVisualStyleBackColor = False
        '
        'butClose
        '
        Me.butClose.BackColor = System.Drawing.Color.White
        Me.butClose.ForeColor = System.Drawing.Color.Black
        Me.butClose.Location = New System.Drawing.Point(326, 407)
        Me.butClose.Name = "butClose"
        Me.butClose.Size = New System.Drawing.Size(96, 26)
        Me.butClose.TabIndex = 15
        Me.butClose.Text = "Close"
        Me.butClose.UseVisualStyleBackColor = False
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 1500
        '
        'myHelpProvider1
        '
        Me.myHelpProvider1.HelpNamespace = "http://www.labelhelp.example/labelsoftware/LabelSoftwareManual.html"
        '
        'frmLinkExternalSource
        '
        Me.AutoSize = False
        Me.ClientSize = New System.Drawing.Size(431, 444)
        Me.Controls.Add(Me.butClose)
        Me.Controls.Add(Me.butRemoveLink)
        Me.Controls.Add(Me.DataGrid1)
        Me.Controls.Add(Me.lblExternalDataType)
        Me.Controls.Add(Me.cmboDataSourceType)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmLinkExternalSource"
        Me.myHelpProvider1.SetShowHelp(Me, True)
        Me.Text = "External Data"
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.cmboDataSourceType, 0)
        Me.Controls.SetChildIndex(Me.lblExternalDataType, 0)
        Me.Controls.SetChildIndex(Me.DataGrid1, 0)
        Me.Controls.SetChildIndex(Me.butRemoveLink, 0)
        Me.Controls.SetChildIndex(Me.butClose, 0)
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
