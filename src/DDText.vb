' Draws and edits a text element of a layout canvas with GDI+. The text is held in the component's
' indexed slot 1, together with a font, a color, a justification and three sizing modes (auto-size
' horizontally, word wrap, shrink to text) that also drive the parent's stretch flags.
' validateSettings measures the text on a pixel graphics, sets minimum and component sizes, then
' calls updateMetaFile, which replays drawSelf into an EMF+ metafile. drawSelf switches the target
' graphics to pixels, wraps or measures the text through getSizeAndValue, rotates by the angle and
' draws with the justification. Setters that change appearance clear metaFileValid so that the
' next validation re-records. bluePrint saves and loads the settings as XML attributes, and typed
' keys edit the linked value directly.
Imports System.Drawing.Drawing2D

Public Class DDText
    ''' <summary>
    ''' Public and replaced in place: the constructor sets a 12-point Times New Roman default, and
    ''' the bluePrint setter rebuilds it from saved attributes. When metafile recording is off,
    ''' drawSelf swaps in a pixel-sized copy for the duration of a draw and puts this instance back
    ''' afterwards.
    ''' </summary>
    Public mFont As Font
    ''' <summary>
    ''' updateMetaFile records this same slot in lastValueDrawInMetaFile, so validateSettings can
    ''' tell when the text changed after the last recording. The literal value "NULL" makes drawSelf
    ''' return without drawing and makes validateSettings mark the component as not drawn.
    ''' </summary>
    Public Overridable Property ValueToDraw() As String
        Get
            ValueToDraw = Me(1)
        End Get
        Set(ByVal Value As String)
            Me(1) = Value
        End Set
    End Property
    Public Property FontColor() As Color
        Get
            ' ForeColor carries the text color; drawSelf builds its brush from it, and bluePrint
            ' saves it as an ARGB integer.
            FontColor = ForeColor
        End Get
        Set(ByVal Value As Color)
            ' Compares ARGB values rather than Color structures, so a named color and an equal
            ' FromArgb color count as unchanged and do not force the metafile to be re-recorded.
            If Me.ForeColor.ToArgb <> Value.ToArgb Then
                ForeColor = Value
                metaFileValid = False
            End If
        End Set
    End Property
    Private mJustifation As TextJustificationTypes = TextJustificationTypes.Left
    Public Property Justification() As TextJustificationTypes
        Get
            Justification = mJustifation
        End Get
        Set(ByVal Value As TextJustificationTypes)
            mJustifation = Value
        End Set
    End Property

    ''' <summary>
    ''' Both stretch properties only mirror flags stored on ParentDDComponent. With no parent, the
    ''' getter leaves the default False and the setter does nothing.
    ''' </summary>
    Public Property StretchableHorizontally() As Boolean
        Get
            If ParentDDComponent Is Nothing Then Exit Property
            StretchableHorizontally = ParentDDComponent.isHorizontallyStretchable
        End Get
        Set(ByVal value As Boolean)
            If ParentDDComponent Is Nothing Then Exit Property

            ' Only a real change clears metaFileValid, so assigning the same value again keeps the
            ' recorded metafile.
            If ParentDDComponent.isHorizontallyStretchable <> value Then
                ParentDDComponent.isHorizontallyStretchable = value
                metaFileValid = False
            End If
        End Set
    End Property

    Public Property StretchableVertically() As Boolean
        Get
            If ParentDDComponent Is Nothing Then Exit Property
            StretchableVertically = ParentDDComponent.isVerticallyStretchable
        End Get
        Set(ByVal value As Boolean)
            If ParentDDComponent Is Nothing Then Exit Property

            If ParentDDComponent.isVerticallyStretchable <> value Then
                ParentDDComponent.isVerticallyStretchable = value
                metaFileValid = False
            End If
        End Set
    End Property


    ''' <summary>
    ''' AutoSizeHorizontally, AutoWordWrap and ShrinkToText are three sizing modes sharing two
    ''' backing flags. Each setter also rewrites both parent stretch flags, so the parent's flags
    ''' reflect the last mode changed rather than a combination of modes.
    ''' </summary>
    Private mAutoSizeHorizontally As Boolean
    Public Property AutoSizeHorizontally() As Boolean
        Get
            AutoSizeHorizontally = mAutoSizeHorizontally
        End Get
        Set(ByVal value As Boolean)
            If mAutoSizeHorizontally <> value Then
                mAutoSizeHorizontally = value
                ' Auto-size fits the width to one line, so the parent becomes vertically
                ' stretchable but not horizontally stretchable; turning it off reverses both
                ' flags. Without a parent, only the local flag changes.
                If ParentDDComponent IsNot Nothing Then
                    ParentDDComponent.isHorizontallyStretchable = Not value
                    ParentDDComponent.isVerticallyStretchable = value
                End If
                metaFileValid = False
            End If
        End Set
    End Property
    Private mAutoWordWrap As Boolean
    Public Property AutoWordWrap() As Boolean
        Get
            AutoWordWrap = mAutoWordWrap
        End Get
        Set(ByVal value As Boolean)
            If mAutoWordWrap <> value Then
                mAutoWordWrap = value
                ' Word wrap makes the parent stretchable in both directions, and turning it off
                ' clears both flags.
                If ParentDDComponent IsNot Nothing Then
                    ParentDDComponent.isHorizontallyStretchable = value
                    ParentDDComponent.isVerticallyStretchable = value
                End If
                metaFileValid = False
            End If
        End Set
    End Property
    Public Property ShrinkToText() As Boolean
        Get
            ' ShrinkToText has no field of its own: it is True only when neither AutoWordWrap nor
            ' AutoSizeHorizontally is set.
            ShrinkToText = Not (Me.AutoWordWrap Or Me.AutoSizeHorizontally)
        End Get
        Set(ByVal value As Boolean)
            ' The test is true exactly when the requested value differs from the current
            ' ShrinkToText. Example: both flags False means ShrinkToText is True; assigning False
            ' gives (False Or False) = False, so both flags become True and the parent becomes
            ' stretchable both ways. Assigning True clears both flags and both stretch flags.
            If (Me.AutoWordWrap Or Me.AutoSizeHorizontally) = value Then
                mAutoWordWrap = Not value
                mAutoSizeHorizontally = Not value
                If ParentDDComponent IsNot Nothing Then
                    ParentDDComponent.isHorizontallyStretchable = Not value
                    ParentDDComponent.isVerticallyStretchable = Not value
                End If
                metaFileValid = False
            End If

        End Set
    End Property

    Public Sub New()
        ' Any failure during construction, including in InitializeComponent, is reported through
        ' errorOut instead of being thrown to the caller.
        On Error GoTo Err_Renamed
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mFont = New Font("Times New Roman", 12)

        Exit Sub
Err_Renamed:
        errorOut("DDText:New", False, True, 0, Nothing)
    End Sub

    Public Overrides ReadOnly Property NodeName() As String
        Get
            NodeName = mNodeName
        End Get
    End Property

    ''' <summary>
    ''' Protected so that a derived class can change the element name that both bluePrint members
    ''' write and expect.
    ''' </summary>
    Protected mNodeName As String = "Text"


    ''' <summary>
    ''' Builds one element named mNodeName, attaches it to parentNode, then passes that element as
    ''' the parent for the base class's output. Enum and Boolean values are stored by implicit
    ''' string conversion and the color as a signed ARGB integer. The font style is stored as its
    ''' integer flags, and the size is formatted with CI_US so that the decimal separator does not
    ''' follow the current culture.
    ''' </summary>
    Public Overrides ReadOnly Property bluePrint(ByVal parentNode As System.Xml.XmlNode, Optional ByVal includingSubComponents As Boolean = True, Optional ByVal saveLocation As String = "") As System.Xml.XmlNode
        Get
            ' On any error the message goes through errorOut and the property returns Nothing,
            ' because bluePrint is never assigned.
            On Error GoTo Err_Renamed
            Dim myNode, tmpNode As System.Xml.XmlNode
            Dim newAttribute As System.Xml.XmlAttribute
            Dim document As System.Xml.XmlDocument

            ' Nodes must be created by the document that owns parentNode, or AppendChild would
            ' reject them.
            document = parentNode.OwnerDocument() 'updated for .net 2/25/05
            myNode = document.CreateNode(System.Xml.XmlNodeType.Element, mNodeName, "")

            newAttribute = document.CreateAttribute("FontColor")
            newAttribute.Value = FontColor.ToArgb
            myNode.Attributes.Append(newAttribute)

            newAttribute = document.CreateAttribute("FontName")
            newAttribute.Value = mFont.Name
            myNode.Attributes.Append(newAttribute)

            newAttribute = document.CreateAttribute("FontStyle")
            newAttribute.Value = mFont.Style
            myNode.Attributes.Append(newAttribute)

            newAttribute = document.CreateAttribute("FontSize")
            newAttribute.Value = mFont.Size.ToString(CI_US)
            myNode.Attributes.Append(newAttribute)

            newAttribute = document.CreateAttribute("Justification")
            newAttribute.Value = Justification
            myNode.Attributes.Append(newAttribute)

            newAttribute = document.CreateAttribute("AutoWordWrap")
            newAttribute.Value = AutoWordWrap
            myNode.Attributes.Append(newAttribute)

            newAttribute = document.CreateAttribute("AutoSizeHorizontally")
            newAttribute.Value = AutoSizeHorizontally
            myNode.Attributes.Append(newAttribute)
            document = Nothing

            ' The element is attached before the base call, so whatever the base writes under
            ' myNode ends up inside this element in the document.
            parentNode.AppendChild(myNode)
            tmpNode = MyBase.bluePrint(myNode, True, "")
            bluePrint = myNode

            Exit Property

Err_Renamed:
            errorOut("DDText:bluePrint", False, True, 0, Nothing)
        End Get
    End Property

    ''' <summary>
    ''' Reads the node the getter writes (named NodeName, so "Micr" for DDMicr) and hands its
    ''' LinkedSubComponent child to the base. Attributes it does not know, such as those DDMicr has
    ''' already read and cleared, are skipped.
    ''' </summary>
    Public Overrides WriteOnly Property bluePrint() As System.Xml.XmlNode
        Set(ByVal Value As System.Xml.XmlNode)
            On Error GoTo Err_Renamed
            ' The name check is case-insensitive. On a mismatch a message box is shown and nothing
            ' is changed.
            If UCase(Value.Name) <> UCase(NodeName) Then
                MsgBox(NodeName & " was unable to parse " & Value.InnerXml & " FOR " & Value.Name & " NODE")
                Exit Property
            End If
            ' Starting from the current font means any font attribute missing from the node keeps
            ' its present value. The Font is built once, after the loop, because a Font cannot be
            ' changed after creation.
            Dim fontName As String = mFont.Name
            Dim fontSize As Single = mFont.Size
            Dim fontStyle As FontStyle = mFont.Style
            For Each att As System.Xml.XmlAttribute In Value.Attributes
                Select Case UCase(att.Name)
                    ' Values are assigned through the properties, so FontColor may clear
                    ' metaFileValid and the two sizing flags also rewrite the parent's stretch
                    ' flags. If both sizing attributes change a value, the one that comes later in
                    ' the node decides those flags.
                    Case "FONTCOLOR" : FontColor = Color.FromArgb(CInt(att.Value))
                    Case "FONTNAME" : fontName = att.Value
                    Case "FONTSTYLE" : fontStyle = CType(CInt(att.Value), FontStyle)
                    Case "FONTSIZE" : fontSize = Convert.ToSingle(att.Value, CI_US)
                    Case "JUSTIFICATION" : Justification = CType(CInt(att.Value), TextJustificationTypes)
                    Case "AUTOWORDWRAP" : AutoWordWrap = CBool(att.Value)
                    Case "AUTOSIZEHORIZONTALLY" : AutoSizeHorizontally = CBool(att.Value)
                End Select
            Next
            mFont = New Font(fontName, fontSize, fontStyle)
            ' Each child whose name matches the base class's NodeName, compared
            ' case-insensitively, goes to the base setter; any other child only produces a message
            ' box.
            For Each child As System.Xml.XmlNode In Value.ChildNodes
                If UCase(child.Name) = UCase(MyBase.NodeName) Then
                    MyBase.bluePrint = child
                Else
                    MsgBox(NodeName & " was unable to parse " & child.OuterXml & " FOR " & child.Name & " NODE")
                End If
            Next
            ' Cleared unconditionally so that the next validation re-records the metafile with the
            ' loaded settings.
            metaFileValid = False
            Exit Property
Err_Renamed:
            errorOut("DDText:bluePrint", False, True, 0, Nothing)
        End Set
    End Property
    ''' <summary>
    ''' Mode 1 measures the text with its own line feeds only and returns it unchanged. Mode 2
    ''' returns a copy with line feeds inserted so that lines fit the component, plus its measured
    ''' size; any other mode leaves ts and newValue as passed in. Sizes come from MeasureString on g
    ''' with GenericTypographic, so they are in g's units, which both callers set to pixels.
    ''' </summary>
    Public Overridable Sub getSizeAndValue(ByVal g As Graphics, ByRef ts As SizeF, ByRef newValue As String, ByVal stretchType0None_1Horizontal_2Vertical As Integer)
        If stretchType0None_1Horizontal_2Vertical = 1 Then
            ts = g.MeasureString(ValueToDraw, mFont, New PointF(0.0!, 0.0!), StringFormat.GenericTypographic)
            newValue = ValueToDraw
        ElseIf stretchType0None_1Horizontal_2Vertical = 2 Then
            Dim i As Integer = 0
            Dim line As String = ""
            Dim newString As String = ""
            Dim mwidth As Single
            Dim mresolution As Single

            ' At 90 and 270 degrees the text runs along the component's height, so that side and
            ' the vertical DPI bound the line length.
            If Me.Angle(False) = RotationAngles.angle_0 Or Me.Angle(False) = RotationAngles.angle_180 Then
                mwidth = componentWidth
                mresolution = g.DpiX
            Else
                mwidth = componentHeight
                mresolution = g.DpiY
            End If

            ' CR holds a line feed, not a carriage return, so every break this method inserts
            ' matches the line feeds already in the text.
            Dim CR As String = vbLf
            Dim lineCount As Integer

            ' i indexes ValueToDraw, and line holds the characters read since the last break and
            ' ends with character i while it is measured. newString accumulates the finished
            ' lines.
            While (i <= Len(ValueToDraw) - 1)


                If line = "" Then
                    line = ValueToDraw.Chars(i)
                Else
                    ' Trailing spaces before an explicit line feed are trimmed so that they do not
                    ' count toward the width.
                    If ValueToDraw.Chars(i) = vbLf Then
                        line = RTrim(line) & ValueToDraw.Chars(i)
                    Else
                        line &= ValueToDraw.Chars(i)
                    End If
                End If
                ' An explicit line feed ends the current line. The line is appended directly, or
                ' after an extra break when the text so far does not already end in a break and
                ' the combined string would be wider than mwidth.
                If ValueToDraw.Chars(i) = vbLf Then
                    If newString = "" Then
                        newString = Trim(line)
                        lineCount = 1
                    Else
                        'finish last line and start new line at the begining
                        If Strings.Right(newString, 1) <> vbLf And g.MeasureString(newString & line, mFont, New PointF(0.0!, 0.0!), StringFormat.GenericTypographic).Width > mwidth Then
                            newString = newString & CR & LTrim(line)
                        Else
                            newString &= line
                        End If

                        lineCount = lineCount + 1
                    End If
                    line = ""
                    i = i + 1
                Else
                    ' The running line is measured after each added character. Its width is turned
                    ' from pixels into inches with mresolution, then into points for comparison
                    ' with the component size.
                    ts = g.MeasureString(line, mFont, New PointF(0.0!, 0.0!), StringFormat.GenericTypographic)
                    If rulerConverter.UnitsToPoints(ts.Width / mresolution, supportedUnits.inch) > mwidth Then
                        'loop back to last space then stop
                        'start new line
                        If InStr(line, " ", CompareMethod.Text) > 0 Then

                            For i2 As Integer = Len(line) To InStr(line, " ", CompareMethod.Text) Step -1
                                If line.Chars(i2 - 1) = " " Then
                                    If newString = "" Then
                                        ' On the first line the space is kept in Left and removed
                                        ' by Trim; later lines take one character less and trim
                                        ' the right side instead.
                                        newString = Trim(Strings.Left(line, i2)) & CR
                                        lineCount = 1
                                    Else
                                        newString = newString & RTrim(Strings.Left(line, i2 - 1)) & CR
                                        lineCount = lineCount + 1
                                    End If
                                    ' Example: text "ab cd" overflows at i = 4 with line "ab cd"
                                    ' (5 characters). The last space is at i2 = 3, so "ab" is
                                    ' emitted with a break, and i = 4 - 5 + 3 + 1 = 3 resumes at
                                    ' "c".
                                    i = i - Len(line) + i2 + 1
                                    line = ""
                                    Exit For
                                End If
                            Next
                            'not enough room to get a single word. Force a character wrap
                            If line <> "" Then
                                If newString = "" Then
                                    newString = Trim(Strings.Left(line, 1))
                                    lineCount = 1
                                Else
                                    If Strings.Right(newString, 1) = vbLf Then
                                        newString = newString & LTrim(line)
                                    Else
                                        newString = newString & CR & LTrim(Strings.Left(line, 1))
                                        lineCount = lineCount + 1
                                    End If
                                End If
                                i = i + 1
                                line = ""
                            End If
                        Else
                            'force a wrap
                            For i2 As Integer = Len(line) To 1 Step -1
                                ' A word wider than the box with no space to break at is cut:
                                ' prefixes are tried from longest to shortest, and the longest one
                                ' whose width fits componentWidth ends the line.
                                ts = g.MeasureString(Strings.Left(line, i2), mFont, New PointF(0.0!, 0.0!), StringFormat.GenericTypographic)
                                If rulerConverter.UnitsToPoints(ts.Width / g.DpiX, supportedUnits.inch) <= componentWidth Then
                                    If newString = "" Then
                                        newString = Trim(Strings.Left(line, i2)) & CR
                                        lineCount = 1
                                    Else
                                        newString = newString & RTrim(Strings.Left(line, i2)) & CR
                                        lineCount = lineCount + 1
                                    End If
                                    ' This is the same rewind as in the space case: i lands just
                                    ' past the last emitted character, so the rest of the word
                                    ' starts the next line.
                                    i = i - Len(line) + i2 + 1
                                    line = ""
                                    Exit For
                                End If
                            Next
                            'not enough room to get a single character. Force a character wrap
                            If line <> "" Then
                                ' Reached when not even one character fits. i still advances by
                                ' one, so the loop keeps moving through the text.
                                If newString = "" Then
                                    newString = Trim(Strings.Left(line, 1))
                                    lineCount = 1
                                Else
                                    If Strings.Right(newString, 1) = vbLf Then
                                        newString = newString & LTrim(line)
                                    Else
                                        newString = newString & CR & LTrim(Strings.Left(line, 1))
                                        lineCount = lineCount + 1
                                    End If
                                End If
                                i = i + 1
                                line = ""
                            End If
                        End If
                    Else
                        ' The line still fits, so the loop moves on to the next character.
                        i = i + 1
                    End If
                End If
            End While
            ' Whatever remains after the last character becomes the final line. newString is
            ' trimmed at both ends here, so leading and trailing spaces of the text are dropped.
            If line <> "" Then
                If newString = "" Then
                    newString = Trim(line)
                    lineCount = 1
                Else
                    If Strings.Right(newString, 1) = vbLf Then
                        newString = Trim(newString) & Trim(line)
                    Else
                        newString = Trim(newString) & CR & Trim(line)
                        lineCount = lineCount + 1
                    End If
                End If
            Else
                newString = Trim(newString)
            End If
            ' The result always ends with one line feed, and that line feed is included in the
            ' returned measurement.
            newString = newString & vbLf

            ts = g.MeasureString(newString, mFont, New PointF(0.0!, 0.0!), StringFormat.GenericTypographic)
            newValue = newString
        End If
    End Sub
    ''' <summary>
    ''' Draws the text into g at the given offset, which arrives in g's page unit and is converted
    ''' because g is switched to pixels for the draw. A rotated component first moves the origin to
    ''' the box corner that becomes the text's top-left, then rotates by the angle in degrees. The
    ''' page unit, transform, stopResize and font are restored on the way out.
    ''' </summary>
    Public Overrides Sub drawSelf(ByVal g As Graphics, ByVal xOffset As Single, ByVal yOffset As Single, ByVal printing As Boolean)
        On Error GoTo Err_Renamed
        Dim oldPageUnit As GraphicsUnit = g.PageUnit

        ' Text "NULL" is never drawn, and the method leaves before touching g, stopResize or
        ' mFont.
        If ValueToDraw = "NULL" Then
            Exit Sub
        End If
        ' stopResize stays True until the transform and page unit have been restored at the end.
        stopResize = True

        Dim measuredHeight, measuredWidth, componentHeightInPixels, componentWidthInPixels As Single
        Dim textBrush As SolidBrush
        If g.PageUnit <> GraphicsUnit.Pixel Then
            If g.PageUnit = GraphicsUnit.Point Then
                g.PageUnit = GraphicsUnit.Pixel
                ' Example: at 300 dpi, an offset of 72 points is one inch and becomes 300 pixels.
                xOffset = rulerConverter.PointsToUnits(xOffset, supportedUnits.inch) * g.DpiX
                yOffset = rulerConverter.PointsToUnits(yOffset, supportedUnits.inch) * g.DpiY
            ElseIf g.PageUnit = GraphicsUnit.Display Then
                g.PageUnit = GraphicsUnit.Pixel
                ' Display units are first turned into points, then into pixels by the same path as
                ' the Point case.
                xOffset = rulerConverter.PointsToUnits(rulerConverter.UnitsToPoints(xOffset, supportedUnits.display), supportedUnits.inch) * g.DpiX
                yOffset = rulerConverter.PointsToUnits(rulerConverter.UnitsToPoints(yOffset, supportedUnits.display), supportedUnits.inch) * g.DpiY
            Else
                ' Any other page unit shows a message and draws nothing; g has not been changed
                ' yet at this point.
                MsgBox("Error: drawSelf does not support grapics with pageUnits of type: " & CType(g.PageUnit, Integer))
                Exit Sub
            End If
        End If
        ' Mono's GDI+ sizes a font in points for 96 dpi whatever the graphics' dpi, so there the
        ' text is drawn with the font in the graphics' pixels (on a 300 dpi printer it was a third).
        Dim pointsFont As Font = mFont
        ' Example: a 12-point font on a 300 dpi graphics becomes 12 * 300 / 72 = 50 pixels.
        If DDCanvas.noMetafileRecording Then mFont = New Font(mFont.FontFamily, mFont.SizeInPoints * g.DpiY / 72, mFont.Style, GraphicsUnit.Pixel)
        textBrush = New SolidBrush(FontColor)
        g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        g.TextContrast = 3

        ' The stretchable path measures through getSizeAndValue. Auto-size and shrink-to-text
        ' measure a single line; when AutoSizeHorizontally and AutoWordWrap are both set, the
        ' single-line mode wins because it is tested first.
        If StretchableHorizontally Or StretchableVertically Then
            Dim stringToDraw As String = ""
            Dim measuredSize As SizeF

            ' Because ShrinkToText is true whenever both flags are off, one of these two branches
            ' always runs and stringToDraw is always filled.
            If AutoSizeHorizontally Or ShrinkToText Then
                getSizeAndValue(g, measuredSize, stringToDraw, 1)
            ElseIf AutoWordWrap Then
                getSizeAndValue(g, measuredSize, stringToDraw, 2)
            End If
            measuredHeight = rulerConverter.UnitsToPoints(measuredSize.Height / g.DpiY, supportedUnits.inch)
            measuredWidth = rulerConverter.UnitsToPoints(measuredSize.Width / g.DpiX, supportedUnits.inch)
            componentWidthInPixels = rulerConverter.PointsToUnits(componentWidth, supportedUnits.inch) * g.DpiX
            componentHeightInPixels = rulerConverter.PointsToUnits(componentHeight, supportedUnits.inch) * g.DpiY

            ' The point values computed above are replaced by pixel sizes here. They are swapped
            ' for 90 and 270 degrees, so measuredWidth and measuredHeight lie along the unrotated
            ' box.
            If Angle(False) = RotationAngles.angle_0 Or Angle(False) = RotationAngles.angle_180 Then
                measuredHeight = measuredSize.Height
                measuredWidth = measuredSize.Width

            Else
                measuredHeight = measuredSize.Width
                measuredWidth = measuredSize.Height

            End If

            ' With AutoSizeHorizontally, the component's width is reset to the measured text width
            ' during the draw, and the pixel width used for placement follows it.
            If AutoSizeHorizontally AndAlso componentWidth <> rulerConverter.UnitsToPoints(measuredWidth / g.DpiX, supportedUnits.inch) Then


                componentWidth = rulerConverter.UnitsToPoints(measuredWidth / g.DpiX, supportedUnits.inch)
                componentWidthInPixels = measuredWidth

            End If


            g.DrawRectangle(New Pen(Color.Transparent), xOffset, yOffset, componentWidthInPixels, componentHeightInPixels)
            Select Case Angle(False)
                Case RotationAngles.angle_0
                Case RotationAngles.angle_90

                    g.TranslateTransform(componentWidthInPixels, 0)
                Case RotationAngles.angle_180

                    g.TranslateTransform(componentWidthInPixels, componentHeightInPixels)
                Case RotationAngles.angle_270

                    g.TranslateTransform(0, componentHeightInPixels)
            End Select

            ' RotateTransform takes degrees, so the angle value is used as the rotation. Combined
            ' with the translation above, the rotated text stays inside the component box.
            g.RotateTransform(CSng(Me.Angle(False)))
            Dim newXOffset, newYOffset As Single
            ' Offsets are expressed in the rotated frame: at 90 degrees newX comes from yOffset
            ' and newY from -xOffset, and so on for each angle. In every justification the text
            ' block is centered across the line direction of the box.
            Select Case Justification
                Case TextJustificationTypes.Left
                    Dim prettySF As StringFormat
                    Select Case Angle(False)
                        Case RotationAngles.angle_0
                            newXOffset = xOffset
                            newYOffset = yOffset + componentHeightInPixels / 2 - measuredHeight / 2
                        Case RotationAngles.angle_90

                            newXOffset = yOffset
                            newYOffset = -xOffset + componentWidthInPixels / 2 - measuredWidth / 2

                        Case RotationAngles.angle_180

                            newXOffset = -xOffset
                            newYOffset = -yOffset + componentHeightInPixels / 2 - measuredHeight / 2

                        Case RotationAngles.angle_270

                            newXOffset = -yOffset
                            newYOffset = xOffset + componentWidthInPixels / 2 - measuredWidth / 2
                    End Select


                    prettySF = StringFormat.GenericTypographic
                    prettySF.Alignment = StringAlignment.Near

                    g.DrawString(stringToDraw, mFont, textBrush, newXOffset, newYOffset, prettySF)

                Case TextJustificationTypes.Center
                    Dim prettySF As StringFormat
                    Select Case Angle(False)
                        Case RotationAngles.angle_0
                            ' For center alignment the anchor is the middle of the line extent,
                            ' and StringAlignment.Center centers each line on it.
                            newXOffset = xOffset + componentWidthInPixels / 2
                            newYOffset = yOffset + (componentHeightInPixels - measuredHeight) / 2
                        Case RotationAngles.angle_90

                            newXOffset = yOffset + componentHeightInPixels / 2
                            newYOffset = -xOffset + (componentWidthInPixels - measuredWidth) / 2

                        Case RotationAngles.angle_180

                            newXOffset = -xOffset + componentWidthInPixels / 2
                            newYOffset = -yOffset + (componentHeightInPixels - measuredHeight) / 2

                        Case RotationAngles.angle_270

                            newXOffset = -yOffset + componentHeightInPixels / 2
                            newYOffset = xOffset + (componentWidthInPixels - measuredWidth) / 2
                    End Select

                    prettySF = StringFormat.GenericTypographic
                    prettySF.Alignment = StringAlignment.Center

                    g.DrawString(stringToDraw, mFont, textBrush, newXOffset, newYOffset, prettySF)

                Case TextJustificationTypes.Right

                    Select Case Angle(False)
                        Case RotationAngles.angle_0
                            ' For right alignment the anchor sits at the far edge of the box and
                            ' StringAlignment.Far ends each line there; the measured width of a
                            ' line feed is added to that edge.
                            newXOffset = xOffset + componentWidthInPixels + g.MeasureString(vbLf, mFont, New PointF(0.0!, 0.0!), StringFormat.GenericTypographic).Width
                            newYOffset = yOffset + (componentHeightInPixels - measuredHeight) / 2

                        Case RotationAngles.angle_90

                            newXOffset = yOffset + componentHeightInPixels
                            newYOffset = -xOffset + (componentWidthInPixels - measuredWidth) / 2 + g.MeasureString(vbLf, mFont, New PointF(0.0!, 0.0!), StringFormat.GenericTypographic).Width

                        Case RotationAngles.angle_180

                            newXOffset = -xOffset + componentWidthInPixels + g.MeasureString(vbLf, mFont, New PointF(0.0!, 0.0!), StringFormat.GenericTypographic).Width
                            newYOffset = -yOffset + (componentHeightInPixels - measuredHeight) / 2

                        Case RotationAngles.angle_270

                            newXOffset = -yOffset + componentHeightInPixels
                            newYOffset = xOffset + (componentWidthInPixels - measuredWidth) / 2 + g.MeasureString(vbLf, mFont, New PointF(0.0!, 0.0!), StringFormat.GenericTypographic).Width
                    End Select
                    Dim prettySF As StringFormat


                    prettySF = StringFormat.GenericTypographic
                    prettySF.Alignment = StringAlignment.Far
                    g.DrawString(stringToDraw, mFont, textBrush, newXOffset, newYOffset, prettySF)

            End Select


        Else
            ' Without stretching, the text is drawn as-is at the box's top-left, rotated as above,
            ' with no wrapping or centering; validateSettings sizes such a box to the measured
            ' text.
            componentWidthInPixels = rulerConverter.PointsToUnits(componentWidth, supportedUnits.inch) * g.DpiX
            componentHeightInPixels = rulerConverter.PointsToUnits(componentHeight, supportedUnits.inch) * g.DpiY
            Dim newXOffset, newYOffset As Single

            Select Case Angle(False)
                Case RotationAngles.angle_0
                    newXOffset = xOffset
                    newYOffset = yOffset
                Case RotationAngles.angle_90

                    g.TranslateTransform(componentWidthInPixels, 0)
                    newYOffset = -xOffset
                    newXOffset = yOffset
                Case RotationAngles.angle_180

                    g.TranslateTransform(componentWidthInPixels, componentHeightInPixels)
                    newXOffset = -xOffset
                    newYOffset = -yOffset
                Case RotationAngles.angle_270

                    g.TranslateTransform(0, componentHeightInPixels)
                    newXOffset = -yOffset
                    newYOffset = xOffset
            End Select
            g.RotateTransform(CSng(Me.Angle(False)))

            Dim prettySF As StringFormat


            prettySF = StringFormat.GenericTypographic
            prettySF.Alignment = StringAlignment.Near
            g.DrawString(ValueToDraw, mFont, textBrush, newXOffset, newYOffset, prettySF)

        End If
        ' ResetTransform clears the whole world transform, including any transform the caller had
        ' set, not only the rotation added here.
        g.ResetTransform()
        g.PageUnit = oldPageUnit
        stopResize = False
        ' The pixel font made for this draw is disposed and the points font put back, so mFont
        ' keeps its point size for measuring and saving.
        If mFont IsNot pointsFont Then mFont.Dispose() : mFont = pointsFont
        Exit Sub
Err_Renamed:
        ' pointsFont is checked because an error raised before its assignment leaves it Nothing.
        If pointsFont IsNot Nothing AndAlso mFont IsNot pointsFont Then mFont.Dispose() : mFont = pointsFont
        g.PageUnit = oldPageUnit
        errorOut("DDText:drawSelf", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Holds the text value from the last updateMetaFile; validateSettings compares it with
    ''' ValueToDraw to detect edits.
    ''' </summary>
    Dim lastValueDrawInMetaFile As String
    ''' <summary>
    ''' Records drawSelf's output at offset 0,0 into a new EMF+ metafile, replaces the previous one
    ''' and marks it valid. The window graphics supply the reference device context, whose handle is
    ''' released only after the metafile graphics are disposed, which completes the recording.
    ''' </summary>
    Protected Overrides Function updateMetaFile() As System.Drawing.Imaging.Metafile
        On Error GoTo Err_Renamed
        Dim MWGraphics As Graphics
        Dim mywindowGraphics As Graphics = CreateGraphics()

        Dim thehdc As IntPtr = mywindowGraphics.GetHdc
        Dim myMetafile As New Imaging.Metafile(thehdc, System.Drawing.Imaging.EmfType.EmfPlusOnly)

        MWGraphics = Graphics.FromImage(myMetafile)
        ' Mono records nothing into a metafile and its metafile graphics have no DPI (DpiX 0), so
        ' there the text is not drawn into it: the canvas has it draw itself (DDCanvas.DrawingAndState.vb).
        If Not DDCanvas.noMetafileRecording Then drawSelf(MWGraphics, 0, 0, False)

        MWGraphics.Dispose()
        mywindowGraphics.ReleaseHdc(thehdc)
        mywindowGraphics.Dispose()
        ' The old metafile is disposed only after the new one has been recorded, so on the normal
        ' path mMetaFile is never left Nothing.
        If Me.mMetaFile IsNot Nothing Then
            mMetaFile.Dispose()
        End If
        mMetaFile = myMetafile
        lastValueDrawInMetaFile = Me(1)
        metaFileValid = True
        updateMetaFile = myMetafile
        Exit Function
Err_Renamed:
        errorOut("DDText:updateMetaFile", False, True, 0, Nothing)
    End Function
    Public Overrides Sub validateSettings()
        validateSettingsEvenIfInvisible(True)
    End Sub
    ''' <summary>
    ''' Brings the size and the metafile up to date with the current text and settings. It measures
    ''' on a pixel graphics, sets minimumWidth and minimumHeight, resizes the component when the
    ''' size differs, then re-records the metafile if it is missing or invalid. stopResize and
    ''' stopPaint are reset on every exit path, including errors.
    ''' </summary>
    Public Overloads Sub validateSettingsEvenIfInvisible(ByVal exitIfInvisible As Boolean)
        On Error GoTo Err_Renamed
        stopResize = True
        If getCanvas Is Nothing Then
            stopResize = False
            Exit Sub
        End If
        stopPaint = True
        ' The value "NULL" hides the component and skips measuring and recording entirely.
        If ValueToDraw = "NULL" Then
            doNotDrawMe = True
            stopPaint = False
            stopResize = False
            Exit Sub


        Else
            doNotDrawMe = False
        End If
        If ValueToDraw <> lastValueDrawInMetaFile Then
            metaFileValid = False
        End If

        Dim g As Graphics = CreateGraphics()

        ' Because measuring happens in pixels, every result below is divided by the DPI and
        ' converted to points before it is compared with the component's sizes, which are in
        ' points.
        g.PageUnit = GraphicsUnit.Pixel


        g.SmoothingMode = SmoothingMode.AntiAlias
        g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Dim measuredWidthInPoints, measuredHeightInPoints As Single
        Dim measuredSize As SizeF
        Dim stringToDraw As String = ""
        If StretchableVertically Or StretchableHorizontally Then
            If AutoWordWrap Then
                Dim nextWord As String
                Dim strings As String()
                ' Each space-separated word is measured with a trailing line feed, and the widest
                ' one keeps the wrapped box from being narrower than its longest word. Example: a
                ' widest word of 150 pixels at 96 dpi is 1.5625 inches, which is 112.5 points at
                ' 72 points per inch, so a narrower component is widened to 112.5 points.
                strings = Split(ValueToDraw, " ")
                ' Starting at 1 keeps the minimum positive even when the text is empty.
                Dim largestWidth As Single = 1
                Dim largestHeight As Single = 1

                For Each nextWord In strings
                    measuredSize = g.MeasureString(nextWord & vbLf, mFont, New PointF(0.0!, 0.0!), StringFormat.GenericTypographic)
                    If largestWidth < measuredSize.Width Then
                        largestWidth = measuredSize.Width
                    End If
                    If largestHeight < measuredSize.Height Then
                        largestHeight = measuredSize.Height
                    End If
                Next

                If Me.Angle(False) = RotationAngles.angle_0 Or Me.Angle(False) = RotationAngles.angle_180 Then
                    minimumWidth = rulerConverter.UnitsToPoints(largestWidth / g.DpiX, supportedUnits.inch)
                    If componentWidth < minimumWidth Then
                        componentWidth = minimumWidth
                    End If
                    If minimumHeight < rulerConverter.UnitsToPoints(largestHeight / g.DpiY, supportedUnits.inch) Then
                        minimumHeight = rulerConverter.UnitsToPoints(largestHeight / g.DpiY, supportedUnits.inch)
                    End If

                Else
                    ' At 90 or 270 degrees, the word's width constrains the component's height and
                    ' the line height constrains its width.
                    minimumHeight = rulerConverter.UnitsToPoints(largestWidth / g.DpiY, supportedUnits.inch)
                    If componentHeight < minimumHeight Then
                        componentHeight = minimumHeight
                    End If
                    If minimumWidth < rulerConverter.UnitsToPoints(largestHeight / g.DpiX, supportedUnits.inch) Then
                        minimumWidth = rulerConverter.UnitsToPoints(largestHeight / g.DpiX, supportedUnits.inch)
                    End If

                End If

            End If
            ' Same mode selection as drawSelf: since ShrinkToText is true when both flags are off,
            ' one branch always runs here.
            If AutoSizeHorizontally Or ShrinkToText Then
                getSizeAndValue(g, measuredSize, stringToDraw, 1)
            ElseIf AutoWordWrap Then
                getSizeAndValue(g, measuredSize, stringToDraw, 2)
            End If
        Else


            ' A non-stretchable component is sized to its text exactly as written, explicit line
            ' feeds included.
            measuredSize = g.MeasureString(ValueToDraw, mFont, New PointF(0.0!, 0.0!), StringFormat.GenericTypographic)
        End If

        measuredHeightInPoints = rulerConverter.UnitsToPoints(measuredSize.Height / g.DpiY, supportedUnits.inch)
        measuredWidthInPoints = rulerConverter.UnitsToPoints(measuredSize.Width / g.DpiX, supportedUnits.inch)

        ' In the single-line modes the minimum size is the measured text, swapped for 90 and 270
        ' degrees.
        If (AutoSizeHorizontally Or ShrinkToText) And (Angle(False) = RotationAngles.angle_0 Or Angle(False) = RotationAngles.angle_180) Then
            minimumWidth = measuredWidthInPoints
            minimumHeight = measuredHeightInPoints

        ElseIf AutoSizeHorizontally Or ShrinkToText Then
            minimumWidth = measuredHeightInPoints
            minimumHeight = measuredWidthInPoints
        End If


        ' Height only grows to fit the text. Width follows the measured text only with
        ' AutoSizeHorizontally and otherwise keeps the current width. The rotated case swaps the
        ' roles, and non-empty word-wrapped text may lengthen the height.
        If StretchableHorizontally Or StretchableVertically Then
            Dim newHeight, newWidth As Single
            Select Case Angle(False)
                Case RotationAngles.angle_180, RotationAngles.angle_0
                    If componentHeight < measuredHeightInPoints Then
                        newHeight = measuredHeightInPoints
                    Else
                        newHeight = componentHeight
                    End If
                    If AutoSizeHorizontally Then
                        newWidth = measuredWidthInPoints
                    Else
                        newWidth = componentWidth
                    End If
                Case RotationAngles.angle_90, RotationAngles.angle_270
                    If componentWidth < measuredHeightInPoints Then
                        newWidth = measuredHeightInPoints
                    Else
                        newWidth = componentWidth
                    End If
                    If AutoSizeHorizontally Then
                        newHeight = measuredWidthInPoints
                    Else
                        If Len(ValueToDraw) > 0 And AutoWordWrap Then
                            If componentHeight < measuredWidthInPoints Then
                                newHeight = measuredWidthInPoints
                            Else
                                newHeight = componentHeight
                            End If
                        Else
                            newHeight = componentHeight
                        End If
                    End If
            End Select


            ' The size is applied only when it differs and the parent has no
            ' StretchComponentOriginalSize; otherwise the metafile is invalidated and re-recorded
            ' at the current size. Both operands of And are evaluated, so ParentDDComponent must
            ' be set on this path.
            If (componentWidth <> newWidth Or componentHeight <> newHeight) And ParentDDComponent.StretchComponentOriginalSize Is Nothing Then
                componentSize = New exactSize(newWidth, newHeight)

            Else
                metaFileValid = False
            End If


        Else
            Dim newHeight, newWidth As Single
            If Angle(False) = RotationAngles.angle_0 Or Angle(False) = RotationAngles.angle_180 Then
                newWidth = measuredWidthInPoints
                newHeight = measuredHeightInPoints
            Else
                newHeight = measuredWidthInPoints
                newWidth = measuredHeightInPoints
            End If

            If (componentWidth <> newWidth Or componentHeight <> newHeight) And ParentDDComponent.StretchComponentOriginalSize Is Nothing Then
                componentSize = New exactSize(newWidth, newHeight)

            Else
                metaFileValid = False

            End If

        End If
        g.Dispose()
        ' A metafile is recorded when none exists or when a step above cleared the flag.
        If mMetaFile Is Nothing Or Not metaFileValid Then
            updateMetaFile()
        End If
        metaFileValid = True
        stopPaint = False
        stopResize = False
        Exit Sub
Err_Renamed:
        stopResize = False
        stopPaint = False
        errorOut("DDText:validateSettings", False, True, 0, Nothing)
    End Sub
    Dim propertyWindow_DDSubComponent As frmDDText
    ''' <summary>
    ''' Validates the whole canvas first so the dialog opens on current sizes, then shows frmDDText
    ''' modally over ParentForm and disposes it when it closes.
    ''' </summary>
    Public Overrides Sub showPropertyWindow()
        On Error GoTo Err_Renamed
        getCanvas.metaFileValid = False
        getCanvas.validateSettings(True, True)
        propertyWindow_DDSubComponent = New frmDDText(Me)
        propertyWindow_DDSubComponent.ShowDialog(ParentForm)
        propertyWindow_DDSubComponent.Dispose()
        Exit Sub
Err_Renamed:
        errorOut("DDText:showPropertyWindow", False, True, 0, Nothing)
    End Sub
    ''' <summary>
    ''' False until the first keystroke after selection; that keystroke replaces the whole text, and
    ''' later ones append or delete one character.
    ''' </summary>
    Private appendMode As Boolean
    ''' <summary>
    ''' Turns raw key codes into characters through a fixed table rather than the keyboard layout,
    ''' edits the linked standard value and refreshes the canvas. Keys held with Ctrl or Alt, and
    ''' keys on an unselected component, are ignored; keys not in the table exit without changes.
    ''' </summary>
    Public Sub DDText_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control Or e.Alt Or Not ParentDDComponent.Selected Then
            Exit Sub
        End If
        Dim isBackSpace As Boolean = False
        Dim Text As String = ""
        ' Codes 65 to 90 are the uppercase letter codes, and adding 32 gives lowercase, so 65
        ' becomes "a" without Shift and "A" with it.
        If e.KeyCode >= 65 And e.KeyCode <= 90 Then
            If e.Shift Then
                Text = Chr(e.KeyCode)
            Else
                Text = Chr(e.KeyCode + 32)
            End If
        ElseIf e.KeyCode >= 96 And e.KeyCode <= 105 Then
            ' Numeric keypad codes 96 to 105 minus 48 are the digit codes 48 to 57, so 96 gives
            ' "0".
            Text = Chr(e.KeyValue - 48)
        ElseIf e.KeyCode = Keys.Enter Then
            Text = vbLf
        Else
            ' The remaining cases map the punctuation keys and the top-row digit keys, with Shift
            ' choosing the key's second character.
            Select Case e.KeyValue
                Case 110
                    If Not e.Shift Then
                        Text = "."
                    End If
                Case 32
                    If Not e.Shift Then
                        Text = " "
                    End If
                Case 219
                    If e.Shift Then
                        Text = "{"
                    Else
                        Text = "["
                    End If
                Case 221
                    If e.Shift Then
                        Text = "}"
                    Else
                        Text = "]"
                    End If

                Case 220
                    If e.Shift Then
                        Text = "|"
                    Else
                        Text = "\"
                    End If

                Case 186
                    If e.Shift Then
                        Text = ":"
                    Else
                        Text = ";"
                    End If

                Case 222
                    If e.Shift Then
                        Text = """"
                    Else
                        Text = "'"
                    End If

                Case 188
                    If e.Shift Then
                        Text = "<"
                    Else
                        Text = ","
                    End If

                Case 190
                    If e.Shift Then
                        Text = ">"
                    Else
                        Text = "."
                    End If

                Case 191
                    If e.Shift Then
                        Text = "?"
                    Else
                        Text = "/"
                    End If

                Case 189
                    If e.Shift Then
                        Text = "_"
                    Else
                        Text = "-"
                    End If


                Case 187
                    If e.Shift Then
                        Text = "+"
                    Else
                        Text = "="
                    End If

                Case 192
                    If e.Shift Then
                        Text = "~"
                    Else
                        Text = "`"
                    End If

                Case 111
                    Text = "/"
                Case 106
                    Text = "*"
                Case 109
                    Text = "-"
                Case 107
                    Text = "+"

                Case 49
                    If e.Shift Then
                        Text = "!"
                    Else
                        Text = "1"
                    End If
                Case 50
                    If e.Shift Then
                        Text = "@"
                    Else
                        Text = "2"
                    End If
                Case 51
                    If e.Shift Then
                        Text = "#"
                    Else
                        Text = "3"
                    End If
                Case 52
                    If e.Shift Then
                        Text = "$"
                    Else
                        Text = "4"
                    End If
                Case 53
                    If e.Shift Then
                        Text = "%"
                    Else
                        Text = "5"
                    End If
                Case 54
                    If e.Shift Then
                        Text = "^"
                    Else
                        Text = "6"
                    End If
                Case 55
                    If e.Shift Then
                        Text = "&"
                    Else
                        Text = "7"
                    End If
                Case 56
                    If e.Shift Then
                        Text = "*"
                    Else
                        Text = "8"
                    End If
                Case 57
                    If e.Shift Then
                        Text = "("
                    Else
                        Text = "9"
                    End If
                Case 48
                    If e.Shift Then
                        Text = ")"
                    Else
                        Text = "0"
                    End If
                ' Backspace sets no text; it only flags a deletion.
                Case Keys.Back 'backspace
                    isBackSpace = True
                Case Else
                    Exit Sub
            End Select
        End If

        If appendMode Then
            ' In append mode, backspace removes the last character and does nothing on empty text.
            ' No state is saved here; saving happens at the first keystroke and in onSelected.
            If isBackSpace And Len(LinkedDataValues(1).mStandardValue) > 0 Then
                LinkedDataValues(1).mStandardValue = Strings.Left(LinkedDataValues(1).mStandardValue, Len(LinkedDataValues(1).mStandardValue) - 1)
            ElseIf Not isBackSpace Then
                LinkedDataValues(1).mStandardValue = LinkedDataValues(1).mStandardValue & Text
            End If

        Else
            ' On the first keystroke the component's state is saved before the value is replaced.
            ' Backspace clears the text, saving only when there was text to clear.
            If isBackSpace Then
                If LinkedDataValues(1).mStandardValue <> "" Then
                    getCanvas.saveComponentState(Me)
                    LinkedDataValues(1).mStandardValue = ""
                End If
            Else
                getCanvas.saveComponentState(Me)
                LinkedDataValues(1).mStandardValue = Text
            End If
        End If
        ' Typing always turns the value into a standard value, whatever linked type it had before.
        LinkedDataValues(1).valueType = linkedValueTypes.standard
        ' Invalidating, validating, redrawing the background and refreshing the canvas shows the
        ' edit and resizes the component at once.
        getCanvas.metaFileValid = False
        getCanvas.validateSettings(False, True)
        getCanvas.updateBackground(False, False)
        getCanvas.Refresh()
        ' Set last, so even a backspace on empty text ends replace mode.
        appendMode = True

    End Sub

    ''' <summary>
    ''' Selecting the component starts a new typing session. If the previous session had typed, the
    ''' state is saved first, and the next keystroke replaces the text again.
    ''' </summary>
    Public Overrides Sub onSelected()
        If appendMode Then
            getCanvas.saveComponentState(Me)

        End If
        appendMode = False
    End Sub
End Class
