Partial Class DDComponent
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo errorHandler

        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
        GC.SuppressFinalize(Me)
        Exit Sub
errorHandler:
        Debugger.errorOut("DDComponent:Dispose", False, True, 0, Nothing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.bldd = New MidaDex.DDControlHandles()
        Me.tlDD = New MidaDex.DDControlHandles()
        Me.ldd = New MidaDex.DDControlHandles()
        Me.tdd = New MidaDex.DDControlHandles()
        Me.trdd = New MidaDex.DDControlHandles()
        Me.bdd = New MidaDex.DDControlHandles()
        Me.rdd = New MidaDex.DDControlHandles()
        Me.brdd = New MidaDex.DDControlHandles()
        Me.miRotate = New System.Windows.Forms.MenuItem()
        Me.miRotateFlip = New System.Windows.Forms.MenuItem()
        Me.miRotateCW = New System.Windows.Forms.MenuItem()
        Me.miRotateCCW = New System.Windows.Forms.MenuItem()
        Me.propertiesMenu = New System.Windows.Forms.ContextMenu()
        Me.miOrder = New System.Windows.Forms.MenuItem()
        Me.miOrderBringtoFront = New System.Windows.Forms.MenuItem()
        Me.miOrderSendtoBack = New System.Windows.Forms.MenuItem()
        Me.miAlign = New System.Windows.Forms.MenuItem()
        Me.miAlignHorizontal = New System.Windows.Forms.MenuItem()
        Me.miAlignHorizontalTop = New System.Windows.Forms.MenuItem()
        Me.miAlignHorizontalMiddle = New System.Windows.Forms.MenuItem()
        Me.miAlignHorizontalBottom = New System.Windows.Forms.MenuItem()
        Me.miAlignVertical = New System.Windows.Forms.MenuItem()
        Me.miAlignVerticalLeft = New System.Windows.Forms.MenuItem()
        Me.miAlignVerticalMiddle = New System.Windows.Forms.MenuItem()
        Me.miAlignVerticalRight = New System.Windows.Forms.MenuItem()
        Me.miAlignCenter = New System.Windows.Forms.MenuItem()
        Me.MenuItem7 = New System.Windows.Forms.MenuItem()
        Me.miCopy = New System.Windows.Forms.MenuItem()
        Me.miPaste = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.miDelete = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.miProperties = New System.Windows.Forms.MenuItem()
        Me.originPoint = New MidaDex.DDControlHandles()
        Me.endPoint = New MidaDex.DDControlHandles()
        Me.miSpacing = New System.Windows.Forms.MenuItem()
        Me.miSpacingHorizontal = New System.Windows.Forms.MenuItem()
        Me.miSpacingVertical = New System.Windows.Forms.MenuItem()
        Me.SuspendLayout()
        '
        'bldd
        '
        Me.bldd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.bldd.BackColor = System.Drawing.Color.Transparent
        Me.bldd.CausesValidation = False
        Me.bldd.isMultiSelectHandle = False
        Me.bldd.Location = New System.Drawing.Point(0, 89)
        Me.bldd.Name = "bldd"
        Me.bldd.Size = New System.Drawing.Size(8, 8)
        Me.bldd.TabIndex = 1
        '
        'tlDD
        '
        Me.tlDD.BackColor = System.Drawing.Color.Transparent
        Me.tlDD.CausesValidation = False
        Me.tlDD.isMultiSelectHandle = False
        Me.tlDD.Location = New System.Drawing.Point(0, 0)
        Me.tlDD.Name = "tlDD"
        Me.tlDD.Size = New System.Drawing.Size(8, 8)
        Me.tlDD.TabIndex = 2
        '
        'ldd
        '
        Me.ldd.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ldd.BackColor = System.Drawing.Color.Transparent
        Me.ldd.CausesValidation = False
        Me.ldd.isMultiSelectHandle = False
        Me.ldd.Location = New System.Drawing.Point(0, 44)
        Me.ldd.Name = "ldd"
        Me.ldd.Size = New System.Drawing.Size(8, 8)
        Me.ldd.TabIndex = 3
        '
        'tdd
        '
        Me.tdd.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.tdd.BackColor = System.Drawing.Color.Transparent
        Me.tdd.CausesValidation = False
        Me.tdd.isMultiSelectHandle = False
        Me.tdd.Location = New System.Drawing.Point(44, 0)
        Me.tdd.Name = "tdd"
        Me.tdd.Size = New System.Drawing.Size(8, 8)
        Me.tdd.TabIndex = 4
        '
        'trdd
        '
        Me.trdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.trdd.BackColor = System.Drawing.Color.Transparent
        Me.trdd.CausesValidation = False
        Me.trdd.isMultiSelectHandle = False
        Me.trdd.Location = New System.Drawing.Point(89, 0)
        Me.trdd.Name = "trdd"
        Me.trdd.Size = New System.Drawing.Size(8, 8)
        Me.trdd.TabIndex = 5
        '
        'bdd
        '
        Me.bdd.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.bdd.BackColor = System.Drawing.Color.Transparent
        Me.bdd.CausesValidation = False
        Me.bdd.isMultiSelectHandle = False
        Me.bdd.Location = New System.Drawing.Point(44, 89)
        Me.bdd.Name = "bdd"
        Me.bdd.Size = New System.Drawing.Size(8, 8)
        Me.bdd.TabIndex = 6
        '
        'rdd
        '
        Me.rdd.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.rdd.BackColor = System.Drawing.Color.Transparent
        Me.rdd.CausesValidation = False
        Me.rdd.isMultiSelectHandle = False
        Me.rdd.Location = New System.Drawing.Point(89, 44)
        Me.rdd.Name = "rdd"
        Me.rdd.Size = New System.Drawing.Size(8, 8)
        Me.rdd.TabIndex = 8
        '
        'brdd
        '
        Me.brdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.brdd.BackColor = System.Drawing.Color.Transparent
        Me.brdd.CausesValidation = False
        Me.brdd.isMultiSelectHandle = False
        Me.brdd.Location = New System.Drawing.Point(89, 89)
        Me.brdd.Name = "brdd"
        Me.brdd.Size = New System.Drawing.Size(8, 8)
        Me.brdd.TabIndex = 9
        '
        'miRotate
        '
        Me.miRotate.Index = 0
        Me.miRotate.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miRotateFlip, Me.miRotateCW, Me.miRotateCCW})
        Me.miRotate.Text = "Rotate"
        '
        'miRotateFlip
        '
        Me.miRotateFlip.Index = 0
        Me.miRotateFlip.Text = "180°"
        '
        'miRotateCW
        '
        Me.miRotateCW.Index = 1
        Me.miRotateCW.Text = "Clockwise 90°"
        '
        'miRotateCCW
        '
        Me.miRotateCCW.Index = 2
        Me.miRotateCCW.Text = "Counterclockwise 90°"
        '
        'propertiesMenu
        '
        Me.propertiesMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miRotate, Me.miOrder, Me.miAlign, Me.miSpacing, Me.MenuItem7, Me.miCopy, Me.miPaste, Me.MenuItem2, Me.miDelete, Me.MenuItem3, Me.miProperties})
        '
        'miOrder
        '
        Me.miOrder.Index = 1
        Me.miOrder.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miOrderBringtoFront, Me.miOrderSendtoBack})
        Me.miOrder.Text = "Order"
        '
        'miOrderBringtoFront
        '
        Me.miOrderBringtoFront.Index = 0
        Me.miOrderBringtoFront.Text = "Bring to Front"
        '
        'miOrderSendtoBack
        '
        Me.miOrderSendtoBack.Index = 1
        Me.miOrderSendtoBack.Text = "Send to Back"
        '
        'miAlign
        '
        Me.miAlign.Index = 2
        Me.miAlign.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miAlignHorizontal, Me.miAlignVertical, Me.miAlignCenter})
        Me.miAlign.Text = "Align"
        '
        'miAlignHorizontal
        '
        Me.miAlignHorizontal.Index = 0
        Me.miAlignHorizontal.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miAlignHorizontalTop, Me.miAlignHorizontalMiddle, Me.miAlignHorizontalBottom})
        Me.miAlignHorizontal.Text = "Horizontal"
        '
        'miAlignHorizontalTop
        '
        Me.miAlignHorizontalTop.Index = 0
        Me.miAlignHorizontalTop.Text = "Top"
        '
        'miAlignHorizontalMiddle
        '
        Me.miAlignHorizontalMiddle.Index = 1
        Me.miAlignHorizontalMiddle.Text = "Middle"
        '
        'miAlignHorizontalBottom
        '
        Me.miAlignHorizontalBottom.Index = 2
        Me.miAlignHorizontalBottom.Text = "Bottom"
        '
        'miAlignVertical
        '
        Me.miAlignVertical.Index = 1
        Me.miAlignVertical.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miAlignVerticalLeft, Me.miAlignVerticalMiddle, Me.miAlignVerticalRight})
        Me.miAlignVertical.Text = "Vertical"
        '
        'miAlignVerticalLeft
        '
        Me.miAlignVerticalLeft.Index = 0
        Me.miAlignVerticalLeft.Text = "Left"
        '
        'miAlignVerticalMiddle
        '
        Me.miAlignVerticalMiddle.Index = 1
        Me.miAlignVerticalMiddle.Text = "Middle"
        '
        'miAlignVerticalRight
        '
        Me.miAlignVerticalRight.Index = 2
        Me.miAlignVerticalRight.Text = "Right"
        '
        'miAlignCenter
        '
        Me.miAlignCenter.Index = 2
        Me.miAlignCenter.Text = "Center"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 4
        Me.MenuItem7.Text = "-"
        '
        'miCopy
        '
        Me.miCopy.Index = 5
        Me.miCopy.Text = "Copy"
        '
        'miPaste
        '
        Me.miPaste.Index = 6
        Me.miPaste.Text = "Paste"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 7
        Me.MenuItem2.Text = "-"
        '
        'miDelete
        '
        Me.miDelete.Index = 8
        Me.miDelete.Text = "&Delete"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 9
        Me.MenuItem3.Text = "-"
        '
        'miProperties
        '
        Me.miProperties.Index = 10
        Me.miProperties.Text = "&Properties"
        '
        'originPoint
        '
        Me.originPoint.BackColor = System.Drawing.Color.Transparent
        Me.originPoint.CausesValidation = False
        Me.originPoint.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.originPoint.isMultiSelectHandle = False
        Me.originPoint.Location = New System.Drawing.Point(0, 0)
        Me.originPoint.Name = "originPoint"
        Me.originPoint.Size = New System.Drawing.Size(8, 8)
        Me.originPoint.TabIndex = 10
        Me.originPoint.Visible = False
        '
        'endPoint
        '
        Me.endPoint.BackColor = System.Drawing.Color.Transparent
        Me.endPoint.CausesValidation = False
        Me.endPoint.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.endPoint.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.endPoint.isMultiSelectHandle = False
        Me.endPoint.Location = New System.Drawing.Point(89, 89)
        Me.endPoint.Name = "endPoint"
        Me.endPoint.Size = New System.Drawing.Size(8, 8)
        Me.endPoint.TabIndex = 11
        Me.endPoint.Visible = False
        '
        'miSpacing
        '
        Me.miSpacing.Index = 3
        Me.miSpacing.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miSpacingHorizontal, Me.miSpacingVertical})
        Me.miSpacing.Text = "Spacing"
        '
        'miSpacingHorizontal
        '
        Me.miSpacingHorizontal.Index = 0
        Me.miSpacingHorizontal.Text = "Horizontal"
        '
        'miSpacingVertical
        '
        Me.miSpacingVertical.Index = 1
        Me.miSpacingVertical.Text = "Vertical"
        '
        'DDComponent
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ContextMenu = Me.propertiesMenu
        Me.Controls.Add(Me.endPoint)
        Me.Controls.Add(Me.originPoint)
        Me.Controls.Add(Me.tdd)
        Me.Controls.Add(Me.bdd)
        Me.Controls.Add(Me.rdd)
        Me.Controls.Add(Me.ldd)
        Me.Controls.Add(Me.tlDD)
        Me.Controls.Add(Me.trdd)
        Me.Controls.Add(Me.brdd)
        Me.Controls.Add(Me.bldd)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Name = "DDComponent"
        Me.Size = New System.Drawing.Size(96, 96)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents miSpacing As System.Windows.Forms.MenuItem
    Friend WithEvents miSpacingHorizontal As System.Windows.Forms.MenuItem
    Friend WithEvents miSpacingVertical As System.Windows.Forms.MenuItem
    Friend WithEvents DdSubComponent1 As MidaDex.DDSubComponent

    Friend WithEvents bldd As MidaDex.DDControlHandles
    Friend WithEvents ldd As MidaDex.DDControlHandles
    Friend WithEvents tdd As MidaDex.DDControlHandles
    Friend WithEvents trdd As MidaDex.DDControlHandles
    Friend WithEvents bdd As MidaDex.DDControlHandles
    Friend WithEvents rdd As MidaDex.DDControlHandles
    Friend WithEvents brdd As MidaDex.DDControlHandles
    Friend WithEvents tlDD As MidaDex.DDControlHandles
    Friend WithEvents miRotate As System.Windows.Forms.MenuItem
    Friend WithEvents miRotateCW As System.Windows.Forms.MenuItem
    Friend WithEvents miRotateFlip As System.Windows.Forms.MenuItem
    Friend WithEvents miRotateCCW As System.Windows.Forms.MenuItem
    Friend WithEvents propertiesMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents miOrderSendtoBack As System.Windows.Forms.MenuItem
    Friend WithEvents miOrderBringtoFront As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents miProperties As System.Windows.Forms.MenuItem
    Friend WithEvents miAlign As System.Windows.Forms.MenuItem
    Friend WithEvents miAlignVertical As System.Windows.Forms.MenuItem
    Friend WithEvents miAlignCenter As System.Windows.Forms.MenuItem
    Friend WithEvents miAlignHorizontalTop As System.Windows.Forms.MenuItem
    Friend WithEvents miAlignHorizontalMiddle As System.Windows.Forms.MenuItem
    Friend WithEvents miAlignHorizontalBottom As System.Windows.Forms.MenuItem
    Friend WithEvents miAlignVerticalLeft As System.Windows.Forms.MenuItem
    Friend WithEvents miAlignVerticalMiddle As System.Windows.Forms.MenuItem
    Friend WithEvents miAlignVerticalRight As System.Windows.Forms.MenuItem
    Friend WithEvents miDelete As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents miCopy As System.Windows.Forms.MenuItem
    Friend WithEvents miPaste As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents miAlignHorizontal As System.Windows.Forms.MenuItem
    Friend WithEvents originPoint As MidaDex.DDControlHandles
    Friend WithEvents endPoint As MidaDex.DDControlHandles
    Friend WithEvents miOrder As System.Windows.Forms.MenuItem

End Class
