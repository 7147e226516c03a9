Partial Class DDShape

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo errorOut
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)

        Exit Sub
errorOut:
        errorOut("DDShape:Dispose", False, True, 0, Nothing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		componentID = 4
		Me.Name = "DDShape"
		Me.ToolTip1.SetToolTip(Me, "Shape component")
    End Sub
End Class
