Partial Class DDBarcode_DataMatrix
    Inherits MidaDex.DDLinkedSubComponent

    'Component overrides dispose to clean up component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo ErrorHandler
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
        Exit Sub
ErrorHandler:
        Debugger.errorOut("DDBarcode_DataMatrix:Dispose", False, True, 0, Nothing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Barcode1 As MidaDex.Windows.Forms.DataMatrixBarcode.DataMatrixBarcode

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Barcode1 = New MidaDex.Windows.Forms.DataMatrixBarcode.DataMatrixBarcode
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
        Me.Barcode1.DataToEncode = "sample.example"
        Me.Barcode1.DoPaint = True
        Me.Barcode1.EncodingMode = MidaDex.Windows.Forms.DataMatrixBarcode.EncodingModes.Base256
        Me.Barcode1.FitControlToBarcode = True
        Me.Barcode1.ForeColor = System.Drawing.Color.Black
        Me.Barcode1.LeftMarginCM = 0.1!
        Me.Barcode1.Location = New System.Drawing.Point(0, 0)
        Me.Barcode1.Name = "Barcode1"
        Me.Barcode1.PreferredFormat = MidaDex.Windows.Forms.DataMatrixBarcode.PreferredFormats.Auto
        Me.Barcode1.Resolution = MidaDex.Windows.Forms.DataMatrixBarcode.Resolutions.Screen
        Me.Barcode1.ResolutionCustomDPI = 600.0!
        Me.Barcode1.ResolutionPrinterToUse = ""
        Me.Barcode1.RotationAngle = MidaDex.Windows.Forms.DataMatrixBarcode.RotationAngles.Zero_Degrees
        Me.Barcode1.Size = New System.Drawing.Size(50, 50)
        Me.Barcode1.TabIndex = 0
        Me.Barcode1.TopMarginCM = 0.1!
        Me.Barcode1.Visible = False
        Me.Barcode1.XDimensionCM = 0.06!
        Me.Barcode1.XDimensionMILS = 23.6221!
        '
        'DDBarcode_DataMatrix
        '
        Me.componentID = 1
        Me.Controls.Add(Me.Barcode1)
        Me.Name = "DDBarcode_DataMatrix"
        Me.Size = New System.Drawing.Size(136, 120)
        Me.ToolTip1.SetToolTip(Me, "Barcode component")
        Me.ResumeLayout(False)

    End Sub


End Class
