Partial Class DDText
    Inherits DDLinkedSubComponent

    'Form overrides dispose to clean up the component list.
    Overloads Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo Err_Renamed
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
        Exit Sub
Err_Renamed:
        errorOut("DDText:Dispose", False, True, 0, Nothing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.BackColor = System.Drawing.Color.Transparent
        Me.componentID = 1
        Me.Name = "DDText"
        Me.Size = New System.Drawing.Size(168, 128)
        Me.ToolTip1.SetToolTip(Me, "Text component")

    End Sub
End Class
