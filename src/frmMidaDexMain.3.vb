Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Threading
Imports System.Security
Imports Microsoft.Win32

Partial Public Class frmMidaDexMain
    Inherits System.Windows.Forms.RibbonForm
End Class
