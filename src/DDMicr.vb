' Places a MICR line on a design canvas as a text component that can draw in one of two ways. When
' UseFonts is set it uses the inherited text rendering with an installed MICR font; otherwise it
' draws an image produced by an embedded MICRControl. validateSettings keeps the control's data
' and rotation in step with Value and the component angle, sizes the component from the control's
' image, and has updateMetaFile record that image into the cached metafile. The blueprint property
' pair stores the control's spacing, intensity and the UseFonts flag as extra attributes on the
' node the base class handles. The value NULL suppresses the image.
Imports System.ComponentModel
Imports MidaDex.NetShared.Units
Imports MidaDex.Windows.Forms.MICRControl
Imports System.Drawing.Text

Public Class DDMicr
    Inherits MidaDex.DDText
    ''' <summary>
    ''' Renders the MICR image when UseFonts is False; validateSettings keeps its DataToEncode equal
    ''' to Value and sets its RotationAngle from the component angle.
    ''' </summary>
    Friend WithEvents MICRControl1 As MidaDex.Windows.Forms.MICRControl.MICRControl
    ''' <summary>
    ''' Chooses the rendering path for drawSelf, updateMetaFile and validateSettings: True defers to
    ''' the inherited text code, False uses MICRControl1. It is saved and loaded as the UseFonts
    ''' blueprint attribute.
    ''' </summary>
    Public UseFonts As Boolean = False
    ''' <summary>
    ''' Held only while the modal property dialog is open.
    ''' </summary>
    Private propertyWindow_DDSubComponent As frmDDMicr

    Public Sub New()

        InitializeComponent()

        Dim oneFont As FontFamily
        Dim installedFonts As New InstalledFontCollection()
        Dim foundMICR As Boolean = False
        ' Picks the first installed family whose upper-cased name equals one of the two MICR
        ' names. Strings.Left returns a shorter name unchanged, so the whole name has to match,
        ' not just its start. The match becomes the 12-point base font.
        For Each oneFont In installedFonts.Families
            If UCase(Strings.Left(oneFont.GetName(0), 15)) = "MIDADEXMIC" Or UCase(Strings.Left(oneFont.GetName(0), 16)) = "MIDADEXSMIC" Then
                mFont = New System.Drawing.Font(oneFont.GetName(0), 12)
                foundMICR = True
                Exit For
            End If
        Next

        MICRControl1 = New Windows.Forms.MICRControl.MICRControl
        MICRControl1.CharacterSpacing = 0.009!
        ' Default data shown until a blueprint or the user supplies another value.
        Value = "0123456789"

        ' Element name for this component's XML node.
        mNodeName = "Micr"
    End Sub

    ' component Properties

    Public Overrides WriteOnly Property bluePrint() As System.Xml.XmlNode
        Set(ByVal Value As System.Xml.XmlNode)
            On Error GoTo errorOut

            ' A node with no children is ignored entirely, attributes included.
            If Not Value.HasChildNodes Then Return

            Dim i As Integer
            ' Local flag that defaults to True; the field Me.UseFonts changes only when the node
            ' carries a UseFonts attribute, otherwise it keeps its current value.
            Dim UseFonts As Boolean = True

            Dim startNode As Xml.XmlNode = Value
            ' The node must carry the base node name; otherwise its content is reported and
            ' nothing is loaded.
            If UCase(startNode.Name) = UCase(MyBase.NodeName) Then
                For i = 0 To startNode.Attributes.Count - 1
                    ' Each attribute consumed here has its value emptied with RemoveAll after use,
                    ' so the same node reaches the base below with those attributes blank.
                    Select Case UCase(startNode.Attributes.Item(i).Name)
                        Case UCase("UseFonts")
                            ' Text that does not convert to Boolean jumps to errorOut.
                            UseFonts = startNode.Attributes.Item(i).Value
                            startNode.Attributes.Item(i).RemoveAll()
                            Me.UseFonts = UseFonts
                        Case UCase("CharacterSpacing")
                            ' Parsed with CI_US, the culture the getter writes with, so the number
                            ' round-trips whatever the machine's locale.
                            MICRControl1.CharacterSpacing = Convert.ToSingle(startNode.Attributes.Item(i).Value, CI_US)
                            startNode.Attributes.Item(i).RemoveAll()
                        Case UCase("PrintIntensity")
                            MICRControl1.PrintIntensity = startNode.Attributes.Item(i).Value
                            startNode.Attributes.Item(i).RemoveAll()
                        Case Else
                    End Select
                Next
                ' The whole node, children included, then goes to the base text component.
                MyBase.bluePrint = Value
            Else
                MsgBox(MyBase.NodeName & " was unable to parse " & startNode.InnerXml & " FOR " & startNode.Name & " NODE")
            End If
            startNode = Nothing
            Return
errorOut:
            errorOut("DDMICR:bluePrint", False, True, 0, Nothing)
        End Set
    End Property

    Public Overrides ReadOnly Property bluePrint(ByVal parentNode As System.Xml.XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As System.Xml.XmlNode
        Get
            On Error GoTo errorOut
            ' The base builds the node and always receives True and an empty location, whatever
            ' this caller passed; the three MICR attributes are then appended so the setter can
            ' read them back.
            Dim mBluePrint As System.Xml.XmlNode = MyBase.bluePrint(parentNode, True, "")
            Dim attribute1 As Xml.XmlAttribute
            Dim doc As System.Xml.XmlDocument
            doc = mBluePrint.OwnerDocument

            attribute1 = doc.CreateAttribute("CharacterSpacing")
            attribute1.Value = MICRControl1.CharacterSpacing.ToString(CI_US)
            mBluePrint.Attributes.Append(attribute1)

            attribute1 = doc.CreateAttribute("PrintIntensity")
            attribute1.Value = MICRControl1.PrintIntensity
            mBluePrint.Attributes.Append(attribute1)

            attribute1 = doc.CreateAttribute("UseFonts")
            ' Written as the Boolean's text, True or False.
            attribute1.Value = UseFonts
            mBluePrint.Attributes.Append(attribute1)

            doc = Nothing
            Return mBluePrint
errorOut:
            errorOut("DDMICR:bluePrint", False, True, 0, Nothing)
        End Get
    End Property

    Public Overrides Sub drawSelf(ByVal g As System.Drawing.Graphics, ByVal xOffset As Single, ByVal yOffset As Single, ByVal printing As Boolean)

        ' Restored in Finally, which also runs on each Exit Sub inside the Try, so callers get
        ' their page unit back after the conversions below.
        Dim oldPageUnit As GraphicsUnit = g.PageUnit
        Try
            ' The value NULL draws nothing.
            If Value = "NULL" Then Exit Sub

            If UseFonts Then
                MyBase.drawSelf(g, xOffset, yOffset, printing)
                Exit Sub
            End If

            ' Offsets arrive in the surface's own units and are turned into pixels before the
            ' control paints: points become inches and are multiplied by DPI, so an offset worth
            ' one inch on a 96 DPI surface becomes 96 pixels. Display units pass through points
            ' first.
            Select Case g.PageUnit
                Case GraphicsUnit.Pixel
                Case GraphicsUnit.Point
                    g.PageUnit = GraphicsUnit.Pixel 'make sure we are in pixels
                    ' convert measurments to inches from points
                    xOffset = PointsToUnits(xOffset, supportedUnits.inch) * g.DpiX
                    yOffset = PointsToUnits(yOffset, supportedUnits.inch) * g.DpiY
                Case GraphicsUnit.Display
                    g.PageUnit = GraphicsUnit.Pixel 'make sure we are in pixels
                    ' convert measurements to inches from display
                    xOffset = PointsToUnits(UnitsToPoints(xOffset, supportedUnits.display), supportedUnits.inch) * g.DpiX
                    yOffset = PointsToUnits(UnitsToPoints(yOffset, supportedUnits.display), supportedUnits.inch) * g.DpiY
                Case Else
                    ' Any other page unit is not converted and nothing is drawn.
                    MsgBox("Error: drawSelf does not support grapics with pageUnits of type: " & g.PageUnit)
                    Exit Sub
            End Select

            ' PaintOnGraphics receives pixel offsets on a pixel-unit surface.
            MICRControl1.PaintOnGraphics(g, xOffset, yOffset)

        Catch ex As Exception
            ' A failure is painted as the exception text at the offset, so it shows on the canvas
            ' instead of propagating.
            Using errFont As New System.Drawing.Font("ARIAL", 12), errBrush As New SolidBrush(Color.Black)
                g.DrawString(ex.Message, errFont, errBrush, xOffset, yOffset)
            End Using
        Finally
            g.PageUnit = oldPageUnit
        End Try
    End Sub

    Protected Overrides Function updateMetaFile() As System.Drawing.Imaging.Metafile
        ' update the metaFile to saved time and speed up GDI+ calls
        ' static call only (e.g. auto-update toggled, loading of class complete)
        Dim currentLine As String
        Dim noDrawFlag As Boolean
        Dim ret As System.Drawing.Imaging.Metafile = Nothing
        ' In font mode the base rebuilds the metafile from its text drawing.
        If UseFonts Then
            MyBase.updateMetaFile()
        Else
            currentLine = ""
            Try
                ' Each step stores its own text in currentLine before running, so the message in
                ' the Catch can name the statement that failed.
                currentLine = "If Not mMetaFile Is Nothing Then mMetaFile.Dispose()" : If Not mMetaFile Is Nothing Then mMetaFile.Dispose()

                Try
                    ' Reading the width only probes whether the control can build an image for the
                    ' current data. If it throws, the metafile is still built but left empty, and
                    ' doNotDrawMe records the failure for validateSettings.
                    currentLine = "If Barcode1.MicrImage.Width > 0 Then" : If MICRControl1.MICRImage.Width > 0 Then
                    End If
                Catch ex As Exception
                    noDrawFlag = True
                    doNotDrawMe = True
                End Try

                currentLine = "Dim newGraphics As Graphics = Me.CreateGraphics()" : Dim newGraphics As Graphics = Me.CreateGraphics()
                currentLine = "Dim hdc As IntPtr = newGraphics.GetHdc()" : Dim hdc As IntPtr = newGraphics.GetHdc()
                ' Recorded with this control's device context as reference.
                currentLine = "Dim metaFile1 As New Metafile(hdc, EmfType.EmfPlusOnly)" : Dim metaFile1 As New System.Drawing.Imaging.Metafile(hdc, System.Drawing.Imaging.EmfType.EmfPlusOnly)
                currentLine = "Dim metaGraphics As Graphics = Graphics.FromImage(metaFile1)" : Dim metaGraphics As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(metaFile1)
                ' In points, componentWidth and componentHeight, which are kept in points, become
                ' the drawn size of the image.
                currentLine = "metaGraphics.PageUnit = GraphicsUnit.Point" : metaGraphics.PageUnit = GraphicsUnit.Point

                currentLine = "If Me.Value = ""NULL"" Or skipImage = False Then"
                ' Skipped for NULL or a failed probe, which leaves an empty metafile that is still
                ' stored and flagged valid.
                If Not (Value = "NULL") And Not noDrawFlag Then
                    currentLine = "metaGraphics.DrawImage(MICRControl1.MICRImage, 0, 0, componentWidth, componentHeight)" : metaGraphics.DrawImage(MICRControl1.MICRImage, 0, 0, componentWidth, componentHeight)
                End If

                ' The recording graphics is disposed first so the metafile is complete before the
                ' reference context is released and the metafile is cached.
                currentLine = "metaGraphics.Dispose()" : metaGraphics.Dispose()
                currentLine = "newGraphics.ReleaseHdc(hdc)" : newGraphics.ReleaseHdc(hdc)
                currentLine = "newGraphics.Dispose()" : newGraphics.Dispose()
                currentLine = "mMetaFile = metaFile1" : mMetaFile = metaFile1
                currentLine = "Return metaFile1" : metaFileValid = True : ret = metaFile1
            Catch
                MsgBox("An error occured executing the following line of code" & Chr(13) & currentLine & Chr(13) & Err.Source & "-" & Err.Description, MsgBoxStyle.Critical, "DDBarcode_DataMatrix:updateMetafile  - ERROR")
                Err.Clear()
                ret = Nothing
            End Try
        End If
        Return ret
    End Function

    Public Overrides Sub validateSettings()

        Try
            ' Font mode leaves all validation to the base.
            If UseFonts Then
                MyBase.validateSettings()
                Exit Sub
            End If

            ' Keeps the control's data equal to Value before any branch.
            If MICRControl1.DataToEncode <> Value Then MICRControl1.DataToEncode = Value
            If Not Value = "NULL" Then
                stopPaint = False
                ' Returning from a not-drawn state, the rotation is reassigned to itself and the
                ' data resent. A metafile is then built and marked invalid again, so the rebuild
                ' below always runs and resizes.
                If doNotDrawMe Then
                    doNotDrawMe = False
                    MICRControl1.RotationAngle = MICRControl1.RotationAngle
                    MICRControl1.DataToEncode = Value
                    metaFileValid = False
                    updateMetaFile()
                    metaFileValid = False
                    GoTo rebuildAndResize
                Else
                    doNotDrawMe = False
                    GoTo rebuildAndResize
                End If
            Else
                ' For NULL painting stops. The first call sets doNotDrawMe; a repeat call marks
                ' the existing metafile valid so nothing rebuilds.
                stopPaint = True

                If doNotDrawMe Then
                    metaFileValid = True
                    Exit Sub
                Else
                    doNotDrawMe = True
                End If
            End If
        Catch ex As Exception

            ' On an error the component switches to not-drawn once and repaints; if doNotDrawMe is
            ' already set nothing more happens.
            If Not doNotDrawMe Then
                doNotDrawMe = True
                metaFileValid = False  'clear out flag

                updateMetaFile()
                Refresh()
            End If
        End Try

        Exit Sub
rebuildAndResize:
        Try
            ' Without a canvas the rebuild is skipped.
            If getCanvas Is Nothing Then Exit Sub
            ' Painting is held off while size and metafile change, and resumed at the end.
            stopPaint = True
            ' Rebuilds only when there is no metafile, it is stale, or the data changed.
            If mMetaFile Is Nothing Or Not metaFileValid Or MICRControl1.DataToEncode <> Value Then

                If MICRControl1.DataToEncode <> Value Then MICRControl1.DataToEncode = Value

                ' Maps the component angle onto the control's rotation enum; any other angle
                ' leaves the control's rotation as it was.
                Select Case Angle(False)
                    Case RotationAngles.angle_0 : MICRControl1.RotationAngle = Global.RotationAngles.Zero_Degrees
                    Case RotationAngles.angle_90 : MICRControl1.RotationAngle = Global.RotationAngles.Ninety_Degrees
                    Case RotationAngles.angle_180 : MICRControl1.RotationAngle = Global.RotationAngles.One_Hundred_Eighty_Degrees
                    Case RotationAngles.angle_270 : MICRControl1.RotationAngle = Global.RotationAngles.Two_Hundred_Seventy_Degrees
                End Select

                Dim Image1 As System.Drawing.Bitmap
                Dim gr As Graphics
                Dim newWidth As Single
                Dim newHeight As Single

                Image1 = MICRControl1.MICRImage

                gr = CreateGraphics()
                ' The image is taken at 480 pixels per inch: a 960 by 240 pixel image is 2 by 0.5
                ' inches, which UnitsToPoints turns into points for the component size.
                newWidth = (Image1.Width / 480)
                newWidth = UnitsToPoints(newWidth, supportedUnits.inch) ' inches to points 
                newHeight = (Image1.Height / 480)
                newHeight = UnitsToPoints(newHeight, supportedUnits.inch) ' inches to points
                gr.Dispose()

                ' componentSize is reassigned only when a side differs.
                If componentWidth <> newWidth Or componentHeight <> newHeight Then
                    componentSize = New exactSize(newWidth, newHeight)
                End If

                updateMetaFile()
            End If
            stopPaint = False
        Catch ex As Exception
            errorOut("DDBarcode_DataMatrix:validateSettings", False, True, 0, Nothing)
        End Try
    End Sub
    Public Overrides Sub showPropertyWindow()
        On Error GoTo errorOut
        ' The canvas metafile is invalidated and the canvas validated before the dialog opens.
        getCanvas.metaFileValid = False
        getCanvas.validateSettings(True, True)
        propertyWindow_DDSubComponent = New frmDDMicr(Me)
        ' Shown modally over the parent form and disposed once it closes.
        propertyWindow_DDSubComponent.ShowDialog(Me.ParentForm)
        propertyWindow_DDSubComponent.Dispose()
        traceOut("Exit OUT-DDMicr:showPropertyWindow")
        Exit Sub
errorOut:
        errorOut("DDMicr:showPropertyWindow", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Shared so it can be checked before any instance exists; it uses the same whole-name match as
    ''' the constructor.
    ''' </summary>
    Public Shared ReadOnly Property isMICRFontsInstalled() As Boolean
        Get
            Dim oneFont As FontFamily
            Dim installedFonts As New InstalledFontCollection()

            For Each oneFont In installedFonts.Families
                If UCase(Strings.Left(oneFont.GetName(0), 15)) = "MIDADEXMIC" _
                Or UCase(Strings.Left(oneFont.GetName(0), 16)) = "MIDADEXSMIC" Then Return True
            Next
            Return False
        End Get
    End Property
End Class
