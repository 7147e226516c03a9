' SCAFFOLDING ONLY: placeholder declarations of the classes that the open issues fill in, so that the
' rest of the first commit compiles meanwhile. Each one leaves this file when its issue lands.
Partial Public Class DDCanvas
    Public Function undo() As String
        Throw New NotImplementedException()
    End Function
    Public Function redo() As String
        Throw New NotImplementedException()
    End Function
End Class
