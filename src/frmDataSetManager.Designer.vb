Partial Class frmDataSetManager
    Inherits frmRoundedDialog

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents cbdataTables As System.Windows.Forms.ComboBox
    Friend WithEvents butRemove As System.Windows.Forms.Button
    Friend WithEvents butView As System.Windows.Forms.Button
    Friend WithEvents butConfigure As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDataSetManager))
        Me.cbdataTables = New System.Windows.Forms.ComboBox()
        Me.butRemove = New System.Windows.Forms.Button()
        Me.butView = New System.Windows.Forms.Button()
        Me.butConfigure = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cbdataTables
        '
        Me.cbdataTables.BackColor = System.Drawing.Color.White
        Me.cbdataTables.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbdataTables.Location = New System.Drawing.Point(7, 36)
        Me.cbdataTables.Name = "cbdataTables"
        Me.cbdataTables.Size = New System.Drawing.Size(326, 23)
        Me.cbdataTables.TabIndex = 3
        '
        'butRemove
        '
        Me.butRemove.BackColor = System.Drawing.Color.White
        Me.butRemove.ForeColor = System.Drawing.Color.Black
        Me.butRemove.Location = New System.Drawing.Point(257, 65)
        Me.butRemove.Name = "butRemove"
        Me.butRemove.Size = New System.Drawing.Size(76, 26)
        Me.butRemove.TabIndex = 4
        Me.butRemove.Text = "Remove"
        Me.butRemove.UseVisualStyleBackColor = False
        Me.butRemove.Visible = False
        '
        'butView
        '
        Me.butView.BackColor = System.Drawing.Color.White
        Me.butView.ForeColor = System.Drawing.Color.Black
        Me.butView.Location = New System.Drawing.Point(7, 65)
        Me.butView.Name = "butView"
        Me.butView.Size = New System.Drawing.Size(77, 26)
        Me.butView.TabIndex = 7
        Me.butView.Text = "Edit"
        Me.butView.UseVisualStyleBackColor = False
        Me.butView.Visible = False
        '
        'butConfigure
        '
        Me.butConfigure.BackColor = System.Drawing.Color.White
        Me.butConfigure.ForeColor = System.Drawing.Color.Black
        Me.butConfigure.Location = New System.Drawing.Point(132, 65)
        Me.butConfigure.Name = "butConfigure"
        Me.butConfigure.Size = New System.Drawing.Size(77, 26)
        Me.butConfigure.TabIndex = 9
        Me.butConfigure.Text = "Configure"
        Me.butConfigure.UseVisualStyleBackColor = False
        Me.butConfigure.Visible = False
        '
        'frmDataSetManager
        '
        Me.ClientSize = New System.Drawing.Size(338, 97)
        Me.Controls.Add(Me.butConfigure)
        Me.Controls.Add(Me.butView)
        Me.Controls.Add(Me.butRemove)
        Me.Controls.Add(Me.cbdataTables)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDataSetManager"
        Me.Text = "Data Set Manager"
        Me.Controls.SetChildIndex(Me.cbdataTables, 0)
        Me.Controls.SetChildIndex(Me.butRemove, 0)
        Me.Controls.SetChildIndex(Me.butView, 0)
        Me.Controls.SetChildIndex(Me.butConfigure, 0)
        Me.ResumeLayout(False)

    End Sub
End Class
