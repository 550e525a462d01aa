Partial Class DDBarcode_PDF417
    Inherits DDLinkedSubComponent

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo errorHandler
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            If Not propertyWindow_DDSubComponent Is Nothing Then
                propertyWindow_DDSubComponent.Dispose()
                propertyWindow_DDSubComponent = Nothing
            End If
        End If
        MyBase.Dispose(disposing)
L0:
        Exit Sub
errorHandler:
        Debugger.errorOut("DDBarcode_PDF417:Dispose", False, True, 0, Nothing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Barcode1 As MidaDex.Windows.Forms.PDF417Barcode.PDF417Barcode

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Barcode1 = New MidaDex.Windows.Forms.PDF417Barcode.PDF417Barcode
        Me.SuspendLayout()
        '
        'Barcode1
        '
        Barcode1.ApplyTilde = True
        Barcode1.BackColor = System.Drawing.Color.White
        Barcode1.CaptionAbove = ""
        Barcode1.CaptionBelow = ""
        Barcode1.CaptionBottomAlignment = System.Drawing.StringAlignment.Center
        Barcode1.CaptionBottomColor = System.Drawing.Color.Black
        Barcode1.CaptionBottomSpace = 0.1!
        Barcode1.CaptionFontAbove = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Barcode1.CaptionFontBelow = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Barcode1.CaptionTopAlignment = System.Drawing.StringAlignment.Center
        Barcode1.CaptionTopColor = System.Drawing.Color.Black
        Barcode1.CaptionTopSpace = 0.1!
        Barcode1.DataToEncode = "vendor.example PDF417 Control"
        Barcode1.DoPaint = True
        Barcode1.FitControlToBarcode = True
        Barcode1.ForeColor = System.Drawing.Color.Black
        Barcode1.LeftMarginCM = 0.2!
        Barcode1.Location = New System.Drawing.Point(0, 0)
        Barcode1.Name = "Barcode1"
        Barcode1.PDFColumns = 0
        Barcode1.PDFErrorCorrectionLevel = 0
        Barcode1.PDFMode = MidaDex.Windows.Forms.PDF417Barcode.PDF417Modes.Binary
        Barcode1.PDFRows = 0
        Barcode1.Resolution = MidaDex.Windows.Forms.PDF417Barcode.Resolutions.Screen
        Barcode1.ResolutionCustomDPI = 600.0!
        Barcode1.ResolutionPrinterToUse = ""
        Barcode1.RotationAngle = MidaDex.Windows.Forms.PDF417Barcode.RotationAngles.Zero_Degrees
        Barcode1.Size = New System.Drawing.Size(134, 50)
        Barcode1.TabIndex = 0
        Barcode1.TopMarginCM = 0.2!
        Barcode1.Truncated = False
        Barcode1.Visible = False
        Barcode1.XDimensionCM = 0.03!
        Barcode1.XDimensionMILS = 11.811!
        Barcode1.XtoYRatio = 3
        '
        'DDBarcode_PDF417
        '
        componentID = 3
        Me.Controls.Add(Barcode1)
        Me.Name = "DDBarcode_PDF417"
        Me.Size = New System.Drawing.Size(136, 64)
        Me.ToolTip1.SetToolTip(Me, "Barcode component")
        Me.ResumeLayout(False)

    End Sub

End Class
