Imports MidaDex
Namespace Global.System.Windows.Forms
    ''' <summary>
    ''' A tab of the ribbon: its Text in the tab strip and, while it is the active tab, its Panels
    ''' below. ActiveChanged is raised when it becomes or stops being the active tab.
    ''' </summary>
    Public Class RibbonTab
        Inherits Global.System.ComponentModel.Component
        Implements IRibbonElement

        Private _text As String = ""
        Private _visible As Boolean = True
        Private _bounds As Rectangle
        ''' <summary>Set when the tab is added to Ribbon.Tabs.</summary>
        Friend OwnerRibbon As Ribbon

        Public Event ActiveChanged As EventHandler

        Public ReadOnly Property Panels As New List(Of RibbonPanel)()

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                _text = value
                If OwnerRibbon IsNot Nothing Then OwnerRibbon.Invalidate()
            End Set
        End Property

        ''' <summary>A hidden tab takes no room in the tab strip and shows no panels.</summary>
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                _visible = value
                If OwnerRibbon IsNot Nothing Then OwnerRibbon.Invalidate()
            End Set
        End Property

        Public ReadOnly Property Active As Boolean
            Get
                Return OwnerRibbon IsNot Nothing AndAlso OwnerRibbon.ActiveTab Is Me
            End Get
        End Property

        ''' <summary>Makes this the active tab of its ribbon.</summary>
        Public Sub Activate()
            If OwnerRibbon IsNot Nothing Then OwnerRibbon.ActiveTab = Me
        End Sub

        Friend Sub OnActiveChanged()
            RaiseEvent ActiveChanged(Me, EventArgs.Empty)
        End Sub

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

        Public Sub SetBounds(ByVal bounds As Rectangle) Implements IRibbonElement.SetBounds
            _bounds = bounds
        End Sub

        Public Function MeasureSize(ByVal sender As Object, ByVal e As RibbonElementMeasureSizeEventArgs) As Size Implements IRibbonElement.MeasureSize
            Return New Size(Ribbon.TextWidth(e.Graphics, Text, Owner.Font) + 20, Ribbon.TabHeight)
        End Function

        ''' <summary>The active tab is drawn joined to the panel area below it.</summary>
        Public Sub OnPaint(ByVal sender As Object, ByVal e As RibbonElementPaintEventArgs) Implements IRibbonElement.OnPaint
            Dim g As Graphics = e.Graphics, r As Rectangle = Bounds, ct As RibbonProfesionalRendererColorTable = Owner.Renderer.ColorTable
            If Active Then
                Using b As New SolidBrush(ct.TabSelected), p As New Pen(ct.TabBorder)
                    g.FillRectangle(b, r.X, r.Y, r.Width, r.Height + 1)
                    g.DrawLines(p, {New Point(r.Left, r.Bottom), New Point(r.Left, r.Top), New Point(r.Right, r.Top), New Point(r.Right, r.Bottom)})
                End Using
            End If
            Owner.Renderer.DrawText(g, Text, Owner.Font, r, If(Active, ct.Text, ct.TabText), StringAlignment.Center)
        End Sub
    End Class

    ''' <summary>Ribbon.Tabs: a tab added here belongs to the ribbon.</summary>
    Public Class RibbonTabCollection
        Inherits Global.System.Collections.ObjectModel.Collection(Of RibbonTab)

        Private ReadOnly _owner As Ribbon

        Friend Sub New(ByVal owner As Ribbon)
            _owner = owner
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As RibbonTab)
            item.OwnerRibbon = _owner
            MyBase.InsertItem(index, item)
            _owner.Invalidate()
        End Sub
    End Class
End Namespace
