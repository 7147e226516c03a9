''' <summary>
''' Property dialog of a rectangle or ellipse: its kind, border and fill, besides the place, size
''' and angle.
''' </summary>
Partial Public Class frmDDShape

    ''' <summary>
    ''' Colours picked in the dialog; they reach the shape only when Apply runs.
    ''' </summary>
    Private tmpBorderColor As Color
    Private tmpFillColor As Color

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
        errorOut("frmDDShape:New", False, True, 0, Nothing)
    End Sub

    Public Overrides Sub ReInitializePropertyPageValues(ByVal ParentPagesToo As Boolean)
        If ParentPagesToo Then MyBase.ReInitializePropertyPageValues(ParentPagesToo)

        With CType(myDDSubComponent, DDShape)
            cmboShapeType.SelectedIndex = CInt(.shapeType)
            nbBorderWidth.Text = .borderWidth.ToString
            tmpBorderColor = .borderColor
            tmpFillColor = .shapeColor
        End With
        ' A fill with no opacity draws nothing, which is how a new shape starts.
        ckNoFill.Checked = (tmpFillColor.A = 0)
        showColors()
        TabControl1.SelectedTab = tpShape
    End Sub

    Protected Overrides Sub applyAll()
        On Error GoTo errlabel

        With CType(myDDSubComponent, DDShape)
            .shapeType = CType(cmboShapeType.SelectedIndex, DDShapes)
            ' The box takes no negative numbers, and an emptied box reads 0: no border.
            .borderWidth = CSng(nbBorderWidth.Text)
            .borderColor = tmpBorderColor
            If ckNoFill.Checked Then
                .shapeColor = Color.Transparent
            Else
                .shapeColor = tmpFillColor
            End If
        End With
        MyBase.applyAll()

        Exit Sub
errlabel:
        errorOut("frmDDShape:applyAll", False, True, 0, Nothing)
    End Sub

    Private Sub showColors()
        pnBorderColor.BackColor = tmpBorderColor
        If ckNoFill.Checked Then
            pnFillColor.BackColor = Color.Transparent
        Else
            pnFillColor.BackColor = tmpFillColor
        End If
    End Sub

    Private Sub butBorderColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBorderColor.Click
        ColorDialog1.Color = tmpBorderColor
        If ColorDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then tmpBorderColor = ColorDialog1.Color
        showColors()
    End Sub

    ''' <summary>
    ''' Picking a fill colour turns the fill on.
    ''' </summary>
    Private Sub butFillColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butFillColor.Click
        ColorDialog1.Color = tmpFillColor
        If ColorDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            tmpFillColor = Color.FromArgb(255, ColorDialog1.Color)
            ckNoFill.Checked = False
        End If
        showColors()
    End Sub

    ''' <summary>
    ''' Turning the fill on with no colour picked yet fills white.
    ''' </summary>
    Private Sub ckNoFill_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckNoFill.CheckedChanged
        If Not ckNoFill.Checked And tmpFillColor.A = 0 Then tmpFillColor = Color.White
        showColors()
    End Sub
End Class
