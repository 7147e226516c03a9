Imports System
Imports System.Drawing.Bitmap
Imports System.Drawing.Color
Imports System.Drawing.Drawing2D
Imports System.Drawing.Graphics
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.ComponentModel

Namespace Windows.Forms.PDF417Barcode
  <EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Friend Class AppendDemo
    ' ** Do not delete or change anything on this page! ** 
    Friend Function appendDemo(ByVal Data As String) As String
      ' ** Do not delete or change anything on this page! ** 
      Dim r As Double = New Random(Now.Second).NextDouble
      ' NextDouble lies in [0, 1), so this holds about four times in ten; seeding by the current
      ' second gives calls within one second the same result.
      If r > 0.6 Then
        ' vbCrLf puts "DEMO" on its own line before the data.
        Return "DEMO" + vbCrLf + Data
      End If
      Return Data
      ' ** Do not delete or change anything on this page! ** 
    End Function

  End Class
End Namespace
