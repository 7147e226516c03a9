' A dialog that lets the user pick one of three rendering modes with radio buttons. Load reads the
' current mode from MidaDexApp.RenderingMethod_RegistryEvaluation and checks the matching button.
' The shared CheckedChanged handler then rewrites the description and SelectedRenderingMethod from
' whichever button is checked. OK assigns the pending choice back to MidaDexApp, while Cancel
' closes without touching it.
Option Strict On

Imports System.Drawing
Imports System.Drawing.Brushes

Public Class frmRenderingOptions

    ''' <summary>
    ''' Pending choice, set by Load and updateTextBoxDescription; it reaches MidaDexApp only through
    ''' OK.
    ''' </summary>
    Public SelectedRenderingMethod As RenderingTypes
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DialogResult = DialogResult.OK
        ' This is the only write back to MidaDexApp, so Cancel or any other way of closing leaves
        ' the stored mode unchanged.
        MidaDexApp.RenderingMethod_RegistryEvaluation = SelectedRenderingMethod
        Close()
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub
    ''' <summary>
    ''' Tests the buttons in order and uses the first checked one; if none is checked, both the text
    ''' and SelectedRenderingMethod keep their previous values.
    ''' </summary>
    Private Sub updateTextBoxDescription()
        If rbStandard_GDIOnly.Checked Then 'GDI
            TextBoxDescription.Text = "The 'Standard' method for " & ProductName & " screen rendering uses Windows GDI." + vbCrLf _
            & "This is way standard method for Windows application to dislay graphics, however it relies 100% on the CPU." + vbCrLf _
            & CompanyName & " recommends this method of rendering only if " & ProductName & "'s implementation of Managed DirectX is not compatible with your system"
            SelectedRenderingMethod = RenderingTypes.GDI
        ElseIf rbDirectX.Checked Then 'GDI + DirectX
            TextBoxDescription.Text = "The 'DirectX' method for " & ProductName & " screen rendering uses a hybrid of Windows GDI and DirectX." + vbCrLf _
            & "This method uses the Graphic card to do some of the rendering and therefore uses less CPU." + vbCrLf _
            & CompanyName & " recommends this method of redering for Windows 2000 and Windows XP." + vbCrLf _
            & "(If part of your screen does not refresh during a drag and drop or stretching operatioin, try using 'DirectX Vista')"
            SelectedRenderingMethod = RenderingTypes.GDIPlusDirectX
        ElseIf rbDirectX_Vista.Checked Then 'GDI + DirectX Vista
            TextBoxDescription.Text = "The 'DirectX Vista' method for " & ProductName & " screen rendering is identical to DirectX but most rely a little more on non-DirectX drawing(GDI)." + vbCrLf _
            & "This method is much faster and less process intensive compared with the 'Standard Method'; however is not as fast as the 'DirectX Method'." + vbCrLf _
            & CompanyName & " recommends this method of redering on Windows Vista machines and any other system where the screen does non refresh properly during a drag and drop or stretching operation."
            SelectedRenderingMethod = RenderingTypes.GDIPlusDirectX_Vista
        End If
    End Sub
    ''' <summary>
    ''' One handler serves all three buttons, so a switch may run it more than once; that is
    ''' harmless because it only reads the current checked state.
    ''' </summary>
    Private Sub rbStandard_GDIOnly_CheckedChanged(ByVal sender As System.Object, _
                                                  ByVal e As System.EventArgs) Handles rbDirectX.CheckedChanged, rbStandard_GDIOnly.CheckedChanged, rbDirectX_Vista.CheckedChanged
        updateTextBoxDescription()
    End Sub
    Private Sub frmRenderingOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'update option
        SelectedRenderingMethod = MidaDexApp.RenderingMethod_RegistryEvaluation
        ' Setting Checked raises CheckedChanged when the state changes, which fills in the
        ' description; a stored value matching no case leaves every button as it was.
        Select Case SelectedRenderingMethod
            Case RenderingTypes.GDI
                rbStandard_GDIOnly.Checked = True
            Case RenderingTypes.GDIPlusDirectX
                rbDirectX.Checked = True
            Case RenderingTypes.GDIPlusDirectX_Vista
                rbDirectX_Vista.Checked = True
        End Select
    End Sub

End Class
