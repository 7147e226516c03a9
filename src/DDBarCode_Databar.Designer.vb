Partial Class DDBarCode_Databar
    Inherits DDLinkedSubComponent

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo err_
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
            If Not propertyWindow_DDSubComponent Is Nothing Then
                propertyWindow_DDSubComponent.Dispose()
                propertyWindow_DDSubComponent = Nothing
            End If
        End If
        MyBase.Dispose(disposing)
        Exit Sub
err_:
        errorOut("DDBarCode_Databar:Dispose", False, True, 0, Nothing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Barcode1 As MidaDex.Windows.Forms.Databar_Barcode.Databar
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Barcode1 = New MidaDex.Windows.Forms.Databar_Barcode.Databar
        Me.SuspendLayout()
        '
        'Barcode1
        '
        Me.Barcode1.Resolution = Windows.Forms.Databar_Barcode.Databar.Resolutions.Screen
        Me.Barcode1.ApplyTilde = False
        Me.Barcode1.BackColor = System.Drawing.Color.White
        Me.Barcode1.BarHeightCM = 1.0!
        Me.Barcode1.CaptionAbove = ""
        Me.Barcode1.CaptionBelow = ""
        Me.Barcode1.CaptionBottomAlignment = System.Drawing.StringAlignment.Center
        Me.Barcode1.CaptionBottomColor = System.Drawing.Color.Black
        Me.Barcode1.CaptionBottomSpace = 0.1!
        Me.Barcode1.CaptionFontAbove = New Drawing.Font("Arial", 9.0!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Pixel)
        Me.Barcode1.CaptionFontBelow = New Drawing.Font("Arial", 9.0!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Pixel)
        Me.Barcode1.CaptionTopAlignment = System.Drawing.StringAlignment.Center
        Me.Barcode1.CaptionTopColor = System.Drawing.Color.Black
        Me.Barcode1.CaptionTopSpace = 0.1!
        Me.Barcode1.Code128Set = MidaDex.Windows.Forms.Databar_Barcode.Databar.Code128CharacterSets.Auto
        Me.Barcode1.CompositeData = ""
        Me.Barcode1.DataToEncode = "2401234567890"
        Me.Barcode1.DataBarSuggestedHeight = False
        Me.Barcode1.DoPaint = True
        Me.Barcode1.FitControlToBarcode = True
        Me.Barcode1.ForeColor = System.Drawing.Color.Black
        Me.Barcode1.IncludeAIinHRText = True
        Me.Barcode1.IncludeLinkageFlaginHRText = False
        Me.Barcode1.IsComposite = False
        Me.Barcode1.LeftMarginCM = 0.2!
        Me.Barcode1.Location = New System.Drawing.Point(0, 0)
        Me.Barcode1.Name = "Barcode1"
        Me.Barcode1.PDFColumns = 3
        Me.Barcode1.PDFErrorCorrectionLevel = MidaDex.Windows.Forms.Databar_Barcode.PDF417.ErrorCorrectionLevels.Zero
        Me.Barcode1.PDFMode = MidaDex.Windows.Forms.Databar_Barcode.MicroPDF417.MicroPDF417_CompactionModes.Text
        Me.Barcode1.PDFRows = 0
        Me.Barcode1.ResolutionCustomDPI = 96.0!
        Me.Barcode1.RotationAngle = MidaDex.Windows.Forms.Databar_Barcode.Databar.RotationAngles.Zero_Degrees
        Me.Barcode1.ShowText = True
        Me.Barcode1.ShowTextLocation = MidaDex.Windows.Forms.Databar_Barcode.Databar.HRTextPositions.Bottom
        Me.Barcode1.Size = New System.Drawing.Size(138, 66)
        Me.Barcode1.SuppSeparationCM = 0.5!
        Me.Barcode1.SymbologyID = MidaDex.Windows.Forms.Databar_Barcode.Databar.Symbologies.Code128
        Me.Barcode1.TabIndex = 0
        Me.Barcode1.TextFontColor = System.Drawing.Color.Black
        Me.Barcode1.TextMarginCM = 0.1!
        Me.Barcode1.TopMarginCM = 0.2!
        Me.Barcode1.TruncatePDF417 = False
        Me.Barcode1.UPCESystem = "1"
        Me.Barcode1.Visible = False
        Me.Barcode1.XDimensionCM = 0.03!
        Me.Barcode1.XDimensionMILS = 11.811!
        Me.Barcode1.XtoYRatio = 2
        Me.componentID = 3
        '
        'DDBarCode_Databar
        '
        Me.Controls.Add(Me.Barcode1)
        Me.Name = "DDBarCode_Databar"
        Me.Size = New System.Drawing.Size(152, 72)
        Me.ToolTip1.SetToolTip(Me, "Barcode component")
        Me.ResumeLayout(False)

    End Sub
End Class
