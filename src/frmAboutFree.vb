''' <summary>
''' Handles the two link labels on the free-edition about form; each click passes a fixed licensing
''' web address and a short purpose description to Browser.Open, one for licensing options, one for
''' the free license.
''' </summary>
Public Class frmAboutFree
    Private Sub LinkLabel5_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel5.LinkClicked
        Browser.Open("http://www.labelvendor.example/labelsoftware/#Licensing", "for viewing the licensing options")
    End Sub

    Private Sub LinkLabel4_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        Browser.Open("http://www.labelvendor.example/software-license.html#FreeLicense", "for viewing the free license agreement")
    End Sub
End Class
