Imports MidaDex
Namespace Global.System.Windows.Forms
    ''' <summary>
    ''' A block of Buttons (in ButtonsSizeMode, within the list's own size) set out three to a column,
    ''' with an arrow strip at its right that opens DropDownItems as a menu. FlowToBottom fills the
    ''' columns top to bottom first, else the rows left to right.
    ''' </summary>
    Public Class RibbonButtonList
        Inherits RibbonButton
        Implements IContainsSelectableRibbonItems

        ''' <summary>
        ''' MeasureSize sets all three and SetBounds reads them, so each SetBounds must follow a
        ''' MeasureSize that saw the same visible buttons.
        ''' </summary>
        Private _rows, _columns, _cellWidth As Integer

        Public ReadOnly Property Buttons As New RibbonItemCollection()
        Public Property ButtonsSizeMode As RibbonElementSizeMode = RibbonElementSizeMode.Large
        Public Property FlowToBottom As Boolean = True
        ''' <summary>Kept only: the drop-down is a menu of DropDownItems, one to a row.</summary>
        Public Property ItemsSizeInDropwDownMode As Size
        ''' <summary>Kept only: the ribbon shows every button, three to a column.</summary>
        Public Property ItemsWideInLargeMode As Integer
        Public Property ItemsWideInMediumMode As Integer

        ''' <summary>
        ''' The arrow strip is the rightmost ArrowWidth pixels of the list, over its full height,
        ''' which MeasureSize reserved in the width it returned.
        ''' </summary>
        Public Overrides ReadOnly Property DropDownButtonBounds As Rectangle
            Get
                Return Rectangle.FromLTRB(Bounds.Right - ArrowWidth, Bounds.Top, Bounds.Right, Bounds.Bottom)
            End Get
        End Property

        Public Overrides ReadOnly Property DropDownButtonVisible As Boolean
            Get
                ' MeasureSize, GetContentBounds and OnPaint all test this, so the width reserved
                ' for the arrow strip and the strip that is drawn always agree.
                Return DropDownItems.Count > 0
            End Get
        End Property

        Public Function GetItems() As IEnumerable(Of RibbonItem) Implements IContainsSelectableRibbonItems.GetItems
            Return Buttons
        End Function

        Public Function GetContentBounds() As Rectangle Implements IContainsSelectableRibbonItems.GetContentBounds
            ' The selectable area leaves out the arrow strip while it is shown, so the buttons'
            ' area and the arrow's area do not overlap.
            Return Rectangle.FromLTRB(Bounds.Left, Bounds.Top, Bounds.Right - If(DropDownButtonVisible, ArrowWidth, 0), Bounds.Bottom)
        End Function

        Public Overrides Function MeasureSize(ByVal sender As Object, ByVal e As RibbonElementMeasureSizeEventArgs) As Size
            ' The smaller size wins: if the ribbon asks for Large and ButtonsSizeMode is Medium,
            ' the buttons are measured as Medium; each button's own MinSizeMode and MaxSizeMode
            ' may still change it in Measure.
            Dim mode As RibbonElementSizeMode = If(ButtonsSizeMode < e.SizeMode, ButtonsSizeMode, e.SizeMode)
            Dim count As Integer = 0
            ' Every cell takes the width of the widest visible button, so the grid stays regular.
            _cellWidth = 0
            For Each b As RibbonItem In Buttons
                If Not b.Visible Then Continue For
                _cellWidth = Math.Max(_cellWidth, b.Measure(Owner, e.Graphics, mode).Width)
                count += 1
            Next
            ' Large buttons sit in one row, any other size in three. With 7 visible Medium
            ' buttons, columns = (7 + 2) \ 3 = 3, and the width is 3 cells plus the arrow strip.
            _rows = If(mode = RibbonElementSizeMode.Large, 1, 3)
            ' With no visible button the count still gives one column, of width 0.
            _columns = Math.Max(1, (count + _rows - 1) \ _rows)
            Return New Size(_columns * _cellWidth + If(DropDownButtonVisible, ArrowWidth, 0), Ribbon.LargeHeight)
        End Function

        Public Overrides Sub SetBounds(ByVal bounds As Rectangle)
            MyBase.SetBounds(bounds)
            ' i counts visible buttons only, so hidden ones leave no empty cell; each row gets an
            ' equal share of the height.
            Dim i As Integer = 0, height As Integer = bounds.Height \ _rows
            For Each b As RibbonItem In Buttons
                If Not b.Visible Then Continue For
                ' For the fifth visible button (i = 4) in a 3 by 3 grid, both orders give column
                ' 1, row 1; for i = 5, FlowToBottom gives column 1, row 2, and left-to-right gives
                ' column 2, row 1.
                Dim column As Integer = If(FlowToBottom, i \ _rows, i Mod _columns), row As Integer = If(FlowToBottom, i Mod _rows, i \ _columns)
                b.SetBounds(New Rectangle(bounds.X + column * _cellWidth, bounds.Y + row * height, _cellWidth, height))
                i += 1
            Next
        End Sub

        Public Overrides Sub OnPaint(ByVal sender As Object, ByVal e As RibbonElementPaintEventArgs)
            For Each b As RibbonItem In Buttons
                ' Each button paints in its own bounds and in the size it was measured in.
                If b.Visible Then b.OnPaint(sender, New RibbonElementPaintEventArgs(b.Bounds, e.Graphics, b.SizeMode))
            Next
            If Not DropDownButtonVisible Then Return
            ' The arrow strip shows the hover background while the list is under the mouse and
            ' enabled; it is never drawn as checked.
            Owner.Renderer.DrawItemBackground(e.Graphics, DropDownButtonBounds, Selected AndAlso Enabled, False)
            Owner.Renderer.DrawArrow(e.Graphics, DropDownButtonBounds, RibbonArrowDirection.Down, TextColor())
        End Sub
    End Class
End Namespace
