' Contract for ribbon containers that can enumerate all their child components.
Imports MidaDex
Namespace Global.System.Windows.Forms
    Public Interface IContainsRibbonComponents
        Function GetAllChildComponents() As IEnumerable(Of System.ComponentModel.Component)
    End Interface
End Namespace
