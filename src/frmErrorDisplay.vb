Public Class frmErrorDisplay
    Inherits frmBaseForm

    Private bDisplaySendAsCancelOption As Boolean
    Private spacerSize As Integer
    Public SendErrorReport As Boolean

    Private Sub butDetails_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butDetails.Click

        butDetails.Visible = False
        butHide.Visible = True
        butOK.Visible = False
        butSend.Visible = False
        ' Grows to show txDetails and the bottom-anchored button row; txDetails.Top 160 gives
        ' height 260.
        Me.ClientSize = New Size(Me.ClientSize.Width, txDetails.Top + 100)
    End Sub
    Private Sub butHide_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butHide.Click

        butDetails.Visible = True
        butHide.Visible = False
        butOK.Visible = True
        ' butSend2 keeps the visibility the caller chose while details are open, so copying it
        ' back restores the send choice.
        butSend.Visible = butSend2.Visible
        Me.ClientSize = New Size(Me.ClientSize.Width, butDetails.Top + butDetails.Height + spacerSize)
    End Sub
    Private Sub frmErrorDisplay_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        Me.butHide.Visible = False
        Me.ClientSize = New Size(Me.ClientSize.Width, butDetails.Top + butDetails.Height + spacerSize)
    End Sub
    Private Sub butOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butOK2.Click, butOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub butSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSend.Click, butSend2.Click

        ' In cancel mode SendErrorReport stays False and the result is Cancel instead.
        If Me.bDisplaySendAsCancelOption = False Then
            SendErrorReport = True
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

        Me.Close()
    End Sub
End Class
