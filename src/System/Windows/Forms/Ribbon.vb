Imports MidaDex
Namespace Global.System.Windows.Forms
    ''' <summary>
    ''' The ribbon bar, docked at the top of its form. The top strip (TabsMargin.Top high) holds the
    ''' orb and the quick access toolbar, the tab strip follows, and below it the panels of the active
    ''' tab. The panels start Large and the widest ones go down to Medium, then Compact, until
    ''' they fit the width. A left click on a tab makes it the active tab; on an item it raises
    ''' the item's Click, or opens its DropDownItems as a menu from a drop-down part; on the orb it
    ''' raises OrbClicked and opens OrbDropDown.
    ''' </summary>
    Public Class Ribbon
        Inherits Control

        ''' <summary>Height of the caption bar a RibbonForm keeps above the ribbon.</summary>
        Public Const CaptionBarHeight As Integer = 24
        Friend Const TabHeight As Integer = 22, RowHeight As Integer = 22, CaptionHeight As Integer = 16
        Friend Const LargeHeight As Integer = 3 * RowHeight, PanelHeight As Integer = LargeHeight + 6 + CaptionHeight

        Private _activeTab As RibbonTab
        Private _orbImage As Image
        Private _minimized As Boolean
        Private _tabsMargin As New Padding(12, 26, 20, 0)
        Private _orbBounds, _quickAccessArrowBounds As Rectangle
        ''' <summary>The item, tab or panel under the mouse, and the panel it is in.</summary>
        Private _hovered As Object, _hoveredPanel As RibbonPanel
        Private ReadOnly _popup As New ContextMenuStrip()
        Private ReadOnly _toolTip As New ToolTip()
        ''' <summary>The button whose drop-down is open.</summary>
        Friend DropDownOwner As RibbonButton

        Public Event ActiveTabChanged As EventHandler
        Public Event OrbClicked As EventHandler

        Public ReadOnly Property Tabs As RibbonTabCollection
        Public ReadOnly Property OrbDropDown As New RibbonOrbDropDown()
        Public ReadOnly Property QuickAcessToolbar As New RibbonQuickAccessToolbar()
        Public Property Renderer As RibbonProfessionalRenderer = New RibbonProfessionalRenderer()

        Public Sub New()
            Tabs = New RibbonTabCollection(Me)
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
            Dock = DockStyle.Top
            Height = _tabsMargin.Top + TabHeight + PanelHeight + 2
            AddHandler _popup.Closed, Sub()
                                          DropDownOwner = Nothing
                                          Invalidate()
                                      End Sub
            AddHandler _toolTip.Popup, Sub(sender As Object, e As PopupEventArgs)
                                           If TypeOf _hovered Is RibbonItem Then CType(_hovered, RibbonItem).OnToolTipPopUp(e)
                                       End Sub
        End Sub

        ''' <summary>The tab whose panels show (the first tab until another is set).</summary>
        Public Property ActiveTab As RibbonTab
            Get
                If _activeTab Is Nothing AndAlso Tabs.Count > 0 Then Return Tabs(0)
                Return _activeTab
            End Get
            Set(ByVal value As RibbonTab)
                Dim old As RibbonTab = ActiveTab
                If value Is old Then Return
                _activeTab = value
                If old IsNot Nothing Then old.OnActiveChanged()
                If value IsNot Nothing Then value.OnActiveChanged()
                RaiseEvent ActiveTabChanged(Me, EventArgs.Empty)
                Invalidate()
            End Set
        End Property

        Public Property OrbImage As Image
            Get
                Return _orbImage
            End Get
            Set(ByVal value As Image)
                _orbImage = value
                Invalidate()
            End Set
        End Property

        ''' <summary>A minimized ribbon shows the tab strip only.</summary>
        Public Property Minimized As Boolean
            Get
                Return _minimized
            End Get
            Set(ByVal value As Boolean)
                _minimized = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Left: where the first tab starts; Top: where the tab strip starts.</summary>
        Public Property TabsMargin As Padding
            Get
                Return _tabsMargin
            End Get
            Set(ByVal value As Padding)
                _tabsMargin = value
                Invalidate()
            End Set
        End Property

        Friend Shared Function TextWidth(ByVal g As Graphics, ByVal text As String, ByVal font As Font) As Integer
            If String.IsNullOrEmpty(text) Then Return 0
            Return CInt(Math.Ceiling(g.MeasureString(text, font).Width))
        End Function

        ''' <summary>Setting Anchor clears Dock, so the ribbon docks at the top again once it is placed on a form.</summary>
        Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
            Dock = DockStyle.Top
            MyBase.OnParentChanged(e)
        End Sub

        Private ReadOnly Property PanelsShown As Boolean
            Get
                Return Not Minimized AndAlso ActiveTab IsNot Nothing AndAlso ActiveTab.Visible
            End Get
        End Property

        Private Sub UpdateLayout()
            Using bmp As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(bmp)
                UpdateLayout(g)
            End Using
        End Sub

        ''' <summary>Sets the bounds of the orb, the quick access toolbar, the visible tabs and the active tab's panels.</summary>
        Private Sub UpdateLayout(ByVal g As Graphics)
            _orbBounds = New Rectangle(4, 2, 40, Math.Max(TabsMargin.Top - 4, 16))
            Dim x As Integer = _orbBounds.Right + 8
            For Each it As RibbonItem In QuickAcessToolbar.Items
                If Not it.Visible Then Continue For
                Dim s As Size = it.Measure(Me, g, RibbonElementSizeMode.Compact)
                it.SetBounds(New Rectangle(x, _orbBounds.Top, s.Width, _orbBounds.Height))
                x += s.Width
            Next
            _quickAccessArrowBounds = New Rectangle(x, _orbBounds.Top, 14, _orbBounds.Height)
            x = TabsMargin.Left
            For Each t As RibbonTab In Tabs
                If Not t.Visible Then Continue For
                Dim s As Size = t.MeasureSize(Me, New RibbonElementMeasureSizeEventArgs(g, RibbonElementSizeMode.None))
                t.SetBounds(New Rectangle(x, TabsMargin.Top, s.Width, TabHeight))
                x += s.Width + 2
            Next
            If Not PanelsShown Then Return
            ' All panels start Large; while they do not fit, the widest one that can shrink goes one size down.
            Dim panels As New List(Of RibbonPanel), modes As New List(Of RibbonElementSizeMode), widths As New List(Of Integer)
            Dim total As Integer = 4
            For Each p As RibbonPanel In ActiveTab.Panels
                If Not p.Visible Then Continue For
                p.OwnerRibbon = Me
                panels.Add(p)
                modes.Add(RibbonElementSizeMode.Large)
                widths.Add(p.MeasureSize(Me, New RibbonElementMeasureSizeEventArgs(g, RibbonElementSizeMode.Large)).Width)
                total += widths(widths.Count - 1) + 2
            Next
            Do While total > Width
                Dim widest As Integer = -1
                For i As Integer = 0 To panels.Count - 1
                    If modes(i) > RibbonElementSizeMode.Compact AndAlso (widest < 0 OrElse widths(i) > widths(widest)) Then widest = i
                Next
                If widest < 0 Then Exit Do
                modes(widest) = CType(modes(widest) - 1, RibbonElementSizeMode)
                total -= widths(widest)
                widths(widest) = panels(widest).MeasureSize(Me, New RibbonElementMeasureSizeEventArgs(g, modes(widest))).Width
                total += widths(widest)
            Loop
            ' Each panel was last measured in its own size, so SetBounds places its items as measured.
            x = 4
            For i As Integer = 0 To panels.Count - 1
                panels(i).SetBounds(New Rectangle(x, TabsMargin.Top + TabHeight + 1, widths(i), PanelHeight))
                x += widths(i) + 2
            Next
        End Sub

        ''' <summary>
        ''' What lies at p: Me for the orb, the toolbar for its arrow, else an item (with the items
        ''' beside it as siblings), a tab or a panel; panel is the panel p is in.
        ''' </summary>
        Private Function HitTest(ByVal p As Point, ByRef siblings As IEnumerable(Of RibbonItem), ByRef panel As RibbonPanel) As Object
            If _orbBounds.Contains(p) Then Return Me
            If _quickAccessArrowBounds.Contains(p) Then Return QuickAcessToolbar
            For Each it As RibbonItem In QuickAcessToolbar.Items
                If it.Visible AndAlso it.Bounds.Contains(p) Then
                    siblings = QuickAcessToolbar.Items
                    Return it
                End If
            Next
            For Each t As RibbonTab In Tabs
                If t.Visible AndAlso t.Bounds.Contains(p) Then Return t
            Next
            If Not PanelsShown Then Return Nothing
            For Each pn As RibbonPanel In ActiveTab.Panels
                If pn.Visible AndAlso pn.Bounds.Contains(p) Then
                    panel = pn
                    Return If(CObj(FindItem(pn, p, siblings)), pn)
                End If
            Next
            Return Nothing
        End Function

        Private Shared Function FindItem(ByVal container As IContainsSelectableRibbonItems, ByVal p As Point, ByRef siblings As IEnumerable(Of RibbonItem)) As RibbonItem
            For Each it As RibbonItem In container.GetItems()
                If Not it.Visible OrElse Not it.Bounds.Contains(p) Then Continue For
                Dim inner As IContainsSelectableRibbonItems = TryCast(it, IContainsSelectableRibbonItems)
                If inner IsNot Nothing AndAlso inner.GetContentBounds().Contains(p) Then
                    Dim found As RibbonItem = FindItem(inner, p, siblings)
                    If found IsNot Nothing Then Return found
                End If
                siblings = container.GetItems()
                Return it
            Next
            Return Nothing
        End Function

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            UpdateLayout()
            Dim siblings As IEnumerable(Of RibbonItem) = Nothing, panel As RibbonPanel = Nothing
            Hover(HitTest(e.Location, siblings, panel), panel)
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)
            Hover(Nothing, Nothing)
        End Sub

        ''' <summary>Marks what is under the mouse and shows the tool tip of an item there.</summary>
        Private Sub Hover(ByVal element As Object, ByVal panel As RibbonPanel)
            If element Is _hovered AndAlso panel Is _hoveredPanel Then Return
            If TypeOf _hovered Is RibbonItem Then CType(_hovered, RibbonItem).Selected = False
            If _hoveredPanel IsNot Nothing Then _hoveredPanel.Selected = False
            _hovered = element
            _hoveredPanel = panel
            If panel IsNot Nothing Then panel.Selected = True
            Dim item As RibbonItem = TryCast(element, RibbonItem)
            If item IsNot Nothing Then item.Selected = True
            _toolTip.ToolTipTitle = If(item Is Nothing, "", item.ToolTipTitle)
            _toolTip.SetToolTip(Me, If(item Is Nothing, Nothing, item.ToolTip))
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If e.Button <> MouseButtons.Left Then Return
            UpdateLayout()
            Dim siblings As IEnumerable(Of RibbonItem) = Nothing, panel As RibbonPanel = Nothing
            Dim hit As Object = HitTest(e.Location, siblings, panel)
            If hit Is Me Then
                ' OrbClicked comes first, so its handlers can update the items the menu then shows.
                RaiseEvent OrbClicked(Me, EventArgs.Empty)
                OrbDropDown.Fill()
                If OrbDropDown.Items.Count > 0 Then OrbDropDown.Show(Me, New Point(_orbBounds.Left, _orbBounds.Bottom))
            ElseIf hit Is QuickAcessToolbar Then
                ShowDropDown(Nothing, QuickAcessToolbar.DropDownButtonItems, New Point(_quickAccessArrowBounds.Left, _quickAccessArrowBounds.Bottom))
            ElseIf TypeOf hit Is RibbonTab Then
                ActiveTab = CType(hit, RibbonTab)
            ElseIf TypeOf hit Is RibbonPanel Then
                panel.OnClick()
            ElseIf TypeOf hit Is RibbonItem AndAlso CType(hit, RibbonItem).Enabled Then
                Dim b As RibbonButton = TryCast(hit, RibbonButton)
                If b IsNot Nothing AndAlso b.DropDownButtonVisible AndAlso b.DropDownButtonBounds.Contains(e.Location) Then
                    ShowDropDown(b, b.DropDownItems, New Point(b.Bounds.Left, b.Bounds.Bottom))
                Else
                    CType(hit, RibbonItem).PerformClick(siblings, e)
                End If
            End If
        End Sub

        ''' <summary>Raises the owner's DropDownShowing, then shows the items as a menu at p (when there are any).</summary>
        Private Sub ShowDropDown(ByVal owner As RibbonButton, ByVal items As RibbonItemCollection, ByVal p As Point)
            If owner IsNot Nothing Then owner.OnDropDownShowing()
            _popup.Items.Clear()
            FillMenu(_popup.Items, items)
            If _popup.Items.Count = 0 Then Return
            DropDownOwner = owner
            _popup.Show(Me, p)
        End Sub

        ''' <summary>
        ''' Adds a menu entry for each visible item: a separator line for a RibbonSeparator, a
        ''' submenu for a button with DropDownItems, else an entry whose click is the item's click.
        ''' </summary>
        Friend Shared Sub FillMenu(ByVal target As ToolStripItemCollection, ByVal items As List(Of RibbonItem))
            For Each it As RibbonItem In items
                If Not it.Visible Then Continue For
                If TypeOf it Is RibbonSeparator Then
                    target.Add(New ToolStripSeparator())
                    Continue For
                End If
                Dim entry As New ToolStripMenuItem(it.Text, If(it.SmallImage, it.Image)) With {.Enabled = it.Enabled, .Checked = it.Checked, .ToolTipText = it.ToolTip}
                Dim b As RibbonButton = TryCast(it, RibbonButton)
                If b IsNot Nothing AndAlso b.DropDownItems.Count > 0 Then FillMenu(entry.DropDownItems, b.DropDownItems)
                If b Is Nothing OrElse b.DropDownItems.Count = 0 OrElse b.Style = RibbonButtonStyle.SplitDropDown Then
                    Dim item As RibbonItem = it
                    AddHandler entry.Click, Sub() item.PerformClick(items, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                End If
                target.Add(entry)
            Next
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics, ct As RibbonProfesionalRendererColorTable = Renderer.ColorTable
            UpdateLayout(g)
            g.Clear(ct.RibbonBackground)
            Using b As New SolidBrush(ct.TabSelected), p As New Pen(ct.TabText)
                g.FillEllipse(b, _orbBounds)
                g.DrawEllipse(p, _orbBounds)
            End Using
            If OrbImage IsNot Nothing Then g.DrawImage(OrbImage, New Rectangle(_orbBounds.X + (_orbBounds.Width - _orbBounds.Height) \ 2, _orbBounds.Y, _orbBounds.Height, _orbBounds.Height))
            For Each it As RibbonItem In QuickAcessToolbar.Items
                If it.Visible Then it.OnPaint(Me, New RibbonElementPaintEventArgs(it.Bounds, g, it.SizeMode))
            Next
            Renderer.DrawArrow(g, _quickAccessArrowBounds, RibbonArrowDirection.Down, ct.TabText)
            If PanelsShown Then
                Dim area As New Rectangle(0, TabsMargin.Top + TabHeight, Width - 1, Height - TabsMargin.Top - TabHeight - 1)
                Using b As New SolidBrush(ct.TabSelected), p As New Pen(ct.TabBorder)
                    g.FillRectangle(b, area)
                    g.DrawRectangle(p, area)
                End Using
                For Each p As RibbonPanel In ActiveTab.Panels
                    If p.Visible Then p.OnPaint(Me, New RibbonElementPaintEventArgs(p.Bounds, g, RibbonElementSizeMode.None))
                Next
            End If
            For Each t As RibbonTab In Tabs
                If t.Visible Then t.OnPaint(Me, New RibbonElementPaintEventArgs(t.Bounds, g, RibbonElementSizeMode.None))
            Next
            MyBase.OnPaint(e)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                _popup.Dispose()
                _toolTip.Dispose()
                OrbDropDown.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>The buttons beside the orb, and the items of the menu its arrow opens.</summary>
    Public Class RibbonQuickAccessToolbar
        Public ReadOnly Property Items As New RibbonItemCollection()
        Public ReadOnly Property DropDownButtonItems As New RibbonItemCollection()
    End Class

    ''' <summary>
    ''' The menu the orb opens: MenuItems, then the recent items that hold a file (a Text), then
    ''' OptionItems, each group after a separator line.
    ''' </summary>
    Public Class RibbonOrbDropDown
        Inherits ContextMenuStrip

        ''' <summary>Kept only: the menu is drawn with square corners.</summary>
        Public Property BorderRoundness As Integer
        Public ReadOnly Property MenuItems As New RibbonItemCollection()
        Public ReadOnly Property RecentItems As New RibbonItemCollection()
        Public ReadOnly Property OptionItems As New RibbonItemCollection()

        Friend Sub Fill()
            Items.Clear()
            Ribbon.FillMenu(Items, MenuItems)
            For Each group As List(Of RibbonItem) In {RecentItems.FindAll(Function(r) Not String.IsNullOrEmpty(r.Text)), OptionItems}
                If group.Count = 0 Then Continue For
                If Items.Count > 0 Then Items.Add(New ToolStripSeparator())
                Ribbon.FillMenu(Items, group)
            Next
        End Sub
    End Class
End Namespace
