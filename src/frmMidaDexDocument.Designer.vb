Imports Debugger = MidaDex.Debugger

Partial Public Class frmMidaDexDocument
    Inherits frmBaseForm

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo Err
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            If Not (DesignSpace1 Is Nothing) Then
            End If
            If Not (StatusBar1 Is Nothing) Then
                StatusBar1.Dispose()
            End If
            If Not (sbPnlCursorLocationX Is Nothing) Then
                sbPnlCursorLocationX.Dispose()
            End If
            If Not (sbPnlCursorLeft Is Nothing) Then
                sbPnlCursorLeft.Dispose()
            End If
            If Not (sbPnlCursorLocationY Is Nothing) Then
                sbPnlCursorLocationY.Dispose()
            End If
            If Not (sbPnlCursorTop Is Nothing) Then
                sbPnlCursorTop.Dispose()
            End If
            If Not (sbPnlZoom Is Nothing) Then
                sbPnlZoom.Dispose()
            End If
            If Not (nudCurrentLabelNumber Is Nothing) Then
                nudCurrentLabelNumber.Dispose()
            End If
            If Not (lblLabelNumber Is Nothing) Then
                lblLabelNumber.Dispose()
            End If
            If Not (ToolTip1 Is Nothing) Then
                ToolTip1.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)

        components = Nothing
        DesignSpace1 = Nothing
        StatusBar1 = Nothing
        sbPnlCursorLocationX = Nothing
        sbPnlCursorLeft = Nothing
        sbPnlCursorLocationY = Nothing
        sbPnlCursorTop = Nothing
        sbPnlZoom = Nothing
        nudCurrentLabelNumber = Nothing
        lblLabelNumber = Nothing
        ToolTip1 = Nothing
        Exit Sub
Err:
        Debugger.errorOut("frmMidaDexDocument:Dispose", False, True, 0, Nothing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents DesignSpace1 As DesignSpace
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents sbPnlCursorLocationX As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbPnlCursorLeft As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbPnlCursorLocationY As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbPnlCursorTop As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbPnlZoom As System.Windows.Forms.StatusBarPanel
    Friend WithEvents nudCurrentLabelNumber As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblLabelNumber As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.sbPnlZoom = New System.Windows.Forms.StatusBarPanel
        Me.sbPnlCursorLocationX = New System.Windows.Forms.StatusBarPanel
        Me.sbPnlCursorLocationY = New System.Windows.Forms.StatusBarPanel
        Me.sbPnlCursorLeft = New System.Windows.Forms.StatusBarPanel
        Me.sbPnlCursorTop = New System.Windows.Forms.StatusBarPanel
        Me.nudCurrentLabelNumber = New System.Windows.Forms.NumericUpDown
        Me.lblLabelNumber = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.DesignSpace1 = New MidaDex.DesignSpace
        CType(Me.sbPnlZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbPnlCursorLocationX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbPnlCursorLocationY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbPnlCursorLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbPnlCursorTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudCurrentLabelNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 359)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.sbPnlZoom, Me.sbPnlCursorLocationX, Me.sbPnlCursorLocationY, Me.sbPnlCursorLeft, Me.sbPnlCursorTop})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(768, 22)
        Me.StatusBar1.TabIndex = 1
        Me.StatusBar1.Text = "StatusBar1"
        '
        'sbPnlZoom
        '
        Me.sbPnlZoom.Name = "sbPnlZoom"
        Me.sbPnlZoom.Text = "Zoom: 100%"
        '
        'sbPnlCursorLocationX
        '
        Me.sbPnlCursorLocationX.MinWidth = 50
        Me.sbPnlCursorLocationX.Name = "sbPnlCursorLocationX"
        Me.sbPnlCursorLocationX.Text = "X: 0.000000"
        '
        'sbPnlCursorLocationY
        '
        Me.sbPnlCursorLocationY.MinWidth = 50
        Me.sbPnlCursorLocationY.Name = "sbPnlCursorLocationY"
        Me.sbPnlCursorLocationY.Text = "Y: 0.000000"
        '
        'sbPnlCursorLeft
        '
        Me.sbPnlCursorLeft.MinWidth = 50
        Me.sbPnlCursorLeft.Name = "sbPnlCursorLeft"
        Me.sbPnlCursorLeft.Text = "Left: 0.000000"
        '
        'sbPnlCursorTop
        '
        Me.sbPnlCursorTop.MinWidth = 50
        Me.sbPnlCursorTop.Name = "sbPnlCursorTop"
        Me.sbPnlCursorTop.Text = "Top:  0.000000"
        '
        'nudCurrentLabelNumber
        '
        Me.nudCurrentLabelNumber.AllowDrop = True
        Me.nudCurrentLabelNumber.Location = New System.Drawing.Point(97, 2)
        Me.nudCurrentLabelNumber.Margin = New System.Windows.Forms.Padding(0)
        Me.nudCurrentLabelNumber.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudCurrentLabelNumber.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudCurrentLabelNumber.Name = "nudCurrentLabelNumber"
        Me.nudCurrentLabelNumber.Size = New System.Drawing.Size(64, 21)
        Me.nudCurrentLabelNumber.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.nudCurrentLabelNumber, "The label number of the label represented below")
        Me.nudCurrentLabelNumber.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblLabelNumber
        '
        Me.lblLabelNumber.AutoSize = True
        Me.lblLabelNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLabelNumber.ForeColor = System.Drawing.Color.White
        Me.lblLabelNumber.Location = New System.Drawing.Point(0, 6)
        Me.lblLabelNumber.Margin = New System.Windows.Forms.Padding(0)
        Me.lblLabelNumber.Name = "lblLabelNumber"
        Me.lblLabelNumber.Size = New System.Drawing.Size(86, 15)
        Me.lblLabelNumber.TabIndex = 3
        Me.lblLabelNumber.Text = "Label Number"
        Me.ToolTip1.SetToolTip(Me.lblLabelNumber, "The label number of the label represented below")
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 1500
        '
        'DesignSpace1
        '
        Me.DesignSpace1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.DesignSpace1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DesignSpace1.ForeColor = System.Drawing.Color.Black
        Me.DesignSpace1.Location = New System.Drawing.Point(0, 40)
        Me.DesignSpace1.Name = "DesignSpace1"
        Me.DesignSpace1.Size = New System.Drawing.Size(552, 256)
        Me.DesignSpace1.TabIndex = 0
        Me.DesignSpace1.units = MidaDex.supportedUnits.cm
        Me.DesignSpace1.Zoom = 1
        '
        'frmMidaDexDocument
        '
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(768, 381)
        Me.Controls.Add(Me.DesignSpace1)
        Me.Controls.Add(Me.nudCurrentLabelNumber)
        Me.Controls.Add(Me.lblLabelNumber)
        Me.Controls.Add(Me.StatusBar1)
        Me.Name = "frmMidaDexDocument"
        Me.Text = "Document - MidaDex Barcode Label Software"
        Me.TransparencyKey = System.Drawing.Color.DarkRed
        CType(Me.sbPnlZoom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbPnlCursorLocationX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbPnlCursorLocationY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbPnlCursorLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbPnlCursorTop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudCurrentLabelNumber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
