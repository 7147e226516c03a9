Imports System.ComponentModel

Partial Class DDBarcode_PDF417
    Inherits DDLinkedSubComponent

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo errorHandler
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            If Not (propertyWindow_DDSubComponent Is Nothing) Then
                propertyWindow_DDSubComponent.Dispose()
                propertyWindow_DDSubComponent = Nothing
            End If
        End If
        MyBase.Dispose(disposing)
        Exit Sub
errorHandler:
        errorOut("DDBarcode_PDF417:Dispose")
    End Sub

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the component designer
    ' It can be modified using the component designer.  
    ' Do not modify it using the code editor.
    Friend WithEvents Barcode1 As MidaDex.Windows.Forms.PDF417Barcode.PDF417Barcode
    <DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Barcode1 = New MidaDex.Windows.Forms.PDF417Barcode.PDF417Barcode
        Me.SuspendLayout()
        '
        'Barcode1
        '
        Me.Barcode1.ApplyTilde = True
        Me.Barcode1.BackColor = System.Drawing.Color.White
        Me.Barcode1.CaptionAbove = ""
        Me.Barcode1.CaptionBelow = ""
        Me.Barcode1.CaptionBottomAlignment = System.Drawing.StringAlignment.Center
        Me.Barcode1.CaptionBottomColor = System.Drawing.Color.Black
        Me.Barcode1.CaptionBottomSpace = 0.1!
        Me.Barcode1.CaptionFontAbove = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.Barcode1.CaptionFontBelow = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.Barcode1.CaptionTopAlignment = System.Drawing.StringAlignment.Center
        Me.Barcode1.CaptionTopColor = System.Drawing.Color.Black
        Me.Barcode1.CaptionTopSpace = 0.1!
        Me.Barcode1.DataToEncode = "MidaDex.com PDF417 Control"
        Me.Barcode1.DoPaint = True
        Me.Barcode1.FitControlToBarcode = True
        Me.Barcode1.ForeColor = System.Drawing.Color.Black
        Me.Barcode1.LeftMarginCM = 0.2!
        Me.Barcode1.Location = New System.Drawing.Point(0, 0)
        Me.Barcode1.Name = "Barcode1"
        Me.Barcode1.PDFColumns = 0
        Me.Barcode1.PDFErrorCorrectionLevel = 0
        Me.Barcode1.PDFMode = MidaDex.Windows.Forms.PDF417Barcode.PDF417Modes.Binary
        Me.Barcode1.PDFRows = 0
        Me.Barcode1.Resolution = MidaDex.Windows.Forms.PDF417Barcode.Resolutions.Screen
        Me.Barcode1.ResolutionCustomDPI = 600.0!
        Me.Barcode1.ResolutionPrinterToUse = ""
        Me.Barcode1.RotationAngle = MidaDex.Windows.Forms.PDF417Barcode.RotationAngles.Zero_Degrees
        Me.Barcode1.Size = New System.Drawing.Size(134, 50)
        Me.Barcode1.TabIndex = 0
        Me.Barcode1.TopMarginCM = 0.2!
        Me.Barcode1.Truncated = False
        Me.Barcode1.Visible = False
        Me.Barcode1.XDimensionCM = 0.03!
        Me.Barcode1.XDimensionMILS = 11.811!
        Me.Barcode1.XtoYRatio = 3
        '
        'DDBarcode_PDF417
        '
        Me.componentID = 3
        Me.Controls.Add(Me.Barcode1)
        Me.Name = "DDBarcode_PDF417"
        Me.Size = New System.Drawing.Size(136, 64)
        Me.ToolTip1.SetToolTip(Me, "Barcode component")
        Me.ResumeLayout(False)

    End Sub

End Class
