''' <summary>
''' Asks the user to continue or cancel and returns the choice through DialogResult, closing the
''' form either way. The link opens a knowledge base article on printer drivers. The disable label
''' toggles its checkbox and is realigned beside it after each resize.
''' </summary>
Public Class frmPrinterWarning

    Private Sub lblWarningMessage_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblWarningMessage.LinkClicked
        Browser.Open("http://www.labelvendor.example/kb/nicelabel-printer-driver.html", "Knowledge Base Article about NiceDrivers")
    End Sub
    Private Sub butContinue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butContinue.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub butCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub lblDisableWarning_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDisableWarning.Click
        ' Clicking the label text flips the checkbox, so it works the same as clicking the box
        ' itself.
        ckDisableWarning.Checked = Not ckDisableWarning.Checked
    End Sub
    Private Sub frmPrinterWarning_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ResizeEnd
        ' This runs once the user finishes dragging, not on every intermediate size.
        MidaDexApp.alignLabelRightOfControl(lblDisableWarning, ckDisableWarning)
    End Sub
End Class
