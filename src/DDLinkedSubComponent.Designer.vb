Partial Class DDLinkedSubComponent

    Private Sub InitializeComponent()
        componentID = 1
        Name = "DDLinkedSubComponent"
    End Sub

End Class
