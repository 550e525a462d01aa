Partial Class DDBarcode_Maxicode
Inherits DDLinkedSubComponent

    'Component overrides dispose to clean up the component list.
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
        Exit Sub
errorHandler:
        Debugger.errorOut("DDBarcode_Maxicode:Dispose", False, True, 0, Nothing)
    End Sub
    Friend WithEvents Barcode1 As MidaDex.Windows.Forms.Maxicode.Maxicode
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Barcode1 = New MidaDex.Windows.Forms.Maxicode.Maxicode
        '
        'Barcode1
        '
        Me.Barcode1.Resolution = MidaDex.Windows.Forms.Maxicode.Resolutions.Screen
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
        Me.Barcode1.CountryCode = ""
        Me.Barcode1.DataToEncode = "Testing Maxicode"
        Me.Barcode1.DoPaint = True
        Me.Barcode1.EncodingMode = MidaDex.Windows.Forms.Maxicode.EncodingModes.Mode2
        Me.Barcode1.ForeColor = System.Drawing.Color.Black
        Me.Barcode1.Location = New System.Drawing.Point(0, 0)
        Me.Barcode1.Name = "Barcode1"
        Me.Barcode1.NumberOfCodes = 1
        Me.Barcode1.PositionOfCode = 1
        Me.Barcode1.ResolutionCustomDPI = 203.0!
        Me.Barcode1.ResolutionPrinterToUse = ""
        Me.Barcode1.RotationAngle = MidaDex.Windows.Forms.Maxicode.RotationAngles.Zero_Degrees
        Me.Barcode1.ServiceClass = ""
        Me.Barcode1.Size = New System.Drawing.Size(96, 107)
        Me.Barcode1.TabIndex = 0
        Me.Barcode1.Visible = False
        Me.Barcode1.ZipCode = ""
        '
        'DDBarcode_Maxicode
        '
        Me.componentID = 1
        Me.Controls.Add(Me.Barcode1)
        Me.Name = "DDBarcode_Maxicode"
        Me.Size = New System.Drawing.Size(136, 120)
        Me.ToolTip1.SetToolTip(Me, "Barcode component")
        Me.ResumeLayout(False)

    End Sub

End Class
