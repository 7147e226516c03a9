Imports System.Drawing.Drawing2D
Imports System.Reflection

''' <summary>
''' The splash shown while the program starts: the product name and version of this assembly in a
''' borderless rounded window. Nothing else closes it; it closes itself once the main window is up.
''' </summary>
Public Class frmSplash

    Private Sub frmSplash_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo errorHandler
        Dim myAssembly As Assembly = GetType(frmSplash).Assembly
        Dim products() As Object = myAssembly.GetCustomAttributes(GetType(AssemblyProductAttribute), False)
        If products.Length > 0 Then lblProduct.Text = CType(products(0), AssemblyProductAttribute).Product
        lblVersion.Text = "Version " & myAssembly.GetName().Version.ToString()
        MAKE_Rounded()
        tmrClose.Start()
        Exit Sub
errorHandler:
        errorOut("frmSplash:frmSplash_Load", False, True, 0, Nothing)
    End Sub

    ''' <summary>
    ''' Closes the splash once a main window is visible and enabled, and hands it the focus. A modal
    ''' dialog (such as the controls' reminder while a start document loads) disables both windows,
    ''' and Mono ignores Close on a disabled form, so the timer waits until the dialog has gone.
    ''' </summary>
    Private Sub tmrClose_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrClose.Tick
        For Each f As Form In Application.OpenForms
            If TypeOf f Is frmMidaDexMain AndAlso f.Visible AndAlso f.Enabled Then
                tmrClose.Stop()
                Close()
                f.Activate()
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' A closed outline of a width x height box at the origin with radius-rounded corners at the
    ''' top and bottom as chosen.
    ''' </summary>
    Protected Function getRoundedPathForForm(ByVal radius As Integer, ByVal width As Integer, ByVal height As Integer, ByVal roundTops As Boolean, ByVal roundBottoms As Boolean) As GraphicsPath
        Dim path As New GraphicsPath
        Dim r2 As Integer = radius * 2
        path.StartFigure()
        If roundTops Then
            path.AddArc(0, 0, r2, r2, 180, 90)
            path.AddArc(width - r2, 0, r2, r2, 270, 90)
        Else
            path.AddLine(0, 0, width, 0)
        End If
        If roundBottoms Then
            path.AddArc(width - r2, height - r2, r2, r2, 0, 90)
            path.AddArc(0, height - r2, r2, r2, 90, 90)
        Else
            path.AddLine(width, height, 0, height)
        End If
        path.CloseFigure()
        Return path
    End Function

    Public Sub MAKE_Rounded()
        On Error GoTo errorHandler
        Me.Region = New Region(getRoundedPathForForm(10, Me.Width, Me.Height, True, True))
        Exit Sub
errorHandler:
        errorOut("frmSplash:MAKE_Rounded", False, True, 0, Nothing)
    End Sub

    Private Sub frmSplash_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
        ' The red-to-black strip under the title band, as on the wizard pages.
        e.Graphics.FillRectangle(New LinearGradientBrush(New Point(0, pnlTitle.Bottom), New Point(Width, pnlTitle.Bottom), Color.Red, Color.Black), 0, pnlTitle.Bottom, Width, 8)
        e.Graphics.DrawPath(New Pen(Color.Black, 3), getRoundedPathForForm(10, Width - 2, Height - 2, True, True))
    End Sub
End Class
