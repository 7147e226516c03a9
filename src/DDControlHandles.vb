''' <summary>
''' Draws an 8 by 8 pixel, transparent-backed control as a round selection handle. The fill colour
''' is picked only when isMultiSelectHandle is assigned: overRideColor when useOverRideColor is set,
''' otherwise the shared MultiSelectColor or SelectColor. Changing those fields or shared colours
''' later has no effect until the property is assigned again, and before the first assignment
''' drawColor holds the structure's default value. PaintNow draws a filled, black-outlined ellipse
''' inset by one pixel, and only while isSelected is true; the control's own Paint handler calls it
''' at 0,0. EraseNow restores the handle's area by copying the same rectangle from a background
''' bitmap, one pixel wider and taller than the ellipse so the outline's far edges are covered.
''' </summary>
Public Class DDControlHandles
    Private drawColor As System.Drawing.Color
    Public useOverRideColor As Boolean = False
    Public overRideColor As System.Drawing.Color = Color.White
    Public Shared MultiSelectColor As System.Drawing.Color = Color.DarkBlue
    Public Shared SelectColor As System.Drawing.Color = Color.White

    Public Sub New()
        MyBase.New()

        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = Color.Transparent
        Me.Width = 8
        Me.Height = 8
    End Sub

    Private bisMultiSelectHandle As Boolean
    Public Property isMultiSelectHandle() As Boolean
        Get
            Return bisMultiSelectHandle
        End Get
        Set(ByVal value As Boolean)
            bisMultiSelectHandle = value

            If useOverRideColor Then
                drawColor = overRideColor
            ElseIf bisMultiSelectHandle Then
                drawColor = MultiSelectColor
            Else
                drawColor = SelectColor
            End If

        End Set
    End Property
    Public isSelected As Boolean

    Public Sub PaintNow(ByVal g As Graphics, ByVal x As Integer, ByVal y As Integer)

        If isSelected = True Then
            Using fillBrush As New SolidBrush(drawColor)
                g.FillEllipse(fillBrush, x + 1, y + 1, Me.Width - 2, Me.Height - 2)
            End Using
            g.DrawEllipse(Drawing.Pens.Black, x + 1, y + 1, Me.Width - 2, Me.Height - 2)
        End If
    End Sub

    Public Sub EraseNow(ByVal g As Graphics, ByVal x As Integer, ByVal y As Integer, ByRef eraseBMP As Bitmap)

        Dim pDest As RectangleF
        Dim pSrc As RectangleF

        pDest = New RectangleF(x + 1, y + 1, Me.Width - 1, Me.Height - 1)
        pSrc = pDest
        g.DrawImage(eraseBMP, pDest, pSrc, GraphicsUnit.Pixel)

    End Sub
    Private Sub DDControlHandles_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        PaintNow(e.Graphics, 0, 0)
    End Sub
End Class
