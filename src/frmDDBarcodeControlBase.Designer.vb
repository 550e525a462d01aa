<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDDBarcodeControlBase
    Inherits MidaDex.frmDDLinkedSubComponent

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo ErrorHandler
        If disposing Then
            If components IsNot Nothing Then components.Dispose()
            If ColorDialog1 IsNot Nothing Then ColorDialog1.Dispose()
            If FontDialog1 IsNot Nothing Then FontDialog1.Dispose()
        End If
        MyBase.Dispose(disposing)
        Exit Sub
ErrorHandler:
        errorOut("frmDDBarcodeControlBase:Dispose", False, True, 0, Nothing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents tpBarcode As System.Windows.Forms.TabPage
    Friend WithEvents lblXDimension As System.Windows.Forms.Label
    Friend WithEvents nbXDimension As MidaDex.NumberBox
    Friend WithEvents lblXDimensionUnits As System.Windows.Forms.Label
    Friend WithEvents lblLeftMargin As System.Windows.Forms.Label
    Friend WithEvents nbLeftMargin As MidaDex.NumberBox
    Friend WithEvents lblLeftMarginUnits As System.Windows.Forms.Label
    Friend WithEvents lblTopMargin As System.Windows.Forms.Label
    Friend WithEvents nbTopMargin As MidaDex.NumberBox
    Friend WithEvents lblTopMarginUnits As System.Windows.Forms.Label
    Friend WithEvents ckApplyTilde As System.Windows.Forms.CheckBox
    Friend WithEvents lblForeColor As System.Windows.Forms.Label
    Friend WithEvents butForeColor As System.Windows.Forms.Button
    Friend WithEvents lblBackColor As System.Windows.Forms.Label
    Friend WithEvents butBackColor As System.Windows.Forms.Button
    Friend WithEvents tpCaptions As System.Windows.Forms.TabPage
    Friend WithEvents gbCaptionAbove As System.Windows.Forms.GroupBox
    Friend WithEvents lblCaptionAbove As System.Windows.Forms.Label
    Friend WithEvents txCaptionAbove As System.Windows.Forms.TextBox
    Friend WithEvents lblCaptionFontAbove As System.Windows.Forms.Label
    Friend WithEvents butCaptionFontAbove As System.Windows.Forms.Button
    Friend WithEvents lblCaptionColorAbove As System.Windows.Forms.Label
    Friend WithEvents butCaptionColorAbove As System.Windows.Forms.Button
    Friend WithEvents lblCaptionAlignmentAbove As System.Windows.Forms.Label
    Friend WithEvents cmbCaptionAlignmentAbove As System.Windows.Forms.ComboBox
    Friend WithEvents lblCaptionSpaceAbove As System.Windows.Forms.Label
    Friend WithEvents nbCaptionSpaceAbove As MidaDex.NumberBox
    Friend WithEvents lblCaptionSpaceAboveUnits As System.Windows.Forms.Label
    Friend WithEvents gbCaptionBelow As System.Windows.Forms.GroupBox
    Friend WithEvents lblCaptionBelow As System.Windows.Forms.Label
    Friend WithEvents txCaptionBelow As System.Windows.Forms.TextBox
    Friend WithEvents lblCaptionFontBelow As System.Windows.Forms.Label
    Friend WithEvents butCaptionFontBelow As System.Windows.Forms.Button
    Friend WithEvents lblCaptionColorBelow As System.Windows.Forms.Label
    Friend WithEvents butCaptionColorBelow As System.Windows.Forms.Button
    Friend WithEvents lblCaptionAlignmentBelow As System.Windows.Forms.Label
    Friend WithEvents cmbCaptionAlignmentBelow As System.Windows.Forms.ComboBox
    Friend WithEvents lblCaptionSpaceBelow As System.Windows.Forms.Label
    Friend WithEvents nbCaptionSpaceBelow As MidaDex.NumberBox
    Friend WithEvents lblCaptionSpaceBelowUnits As System.Windows.Forms.Label
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tpBarcode = New System.Windows.Forms.TabPage
        Me.lblXDimension = New System.Windows.Forms.Label
        Me.nbXDimension = New MidaDex.NumberBox
        Me.lblXDimensionUnits = New System.Windows.Forms.Label
        Me.lblLeftMargin = New System.Windows.Forms.Label
        Me.nbLeftMargin = New MidaDex.NumberBox
        Me.lblLeftMarginUnits = New System.Windows.Forms.Label
        Me.lblTopMargin = New System.Windows.Forms.Label
        Me.nbTopMargin = New MidaDex.NumberBox
        Me.lblTopMarginUnits = New System.Windows.Forms.Label
        Me.ckApplyTilde = New System.Windows.Forms.CheckBox
        Me.lblForeColor = New System.Windows.Forms.Label
        Me.butForeColor = New System.Windows.Forms.Button
        Me.lblBackColor = New System.Windows.Forms.Label
        Me.butBackColor = New System.Windows.Forms.Button
        Me.tpCaptions = New System.Windows.Forms.TabPage
        Me.gbCaptionAbove = New System.Windows.Forms.GroupBox
        Me.lblCaptionAbove = New System.Windows.Forms.Label
        Me.txCaptionAbove = New System.Windows.Forms.TextBox
        Me.lblCaptionFontAbove = New System.Windows.Forms.Label
        Me.butCaptionFontAbove = New System.Windows.Forms.Button
        Me.lblCaptionColorAbove = New System.Windows.Forms.Label
        Me.butCaptionColorAbove = New System.Windows.Forms.Button
        Me.lblCaptionAlignmentAbove = New System.Windows.Forms.Label
        Me.cmbCaptionAlignmentAbove = New System.Windows.Forms.ComboBox
        Me.lblCaptionSpaceAbove = New System.Windows.Forms.Label
        Me.nbCaptionSpaceAbove = New MidaDex.NumberBox
        Me.lblCaptionSpaceAboveUnits = New System.Windows.Forms.Label
        Me.gbCaptionBelow = New System.Windows.Forms.GroupBox
        Me.lblCaptionBelow = New System.Windows.Forms.Label
        Me.txCaptionBelow = New System.Windows.Forms.TextBox
        Me.lblCaptionFontBelow = New System.Windows.Forms.Label
        Me.butCaptionFontBelow = New System.Windows.Forms.Button
        Me.lblCaptionColorBelow = New System.Windows.Forms.Label
        Me.butCaptionColorBelow = New System.Windows.Forms.Button
        Me.lblCaptionAlignmentBelow = New System.Windows.Forms.Label
        Me.cmbCaptionAlignmentBelow = New System.Windows.Forms.ComboBox
        Me.lblCaptionSpaceBelow = New System.Windows.Forms.Label
        Me.nbCaptionSpaceBelow = New MidaDex.NumberBox
        Me.lblCaptionSpaceBelowUnits = New System.Windows.Forms.Label
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.FontDialog1 = New System.Windows.Forms.FontDialog
        Me.TabControl1.SuspendLayout()
        Me.tpBarcode.SuspendLayout()
        Me.tpCaptions.SuspendLayout()
        Me.gbCaptionAbove.SuspendLayout()
        Me.gbCaptionBelow.SuspendLayout()
        Me.SuspendLayout()
        'tpBarcode
        Me.TabControl1.TabPages.Insert(1, Me.tpBarcode)
        Me.tpBarcode.BackColor = System.Drawing.SystemColors.Control
        Me.tpBarcode.ForeColor = System.Drawing.Color.Black
        ' Each page puts these settings on tpBarcode after its own, moves them below its own and
        ' sizes the number boxes there: they take their height from the page's font.
        Me.tpBarcode.Location = New System.Drawing.Point(4, 22)
        Me.tpBarcode.Name = "tpBarcode"
        Me.tpBarcode.Size = New System.Drawing.Size(388, 348)
        'lblXDimension
        Me.lblXDimension.AutoSize = True
        Me.lblXDimension.Location = New System.Drawing.Point(20, 134)
        Me.lblXDimension.Name = "lblXDimension"
        Me.lblXDimension.Text = "X Dimension"
        Me.ToolTip1.SetToolTip(Me.lblXDimension, "The width of the narrowest module")
        'nbXDimension
        Me.nbXDimension.Location = New System.Drawing.Point(185, 130)
        Me.nbXDimension.Name = "nbXDimension"
        Me.nbXDimension.numberOfDecimalPlaces = 3
        Me.nbXDimension.positiveNumbersOnly = True
        Me.ToolTip1.SetToolTip(Me.nbXDimension, "The width of the narrowest module")
        'lblXDimensionUnits
        Me.lblXDimensionUnits.AutoSize = True
        Me.lblXDimensionUnits.Location = New System.Drawing.Point(271, 134)
        Me.lblXDimensionUnits.Name = "lblXDimensionUnits"
        'lblLeftMargin
        Me.lblLeftMargin.AutoSize = True
        Me.lblLeftMargin.Location = New System.Drawing.Point(20, 162)
        Me.lblLeftMargin.Name = "lblLeftMargin"
        Me.lblLeftMargin.Text = "Left Margin"
        Me.ToolTip1.SetToolTip(Me.lblLeftMargin, "Space left of the symbol")
        'nbLeftMargin
        Me.nbLeftMargin.Location = New System.Drawing.Point(185, 158)
        Me.nbLeftMargin.Name = "nbLeftMargin"
        Me.nbLeftMargin.numberOfDecimalPlaces = 3
        Me.nbLeftMargin.positiveNumbersOnly = True
        Me.ToolTip1.SetToolTip(Me.nbLeftMargin, "Space left of the symbol")
        'lblLeftMarginUnits
        Me.lblLeftMarginUnits.AutoSize = True
        Me.lblLeftMarginUnits.Location = New System.Drawing.Point(271, 162)
        Me.lblLeftMarginUnits.Name = "lblLeftMarginUnits"
        'lblTopMargin
        Me.lblTopMargin.AutoSize = True
        Me.lblTopMargin.Location = New System.Drawing.Point(20, 190)
        Me.lblTopMargin.Name = "lblTopMargin"
        Me.lblTopMargin.Text = "Top Margin"
        Me.ToolTip1.SetToolTip(Me.lblTopMargin, "Space above the symbol")
        'nbTopMargin
        Me.nbTopMargin.Location = New System.Drawing.Point(185, 186)
        Me.nbTopMargin.Name = "nbTopMargin"
        Me.nbTopMargin.numberOfDecimalPlaces = 3
        Me.nbTopMargin.positiveNumbersOnly = True
        Me.ToolTip1.SetToolTip(Me.nbTopMargin, "Space above the symbol")
        'lblTopMarginUnits
        Me.lblTopMarginUnits.AutoSize = True
        Me.lblTopMarginUnits.Location = New System.Drawing.Point(271, 190)
        Me.lblTopMarginUnits.Name = "lblTopMarginUnits"
        'ckApplyTilde
        Me.ckApplyTilde.AutoSize = True
        Me.ckApplyTilde.Location = New System.Drawing.Point(20, 214)
        Me.ckApplyTilde.Name = "ckApplyTilde"
        Me.ckApplyTilde.Text = "Process tilde (~) escapes in the data"
        Me.ToolTip1.SetToolTip(Me.ckApplyTilde, "~1 and the like stand for function characters")
        'lblForeColor
        Me.lblForeColor.AutoSize = True
        Me.lblForeColor.Location = New System.Drawing.Point(20, 246)
        Me.lblForeColor.Name = "lblForeColor"
        Me.lblForeColor.Text = "Bar Color"
        'butForeColor
        Me.butForeColor.Location = New System.Drawing.Point(185, 242)
        Me.butForeColor.Name = "butForeColor"
        Me.butForeColor.Size = New System.Drawing.Size(40, 22)
        Me.ToolTip1.SetToolTip(Me.butForeColor, "The color of the bars")
        'lblBackColor
        Me.lblBackColor.AutoSize = True
        Me.lblBackColor.Location = New System.Drawing.Point(245, 246)
        Me.lblBackColor.Name = "lblBackColor"
        Me.lblBackColor.Text = "Background"
        'butBackColor
        Me.butBackColor.Location = New System.Drawing.Point(325, 242)
        Me.butBackColor.Name = "butBackColor"
        Me.butBackColor.Size = New System.Drawing.Size(40, 22)
        Me.ToolTip1.SetToolTip(Me.butBackColor, "The color behind the bars")
        'tpCaptions
        Me.TabControl1.TabPages.Insert(2, Me.tpCaptions)
        Me.tpCaptions.BackColor = System.Drawing.SystemColors.Control
        Me.tpCaptions.ForeColor = System.Drawing.Color.Black
        Me.tpCaptions.Controls.AddRange(New System.Windows.Forms.Control() {Me.gbCaptionAbove, Me.gbCaptionBelow})
        Me.tpCaptions.Location = New System.Drawing.Point(4, 22)
        Me.tpCaptions.Name = "tpCaptions"
        Me.tpCaptions.Size = New System.Drawing.Size(388, 348)
        Me.tpCaptions.Text = "Captions"
        'gbCaptionAbove
        Me.gbCaptionAbove.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblCaptionAbove, Me.txCaptionAbove, Me.lblCaptionFontAbove, Me.butCaptionFontAbove})
        Me.gbCaptionAbove.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblCaptionColorAbove, Me.butCaptionColorAbove, Me.lblCaptionAlignmentAbove, Me.cmbCaptionAlignmentAbove})
        Me.gbCaptionAbove.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblCaptionSpaceAbove, Me.nbCaptionSpaceAbove, Me.lblCaptionSpaceAboveUnits})
        Me.gbCaptionAbove.Location = New System.Drawing.Point(10, 8)
        Me.gbCaptionAbove.Name = "gbCaptionAbove"
        Me.gbCaptionAbove.Size = New System.Drawing.Size(368, 160)
        Me.gbCaptionAbove.Text = "Caption Above"
        'lblCaptionAbove
        Me.lblCaptionAbove.AutoSize = True
        Me.lblCaptionAbove.Location = New System.Drawing.Point(10, 24)
        Me.lblCaptionAbove.Name = "lblCaptionAbove"
        Me.lblCaptionAbove.Text = "Text"
        'txCaptionAbove
        Me.txCaptionAbove.Location = New System.Drawing.Point(90, 20)
        Me.txCaptionAbove.Name = "txCaptionAbove"
        Me.txCaptionAbove.Size = New System.Drawing.Size(265, 20)
        Me.ToolTip1.SetToolTip(Me.txCaptionAbove, "Text printed above the symbol")
        'lblCaptionFontAbove
        Me.lblCaptionFontAbove.AutoSize = True
        Me.lblCaptionFontAbove.Location = New System.Drawing.Point(10, 56)
        Me.lblCaptionFontAbove.Name = "lblCaptionFontAbove"
        Me.lblCaptionFontAbove.Text = "Font"
        'butCaptionFontAbove
        Me.butCaptionFontAbove.Location = New System.Drawing.Point(90, 50)
        Me.butCaptionFontAbove.Name = "butCaptionFontAbove"
        Me.butCaptionFontAbove.Size = New System.Drawing.Size(180, 24)
        Me.ToolTip1.SetToolTip(Me.butCaptionFontAbove, "The font of the caption")
        'lblCaptionColorAbove
        Me.lblCaptionColorAbove.AutoSize = True
        Me.lblCaptionColorAbove.Location = New System.Drawing.Point(280, 56)
        Me.lblCaptionColorAbove.Name = "lblCaptionColorAbove"
        Me.lblCaptionColorAbove.Text = "Color"
        'butCaptionColorAbove
        Me.butCaptionColorAbove.Location = New System.Drawing.Point(315, 51)
        Me.butCaptionColorAbove.Name = "butCaptionColorAbove"
        Me.butCaptionColorAbove.Size = New System.Drawing.Size(40, 22)
        Me.ToolTip1.SetToolTip(Me.butCaptionColorAbove, "The color of the caption")
        'lblCaptionAlignmentAbove
        Me.lblCaptionAlignmentAbove.AutoSize = True
        Me.lblCaptionAlignmentAbove.Location = New System.Drawing.Point(10, 92)
        Me.lblCaptionAlignmentAbove.Name = "lblCaptionAlignmentAbove"
        Me.lblCaptionAlignmentAbove.Text = "Alignment"
        'cmbCaptionAlignmentAbove
        Me.cmbCaptionAlignmentAbove.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCaptionAlignmentAbove.Location = New System.Drawing.Point(90, 88)
        Me.cmbCaptionAlignmentAbove.Name = "cmbCaptionAlignmentAbove"
        Me.cmbCaptionAlignmentAbove.Size = New System.Drawing.Size(100, 21)
        Me.ToolTip1.SetToolTip(Me.cmbCaptionAlignmentAbove, "Left (near), centred or right (far)")
        'lblCaptionSpaceAbove
        Me.lblCaptionSpaceAbove.AutoSize = True
        Me.lblCaptionSpaceAbove.Location = New System.Drawing.Point(10, 126)
        Me.lblCaptionSpaceAbove.Name = "lblCaptionSpaceAbove"
        Me.lblCaptionSpaceAbove.Text = "Space"
        'nbCaptionSpaceAbove
        Me.nbCaptionSpaceAbove.Location = New System.Drawing.Point(90, 122)
        Me.nbCaptionSpaceAbove.Name = "nbCaptionSpaceAbove"
        Me.nbCaptionSpaceAbove.Size = New System.Drawing.Size(80, 20)
        Me.nbCaptionSpaceAbove.numberOfDecimalPlaces = 3
        Me.nbCaptionSpaceAbove.positiveNumbersOnly = True
        Me.ToolTip1.SetToolTip(Me.nbCaptionSpaceAbove, "Space between the caption and the symbol")
        'lblCaptionSpaceAboveUnits
        Me.lblCaptionSpaceAboveUnits.AutoSize = True
        Me.lblCaptionSpaceAboveUnits.Location = New System.Drawing.Point(176, 126)
        Me.lblCaptionSpaceAboveUnits.Name = "lblCaptionSpaceAboveUnits"
        'gbCaptionBelow
        Me.gbCaptionBelow.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblCaptionBelow, Me.txCaptionBelow, Me.lblCaptionFontBelow, Me.butCaptionFontBelow})
        Me.gbCaptionBelow.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblCaptionColorBelow, Me.butCaptionColorBelow, Me.lblCaptionAlignmentBelow, Me.cmbCaptionAlignmentBelow})
        Me.gbCaptionBelow.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblCaptionSpaceBelow, Me.nbCaptionSpaceBelow, Me.lblCaptionSpaceBelowUnits})
        Me.gbCaptionBelow.Location = New System.Drawing.Point(10, 176)
        Me.gbCaptionBelow.Name = "gbCaptionBelow"
        Me.gbCaptionBelow.Size = New System.Drawing.Size(368, 160)
        Me.gbCaptionBelow.Text = "Caption Below"
        'lblCaptionBelow
        Me.lblCaptionBelow.AutoSize = True
        Me.lblCaptionBelow.Location = New System.Drawing.Point(10, 24)
        Me.lblCaptionBelow.Name = "lblCaptionBelow"
        Me.lblCaptionBelow.Text = "Text"
        'txCaptionBelow
        Me.txCaptionBelow.Location = New System.Drawing.Point(90, 20)
        Me.txCaptionBelow.Name = "txCaptionBelow"
        Me.txCaptionBelow.Size = New System.Drawing.Size(265, 20)
        Me.ToolTip1.SetToolTip(Me.txCaptionBelow, "Text printed below the symbol")
        'lblCaptionFontBelow
        Me.lblCaptionFontBelow.AutoSize = True
        Me.lblCaptionFontBelow.Location = New System.Drawing.Point(10, 56)
        Me.lblCaptionFontBelow.Name = "lblCaptionFontBelow"
        Me.lblCaptionFontBelow.Text = "Font"
        'butCaptionFontBelow
        Me.butCaptionFontBelow.Location = New System.Drawing.Point(90, 50)
        Me.butCaptionFontBelow.Name = "butCaptionFontBelow"
        Me.butCaptionFontBelow.Size = New System.Drawing.Size(180, 24)
        Me.ToolTip1.SetToolTip(Me.butCaptionFontBelow, "The font of the caption")
        'lblCaptionColorBelow
        Me.lblCaptionColorBelow.AutoSize = True
        Me.lblCaptionColorBelow.Location = New System.Drawing.Point(280, 56)
        Me.lblCaptionColorBelow.Name = "lblCaptionColorBelow"
        Me.lblCaptionColorBelow.Text = "Color"
        'butCaptionColorBelow
        Me.butCaptionColorBelow.Location = New System.Drawing.Point(315, 51)
        Me.butCaptionColorBelow.Name = "butCaptionColorBelow"
        Me.butCaptionColorBelow.Size = New System.Drawing.Size(40, 22)
        Me.ToolTip1.SetToolTip(Me.butCaptionColorBelow, "The color of the caption")
        'lblCaptionAlignmentBelow
        Me.lblCaptionAlignmentBelow.AutoSize = True
        Me.lblCaptionAlignmentBelow.Location = New System.Drawing.Point(10, 92)
        Me.lblCaptionAlignmentBelow.Name = "lblCaptionAlignmentBelow"
        Me.lblCaptionAlignmentBelow.Text = "Alignment"
        'cmbCaptionAlignmentBelow
        Me.cmbCaptionAlignmentBelow.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCaptionAlignmentBelow.Location = New System.Drawing.Point(90, 88)
        Me.cmbCaptionAlignmentBelow.Name = "cmbCaptionAlignmentBelow"
        Me.cmbCaptionAlignmentBelow.Size = New System.Drawing.Size(100, 21)
        Me.ToolTip1.SetToolTip(Me.cmbCaptionAlignmentBelow, "Left (near), centred or right (far)")
        'lblCaptionSpaceBelow
        Me.lblCaptionSpaceBelow.AutoSize = True
        Me.lblCaptionSpaceBelow.Location = New System.Drawing.Point(10, 126)
        Me.lblCaptionSpaceBelow.Name = "lblCaptionSpaceBelow"
        Me.lblCaptionSpaceBelow.Text = "Space"
        'nbCaptionSpaceBelow
        Me.nbCaptionSpaceBelow.Location = New System.Drawing.Point(90, 122)
        Me.nbCaptionSpaceBelow.Name = "nbCaptionSpaceBelow"
        Me.nbCaptionSpaceBelow.Size = New System.Drawing.Size(80, 20)
        Me.nbCaptionSpaceBelow.numberOfDecimalPlaces = 3
        Me.nbCaptionSpaceBelow.positiveNumbersOnly = True
        Me.ToolTip1.SetToolTip(Me.nbCaptionSpaceBelow, "Space between the caption and the symbol")
        'lblCaptionSpaceBelowUnits
        Me.lblCaptionSpaceBelowUnits.AutoSize = True
        Me.lblCaptionSpaceBelowUnits.Location = New System.Drawing.Point(176, 126)
        Me.lblCaptionSpaceBelowUnits.Name = "lblCaptionSpaceBelowUnits"
        'frmDDBarcodeControlBase
        Me.nbWidth.Enabled = False
        Me.nbHeight.Enabled = False
        Me.ToolTip1.SetToolTip(Me.nbWidth, "The width follows the symbol")
        Me.ToolTip1.SetToolTip(Me.nbHeight, "The height follows the symbol")
        Me.TabControl1.Multiline = True
        Me.Name = "frmDDBarcodeControlBase"
        Me.TabControl1.ResumeLayout(False)
        Me.tpBarcode.ResumeLayout(False)
        Me.tpCaptions.ResumeLayout(False)
        Me.tpCaptions.PerformLayout()
        Me.gbCaptionAbove.ResumeLayout(False)
        Me.gbCaptionAbove.PerformLayout()
        Me.gbCaptionBelow.ResumeLayout(False)
        Me.gbCaptionBelow.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
