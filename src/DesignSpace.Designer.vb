Partial Class DesignSpace
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents rulerVertical As rulerControl
    Friend WithEvents rulerHorizontal As rulerControl
    Friend WithEvents butRulerUnits As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents HScrollBar1 As System.Windows.Forms.HScrollBar
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      On Error GoTo ErrorHandler
      If disposing Then
        'to avoid weird memory issue - this is used only in design mode so maybe it should be clicked on to gen code :-)
        Me.Visible = False
        If Not (components Is Nothing) Then
          components.Dispose()
        End If
        If Not rulerVertical Is Nothing Then
          rulerVertical.Dispose()
        End If
        If Not rulerHorizontal Is Nothing Then
          rulerHorizontal.Dispose()
        End If
        If Not butRulerUnits Is Nothing Then
          butRulerUnits.Dispose()
        End If
        If Not SaveFileDialog1 Is Nothing Then
          SaveFileDialog1.Dispose()
        End If
        If Not OpenFileDialog1 Is Nothing Then
          OpenFileDialog1.Dispose()
        End If
        If Not HScrollBar1 Is Nothing Then
          HScrollBar1.Dispose()
        End If
        If Not VScrollBar1 Is Nothing Then
          VScrollBar1.Dispose()
        End If
        If Not ToolTip1 Is Nothing Then
          ToolTip1.Dispose()
        End If
        If Not LabelComponent1 Is Nothing Then
          LabelComponent1.Dispose(disposing)
        End If
      End If
      MyBase.Dispose(disposing)
      rulerVertical = Nothing
      rulerHorizontal = Nothing
      butRulerUnits = Nothing
      SaveFileDialog1 = Nothing
      OpenFileDialog1 = Nothing
      HScrollBar1 = Nothing
      VScrollBar1 = Nothing
      ToolTip1 = Nothing
      LabelComponent1 = Nothing
      Exit Sub
ErrorHandler:
      errorOut("DesignSpace:Dispose", False, True, 0, Nothing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.rulerHorizontal = New MidaDex.rulerControl()
        Me.rulerVertical = New MidaDex.rulerControl()
        Me.butRulerUnits = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar()
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'rulerHorizontal
        '
        Me.rulerHorizontal.BackColor = System.Drawing.Color.Yellow
        Me.rulerHorizontal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rulerHorizontal.ForeColor = System.Drawing.Color.White
        Me.rulerHorizontal.Location = New System.Drawing.Point(40, 8)
        Me.rulerHorizontal.Name = "rulerHorizontal"
        Me.rulerHorizontal.Orientation = MidaDex.asrOrientationConstants.asrHorizontal
        Me.rulerHorizontal.RulerMode = MidaDex.supportedUnits.cm
        Me.rulerHorizontal.Size = New System.Drawing.Size(416, 16)
        Me.rulerHorizontal.TabIndex = 0
        Me.rulerHorizontal.Zoom = 1.0!
        '
        'rulerVertical
        '
        Me.rulerVertical.BackColor = System.Drawing.Color.Yellow
        Me.rulerVertical.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rulerVertical.ForeColor = System.Drawing.Color.White
        Me.rulerVertical.Location = New System.Drawing.Point(8, 40)
        Me.rulerVertical.Name = "rulerVertical"
        Me.rulerVertical.Orientation = MidaDex.asrOrientationConstants.asrVertical
        Me.rulerVertical.RulerMode = MidaDex.supportedUnits.cm
        Me.rulerVertical.Size = New System.Drawing.Size(16, 168)
        Me.rulerVertical.TabIndex = 1
        Me.rulerVertical.Zoom = 1.0!
        '
        'butRulerUnits
        '
        Me.butRulerUnits.BackColor = System.Drawing.SystemColors.Control
        Me.butRulerUnits.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butRulerUnits.ForeColor = System.Drawing.Color.Black
        Me.butRulerUnits.Location = New System.Drawing.Point(8, 8)
        Me.butRulerUnits.Name = "butRulerUnits"
        Me.butRulerUnits.Size = New System.Drawing.Size(24, 24)
        Me.butRulerUnits.TabIndex = 3
        Me.butRulerUnits.Text = "CM"
        Me.ToolTip1.SetToolTip(Me.butRulerUnits, "Change ruler dimensions between inches and centimeters")
        Me.butRulerUnits.UseVisualStyleBackColor = False
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.FileName = "MidaDexLabelComponent1"
        '
        'VScrollBar1
        '
        Me.VScrollBar1.Location = New System.Drawing.Point(456, 24)
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(16, 128)
        Me.VScrollBar1.TabIndex = 7
        '
        'HScrollBar1
        '
        Me.HScrollBar1.Location = New System.Drawing.Point(200, 200)
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(128, 16)
        Me.HScrollBar1.TabIndex = 6
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 1500
        '
        'DesignSpace
        '
        Me.BackColor = System.Drawing.Color.DarkGray
        Me.Controls.Add(Me.VScrollBar1)
        Me.Controls.Add(Me.HScrollBar1)
        Me.Controls.Add(Me.butRulerUnits)
        Me.Controls.Add(Me.rulerHorizontal)
        Me.Controls.Add(Me.rulerVertical)
        Me.Name = "DesignSpace"
        Me.Size = New System.Drawing.Size(472, 216)
        Me.ResumeLayout(False)

    End Sub

End Class
