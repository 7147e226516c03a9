' Shows the demo form during construction, at most about once per hour, recording the time of the
' last display as a file-time value in a per-user registry key. The form is shown and the time
' rewritten when the stored time is an hour or more old or not earlier than now; if reading the
' key fails, the form is shown anyway.
Imports Microsoft.Win32

Namespace Windows.Forms.LinearBarCode

Partial Public Class Barcode
    Private mIsDemo As Boolean = True
    Private Sub demoMessage()
        Dim fileTime As Long
        Dim todaysTime As Long = Date.Now.ToFileTime
        Dim mKey As RegistryKey
        Try
            mKey = Registry.CurrentUser.OpenSubKey("Software", True)
            mKey.CreateSubKey("MidaDex.com\FormsControl")
            mKey = Registry.CurrentUser.OpenSubKey("Software\MidaDex.com\FormsControl", True)
            ' A missing value converts to 0, the file-time epoch, which is more than an hour ago,
            ' so the form appears on first use.
            fileTime = CLng(Fix(Convert.ToDouble(mKey.GetValue("Demo Version"))))
            If Date.FromFileTime(fileTime).AddHours(1) <= Date.FromFileTime(todaysTime) OrElse Date.FromFileTime(fileTime) >= Date.FromFileTime(todaysTime) Then
                Dim frm As New DemoForm.frmDemo
                frm.ShowDialog()
                Try
                    mKey = Registry.CurrentUser.OpenSubKey("Software", True)
                    mKey.CreateSubKey("MidaDex.com\FormsControl")
                    mKey = Registry.CurrentUser.OpenSubKey("Software\MidaDex.com\FormsControl", True)
                    mKey.SetValue("Demo Version", todaysTime)
                Catch

                End Try
            End If
        Catch
            Try
                Dim frm As New DemoForm.frmDemo
                frm.ShowDialog()
            Catch
            End Try
        End Try
    End Sub

End Class

End Namespace
