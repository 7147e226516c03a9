Imports MidaDex
Namespace Global.System.Windows.Forms
    ''' <summary>
    ''' Paints the ribbon plainly (rectangles, text, images) in the colours of its ColorTable.
    ''' </summary>
    Public Class RibbonProfessionalRenderer
        Public Property ColorTable As RibbonProfesionalRendererColorTable = New RibbonProfesionalRendererColorTable()

        ''' <summary>
        ''' Fills and frames an item under the mouse or checked; other items show the panel behind them.
        ''' </summary>
        Friend Sub DrawItemBackground(ByVal g As Graphics, ByVal r As Rectangle, ByVal selected As Boolean, ByVal checked As Boolean)
            If Not selected AndAlso Not checked Then Return
            Using b As New SolidBrush(If(checked, ColorTable.ButtonChecked, ColorTable.ButtonSelected)), p As New Pen(ColorTable.ButtonBorder)
                g.FillRectangle(b, r)
                g.DrawRectangle(p, r.X, r.Y, r.Width - 1, r.Height - 1)
            End Using
        End Sub

        ''' <summary>
        ''' Draws the image scaled into r; a disabled item's image is veiled with the panel colour.
        ''' </summary>
        Friend Sub DrawImage(ByVal g As Graphics, ByVal img As Image, ByVal r As Rectangle, ByVal enabled As Boolean)
            If img Is Nothing Then Return
            g.DrawImage(img, r)
            If Not enabled Then
                Using b As New SolidBrush(Color.FromArgb(150, ColorTable.TabSelected))
                    g.FillRectangle(b, r)
                End Using
            End If
        End Sub

        Friend Sub DrawText(ByVal g As Graphics, ByVal text As String, ByVal font As Font, ByVal r As Rectangle, ByVal c As Color, ByVal align As StringAlignment, Optional ByVal lineAlign As StringAlignment = StringAlignment.Center)
            If String.IsNullOrEmpty(text) Then Return
            Using b As New SolidBrush(c), f As New StringFormat With {.Alignment = align, .LineAlignment = lineAlign, .Trimming = StringTrimming.EllipsisCharacter}
                g.DrawString(text, font, b, r, f)
            End Using
        End Sub

        ''' <summary>
        ''' A small triangle centred in r, pointing in the given direction.
        ''' </summary>
        Friend Sub DrawArrow(ByVal g As Graphics, ByVal r As Rectangle, ByVal direction As RibbonArrowDirection, ByVal c As Color)
            Dim x As Integer = r.X + r.Width \ 2, y As Integer = r.Y + r.Height \ 2
            Dim pts As Point()
            Select Case direction
                Case RibbonArrowDirection.Up
                    pts = {New Point(x - 3, y + 2), New Point(x + 3, y + 2), New Point(x, y - 2)}
                Case RibbonArrowDirection.Left
                    pts = {New Point(x + 2, y - 3), New Point(x + 2, y + 3), New Point(x - 2, y)}
                Case RibbonArrowDirection.Right
                    pts = {New Point(x - 2, y - 3), New Point(x - 2, y + 3), New Point(x + 2, y)}
                Case Else
                    pts = {New Point(x - 3, y - 2), New Point(x + 3, y - 2), New Point(x, y + 2)}
            End Select
            Using b As New SolidBrush(c)
                g.FillPolygon(b, pts)
            End Using
        End Sub
    End Class

    ''' <summary>
    ''' The colours the renderer paints with (blue by default). RibbonBackground fills the caption and
    ''' tab strip, TabSelected the active tab and its panels, PanelTextBackground(Selected) the panel
    ''' captions (under the mouse); TabText, Text and PanelText are the text colours on these.
    ''' </summary>
    Public Class RibbonProfesionalRendererColorTable
        Public Property RibbonBackground As Color = Color.FromArgb(191, 219, 255)
        Public Property TabBorder As Color = Color.FromArgb(141, 178, 227)
        Public Property TabText As Color = Color.FromArgb(21, 66, 139)
        Public Property TabSelected As Color = Color.FromArgb(223, 236, 247)
        Public Property Text As Color = Color.Black
        Public Property PanelTextBackground As Color = Color.FromArgb(194, 217, 240)
        Public Property PanelTextBackgroundSelected As Color = Color.FromArgb(172, 201, 238)
        Public Property PanelText As Color = Color.FromArgb(21, 66, 139)
        Public Property ButtonSelected As Color = Color.FromArgb(255, 226, 140)
        Public Property ButtonChecked As Color = Color.FromArgb(255, 196, 106)
        Public Property ButtonBorder As Color = Color.FromArgb(194, 169, 120)
    End Class

    Public Class RibbonProfesionalRendererColorTableBlack
        Inherits RibbonProfesionalRendererColorTable

        Public Sub New()
            RibbonBackground = Color.FromArgb(34, 34, 34)
            TabBorder = Color.FromArgb(110, 110, 110)
            TabText = Color.White
            TabSelected = Color.FromArgb(72, 72, 72)
            Text = Color.White
            PanelTextBackground = Color.FromArgb(45, 45, 45)
            PanelTextBackgroundSelected = Color.FromArgb(96, 96, 96)
            PanelText = Color.White
            ButtonSelected = Color.FromArgb(120, 120, 120)
            ButtonChecked = Color.FromArgb(150, 105, 40)
            ButtonBorder = Color.FromArgb(200, 200, 200)
        End Sub
    End Class
End Namespace
