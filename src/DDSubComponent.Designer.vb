Partial Class DDSubComponent
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo L0
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If


            If Not mMetaFile Is Nothing Then mMetaFile.Dispose()
            If Not ToolTip1 Is Nothing Then ToolTip1.Dispose()
        End If
        MyBase.Dispose(disposing)
        mMetaFile = Nothing
        ToolTip1 = Nothing
        Exit Sub
L0:
        Debugger.errorOut("DDSubComponent:Dispose", False, True, 0, Nothing)
    End Sub

    Protected WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        ToolTip1 = New System.Windows.Forms.ToolTip(components)
        ToolTip1.AutomaticDelay = 1500
        Cursor = System.Windows.Forms.Cursors.SizeAll
        Name = "DDSubComponent"
        Size = New System.Drawing.Size(128, 64)
    End Sub

End Class
