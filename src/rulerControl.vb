''' <summary>
''' Draws a ruler scale straight onto the control's surface, repainting all of it on Load, Resize
''' and Paint and whenever Zoom, RulerMode or Orientation is set. DrawRuler finds the pixels per
''' unit from the screen DPI times the zoom. It splits each unit into evenly spaced ticks, then
''' walks along the width or height, drawing a tick at each step and a labeled line at each whole
''' unit.
''' </summary>
Public Class rulerControl


    ''' <summary>
    ''' RScale keeps the pixels per unit from the last draw. DrawRuler declares its own local x1, so
    ''' the field x1 is not the one it moves along.
    ''' </summary>
    Dim x1, RScale As Single
    Private m_Mode As supportedUnits
    Private m_Zoom As Single
    Private m_Orientation As asrOrientationConstants

    ''' <summary>
    ''' A ruler at zoom 1; its owner sets the orientation, units and zoom.
    ''' </summary>
    Public Sub New()
        ' Sets the field directly, so no redraw runs before InitializeComponent.
        m_Zoom = 1
        InitializeComponent()
    End Sub
    Private Sub DrawRuler()

        On Error GoTo errorHandler

        Dim g As Graphics = Me.CreateGraphics
        Dim x, numMarks As Integer
        Dim tempValue As Integer
        Dim x1 As Single

        Dim AxesPen As Pen
        Dim AxesFont As Font
        Dim fontSize As Integer

        g.Clear(BackColor)

        ' Working in pixels lets the DPI-based scale map straight to drawing coordinates.
        g.PageUnit = GraphicsUnit.Pixel

        If m_Orientation = asrOrientationConstants.asrHorizontal Then
            ' Pixels per inch at the current zoom, for example 96 DPI at zoom 1 gives 96.
            RScale = g.DpiX * Zoom
        Else
            RScale = g.DpiY * Zoom
        End If

        If Me.RulerMode = supportedUnits.cm Then
            ' Converts to pixels per centimeter, so 96 / 2.54 ≈ 37.8. A centimeter gets 10 ticks
            ' and an inch gets 8.
            RScale = RScale / 2.54
            numMarks = 10
        ElseIf Me.RulerMode = supportedUnits.inch Then
            numMarks = 8
        Else
            ' For any other unit numMarks stays 0, so the spacing below is infinite and the loop
            ' draws nothing.
            MsgBox("Error:RulerControl(DrawRuler)--Unknown units")
        End If

        ' Tick spacing, for example 96 / 8 = 12 pixels per eighth inch.
        x1 = RScale / numMarks

        ' Create pen and brushes.

        AxesPen = New Pen(Color.Black)

        ' Create fonts.
        If m_Zoom > 0.25 Then
            ' At zoom 0.25 or below the smaller font keeps the labels from crowding.
            fontSize = 8
        Else
            fontSize = 6
        End If
        AxesFont = New Font("Arial", fontSize)

        ' Draw X axis labels.

        x1 = RScale / numMarks

        With Me
            If m_Orientation = asrOrientationConstants.asrHorizontal Then
                ' Each pass draws one unit's worth of ticks, and the loop stops once a tick
                ' reaches the far edge.
                Do While x1 > 0 AndAlso x1 < .Width
                    For x = 1 To numMarks
                        If x = numMarks Then

                            ' Draw full line.

                            tempValue = CType(x1 / RScale, Integer)


                            ' Below zoom 0.5 only even units get a line and label. At RScale 96,
                            ' x1 = 192 rounds to unit 2.
                            If Zoom >= 0.5 Or tempValue Mod 2 = 0 Then
                                g.DrawLine(AxesPen, x1, 0, x1, .Height)
                                g.DrawString(tempValue, AxesFont, _
                                           Brushes.Black, x1, 0)
                            End If
                        ElseIf x = Int(numMarks * 0.5) And Zoom >= 0.5 Then

                            ' Draw line at .5.

                            g.DrawLine(AxesPen, x1, .Height, _
                                x1, .Height \ 2)
                        ElseIf Zoom > 0.5 Then

                            ' Draw line at .25, .75, .125 etc.

                            g.DrawLine(AxesPen, x1, .Height, _
                                x1, CInt(.Height / 1.5))
                        End If

                        ' Positions build up by repeated addition, so every tick is one spacing
                        ' after the previous one.
                        x1 += RScale / numMarks

                    Next x
                Loop
            Else
                ' Same walk down the height, with the coordinates swapped so the ticks grow from
                ' the right edge.
                Do While x1 > 0 AndAlso x1 < .Height
                    For x = 1 To numMarks
                        If x = numMarks Then

                            ' Draw full line.

                            tempValue = CType(x1 / RScale, Integer)


                            If Zoom >= 0.5 Or tempValue Mod 2 = 0 Then
                                g.DrawLine(AxesPen, 0, x1, .Width, x1)
                                g.DrawString(tempValue, AxesFont, _
                                           Brushes.Black, 0, x1)
                            End If
                        ElseIf x = Int(numMarks * 0.5) And Zoom >= 0.5 Then

                            ' Draw line at .5.

                            g.DrawLine(AxesPen, .Width, x1, _
                                .Width \ 2, x1)
                        ElseIf Zoom > 0.5 Then

                            ' Draw line at .25, .75, .125 etc.

                            g.DrawLine(AxesPen, .Width, x1, _
                                CInt(.Width / 1.5), x1)
                        End If

                        x1 += RScale / numMarks

                    Next x
                Loop
            End If
        End With


        ' Each draw creates a new Graphics, pen and font, so they are released here.
        AxesFont.Dispose()
        g.Dispose()
        AxesPen.Dispose()

        Exit Sub

errorHandler:
        Debugger.errorOut("ruler:DrawRuler", False, True, 0, Nothing)
    End Sub
    Public Property Zoom() As Single
        Get
            Return m_Zoom
        End Get
        Set(ByVal Value As Single)
            m_Zoom = Value
            ' Each setter redraws at once with the new value.
            DrawRuler()
        End Set
    End Property

    Public Property RulerMode() As supportedUnits
        Get
            Return m_Mode
        End Get
        Set(ByVal Value As supportedUnits)
            m_Mode = Value
            DrawRuler()
        End Set
    End Property

    Public Property Orientation() As asrOrientationConstants
        Get
            Return m_Orientation
        End Get
        Set(ByVal Value As asrOrientationConstants)
            m_Orientation = Value
            DrawRuler()
        End Set
    End Property

    Private Sub ruler_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        On Error GoTo errorHandle
        ' A resize changes how many ticks fit, so the whole scale is drawn again.
        DrawRuler()
        Exit Sub
errorHandle:
        Debugger.errorOut("ruler:ruler_Resize", False, True, 0, Nothing)
    End Sub

    Private Sub ruler_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo errorHandle
        DrawRuler()
        Exit Sub
errorHandle:
        Debugger.errorOut("ruler:ruler_Load", False, True, 0, Nothing)
    End Sub

    Private Sub ruler_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        On Error GoTo errorHandle
        ' Draws through a new Graphics from CreateGraphics rather than e.Graphics, clearing and
        ' repainting the full control.
        DrawRuler()
        Exit Sub
errorHandle:
        Debugger.errorOut("ruler:ruler_Paint", False, True, 0, Nothing)
    End Sub
End Class
