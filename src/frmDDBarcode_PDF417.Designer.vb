<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDDBarcode_PDF417
    Inherits MidaDex.frmDDBarcodeControlBase

    Friend WithEvents lblPDFMode As System.Windows.Forms.Label
    Friend WithEvents cmbPDFMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblPDFErrorCorrectionLevel As System.Windows.Forms.Label
    Friend WithEvents nudPDFErrorCorrectionLevel As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblPDFColumns As System.Windows.Forms.Label
    Friend WithEvents nudPDFColumns As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblPDFRows As System.Windows.Forms.Label
    Friend WithEvents nudPDFRows As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblXtoYRatio As System.Windows.Forms.Label
    Friend WithEvents nbXtoYRatio As MidaDex.NumberBox
    Friend WithEvents ckTruncated As System.Windows.Forms.CheckBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblPDFMode = New System.Windows.Forms.Label
        Me.cmbPDFMode = New System.Windows.Forms.ComboBox
        Me.lblPDFErrorCorrectionLevel = New System.Windows.Forms.Label
        Me.nudPDFErrorCorrectionLevel = New System.Windows.Forms.NumericUpDown
        Me.lblPDFColumns = New System.Windows.Forms.Label
        Me.nudPDFColumns = New System.Windows.Forms.NumericUpDown
        Me.lblPDFRows = New System.Windows.Forms.Label
        Me.nudPDFRows = New System.Windows.Forms.NumericUpDown
        Me.lblXtoYRatio = New System.Windows.Forms.Label
        Me.nbXtoYRatio = New MidaDex.NumberBox
        Me.ckTruncated = New System.Windows.Forms.CheckBox
        Me.TabControl1.SuspendLayout()
        Me.tpBarcode.SuspendLayout()
        CType(Me.nudPDFErrorCorrectionLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPDFColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPDFRows, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'tpBarcode
        Me.tpBarcode.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblPDFMode, Me.cmbPDFMode, Me.lblPDFErrorCorrectionLevel, Me.nudPDFErrorCorrectionLevel})
        Me.tpBarcode.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblPDFColumns, Me.nudPDFColumns, Me.lblPDFRows, Me.nudPDFRows})
        Me.tpBarcode.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblXtoYRatio, Me.nbXtoYRatio, Me.ckTruncated, Me.lblXDimension})
        Me.tpBarcode.Controls.AddRange(New System.Windows.Forms.Control() {Me.nbXDimension, Me.lblXDimensionUnits, Me.lblLeftMargin, Me.nbLeftMargin})
        Me.tpBarcode.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblLeftMarginUnits, Me.lblTopMargin, Me.nbTopMargin, Me.lblTopMarginUnits})
        Me.tpBarcode.Controls.AddRange(New System.Windows.Forms.Control() {Me.ckApplyTilde, Me.lblForeColor, Me.butForeColor, Me.lblBackColor})
        Me.tpBarcode.Controls.AddRange(New System.Windows.Forms.Control() {Me.butBackColor})
        Me.tpBarcode.Text = "PDF417"
        'lblPDFMode
        Me.lblPDFMode.AutoSize = True
        Me.lblPDFMode.Location = New System.Drawing.Point(20, 24)
        Me.lblPDFMode.Name = "lblPDFMode"
        Me.lblPDFMode.Text = "Compaction"
        'cmbPDFMode
        Me.cmbPDFMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPDFMode.Location = New System.Drawing.Point(185, 20)
        Me.cmbPDFMode.Name = "cmbPDFMode"
        Me.cmbPDFMode.Size = New System.Drawing.Size(150, 21)
        Me.ToolTip1.SetToolTip(Me.cmbPDFMode, "How the data is packed into codewords")
        'lblPDFErrorCorrectionLevel
        Me.lblPDFErrorCorrectionLevel.AutoSize = True
        Me.lblPDFErrorCorrectionLevel.Location = New System.Drawing.Point(20, 52)
        Me.lblPDFErrorCorrectionLevel.Name = "lblPDFErrorCorrectionLevel"
        Me.lblPDFErrorCorrectionLevel.Text = "Error Correction Level"
        'nudPDFErrorCorrectionLevel
        Me.nudPDFErrorCorrectionLevel.Location = New System.Drawing.Point(185, 48)
        Me.nudPDFErrorCorrectionLevel.Name = "nudPDFErrorCorrectionLevel"
        Me.nudPDFErrorCorrectionLevel.Size = New System.Drawing.Size(60, 20)
        Me.nudPDFErrorCorrectionLevel.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.ToolTip1.SetToolTip(Me.nudPDFErrorCorrectionLevel, "0 (lowest) to 8 (highest)")
        'lblPDFColumns
        Me.lblPDFColumns.AutoSize = True
        Me.lblPDFColumns.Location = New System.Drawing.Point(20, 80)
        Me.lblPDFColumns.Name = "lblPDFColumns"
        Me.lblPDFColumns.Text = "Columns (0 = automatic)"
        'nudPDFColumns
        Me.nudPDFColumns.Location = New System.Drawing.Point(185, 76)
        Me.nudPDFColumns.Name = "nudPDFColumns"
        Me.nudPDFColumns.Size = New System.Drawing.Size(60, 20)
        Me.nudPDFColumns.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.ToolTip1.SetToolTip(Me.nudPDFColumns, "Number of data columns")
        'lblPDFRows
        Me.lblPDFRows.AutoSize = True
        Me.lblPDFRows.Location = New System.Drawing.Point(20, 108)
        Me.lblPDFRows.Name = "lblPDFRows"
        Me.lblPDFRows.Text = "Rows (0 = automatic)"
        'nudPDFRows
        Me.nudPDFRows.Location = New System.Drawing.Point(185, 104)
        Me.nudPDFRows.Name = "nudPDFRows"
        Me.nudPDFRows.Size = New System.Drawing.Size(60, 20)
        Me.nudPDFRows.Maximum = New Decimal(New Integer() {90, 0, 0, 0})
        Me.ToolTip1.SetToolTip(Me.nudPDFRows, "Number of rows")
        'lblXtoYRatio
        Me.lblXtoYRatio.AutoSize = True
        Me.lblXtoYRatio.Location = New System.Drawing.Point(20, 136)
        Me.lblXtoYRatio.Name = "lblXtoYRatio"
        Me.lblXtoYRatio.Text = "Row Height (in X)"
        'nbXtoYRatio
        Me.nbXtoYRatio.Location = New System.Drawing.Point(185, 132)
        Me.nbXtoYRatio.Name = "nbXtoYRatio"
        Me.nbXtoYRatio.Size = New System.Drawing.Size(80, 20)
        Me.nbXtoYRatio.numberOfDecimalPlaces = 2
        Me.nbXtoYRatio.positiveNumbersOnly = True
        Me.ToolTip1.SetToolTip(Me.nbXtoYRatio, "The height of a row as a multiple of the X dimension")
        'ckTruncated
        Me.ckTruncated.AutoSize = True
        Me.ckTruncated.Location = New System.Drawing.Point(20, 160)
        Me.ckTruncated.Name = "ckTruncated"
        Me.ckTruncated.Text = "Truncated PDF417"
        Me.ToolTip1.SetToolTip(Me.ckTruncated, "Leaves out the right row indicators and stop pattern")
        ' The settings of frmDDBarcodeControlBase, below this page's own.
        Me.lblXDimension.Location = New System.Drawing.Point(20, 190)
        Me.nbXDimension.Location = New System.Drawing.Point(185, 186)
        Me.lblXDimensionUnits.Location = New System.Drawing.Point(271, 190)
        Me.lblLeftMargin.Location = New System.Drawing.Point(20, 218)
        Me.nbLeftMargin.Location = New System.Drawing.Point(185, 214)
        Me.lblLeftMarginUnits.Location = New System.Drawing.Point(271, 218)
        Me.lblTopMargin.Location = New System.Drawing.Point(20, 246)
        Me.nbTopMargin.Location = New System.Drawing.Point(185, 242)
        Me.lblTopMarginUnits.Location = New System.Drawing.Point(271, 246)
        Me.ckApplyTilde.Location = New System.Drawing.Point(20, 270)
        Me.lblForeColor.Location = New System.Drawing.Point(20, 302)
        Me.butForeColor.Location = New System.Drawing.Point(185, 298)
        Me.lblBackColor.Location = New System.Drawing.Point(245, 302)
        Me.butBackColor.Location = New System.Drawing.Point(325, 298)
        Me.nbXDimension.Size = New System.Drawing.Size(80, 20)
        Me.nbLeftMargin.Size = New System.Drawing.Size(80, 20)
        Me.nbTopMargin.Size = New System.Drawing.Size(80, 20)
        'frmDDBarcode_PDF417
        Me.Name = "frmDDBarcode_PDF417"
        Me.Text = "PDF417 Barcode Properties"
        Me.TabControl1.ResumeLayout(False)
        Me.tpBarcode.ResumeLayout(False)
        Me.tpBarcode.PerformLayout()
        CType(Me.nudPDFErrorCorrectionLevel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudPDFColumns, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudPDFRows, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
