Imports MidaDex
Namespace Global.System.Windows.Forms
    ''' <summary>
    ''' How large a ribbon element is drawn. None (0) is the value of an unset MinSizeMode or
    ''' MaxSizeMode and sets no limit.
    ''' </summary>
    Public Enum RibbonElementSizeMode
        ''' <summary>
        ''' Measure and RibbonButtonList compare these values by order, so Compact &lt; Medium &lt;
        ''' Large must be kept.
        ''' </summary>
        None
        Compact
        Medium
        Large
    End Enum

    ''' <summary>
    ''' Panels and the button list pass each item's own Bounds as Clip and, as Mode, the size the
    ''' item was measured in.
    ''' </summary>
    Public Class RibbonElementPaintEventArgs
        Inherits EventArgs
        Public ReadOnly Property Clip As Rectangle
        Public ReadOnly Property Graphics As Graphics
        Public ReadOnly Property Mode As RibbonElementSizeMode

        Public Sub New(ByVal clip As Rectangle, ByVal graphics As Graphics, ByVal mode As RibbonElementSizeMode)
            Me.Clip = clip
            Me.Graphics = graphics
            Me.Mode = mode
        End Sub
    End Class

    ''' <summary>
    ''' SizeMode is the size asked for; an item's Measure may move it within the item's MinSizeMode
    ''' and MaxSizeMode.
    ''' </summary>
    Public Class RibbonElementMeasureSizeEventArgs
        Inherits EventArgs
        Public ReadOnly Property Graphics As Graphics
        Public ReadOnly Property SizeMode As RibbonElementSizeMode

        Public Sub New(ByVal graphics As Graphics, ByVal sizeMode As RibbonElementSizeMode)
            Me.Graphics = graphics
            Me.SizeMode = sizeMode
        End Sub
    End Class

    ''' <summary>
    ''' The handler type of each item's ToolTipPopUp event.
    ''' </summary>
    Public Delegate Sub RibbonElementPopupEventHandler(ByVal sender As Object, ByVal e As PopupEventArgs)
End Namespace
