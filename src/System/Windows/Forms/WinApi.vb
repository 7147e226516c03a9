Imports System.Runtime.InteropServices
Imports MidaDex
Namespace Global.System.Windows.Forms.RibbonHelpers
    ''' <summary>
    ''' The desktop window manager calls of the glass frame. They exist on Windows Vista and later
    ''' only: IsVista tells whether this is such a system, and DwmExtendFrameIntoClientArea may be
    ''' called only where it is True.
    ''' </summary>
    Public Class WinApi
        <StructLayout(LayoutKind.Sequential)>
        Public Structure MARGINS
            Public cxLeftWidth, cxRightWidth, cyTopHeight, cyBottomHeight As Integer

            Public Sub New(ByVal left As Integer, ByVal right As Integer, ByVal top As Integer, ByVal bottom As Integer)
                cxLeftWidth = left
                cxRightWidth = right
                cyTopHeight = top
                cyBottomHeight = bottom
            End Sub
        End Structure

        Public Shared ReadOnly Property IsVista As Boolean
            Get
                Return Environment.OSVersion.Platform = PlatformID.Win32NT AndAlso Environment.OSVersion.Version.Major >= 6
            End Get
        End Property

        <DllImport("dwmapi.dll")>
        Public Shared Function DwmExtendFrameIntoClientArea(ByVal hWnd As IntPtr, ByRef pMarInset As MARGINS) As Integer
        End Function

        ''' <summary>
        ''' Glass shows through black pixels: fills r black where there is a glass frame (IsVista) and
        ''' leaves the drawing as it is elsewhere.
        ''' </summary>
        Public Shared Sub FillForGlass(ByVal g As Graphics, ByVal r As Rectangle)
            If IsVista Then g.FillRectangle(Brushes.Black, r)
        End Sub
    End Class
End Namespace
