''' <summary>
''' Base form that rescales control fonts by 96/72 and sets them in pixels, so a size of 9 becomes
''' 12 pixels; fixFonts changes every control's font and recurses into panels, group boxes, tab
''' controls and tab pages, while loaded stops the load routine from rescaling twice.
''' </summary>
Public Class frmBaseForm
    Public scaleRatio As Single
    Public loaded As Boolean
    ReadOnly Property isDesignMode() As Boolean
        Get
            Return Process.GetCurrentProcess.ProcessName = "devenv"
        End Get
    End Property
    Public Sub fixFonts(ByVal cA As Control)
        Dim c As Control
        For Each c In cA.Controls
            If TypeOf c Is Panel Or TypeOf c Is GroupBox Or TypeOf c Is TabControl Or TypeOf c Is TabPage Then fixFonts(c)

            c.Font = New Font(c.Font.FontFamily, c.Font.Size * 96 / 72, c.Font.Style, GraphicsUnit.Pixel)
        Next
    End Sub
    Private Sub frmBaseForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If loaded Then Exit Sub

        loaded = True
        fixFonts(Me)

    End Sub
End Class
