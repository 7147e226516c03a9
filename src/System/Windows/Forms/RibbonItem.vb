Imports MidaDex
Namespace Global.System.Windows.Forms
    ''' <summary>
    ''' What every ribbon item shares. The Ribbon measures, places (SetBounds) and paints the items of
    ''' its active tab and of its quick access toolbar and routes the mouse to them; items of a
    ''' drop-down are shown as entries of a menu instead.
    ''' </summary>
    Public MustInherit Class RibbonItem
        Inherits Global.System.ComponentModel.Component
        Implements IRibbonElement, IRibbonToolTip

        Public Enum RibbonItemTextAlignment
            Left
            Center
            Right
        End Enum

        Private _text As String = ""
        Private _image, _smallImage As Image
        Private _enabled As Boolean = True, _visible As Boolean = True, _checked As Boolean
        Private _bounds As Rectangle
        ''' <summary>Set by the Ribbon that lays the item out, with the mode and size it measured.</summary>
        Friend OwnerRibbon As Ribbon
        Friend SizeMode As RibbonElementSizeMode
        Friend Measured As Size
        ''' <summary>True while the mouse is over the item.</summary>
        Friend Selected As Boolean

        Public Event Click As EventHandler
        Public Event MouseUp As MouseEventHandler
        Public Event ToolTipPopUp As RibbonElementPopupEventHandler Implements IRibbonToolTip.ToolTipPopUp

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                _text = value
                Changed()
            End Set
        End Property

        ''' <summary>The image of the large size; Medium and Compact draw SmallImage (else Image) at 16 x 16.</summary>
        Public Property Image As Image
            Get
                Return _image
            End Get
            Set(ByVal value As Image)
                _image = value
                Changed()
            End Set
        End Property

        Public Property SmallImage As Image
            Get
                Return _smallImage
            End Get
            Set(ByVal value As Image)
                _smallImage = value
                Changed()
            End Set
        End Property

        ''' <summary>A disabled item is drawn grey and takes no click.</summary>
        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(ByVal value As Boolean)
                _enabled = value
                Changed()
            End Set
        End Property

        ''' <summary>A hidden item takes no room in its panel or menu.</summary>
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                _visible = value
                Changed()
            End Set
        End Property

        Public Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(ByVal value As Boolean)
                _checked = value
                Changed()
            End Set
        End Property

        Public Property CheckOnClick As Boolean
        ''' <summary>Checking an item by a click unchecks the items beside it with the same CheckedGroup.</summary>
        Public Property CheckedGroup As String = ""
        ''' <summary>The smallest and largest sizes the ribbon may give the item (None: no limit).</summary>
        Public Property MinSizeMode As RibbonElementSizeMode
        Public Property MaxSizeMode As RibbonElementSizeMode
        ''' <summary>Where the text sits beside the image in the Medium size (Large centres it).</summary>
        Public Property TextAlignment As RibbonItemTextAlignment
        Public Property ToolTip As String Implements IRibbonToolTip.ToolTip
        Public Property ToolTipTitle As String Implements IRibbonToolTip.ToolTipTitle
        Public Property ToolTipImage As Image Implements IRibbonToolTip.ToolTipImage
        Public Property ToolTipIcon As ToolTipIcon Implements IRibbonToolTip.ToolTipIcon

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

        Public Overridable Sub SetBounds(ByVal bounds As Rectangle) Implements IRibbonElement.SetBounds
            _bounds = bounds
        End Sub

        Public MustOverride Function MeasureSize(ByVal sender As Object, ByVal e As RibbonElementMeasureSizeEventArgs) As Size Implements IRibbonElement.MeasureSize
        Public MustOverride Sub OnPaint(ByVal sender As Object, ByVal e As RibbonElementPaintEventArgs) Implements IRibbonElement.OnPaint

        ''' <summary>
        ''' Measures the item for the ribbon that lays it out, in mode kept within MinSizeMode and MaxSizeMode.
        ''' </summary>
        Friend Function Measure(ByVal ribbon As Ribbon, ByVal g As Graphics, ByVal mode As RibbonElementSizeMode) As Size
            If MaxSizeMode <> RibbonElementSizeMode.None AndAlso mode > MaxSizeMode Then mode = MaxSizeMode
            If MinSizeMode <> RibbonElementSizeMode.None AndAlso mode < MinSizeMode Then mode = MinSizeMode
            OwnerRibbon = ribbon
            SizeMode = mode
            Measured = MeasureSize(ribbon, New RibbonElementMeasureSizeEventArgs(g, mode))
            Return Measured
        End Function

        ''' <summary>
        ''' A click on the item, on the ribbon or in a drop-down: CheckOnClick toggles Checked (checking
        ''' unchecks the siblings of its CheckedGroup), then MouseUp and Click are raised; a check
        ''' box reports its click as CheckBoxCheckChanged only.
        ''' </summary>
        Friend Sub PerformClick(ByVal siblings As IEnumerable(Of RibbonItem), ByVal e As MouseEventArgs)
            If CheckOnClick Then
                Checked = Not Checked
                If Checked AndAlso Not String.IsNullOrEmpty(CheckedGroup) Then
                    For Each other As RibbonItem In siblings
                        If other IsNot Me AndAlso other.CheckedGroup = CheckedGroup Then other.Checked = False
                    Next
                End If
                OnCheckToggled()
            End If
            RaiseEvent MouseUp(Me, e)
            If Not TypeOf Me Is RibbonCheckBox Then RaiseEvent Click(Me, EventArgs.Empty)
        End Sub

        Friend Overridable Sub OnCheckToggled()
        End Sub

        Friend Sub OnToolTipPopUp(ByVal e As PopupEventArgs)
            RaiseEvent ToolTipPopUp(Me, e)
        End Sub

        Protected Sub Changed()
            If OwnerRibbon IsNot Nothing Then OwnerRibbon.Invalidate()
        End Sub

        ''' <summary>The colour of the item's text on its panel.</summary>
        Protected Function TextColor() As Color
            Return If(Enabled, Owner.Renderer.ColorTable.Text, SystemColors.GrayText)
        End Function
    End Class

    Public Class RibbonItemCollection
        Inherits List(Of RibbonItem)
    End Class
End Namespace
