Imports MidaDex
Namespace Global.System.Windows.Forms
    ''' <summary>
    ''' A button: Large shows Image above its text, Medium SmallImage beside its text, Compact
    ''' SmallImage alone. A DropDown button opens its DropDownItems as a menu on a click; a
    ''' SplitDropDown one does so from its arrow strip and raises Click elsewhere.
    ''' </summary>
    Public Class RibbonButton
        Inherits RibbonItem
        Implements IDropDownRibbonItem

        Friend Const ArrowWidth As Integer = 10

        ''' <summary>Raised before DropDownItems are shown, so they can be filled.</summary>
        Public Event DropDownShowing As EventHandler

        Public Sub New()
        End Sub

        Public Sub New(ByVal text As String)
            Me.Text = text
        End Sub

        Public Property Style As RibbonButtonStyle
        Public Property DropDownArrowDirection As RibbonArrowDirection = RibbonArrowDirection.Down
        ''' <summary>Kept only: the drop-downs are menus, which draw their own image margin.</summary>
        Public Property DrawIconsBar As Boolean = True

        Public ReadOnly Property DropDownItems As New RibbonItemCollection() Implements IDropDownRibbonItem.DropDownItems

        ''' <summary>
        ''' The part that opens DropDownItems: all of a DropDown button, the arrow strip (bottom in
        ''' Large, right otherwise) of a SplitDropDown one.
        ''' </summary>
        Public Overridable ReadOnly Property DropDownButtonBounds As Rectangle Implements IDropDownRibbonItem.DropDownButtonBounds
            Get
                If Style = RibbonButtonStyle.DropDown Then Return Bounds
                If SizeMode = RibbonElementSizeMode.Large Then Return Rectangle.FromLTRB(Bounds.Left, Bounds.Bottom - ArrowWidth, Bounds.Right, Bounds.Bottom)
                Return Rectangle.FromLTRB(Bounds.Right - ArrowWidth, Bounds.Top, Bounds.Right, Bounds.Bottom)
            End Get
        End Property

        Public Overridable ReadOnly Property DropDownButtonVisible As Boolean Implements IDropDownRibbonItem.DropDownButtonVisible
            Get
                Return Style = RibbonButtonStyle.DropDown OrElse Style = RibbonButtonStyle.SplitDropDown
            End Get
        End Property

        ''' <summary>True while the mouse is over the drop-down part.</summary>
        Public ReadOnly Property DropDownButtonSelected As Boolean Implements IDropDownRibbonItem.DropDownButtonSelected
            Get
                Return Selected AndAlso DropDownButtonVisible AndAlso DropDownButtonBounds.Contains(Owner.PointToClient(Control.MousePosition))
            End Get
        End Property

        ''' <summary>True while the drop-down is open.</summary>
        Public ReadOnly Property DropDownButtonPressed As Boolean Implements IDropDownRibbonItem.DropDownButtonPressed
            Get
                Return Owner IsNot Nothing AndAlso Owner.DropDownOwner Is Me
            End Get
        End Property

        Friend Sub OnDropDownShowing()
            RaiseEvent DropDownShowing(Me, EventArgs.Empty)
        End Sub

        Public Overrides Function MeasureSize(ByVal sender As Object, ByVal e As RibbonElementMeasureSizeEventArgs) As Size
            Dim arrow As Integer = If(DropDownButtonVisible, ArrowWidth, 0)
            Select Case e.SizeMode
                Case RibbonElementSizeMode.Large
                    ' The text wraps at its spaces under the image, so the widest word sets the width.
                    Dim w As Integer = 32
                    For Each word As String In If(Text, "").Split(" "c)
                        w = Math.Max(w, Ribbon.TextWidth(e.Graphics, word, Owner.Font))
                    Next
                    Return New Size(w + 8, Ribbon.LargeHeight)
                Case RibbonElementSizeMode.Medium
                    Return New Size(28 + Ribbon.TextWidth(e.Graphics, Text, Owner.Font) + arrow, Ribbon.RowHeight)
                Case Else
                    Return New Size(24 + arrow, Ribbon.RowHeight)
            End Select
        End Function

        Public Overrides Sub OnPaint(ByVal sender As Object, ByVal e As RibbonElementPaintEventArgs)
            Dim g As Graphics = e.Graphics, r As Rectangle = Bounds, rd As RibbonProfessionalRenderer = Owner.Renderer
            Dim arrow As Integer = If(DropDownButtonVisible, ArrowWidth, 0)
            rd.DrawItemBackground(g, r, Selected AndAlso Enabled, Checked)
            If SizeMode = RibbonElementSizeMode.Large Then
                rd.DrawImage(g, If(Image, SmallImage), New Rectangle(r.X + (r.Width - 32) \ 2, r.Y + 2, 32, 32), Enabled)
                rd.DrawText(g, Text, Owner.Font, Rectangle.FromLTRB(r.Left + 1, r.Top + 35, r.Right - 1, r.Bottom - arrow), TextColor(), StringAlignment.Center, StringAlignment.Near)
                If arrow > 0 Then rd.DrawArrow(g, Rectangle.FromLTRB(r.Left, r.Bottom - arrow, r.Right, r.Bottom), DropDownArrowDirection, TextColor())
            Else
                rd.DrawImage(g, If(SmallImage, Image), New Rectangle(r.X + 4, r.Y + (r.Height - 16) \ 2, 16, 16), Enabled)
                If SizeMode = RibbonElementSizeMode.Medium Then
                    Dim align As StringAlignment = If(TextAlignment = RibbonItemTextAlignment.Right, StringAlignment.Far, If(TextAlignment = RibbonItemTextAlignment.Center, StringAlignment.Center, StringAlignment.Near))
                    rd.DrawText(g, Text, Owner.Font, Rectangle.FromLTRB(r.Left + 24, r.Top, r.Right - arrow, r.Bottom), TextColor(), align)
                End If
                If arrow > 0 Then rd.DrawArrow(g, Rectangle.FromLTRB(r.Right - arrow, r.Top, r.Right, r.Bottom), DropDownArrowDirection, TextColor())
            End If
        End Sub
    End Class

    ''' <summary>An entry of the orb menu's main list (Ribbon.OrbDropDown.MenuItems).</summary>
    Public Class RibbonOrbMenuItem
        Inherits RibbonButton
    End Class

    ''' <summary>A recent file of the orb menu (Ribbon.OrbDropDown.RecentItems); its Text is the file's path.</summary>
    Public Class RibbonOrbRecentItem
        Inherits RibbonButton
    End Class

    ''' <summary>A button at the foot of the orb menu (Ribbon.OrbDropDown.OptionItems), such as Exit.</summary>
    Public Class RibbonOrbOptionButton
        Inherits RibbonButton
    End Class
End Namespace
