''' <summary>
''' Shows one error's source method, description, details, source and number in a dialog that opens
''' collapsed and can expand to reveal the details box. The details and hide buttons swap which
''' buttons are visible and resize the client area. The left offset of the source-method label is
''' stored once and reused as bottom padding. The send buttons either set SendErrorReport or, in
''' cancel mode, close with Cancel. The OK buttons close with OK.
''' </summary>
Public Class frmErrorDisplay
    Inherits frmBaseForm

    Private bDisplaySendAsCancelOption As Boolean
    Private spacerSize As Integer
    Public SendErrorReport As Boolean

    Public Sub New(ByVal sourceMethod As String, ByVal description As String, ByVal details As String, ByVal source As String, ByVal number As String, ByVal DisplaySendOption As Boolean, ByVal DisplaySendAsCancelOption As Boolean)
        InitializeComponent()
        Me.Text = VersionInfo.name & " - Error"
        lblSourceMethodValue.Text = sourceMethod
        txDescr.Text = description
        txDetails.Text = details
        lblSourceValue.Text = source
        lblNumberValue.Text = number
        butSend.Visible = DisplaySendOption
        butSend2.Visible = DisplaySendOption
        ' In cancel mode the send buttons stand for Cancel.
        bDisplaySendAsCancelOption = DisplaySendAsCancelOption
        If DisplaySendAsCancelOption Then
            butSend.Text = "Cancel"
            butSend2.Text = "Cancel"
        End If
        ' The label's left margin doubles as bottom padding, so the collapsed form keeps the same
        ' spacing as the side.
        spacerSize = lblSourceMethod.Left
    End Sub

    Private Sub butDetails_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butDetails.Click

        butDetails.Visible = False
        butHide.Visible = True
        butOK.Visible = False
        butSend.Visible = False
        ' Expanded height ends 100 pixels below the top of the details box.
        Me.ClientSize = New Size(Me.ClientSize.Width, txDetails.Top + 100)
    End Sub
    Private Sub butHide_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butHide.Click

        butDetails.Visible = True
        butHide.Visible = False
        butOK.Visible = True
        ' butSend2 still has the visibility set in the constructor, so this restores butSend to
        ' that choice.
        butSend.Visible = butSend2.Visible
        Me.ClientSize = New Size(Me.ClientSize.Width, butDetails.Top + butDetails.Height + spacerSize)
    End Sub
    Private Sub frmErrorDisplay_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.butHide.Visible = False
        ' The form starts collapsed just below the details button.
        Me.ClientSize = New Size(Me.ClientSize.Width, butDetails.Top + butDetails.Height + spacerSize)
    End Sub
    Private Sub butOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butOK2.Click, butOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub butSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSend.Click, butSend2.Click

        If Me.bDisplaySendAsCancelOption = False Then
            ' DialogResult is left unset here, so callers must read this flag after the form
            ' closes.
            SendErrorReport = True
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If

        Me.Close()
    End Sub
End Class
