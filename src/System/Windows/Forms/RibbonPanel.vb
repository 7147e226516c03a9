Imports MidaDex
Namespace Global.System.Windows.Forms
    ''' <summary>
    ''' A framed group of items on a tab, its Text in a caption strip at the bottom. Items of the Large
    ''' size take the panel's height, the others are stacked three to a column. A click on the panel
    ''' outside its items raises Click.
    ''' </summary>
    Public Class RibbonPanel
        Inherits Global.System.ComponentModel.Component
        Implements IRibbonElement, IContainsSelectableRibbonItems

        Private _text As String = ""
        Private _visible As Boolean = True
        Private _bounds As Rectangle
        Friend OwnerRibbon As Ribbon
        ''' <summary>True while the mouse is over the panel.</summary>
        Friend Selected As Boolean

        Public Event Click As EventHandler

        Public ReadOnly Property Items As New RibbonItemCollection()
        ''' <summary>Kept only: the panel is never collapsed to an image button.</summary>
        Public Property Image As Image
        ''' <summary>Kept only: no dialog launcher button is drawn.</summary>
        Public Property ButtonMoreVisible As Boolean = True
        Public Property ButtonMoreEnabled As Boolean = True

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                _text = value
                If OwnerRibbon IsNot Nothing Then OwnerRibbon.Invalidate()
            End Set
        End Property

        ''' <summary>A hidden panel takes no room on its tab.</summary>
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                _visible = value
                If OwnerRibbon IsNot Nothing Then OwnerRibbon.Invalidate()
            End Set
        End Property

        Public ReadOnly Property Bounds As Rectangle Implements IRibbonElement.Bounds
            Get
                Return _bounds
            End Get
        End Property

        Public ReadOnly Property Owner As Ribbon Implements IRibbonElement.Owner
            Get
                Return OwnerRibbon
            End Get
        End Property

        Public Function GetItems() As IEnumerable(Of RibbonItem) Implements IContainsSelectableRibbonItems.GetItems
            Return Items
        End Function

        Public Function GetContentBounds() As Rectangle Implements IContainsSelectableRibbonItems.GetContentBounds
            Return New Rectangle(Bounds.X + 3, Bounds.Y + 3, Bounds.Width - 6, Ribbon.LargeHeight)
        End Function

        Friend Sub OnClick()
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Measures the visible items in e.SizeMode (within each one's limits).</summary>
        Public Function MeasureSize(ByVal sender As Object, ByVal e As RibbonElementMeasureSizeEventArgs) As Size Implements IRibbonElement.MeasureSize
            For Each it As RibbonItem In Items
                If it.Visible Then it.Measure(Owner, e.Graphics, e.SizeMode)
            Next
            Return New Size(Math.Max(Arrange(False) + 6, Ribbon.TextWidth(e.Graphics, Text, Owner.Font) + 10), Ribbon.PanelHeight)
        End Function

        Public Sub SetBounds(ByVal bounds As Rectangle) Implements IRibbonElement.SetBounds
            _bounds = bounds
            Arrange(True)
        End Sub

        ''' <summary>
        ''' Walks the measured items as they are set out and returns the width they take; place sets
        ''' their bounds too.
        ''' </summary>
        Private Function Arrange(ByVal place As Boolean) As Integer
            Dim x As Integer = 0, row As Integer = 0, columnWidth As Integer = 0
            Dim content As Rectangle = GetContentBounds()
            For Each it As RibbonItem In Items
                If Not it.Visible Then Continue For
                If it.Measured.Height > Ribbon.RowHeight Then
                    x += columnWidth
                    row = 0
                    columnWidth = 0
                    If place Then it.SetBounds(New Rectangle(content.X + x, content.Y, it.Measured.Width, Ribbon.LargeHeight))
                    x += it.Measured.Width
                Else
                    If place Then it.SetBounds(New Rectangle(content.X + x, content.Y + row * Ribbon.RowHeight, it.Measured.Width, Ribbon.RowHeight))
                    columnWidth = Math.Max(columnWidth, it.Measured.Width)
                    row += 1
                    If row = 3 Then
                        x += columnWidth
                        row = 0
                        columnWidth = 0
                    End If
                End If
            Next
            Return x + columnWidth
        End Function

        Public Sub OnPaint(ByVal sender As Object, ByVal e As RibbonElementPaintEventArgs) Implements IRibbonElement.OnPaint
            Dim g As Graphics = e.Graphics, r As Rectangle = Bounds, ct As RibbonProfesionalRendererColorTable = Owner.Renderer.ColorTable
            Dim caption As Rectangle = Rectangle.FromLTRB(r.Left, r.Bottom - Ribbon.CaptionHeight, r.Right, r.Bottom)
            Using b As New SolidBrush(If(Selected, ct.PanelTextBackgroundSelected, ct.PanelTextBackground)), p As New Pen(ct.TabBorder)
                g.FillRectangle(b, caption)
                g.DrawRectangle(p, r.X, r.Y, r.Width - 1, r.Height - 1)
            End Using
            Owner.Renderer.DrawText(g, Text, Owner.Font, caption, ct.PanelText, StringAlignment.Center)
            For Each it As RibbonItem In Items
                If it.Visible Then it.OnPaint(sender, New RibbonElementPaintEventArgs(it.Bounds, g, it.SizeMode))
            Next
        End Sub
    End Class
End Namespace
