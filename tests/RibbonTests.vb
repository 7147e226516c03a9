''' <summary>
''' The ribbon's mouse routing, with tabs, panels and items built as frmMidaDexMain's designer
''' code builds them and clicked where the ribbon painted them; and the main window's switch
''' between the ribbon and the classic view.
''' </summary>
Public Class RibbonTests

    ''' <summary>A Ribbon that is painted to a bitmap and clicked as the mouse clicks it.</summary>
    Private Class TestRibbon
        Inherits Ribbon

        Public Function Draw() As Bitmap
            Dim picture As New Bitmap(Width, Height)
            Using g As Graphics = Graphics.FromImage(picture)
                OnPaint(New PaintEventArgs(g, ClientRectangle))
            End Using
            Return picture
        End Function

        Public Sub ClickAt(ByVal p As Point)
            OnMouseDown(New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0))
            OnMouseUp(New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0))
        End Sub

        Public Sub ClickOn(ByVal element As IRibbonElement)
            Draw().Dispose()
            Dim b As Rectangle = element.Bounds
            ClickAt(New Point(b.X + b.Width \ 2, b.Y + b.Height \ 2))
        End Sub
    End Class

    <Fact>
    Public Sub ClickOnTabSwitchesPanelsAndClickOnItemRaisesItsClick()
        Dim ribbon As New TestRibbon With {.Width = 900}
        Dim home As New RibbonTab With {.Text = "Home"}, view As New RibbonTab With {.Text = "View"}
        Dim zoom As New RibbonPanel With {.Text = "Zoom"}, measurement As New RibbonPanel With {.Text = "Measurement"}
        Dim zoomIn As New RibbonButton With {.Text = "Zoom In"}
        Dim inches As New RibbonButton With {.Text = "Inches", .Checked = True, .CheckedGroup = "ribCheckGroupMeasure", .CheckOnClick = True}
        Dim cm As New RibbonButton With {.Text = "Centimeters", .CheckedGroup = "ribCheckGroupMeasure", .CheckOnClick = True}
        Dim grid As New RibbonCheckBox With {.Text = "Gridlines", .Checked = True}
        ribbon.Tabs.Add(home)
        ribbon.Tabs.Add(view)
        home.Panels.Add(zoom)
        zoom.Items.Add(zoomIn)
        view.Panels.Add(measurement)
        measurement.Items.Add(inches)
        measurement.Items.Add(cm)
        measurement.Items.Add(grid)
        Dim log As New List(Of String)
        AddHandler ribbon.ActiveTabChanged, Sub() log.Add("tab " & ribbon.ActiveTab.Text)
        AddHandler view.ActiveChanged, Sub() log.Add("view active " & view.Active)
        AddHandler zoomIn.Click, Sub() log.Add("zoom in")
        AddHandler cm.Click, Sub() log.Add("cm")
        AddHandler grid.CheckBoxCheckChanged, Sub() log.Add("grid " & grid.Checked)

        ribbon.ClickOn(zoomIn)
        Dim zoomInPlace As Rectangle = zoomIn.Bounds
        ribbon.ClickOn(view)
        ' Home's button is no longer there: its place now belongs to View's panel.
        ribbon.ClickAt(zoomInPlace.Location + New Size(5, 5))
        ribbon.ClickOn(grid)
        ribbon.ClickOn(cm)

        Assert.Equal({"zoom in", "view active True", "tab View", "grid False", "cm"}, log)
        Assert.Same(view, ribbon.ActiveTab)
        Assert.True(cm.Checked)
        Assert.False(inches.Checked)
        ribbon.Dispose()
    End Sub

    ''' <summary>
    ''' A Large button clicked on its upper part or on the arrow strip at its bottom: a drop-down
    ''' part opens the drop-down (DropDownShowing) instead of raising Click; a disabled button does
    ''' neither.
    ''' </summary>
    <Theory>
    <InlineData(RibbonButtonStyle.Normal, True, False, "click")>
    <InlineData(RibbonButtonStyle.Normal, False, False, "")>
    <InlineData(RibbonButtonStyle.SplitDropDown, True, False, "click")>
    <InlineData(RibbonButtonStyle.SplitDropDown, True, True, "showing")>
    <InlineData(RibbonButtonStyle.DropDown, True, False, "showing")>
    Public Sub ClickOnButtonPart(ByVal style As RibbonButtonStyle, ByVal enabled As Boolean, ByVal onArrow As Boolean, ByVal expected As String)
        Dim ribbon As New TestRibbon With {.Width = 600}
        Dim tab As New RibbonTab With {.Text = "Home"}, panel As New RibbonPanel With {.Text = "Insert"}
        Dim line As New RibbonButton With {.Text = "Line", .Style = style, .Enabled = enabled}
        line.DropDownItems.Add(New RibbonButton("Vertical"))
        ribbon.Tabs.Add(tab)
        tab.Panels.Add(panel)
        panel.Items.Add(line)
        Dim log As String = ""
        AddHandler line.Click, Sub() log &= "click"
        AddHandler line.DropDownShowing, Sub() log &= "showing"

        ribbon.Draw().Dispose()
        ribbon.ClickAt(New Point(line.Bounds.X + line.Bounds.Width \ 2, If(onArrow, line.Bounds.Bottom - 3, line.Bounds.Top + 10)))

        Assert.Equal(expected, log)
        ribbon.Dispose()
    End Sub

    ''' <summary>
    ''' OrbClicked comes before the orb menu is filled, so the recent files its handler sets show
    ''' (empty slots do not); an entry of the menu raises its item's Click.
    ''' </summary>
    <Fact>
    Public Sub OrbMenuShowsRecentFilesSetOnOrbClicked()
        Dim ribbon As New TestRibbon With {.Width = 600}
        Dim recent1 As New RibbonOrbRecentItem(), recent2 As New RibbonOrbRecentItem()
        ribbon.OrbDropDown.MenuItems.Add(New RibbonOrbMenuItem With {.Text = "New"})
        ribbon.OrbDropDown.RecentItems.Add(recent1)
        ribbon.OrbDropDown.RecentItems.Add(recent2)
        ribbon.OrbDropDown.OptionItems.Add(New RibbonOrbOptionButton With {.Text = "Exit"})
        AddHandler ribbon.OrbClicked, Sub() recent1.Text = "/tmp/label.ida"
        Dim opened As String = Nothing
        AddHandler recent1.Click, Sub(sender As Object, e As EventArgs) opened = CType(sender, RibbonOrbRecentItem).Text

        ribbon.Draw().Dispose()
        ribbon.ClickAt(New Point(20, 12))
        Dim texts As New List(Of String)
        For Each entry As ToolStripItem In ribbon.OrbDropDown.Items
            texts.Add(entry.Text)
        Next
        ribbon.OrbDropDown.Items(2).PerformClick()

        Assert.Equal({"New", "", "/tmp/label.ida", "", "Exit"}, texts)
        Assert.Equal("/tmp/label.ida", opened)
        ribbon.Dispose()
    End Sub

    ''' <summary>
    ''' With a label document open (maximized), View > Turn Off Classic View leaves no classic menu
    ''' on the menu bar, and the ribbon's View > Classic View brings them all back.
    ''' </summary>
    <Fact>
    Public Sub ViewSwitchWithADocumentOpenShowsTheChosenViewsMenus()
        MidaDexApp.registryUseRibbonsTheme = False
        Dim main As New frmMidaDexMain("")
        main.Show()
        Dim doc As New frmMidaDexDocument With {.MdiParent = main}
        doc.Show()
        doc.WindowState = FormWindowState.Maximized
        Dim bar As Func(Of String) = Function() String.Join(" ", MenuBar(main).MenuItems.Cast(Of MenuItem)().Select(Function(i) i.Text)).Trim()
        Dim classic As String = bar()
        OpenMenu(main, "&View")("Turn Off Classic View").PerformClick()
        Dim ribbonView As String = bar()
        main.ribButClassicView.PerformClick({}, Nothing)
        Dim classicAgain As String = bar()
        doc.bAllDesignChangesSaved = True
        AnsweringDialogs(Sub() main.Dispose())
        Assert.Equal({"&File &Edit &View &Tools &Window &Help", "", "&File &Edit &View &Tools &Window &Help"}, {classic, ribbonView, classicAgain})
    End Sub

    ''' <summary>
    ''' The orb menu's Exit closes the main window, also with no document open; a changed
    ''' document whose save prompt is cancelled keeps both windows open, asked once.
    ''' </summary>
    <Fact>
    Public Sub OrbExitClosesTheMainWindowUnlessASaveIsCancelled()
        MidaDexApp.registryUseRibbonsTheme = False
        Dim main As New frmMidaDexMain("")
        main.Show()
        Dim doc As New frmMidaDexDocument With {.MdiParent = main}
        doc.Show()
        doc.bAllDesignChangesSaved = False
        Dim prompts As Integer = 0, bothOpen As Boolean
        Try
            prompts = AnsweringDialogs(Sub() main.ribOrbButExit.PerformClick({}, Nothing), DialogResult.Cancel).Count
            bothOpen = Not doc.IsDisposed AndAlso Not main.IsDisposed
            doc.bAllDesignChangesSaved = True
            AnsweringDialogs(Sub()
                                 doc.Close()
                                 main.ribOrbButExit.PerformClick({}, Nothing)
                             End Sub)
            Assert.Equal(1, prompts)
            Assert.True(bothOpen)
            Assert.True(main.IsDisposed)
        Finally
            If Not main.IsDisposed Then AnsweringDialogs(Sub() main.Dispose())
        End Try
    End Sub
End Class
