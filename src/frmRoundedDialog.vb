' Shapes a dialog window into a rounded rectangle, paints its own white title strip, black outline
' and gradient bar, and lets the user drag it around or, when isStrechable is set, resize it from
' the right and bottom edges. Load lays out the close button and caption, copies the icon and
' applies the rounded region, and Resize reapplies that region while the form is visible. The
' mouse handlers share the drag fields: MouseDown sets them, MouseMove reads them and MouseUp
' clears them. Escape cancels the dialog, F1 opens help, and failures are passed to errorOut.
Option Strict Off
Imports System.Drawing
Imports System.Drawing.Drawing2D

Public Class frmRoundedDialog
    ''' <summary>
    ''' True only between MouseDown and MouseUp; MouseMove acts on it.
    ''' </summary>
    Private dragging As Boolean
    ''' <summary>
    ''' Screen cursor position at the grab; it stays fixed for moves and advances on each move while
    ''' stretching.
    ''' </summary>
    Private grabPosition As Point
    ''' <summary>
    ''' Form location at MouseDown, the base for every move step.
    ''' </summary>
    Private originalFrmLocation As Point
    ''' <summary>
    ''' These two flags are set only when isStrechable is on, and together they select the stretch
    ''' mode in MouseMove.
    ''' </summary>
    Private canStretchRight As Boolean
    Private canStretchBottom As Boolean
    Public Property isStrechable As Boolean

    ''' <summary>
    ''' Abort callback required by GetThumbnailImage; returning False means scaling is never
    ''' aborted.
    ''' </summary>
    Public Function ThumbnailCallback() As Boolean
        Return False
    End Function
    Private Sub frmRoundedDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any error skips the remaining layout steps and goes to errorOut.
        On Error GoTo Err
        'update app Icon and logo
        If ParentForm IsNot Nothing AndAlso ParentForm.Icon IsNot Nothing Then Icon = ParentForm.Icon
        ' Pins the close button 10 px inside the right edge, for example width 400 and button 24
        ' gives Left 366, and the caption then stretches up to it.
        butCloseDialog.Left = Width - butCloseDialog.Width - 10
        lblName.Width = butCloseDialog.Left - lblName.Left
        lblName.Text = Text 'update lbl
        If Icon IsNot Nothing Then pbIcon.Image = Icon.ToBitmap.GetThumbnailImage(pbIcon.Width, pbIcon.Height, New Image.GetThumbnailImageAbort(AddressOf ThumbnailCallback), IntPtr.Zero)
        MAKE_Rounded()
        Exit Sub
Err:
        errorOut("frmRoundedDialog:frmLabelCreationWizard1_Load", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Builds a closed path for a width by height rectangle starting at (offset, offset), using
    ''' arcs of diameter 2*radius at the corners chosen by roundTops and roundBottoms. For example,
    ''' radius 10, width 300 and offset 0 give a straight top edge from x=10 to x=290.
    ''' </summary>
    Protected Function getRoundedPathForForm(ByVal radius As Integer, ByVal width As Integer, ByVal height As Integer, ByVal roundTops As Boolean, ByVal roundBottoms As Boolean, Optional ByVal offset As Integer = 0) As GraphicsPath
        Dim path As GraphicsPath = New GraphicsPath()
        Dim d As Integer
        Dim l As Integer = offset
        Dim t As Integer = offset
        Dim r As Integer = l + width
        Dim b As Integer = t + height
        Dim rr As Integer = r - radius
        Dim ll As Integer = l + radius
        Dim tt As Integer = t + radius
        Dim bb As Integer = b - radius
        d = radius * 2
        path.StartFigure()
        If roundTops Then
            path.AddArc(l, t, d, d, 180, 90)
        Else
            path.AddLine(l, t, ll, t)
            path.AddLine(l, t, l, tt)
        End If
        path.AddLine(ll, t, rr, t)
        If roundTops Then
            path.AddArc(r - d, t, d, d, 270, 90)
        Else
            path.AddLine(rr, t, r, t)
            path.AddLine(r, t, r, tt)
        End If
        path.AddLine(r, tt, r, bb)

        If roundBottoms Then
            path.AddArc(r - d, b - d, d, d, 0, 90)
        Else
            path.AddLine(r, bb, r, b)
            path.AddLine(rr, b, r, b)
        End If
        path.AddLine(rr, b, ll, b)

        If roundBottoms Then
            path.AddArc(l, b - d, d, d, 90, 90)
        Else
            path.AddLine(ll, b, l, b)
            path.AddLine(l, bb, l, b)
        End If
        path.AddLine(l, bb, l, tt)
        path.CloseFigure()
        Return path
    End Function

    ''' <summary>
    ''' Clips the window to a radius-10 rounded rectangle sized to the outer form, or to the client
    ''' area when useClientSize is True.
    ''' </summary>
    Public Sub MAKE_Rounded(Optional ByVal useClientSize As Boolean = False)
        On Error GoTo Err
        Dim regionWidth As Integer = Me.Width, regionHeight As Integer = Me.Height
        If useClientSize Then
            regionWidth = ClientSize.Width : regionHeight = ClientSize.Height
        End If
        'rounds the dialog
        ' Refresh repaints the title bar and outline to match the new shape. The form keeps using
        ' the region it is given (Mono paints through it), so it is not disposed here.
        Me.Region = New Region(getRoundedPathForForm(10, regionWidth, regionHeight, True, True)) : Refresh()
        Exit Sub
Err:
        errorOut("frmSplash:MAKE_Rounded", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' close the dialog when the escape key is pressed
    ''' </summary>
    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        ' The base handler runs first; DialogResult is set to Cancel before Close so a caller of
        ' ShowDialog sees the cancel.
        On Error GoTo Err
        MyBase.OnKeyUp(e)
        If e.KeyValue = Keys.Escape Then
            DialogResult = DialogResult.Cancel : Close()
        ElseIf e.KeyCode = Keys.F1 Then
            HelpFile.Open()
        End If
        Exit Sub
Err:
        errorOut("frmRoundedDialog:OnKeyUp", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Closes without setting DialogResult here.
    ''' </summary>
    Private Sub butCloseDialog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCloseDialog.Click
        Close()
    End Sub

    Private Sub butCloseDialog_enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCloseDialog.MouseEnter
        butCloseDialog.BackColor = Color.DimGray
    End Sub
    Private Sub butCloseDialog_leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCloseDialog.MouseLeave
        butCloseDialog.BackColor = Color.White
    End Sub

    Private Sub lblName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblName.Click


    End Sub

    ''' <summary>
    ''' Records the grab point and the form location, then picks a mode. Within 7 px of both the
    ''' right and bottom edges stretches both ways, otherwise within 4 px of the bottom or of the
    ''' right stretches one way, and anything else moves the form. With a 400x300 form, a press at
    ''' (395,296) stretches both ways and one at (200,297) stretches only the bottom.
    ''' </summary>
    Private Sub frmRoundedDialog_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblName.MouseDown, Me.MouseDown, pbIcon.MouseDown
        dragging = True
        canStretchRight = False
        canStretchBottom = False
        grabPosition = Cursor.Position
        originalFrmLocation = Location


        If _isStrechable Then

            If e.Location.Y > Me.Height - 7 And e.Location.X > Me.Width - 7 Then
                canStretchRight = True
                canStretchBottom = True
                Cursor = Cursors.SizeNWSE
            ElseIf e.Location.Y > Me.Height - 4 Then
                canStretchBottom = True
                Cursor = Cursors.SizeNS
            ElseIf e.Location.X > Me.Width - 4 Then
                canStretchRight = True
                Cursor = Cursors.SizeWE
            Else
                Cursor = Cursors.Hand
            End If
        Else
            Cursor = Cursors.Hand
        End If
    End Sub

    Private Sub frmRoundedDialog_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblName.MouseUp, Me.MouseUp, pbIcon.MouseUp
        dragging = False
        canStretchRight = False
        canStretchBottom = False
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Stretching adds the cursor change since the last event and advances grabPosition, so a width
    ''' of 400 with a grab X of 500 and a cursor at 510 becomes 410. Moving offsets the original
    ''' location by the total change, so a grab at (100,100) with the form at (50,50) and the cursor
    ''' at (130,90) places the form at (80,40).
    ''' </summary>
    Private Sub frmRoundedDialog_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblName.MouseMove, pbIcon.MouseMove, Me.MouseMove
        If dragging Then

            If canStretchBottom And canStretchRight Then
                Size = New Size(Width + Cursor.Position.X - grabPosition.X, Height + Cursor.Position.Y - grabPosition.Y)
                grabPosition.X = Cursor.Position.X
                grabPosition.Y = Cursor.Position.Y
            ElseIf canStretchBottom Then
                Size = New Size(Width, Height + Cursor.Position.Y - grabPosition.Y)
                grabPosition.Y = Cursor.Position.Y
            ElseIf canStretchRight Then
                Size = New Size(Width + Cursor.Position.X - grabPosition.X, Height)
                grabPosition.X = Cursor.Position.X
            Else
                Location = New Point(originalFrmLocation.X + Cursor.Position.X - grabPosition.X, originalFrmLocation.Y + Cursor.Position.Y - grabPosition.Y)
            End If
        Else

            ' While no button is held, this previews the MouseDown edge zones as a cursor change,
            ' and only on stretchable dialogs.
            If _isStrechable Then
                If e.Location.Y > Me.Height - 7 And e.Location.X > Me.Width - 7 Then
                    Cursor = Cursors.SizeNWSE
                ElseIf e.Location.Y > Me.Height - 4 Then
                    Cursor = Cursors.SizeNS
                ElseIf e.Location.X > Me.Width - 4 Then
                    Cursor = Cursors.SizeWE
                Else
                    Cursor = Cursors.Default
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Paints the title bar right after the form first appears, using a temporary Graphics that is
    ''' then disposed.
    ''' </summary>
    Private Sub frmRoundedDialog_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim g As Graphics = CreateGraphics()
        paintTiteBar(g)
        g.Dispose()
    End Sub


    Private Sub paintTiteBar(ByVal g As Graphics)
        ' The title strip ends 3 px below the icon, so an icon with Top 5 and Height 32 gives 40.
        Dim bottomOfTitle As Integer = pbIcon.Top + pbIcon.Height + 3

        'Color the title bar white
        g.FillRectangle(New SolidBrush(Color.White), New Rectangle(0, 0, Width, bottomOfTitle))

        g.SmoothingMode = SmoothingMode.AntiAlias
        'outline the dialog
        g.DrawPath(New Pen(Color.Black, 3), getRoundedPathForForm(8, ClientSize.Width - 3, Height - 3, True, True, 1))

        g.DrawLine(New Pen(Color.Black, 3), 0, bottomOfTitle, Width, bottomOfTitle)
        g.FillRectangle(New Drawing2D.LinearGradientBrush(New Point(0, 1), New Point(Width, 1), Color.Red, Color.Black), 1, bottomOfTitle, Width, 4)
    End Sub

    Private Sub frmRoundedDialog_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        paintTiteBar(e.Graphics)
    End Sub

    ''' <summary>
    ''' The Visible check skips resizes before the form is shown, where Load has already applied the
    ''' region; each later resize, including stretches, rebuilds it.
    ''' </summary>
    Private Sub frmRoundedDialog_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Visible Then MAKE_Rounded()
    End Sub
End Class
