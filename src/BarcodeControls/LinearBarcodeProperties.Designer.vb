Namespace Windows.Forms.LinearBarCode.PropertyPage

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
            Me.tpBarcodeEncoding = New System.Windows.Forms.TabPage()
            Me.tpBarcodeText = New System.Windows.Forms.TabPage()
            Me.tpBarcodeColors = New System.Windows.Forms.TabPage()
            Me.lblBarHeight = New System.Windows.Forms.Label()
            Me.nudBarHeight = New System.Windows.Forms.NumericUpDown()
            Me.lblXDimension = New System.Windows.Forms.Label()
            Me.nudXDimension = New System.Windows.Forms.NumericUpDown()
            Me.lblNarrowToWideRatio = New System.Windows.Forms.Label()
            Me.nudNarrowToWideRatio = New System.Windows.Forms.NumericUpDown()
            Me.lblLeftMargin = New System.Windows.Forms.Label()
            Me.nudLeftMargin = New System.Windows.Forms.NumericUpDown()
            Me.lblTopMargin = New System.Windows.Forms.Label()
            Me.nudTopMargin = New System.Windows.Forms.NumericUpDown()
            Me.lblWhiteBarIncrease = New System.Windows.Forms.Label()
            Me.nudWhiteBarIncrease = New System.Windows.Forms.NumericUpDown()
            Me.lblBearerBarHorizontal = New System.Windows.Forms.Label()
            Me.nudBearerBarHorizontal = New System.Windows.Forms.NumericUpDown()
            Me.lblBearerBarVertical = New System.Windows.Forms.Label()
            Me.nudBearerBarVertical = New System.Windows.Forms.NumericUpDown()
            Me.lblSymbology = New System.Windows.Forms.Label()
            Me.cmbSymbology = New System.Windows.Forms.ComboBox()
            Me.chkCheckCharacter = New System.Windows.Forms.CheckBox()
            Me.lblCode128Set = New System.Windows.Forms.Label()
            Me.cmbCode128Set = New System.Windows.Forms.ComboBox()
            Me.chkApplyTilde = New System.Windows.Forms.CheckBox()
            Me.lblUPCESystem = New System.Windows.Forms.Label()
            Me.cmbUPCESystem = New System.Windows.Forms.ComboBox()
            Me.chkShowText = New System.Windows.Forms.CheckBox()
            Me.lblTextLocation = New System.Windows.Forms.Label()
            Me.cmbTextLocation = New System.Windows.Forms.ComboBox()
            Me.chkCheckCharacterInText = New System.Windows.Forms.CheckBox()
            Me.lblFont = New System.Windows.Forms.Label()
            Me.cmbFont = New System.Windows.Forms.ComboBox()
            Me.lblFontSize = New System.Windows.Forms.Label()
            Me.nudFontSize = New System.Windows.Forms.NumericUpDown()
            Me.lblTextMargin = New System.Windows.Forms.Label()
            Me.nudTextMargin = New System.Windows.Forms.NumericUpDown()
            Me.lblCharacterGrouping = New System.Windows.Forms.Label()
            Me.nudCharacterGrouping = New System.Windows.Forms.NumericUpDown()
            Me.lblBarColor = New System.Windows.Forms.Label()
            Me.butBarColor = New System.Windows.Forms.Button()
            Me.lblBackColor = New System.Windows.Forms.Label()
            Me.butBackColor = New System.Windows.Forms.Button()
            Me.lblTextColor = New System.Windows.Forms.Label()
            Me.butTextColor = New System.Windows.Forms.Button()
            Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
            Me.TabControl1.SuspendLayout()
            Me.tpBarcodeSize.SuspendLayout()
            Me.tpBarcodeEncoding.SuspendLayout()
            Me.tpBarcodeText.SuspendLayout()
            Me.tpBarcodeColors.SuspendLayout()
            CType(Me.nudBarHeight, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.nudXDimension, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.nudNarrowToWideRatio, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.nudLeftMargin, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.nudTopMargin, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.nudWhiteBarIncrease, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.nudBearerBarHorizontal, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.nudBearerBarVertical, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.nudFontSize, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.nudTextMargin, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.nudCharacterGrouping, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'TabControl1
            '
            Me.TabControl1.Controls.Add(Me.tpBarcodeSize)
            Me.TabControl1.Controls.Add(Me.tpBarcodeEncoding)
            Me.TabControl1.Controls.Add(Me.tpBarcodeText)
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
            Me.tpBarcodeSize.Controls.Add(Me.lblBarHeight)
            Me.tpBarcodeSize.Controls.Add(Me.nudBarHeight)
            Me.tpBarcodeSize.Controls.Add(Me.lblXDimension)
            Me.tpBarcodeSize.Controls.Add(Me.nudXDimension)
            Me.tpBarcodeSize.Controls.Add(Me.lblNarrowToWideRatio)
            Me.tpBarcodeSize.Controls.Add(Me.nudNarrowToWideRatio)
            Me.tpBarcodeSize.Controls.Add(Me.lblLeftMargin)
            Me.tpBarcodeSize.Controls.Add(Me.nudLeftMargin)
            Me.tpBarcodeSize.Controls.Add(Me.lblTopMargin)
            Me.tpBarcodeSize.Controls.Add(Me.nudTopMargin)
            Me.tpBarcodeSize.Controls.Add(Me.lblWhiteBarIncrease)
            Me.tpBarcodeSize.Controls.Add(Me.nudWhiteBarIncrease)
            Me.tpBarcodeSize.Controls.Add(Me.lblBearerBarHorizontal)
            Me.tpBarcodeSize.Controls.Add(Me.nudBearerBarHorizontal)
            Me.tpBarcodeSize.Controls.Add(Me.lblBearerBarVertical)
            Me.tpBarcodeSize.Controls.Add(Me.nudBearerBarVertical)
            Me.tpBarcodeSize.Location = New System.Drawing.Point(4, 24)
            Me.tpBarcodeSize.Name = "tpBarcodeSize"
            Me.tpBarcodeSize.Padding = New System.Windows.Forms.Padding(3)
            Me.tpBarcodeSize.Size = New System.Drawing.Size(396, 333)
            Me.tpBarcodeSize.TabIndex = 0
            Me.tpBarcodeSize.Text = "Size"
            Me.tpBarcodeSize.UseVisualStyleBackColor = True
            '
            'lblBarHeight
            '
            Me.lblBarHeight.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblBarHeight.Location = New System.Drawing.Point(16, 20)
            Me.lblBarHeight.Name = "lblBarHeight"
            Me.lblBarHeight.Size = New System.Drawing.Size(180, 20)
            Me.lblBarHeight.TabIndex = 0
            Me.lblBarHeight.Text = "Bar height:"
            '
            'nudBarHeight
            '
            Me.nudBarHeight.DecimalPlaces = 3
            Me.nudBarHeight.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
            Me.nudBarHeight.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
            Me.nudBarHeight.Minimum = New Decimal(New Integer() {1, 0, 0, 131072})
            Me.nudBarHeight.Location = New System.Drawing.Point(200, 18)
            Me.nudBarHeight.Name = "nudBarHeight"
            Me.nudBarHeight.Size = New System.Drawing.Size(100, 23)
            Me.nudBarHeight.TabIndex = 1
            '
            'lblXDimension
            '
            Me.lblXDimension.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblXDimension.Location = New System.Drawing.Point(16, 50)
            Me.lblXDimension.Name = "lblXDimension"
            Me.lblXDimension.Size = New System.Drawing.Size(180, 20)
            Me.lblXDimension.TabIndex = 2
            Me.lblXDimension.Text = "X dimension:"
            '
            'nudXDimension
            '
            Me.nudXDimension.DecimalPlaces = 4
            Me.nudXDimension.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
            Me.nudXDimension.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
            Me.nudXDimension.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
            Me.nudXDimension.Location = New System.Drawing.Point(200, 48)
            Me.nudXDimension.Name = "nudXDimension"
            Me.nudXDimension.Size = New System.Drawing.Size(100, 23)
            Me.nudXDimension.TabIndex = 3
            '
            'lblNarrowToWideRatio
            '
            Me.lblNarrowToWideRatio.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblNarrowToWideRatio.Location = New System.Drawing.Point(16, 80)
            Me.lblNarrowToWideRatio.Name = "lblNarrowToWideRatio"
            Me.lblNarrowToWideRatio.Size = New System.Drawing.Size(180, 20)
            Me.lblNarrowToWideRatio.TabIndex = 4
            Me.lblNarrowToWideRatio.Text = "Narrow to wide ratio:"
            '
            'nudNarrowToWideRatio
            '
            Me.nudNarrowToWideRatio.DecimalPlaces = 1
            Me.nudNarrowToWideRatio.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
            Me.nudNarrowToWideRatio.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
            Me.nudNarrowToWideRatio.Minimum = New Decimal(New Integer() {15, 0, 0, 65536})
            Me.nudNarrowToWideRatio.Location = New System.Drawing.Point(200, 78)
            Me.nudNarrowToWideRatio.Name = "nudNarrowToWideRatio"
            Me.nudNarrowToWideRatio.Size = New System.Drawing.Size(100, 23)
            Me.nudNarrowToWideRatio.TabIndex = 5
            '
            'lblLeftMargin
            '
            Me.lblLeftMargin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblLeftMargin.Location = New System.Drawing.Point(16, 110)
            Me.lblLeftMargin.Name = "lblLeftMargin"
            Me.lblLeftMargin.Size = New System.Drawing.Size(180, 20)
            Me.lblLeftMargin.TabIndex = 6
            Me.lblLeftMargin.Text = "Left margin:"
            '
            'nudLeftMargin
            '
            Me.nudLeftMargin.DecimalPlaces = 3
            Me.nudLeftMargin.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
            Me.nudLeftMargin.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
            Me.nudLeftMargin.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
            Me.nudLeftMargin.Location = New System.Drawing.Point(200, 108)
            Me.nudLeftMargin.Name = "nudLeftMargin"
            Me.nudLeftMargin.Size = New System.Drawing.Size(100, 23)
            Me.nudLeftMargin.TabIndex = 7
            '
            'lblTopMargin
            '
            Me.lblTopMargin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblTopMargin.Location = New System.Drawing.Point(16, 140)
            Me.lblTopMargin.Name = "lblTopMargin"
            Me.lblTopMargin.Size = New System.Drawing.Size(180, 20)
            Me.lblTopMargin.TabIndex = 8
            Me.lblTopMargin.Text = "Top margin:"
            '
            'nudTopMargin
            '
            Me.nudTopMargin.DecimalPlaces = 3
            Me.nudTopMargin.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
            Me.nudTopMargin.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
            Me.nudTopMargin.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
            Me.nudTopMargin.Location = New System.Drawing.Point(200, 138)
            Me.nudTopMargin.Name = "nudTopMargin"
            Me.nudTopMargin.Size = New System.Drawing.Size(100, 23)
            Me.nudTopMargin.TabIndex = 9
            '
            'lblWhiteBarIncrease
            '
            Me.lblWhiteBarIncrease.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblWhiteBarIncrease.Location = New System.Drawing.Point(16, 170)
            Me.lblWhiteBarIncrease.Name = "lblWhiteBarIncrease"
            Me.lblWhiteBarIncrease.Size = New System.Drawing.Size(180, 20)
            Me.lblWhiteBarIncrease.TabIndex = 10
            Me.lblWhiteBarIncrease.Text = "White bar increase (%):"
            '
            'nudWhiteBarIncrease
            '
            Me.nudWhiteBarIncrease.Maximum = New Decimal(New Integer() {90, 0, 0, 0})
            Me.nudWhiteBarIncrease.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
            Me.nudWhiteBarIncrease.Location = New System.Drawing.Point(200, 168)
            Me.nudWhiteBarIncrease.Name = "nudWhiteBarIncrease"
            Me.nudWhiteBarIncrease.Size = New System.Drawing.Size(100, 23)
            Me.nudWhiteBarIncrease.TabIndex = 11
            '
            'lblBearerBarHorizontal
            '
            Me.lblBearerBarHorizontal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblBearerBarHorizontal.Location = New System.Drawing.Point(16, 200)
            Me.lblBearerBarHorizontal.Name = "lblBearerBarHorizontal"
            Me.lblBearerBarHorizontal.Size = New System.Drawing.Size(180, 20)
            Me.lblBearerBarHorizontal.TabIndex = 12
            Me.lblBearerBarHorizontal.Text = "Bearer bars, top/bottom (X):"
            '
            'nudBearerBarHorizontal
            '
            Me.nudBearerBarHorizontal.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
            Me.nudBearerBarHorizontal.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
            Me.nudBearerBarHorizontal.Location = New System.Drawing.Point(200, 198)
            Me.nudBearerBarHorizontal.Name = "nudBearerBarHorizontal"
            Me.nudBearerBarHorizontal.Size = New System.Drawing.Size(100, 23)
            Me.nudBearerBarHorizontal.TabIndex = 13
            '
            'lblBearerBarVertical
            '
            Me.lblBearerBarVertical.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblBearerBarVertical.Location = New System.Drawing.Point(16, 230)
            Me.lblBearerBarVertical.Name = "lblBearerBarVertical"
            Me.lblBearerBarVertical.Size = New System.Drawing.Size(180, 20)
            Me.lblBearerBarVertical.TabIndex = 14
            Me.lblBearerBarVertical.Text = "Bearer bars, left/right (X):"
            '
            'nudBearerBarVertical
            '
            Me.nudBearerBarVertical.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
            Me.nudBearerBarVertical.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
            Me.nudBearerBarVertical.Location = New System.Drawing.Point(200, 228)
            Me.nudBearerBarVertical.Name = "nudBearerBarVertical"
            Me.nudBearerBarVertical.Size = New System.Drawing.Size(100, 23)
            Me.nudBearerBarVertical.TabIndex = 15
            '
            'tpBarcodeEncoding
            '
            Me.tpBarcodeEncoding.Controls.Add(Me.lblSymbology)
            Me.tpBarcodeEncoding.Controls.Add(Me.cmbSymbology)
            Me.tpBarcodeEncoding.Controls.Add(Me.chkCheckCharacter)
            Me.tpBarcodeEncoding.Controls.Add(Me.lblCode128Set)
            Me.tpBarcodeEncoding.Controls.Add(Me.cmbCode128Set)
            Me.tpBarcodeEncoding.Controls.Add(Me.chkApplyTilde)
            Me.tpBarcodeEncoding.Controls.Add(Me.lblUPCESystem)
            Me.tpBarcodeEncoding.Controls.Add(Me.cmbUPCESystem)
            Me.tpBarcodeEncoding.Location = New System.Drawing.Point(4, 24)
            Me.tpBarcodeEncoding.Name = "tpBarcodeEncoding"
            Me.tpBarcodeEncoding.Padding = New System.Windows.Forms.Padding(3)
            Me.tpBarcodeEncoding.Size = New System.Drawing.Size(396, 333)
            Me.tpBarcodeEncoding.TabIndex = 1
            Me.tpBarcodeEncoding.Text = "Encoding"
            Me.tpBarcodeEncoding.UseVisualStyleBackColor = True
            '
            'lblSymbology
            '
            Me.lblSymbology.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblSymbology.Location = New System.Drawing.Point(16, 20)
            Me.lblSymbology.Name = "lblSymbology"
            Me.lblSymbology.Size = New System.Drawing.Size(180, 20)
            Me.lblSymbology.TabIndex = 0
            Me.lblSymbology.Text = "Symbology:"
            '
            'cmbSymbology
            '
            Me.cmbSymbology.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cmbSymbology.FormattingEnabled = True
            Me.cmbSymbology.Items.AddRange(New Object() {"Code39", "Code39FullASCII", "Code93", "Code128", "GS1_128", "Ean13", "Ean8", "UPCa", "UPCe", "Interleaved2of5", "ITF14", "Codabar", "MSI", "Plessey", "Postnet"})
            Me.cmbSymbology.Location = New System.Drawing.Point(200, 18)
            Me.cmbSymbology.Name = "cmbSymbology"
            Me.cmbSymbology.Size = New System.Drawing.Size(170, 23)
            Me.cmbSymbology.TabIndex = 1
            '
            'chkCheckCharacter
            '
            Me.chkCheckCharacter.UseVisualStyleBackColor = True
            Me.chkCheckCharacter.Location = New System.Drawing.Point(16, 48)
            Me.chkCheckCharacter.Name = "chkCheckCharacter"
            Me.chkCheckCharacter.Size = New System.Drawing.Size(350, 24)
            Me.chkCheckCharacter.TabIndex = 2
            Me.chkCheckCharacter.Text = "Add the optional check character"
            '
            'lblCode128Set
            '
            Me.lblCode128Set.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblCode128Set.Location = New System.Drawing.Point(16, 80)
            Me.lblCode128Set.Name = "lblCode128Set"
            Me.lblCode128Set.Size = New System.Drawing.Size(180, 20)
            Me.lblCode128Set.TabIndex = 3
            Me.lblCode128Set.Text = "Code 128 character set:"
            '
            'cmbCode128Set
            '
            Me.cmbCode128Set.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cmbCode128Set.FormattingEnabled = True
            Me.cmbCode128Set.Items.AddRange(New Object() {"Auto", "SetA", "SetB", "SetC"})
            Me.cmbCode128Set.Location = New System.Drawing.Point(200, 78)
            Me.cmbCode128Set.Name = "cmbCode128Set"
            Me.cmbCode128Set.Size = New System.Drawing.Size(170, 23)
            Me.cmbCode128Set.TabIndex = 4
            '
            'chkApplyTilde
            '
            Me.chkApplyTilde.UseVisualStyleBackColor = True
            Me.chkApplyTilde.Location = New System.Drawing.Point(16, 108)
            Me.chkApplyTilde.Name = "chkApplyTilde"
            Me.chkApplyTilde.Size = New System.Drawing.Size(350, 24)
            Me.chkApplyTilde.TabIndex = 5
            Me.chkApplyTilde.Text = "Apply tilde codes (~1 to ~4 = FNC1 to FNC4, ~dNNN = character NNN)"
            '
            'lblUPCESystem
            '
            Me.lblUPCESystem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblUPCESystem.Location = New System.Drawing.Point(16, 140)
            Me.lblUPCESystem.Name = "lblUPCESystem"
            Me.lblUPCESystem.Size = New System.Drawing.Size(180, 20)
            Me.lblUPCESystem.TabIndex = 6
            Me.lblUPCESystem.Text = "UPC-E number system:"
            '
            'cmbUPCESystem
            '
            Me.cmbUPCESystem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cmbUPCESystem.FormattingEnabled = True
            Me.cmbUPCESystem.Items.AddRange(New Object() {"0", "1"})
            Me.cmbUPCESystem.Location = New System.Drawing.Point(200, 138)
            Me.cmbUPCESystem.Name = "cmbUPCESystem"
            Me.cmbUPCESystem.Size = New System.Drawing.Size(170, 23)
            Me.cmbUPCESystem.TabIndex = 7
            '
            'tpBarcodeText
            '
            Me.tpBarcodeText.Controls.Add(Me.chkShowText)
            Me.tpBarcodeText.Controls.Add(Me.lblTextLocation)
            Me.tpBarcodeText.Controls.Add(Me.cmbTextLocation)
            Me.tpBarcodeText.Controls.Add(Me.chkCheckCharacterInText)
            Me.tpBarcodeText.Controls.Add(Me.lblFont)
            Me.tpBarcodeText.Controls.Add(Me.cmbFont)
            Me.tpBarcodeText.Controls.Add(Me.lblFontSize)
            Me.tpBarcodeText.Controls.Add(Me.nudFontSize)
            Me.tpBarcodeText.Controls.Add(Me.lblTextMargin)
            Me.tpBarcodeText.Controls.Add(Me.nudTextMargin)
            Me.tpBarcodeText.Controls.Add(Me.lblCharacterGrouping)
            Me.tpBarcodeText.Controls.Add(Me.nudCharacterGrouping)
            Me.tpBarcodeText.Location = New System.Drawing.Point(4, 24)
            Me.tpBarcodeText.Name = "tpBarcodeText"
            Me.tpBarcodeText.Padding = New System.Windows.Forms.Padding(3)
            Me.tpBarcodeText.Size = New System.Drawing.Size(396, 333)
            Me.tpBarcodeText.TabIndex = 2
            Me.tpBarcodeText.Text = "Text"
            Me.tpBarcodeText.UseVisualStyleBackColor = True
            '
            'chkShowText
            '
            Me.chkShowText.UseVisualStyleBackColor = True
            Me.chkShowText.Location = New System.Drawing.Point(16, 18)
            Me.chkShowText.Name = "chkShowText"
            Me.chkShowText.Size = New System.Drawing.Size(350, 24)
            Me.chkShowText.TabIndex = 0
            Me.chkShowText.Text = "Show the human-readable text"
            '
            'lblTextLocation
            '
            Me.lblTextLocation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblTextLocation.Location = New System.Drawing.Point(16, 50)
            Me.lblTextLocation.Name = "lblTextLocation"
            Me.lblTextLocation.Size = New System.Drawing.Size(180, 20)
            Me.lblTextLocation.TabIndex = 1
            Me.lblTextLocation.Text = "Text position:"
            '
            'cmbTextLocation
            '
            Me.cmbTextLocation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cmbTextLocation.FormattingEnabled = True
            Me.cmbTextLocation.Items.AddRange(New Object() {"Bottom", "Top"})
            Me.cmbTextLocation.Location = New System.Drawing.Point(200, 48)
            Me.cmbTextLocation.Name = "cmbTextLocation"
            Me.cmbTextLocation.Size = New System.Drawing.Size(170, 23)
            Me.cmbTextLocation.TabIndex = 2
            '
            'chkCheckCharacterInText
            '
            Me.chkCheckCharacterInText.UseVisualStyleBackColor = True
            Me.chkCheckCharacterInText.Location = New System.Drawing.Point(16, 78)
            Me.chkCheckCharacterInText.Name = "chkCheckCharacterInText"
            Me.chkCheckCharacterInText.Size = New System.Drawing.Size(350, 24)
            Me.chkCheckCharacterInText.TabIndex = 3
            Me.chkCheckCharacterInText.Text = "Show the check character in the text"
            '
            'lblFont
            '
            Me.lblFont.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblFont.Location = New System.Drawing.Point(16, 110)
            Me.lblFont.Name = "lblFont"
            Me.lblFont.Size = New System.Drawing.Size(180, 20)
            Me.lblFont.TabIndex = 4
            Me.lblFont.Text = "Font:"
            '
            'cmbFont
            '
            Me.cmbFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cmbFont.FormattingEnabled = True
            Me.cmbFont.Location = New System.Drawing.Point(200, 108)
            Me.cmbFont.Name = "cmbFont"
            Me.cmbFont.Size = New System.Drawing.Size(170, 23)
            Me.cmbFont.TabIndex = 5
            '
            'lblFontSize
            '
            Me.lblFontSize.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblFontSize.Location = New System.Drawing.Point(16, 140)
            Me.lblFontSize.Name = "lblFontSize"
            Me.lblFontSize.Size = New System.Drawing.Size(180, 20)
            Me.lblFontSize.TabIndex = 6
            Me.lblFontSize.Text = "Font size (pt):"
            '
            'nudFontSize
            '
            Me.nudFontSize.DecimalPlaces = 1
            Me.nudFontSize.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
            Me.nudFontSize.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
            Me.nudFontSize.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
            Me.nudFontSize.Location = New System.Drawing.Point(200, 138)
            Me.nudFontSize.Name = "nudFontSize"
            Me.nudFontSize.Size = New System.Drawing.Size(100, 23)
            Me.nudFontSize.TabIndex = 7
            '
            'lblTextMargin
            '
            Me.lblTextMargin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblTextMargin.Location = New System.Drawing.Point(16, 170)
            Me.lblTextMargin.Name = "lblTextMargin"
            Me.lblTextMargin.Size = New System.Drawing.Size(180, 20)
            Me.lblTextMargin.TabIndex = 8
            Me.lblTextMargin.Text = "Gap between bars and text:"
            '
            'nudTextMargin
            '
            Me.nudTextMargin.DecimalPlaces = 3
            Me.nudTextMargin.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
            Me.nudTextMargin.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
            Me.nudTextMargin.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
            Me.nudTextMargin.Location = New System.Drawing.Point(200, 168)
            Me.nudTextMargin.Name = "nudTextMargin"
            Me.nudTextMargin.Size = New System.Drawing.Size(100, 23)
            Me.nudTextMargin.TabIndex = 9
            '
            'lblCharacterGrouping
            '
            Me.lblCharacterGrouping.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblCharacterGrouping.Location = New System.Drawing.Point(16, 200)
            Me.lblCharacterGrouping.Name = "lblCharacterGrouping"
            Me.lblCharacterGrouping.Size = New System.Drawing.Size(180, 20)
            Me.lblCharacterGrouping.TabIndex = 10
            Me.lblCharacterGrouping.Text = "Group characters by (0 = none):"
            '
            'nudCharacterGrouping
            '
            Me.nudCharacterGrouping.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
            Me.nudCharacterGrouping.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
            Me.nudCharacterGrouping.Location = New System.Drawing.Point(200, 198)
            Me.nudCharacterGrouping.Name = "nudCharacterGrouping"
            Me.nudCharacterGrouping.Size = New System.Drawing.Size(100, 23)
            Me.nudCharacterGrouping.TabIndex = 11
            '
            'tpBarcodeColors
            '
            Me.tpBarcodeColors.Controls.Add(Me.lblBarColor)
            Me.tpBarcodeColors.Controls.Add(Me.butBarColor)
            Me.tpBarcodeColors.Controls.Add(Me.lblBackColor)
            Me.tpBarcodeColors.Controls.Add(Me.butBackColor)
            Me.tpBarcodeColors.Controls.Add(Me.lblTextColor)
            Me.tpBarcodeColors.Controls.Add(Me.butTextColor)
            Me.tpBarcodeColors.Location = New System.Drawing.Point(4, 24)
            Me.tpBarcodeColors.Name = "tpBarcodeColors"
            Me.tpBarcodeColors.Padding = New System.Windows.Forms.Padding(3)
            Me.tpBarcodeColors.Size = New System.Drawing.Size(396, 333)
            Me.tpBarcodeColors.TabIndex = 3
            Me.tpBarcodeColors.Text = "Colors"
            Me.tpBarcodeColors.UseVisualStyleBackColor = True
            '
            'lblBarColor
            '
            Me.lblBarColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblBarColor.Location = New System.Drawing.Point(16, 20)
            Me.lblBarColor.Name = "lblBarColor"
            Me.lblBarColor.Size = New System.Drawing.Size(180, 20)
            Me.lblBarColor.TabIndex = 0
            Me.lblBarColor.Text = "Bars:"
            '
            'butBarColor
            '
            Me.butBarColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.butBarColor.Location = New System.Drawing.Point(200, 18)
            Me.butBarColor.Name = "butBarColor"
            Me.butBarColor.Size = New System.Drawing.Size(100, 25)
            Me.butBarColor.TabIndex = 1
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
            'lblTextColor
            '
            Me.lblTextColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblTextColor.Location = New System.Drawing.Point(16, 80)
            Me.lblTextColor.Name = "lblTextColor"
            Me.lblTextColor.Size = New System.Drawing.Size(180, 20)
            Me.lblTextColor.TabIndex = 4
            Me.lblTextColor.Text = "Text:"
            '
            'butTextColor
            '
            Me.butTextColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.butTextColor.Location = New System.Drawing.Point(200, 78)
            Me.butTextColor.Name = "butTextColor"
            Me.butTextColor.Size = New System.Drawing.Size(100, 25)
            Me.butTextColor.TabIndex = 5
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
            Me.Text = "Barcode Properties"
            CType(Me.nudBarHeight, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.nudXDimension, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.nudNarrowToWideRatio, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.nudLeftMargin, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.nudTopMargin, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.nudWhiteBarIncrease, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.nudBearerBarHorizontal, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.nudBearerBarVertical, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.nudFontSize, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.nudTextMargin, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.nudCharacterGrouping, System.ComponentModel.ISupportInitialize).EndInit()
            Me.tpBarcodeSize.ResumeLayout(False)
            Me.tpBarcodeEncoding.ResumeLayout(False)
            Me.tpBarcodeText.ResumeLayout(False)
            Me.tpBarcodeColors.ResumeLayout(False)
            Me.TabControl1.ResumeLayout(False)
            Me.ResumeLayout(False)
        End Sub

        Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
        Friend WithEvents tpBarcodeSize As System.Windows.Forms.TabPage
        Friend WithEvents tpBarcodeEncoding As System.Windows.Forms.TabPage
        Friend WithEvents tpBarcodeText As System.Windows.Forms.TabPage
        Friend WithEvents tpBarcodeColors As System.Windows.Forms.TabPage
        Friend WithEvents lblBarHeight As System.Windows.Forms.Label
        Friend WithEvents nudBarHeight As System.Windows.Forms.NumericUpDown
        Friend WithEvents lblXDimension As System.Windows.Forms.Label
        Friend WithEvents nudXDimension As System.Windows.Forms.NumericUpDown
        Friend WithEvents lblNarrowToWideRatio As System.Windows.Forms.Label
        Friend WithEvents nudNarrowToWideRatio As System.Windows.Forms.NumericUpDown
        Friend WithEvents lblLeftMargin As System.Windows.Forms.Label
        Friend WithEvents nudLeftMargin As System.Windows.Forms.NumericUpDown
        Friend WithEvents lblTopMargin As System.Windows.Forms.Label
        Friend WithEvents nudTopMargin As System.Windows.Forms.NumericUpDown
        Friend WithEvents lblWhiteBarIncrease As System.Windows.Forms.Label
        Friend WithEvents nudWhiteBarIncrease As System.Windows.Forms.NumericUpDown
        Friend WithEvents lblBearerBarHorizontal As System.Windows.Forms.Label
        Friend WithEvents nudBearerBarHorizontal As System.Windows.Forms.NumericUpDown
        Friend WithEvents lblBearerBarVertical As System.Windows.Forms.Label
        Friend WithEvents nudBearerBarVertical As System.Windows.Forms.NumericUpDown
        Friend WithEvents lblSymbology As System.Windows.Forms.Label
        Friend WithEvents cmbSymbology As System.Windows.Forms.ComboBox
        Friend WithEvents chkCheckCharacter As System.Windows.Forms.CheckBox
        Friend WithEvents lblCode128Set As System.Windows.Forms.Label
        Friend WithEvents cmbCode128Set As System.Windows.Forms.ComboBox
        Friend WithEvents chkApplyTilde As System.Windows.Forms.CheckBox
        Friend WithEvents lblUPCESystem As System.Windows.Forms.Label
        Friend WithEvents cmbUPCESystem As System.Windows.Forms.ComboBox
        Friend WithEvents chkShowText As System.Windows.Forms.CheckBox
        Friend WithEvents lblTextLocation As System.Windows.Forms.Label
        Friend WithEvents cmbTextLocation As System.Windows.Forms.ComboBox
        Friend WithEvents chkCheckCharacterInText As System.Windows.Forms.CheckBox
        Friend WithEvents lblFont As System.Windows.Forms.Label
        Friend WithEvents cmbFont As System.Windows.Forms.ComboBox
        Friend WithEvents lblFontSize As System.Windows.Forms.Label
        Friend WithEvents nudFontSize As System.Windows.Forms.NumericUpDown
        Friend WithEvents lblTextMargin As System.Windows.Forms.Label
        Friend WithEvents nudTextMargin As System.Windows.Forms.NumericUpDown
        Friend WithEvents lblCharacterGrouping As System.Windows.Forms.Label
        Friend WithEvents nudCharacterGrouping As System.Windows.Forms.NumericUpDown
        Friend WithEvents lblBarColor As System.Windows.Forms.Label
        Friend WithEvents butBarColor As System.Windows.Forms.Button
        Friend WithEvents lblBackColor As System.Windows.Forms.Label
        Friend WithEvents butBackColor As System.Windows.Forms.Button
        Friend WithEvents lblTextColor As System.Windows.Forms.Label
        Friend WithEvents butTextColor As System.Windows.Forms.Button
        Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog

    End Class

End Namespace
