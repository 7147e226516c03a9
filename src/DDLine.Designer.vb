Partial Class DDLine
    Inherits DDSubComponent

    '*************************************************************************************************
    '* Procedure: Dispose 
    '* Arguments: Boolean
    '* Returns:   None
    '* Notes:     This method disposes of the variables  and is inherited from the DDComponent class.
    '* Modified:
    '""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo errorHandler
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
        Exit Sub

errorHandler:
        Debugger.errorOut("DDLine:Dispose", False, True, 0, Nothing)
    End Sub

    Private components As System.ComponentModel.IContainer

    '*************************************************************************************************
    '* Procedure: InitializeComponent 
    '* Arguments: None
    '* Returns:   None
    '* Notes:     This method initializes the various variables used in initializing the component.
    '* Modified:
    '""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""""
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        componentID = 4
        Me.Name = "DDLine"
        Me.Size = New System.Drawing.Size(96, 96)
        ToolTip1.SetToolTip(Me, "Line component")

    End Sub

End Class
