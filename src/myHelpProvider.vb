' Points Windows Forms help at the compiled help file when it exists at the configured location,
' and otherwise at the online manual.
Imports System.Windows.Forms

Public Class myHelpProvider
    Inherits HelpProvider
    Public Sub New()

        If IO.File.Exists(HelpFile.HelpFileLocation) Then
            HelpNamespace = HelpFile.HelpFileLocation
        Else
            HelpNamespace = "http://www.labelvendor.example/barcode-label-software/user-manual.html"
        End If

    End Sub
End Class
