''' <summary>
''' Property dialog of a line: its thickness and colour, besides the place, size and angle.
''' </summary>
Partial Public Class frmDDLine

    ''' <summary>
    ''' Colour picked in the dialog; it reaches the line only when Apply runs.
    ''' </summary>
    Private tmpLineColor As Color

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Sub New(ByVal srcControl As DDSubComponent)
        Me.New()
        On Error GoTo errlabel

        myDDSubComponent = srcControl
        ReInitializePropertyPageValues(True)

        Exit Sub
errlabel:
        errorOut("frmDDLine:New", False, True, 0, Nothing)
    End Sub

    Public Overrides Sub ReInitializePropertyPageValues(ByVal ParentPagesToo As Boolean)
        If ParentPagesToo Then MyBase.ReInitializePropertyPageValues(ParentPagesToo)

        With CType(myDDSubComponent, DDLine)
            nbThickness.Text = .lineThickness.ToString
            tmpLineColor = .lineColor
        End With
        pnLineColor.BackColor = tmpLineColor
        TabControl1.SelectedTab = tpLine
    End Sub

    ''' <summary>
    ''' A thickness of 0 or an emptied box leaves the thickness as it was.
    ''' </summary>
    Protected Overrides Sub applyAll()
        On Error GoTo errlabel

        With CType(myDDSubComponent, DDLine)
            .lineColor = tmpLineColor
            If CSng(nbThickness.Text) > 0 Then .lineThickness = CSng(nbThickness.Text)
        End With
        MyBase.applyAll()

        Exit Sub
errlabel:
        errorOut("frmDDLine:applyAll", False, True, 0, Nothing)
    End Sub

    Private Sub butLineColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butLineColor.Click
        ColorDialog1.Color = tmpLineColor
        If ColorDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            tmpLineColor = ColorDialog1.Color
            pnLineColor.BackColor = tmpLineColor
        End If
    End Sub
End Class
