' Hosts a label design in a user control: a LabelComponent owns the DDCanvas that draws the label,
' and this control surrounds it with two rulers, two scroll bars and a units button, relaying the
' canvas's events outward as its own events plus ActionOccured status strings. Saving builds an
' XML tree through the bluePrint getter (units attribute, every linked data set, printing layout,
' then canvas) and writes it as text; loading parses a file and feeds its root element to the
' blueprint setter, which dispatches each child by node name. Zoom, units and layout share state:
' mZoomIndex picks a ratio from ZoomLevels, and DesignSpace_Resize uses that ratio to size bars
' and rulers, then replays both scroll handlers so the public scroll offset fields match the bars.
' Most members send failures to errorOut with their own name instead of raising them to the
' caller.
#Region "Option Strict"
Option Explicit On
Option Strict On
#End Region

Imports System.IO

Public Class DesignSpace
  Inherits UserControl
  Implements Iblueprint
  ''' <summary>
  ''' Starting canvas width and height, given to DDCanvas1.componentSize in the constructor.
  ''' </summary>
  Private Const defaultHeight As Int16 = 384
  Private Const defaultWidth As Int16 = 384
#Region "Properties"
  Private Const midaDexDebugFileType As String = "xml"
  Private Const midaDexNormalFileType As String = "ida"

  Private Const midaDexFileType As String = "ida"

  ''' <summary>
  ''' Raised with the same arguments DDCanvas1 reports, so a host can show cursor and hover
  ''' positions without reaching into the canvas.
  ''' </summary>
  Public Event MouseMovingInCanvas(ByVal x As Single, ByVal y As Single, _
                                    ByVal hovingComponentLeft As Single, _
                                    ByVal hovingComponentTop As Single, _
                                    ByVal onSubDDComponent As Boolean)
  'still needed for scrollable middle tool
  Friend WithEvents LabelComponent1 As LabelComponent = New MidaDex.LabelComponent(Me)

  ''' <summary>
  ''' Field initializers run in declaration order, so LabelComponent1 must be declared and created
  ''' first; this field then points at the canvas that component owns, and its WithEvents handlers
  ''' below receive that canvas's events.
  ''' </summary>
  Friend WithEvents DDCanvas1 As DDCanvas = LabelComponent1.DDCanvas1
  Private mFileName As String
  ''' <summary>
  ''' True only while loadFromFile is applying a blueprint; reset both after the setter returns and
  ''' in the error handler, so other code can tell a load from a user edit.
  ''' </summary>
  Public LabelOpeningState As Boolean = False
  ''' <summary>
  ''' Read only by the blueprint setter, together with its local flag old, to decide whether a
  ''' linked data entry is also stored under key "1".
  ''' </summary>
  Private repairLabel As Boolean = False
  ''' <summary>
  ''' Element name the bluePrint getter writes and the setter checks, case-insensitively, on the
  ''' root it is given.
  ''' </summary>
  Private Const mNodeName As String = "DesignSpace"
  Public Event LabelNumberChanged()
  Public Event StateChanged()
  Public Event SelectedObjectChange()

  Public Event ActionOccured(ByVal actionDescription As String)

#Region "DDCanvas Events"
  ''' <summary>
  ''' The label number change can come from the label component or from the canvas; each source
  ''' separately raises both LabelNumberChanged and the ActionOccured text.
  ''' </summary>
  Private Sub LabelComponent1_LabelNumberChanged() Handles LabelComponent1.LabelNumberChanged
    On Error GoTo ErrorHandler

    RaiseEvent LabelNumberChanged()
    RaiseEvent ActionOccured("LabelNumber Changed")

    Exit Sub
ErrorHandler:
    errorOut("DesignSpace:DDCanvas1_LabelNumberChanged", False, True, 0, Nothing)
  End Sub
  Private Sub DDCanvas1_MouseMovingInCanvas(ByVal x As Single, _
                                            ByVal y As Single, _
                                            ByVal hovingComponentLeft As Single, _
                                            ByVal hovingComponentTop As Single, _
                                            ByVal onSubDDComponent As Boolean) Handles DDCanvas1.MouseMovingInCanvas
    On Error GoTo ErrorHandler

    RaiseEvent MouseMovingInCanvas(x, y, hovingComponentLeft, hovingComponentTop, onSubDDComponent)

    Exit Sub
ErrorHandler:
    errorOut("DesignSpace:DDCanvas1_MouseMovingInCanvas", False, True, 0, Nothing)
  End Sub

  Private Sub DDCanvas1_LabelNumberChanged() Handles DDCanvas1.LabelNumberChanged
    On Error GoTo ErrorHandler

    RaiseEvent LabelNumberChanged()
    RaiseEvent ActionOccured("LabelNumber Changed")

    Exit Sub
ErrorHandler:
    errorOut("DesignSpace:DDCanvas1_LabelNumberChanged", False, True, 0, Nothing)
  End Sub
  ''' <summary>
  ''' The canvas's CanvasStateChange is surfaced to hosts under the name StateChanged.
  ''' </summary>
  Private Sub DDCanvas1_CanvasStateChange() Handles DDCanvas1.CanvasStateChange
    On Error GoTo ErrorHandler

    RaiseEvent StateChanged()

    Exit Sub
ErrorHandler:
    errorOut("DesignSpace:DDCanvas1_CanvaStateChange", False, True, 0, Nothing)
  End Sub
  Private Sub DDCanvas1_SelectedObjectChange() Handles DDCanvas1.SelectedObjectChange
    On Error GoTo ErrorHandler

    RaiseEvent SelectedObjectChange()

    Exit Sub
ErrorHandler:
    errorOut("DesignSpace:DDCanvas1_SelectedObjectChange", False, True, 0, Nothing)
  End Sub
#End Region

#End Region

  Public ReadOnly Property filename() As String
    Get
      Return mFileName
    End Get
  End Property

  ''' <summary>
  ''' Text after the last backslash of the stored path, e.g. "C:\Labels\a.ida" gives "a.ida"; a path
  ''' without a backslash is returned whole.
  ''' </summary>
  Public ReadOnly Property shortFileName() As String
    Get
      Dim sFiles As String() = Split(mFileName, "\")
      Return sFiles(UBound(sFiles))
    End Get
  End Property

#Region "I/O"
  ''' <summary>
  ''' Shows the dialog only when no file name is stored yet or saveAs is True; otherwise writes
  ''' straight to mFileName. Cancelling leaves mFileName unchanged, so a cancelled Save As on a file
  ''' that already has a name still saves to the old path.
  ''' </summary>
  Public Sub saveDesignSpace(Optional ByVal saveAs As Boolean = False)
    Try

      Dim packageName As String = "MidaDex"
      If mFileName = "" Or saveAs Then
        'show SavefileDialog as user doesn't want to overwrite a file
        SaveFileDialog1.Filter = "MidaDexFile(*.ida)|*.ida"

        'set the default save name for user
        Dim myDirectory As IO.DirectoryInfo
        ' Suggested folder is that of the first recent file; if building that path throws or the
        ' folder is missing, the My Documents "MidaDex Labels" folder is used and created when
        ' absent.
        Dim recentFileList As Collection = RecentFiles.getRecentFiles
        myDirectory = Nothing
        Dim validDir As Boolean = False
        If Not recentFileList Is Nothing AndAlso recentFileList.Count > 0 Then
          'set myfile as recent path
          Try
            ' The trailing backslash makes FullName end with a separator, so the suggested file
            ' name can be concatenated directly below.
            myDirectory = New IO.DirectoryInfo(New IO.FileInfo(CStr(recentFileList.Item(1))).DirectoryName + "\")
            validDir = myDirectory.Exists
          Catch
            'there is no Sub Folder
            myDirectory = New IO.DirectoryInfo(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\" + packageName + " Labels\")
            If Not myDirectory.Exists Then myDirectory.Create()
          End Try
        End If
        ' validDir stays False when there is no recent file, the folder does not exist, or the
        ' Catch ran, which covers every fallback case.
        If Not validDir Then
          myDirectory = New IO.DirectoryInfo(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\" + packageName + " Labels\")
          If Not myDirectory.Exists Then myDirectory.Create()
        End If
        'Set the rest of dialog properties so user will be shown the my documents\My Computer Labels if they choose to navigate to the directory on thier own
        If Microsoft.VisualBasic.Right(Me.ParentForm.Text, 4) = ".xml" Or Microsoft.VisualBasic.Right(Me.ParentForm.Text, 4) = ".ida" Then
          SaveFileDialog1.FileName = myDirectory.FullName + Me.ParentForm.Text
        Else
          SaveFileDialog1.FileName = myDirectory.FullName + Me.ParentForm.Text + ".ida"
        End If

        If SaveFileDialog1.ShowDialog(Me.ParentForm) = System.Windows.Forms.DialogResult.OK Then
          'use has opted to save
          mFileName = SaveFileDialog1.FileName
        Else
          'user has cancled
        End If
      End If

      ' filename reads mFileName, which the dialog may just have set; an empty name means nothing
      ' is written.
      If filename <> "" Then
        Me.Cursor = Cursors.WaitCursor
        saveToFile(filename)
        Me.Cursor = Cursors.Default
      End If

    Catch ex As Exception
      errorOut("DesignSpace:saveDesignSpace", True, True, 0, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Uses the same folder choice as saving, except that an empty first recent entry is skipped and
  ''' no Try guards the path building; the dialog is owned by the parent form's MDI parent and
  ''' loading happens only on OK.
  ''' </summary>
  Public Sub openDesignSpace()
    On Error GoTo ErrorHandler

    Dim packageName As String = "MidaDex"
    OpenFileDialog1.Filter = "MidaDexFile(*.ida)|*.ida"

    Dim myDir As IO.DirectoryInfo
    Dim recentFileList As Collection = RecentFiles.getRecentFiles
    myDir = Nothing
    Dim validFile As Boolean = False

    If Not recentFileList Is Nothing AndAlso recentFileList.Count >= 1 Then
      'set myfile as recent path
      If CStr(recentFileList.Item(1)) <> "" Then
        myDir = New IO.DirectoryInfo(New IO.FileInfo(CStr(recentFileList.Item(1))).DirectoryName + "\")
        validFile = myDir.Exists
      End If
    End If
    If Not validFile Then
      myDir = New IO.DirectoryInfo(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\" + packageName + " Labels\")
      If Not myDir.Exists Then
        myDir.Create()
      End If
    End If
    OpenFileDialog1.InitialDirectory = myDir.FullName

    If OpenFileDialog1.ShowDialog(Me.ParentForm.MdiParent) = System.Windows.Forms.DialogResult.OK Then
      Me.Cursor = Cursors.WaitCursor
      loadFromFile(OpenFileDialog1.FileName)
      Me.Cursor = Cursors.Default
    End If

    Exit Sub
ErrorHandler:
    errorOut("DesignSpace:openDesignSpace", False, True, 0, Nothing)
  End Sub

  ''' <summary>
  ''' mFileName is updated before anything is written, so it changes even if the write then fails.
  ''' </summary>
  Private Sub saveToFile(ByVal fileName As String)
    On Error GoTo ErrorHandler

    mFileName = fileName

    'tell the design space to save.

    RaiseEvent ActionOccured("Saving " & fileName)

    Dim myDom As New Xml.XmlDocument

    Dim myNode As Xml.XmlNode
    ' The getter appends a DesignSpace element to a detached "Document" element and returns the
    ' DesignSpace element itself, so only that element, prefixed by an XML declaration, reaches
    ' the file, not the Document wrapper.
    myNode = bluePrint(myDom.CreateNode(Xml.XmlNodeType.Element, "Document", ""), True, fileName)
    Dim myText As String = "<?xml version=""1.0""?>" + myNode.OuterXml
    ' StreamWriter with a path replaces any existing file of that name.
    Dim myStream As New StreamWriter(fileName)
    myStream.Write(myText)
    myStream.Flush()

    myStream.Close()
    myStream = Nothing
    myDom = Nothing

    RaiseEvent ActionOccured(fileName & " Saved")
    Exit Sub
ErrorHandler:
    ' Closes the writer if it was already opened, so a failed save does not keep the file handle.
    If myStream IsNot Nothing Then myStream.Close()
    errorOut("DesignSpace:saveToFile", False, True, 0, Nothing)
  End Sub

  ''' <summary>
  ''' Opens a label document (.ida) as saveToFile writes it and applies it to this design space;
  ''' filename is set once it has loaded.
  ''' </summary>
  Public Sub loadFromFile(ByVal fileName As String)
    On Error GoTo ErrorHandler
    RaiseEvent ActionOccured("Opening " & fileName)
    Dim myDom As New Xml.XmlDocument
    ' With no resolver, external DTDs or entities referenced by the file are not fetched while
    ' parsing.
    myDom.XmlResolver = Nothing
    myDom.Load(fileName)
    ' The flag wraps only the setter call, marking the span in which components are being rebuilt
    ' from the file.
    LabelOpeningState = True
    blueprint = myDom.DocumentElement
    LabelOpeningState = False
    ' The name is stored only after the blueprint has been applied, so a file that fails to load
    ' keeps the previous name.
    mFileName = fileName
    ' Clears any selection the rebuilt components carry and revalidates canvas settings against
    ' the loaded data.
    DDCanvas1.unSelectAll()
    DDCanvas1.validateSettings(True)
    RaiseEvent ActionOccured(fileName & " Opened")
    Exit Sub
ErrorHandler:
    LabelOpeningState = False
    errorOut("DesignSpace:loadFromFile", False, True, 0, Nothing)
  End Sub
#End Region

#Region "BluePrint"
  Public ReadOnly Property NodeName() As String Implements Iblueprint.NodeName
    Get
      Return mNodeName
    End Get
  End Property

  ''' <summary>
  ''' Linked data is removed by always deleting entry 1; the For bound is read once at the start, so
  ''' it runs as many times as there were entries while each removal moves the next one to position
  ''' 1. Components are then deleted through DDCanvas1.Item using each sub component's ID.
  ''' </summary>
  Public Sub resetDesignSpaceToNothing()
    'for JobQueue Dynamic Creation
    'reset everthing back to a empty happy label :-)
    For index As Integer = 1 To LabelComponent1.ExternalDataSet.AllLinkedData.Count
      LabelComponent1.ExternalDataSet.Remove(1, True)
    Next

    'Delete all Components
    For Each myComponent As DDComponent In DDCanvas1.layeredDDComponents
      DDCanvas1.Item(myComponent.DdSubComponent1.componentID).deleteMe()
    Next

  End Sub

  ''' <summary>
  ''' Rebuilds the design from a DesignSpace element: the root name is matched case-insensitively,
  ''' Units is the only known attribute, and children are matched by LocalName (case-sensitive) to
  ''' the external data set, the canvas or the printing layout. Unknown attributes or children show
  ''' a message box but the rest is still applied.
  ''' </summary>
  Public WriteOnly Property blueprint() As Xml.XmlNode Implements Iblueprint.blueprint
    Set(ByVal myNode As Xml.XmlNode)
      Dim old As Boolean = False 'v2.0.7644e and earlier

      If UCase(myNode.Name) = UCase(NodeName) Then
        For index As Integer = 0 To myNode.Attributes.Count - 1
          Select Case UCase(myNode.Attributes(index).Name)
            Case UCase("Units")
              ' CStr on the enum in the getter writes its numeric value, so the attribute text is
              ' that number converted back to supportedUnits, and assigning units also updates
              ' rulers, button and canvas.
              units = CType(myNode.Attributes(index).Value, supportedUnits)
            Case Else
              MsgBox("Error: " & NodeName & "-unknown attribute:" & myNode.Attributes.Item(index).Name)
          End Select
        Next
        For index As Integer = 0 To myNode.ChildNodes.Count - 1
          If myNode.ChildNodes(index).LocalName = LabelComponent1.ExternalDataSet.NodeName Then
            ' Linked data is added to the set, not replacing it, so loading onto a design that
            ' already has data keeps the earlier entries.
            LabelComponent1.ExternalDataSet.addFromBluePrint(myNode.ChildNodes(index))
          ElseIf myNode.ChildNodes(index).LocalName = LabelComponent1.DDCanvas1.NodeName Then
            LabelComponent1.DDCanvas1.bluePrint = myNode.ChildNodes(index)
          ElseIf myNode.ChildNodes(index).LocalName = LabelComponent1.PrintingLayout.NodeName Then
            LabelComponent1.PrintingLayout.blueprint = myNode.ChildNodes(index)
          Else
            MsgBox("DesignSpaceError=Can't Read: " & myNode.ChildNodes(index).Name)
          End If
        Next
        If repairLabel And old Then
          'Add one chain to the label
          If LabelComponent1.ExternalDataSet.AllLinkedData.Count > 0 AndAlso LabelComponent1.ExternalDataSet.LinkedData("1") Is Nothing Then
            Dim key As String = LabelComponent1.ExternalDataSet.GetKey(1)
            Dim myLinkedData As LinkedData = LabelComponent1.ExternalDataSet.LinkedData(key)
            LabelComponent1.ExternalDataSet.AllLinkedData.Add(myLinkedData, "1")
          End If
        End If
      Else
        ' A root with another name shows a message and leaves the current design untouched.
        MsgBox(NodeName & " was unable to parse " & myNode.InnerXml & " FOR " & myNode.Name & " NODE")
      End If

    End Set
  End Property
  ''' <summary>
  ''' Writes units, then each linked data set in index order from 1, the printing layout and the
  ''' canvas, each call given myNode as its parent; the nodes they return are not used here. On
  ''' error the getter falls through without Return and yields Nothing, which makes saveToFile fail
  ''' in its own handler.
  ''' </summary>
  Public ReadOnly Property bluePrint(ByVal parentNode As Xml.XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As Xml.XmlNode Implements Iblueprint.bluePrint
    Get
      On Error GoTo ErrorHandler
      Dim myNode As Xml.XmlNode, m_LinkedData As Xml.XmlNode
      Dim myAttribute As Xml.XmlAttribute

      myNode = parentNode.OwnerDocument.CreateElement(NodeName)
      myAttribute = parentNode.OwnerDocument.CreateAttribute("Units")
      myAttribute.Value = CStr(units)
      myNode.Attributes.Append(myAttribute)


      For index As Integer = 1 To LabelComponent1.ExternalDataSet.AllLinkedData.Count
        'save the external data
        m_LinkedData = LabelComponent1.ExternalDataSet.LinkedData(index).bluePrint(myNode, True, saveLocation)
      Next
      m_LinkedData = LabelComponent1.PrintingLayout.bluePrint(myNode, True)

      'save the components all linked 
      m_LinkedData = DDCanvas1.bluePrint(myNode, includingSubComponents, saveLocation)


      ' Appended only after all children are built, then returned so callers can serialize this
      ' element directly.
      parentNode.AppendChild(myNode)

      Return myNode
ErrorHandler:
      errorOut("DesignSpace:bluePrint", False, True, 0, Nothing)
    End Get
  End Property
#End Region

#Region "declarations"


  ''' <summary>
  ''' Ascending ratios with 1.0 at index 4, the starting mZoomIndex; zoomIn, zoomOut and the Zoom
  ''' setter move only within these nine entries.
  ''' </summary>
  Public ZoomLevels As Single() = {MinZoomRatio, 0.25!, 0.5!, 0.75!, 1.0!, 2.0!, 4.0!, 8.0!, MaxZoomRatio}

#End Region

#Region "Constructor"
  Public Sub New()

    On Error GoTo ErrorHandler
    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    Dim canvasComponent As DDComponent = New DDComponent(Me.DDCanvas1, Me.DDCanvas1)
    With canvasComponent
      .isDraggable = False
      .isHorizontallyStretchable = False
      .isVerticallyStretchable = False
      .isSelectable = True
      .Location = New Point(butRulerUnits.Width - .ldd.Width, _
                            butRulerUnits.Height - .tdd.Height)
      Dim g As Graphics = Me.CreateGraphics()
      DDCanvas1.componentLeft = UnitConverter.UnitsToPoints(butRulerUnits.Width / g.DpiX, supportedUnits.inch)
      DDCanvas1.componentTop = UnitConverter.UnitsToPoints(butRulerUnits.Height / g.DpiY, supportedUnits.inch)
      g.Dispose()
      DDCanvas1.componentSize = New exactSize(defaultWidth, defaultHeight)
      Me.Controls.AddRange(New Control() {canvasComponent})
      units = supportedUnits.inch
    End With
    Exit Sub
ErrorHandler:
    errorOut("DesignSpace:New", False, True, 0, Nothing)
  End Sub
#End Region


#Region "useful properties"
#Region "Zoom"

  ''' <summary>
  ''' Steps one entry up; past index 8 only a message is raised. Resize is called with Me as sender
  ''' so it pushes the new zoom to the canvas, then componentSize is assigned to itself so its
  ''' setter runs again at that zoom.
  ''' </summary>
  Public Sub zoomIn()
    If mZoomIndex < ZoomLevels.Length - 1 Then
      mZoomIndex += 1
      rulerHorizontal.Zoom = ZoomLevels(mZoomIndex)
      rulerVertical.Zoom = ZoomLevels(mZoomIndex)
      DesignSpace_Resize(Me, New EventArgs)
      DDCanvas1.componentSize = DDCanvas1.componentSize
    Else
      RaiseEvent ActionOccured("Max Zoom In Reached")
    End If
  End Sub
  ''' <summary>
  ''' Mirror of zoomIn stepping down to index 0, and it also reports each successful step.
  ''' </summary>
  Public Sub zoomOut()

    If mZoomIndex > 0 Then
      mZoomIndex -= 1
      rulerHorizontal.Zoom = ZoomLevels(mZoomIndex)
      rulerVertical.Zoom = ZoomLevels(mZoomIndex)
      DesignSpace_Resize(Me, New EventArgs)
      DDCanvas1.componentSize = DDCanvas1.componentSize
      RaiseEvent ActionOccured("Zooming Out")
    Else
      RaiseEvent ActionOccured("Max Zoom Out Reached")
    End If

  End Sub
  Public Const MaxZoomRatio As Single = 16.0!
  Public Const MinZoomRatio As Single = 0.1!

  ''' <summary>
  ''' The setter picks the first level not below the value, or the last level when all are below:
  ''' 0.6 becomes 0.75 (index 3), 0.05 becomes 0.1, and 20 becomes 16.
  ''' </summary>
  Public Property Zoom() As Single
    Get
      Return ZoomLevels(mZoomIndex)
    End Get
    Set(ByVal value As Single)
      mZoomIndex = ZoomLevels.Length - 1
      For index As Integer = 0 To ZoomLevels.Length - 1
        If ZoomLevels(index) >= value Then
          mZoomIndex = index
          Exit For
        End If
      Next

      rulerHorizontal.Zoom = ZoomLevels(mZoomIndex)
      rulerVertical.Zoom = ZoomLevels(mZoomIndex)
      DesignSpace_Resize(Me, New EventArgs)
      DDCanvas1.componentSize = DDCanvas1.componentSize
      RaiseEvent ActionOccured("Zoom Level Set")
    End Set
  End Property
  ''' <summary>
  ''' Index 4 selects ratio 1.0 in ZoomLevels.
  ''' </summary>
  Private mZoomIndex As Integer = 4
#End Region

  ''' <summary>
  ''' DDCanvas1.undo returns a description of what was undone, which is raised as the action text.
  ''' </summary>
  Public Sub undo()
    On Error GoTo ErrorHandler
    RaiseEvent ActionOccured(DDCanvas1.undo)
    Exit Sub
ErrorHandler:
    errorOut("DesignSpace:undo", False, True, 0, Nothing)
  End Sub
  Public Sub redo()
    On Error GoTo ErrorHandler
    RaiseEvent ActionOccured(DDCanvas1.redo)
    Exit Sub
ErrorHandler:
    errorOut("DesignSpace:redo", False, True, 0, Nothing)
  End Sub
#Region "UnDo Counters"
  Public ReadOnly Property undoListCount() As Integer
    Get
      Return DDCanvas1.undoListCount
    End Get
  End Property
  Public ReadOnly Property redoListCount() As Integer
    Get
      Return DDCanvas1.redoListCount
    End Get
  End Property
#End Region

  ''' <summary>
  ''' Keeps mUnits, both rulers' RulerMode, the button caption ("I" for inch, "CM" otherwise) and
  ''' the canvas units in step; the constructor sets inch.
  ''' </summary>
  Public Property units() As supportedUnits
    Get
      Return mUnits
    End Get
    Set(ByVal Value As supportedUnits)
      mUnits = Value
      rulerHorizontal.RulerMode = Value
      rulerVertical.RulerMode = Value

      'Force Ruller Reset
      If Value = supportedUnits.inch Then
        butRulerUnits.Text = "I"
      Else
        butRulerUnits.Text = "CM"
      End If
      DDCanvas1.setUnits(Value)

    End Set
  End Property
  ''' <summary>
  ''' Decides from the button caption rather than mUnits; the units setter rewrites the same
  ''' caption, so the two stay consistent.
  ''' </summary>
  Public Sub toggleUnits()
    On Error GoTo ErrorHandler
    If butRulerUnits.Text = "CM" Then
      butRulerUnits.Text = "I"
      units = supportedUnits.inch
    Else
      butRulerUnits.Text = "CM"
      units = supportedUnits.cm
    End If
    Exit Sub
ErrorHandler:
    errorOut("DesignSpace:toggleUnits", False, True, 0, Nothing)
  End Sub
  ''' <summary>
  ''' Clicks are ignored while the control is hidden; otherwise they switch units through the public
  ''' overload.
  ''' </summary>
  Private Sub toggleUnits(ByVal sender As Object, ByVal e As EventArgs) Handles butRulerUnits.Click
    On Error GoTo ErrorHandler
    If Not Me.Visible Then Exit Sub
    toggleUnits()
    Exit Sub
ErrorHandler:
    errorOut("DesignSpace:toggleUnits", False, True, 0, Nothing)
  End Sub

  Public Sub linkMoreExternalData()
    On Error GoTo ErrorHandler
    RaiseEvent ActionOccured("Linking External Data")
    ' The canvas's current blueprint is cached before the external data set is changed by the
    ' linking step.
    DDCanvas1.cacheCurrentBlueprint()

    LabelComponent1.ExternalDataSet.linkMoreExternalData()
    Exit Sub
ErrorHandler:
    errorOut("DesignSpace:linkMoreExternalData", False, True, 0, Nothing)
  End Sub
#End Region

  ''' <summary>
  ''' The bitmap is the canvas size converted from points to inches and multiplied by the screen
  ''' DPI, with zoom not applied, so a 4-inch-wide label at 96 DPI exports 384 pixels wide.
  ''' </summary>
  Public Sub exportImage()

    Dim SaveFileDialog1 As New SaveFileDialog

    RaiseEvent ActionOccured("Exporting image of label")
    SaveFileDialog1.Filter = _
     "Bitmap Image|*.bmp|EMF Image|*.emf|EXIF Image|*.xif|GIF Image|*.gif|JPEG Image|*.jpg|TIFF Image|*.tif|PNG Image|*.png|WMF Image|*.wmf"

    SaveFileDialog1.Title = "Save an Image File"
    'is the default directory
    Dim dir As New DirectoryInfo(StockDefn.CustomStockDefinitionsFolderName)
    If Not dir.Exists Then dir.Create()
    SaveFileDialog1.FileName = dir.FullName + "LabelImage1.emf"

    ' Any result other than Cancel proceeds, and an empty file name is reported with an empty
    ' action text.
    If SaveFileDialog1.ShowDialog <> System.Windows.Forms.DialogResult.Cancel Then
      If SaveFileDialog1.FileName <> "" Then

        Dim g As Graphics = Me.CreateGraphics()

        Dim myBitmap As New Bitmap( _
        CInt((RulerConverter.PointsToUnits( _
              DDCanvas1.componentWidth, supportedUnits.inch) * g.DpiX)), _
        CInt((RulerConverter.PointsToUnits( _
              DDCanvas1.componentHeight, supportedUnits.inch) * g.DpiY)), g)
        g.Dispose()

        Dim bg As Graphics = Graphics.FromImage(myBitmap)
        ' Filling with the label colour first gives the image the label's background behind
        ' whatever is drawn.
        bg.Clear(DDCanvas1.labelColor)

        ' The canvas metafile is stretched to fill the whole bitmap over the label colour. Mono
        ' records no metafile (DDCanvas.DrawingAndState.vb), so there the parts draw themselves, in points.
        If Not DDCanvas.noMetafileRecording Then
          bg.DrawImage(DDCanvas1.getMetafile, 0, 0, myBitmap.Width, myBitmap.Height)
        Else
          bg.PageUnit = GraphicsUnit.Point
          DDCanvas1.drawPartsDirectly(bg, 0, 0)
        End If
        bg.Dispose()
        ' The format follows the last three characters of the lowercased name, so ".jpeg" ends in
        ' "peg", ".tiff" in "iff" and ".icon" in "con"; any other ending is saved as BMP.
        Select Case LCase(Microsoft.VisualBasic.Right(SaveFileDialog1.FileName, 3))
          Case "jpg", "peg" 'Jpeg
            myBitmap.Save(SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Jpeg)
          Case "gif" 'Gif
            myBitmap.Save(SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Gif)
          Case "emf" 'EMF
            myBitmap.Save(SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Emf)
          Case "xif" 'ExifImage, which is a JPEG: GDI+ has no Exif encoder
            myBitmap.Save(SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Jpeg)
          Case "ico", "con" 'Icon: GDI+ has no icon encoder, an Icon writes the file
            Using iconFile As New FileStream(SaveFileDialog1.FileName, FileMode.Create)
              ' GetHicon creates an icon handle from the bitmap, and the Icon wrapper writes it
              ' into the open file stream.
              Icon.FromHandle(myBitmap.GetHicon()).Save(iconFile)
            End Using
          Case "png" 'Png
            myBitmap.Save(SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Png)
          Case "tif", "iff" 'TIFFImage
            myBitmap.Save(SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Tiff)
          Case "wmf" 'WMFImage
            myBitmap.Save(SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Wmf)
          Case Else '"bmp" 'Bmp
            myBitmap.Save(SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Bmp)
        End Select
        myBitmap.Dispose()
        RaiseEvent ActionOccured("Image of label exported")
      Else
        RaiseEvent ActionOccured("")
      End If
    End If
    SaveFileDialog1.Dispose()

  End Sub

  ''' <summary>
  ''' Handles both this control's and the canvas's Resize; only when the sender is a DesignSpace
  ''' (zoom changes, visibility, own resize) is the zoom pushed to the canvas. It then decides which
  ''' scroll bars are needed, sizes bars and rulers, and replays both scroll handlers.
  ''' </summary>
  Public Sub DesignSpace_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize, DDCanvas1.Resize
    On Error GoTo ErrorHandler
    'need to know if sender is from zooming

    'set the ruler zoom
    If TypeOf sender Is DesignSpace Then
      DDCanvas1.setZoom(CType(sender, DesignSpace).Zoom, True)
    End If
    ' Resize can fire before the designer has created the scroll bars, so layout waits until both
    ' exist.
    If VScrollBar1 Is Nothing Or HScrollBar1 Is Nothing Then Exit Sub
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    'make the middle tool work
    'This code will hide the designspace scrollbars if the canvas is displayable in the control without the necesity for scrolling
    'check this before the ctlscroll size of border and design space calcuations
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    'Set the middle tool size
    butRulerUnits.Location = New Point(0, 0)
    VScrollBar1.Top = rulerHorizontal.Height
    HScrollBar1.Left = rulerVertical.Width
    HScrollBar1.Top = Me.Height - HScrollBar1.Height
    VScrollBar1.Left = Me.Width - VScrollBar1.Width

    Dim vertShow As Boolean = False, horzShow As Boolean = False

    ' Bars are positioned first; the size work below needs the canvas's parent component and a
    ' visible control.
    If Me Is Nothing Or DDCanvas1.ParentDDComponent Is Nothing Then Exit Sub
    If Not Me.Visible Then Exit Sub
    Dim g As Graphics = Me.CreateGraphics()
    ' Canvas size in screen pixels at ratio 1.0; every comparison below multiplies it by Zoom.
    Dim desiredHoriz As Single = RulerConverter.PointsToUnits(DDCanvas1.componentWidth, supportedUnits.inch) * g.DpiX
    Dim desiredVert As Single = RulerConverter.PointsToUnits(DDCanvas1.componentHeight, supportedUnits.inch) * g.DpiY
    g.Dispose()
    Dim availableHoriz As Integer = Me.Width - rulerVertical.Width
    Dim availableVert As Integer = Me.Height - rulerHorizontal.Height

    ' Showing one bar takes space from the other direction, which can then need the second bar
    ' too: with 500 by 400 available and a scaled canvas of 450 by 420, the vertical bar is
    ' needed, width drops by the bar width to e.g. 483, still at least 450, so no horizontal bar
    ' appears.
    If availableVert < desiredVert * Zoom And availableHoriz < desiredHoriz * Zoom Then
      availableVert -= HScrollBar1.Height
      availableHoriz -= VScrollBar1.Width
      vertShow = True
      horzShow = True
    ElseIf availableHoriz < desiredHoriz * Zoom Then
      availableVert -= HScrollBar1.Height
      horzShow = True
      If availableVert < desiredVert * Zoom Then
        availableHoriz -= VScrollBar1.Width
        vertShow = True
      End If
    ElseIf availableVert < desiredVert * Zoom Then
      availableHoriz -= VScrollBar1.Width
      vertShow = True
      If availableHoriz < desiredHoriz * Zoom Then
        availableVert -= HScrollBar1.Height
        horzShow = True
      End If
    End If
    'Set correct sizes
    Dim distanceFromScrollingToMin As Integer
    If vertShow And horzShow Then
      distanceFromScrollingToMin = 0
    Else
      distanceFromScrollingToMin = 5
    End If
    'adjust the options
    '5 is a base number to allow the cursor to fit all the time
    If vertShow Then
      DDCanvas1.maxDisplayableCanvasWidth = availableHoriz

      VScrollBar1.Height = availableVert
      ' The range is the overflow plus the height of the parent component's bdd, so scrolling can
      ' reach past the canvas edge by that much.
      VScrollBar1.Maximum = CInt(desiredVert * Zoom) - availableVert + (DDCanvas1.ParentDDComponent.bdd.Height) 'y value of scroll bar

      ' The ruler is made longer than the scaled canvas by 15 pixels plus the other bar's size so
      ' it still covers the view when scrolled to the end.
      rulerVertical.Height = CInt(desiredVert * Zoom) + 15 + HScrollBar1.Height
    Else
      ' Without a vertical bar the ruler returns under the units button, spans the control and the
      ' bar value is zeroed so the offsets below become 0.
      DDCanvas1.maxDisplayableCanvasWidth = availableHoriz
      rulerVertical.Top = butRulerUnits.Top + butRulerUnits.Height
      rulerVertical.Height = Me.Height
      VScrollBar1.Value = 0
    End If
    VScrollBar1.Visible = vertShow
    If horzShow Then
      DDCanvas1.maxDisplayableCanvasHeight = availableVert
      HScrollBar1.Width = availableHoriz
      'For some unknown reason Microsoft's scroll bar max value is 32763 greater than the real width of the control
      HScrollBar1.Maximum = CInt(desiredHoriz * Zoom) - availableHoriz + (DDCanvas1.ParentDDComponent.rdd.Width)

      rulerHorizontal.Width = CInt(desiredHoriz * Zoom) + 15 + VScrollBar1.Width

    Else
      DDCanvas1.maxDisplayableCanvasHeight = availableVert
      rulerHorizontal.Left = butRulerUnits.Left + butRulerUnits.Width

      rulerHorizontal.Width = Me.Width
      HScrollBar1.Value = 0
    End If
    HScrollBar1.Visible = horzShow

    ' Replaying the handlers with the current values recomputes the offset fields and ruler
    ' positions; the sender here is not a bar, so they skip the background update, which is done
    ' once after them.
    VScrollBar1_Scroll(sender, New System.Windows.Forms.ScrollEventArgs(System.Windows.Forms.ScrollEventType.EndScroll, VScrollBar1.Value))
    HScrollBar1_Scroll(sender, New System.Windows.Forms.ScrollEventArgs(System.Windows.Forms.ScrollEventType.EndScroll, HScrollBar1.Value))

    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    'end make the middle tool work
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++


    DDCanvas1.updateBackground(True, False)
    Exit Sub
ErrorHandler:
    errorOut("DesignSpace:DesignSpace_Resize", False, True, 0, Nothing)
  End Sub
  ''' <summary>
  ''' On becoming visible the rulers are sized to the units button and placed to its right and below
  ''' it, then layout runs, selection is cleared, settings validated and the canvas redrawn.
  ''' </summary>
  Private Sub DesignSpace_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
    If Not Me.Visible Then Exit Sub
    ' +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' middle too location
    'need to be set once butRulerUnits exists
    On Error GoTo ErrorHandler
    rulerHorizontal.Height = butRulerUnits.Height
    rulerVertical.Width = butRulerUnits.Width
    rulerHorizontal.Location = New Point(butRulerUnits.Width, 0)
    rulerVertical.Location = New Point(0, butRulerUnits.Height)
    ' +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    'could call on refresh
    DesignSpace_Resize(sender, e)
    DDCanvas1.unSelectAll()
    DDCanvas1.validateSettings(True)
    DDCanvas1.updateBackground(False, False)
    DDCanvas1.RefreshAll()

    Exit Sub
ErrorHandler:
    errorOut("DesignSpace:DesignSpace_Load", False, True, 0, Nothing)
  End Sub


  ''' <summary>
  ''' Set by the horizontal handler while it works so reentrant scroll calls return at once; the
  ''' vertical handler only checks it.
  ''' </summary>
  Private blockScrollEvent As Boolean
  Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
    On Error GoTo ErrorHandler
    If blockScrollEvent Then Exit Sub
    blockScrollEvent = True


    ' A hidden bar counts as offset 0, whatever value it still holds.
    Dim ScrollX_Offset As Integer = If(HScrollBar1.Visible, HScrollBar1.Value, 0)
    Dim g As Graphics = Me.CreateGraphics()
    ' Pixels to unzoomed inches at screen DPI, then points: a value of 192 at 96 DPI and zoom 2 is
    ' 1 inch, and ScrollX_Offset_px becomes 96.
    Dim scrollXInches As Single = ScrollX_Offset / g.DpiX / Zoom
    g.Dispose()
    ScrollX_Offset_pts = RulerConverter.UnitsToPoints(scrollXInches, supportedUnits.inch)
    ScrollX_Offset_px = ScrollX_Offset / Zoom

    If sender Is HScrollBar1 Then
      DDCanvas1.updateBackground(True, False)
    End If
    ' The ruler is anchored at the right edge of the vertical ruler and slides left by the
    ' scrolled pixels.
    rulerHorizontal.Left = rulerVertical.Width - ScrollX_Offset
    blockScrollEvent = False
    Exit Sub
ErrorHandler:
    blockScrollEvent = False
    errorOut("DesignSpace:HScrollBar1_Scroll", False, True, 0, Nothing)
  End Sub
  ''' <summary>
  ''' Public offsets in points and in unzoomed pixels, set only by the two scroll handlers.
  ''' </summary>
  Public ScrollX_Offset_pts As Single, ScrollY_Offset_pts As Single
  Public ScrollX_Offset_px As Single, ScrollY_Offset_px As Single

  Public Sub VScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll
    On Error GoTo ErrorHandler
    If blockScrollEvent Then Exit Sub

    Dim ScrollY_Offset As Integer = If(VScrollBar1.Visible, VScrollBar1.Value, 0)
    Dim g As Graphics = Me.CreateGraphics()
    Dim scrollYInches As Single = ScrollY_Offset / g.DpiY / Zoom
    g.Dispose()
    ScrollY_Offset_pts = RulerConverter.UnitsToPoints(scrollYInches, supportedUnits.inch)
    ScrollY_Offset_px = ScrollY_Offset / Zoom

    If sender Is VScrollBar1 Then
      DDCanvas1.updateBackground(True, False)
    End If

    rulerVertical.Top = rulerHorizontal.Height - ScrollY_Offset
    blockScrollEvent = False
    Exit Sub
ErrorHandler:
    blockScrollEvent = False
    errorOut("DesignSpace:VScrollBar1_Scroll", False, True, 0, Nothing)
  End Sub

#Region "Ruler + Middle Tool globals"
  Private mUnits As supportedUnits
#End Region

  ''' <summary>
  ''' A new component still at the default location on both axes is moved so it appears at the same
  ''' spot within the current view: scroll values become points, the default is added, and the sum
  ''' is divided by Zoom. Hidden bars hold 0 after Resize, so an unscrolled view keeps the plain
  ''' default.
  ''' </summary>
  Private Sub DDCanvas1_NewComponentAdded(ByRef c As DDSubComponent) Handles DDCanvas1.NewComponentAdded
    If c.componentLeft = DDSubComponent.defaultLocation And _
        c.componentTop = DDSubComponent.defaultLocation Then
      Dim g As Graphics = Me.CreateGraphics
      Dim ScrollX_Offset As Single = RulerConverter.UnitsToPoints(HScrollBar1.Value / g.DpiX, supportedUnits.inch)
      Dim ScrollY_Offset As Single = RulerConverter.UnitsToPoints(VScrollBar1.Value / g.DpiY, supportedUnits.inch)
      g.Dispose()
      c.componentLocation(False) = _
            New exactPoint((ScrollX_Offset + DDSubComponent.defaultLocation) / Me.Zoom, _
                           (ScrollY_Offset + DDSubComponent.defaultLocation) / Me.Zoom)
    End If

  End Sub

  ''' <summary>
  ''' Canvas action texts are passed on unchanged so hosts listen to one event source.
  ''' </summary>
  Private Sub DDCanvas1_ActionOccured(ByVal actionDescription As String) Handles DDCanvas1.ActionOccured
    RaiseEvent ActionOccured(actionDescription)
  End Sub
End Class
