Partial Class rulerControl
    Inherits System.Windows.Forms.UserControl

    Protected Overloads Overrides Sub Dispose( _
        ByVal disposing As Boolean)
        On Error GoTo errorHandle
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
        Exit Sub
errorHandle:
        Debugger.errorOut("ruler:Dispose", False, True, 0, Nothing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        '
        'rulerControl
        '
        Me.SuspendLayout()
        Me.BackColor = System.Drawing.Color.Silver
        Me.ForeColor = System.Drawing.Color.White
        Me.Name = "rulerControl"
        Me.Size = New System.Drawing.Size(160, 24)
        Me.ResumeLayout(False)

    End Sub
End Class
