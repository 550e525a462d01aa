<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDDBarCode_QRCode
    Inherits MidaDex.frmDDBarcodeControlBase

    Friend WithEvents lblEncodingMode As System.Windows.Forms.Label
    Friend WithEvents cmbEncodingMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblErrorCorrection As System.Windows.Forms.Label
    Friend WithEvents cmbErrorCorrection As System.Windows.Forms.ComboBox
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents nudVersion As System.Windows.Forms.NumericUpDown

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblEncodingMode = New System.Windows.Forms.Label
        Me.cmbEncodingMode = New System.Windows.Forms.ComboBox
        Me.lblErrorCorrection = New System.Windows.Forms.Label
        Me.cmbErrorCorrection = New System.Windows.Forms.ComboBox
        Me.lblVersion = New System.Windows.Forms.Label
        Me.nudVersion = New System.Windows.Forms.NumericUpDown
        Me.TabControl1.SuspendLayout()
        Me.tpBarcode.SuspendLayout()
        CType(Me.nudVersion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'tpBarcode
        Me.tpBarcode.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblEncodingMode, Me.cmbEncodingMode, Me.lblErrorCorrection, Me.cmbErrorCorrection})
        Me.tpBarcode.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblVersion, Me.nudVersion, Me.lblXDimension, Me.nbXDimension})
        Me.tpBarcode.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblXDimensionUnits, Me.lblLeftMargin, Me.nbLeftMargin, Me.lblLeftMarginUnits})
        Me.tpBarcode.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblTopMargin, Me.nbTopMargin, Me.lblTopMarginUnits, Me.ckApplyTilde})
        Me.tpBarcode.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblForeColor, Me.butForeColor, Me.lblBackColor, Me.butBackColor})
        Me.tpBarcode.Text = "QR Code"
        'lblEncodingMode
        Me.lblEncodingMode.AutoSize = True
        Me.lblEncodingMode.Location = New System.Drawing.Point(20, 24)
        Me.lblEncodingMode.Name = "lblEncodingMode"
        Me.lblEncodingMode.Text = "Encoding Mode"
        'cmbEncodingMode
        Me.cmbEncodingMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEncodingMode.Location = New System.Drawing.Point(185, 20)
        Me.cmbEncodingMode.Name = "cmbEncodingMode"
        Me.cmbEncodingMode.Size = New System.Drawing.Size(150, 21)
        Me.ToolTip1.SetToolTip(Me.cmbEncodingMode, "How the data is encoded")
        'lblErrorCorrection
        Me.lblErrorCorrection.AutoSize = True
        Me.lblErrorCorrection.Location = New System.Drawing.Point(20, 52)
        Me.lblErrorCorrection.Name = "lblErrorCorrection"
        Me.lblErrorCorrection.Text = "Error Correction"
        'cmbErrorCorrection
        Me.cmbErrorCorrection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbErrorCorrection.Location = New System.Drawing.Point(185, 48)
        Me.cmbErrorCorrection.Name = "cmbErrorCorrection"
        Me.cmbErrorCorrection.Size = New System.Drawing.Size(150, 21)
        Me.ToolTip1.SetToolTip(Me.cmbErrorCorrection, "How much of the symbol may be damaged and still read")
        'lblVersion
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Location = New System.Drawing.Point(20, 80)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Text = "Version (0 = automatic)"
        'nudVersion
        Me.nudVersion.Location = New System.Drawing.Point(185, 76)
        Me.nudVersion.Name = "nudVersion"
        Me.nudVersion.Size = New System.Drawing.Size(60, 20)
        Me.nudVersion.Maximum = New Decimal(New Integer() {40, 0, 0, 0})
        Me.ToolTip1.SetToolTip(Me.nudVersion, "The size of the symbol, 1 (21 x 21 modules) to 40 (177 x 177)")
        ' The number boxes of frmDDBarcodeControlBase take their height from the page's font once on it.
        Me.nbXDimension.Size = New System.Drawing.Size(80, 20)
        Me.nbLeftMargin.Size = New System.Drawing.Size(80, 20)
        Me.nbTopMargin.Size = New System.Drawing.Size(80, 20)
        'frmDDBarCode_QRCode
        Me.Name = "frmDDBarCode_QRCode"
        Me.Text = "QR Code Barcode Properties"
        Me.TabControl1.ResumeLayout(False)
        Me.tpBarcode.ResumeLayout(False)
        Me.tpBarcode.PerformLayout()
        CType(Me.nudVersion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
