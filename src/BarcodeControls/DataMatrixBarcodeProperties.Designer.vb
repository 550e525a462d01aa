Namespace Windows.Forms.DataMatrixBarcode.PropertyPage

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class frmBarcodeProperties
        Inherits System.Windows.Forms.Form

        'Form overrides dispose to clean up the component list.
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        'Required by the Windows Form Designer
        Private components As System.ComponentModel.IContainer

        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.
        'Do not modify it using the code editor.
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.TabControl1 = New System.Windows.Forms.TabControl()
            Me.tpBarcodeSize = New System.Windows.Forms.TabPage()
            Me.tpDataMatrix = New System.Windows.Forms.TabPage()
            Me.tpBarcodeColors = New System.Windows.Forms.TabPage()
            Me.lblXDimension = New System.Windows.Forms.Label()
            Me.nudXDimension = New System.Windows.Forms.NumericUpDown()
            Me.lblLeftMargin = New System.Windows.Forms.Label()
            Me.nudLeftMargin = New System.Windows.Forms.NumericUpDown()
            Me.lblTopMargin = New System.Windows.Forms.Label()
            Me.nudTopMargin = New System.Windows.Forms.NumericUpDown()
            Me.lblEncodingMode = New System.Windows.Forms.Label()
            Me.cmbEncodingMode = New System.Windows.Forms.ComboBox()
            Me.lblPreferredFormat = New System.Windows.Forms.Label()
            Me.cmbPreferredFormat = New System.Windows.Forms.ComboBox()
            Me.chkApplyTilde = New System.Windows.Forms.CheckBox()
            Me.lblCaptionAbove = New System.Windows.Forms.Label()
            Me.txtCaptionAbove = New System.Windows.Forms.TextBox()
            Me.lblCaptionTopAlignment = New System.Windows.Forms.Label()
            Me.cmbCaptionTopAlignment = New System.Windows.Forms.ComboBox()
            Me.lblCaptionBelow = New System.Windows.Forms.Label()
            Me.txtCaptionBelow = New System.Windows.Forms.TextBox()
            Me.lblCaptionBottomAlignment = New System.Windows.Forms.Label()
            Me.cmbCaptionBottomAlignment = New System.Windows.Forms.ComboBox()
            Me.lblForeColor = New System.Windows.Forms.Label()
            Me.butForeColor = New System.Windows.Forms.Button()
            Me.lblBackColor = New System.Windows.Forms.Label()
            Me.butBackColor = New System.Windows.Forms.Button()
            Me.lblCaptionTopColor = New System.Windows.Forms.Label()
            Me.butCaptionTopColor = New System.Windows.Forms.Button()
            Me.lblCaptionBottomColor = New System.Windows.Forms.Label()
            Me.butCaptionBottomColor = New System.Windows.Forms.Button()
            Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
            Me.TabControl1.SuspendLayout()
            Me.tpBarcodeSize.SuspendLayout()
            Me.tpDataMatrix.SuspendLayout()
            Me.tpBarcodeColors.SuspendLayout()
            CType(Me.nudXDimension, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.nudLeftMargin, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.nudTopMargin, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'TabControl1
            '
            Me.TabControl1.Controls.Add(Me.tpBarcodeSize)
            Me.TabControl1.Controls.Add(Me.tpDataMatrix)
            Me.TabControl1.Controls.Add(Me.tpBarcodeColors)
            Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
            Me.TabControl1.Location = New System.Drawing.Point(0, 0)
            Me.TabControl1.Name = "TabControl1"
            Me.TabControl1.SelectedIndex = 0
            Me.TabControl1.Size = New System.Drawing.Size(404, 361)
            Me.TabControl1.TabIndex = 0
            '
            'tpBarcodeSize
            '
            Me.tpBarcodeSize.Controls.Add(Me.lblXDimension)
            Me.tpBarcodeSize.Controls.Add(Me.nudXDimension)
            Me.tpBarcodeSize.Controls.Add(Me.lblLeftMargin)
            Me.tpBarcodeSize.Controls.Add(Me.nudLeftMargin)
            Me.tpBarcodeSize.Controls.Add(Me.lblTopMargin)
            Me.tpBarcodeSize.Controls.Add(Me.nudTopMargin)
            Me.tpBarcodeSize.Location = New System.Drawing.Point(4, 24)
            Me.tpBarcodeSize.Name = "tpBarcodeSize"
            Me.tpBarcodeSize.Padding = New System.Windows.Forms.Padding(3)
            Me.tpBarcodeSize.Size = New System.Drawing.Size(396, 333)
            Me.tpBarcodeSize.TabIndex = 0
            Me.tpBarcodeSize.Text = "Size"
            Me.tpBarcodeSize.UseVisualStyleBackColor = True
            '
            'lblXDimension
            '
            Me.lblXDimension.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblXDimension.Location = New System.Drawing.Point(16, 20)
            Me.lblXDimension.Name = "lblXDimension"
            Me.lblXDimension.Size = New System.Drawing.Size(180, 20)
            Me.lblXDimension.TabIndex = 0
            Me.lblXDimension.Text = "X dimension:"
            '
            'nudXDimension
            '
            Me.nudXDimension.DecimalPlaces = 4
            Me.nudXDimension.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
            Me.nudXDimension.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
            Me.nudXDimension.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
            Me.nudXDimension.Location = New System.Drawing.Point(200, 18)
            Me.nudXDimension.Name = "nudXDimension"
            Me.nudXDimension.Size = New System.Drawing.Size(100, 23)
            Me.nudXDimension.TabIndex = 1
            '
            'lblLeftMargin
            '
            Me.lblLeftMargin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblLeftMargin.Location = New System.Drawing.Point(16, 50)
            Me.lblLeftMargin.Name = "lblLeftMargin"
            Me.lblLeftMargin.Size = New System.Drawing.Size(180, 20)
            Me.lblLeftMargin.TabIndex = 2
            Me.lblLeftMargin.Text = "Left margin:"
            '
            'nudLeftMargin
            '
            Me.nudLeftMargin.DecimalPlaces = 3
            Me.nudLeftMargin.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
            Me.nudLeftMargin.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
            Me.nudLeftMargin.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
            Me.nudLeftMargin.Location = New System.Drawing.Point(200, 48)
            Me.nudLeftMargin.Name = "nudLeftMargin"
            Me.nudLeftMargin.Size = New System.Drawing.Size(100, 23)
            Me.nudLeftMargin.TabIndex = 3
            '
            'lblTopMargin
            '
            Me.lblTopMargin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblTopMargin.Location = New System.Drawing.Point(16, 80)
            Me.lblTopMargin.Name = "lblTopMargin"
            Me.lblTopMargin.Size = New System.Drawing.Size(180, 20)
            Me.lblTopMargin.TabIndex = 4
            Me.lblTopMargin.Text = "Top margin:"
            '
            'nudTopMargin
            '
            Me.nudTopMargin.DecimalPlaces = 3
            Me.nudTopMargin.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
            Me.nudTopMargin.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
            Me.nudTopMargin.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
            Me.nudTopMargin.Location = New System.Drawing.Point(200, 78)
            Me.nudTopMargin.Name = "nudTopMargin"
            Me.nudTopMargin.Size = New System.Drawing.Size(100, 23)
            Me.nudTopMargin.TabIndex = 5
            '
            'tpDataMatrix
            '
            Me.tpDataMatrix.Controls.Add(Me.lblEncodingMode)
            Me.tpDataMatrix.Controls.Add(Me.cmbEncodingMode)
            Me.tpDataMatrix.Controls.Add(Me.lblPreferredFormat)
            Me.tpDataMatrix.Controls.Add(Me.cmbPreferredFormat)
            Me.tpDataMatrix.Controls.Add(Me.chkApplyTilde)
            Me.tpDataMatrix.Controls.Add(Me.lblCaptionAbove)
            Me.tpDataMatrix.Controls.Add(Me.txtCaptionAbove)
            Me.tpDataMatrix.Controls.Add(Me.lblCaptionTopAlignment)
            Me.tpDataMatrix.Controls.Add(Me.cmbCaptionTopAlignment)
            Me.tpDataMatrix.Controls.Add(Me.lblCaptionBelow)
            Me.tpDataMatrix.Controls.Add(Me.txtCaptionBelow)
            Me.tpDataMatrix.Controls.Add(Me.lblCaptionBottomAlignment)
            Me.tpDataMatrix.Controls.Add(Me.cmbCaptionBottomAlignment)
            Me.tpDataMatrix.Location = New System.Drawing.Point(4, 24)
            Me.tpDataMatrix.Name = "tpDataMatrix"
            Me.tpDataMatrix.Padding = New System.Windows.Forms.Padding(3)
            Me.tpDataMatrix.Size = New System.Drawing.Size(396, 333)
            Me.tpDataMatrix.TabIndex = 1
            Me.tpDataMatrix.Text = "Data Matrix"
            Me.tpDataMatrix.UseVisualStyleBackColor = True
            '
            'lblEncodingMode
            '
            Me.lblEncodingMode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblEncodingMode.Location = New System.Drawing.Point(16, 20)
            Me.lblEncodingMode.Name = "lblEncodingMode"
            Me.lblEncodingMode.Size = New System.Drawing.Size(180, 20)
            Me.lblEncodingMode.TabIndex = 0
            Me.lblEncodingMode.Text = "Encoding mode:"
            '
            'cmbEncodingMode
            '
            Me.cmbEncodingMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cmbEncodingMode.FormattingEnabled = True
            Me.cmbEncodingMode.Location = New System.Drawing.Point(200, 18)
            Me.cmbEncodingMode.Name = "cmbEncodingMode"
            Me.cmbEncodingMode.Size = New System.Drawing.Size(170, 23)
            Me.cmbEncodingMode.TabIndex = 1
            '
            'lblPreferredFormat
            '
            Me.lblPreferredFormat.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblPreferredFormat.Location = New System.Drawing.Point(16, 50)
            Me.lblPreferredFormat.Name = "lblPreferredFormat"
            Me.lblPreferredFormat.Size = New System.Drawing.Size(180, 20)
            Me.lblPreferredFormat.TabIndex = 2
            Me.lblPreferredFormat.Text = "Preferred size:"
            '
            'cmbPreferredFormat
            '
            Me.cmbPreferredFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cmbPreferredFormat.FormattingEnabled = True
            Me.cmbPreferredFormat.Location = New System.Drawing.Point(200, 48)
            Me.cmbPreferredFormat.Name = "cmbPreferredFormat"
            Me.cmbPreferredFormat.Size = New System.Drawing.Size(170, 23)
            Me.cmbPreferredFormat.TabIndex = 3
            '
            'chkApplyTilde
            '
            Me.chkApplyTilde.UseVisualStyleBackColor = True
            Me.chkApplyTilde.Location = New System.Drawing.Point(16, 78)
            Me.chkApplyTilde.Name = "chkApplyTilde"
            Me.chkApplyTilde.Size = New System.Drawing.Size(350, 24)
            Me.chkApplyTilde.TabIndex = 4
            Me.chkApplyTilde.Text = "Apply tilde codes (~1 = FNC1, ~dNNN = character NNN)"
            '
            'lblCaptionAbove
            '
            Me.lblCaptionAbove.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblCaptionAbove.Location = New System.Drawing.Point(16, 110)
            Me.lblCaptionAbove.Name = "lblCaptionAbove"
            Me.lblCaptionAbove.Size = New System.Drawing.Size(180, 20)
            Me.lblCaptionAbove.TabIndex = 5
            Me.lblCaptionAbove.Text = "Caption above:"
            '
            'txtCaptionAbove
            '
            Me.txtCaptionAbove.Location = New System.Drawing.Point(200, 108)
            Me.txtCaptionAbove.Name = "txtCaptionAbove"
            Me.txtCaptionAbove.Size = New System.Drawing.Size(170, 23)
            Me.txtCaptionAbove.TabIndex = 6
            '
            'lblCaptionTopAlignment
            '
            Me.lblCaptionTopAlignment.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblCaptionTopAlignment.Location = New System.Drawing.Point(16, 140)
            Me.lblCaptionTopAlignment.Name = "lblCaptionTopAlignment"
            Me.lblCaptionTopAlignment.Size = New System.Drawing.Size(180, 20)
            Me.lblCaptionTopAlignment.TabIndex = 7
            Me.lblCaptionTopAlignment.Text = "Caption above alignment:"
            '
            'cmbCaptionTopAlignment
            '
            Me.cmbCaptionTopAlignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cmbCaptionTopAlignment.FormattingEnabled = True
            Me.cmbCaptionTopAlignment.Items.AddRange(New Object() {"Left", "Center", "Right"})
            Me.cmbCaptionTopAlignment.Location = New System.Drawing.Point(200, 138)
            Me.cmbCaptionTopAlignment.Name = "cmbCaptionTopAlignment"
            Me.cmbCaptionTopAlignment.Size = New System.Drawing.Size(170, 23)
            Me.cmbCaptionTopAlignment.TabIndex = 8
            '
            'lblCaptionBelow
            '
            Me.lblCaptionBelow.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblCaptionBelow.Location = New System.Drawing.Point(16, 170)
            Me.lblCaptionBelow.Name = "lblCaptionBelow"
            Me.lblCaptionBelow.Size = New System.Drawing.Size(180, 20)
            Me.lblCaptionBelow.TabIndex = 9
            Me.lblCaptionBelow.Text = "Caption below:"
            '
            'txtCaptionBelow
            '
            Me.txtCaptionBelow.Location = New System.Drawing.Point(200, 168)
            Me.txtCaptionBelow.Name = "txtCaptionBelow"
            Me.txtCaptionBelow.Size = New System.Drawing.Size(170, 23)
            Me.txtCaptionBelow.TabIndex = 10
            '
            'lblCaptionBottomAlignment
            '
            Me.lblCaptionBottomAlignment.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblCaptionBottomAlignment.Location = New System.Drawing.Point(16, 200)
            Me.lblCaptionBottomAlignment.Name = "lblCaptionBottomAlignment"
            Me.lblCaptionBottomAlignment.Size = New System.Drawing.Size(180, 20)
            Me.lblCaptionBottomAlignment.TabIndex = 11
            Me.lblCaptionBottomAlignment.Text = "Caption below alignment:"
            '
            'cmbCaptionBottomAlignment
            '
            Me.cmbCaptionBottomAlignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cmbCaptionBottomAlignment.FormattingEnabled = True
            Me.cmbCaptionBottomAlignment.Items.AddRange(New Object() {"Left", "Center", "Right"})
            Me.cmbCaptionBottomAlignment.Location = New System.Drawing.Point(200, 198)
            Me.cmbCaptionBottomAlignment.Name = "cmbCaptionBottomAlignment"
            Me.cmbCaptionBottomAlignment.Size = New System.Drawing.Size(170, 23)
            Me.cmbCaptionBottomAlignment.TabIndex = 12
            '
            'tpBarcodeColors
            '
            Me.tpBarcodeColors.Controls.Add(Me.lblForeColor)
            Me.tpBarcodeColors.Controls.Add(Me.butForeColor)
            Me.tpBarcodeColors.Controls.Add(Me.lblBackColor)
            Me.tpBarcodeColors.Controls.Add(Me.butBackColor)
            Me.tpBarcodeColors.Controls.Add(Me.lblCaptionTopColor)
            Me.tpBarcodeColors.Controls.Add(Me.butCaptionTopColor)
            Me.tpBarcodeColors.Controls.Add(Me.lblCaptionBottomColor)
            Me.tpBarcodeColors.Controls.Add(Me.butCaptionBottomColor)
            Me.tpBarcodeColors.Location = New System.Drawing.Point(4, 24)
            Me.tpBarcodeColors.Name = "tpBarcodeColors"
            Me.tpBarcodeColors.Padding = New System.Windows.Forms.Padding(3)
            Me.tpBarcodeColors.Size = New System.Drawing.Size(396, 333)
            Me.tpBarcodeColors.TabIndex = 2
            Me.tpBarcodeColors.Text = "Colors"
            Me.tpBarcodeColors.UseVisualStyleBackColor = True
            '
            'lblForeColor
            '
            Me.lblForeColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblForeColor.Location = New System.Drawing.Point(16, 20)
            Me.lblForeColor.Name = "lblForeColor"
            Me.lblForeColor.Size = New System.Drawing.Size(180, 20)
            Me.lblForeColor.TabIndex = 0
            Me.lblForeColor.Text = "Modules:"
            '
            'butForeColor
            '
            Me.butForeColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.butForeColor.Location = New System.Drawing.Point(200, 18)
            Me.butForeColor.Name = "butForeColor"
            Me.butForeColor.Size = New System.Drawing.Size(100, 25)
            Me.butForeColor.TabIndex = 1
            '
            'lblBackColor
            '
            Me.lblBackColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblBackColor.Location = New System.Drawing.Point(16, 50)
            Me.lblBackColor.Name = "lblBackColor"
            Me.lblBackColor.Size = New System.Drawing.Size(180, 20)
            Me.lblBackColor.TabIndex = 2
            Me.lblBackColor.Text = "Background:"
            '
            'butBackColor
            '
            Me.butBackColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.butBackColor.Location = New System.Drawing.Point(200, 48)
            Me.butBackColor.Name = "butBackColor"
            Me.butBackColor.Size = New System.Drawing.Size(100, 25)
            Me.butBackColor.TabIndex = 3
            '
            'lblCaptionTopColor
            '
            Me.lblCaptionTopColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblCaptionTopColor.Location = New System.Drawing.Point(16, 80)
            Me.lblCaptionTopColor.Name = "lblCaptionTopColor"
            Me.lblCaptionTopColor.Size = New System.Drawing.Size(180, 20)
            Me.lblCaptionTopColor.TabIndex = 4
            Me.lblCaptionTopColor.Text = "Caption above:"
            '
            'butCaptionTopColor
            '
            Me.butCaptionTopColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.butCaptionTopColor.Location = New System.Drawing.Point(200, 78)
            Me.butCaptionTopColor.Name = "butCaptionTopColor"
            Me.butCaptionTopColor.Size = New System.Drawing.Size(100, 25)
            Me.butCaptionTopColor.TabIndex = 5
            '
            'lblCaptionBottomColor
            '
            Me.lblCaptionBottomColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblCaptionBottomColor.Location = New System.Drawing.Point(16, 110)
            Me.lblCaptionBottomColor.Name = "lblCaptionBottomColor"
            Me.lblCaptionBottomColor.Size = New System.Drawing.Size(180, 20)
            Me.lblCaptionBottomColor.TabIndex = 6
            Me.lblCaptionBottomColor.Text = "Caption below:"
            '
            'butCaptionBottomColor
            '
            Me.butCaptionBottomColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.butCaptionBottomColor.Location = New System.Drawing.Point(200, 108)
            Me.butCaptionBottomColor.Name = "butCaptionBottomColor"
            Me.butCaptionBottomColor.Size = New System.Drawing.Size(100, 25)
            Me.butCaptionBottomColor.TabIndex = 7
            '
            'frmBarcodeProperties
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.ClientSize = New System.Drawing.Size(404, 361)
            Me.Controls.Add(Me.TabControl1)
            Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.Name = "frmBarcodeProperties"
            Me.Text = "Data Matrix Properties"
            CType(Me.nudXDimension, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.nudLeftMargin, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.nudTopMargin, System.ComponentModel.ISupportInitialize).EndInit()
            Me.tpBarcodeSize.ResumeLayout(False)
            Me.tpDataMatrix.ResumeLayout(False)
            Me.tpBarcodeColors.ResumeLayout(False)
            Me.TabControl1.ResumeLayout(False)
            Me.ResumeLayout(False)
        End Sub

        Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
        Friend WithEvents tpBarcodeSize As System.Windows.Forms.TabPage
        Friend WithEvents tpDataMatrix As System.Windows.Forms.TabPage
        Friend WithEvents tpBarcodeColors As System.Windows.Forms.TabPage
        Friend WithEvents lblXDimension As System.Windows.Forms.Label
        Friend WithEvents nudXDimension As System.Windows.Forms.NumericUpDown
        Friend WithEvents lblLeftMargin As System.Windows.Forms.Label
        Friend WithEvents nudLeftMargin As System.Windows.Forms.NumericUpDown
        Friend WithEvents lblTopMargin As System.Windows.Forms.Label
        Friend WithEvents nudTopMargin As System.Windows.Forms.NumericUpDown
        Friend WithEvents lblEncodingMode As System.Windows.Forms.Label
        Friend WithEvents cmbEncodingMode As System.Windows.Forms.ComboBox
        Friend WithEvents lblPreferredFormat As System.Windows.Forms.Label
        Friend WithEvents cmbPreferredFormat As System.Windows.Forms.ComboBox
        Friend WithEvents chkApplyTilde As System.Windows.Forms.CheckBox
        Friend WithEvents lblCaptionAbove As System.Windows.Forms.Label
        Friend WithEvents txtCaptionAbove As System.Windows.Forms.TextBox
        Friend WithEvents lblCaptionTopAlignment As System.Windows.Forms.Label
        Friend WithEvents cmbCaptionTopAlignment As System.Windows.Forms.ComboBox
        Friend WithEvents lblCaptionBelow As System.Windows.Forms.Label
        Friend WithEvents txtCaptionBelow As System.Windows.Forms.TextBox
        Friend WithEvents lblCaptionBottomAlignment As System.Windows.Forms.Label
        Friend WithEvents cmbCaptionBottomAlignment As System.Windows.Forms.ComboBox
        Friend WithEvents lblForeColor As System.Windows.Forms.Label
        Friend WithEvents butForeColor As System.Windows.Forms.Button
        Friend WithEvents lblBackColor As System.Windows.Forms.Label
        Friend WithEvents butBackColor As System.Windows.Forms.Button
        Friend WithEvents lblCaptionTopColor As System.Windows.Forms.Label
        Friend WithEvents butCaptionTopColor As System.Windows.Forms.Button
        Friend WithEvents lblCaptionBottomColor As System.Windows.Forms.Label
        Friend WithEvents butCaptionBottomColor As System.Windows.Forms.Button
        Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog

    End Class

End Namespace
