Imports MidaDex
Namespace Global.System.Windows.Forms
    ''' <summary>A form that holds a Ribbon; its Helper takes the form's ribbon-related window calls.</summary>
    Public Class RibbonForm
        Inherits Form
        Implements IRibbonForm

        Private ReadOnly _helper As New RibbonFormHelper()

        Public ReadOnly Property Helper As RibbonFormHelper Implements IRibbonForm.Helper
            Get
                Return _helper
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The ribbon-related window handling of a RibbonForm. The form keeps its standard frame and
    ''' caption, so WndProc handles no message itself and returns False (the form processes each
    ''' one). SetMargins and MarginsChecked keep what the form asks for its glass frame (see
    ''' RibbonHelpers.WinApi).
    ''' </summary>
    Public Class RibbonFormHelper
        Friend Sub New()
        End Sub

        ''' <summary>The ribbon the form shows, Nothing in the classic view.</summary>
        Public Property Ribbon As Ribbon
        Public Property MarginsChecked As Boolean
        Public ReadOnly Property Margins As Padding

        Public Sub SetMargins(ByVal margins As Padding)
            _Margins = margins
        End Sub

        ''' <summary>True when the helper handled m; it handles none.</summary>
        Public Function WndProc(ByRef m As Message) As Boolean
            Return False
        End Function
    End Class
End Namespace
