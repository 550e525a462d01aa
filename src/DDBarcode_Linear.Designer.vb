Partial Class DDBarcode_Linear
    Inherits DDLinkedSubComponent

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo errorout

        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If

            If Not (Barcode1 Is Nothing) Then
                Barcode1.Dispose()
            End If

            If Not (propertyWindow_DDSubComponent Is Nothing) Then
                propertyWindow_DDSubComponent.Dispose()
                propertyWindow_DDSubComponent = Nothing
            End If

        End If
        MyBase.Dispose(disposing)
        Barcode1 = Nothing
        Exit Sub
errorout:
        errorOut("DDBarcode_Linear:Dispose", False, True, 0, Nothing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Protected WithEvents Barcode1 As MidaDex.Windows.Forms.LinearBarCode.Barcode

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Barcode1 = New MidaDex.Windows.Forms.LinearBarCode.Barcode()
        Me.SuspendLayout()
        '
        'Barcode1
        '
        Me.Barcode1.Resolution = MidaDex.Windows.Forms.LinearBarCode.Resolutions.Screen
        Me.Barcode1.ApplyTilde = False
        Me.Barcode1.BackColor = System.Drawing.Color.White
        Me.Barcode1.BarHeightCM = 1.0!
        Me.Barcode1.CaptionAbove = ""
        Me.Barcode1.CaptionBelow = ""
        Me.Barcode1.CaptionBottomAlignment = System.Drawing.StringAlignment.Center
        Me.Barcode1.CaptionBottomColor = System.Drawing.Color.Black
        Me.Barcode1.CaptionBottomSpace = 0.3!
        Me.Barcode1.CaptionFontAbove = New System.Drawing.Font("Times New Roman", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.Barcode1.CaptionFontBelow = New System.Drawing.Font("Times New Roman", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.Barcode1.CaptionTopAlignment = System.Drawing.StringAlignment.Center
        Me.Barcode1.CaptionTopColor = System.Drawing.Color.Black
        Me.Barcode1.CaptionTopSpace = 0.3!
        Me.Barcode1.CheckCharacter = True
        Me.Barcode1.CheckCharacterInText = True
        Me.Barcode1.CODABARStartChar = "A"
        Me.Barcode1.CODABARStopChar = "B"
        Me.Barcode1.Code128Set = MidaDex.Windows.Forms.LinearBarCode.Code128CharacterSets.Auto
        Me.Barcode1.DataToEncode = "123456789012"
        Me.Barcode1.DoPaint = False
        Me.Barcode1.FitControlToBarcode = True
        Me.Barcode1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Barcode1.ForeColor = System.Drawing.Color.Black
        Me.Barcode1.LeftMarginCM = 0.2!
        Me.Barcode1.Location = New System.Drawing.Point(0, 0)
        Me.Barcode1.Name = "Barcode1"
        Me.Barcode1.NarrowToWideRatio = 3.0!
        Me.Barcode1.PostnetHeightShort = 0.127!
        Me.Barcode1.PostnetHeightTall = 0.3226!
        Me.Barcode1.PostnetSpacing = 0.066!
        Me.Barcode1.ResolutionCustomDPI = 360.0!
        Me.Barcode1.ResolutionPrinterToUse = "Default"
        Me.Barcode1.RotationAngle = MidaDex.Windows.Forms.LinearBarCode.RotationAngles.Zero_Degrees
        Me.Barcode1.ShowText = True
        Me.Barcode1.ShowTextLocation = MidaDex.Windows.Forms.LinearBarCode.HRTextPositions.Bottom
        Me.Barcode1.Size = New System.Drawing.Size(116, 67)
        Me.Barcode1.SuppSeparationCM = 0.5!
        Me.Barcode1.SymbologyID = MidaDex.Windows.Forms.LinearBarCode.Symbologies.Code39
        Me.Barcode1.TabIndex = 0
        Me.Barcode1.TextFontColor = System.Drawing.Color.Black
        Me.Barcode1.TextMarginCM = 0.05!
        Me.Barcode1.TopMarginCM = 0.2!
        Me.Barcode1.UPCESystem = "1"
        Me.Barcode1.Visible = False
        Me.Barcode1.XDimensionCM = 0.0305!
        Me.Barcode1.XDimensionMILS = 12.0!
        '
        'componentID
        '
        componentID = 1
        '
        'DDBarcode_Linear
        '
        Me.Name = "DDBarcode_Linear"
        Me.Size = New System.Drawing.Size(112, 64)
        Me.ToolTip1.SetToolTip(Me, "Barcode component")
        Me.ResumeLayout(False)

    End Sub

End Class
