' A wizard step form that can show as a borderless, rounded wizard page with a title strip or as a
' plain fixed dialog. On load it sizes its panels to the form, applies the current mode and then
' clips the window to a rounded outline. Derived forms override validateData. Next closes with OK
' and sets GoNext only when validation passes, while Cancel and Escape close with Cancel and clear
' GoNext. The mode is not stored separately but read back from FormBorderStyle.
Imports System.Drawing.Drawing2D
Public Class frmLabelCreationWizardTemplate
    Inherits MidaDex.frmBaseForm


    Private Sub frmLabelCreationWizardTemplate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo errorHandler


        If Not ParentForm Is Nothing Then Me.Icon = ParentForm.Icon

        pnlForm.Width = Me.Width
        pnlForm.Height = Me.Height
        pnlTitle.Width = Me.Width

        pnlForm.SendToBack()
        ' The mode is applied after the panels are sized because dialog mode shifts pnlForm up and
        ' shrinks the form. MAKE_Rounded runs last so the region matches the final height.
        sizeWizardMode(wizardMode)
        MAKE_Rounded()

        Exit Sub
errorHandler:
        errorOut("frmLabelCreationWizardTemplate:frmLabelCreationWizard1_Load", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Builds one closed figure clockwise from the top left, using lines for the straight edges and
    ''' either an arc or two corner lines at each corner. For example, radius 10, width 200 and
    ''' height 100 give x2=10, x1=190, x3=180 and y3=80, so each corner arc sits in a 20 by 20 box.
    ''' </summary>
    Protected Function getRoundedPathForForm(ByVal radius As Integer, ByVal width As Integer, ByVal height As Integer, ByVal roundTops As Boolean, ByVal roundBottoms As Boolean) As GraphicsPath
        Dim path As New GraphicsPath
        'Top left corner 
        Dim r2 As Integer
        Dim x0 As Integer = 0
        Dim y0 As Integer = 0

        Dim x4 As Integer = x0 + width
        Dim y4 As Integer = y0 + height

        Dim x1 As Integer = x4 - radius
        Dim y1 As Integer = y4 - radius

        Dim x2 As Integer = x0 + radius
        Dim y2 As Integer = y0 + radius
        r2 = radius * 2
        Dim x3 As Integer = x4 - r2
        Dim y3 As Integer = y4 - r2


        path.StartFigure()
        If roundTops Then
            path.AddArc(x0, y0, r2, r2, 180, 90)
        Else
            ' A square corner is drawn as two lines meeting at the corner point, in place of the
            ' arc.
            path.AddLine(x0, y0, x2, y0)
            path.AddLine(x0, y0, x0, y2)
        End If
        path.AddLine(x2, y0, x1, y0)
        If roundTops Then
            path.AddArc(x3, y0, r2, r2, 270, 90)
        Else
            path.AddLine(x1, y0, x4, y0)
            path.AddLine(x4, y0, x4, y2)
        End If
        path.AddLine(x4, y2, x4, y1)
        If roundBottoms Then
            path.AddArc(x3, y3, r2, r2, 0, 90)
        Else
            path.AddLine(x4, y1, x4, y4)
            path.AddLine(x1, y4, x4, y4)
        End If
        path.AddLine(x1, y4, x2, y4)
        If roundBottoms Then
            path.AddArc(x0, y3, r2, r2, 90, 90)
        Else
            path.AddLine(x2, y4, x0, y4)
            path.AddLine(x0, y1, x0, y4)
        End If
        path.AddLine(x0, y1, x0, y2)
        path.CloseFigure()
        Return path
    End Function

    Public Sub MAKE_Rounded()
        On Error GoTo errorHandler

        ' The window is clipped to this outline, so anything outside the rounded corners is
        ' neither drawn nor clickable. The form keeps using the region it is given, so it is not
        ' disposed here.
        Me.Region = New Region(getRoundedPathForForm(10, Me.Width, Me.Height, True, True))

        Exit Sub
errorHandler:
        errorOut("frmSplash:MAKE_Rounded", False, True, 0, Nothing)
    End Sub

    Public Property WizardName() As String
        Get
            Return mWizardName
        End Get
        Set(ByVal value As String)
            mWizardName = value
            lblName.Text = value
        End Set
    End Property
    Dim mWizardName As String

    'The property is named description however labels have a 
    ''description property so it gets angry and hides my property
    ''so just to be mean...I changed the property name and then added "ial" at the end
    Public Property WizardDescription() As String
        Get
            Return mWizardDescription
        End Get
        Set(ByVal value As String)
            mWizardDescription = value
            lblDescription.Text = value
        End Set
    End Property
    Dim mWizardDescription As String

    'TRUE IF wizard style else TRUE DIALOG
    Public Property wizardMode() As Boolean
        Get
            ' Only FixedDialog reads back as dialog mode, and any other border style counts as
            ' wizard mode.
            If FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog Then
                Return False
            Else
                Return True
            End If
        End Get
        Set(ByVal value As Boolean)
            If value = False Then
                Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Else
                Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
            End If
            ' While the form is hidden, resizing waits for Load, which calls sizeWizardMode with
            ' the mode read back from the border style.
            If Me.Visible = True Then
                sizeWizardMode(value)
            End If
        End Set
    End Property

    Private Sub sizeWizardMode(ByVal wm As Boolean)
        If wm = False Then
            butNext.Text = "OK"
            ' With a 60 pixel title, a 400 pixel form becomes 340 and pnlForm moves up 60, so the
            ' content fills the space the title strip leaves.
            Me.Height -= pnlTitle.Height
            pnlForm.Top -= pnlTitle.Height
            pnlTitle.Visible = False
        Else
            pnlForm.Top = 0
            pnlTitle.Visible = True
            ' In wizard mode the form height is taken from pnlForm, so pnlForm has to be sized
            ' beforehand.
            Me.Height = pnlForm.Height
            Me.Text = "New Label Wizard"
        End If
    End Sub
    ''' <summary>
    ''' The base version shows a message and ends without assigning a result, so it returns False
    ''' and Next never closes the base form.
    ''' </summary>
    Overridable Function validateData() As Boolean
        On Error GoTo errorHandler

        MsgBox("In a perfect world this would be a abstract class(MustInherit) and this function would be overridden")

        Exit Function
errorHandler:
        errorOut("frmLabelCreationWizardTemplate:validateData", False, True, 0, Nothing)
    End Function

    ''' <summary>
    ''' Tells the caller after the form closes whether to move on to the next step.
    ''' </summary>
    Public GoNext As Boolean
    Private Sub butNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butNext.Click
        On Error GoTo errorHandler

        ' The cursor is reset at the end. If validation passes, that happens only after Close has
        ' run.
        Me.Cursor = Cursors.WaitCursor
        If validateData() Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            GoNext = True
            Me.Close()
        End If
        Me.Cursor = Cursors.Default

        Exit Sub

errorHandler:
        errorOut("frmLabelCreationWizardTemplate:butNext_Click", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' After a successful validation this closes with Abort rather than OK, so the caller can tell
    ''' a finish apart from Next or Cancel by DialogResult. GoNext is left False.
    ''' </summary>
    Private Sub butFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo errorHandler

        If validateData() Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            GoNext = False
            Me.Close()
        End If

        Exit Sub
errorHandler:
        errorOut("frmLabelCreationWizardTemplate:butFinish_Click", False, True, 0, Nothing)
    End Sub
    Private Sub butCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butCancel.Click
        On Error GoTo errorHandler

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        GoNext = False
        Me.Close()

        Exit Sub
errorHandler:
        errorOut("frmLabelCreationWizardTemplate:butCancel_Click", False, True, 0, Nothing)
    End Sub
    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        On Error GoTo errorHandler
        ' The base handler runs first, so key handlers attached elsewhere still see the key before
        ' the form may close.
        MyBase.OnKeyUp(e)

        If e.KeyValue = Keys.Escape Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            GoNext = False
            Me.Close()
        ElseIf e.KeyCode = Keys.F1 Then
            HelpFile.Open()
        End If

        Exit Sub
errorHandler:
        errorOut("frmLabelCreationWizardTemplate:OnKeyUp", False, True, 0, Nothing)
    End Sub
    Private Sub pnlTitle_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlTitle.Paint
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        ' A horizontal red to black gradient starts 8 pixels above the bottom of the title panel.
        e.Graphics.FillRectangle( _
         New LinearGradientBrush(New Point(0, pnlTitle.Height - 8), _
                                 New Point(pnlTitle.Width, pnlTitle.Height - 8), _
         Color.Red, Color.Black), _
         0, pnlTitle.Height - 8, pnlTitle.Width, pnlTitle.Height - 8)
        ' The width is reduced by the 3 pixel pen width so the right edge stays inside the panel.
        ' The bottom corners stay square so the outline meets pnlForm below.
        e.Graphics.DrawPath(New Pen(Color.Black, 3), getRoundedPathForForm(8, pnlTitle.Width - 3, pnlTitle.Height, True, False))
    End Sub


    Private Sub pnlForm_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlForm.Paint
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        ' Both dimensions are reduced by the pen width. As in the title strip, only the top
        ' corners are rounded.
        e.Graphics.DrawPath(New Pen(Color.Black, 3), getRoundedPathForForm(8, pnlForm.Width - 3, pnlForm.Height - 3, True, False))
    End Sub
End Class
