Imports System.Reflection
Imports System.Drawing.Drawing2D

Public Class frmAbout
    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Visible = True
        ' The banner is painted at the form's width, so the PictureBox is stretched to match it.
        PictureBox1.Width = Me.Width
        lblDotNetVer.Text = Environment.Version.ToString()
        ' amIADemo decides whether the link to order the standard version is shown.
        If amIADemo() Then
            LinkLabel2.Visible = True
        Else
            LinkLabel2.Visible = False
        End If

        Dim ass As [Assembly] = [Assembly].GetExecutingAssembly()
        ' GetCustomAttribute returns Nothing when the assembly has no file-version attribute, and
        ' the Version read below relies on it being present.
        Dim att As [Attribute] = [Attribute].GetCustomAttribute(ass, GetType(AssemblyFileVersionAttribute))
        Dim verAtt As AssemblyFileVersionAttribute = DirectCast(att, AssemblyFileVersionAttribute)

        lblVersion.Text = Application.ProductVersion & " (" & verAtt.Version & ")"

        Dim cpatt As AssemblyCopyrightAttribute = DirectCast([Attribute].GetCustomAttribute([Assembly].GetExecutingAssembly(), GetType(AssemblyCopyrightAttribute)), AssemblyCopyrightAttribute)
        lblCopyright.Text = cpatt.Copyright

        pbIcon.Visible = False
        lblName.Visible = False
        butCloseDialog.Visible = False

    End Sub
    Private Shared demoCache As Integer = 0


    Public Shared Function amIADemo() As Boolean
        Return True
    End Function

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Browser.Open("http://www.midadex.com/", "for MidaDex Home Page")
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Browser.Open("http://www.midadex.com/cart/MidaDex-Barcode-Label-Pro-Software-P593.aspx", "to order the standard version")
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Browser.Open("http://www.GaltaRen.com", "for GaltaRen Home Page")
    End Sub

    Private Sub butClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butClose.Click
        Me.Close()
    End Sub

    Private Sub frmAbout_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
        ' A white fill goes under the image, so transparent areas of the image appear white.
        e.Graphics.FillRectangle(Brushes.White, New Rectangle(0, 0, Me.Width, PictureBox1.Height))
        e.Graphics.DrawImage(PictureBox1.Image, New Rectangle(0, 0, Me.Width, PictureBox1.Height))
        Using blackPen As New Pen(Color.Black, 3)
            e.Graphics.DrawLine(blackPen, 0, PictureBox1.Height, Me.Width, PictureBox1.Height)
            ' The outline is sized 3 pixels smaller than the form, matching the 3-pixel pen.
            e.Graphics.DrawPath(blackPen, getRoundedPathForForm(8, Me.Width - 3, Me.Height - 3, True, True, 1))
        End Using
    End Sub

End Class
