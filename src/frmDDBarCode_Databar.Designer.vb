<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDDBarCode_Databar
    Inherits MidaDex.frmDDBarcodeControlBase

    Friend WithEvents lblSymbology As System.Windows.Forms.Label
    Friend WithEvents cmbSymbology As System.Windows.Forms.ComboBox
    Friend WithEvents lblCode128Set As System.Windows.Forms.Label
    Friend WithEvents cmbCode128Set As System.Windows.Forms.ComboBox
    Friend WithEvents lblUPCESystem As System.Windows.Forms.Label
    Friend WithEvents txUPCESystem As System.Windows.Forms.TextBox
    Friend WithEvents lblSuppSeparation As System.Windows.Forms.Label
    Friend WithEvents nbSuppSeparation As MidaDex.NumberBox
    Friend WithEvents lblSuppSeparationUnits As System.Windows.Forms.Label
    Friend WithEvents lblBarHeight As System.Windows.Forms.Label
    Friend WithEvents nbBarHeight As MidaDex.NumberBox
    Friend WithEvents lblBarHeightUnits As System.Windows.Forms.Label
    Friend WithEvents ckDataBarSuggestedHeight As System.Windows.Forms.CheckBox
    Friend WithEvents lblExpandedStackedSegments As System.Windows.Forms.Label
    Friend WithEvents nudExpandedStackedSegments As System.Windows.Forms.NumericUpDown
    Friend WithEvents tpText As System.Windows.Forms.TabPage
    Friend WithEvents ckShowText As System.Windows.Forms.CheckBox
    Friend WithEvents lblShowTextLocation As System.Windows.Forms.Label
    Friend WithEvents cmbShowTextLocation As System.Windows.Forms.ComboBox
    Friend WithEvents ckIncludeAIinHRText As System.Windows.Forms.CheckBox
    Friend WithEvents ckIncludeLinkageFlaginHRText As System.Windows.Forms.CheckBox
    Friend WithEvents lblTextFont As System.Windows.Forms.Label
    Friend WithEvents butTextFont As System.Windows.Forms.Button
    Friend WithEvents lblTextColor As System.Windows.Forms.Label
    Friend WithEvents butTextColor As System.Windows.Forms.Button
    Friend WithEvents lblTextMargin As System.Windows.Forms.Label
    Friend WithEvents nbTextMargin As MidaDex.NumberBox
    Friend WithEvents lblTextMarginUnits As System.Windows.Forms.Label
    Friend WithEvents lblCharacterGrouping As System.Windows.Forms.Label
    Friend WithEvents nudCharacterGrouping As System.Windows.Forms.NumericUpDown
    Friend WithEvents tpComposite As System.Windows.Forms.TabPage
    Friend WithEvents ckIsComposite As System.Windows.Forms.CheckBox
    Friend WithEvents lblCompositeMode As System.Windows.Forms.Label
    Friend WithEvents cmbCompositeMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblCompositeErrorCorrection As System.Windows.Forms.Label
    Friend WithEvents cmbCompositeErrorCorrection As System.Windows.Forms.ComboBox
    Friend WithEvents lblCompositeColumns As System.Windows.Forms.Label
    Friend WithEvents nudCompositeColumns As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblCompositeRows As System.Windows.Forms.Label
    Friend WithEvents nudCompositeRows As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblCompositeXtoYRatio As System.Windows.Forms.Label
    Friend WithEvents nudCompositeXtoYRatio As System.Windows.Forms.NumericUpDown
    Friend WithEvents ckTruncatePDF417 As System.Windows.Forms.CheckBox
    Friend WithEvents cmboEditedValue As System.Windows.Forms.ComboBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblSymbology = New System.Windows.Forms.Label
        Me.cmbSymbology = New System.Windows.Forms.ComboBox
        Me.lblCode128Set = New System.Windows.Forms.Label
        Me.cmbCode128Set = New System.Windows.Forms.ComboBox
        Me.lblUPCESystem = New System.Windows.Forms.Label
        Me.txUPCESystem = New System.Windows.Forms.TextBox
        Me.lblSuppSeparation = New System.Windows.Forms.Label
        Me.nbSuppSeparation = New MidaDex.NumberBox
        Me.lblSuppSeparationUnits = New System.Windows.Forms.Label
        Me.lblBarHeight = New System.Windows.Forms.Label
        Me.nbBarHeight = New MidaDex.NumberBox
        Me.lblBarHeightUnits = New System.Windows.Forms.Label
        Me.ckDataBarSuggestedHeight = New System.Windows.Forms.CheckBox
        Me.lblExpandedStackedSegments = New System.Windows.Forms.Label
        Me.nudExpandedStackedSegments = New System.Windows.Forms.NumericUpDown
        Me.tpText = New System.Windows.Forms.TabPage
        Me.ckShowText = New System.Windows.Forms.CheckBox
        Me.lblShowTextLocation = New System.Windows.Forms.Label
        Me.cmbShowTextLocation = New System.Windows.Forms.ComboBox
        Me.ckIncludeAIinHRText = New System.Windows.Forms.CheckBox
        Me.ckIncludeLinkageFlaginHRText = New System.Windows.Forms.CheckBox
        Me.lblTextFont = New System.Windows.Forms.Label
        Me.butTextFont = New System.Windows.Forms.Button
        Me.lblTextColor = New System.Windows.Forms.Label
        Me.butTextColor = New System.Windows.Forms.Button
        Me.lblTextMargin = New System.Windows.Forms.Label
        Me.nbTextMargin = New MidaDex.NumberBox
        Me.lblTextMarginUnits = New System.Windows.Forms.Label
        Me.lblCharacterGrouping = New System.Windows.Forms.Label
        Me.nudCharacterGrouping = New System.Windows.Forms.NumericUpDown
        Me.tpComposite = New System.Windows.Forms.TabPage
        Me.ckIsComposite = New System.Windows.Forms.CheckBox
        Me.lblCompositeMode = New System.Windows.Forms.Label
        Me.cmbCompositeMode = New System.Windows.Forms.ComboBox
        Me.lblCompositeErrorCorrection = New System.Windows.Forms.Label
        Me.cmbCompositeErrorCorrection = New System.Windows.Forms.ComboBox
        Me.lblCompositeColumns = New System.Windows.Forms.Label
        Me.nudCompositeColumns = New System.Windows.Forms.NumericUpDown
        Me.lblCompositeRows = New System.Windows.Forms.Label
        Me.nudCompositeRows = New System.Windows.Forms.NumericUpDown
        Me.lblCompositeXtoYRatio = New System.Windows.Forms.Label
        Me.nudCompositeXtoYRatio = New System.Windows.Forms.NumericUpDown
        Me.ckTruncatePDF417 = New System.Windows.Forms.CheckBox
        Me.cmboEditedValue = New System.Windows.Forms.ComboBox
        Me.TabControl1.SuspendLayout()
        Me.tpBarcode.SuspendLayout()
        CType(Me.nudExpandedStackedSegments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpText.SuspendLayout()
        CType(Me.nudCharacterGrouping, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpComposite.SuspendLayout()
        CType(Me.nudCompositeColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudCompositeRows, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudCompositeXtoYRatio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'tpBarcode
        Me.tpBarcode.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblSymbology, Me.cmbSymbology, Me.lblCode128Set, Me.cmbCode128Set})
        Me.tpBarcode.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblUPCESystem, Me.txUPCESystem, Me.lblSuppSeparation, Me.nbSuppSeparation})
        Me.tpBarcode.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblSuppSeparationUnits, Me.lblBarHeight, Me.nbBarHeight, Me.lblBarHeightUnits})
        Me.tpBarcode.Controls.AddRange(New System.Windows.Forms.Control() {Me.ckDataBarSuggestedHeight, Me.lblExpandedStackedSegments, Me.nudExpandedStackedSegments, Me.lblXDimension})
        Me.tpBarcode.Controls.AddRange(New System.Windows.Forms.Control() {Me.nbXDimension, Me.lblXDimensionUnits, Me.lblLeftMargin, Me.nbLeftMargin})
        Me.tpBarcode.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblLeftMarginUnits, Me.lblTopMargin, Me.nbTopMargin, Me.lblTopMarginUnits})
        Me.tpBarcode.Controls.AddRange(New System.Windows.Forms.Control() {Me.ckApplyTilde, Me.lblForeColor, Me.butForeColor, Me.lblBackColor})
        Me.tpBarcode.Controls.AddRange(New System.Windows.Forms.Control() {Me.butBackColor})
        Me.tpBarcode.Text = "DataBar"
        'lblSymbology
        Me.lblSymbology.AutoSize = True
        Me.lblSymbology.Location = New System.Drawing.Point(20, 18)
        Me.lblSymbology.Name = "lblSymbology"
        Me.lblSymbology.Text = "Symbology"
        'cmbSymbology
        Me.cmbSymbology.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSymbology.Location = New System.Drawing.Point(150, 14)
        Me.cmbSymbology.Name = "cmbSymbology"
        Me.cmbSymbology.Size = New System.Drawing.Size(220, 21)
        Me.ToolTip1.SetToolTip(Me.cmbSymbology, "The kind of barcode")
        'lblCode128Set
        Me.lblCode128Set.AutoSize = True
        Me.lblCode128Set.Location = New System.Drawing.Point(20, 46)
        Me.lblCode128Set.Name = "lblCode128Set"
        Me.lblCode128Set.Text = "Code 128 Set"
        'cmbCode128Set
        Me.cmbCode128Set.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCode128Set.Location = New System.Drawing.Point(150, 42)
        Me.cmbCode128Set.Name = "cmbCode128Set"
        Me.cmbCode128Set.Size = New System.Drawing.Size(120, 21)
        Me.ToolTip1.SetToolTip(Me.cmbCode128Set, "The Code 128 character set")
        'lblUPCESystem
        Me.lblUPCESystem.AutoSize = True
        Me.lblUPCESystem.Location = New System.Drawing.Point(20, 74)
        Me.lblUPCESystem.Name = "lblUPCESystem"
        Me.lblUPCESystem.Text = "UPC-E System"
        'txUPCESystem
        Me.txUPCESystem.Location = New System.Drawing.Point(150, 70)
        Me.txUPCESystem.Name = "txUPCESystem"
        Me.txUPCESystem.Size = New System.Drawing.Size(40, 20)
        Me.ToolTip1.SetToolTip(Me.txUPCESystem, "The UPC-E number system (0 or 1)")
        'lblSuppSeparation
        Me.lblSuppSeparation.AutoSize = True
        Me.lblSuppSeparation.Location = New System.Drawing.Point(20, 102)
        Me.lblSuppSeparation.Name = "lblSuppSeparation"
        Me.lblSuppSeparation.Text = "Add-on Gap"
        'nbSuppSeparation
        Me.nbSuppSeparation.Location = New System.Drawing.Point(150, 98)
        Me.nbSuppSeparation.Name = "nbSuppSeparation"
        Me.nbSuppSeparation.Size = New System.Drawing.Size(80, 20)
        Me.nbSuppSeparation.numberOfDecimalPlaces = 3
        Me.nbSuppSeparation.positiveNumbersOnly = True
        Me.ToolTip1.SetToolTip(Me.nbSuppSeparation, "The gap before an add-on symbol")
        'lblSuppSeparationUnits
        Me.lblSuppSeparationUnits.AutoSize = True
        Me.lblSuppSeparationUnits.Location = New System.Drawing.Point(236, 102)
        Me.lblSuppSeparationUnits.Name = "lblSuppSeparationUnits"
        'lblBarHeight
        Me.lblBarHeight.AutoSize = True
        Me.lblBarHeight.Location = New System.Drawing.Point(20, 130)
        Me.lblBarHeight.Name = "lblBarHeight"
        Me.lblBarHeight.Text = "Bar Height"
        'nbBarHeight
        Me.nbBarHeight.Location = New System.Drawing.Point(150, 126)
        Me.nbBarHeight.Name = "nbBarHeight"
        Me.nbBarHeight.Size = New System.Drawing.Size(80, 20)
        Me.nbBarHeight.numberOfDecimalPlaces = 3
        Me.nbBarHeight.positiveNumbersOnly = True
        Me.ToolTip1.SetToolTip(Me.nbBarHeight, "The height of the bars")
        'lblBarHeightUnits
        Me.lblBarHeightUnits.AutoSize = True
        Me.lblBarHeightUnits.Location = New System.Drawing.Point(236, 130)
        Me.lblBarHeightUnits.Name = "lblBarHeightUnits"
        'ckDataBarSuggestedHeight
        Me.ckDataBarSuggestedHeight.AutoSize = True
        Me.ckDataBarSuggestedHeight.Location = New System.Drawing.Point(280, 128)
        Me.ckDataBarSuggestedHeight.Name = "ckDataBarSuggestedHeight"
        Me.ckDataBarSuggestedHeight.Text = "Suggested"
        Me.ToolTip1.SetToolTip(Me.ckDataBarSuggestedHeight, "Use the height that the symbology suggests")
        'lblExpandedStackedSegments
        Me.lblExpandedStackedSegments.AutoSize = True
        Me.lblExpandedStackedSegments.Location = New System.Drawing.Point(20, 158)
        Me.lblExpandedStackedSegments.Name = "lblExpandedStackedSegments"
        Me.lblExpandedStackedSegments.Text = "Segments per Row"
        'nudExpandedStackedSegments
        Me.nudExpandedStackedSegments.Location = New System.Drawing.Point(150, 154)
        Me.nudExpandedStackedSegments.Name = "nudExpandedStackedSegments"
        Me.nudExpandedStackedSegments.Size = New System.Drawing.Size(60, 20)
        Me.nudExpandedStackedSegments.Maximum = New Decimal(New Integer() {22, 0, 0, 0})
        Me.ToolTip1.SetToolTip(Me.nudExpandedStackedSegments, "Segments in each row of a stacked expanded symbol")
        ' The settings of frmDDBarcodeControlBase, below this page's own.
        Me.lblXDimension.Location = New System.Drawing.Point(20, 186)
        Me.nbXDimension.Location = New System.Drawing.Point(150, 182)
        Me.lblXDimensionUnits.Location = New System.Drawing.Point(236, 186)
        Me.lblLeftMargin.Location = New System.Drawing.Point(20, 214)
        Me.nbLeftMargin.Location = New System.Drawing.Point(150, 210)
        Me.lblLeftMarginUnits.Location = New System.Drawing.Point(236, 214)
        Me.lblTopMargin.Location = New System.Drawing.Point(20, 242)
        Me.nbTopMargin.Location = New System.Drawing.Point(150, 238)
        Me.lblTopMarginUnits.Location = New System.Drawing.Point(236, 242)
        Me.ckApplyTilde.Location = New System.Drawing.Point(20, 266)
        Me.lblForeColor.Location = New System.Drawing.Point(20, 298)
        Me.butForeColor.Location = New System.Drawing.Point(150, 294)
        Me.lblBackColor.Location = New System.Drawing.Point(210, 298)
        Me.butBackColor.Location = New System.Drawing.Point(290, 294)
        Me.nbXDimension.Size = New System.Drawing.Size(80, 20)
        Me.nbLeftMargin.Size = New System.Drawing.Size(80, 20)
        Me.nbTopMargin.Size = New System.Drawing.Size(80, 20)
        'tpText
        Me.TabControl1.TabPages.Insert(2, Me.tpText)
        Me.tpText.BackColor = System.Drawing.SystemColors.Control
        Me.tpText.ForeColor = System.Drawing.Color.Black
        Me.tpText.Controls.AddRange(New System.Windows.Forms.Control() {Me.ckShowText, Me.lblShowTextLocation, Me.cmbShowTextLocation, Me.ckIncludeAIinHRText})
        Me.tpText.Controls.AddRange(New System.Windows.Forms.Control() {Me.ckIncludeLinkageFlaginHRText, Me.lblTextFont, Me.butTextFont, Me.lblTextColor})
        Me.tpText.Controls.AddRange(New System.Windows.Forms.Control() {Me.butTextColor, Me.lblTextMargin, Me.nbTextMargin, Me.lblTextMarginUnits})
        Me.tpText.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblCharacterGrouping, Me.nudCharacterGrouping})
        Me.tpText.Location = New System.Drawing.Point(4, 22)
        Me.tpText.Name = "tpText"
        Me.tpText.Size = New System.Drawing.Size(388, 348)
        Me.tpText.Text = "Text"
        'ckShowText
        Me.ckShowText.AutoSize = True
        Me.ckShowText.Location = New System.Drawing.Point(20, 20)
        Me.ckShowText.Name = "ckShowText"
        Me.ckShowText.Text = "Show the human readable text"
        'lblShowTextLocation
        Me.lblShowTextLocation.AutoSize = True
        Me.lblShowTextLocation.Location = New System.Drawing.Point(20, 50)
        Me.lblShowTextLocation.Name = "lblShowTextLocation"
        Me.lblShowTextLocation.Text = "Position"
        'cmbShowTextLocation
        Me.cmbShowTextLocation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbShowTextLocation.Location = New System.Drawing.Point(185, 46)
        Me.cmbShowTextLocation.Name = "cmbShowTextLocation"
        Me.cmbShowTextLocation.Size = New System.Drawing.Size(120, 21)
        Me.ToolTip1.SetToolTip(Me.cmbShowTextLocation, "Where the text is printed")
        'ckIncludeAIinHRText
        Me.ckIncludeAIinHRText.AutoSize = True
        Me.ckIncludeAIinHRText.Location = New System.Drawing.Point(20, 76)
        Me.ckIncludeAIinHRText.Name = "ckIncludeAIinHRText"
        Me.ckIncludeAIinHRText.Text = "Show application identifiers in the text"
        'ckIncludeLinkageFlaginHRText
        Me.ckIncludeLinkageFlaginHRText.AutoSize = True
        Me.ckIncludeLinkageFlaginHRText.Location = New System.Drawing.Point(20, 100)
        Me.ckIncludeLinkageFlaginHRText.Name = "ckIncludeLinkageFlaginHRText"
        Me.ckIncludeLinkageFlaginHRText.Text = "Show the linkage flag in the text"
        'lblTextFont
        Me.lblTextFont.AutoSize = True
        Me.lblTextFont.Location = New System.Drawing.Point(20, 132)
        Me.lblTextFont.Name = "lblTextFont"
        Me.lblTextFont.Text = "Font"
        'butTextFont
        Me.butTextFont.Location = New System.Drawing.Point(185, 128)
        Me.butTextFont.Name = "butTextFont"
        Me.butTextFont.Size = New System.Drawing.Size(200, 24)
        Me.ToolTip1.SetToolTip(Me.butTextFont, "The font of the text")
        'lblTextColor
        Me.lblTextColor.AutoSize = True
        Me.lblTextColor.Location = New System.Drawing.Point(20, 162)
        Me.lblTextColor.Name = "lblTextColor"
        Me.lblTextColor.Text = "Color"
        'butTextColor
        Me.butTextColor.Location = New System.Drawing.Point(185, 158)
        Me.butTextColor.Name = "butTextColor"
        Me.butTextColor.Size = New System.Drawing.Size(40, 22)
        Me.ToolTip1.SetToolTip(Me.butTextColor, "The color of the text")
        'lblTextMargin
        Me.lblTextMargin.AutoSize = True
        Me.lblTextMargin.Location = New System.Drawing.Point(20, 192)
        Me.lblTextMargin.Name = "lblTextMargin"
        Me.lblTextMargin.Text = "Text Margin"
        'nbTextMargin
        Me.nbTextMargin.Location = New System.Drawing.Point(185, 188)
        Me.nbTextMargin.Name = "nbTextMargin"
        Me.nbTextMargin.Size = New System.Drawing.Size(80, 20)
        Me.nbTextMargin.numberOfDecimalPlaces = 3
        Me.nbTextMargin.positiveNumbersOnly = True
        Me.ToolTip1.SetToolTip(Me.nbTextMargin, "The space between the bars and the text")
        'lblTextMarginUnits
        Me.lblTextMarginUnits.AutoSize = True
        Me.lblTextMarginUnits.Location = New System.Drawing.Point(271, 192)
        Me.lblTextMarginUnits.Name = "lblTextMarginUnits"
        'lblCharacterGrouping
        Me.lblCharacterGrouping.AutoSize = True
        Me.lblCharacterGrouping.Location = New System.Drawing.Point(20, 220)
        Me.lblCharacterGrouping.Name = "lblCharacterGrouping"
        Me.lblCharacterGrouping.Text = "Character Grouping"
        'nudCharacterGrouping
        Me.nudCharacterGrouping.Location = New System.Drawing.Point(185, 216)
        Me.nudCharacterGrouping.Name = "nudCharacterGrouping"
        Me.nudCharacterGrouping.Size = New System.Drawing.Size(60, 20)
        Me.nudCharacterGrouping.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.ToolTip1.SetToolTip(Me.nudCharacterGrouping, "Characters between spaces in the text (0 = no spaces)")
        'tpComposite
        Me.TabControl1.TabPages.Insert(3, Me.tpComposite)
        Me.tpComposite.BackColor = System.Drawing.SystemColors.Control
        Me.tpComposite.ForeColor = System.Drawing.Color.Black
        Me.tpComposite.Controls.AddRange(New System.Windows.Forms.Control() {Me.ckIsComposite, Me.lblCompositeMode, Me.cmbCompositeMode, Me.lblCompositeErrorCorrection})
        Me.tpComposite.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmbCompositeErrorCorrection, Me.lblCompositeColumns, Me.nudCompositeColumns, Me.lblCompositeRows})
        Me.tpComposite.Controls.AddRange(New System.Windows.Forms.Control() {Me.nudCompositeRows, Me.lblCompositeXtoYRatio, Me.nudCompositeXtoYRatio, Me.ckTruncatePDF417})
        Me.tpComposite.Location = New System.Drawing.Point(4, 22)
        Me.tpComposite.Name = "tpComposite"
        Me.tpComposite.Size = New System.Drawing.Size(388, 348)
        Me.tpComposite.Text = "Composite"
        'ckIsComposite
        Me.ckIsComposite.AutoSize = True
        Me.ckIsComposite.Location = New System.Drawing.Point(20, 20)
        Me.ckIsComposite.Name = "ckIsComposite"
        Me.ckIsComposite.Text = "Composite symbol (2D component above the bars)"
        Me.ToolTip1.SetToolTip(Me.ckIsComposite, "The composite data is set on the Value page")
        'lblCompositeMode
        Me.lblCompositeMode.AutoSize = True
        Me.lblCompositeMode.Location = New System.Drawing.Point(20, 52)
        Me.lblCompositeMode.Name = "lblCompositeMode"
        Me.lblCompositeMode.Text = "Compaction"
        'cmbCompositeMode
        Me.cmbCompositeMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCompositeMode.Location = New System.Drawing.Point(185, 48)
        Me.cmbCompositeMode.Name = "cmbCompositeMode"
        Me.cmbCompositeMode.Size = New System.Drawing.Size(150, 21)
        Me.ToolTip1.SetToolTip(Me.cmbCompositeMode, "How the composite data is packed")
        'lblCompositeErrorCorrection
        Me.lblCompositeErrorCorrection.AutoSize = True
        Me.lblCompositeErrorCorrection.Location = New System.Drawing.Point(20, 80)
        Me.lblCompositeErrorCorrection.Name = "lblCompositeErrorCorrection"
        Me.lblCompositeErrorCorrection.Text = "Error Correction"
        'cmbCompositeErrorCorrection
        Me.cmbCompositeErrorCorrection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCompositeErrorCorrection.Location = New System.Drawing.Point(185, 76)
        Me.cmbCompositeErrorCorrection.Name = "cmbCompositeErrorCorrection"
        Me.cmbCompositeErrorCorrection.Size = New System.Drawing.Size(150, 21)
        Me.ToolTip1.SetToolTip(Me.cmbCompositeErrorCorrection, "The error correction of the 2D component")
        'lblCompositeColumns
        Me.lblCompositeColumns.AutoSize = True
        Me.lblCompositeColumns.Location = New System.Drawing.Point(20, 108)
        Me.lblCompositeColumns.Name = "lblCompositeColumns"
        Me.lblCompositeColumns.Text = "Columns (0 = automatic)"
        'nudCompositeColumns
        Me.nudCompositeColumns.Location = New System.Drawing.Point(185, 104)
        Me.nudCompositeColumns.Name = "nudCompositeColumns"
        Me.nudCompositeColumns.Size = New System.Drawing.Size(60, 20)
        Me.nudCompositeColumns.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        'lblCompositeRows
        Me.lblCompositeRows.AutoSize = True
        Me.lblCompositeRows.Location = New System.Drawing.Point(20, 136)
        Me.lblCompositeRows.Name = "lblCompositeRows"
        Me.lblCompositeRows.Text = "Rows (0 = automatic)"
        'nudCompositeRows
        Me.nudCompositeRows.Location = New System.Drawing.Point(185, 132)
        Me.nudCompositeRows.Name = "nudCompositeRows"
        Me.nudCompositeRows.Size = New System.Drawing.Size(60, 20)
        Me.nudCompositeRows.Maximum = New Decimal(New Integer() {90, 0, 0, 0})
        'lblCompositeXtoYRatio
        Me.lblCompositeXtoYRatio.AutoSize = True
        Me.lblCompositeXtoYRatio.Location = New System.Drawing.Point(20, 164)
        Me.lblCompositeXtoYRatio.Name = "lblCompositeXtoYRatio"
        Me.lblCompositeXtoYRatio.Text = "Row Height (in X)"
        'nudCompositeXtoYRatio
        Me.nudCompositeXtoYRatio.Location = New System.Drawing.Point(185, 160)
        Me.nudCompositeXtoYRatio.Name = "nudCompositeXtoYRatio"
        Me.nudCompositeXtoYRatio.Size = New System.Drawing.Size(60, 20)
        Me.nudCompositeXtoYRatio.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudCompositeXtoYRatio.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.ToolTip1.SetToolTip(Me.nudCompositeXtoYRatio, "The height of a row as a multiple of the X dimension")
        'ckTruncatePDF417
        Me.ckTruncatePDF417.AutoSize = True
        Me.ckTruncatePDF417.Location = New System.Drawing.Point(20, 190)
        Me.ckTruncatePDF417.Name = "ckTruncatePDF417"
        Me.ckTruncatePDF417.Text = "Truncated"
        Me.ToolTip1.SetToolTip(Me.ckTruncatePDF417, "Leaves out the right row indicators and stop pattern")
        'cmboEditedValue
        Me.cmboEditedValue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboEditedValue.Location = New System.Drawing.Point(246, 7)
        Me.cmboEditedValue.Name = "cmboEditedValue"
        Me.cmboEditedValue.Size = New System.Drawing.Size(124, 21)
        Me.ToolTip1.SetToolTip(Me.cmboEditedValue, "The value page shows the data of the bars, or the data of the 2D composite component")
        'frmDDBarCode_Databar
        ' Mono keeps the tabs on one row; narrower tabs let all seven show.
        Me.TabControl1.Padding = New System.Drawing.Point(2, 3)
        Me.cmboValueType.Size = New System.Drawing.Size(128, 21)
        Me.tpValue.Controls.Add(Me.cmboEditedValue)
        Me.cmboEditedValue.Items.AddRange(New Object() {"Barcode Data", "Composite Data"})
        Me.Name = "frmDDBarCode_Databar"
        Me.Text = "DataBar Barcode Properties"
        Me.TabControl1.ResumeLayout(False)
        Me.tpBarcode.ResumeLayout(False)
        Me.tpBarcode.PerformLayout()
        CType(Me.nudExpandedStackedSegments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpText.ResumeLayout(False)
        Me.tpText.PerformLayout()
        CType(Me.nudCharacterGrouping, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpComposite.ResumeLayout(False)
        Me.tpComposite.PerformLayout()
        CType(Me.nudCompositeColumns, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudCompositeRows, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudCompositeXtoYRatio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
