Partial Class frmDDText
    Inherits frmDDLinkedSubComponent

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
        errorOut("frmDDText:Dispose", False, True, 0, Nothing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tpFont_Color As System.Windows.Forms.TabPage
    Friend WithEvents lblFontName As System.Windows.Forms.Label
    Friend WithEvents cmboFontNames As System.Windows.Forms.ComboBox
    Friend WithEvents lblFontSize As System.Windows.Forms.Label
    Friend WithEvents nbFontSize As MidaDex.NumberBox
    Friend WithEvents ckBold As System.Windows.Forms.CheckBox
    Friend WithEvents ckItalic As System.Windows.Forms.CheckBox
    Friend WithEvents ckUnderline As System.Windows.Forms.CheckBox
    Friend WithEvents lblFontColor As System.Windows.Forms.Label
    Friend WithEvents pnFontColor As System.Windows.Forms.Label
    Friend WithEvents butFontColor As System.Windows.Forms.Button
    Friend WithEvents lblExampleText As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbShrinkToText As System.Windows.Forms.RadioButton
    Friend WithEvents rbAutoSizeHorizontally As System.Windows.Forms.RadioButton
    Friend WithEvents rbAutoWordWrap As System.Windows.Forms.RadioButton
    Friend WithEvents gbTextAlignment As System.Windows.Forms.GroupBox
    Friend WithEvents rbJustificationLeft As System.Windows.Forms.RadioButton
    Friend WithEvents rbJustificationCenter As System.Windows.Forms.RadioButton
    Friend WithEvents rbJustificationRight As System.Windows.Forms.RadioButton
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tpFont_Color = New System.Windows.Forms.TabPage()
        Me.lblFontName = New System.Windows.Forms.Label()
        Me.cmboFontNames = New System.Windows.Forms.ComboBox()
        Me.lblFontSize = New System.Windows.Forms.Label()
        Me.nbFontSize = New MidaDex.NumberBox()
        Me.ckBold = New System.Windows.Forms.CheckBox()
        Me.ckItalic = New System.Windows.Forms.CheckBox()
        Me.ckUnderline = New System.Windows.Forms.CheckBox()
        Me.lblFontColor = New System.Windows.Forms.Label()
        Me.pnFontColor = New System.Windows.Forms.Label()
        Me.butFontColor = New System.Windows.Forms.Button()
        Me.lblExampleText = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rbShrinkToText = New System.Windows.Forms.RadioButton()
        Me.rbAutoSizeHorizontally = New System.Windows.Forms.RadioButton()
        Me.rbAutoWordWrap = New System.Windows.Forms.RadioButton()
        Me.gbTextAlignment = New System.Windows.Forms.GroupBox()
        Me.rbJustificationLeft = New System.Windows.Forms.RadioButton()
        Me.rbJustificationCenter = New System.Windows.Forms.RadioButton()
        Me.rbJustificationRight = New System.Windows.Forms.RadioButton()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.tpFont_Color.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.gbTextAlignment.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tpFont_Color
        '
        Me.tpFont_Color.Controls.Add(Me.lblFontName)
        Me.tpFont_Color.Controls.Add(Me.cmboFontNames)
        Me.tpFont_Color.Controls.Add(Me.lblFontSize)
        Me.tpFont_Color.Controls.Add(Me.nbFontSize)
        Me.tpFont_Color.Controls.Add(Me.ckBold)
        Me.tpFont_Color.Controls.Add(Me.ckItalic)
        Me.tpFont_Color.Controls.Add(Me.ckUnderline)
        Me.tpFont_Color.Controls.Add(Me.lblFontColor)
        Me.tpFont_Color.Controls.Add(Me.pnFontColor)
        Me.tpFont_Color.Controls.Add(Me.butFontColor)
        Me.tpFont_Color.Controls.Add(Me.lblExampleText)
        Me.tpFont_Color.Controls.Add(Me.GroupBox2)
        Me.tpFont_Color.Controls.Add(Me.gbTextAlignment)
        Me.tpFont_Color.ForeColor = System.Drawing.Color.Black
        Me.tpFont_Color.Location = New System.Drawing.Point(4, 24)
        Me.tpFont_Color.Name = "tpFont_Color"
        Me.tpFont_Color.Size = New System.Drawing.Size(388, 315)
        Me.tpFont_Color.TabIndex = 2
        Me.tpFont_Color.Text = "Text Properties"
        Me.ToolTip1.SetToolTip(Me.tpFont_Color, "Place your cursor over the text for a detailed description of the property")
        Me.tpFont_Color.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tpFont_Color)
        Me.TabControl1.Controls.SetChildIndex(Me.tpFont_Color, 0)
        '
        'lblFontName
        '
        Me.lblFontName.AutoSize = True
        Me.lblFontName.Location = New System.Drawing.Point(17, 11)
        Me.lblFontName.Name = "lblFontName"
        Me.lblFontName.Text = "Font"
        Me.ToolTip1.SetToolTip(Me.lblFontName, "The font name of the text")
        '
        'cmboFontNames
        '
        Me.cmboFontNames.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cmboFontNames.Location = New System.Drawing.Point(18, 26)
        Me.cmboFontNames.Name = "cmboFontNames"
        Me.cmboFontNames.Size = New System.Drawing.Size(190, 150)
        Me.ToolTip1.SetToolTip(Me.cmboFontNames, "The font name of the text")
        '
        'lblFontSize
        '
        Me.lblFontSize.AutoSize = True
        Me.lblFontSize.Location = New System.Drawing.Point(226, 30)
        Me.lblFontSize.Name = "lblFontSize"
        Me.lblFontSize.Text = "Size"
        Me.ToolTip1.SetToolTip(Me.lblFontSize, "The size of the text (in points)")
        '
        'nbFontSize
        '
        Me.nbFontSize.Location = New System.Drawing.Point(300, 26)
        Me.nbFontSize.Name = "nbFontSize"
        Me.nbFontSize.numberOfDecimalPlaces = 1
        Me.nbFontSize.positiveNumbersOnly = True
        Me.nbFontSize.Size = New System.Drawing.Size(60, 20)
        Me.ToolTip1.SetToolTip(Me.nbFontSize, "The size of the text (in points)")
        '
        'ckBold
        '
        Me.ckBold.AutoSize = True
        Me.ckBold.Location = New System.Drawing.Point(228, 56)
        Me.ckBold.Name = "ckBold"
        Me.ckBold.Text = "Bold"
        Me.ToolTip1.SetToolTip(Me.ckBold, "Bold text")
        '
        'ckItalic
        '
        Me.ckItalic.AutoSize = True
        Me.ckItalic.Location = New System.Drawing.Point(228, 78)
        Me.ckItalic.Name = "ckItalic"
        Me.ckItalic.Text = "Italic"
        Me.ToolTip1.SetToolTip(Me.ckItalic, "Italic text")
        '
        'ckUnderline
        '
        Me.ckUnderline.AutoSize = True
        Me.ckUnderline.Location = New System.Drawing.Point(228, 100)
        Me.ckUnderline.Name = "ckUnderline"
        Me.ckUnderline.Text = "Underline"
        Me.ToolTip1.SetToolTip(Me.ckUnderline, "Underlined text")
        '
        'lblFontColor
        '
        Me.lblFontColor.AutoSize = True
        Me.lblFontColor.Location = New System.Drawing.Point(226, 134)
        Me.lblFontColor.Name = "lblFontColor"
        Me.lblFontColor.Text = "Colour"
        Me.ToolTip1.SetToolTip(Me.lblFontColor, "The colour of the text")
        '
        'pnFontColor
        '
        Me.pnFontColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnFontColor.Location = New System.Drawing.Point(226, 152)
        Me.pnFontColor.Name = "pnFontColor"
        Me.pnFontColor.Size = New System.Drawing.Size(40, 23)
        Me.ToolTip1.SetToolTip(Me.pnFontColor, "The colour of the text")
        '
        'butFontColor
        '
        Me.butFontColor.BackColor = System.Drawing.Color.White
        Me.butFontColor.ForeColor = System.Drawing.Color.Black
        Me.butFontColor.Location = New System.Drawing.Point(272, 151)
        Me.butFontColor.Name = "butFontColor"
        Me.butFontColor.Size = New System.Drawing.Size(88, 25)
        Me.butFontColor.Text = "Change..."
        Me.butFontColor.UseVisualStyleBackColor = False
        Me.ToolTip1.SetToolTip(Me.butFontColor, "Picks the colour of the text")
        '
        'lblExampleText
        '
        Me.lblExampleText.BackColor = System.Drawing.Color.White
        Me.lblExampleText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblExampleText.Location = New System.Drawing.Point(18, 184)
        Me.lblExampleText.Name = "lblExampleText"
        Me.lblExampleText.Size = New System.Drawing.Size(342, 50)
        Me.lblExampleText.Text = "AaBbCc 123"
        Me.lblExampleText.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbShrinkToText)
        Me.GroupBox2.Controls.Add(Me.rbAutoSizeHorizontally)
        Me.GroupBox2.Controls.Add(Me.rbAutoWordWrap)
        Me.GroupBox2.Location = New System.Drawing.Point(18, 240)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(180, 72)
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Component Autosizing"
        '
        'rbShrinkToText
        '
        Me.rbShrinkToText.AutoSize = True
        Me.rbShrinkToText.Location = New System.Drawing.Point(10, 16)
        Me.rbShrinkToText.Name = "rbShrinkToText"
        Me.rbShrinkToText.Text = "Shrink to Text"
        Me.ToolTip1.SetToolTip(Me.rbShrinkToText, "The component will automatically resize to the size of the text")
        '
        'rbAutoSizeHorizontally
        '
        Me.rbAutoSizeHorizontally.AutoSize = True
        Me.rbAutoSizeHorizontally.Location = New System.Drawing.Point(10, 33)
        Me.rbAutoSizeHorizontally.Name = "rbAutoSizeHorizontally"
        Me.rbAutoSizeHorizontally.Text = "Resize Horizontally"
        Me.ToolTip1.SetToolTip(Me.rbAutoSizeHorizontally, "The component width will automatically match the width of the longest text line")
        '
        'rbAutoWordWrap
        '
        Me.rbAutoWordWrap.AutoSize = True
        Me.rbAutoWordWrap.Location = New System.Drawing.Point(10, 50)
        Me.rbAutoWordWrap.Name = "rbAutoWordWrap"
        Me.rbAutoWordWrap.Text = "Word Wrap"
        Me.ToolTip1.SetToolTip(Me.rbAutoWordWrap, "The text wraps inside the component's width")
        '
        'gbTextAlignment
        '
        Me.gbTextAlignment.Controls.Add(Me.rbJustificationLeft)
        Me.gbTextAlignment.Controls.Add(Me.rbJustificationCenter)
        Me.gbTextAlignment.Controls.Add(Me.rbJustificationRight)
        Me.gbTextAlignment.Location = New System.Drawing.Point(206, 240)
        Me.gbTextAlignment.Name = "gbTextAlignment"
        Me.gbTextAlignment.Size = New System.Drawing.Size(154, 72)
        Me.gbTextAlignment.TabStop = False
        Me.gbTextAlignment.Text = "Text Justification"
        Me.ToolTip1.SetToolTip(Me.gbTextAlignment, "Text justification within the component")
        '
        'rbJustificationLeft
        '
        Me.rbJustificationLeft.AutoSize = True
        Me.rbJustificationLeft.Location = New System.Drawing.Point(10, 16)
        Me.rbJustificationLeft.Name = "rbJustificationLeft"
        Me.rbJustificationLeft.Text = "Left"
        Me.ToolTip1.SetToolTip(Me.rbJustificationLeft, "Left justification")
        '
        'rbJustificationCenter
        '
        Me.rbJustificationCenter.AutoSize = True
        Me.rbJustificationCenter.Location = New System.Drawing.Point(10, 33)
        Me.rbJustificationCenter.Name = "rbJustificationCenter"
        Me.rbJustificationCenter.Text = "Center"
        Me.ToolTip1.SetToolTip(Me.rbJustificationCenter, "Center justification")
        '
        'rbJustificationRight
        '
        Me.rbJustificationRight.AutoSize = True
        Me.rbJustificationRight.Location = New System.Drawing.Point(10, 50)
        Me.rbJustificationRight.Name = "rbJustificationRight"
        Me.rbJustificationRight.Text = "Right"
        Me.ToolTip1.SetToolTip(Me.rbJustificationRight, "Right justification")
        '
        'frmDDText
        '
        Me.ClientSize = New System.Drawing.Size(412, 423)
        Me.Name = "frmDDText"
        Me.Text = "Text Properties"
        Me.ToolTip1.SetToolTip(Me, "Place your cursor over the text for a detailed description of the property")
        Me.tpFont_Color.ResumeLayout(False)
        Me.tpFont_Color.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.gbTextAlignment.ResumeLayout(False)
        Me.gbTextAlignment.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
