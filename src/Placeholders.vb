' SCAFFOLDING ONLY: placeholder declarations of the classes that the open issues fill in, so that the
' rest of the first commit compiles meanwhile. Each one leaves this file when its issue lands.
Public Class frmSplash : Inherits Form
End Class
Partial Public Class frmLabelCreationWizardOptions
    Public Sub New(ByVal options As PrintOptions)
        Throw New NotImplementedException()
    End Sub
End Class
Partial Public Class frmLabelCreationWizardLabelStockPicker
    Public Sub New(ByVal wizardMode As Boolean, ByVal options As PrintOptions)
        Throw New NotImplementedException()
    End Sub
End Class
Partial Public Class frmLabelCreationWizardStockDefinition
    Public Sub New(ByVal stock As StockDefn, ByVal units As supportedUnits, ByVal wizardMode As Boolean, ByVal printerName As String)
        Throw New NotImplementedException()
    End Sub
End Class
Partial Public Class DesignSpace
    Public Sub loadFromFile(ByVal fileName As String)
        Throw New NotImplementedException()
    End Sub
End Class
