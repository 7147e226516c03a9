' Runs the creation wizard for a document form that has not been shown yet. It shows an options
' dialog, then either a predefined stock chooser or a custom stock dialog. The form is shown
' maximised only if every step completes. Any cancel closes and disposes the form, so the caller
' must not use it after a cancelled wizard.
Imports System.Windows.Forms

Public Class NewDocumentWizard


    Public Sub New(ByRef unShownDocument As frmMidaDexDocument)
        On Error GoTo eh

        Dim I As New frmLabelCreationWizardOptions(unShownDocument.DesignSpace1.LabelComponent1.PrintingLayout)

        Dim iResult As DialogResult = I.ShowDialog(unShownDocument.ParentForm)
        ' The radio button's state is read before the dialog is disposed.
        Dim predefined As Boolean = I.rbLabelStockPredefined.Checked
        I.Dispose()
        Select Case iResult
            Case DialogResult.Cancel
                unShownDocument.Close()
                unShownDocument.Dispose()
                Exit Sub
            Case Else
        End Select

        If predefined Then
            ' A False result from choose is handled the same as a cancel.
            If unShownDocument.DesignSpace1.LabelComponent1.PrintingLayout.LabelStockDefinition.choose(True) = False Then
                unShownDocument.Close()
                unShownDocument.Dispose()
                Exit Sub
            End If
        Else
            Dim stock As New frmLabelCreationWizardStockDefinition(unShownDocument.DesignSpace1.LabelComponent1.PrintingLayout, True)
            Dim stockResult As DialogResult = stock.ShowDialog(unShownDocument.ParentForm)
            stock.Dispose()
            Select Case stockResult
                Case DialogResult.Cancel
                    unShownDocument.Close()
                    unShownDocument.Dispose()
                    Exit Sub
                Case Else
            End Select
        End If
        unShownDocument.WindowState = FormWindowState.Maximized
        unShownDocument.Show()
        Exit Sub
' Any runtime error in the steps above jumps here, and the form is then neither shown nor
' disposed.
eh:
        Debugger.errorOut("Error-NewDocumentWizard:New")
    End Sub


End Class
