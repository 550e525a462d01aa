<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDDBarCode_Aztec
    Inherits MidaDex.frmDDBarcodeControlBase

    Friend WithEvents lblErrorCorrectionLevel As System.Windows.Forms.Label
    Friend WithEvents nudErrorCorrectionLevel As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblNumberOfSymbols As System.Windows.Forms.Label
    Friend WithEvents nudNumberOfSymbols As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblMessageAppend As System.Windows.Forms.Label
    Friend WithEvents txMessageAppend As System.Windows.Forms.TextBox
    Friend WithEvents ckReaderInitialization As System.Windows.Forms.CheckBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblErrorCorrectionLevel = New System.Windows.Forms.Label
        Me.nudErrorCorrectionLevel = New System.Windows.Forms.NumericUpDown
        Me.lblNumberOfSymbols = New System.Windows.Forms.Label
        Me.nudNumberOfSymbols = New System.Windows.Forms.NumericUpDown
        Me.lblMessageAppend = New System.Windows.Forms.Label
        Me.txMessageAppend = New System.Windows.Forms.TextBox
        Me.ckReaderInitialization = New System.Windows.Forms.CheckBox
        Me.TabControl1.SuspendLayout()
        Me.tpBarcode.SuspendLayout()
        CType(Me.nudErrorCorrectionLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudNumberOfSymbols, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'tpBarcode
        Me.tpBarcode.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblErrorCorrectionLevel, Me.nudErrorCorrectionLevel, Me.lblNumberOfSymbols, Me.nudNumberOfSymbols})
        Me.tpBarcode.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblMessageAppend, Me.txMessageAppend, Me.ckReaderInitialization, Me.lblXDimension})
        Me.tpBarcode.Controls.AddRange(New System.Windows.Forms.Control() {Me.nbXDimension, Me.lblXDimensionUnits, Me.lblLeftMargin, Me.nbLeftMargin})
        Me.tpBarcode.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblLeftMarginUnits, Me.lblTopMargin, Me.nbTopMargin, Me.lblTopMarginUnits})
        Me.tpBarcode.Controls.AddRange(New System.Windows.Forms.Control() {Me.ckApplyTilde, Me.lblForeColor, Me.butForeColor, Me.lblBackColor})
        Me.tpBarcode.Controls.AddRange(New System.Windows.Forms.Control() {Me.butBackColor})
        Me.tpBarcode.Text = "Aztec"
        'lblErrorCorrectionLevel
        Me.lblErrorCorrectionLevel.AutoSize = True
        Me.lblErrorCorrectionLevel.Location = New System.Drawing.Point(20, 24)
        Me.lblErrorCorrectionLevel.Name = "lblErrorCorrectionLevel"
        Me.lblErrorCorrectionLevel.Text = "Error Correction (%)"
        'nudErrorCorrectionLevel
        Me.nudErrorCorrectionLevel.Location = New System.Drawing.Point(185, 20)
        Me.nudErrorCorrectionLevel.Name = "nudErrorCorrectionLevel"
        Me.nudErrorCorrectionLevel.Size = New System.Drawing.Size(60, 20)
        Me.nudErrorCorrectionLevel.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.ToolTip1.SetToolTip(Me.nudErrorCorrectionLevel, "The share of the symbol given to error correction")
        'lblNumberOfSymbols
        Me.lblNumberOfSymbols.AutoSize = True
        Me.lblNumberOfSymbols.Location = New System.Drawing.Point(20, 52)
        Me.lblNumberOfSymbols.Name = "lblNumberOfSymbols"
        Me.lblNumberOfSymbols.Text = "Number of Symbols"
        'nudNumberOfSymbols
        Me.nudNumberOfSymbols.Location = New System.Drawing.Point(185, 48)
        Me.nudNumberOfSymbols.Name = "nudNumberOfSymbols"
        Me.nudNumberOfSymbols.Size = New System.Drawing.Size(60, 20)
        Me.nudNumberOfSymbols.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudNumberOfSymbols.Maximum = New Decimal(New Integer() {26, 0, 0, 0})
        Me.ToolTip1.SetToolTip(Me.nudNumberOfSymbols, "The number of symbols the message is split across (structured append)")
        'lblMessageAppend
        Me.lblMessageAppend.AutoSize = True
        Me.lblMessageAppend.Location = New System.Drawing.Point(20, 80)
        Me.lblMessageAppend.Name = "lblMessageAppend"
        Me.lblMessageAppend.Text = "Message ID"
        'txMessageAppend
        Me.txMessageAppend.Location = New System.Drawing.Point(185, 76)
        Me.txMessageAppend.Name = "txMessageAppend"
        Me.txMessageAppend.Size = New System.Drawing.Size(200, 20)
        Me.ToolTip1.SetToolTip(Me.txMessageAppend, "The message ID shared by the appended symbols")
        'ckReaderInitialization
        Me.ckReaderInitialization.AutoSize = True
        Me.ckReaderInitialization.Location = New System.Drawing.Point(20, 104)
        Me.ckReaderInitialization.Name = "ckReaderInitialization"
        Me.ckReaderInitialization.Text = "Reader initialization symbol"
        Me.ToolTip1.SetToolTip(Me.ckReaderInitialization, "Marks the symbol as a reader programming symbol")
        ' The number boxes of frmDDBarcodeControlBase take their height from the page's font once on it.
        Me.nbXDimension.Size = New System.Drawing.Size(80, 20)
        Me.nbLeftMargin.Size = New System.Drawing.Size(80, 20)
        Me.nbTopMargin.Size = New System.Drawing.Size(80, 20)
        'frmDDBarCode_Aztec
        Me.Name = "frmDDBarCode_Aztec"
        Me.Text = "Aztec Barcode Properties"
        Me.TabControl1.ResumeLayout(False)
        Me.tpBarcode.ResumeLayout(False)
        Me.tpBarcode.PerformLayout()
        CType(Me.nudErrorCorrectionLevel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudNumberOfSymbols, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
