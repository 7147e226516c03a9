' Declares the events, fields and properties of a label design surface, a control that derives
' from DDSubComponent and is owned by a LabelComponent. The constructor stores the owner, the
' linked data set and the DesignSpace, creates the undo and redo collections, and wires the load,
' resize, mouse and hover handlers. Setters such as currentLabelNumber and showGridLines push
' changes through a chain: metafiles of contained components are marked invalid, settings are
' revalidated, and the background is rebuilt before the control repaints. Dispose tears down the
' graphics objects, bitmaps, menu items, layered components and undo history, and routes any error
' to Debugger.errorOut.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices
Imports System.Math
Imports System.Collections.Concurrent

Partial Public Class DDCanvas
	Inherits DDSubComponent
	
	#Region " Events "
	''' <summary>
	''' Raised at the end of the currentLabelNumber setter, after every contained component has
	''' revalidated its settings for the new label.
	''' </summary>
	Public Event LabelNumberChanged As LabelNumberChangedEventHandler
	Public Event CanvasStateChange As CanvasStateChangeEventHandler
	Public Event SelectedObjectChange As SelectedObjectChangeEventHandler
	Public Event NewComponentAdded As NewComponentAddedEventHandler
	Public Event ActionOccured As ActionOccuredEventHandler
	Public Event MouseMovingInCanvas As MouseMovingInCanvasEventHandler
	#End Region
	
	#Region " Enums "
	#End Region

    ''' <summary>
    ''' Public backing field, but RenderingMethod never hands back a value other than GDI.
    ''' </summary>
    Public mRenderingMethod As RenderingTypes

    Public Property RenderingMethod() As RenderingTypes
        Get

            ' Both branches yield GDI: the first returns it directly, and the second runs only
            ' when the field already equals GDI, so the getter returns GDI whatever is stored.
            If mRenderingMethod <> RenderingTypes.GDI Then
                Return RenderingTypes.GDI
            Else
                Return mRenderingMethod
            End If
        End Get
        Set(ByVal Value As RenderingTypes)
            ' The assigned value is discarded; setting this property only clears bCanUseDirectX
            ' and leaves mRenderingMethod unchanged.
            bCanUseDirectX = False
        End Set
    End Property
	Friend WithEvents miSpacing As System.Windows.Forms.MenuItem
    Friend WithEvents miSpacingHorizontal As System.Windows.Forms.MenuItem
    Friend WithEvents miSpacingVertical As System.Windows.Forms.MenuItem


    ''' <summary>
    ''' Cleared by every assignment to RenderingMethod.
    ''' </summary>
    Public bCanUseDirectX As Boolean
    Public LabelFields As LabelFields
#Region " Component Designer generated code "
	#Region " Constructors "
    ''' <summary>
    ''' The design surface of one label, owned by its label component, drawing on the data set
    ''' given and shown in designSpace.
    ''' </summary>
    Public Sub New(ByVal owner As LabelComponent, ByVal dataSet As LinkedDataSet, ByVal designSpace As DesignSpace)
        MyBase.New()
        InitializeComponent()
        OwnerLabelComponent = owner
        mExternalDataSet = dataSet
        mDesignSpace = designSpace
        ' LabelFields is created with a reference back to this canvas, so it can reach the canvas
        ' and its data.
        LabelFields = New LabelFields(Me)
        ' Visual Basic Collections are 1-based; Dispose relies on this when it empties them by
        ' repeatedly removing item 1.
        undoList = New Collection
        redoList = New Collection
        ' A zoom ratio of 1 means the canvas starts unscaled, and label numbering starts at the
        ' first label.
        mZoomRatio = 1
        mcurrentLabelNumber = 1
        AddHandler Load, AddressOf DDCanvas_Load
        AddHandler Resize, AddressOf DDCanvas_Resize
        AddHandler MouseUp, AddressOf DDCanvas_MouseUp
        ' Only records where the last press happened; the rest of the mouse handling runs in the
        ' handlers wired by name.
        AddHandler MouseDown, Sub(sender As Object, e As MouseEventArgs) lastMouseDownLocation = e.Location
        AddHandler MouseWheel, AddressOf DDCanvas_MouseWheel
        AddHandler MouseHover, AddressOf DDCanvas_MouseHover
    End Sub
	#End Region

    ''' <summary>
    ''' Only marks each contained component's metafile, and this canvas's own, as stale, so they are
    ''' rebuilt on the next update; no settings are revalidated here.
    ''' </summary>
    Public Sub invalidateAllSubControls()
        Dim c As DDComponent
        For Each c In containedDDComponents()
            c.DdSubComponent1.metaFileValid = False
        Next
        metaFileValid = False
    End Sub
    ''' <summary>
    ''' Unlike invalidateAllSubControls, this also makes each contained component re-read its
    ''' settings and then rebuilds this canvas's own metafile at once through updateMetaFile.
    ''' </summary>
    Public Sub validateAllSubControls()
        Dim c As DDComponent
        For Each c In containedDDComponents()
            c.DdSubComponent1.metaFileValid = False
            c.DdSubComponent1.validateSettings()
        Next
        metaFileValid = False
        updateMetaFile()
    End Sub
    Public Property showGridLines() As Boolean
        Get
            Return mshowGridLines
        End Get
        Set(ByVal Value As Boolean)
            mshowGridLines = Value
            ' The background is rebuilt straight away so the grid appears or disappears without
            ' waiting for another change.
            updateBackground(True, False)
        End Set
    End Property
    Public Property currentLabelNumber() As Integer
        Get
            Return mcurrentLabelNumber
        End Get
        Set(ByVal Value As Integer)
            ' honorAnchoring stays True only while the canvas redraws for the new label, and the
            ' setter puts it back to False after raising LabelNumberChanged.
            honorAnchoring = True
            mcurrentLabelNumber = Value
            ' Order matters: component metafiles are marked stale before settings are validated
            ' and the background is redrawn, so the refresh paints content for the new label
            ' number.
            invalidateAllSubControls()
            validateSettings(False)
            metaFileValid = False
            updateBackground(False, False)

            invalidateAllSubControls()
            validateSettings(False)
            metaFileValid = False
            updateBackground(False, False)
            Me.Refresh()
            ' After the repaint, each contained component revalidates its own settings before
            ' listeners are told the label number changed.
            For Each c As DDComponent In containedDDComponents()
                c.DdSubComponent1.validateSettings()
            Next
            RaiseEvent LabelNumberChanged()
            honorAnchoring = False
        End Set
    End Property

    Public ReadOnly Property ExternalDataSet() As LinkedDataSet
        Get
            Return mExternalDataSet
        End Get

    End Property
    Default Public ReadOnly Property ExternalData(ByVal LinkedDataIndex As Integer) As LinkedData
        Get
            ' With no linked data at all, the index overload returns Nothing instead of indexing
            ' an empty set; the key overload below has no such check.
            If mExternalDataSet.AllLinkedData.Count = 0 Then
                Return Nothing
            End If
            Return mExternalDataSet.LinkedData(LinkedDataIndex)
        End Get
    End Property
    Default Public ReadOnly Property ExternalData(ByVal LinkedDataKey As String) As LinkedData
        Get
            Return mExternalDataSet.LinkedData(LinkedDataKey)
        End Get
    End Property
    Public ReadOnly Property DesignSpaceParent() As DesignSpace
        Get
            Return mDesignSpace
        End Get
    End Property

    Private mDesignSpace As DesignSpace
    Private mExternalDataSet As LinkedDataSet
    Private mcurrentLabelNumber As Integer
    Private mshowGridLines As Boolean
    ''' <summary>
    ''' Shadows hides the base member of the same name, and the color is kept in BackColor, so there
    ''' is no separate backing field.
    ''' </summary>
    Public Shadows Property labelColor() As System.Drawing.Color
        Get
            Return Me.BackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            Me.BackColor = Value
        End Set
    End Property
    Friend maxDisplayableCanvasHeight As Single
    Friend maxDisplayableCanvasWidth As Single
    Public mComponentCount As Integer

    ''' <summary>
    ''' Public, so other code can read it while currentLabelNumber is redrawing components for a new
    ''' label.
    ''' </summary>
    Public honorAnchoring As Boolean
	
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Any error jumps to safeExit, which logs through Debugger.errorOut and skips every
        ' remaining cleanup step, including the base Dispose call.
        On Error GoTo safeExit

		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
            If Not (cmCanvas Is Nothing) Then cmCanvas.Dispose()
            ' Each graphics object and the double-buffer bitmap is set to Nothing after disposal,
            ' so later code can test for Nothing before using it.
            If Not (canvasGraphics Is Nothing) Then
                canvasGraphics.Dispose()
                canvasGraphics = Nothing
            End If
            If Not (canvasGraphicsGDI Is Nothing) Then
                canvasGraphicsGDI.Dispose()
                canvasGraphicsGDI = Nothing
            End If
            If Not (canvasOffscreenGraphicsGDI Is Nothing) Then
                canvasOffscreenGraphicsGDI.Dispose()
                canvasOffscreenGraphicsGDI = Nothing
            End If
            If Not (mDoubleBackGroundBMP Is Nothing) Then
                mDoubleBackGroundBMP.Dispose()
                mDoubleBackGroundBMP = Nothing
            End If
            If Not (miAddItem Is Nothing) Then miAddItem.Dispose()
            If Not (miAddText Is Nothing) Then miAddText.Dispose()
            If Not (miAddImage Is Nothing) Then miAddImage.Dispose()
            If Not (miAddBarcode Is Nothing) Then miAddBarcode.Dispose()
            If Not (miAddShape Is Nothing) Then miAddShape.Dispose()
            If Not (miAddShapeEllipse Is Nothing) Then miAddShapeEllipse.Dispose()
            If Not (miAddShapeRectangle Is Nothing) Then miAddShapeRectangle.Dispose()
            If Not (MenuItem2 Is Nothing) Then MenuItem2.Dispose()
            If Not (miPaste Is Nothing) Then miPaste.Dispose()
            If Not (MenuItem5 Is Nothing) Then MenuItem5.Dispose()
            If Not (MenuItem4 Is Nothing) Then MenuItem4.Dispose()
            If Not (miProperties Is Nothing) Then miProperties.Dispose()
            If Not (miUndo Is Nothing) Then miUndo.Dispose()
            If Not (miRedo Is Nothing) Then miRedo.Dispose()
            If Not (miAlign Is Nothing) Then miAlign.Dispose()
            If Not (miAlignCenter Is Nothing) Then miAlignCenter.Dispose()
            If Not (miAlignHorizontal Is Nothing) Then miAlignHorizontal.Dispose()
            If Not (miAlignVertical Is Nothing) Then miAlignVertical.Dispose()
            If Not (miAlignHorizontalTop Is Nothing) Then miAlignHorizontalTop.Dispose()
            If Not (miAlignHorizontalMiddle Is Nothing) Then miAlignHorizontalMiddle.Dispose()
            If Not (miAlignHorizontalBottom Is Nothing) Then miAlignHorizontalBottom.Dispose()
            If Not (miAlignVerticalLeft Is Nothing) Then miAlignVerticalLeft.Dispose()
            If Not (miAlignVerticalMiddle Is Nothing) Then miAlignVerticalMiddle.Dispose()
            If Not (miAlignVerticalRight Is Nothing) Then miAlignVerticalRight.Dispose()
            If Not (miSeperatorAlign Is Nothing) Then miSeperatorAlign.Dispose()
            Dim c As DDComponent
            Dim i As Integer
            ' Layered components are disposed by the canvas; Nothing entries in the list are
            ' skipped.
            For Each c In layeredDDComponents
                If Not (c Is Nothing) Then
                    c.Dispose()
                End If
            Next
            If Not undoList Is Nothing Then
                ' Count is read once when the loop starts, and item 1 is removed on each pass; for
                ' example, with 3 entries, i runs from 0 to 2 and removes item 1 three times,
                ' leaving the collection empty.
                For i = 0 To undoList.Count - 1
                    undoList.Remove(1)
                Next
            End If
            If Not redoList Is Nothing Then
                For i = 0 To redoList.Count - 1
                    redoList.Remove(1)
                Next
            End If
            If Not mBackGroundBMP Is Nothing Then
                mBackGroundBMP.Dispose()
            End If
		End If
		' The references below are cleared after the base Dispose whether or not disposing is
		' True.
		MyBase.Dispose(disposing)

		components = Nothing
        cmCanvas = Nothing
		undoList = Nothing
		redoList = Nothing
        xmlClipboard = Nothing
        mBackGroundBMP = Nothing
        Exit Sub
safeExit:
        Debugger.errorOut("DDCanvas:Dispose", False, True, 0, Nothing)
    End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	''' <summary>
	''' Context menu of the canvas; Dispose releases it and many of the menu items below by name.
	''' </summary>
	Friend WithEvents cmCanvas As System.Windows.Forms.ContextMenu
    Friend WithEvents miAddItem As System.Windows.Forms.MenuItem
    Friend WithEvents miAddText As System.Windows.Forms.MenuItem
    Friend WithEvents miAddImage As System.Windows.Forms.MenuItem
    Friend WithEvents miAddShape As System.Windows.Forms.MenuItem
    Friend WithEvents miAddShapeEllipse As System.Windows.Forms.MenuItem
    Friend WithEvents miAddShapeRectangle As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents miPaste As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents miProperties As System.Windows.Forms.MenuItem
    Friend WithEvents miUndo As System.Windows.Forms.MenuItem
    Friend WithEvents miRedo As System.Windows.Forms.MenuItem
    Friend WithEvents miAlign As System.Windows.Forms.MenuItem
    Friend WithEvents miAlignCenter As System.Windows.Forms.MenuItem
    Friend WithEvents miAlignHorizontal As System.Windows.Forms.MenuItem
    Friend WithEvents miAlignVertical As System.Windows.Forms.MenuItem
    Friend WithEvents miAlignHorizontalTop As System.Windows.Forms.MenuItem
    Friend WithEvents miAlignHorizontalMiddle As System.Windows.Forms.MenuItem
    Friend WithEvents miAlignHorizontalBottom As System.Windows.Forms.MenuItem
    Friend WithEvents miAlignVerticalLeft As System.Windows.Forms.MenuItem
    Friend WithEvents miAlignVerticalMiddle As System.Windows.Forms.MenuItem
    Friend WithEvents miAlignVerticalRight As System.Windows.Forms.MenuItem
    Friend WithEvents miSeperatorAlign As System.Windows.Forms.MenuItem
    Friend WithEvents miAddLine As System.Windows.Forms.MenuItem
    Friend WithEvents miAddMICR As System.Windows.Forms.MenuItem

    Friend WithEvents miAddLineH As System.Windows.Forms.MenuItem
    Friend WithEvents miAddLineV As System.Windows.Forms.MenuItem
    Friend WithEvents miAddLineD As System.Windows.Forms.MenuItem
    Friend WithEvents miAddBarcode As System.Windows.Forms.MenuItem
    Friend WithEvents miAddBarcodeLinear As System.Windows.Forms.MenuItem
    Friend WithEvents miAddBarcodePDF417 As System.Windows.Forms.MenuItem
    Friend WithEvents miAddBarcodeMaxicode As System.Windows.Forms.MenuItem
    Friend WithEvents miAddBarcodeAztec As System.Windows.Forms.MenuItem
    Friend WithEvents miAddBarcodeQRCode As System.Windows.Forms.MenuItem
    Friend WithEvents miAddBarcodeDataMatrix As System.Windows.Forms.MenuItem
    Friend WithEvents miAddBarcodeRSS As System.Windows.Forms.MenuItem
    Friend WithEvents miAddRFID As System.Windows.Forms.MenuItem

#End Region

    ' Constants
    Private Const mNodeName As String = "Canvas"

    ''' <summary>
    ''' Public flags that tell which mouse interaction is in progress: rubber-band selection,
    ''' resizing or dragging.
    ''' </summary>
    Public drawSelectionRectangle As Boolean
    Public StretchingComponents As Boolean
    Public draggingItems As Boolean

	Private minLeftInRange As Single
	Private minTopInRange As Single
	Private maxRightInRange As Single
	Private maxBottomInRange As Single
	Private currentMetaFileWithSelected As Boolean
    Private backMetaFile As System.Drawing.Imaging.Metafile
    ''' <summary>
    ''' Both background bitmaps are released in Dispose; mDoubleBackGroundBMP is also set to Nothing
    ''' there.
    ''' </summary>
    Public mBackGroundBMP As Bitmap
    Public mDoubleBackGroundBMP As Bitmap
    Private mChangeBackground As Boolean
    Private lastDeviceSize As Size
    Private suspendingUpdateBackground As Boolean
    Private zooming As Boolean
Private skipPaint As Boolean
    Private paintingBackground As Boolean
    Private tmpBackGroundBMP As Bitmap
    Private loaded As Boolean
    ''' <summary>
    ''' Created empty in the constructor, emptied and set to Nothing in Dispose.
    ''' </summary>
    Public undoList As Collection
    Public redoList As Collection


    Private skipUndoAdditions As Boolean
    Private cachedBlueprint As System.Xml.XmlNode
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Public bDrawingFocusRectange As Boolean
    Private selectionRectangle As System.Drawing.RectangleF
    Private selectionRectangleAbsoluteStart As System.Drawing.Point
    Private startCornerX As Single
    Private startCornerY As Single
    Private startCornerXPixels As Integer
    Private startCornerYPixels As Integer
    Private initialX As Single
    Private initialY As Single
    Private printerOK As Boolean
    Public lastMouseOverVirtualControl As ClickedVirtualControl
    Private lastSelectedItemCountInRubberBand As Integer
    Private lastMouseDownLocation As System.Drawing.Point
    Private mouseDownOnCanvasAtPoint As System.Drawing.PointF
    ''' <summary>
    ''' Set to Nothing in Dispose along with the undo and redo lists.
    ''' </summary>
    Private xmlClipboard As System.Xml.XmlNode
    Private mIsClipboardFull As Boolean
    Public pasteCount As Integer
    ''' <summary>
    ''' canvasGraphics and the two GDI Graphics objects are disposed and cleared in Dispose.
    ''' </summary>
    Private canvasGraphics As Graphics
    ''' <summary>
    ''' Both Single fields are declared on one line and start at 0.
    ''' </summary>
    Private canvasGraphicsGDIGoodAtZoom, canvasOffscreenGraphicsGDIGoodAtZoom As Single
    Private canvasGraphicsGDI As Graphics

    Private canvasOffscreenGraphicsGDI As Graphics
    Private cachedWidthofMe As Integer
    Private cachedHeightofMe As Integer
    Private cachedWidthofMeOffscreen As Integer
    Private cachedHeightofMeOffscreen As Integer

    Private itemsToMove As Collection
    Private updatenow As Boolean
    Private haveSavedInitialState As Boolean
    Private mSelectedDDComponents As Collection
    Private mIsLineSelected As Boolean
    Private propertyWindow_DDSubComponent As frmDDCanvas

    Private mUnits As supportedUnits
    ''' <summary>
    ''' Initialised to 1 in the constructor.
    ''' </summary>
    Private mZoomRatio As Single

    Public bottomDDComponent As LayeredDDComponent

    Public saveComponentIDs As Boolean

    Private orderItemsCount As Integer

    'Simple buffer scroll amount varaible used to reduce the scroll at min (-) or max (+) values
    Private scrollAtMin_neg_Or_Max_pos As Integer

End Class
