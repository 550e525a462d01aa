Partial Class frmDDMicr
    Inherits frmDDLinkedSubComponent

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo L0
        Debugger.traceOut("IN-frmDDText:Dispose")
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If

        ColorDialog1.Dispose()
        MyBase.Dispose(disposing)

        Exit Sub
L0:
        Debugger.errorOut("frmDDText:Dispose", False, True, 0, Nothing)
        Debugger.traceOut("OUT-frmDDText:Dispose")
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDDMicr))
        Me.tpFont_Color = New System.Windows.Forms.TabPage()
        Me.cmboFontNames = New System.Windows.Forms.ComboBox()
        Me.nbFontSize = New MidaDex.NumberBox()
        Me.lbl13 = New System.Windows.Forms.Label()
        Me.lbl11 = New System.Windows.Forms.Label()
        Me.cmboIntensity = New System.Windows.Forms.ComboBox()
        Me.pbExampleMicr = New System.Windows.Forms.PictureBox()
        Me.nbCharacterSpacing = New MidaDex.NumberBox()
        Me.lblCharacterSpacing = New System.Windows.Forms.Label()
        Me.lblPrintIntensity = New System.Windows.Forms.Label()
        Me.TrackBarSize = New System.Windows.Forms.TrackBar()
        Me.gbTextAlignment = New System.Windows.Forms.GroupBox()
        Me.lblJustificationRight = New System.Windows.Forms.Label()
        Me.lblJustificationCenter = New System.Windows.Forms.Label()
        Me.lblJustificationLeft = New System.Windows.Forms.Label()
        Me.rbJustificationRight = New System.Windows.Forms.RadioButton()
        Me.rbJustificationCenter = New System.Windows.Forms.RadioButton()
        Me.rbJustificationLeft = New System.Windows.Forms.RadioButton()
        Me.lblFontName = New System.Windows.Forms.Label()
        Me.lblFontSize = New System.Windows.Forms.Label()
        Me.lblExampleText = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblResizeHorizontally = New System.Windows.Forms.Label()
        Me.lblShrinkToText = New System.Windows.Forms.Label()
        Me.rbAutoSizeHorizontally = New System.Windows.Forms.RadioButton()
        Me.rbShrinkToText = New System.Windows.Forms.RadioButton()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.butFontColor = New System.Windows.Forms.Button()
        Me.tpAnchor.SuspendLayout()
        Me.gbLinkedValue.SuspendLayout()
        Me.gbformulaValue.SuspendLayout()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudStartIndex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLength, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpValue.SuspendLayout()
        CType(Me.nudSourceColumn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbIncrementedValue.SuspendLayout()
        Me.gbStandardValue.SuspendLayout()
        Me.gbGlobalAppendValues.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tpPosition.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpFont_Color.SuspendLayout()
        CType(Me.pbExampleMicr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBarSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbTextAlignment.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblStartIndex
        '
        Me.lblStartIndex.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblStartIndex.Location = New System.Drawing.Point(11, 157)
        Me.ToolTip1.SetToolTip(Me.lblStartIndex, "First character to use from linked cell")
        '
        'lblLength
        '
        Me.lblLength.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblLength.Location = New System.Drawing.Point(115, 157)
        Me.ToolTip1.SetToolTip(Me.lblLength, "Number of characters to use from linked cell")
        '
        'lblFullLinkedCell
        '
        Me.lblFullLinkedCell.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblFullLinkedCell.Location = New System.Drawing.Point(27, 138)
        Me.ToolTip1.SetToolTip(Me.lblFullLinkedCell, "If checked, the full contents of the cell will be used")
        '
        'tpAnchor
        '
        Me.tpAnchor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'butAnchorBottomRight
        '
        Me.butAnchorBottomRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'butAnchorBottomCenter
        '
        Me.butAnchorBottomCenter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'butAnchorTopCenter
        '
        Me.butAnchorTopCenter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'butAnchorTopLeft
        '
        Me.butAnchorTopLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'butAnchorMiddleRight
        '
        Me.butAnchorMiddleRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'butAnchorMiddleCenter
        '
        Me.butAnchorMiddleCenter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'butAnchorMiddleLeft
        '
        Me.butAnchorMiddleLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'butAnchorBottomLeft
        '
        Me.butAnchorBottomLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'butAnchorTopRight
        '
        Me.butAnchorTopRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'GroupBox1
        '
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'lblAnchor
        '
        Me.lblAnchor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'gbLinkedValue
        '
        Me.gbLinkedValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.gbLinkedValue.Size = New System.Drawing.Size(352, 199)
        Me.ToolTip1.SetToolTip(Me.gbLinkedValue, "Value pulled from an externally linked datasource")
        '
        'gbformulaValue
        '
        Me.gbformulaValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.gbformulaValue.Location = New System.Drawing.Point(18, 60)
        Me.gbformulaValue.Size = New System.Drawing.Size(352, 0)
        Me.ToolTip1.SetToolTip(Me.gbformulaValue, "Formula used to calculate a value based on the Label Number  (ie L# * 3 + 1 & ""I" &
        "DAutomation"" & L# * 3 + 1)")
        '
        'DataGrid1
        '
        Me.DataGrid1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.DataGrid1.Size = New System.Drawing.Size(329, 110)
        Me.ToolTip1.SetToolTip(Me.DataGrid1, "Click the column to select")
        '
        'txExample
        '
        Me.txExample.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.txExample.Location = New System.Drawing.Point(202, 173)
        Me.txExample.Size = New System.Drawing.Size(140, 18)
        Me.ToolTip1.SetToolTip(Me.txExample, "The value used from the linked cell")
        '
        'nudStartIndex
        '
        Me.nudStartIndex.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.nudStartIndex.Location = New System.Drawing.Point(13, 173)
        Me.ToolTip1.SetToolTip(Me.nudStartIndex, "First character to use from linked cell")
        '
        'nudLength
        '
        Me.nudLength.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.nudLength.Location = New System.Drawing.Point(117, 173)
        Me.ToolTip1.SetToolTip(Me.nudLength, "Number of characters to use from linked cell")
        '
        'lblExample
        '
        Me.lblExample.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblExample.Location = New System.Drawing.Point(200, 157)
        Me.ToolTip1.SetToolTip(Me.lblExample, "The value used from the linked cell")
        '
        'chFullLinkedCell
        '
        Me.chFullLinkedCell.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.chFullLinkedCell.Location = New System.Drawing.Point(13, 139)
        Me.ToolTip1.SetToolTip(Me.chFullLinkedCell, "If checked, the full contents of the cell will be used")
        '
        'lblSourceColumn
        '
        Me.lblSourceColumn.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblSourceColumn.Location = New System.Drawing.Point(200, 139)
        Me.ToolTip1.SetToolTip(Me.lblSourceColumn, "Source Column (starting with zero)")
        '
        'tpValue
        '
        Me.tpValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.ToolTip1.SetToolTip(Me.tpValue, "Place your cursor over the text for a detailed description of the property")
        '
        'nudSourceColumn
        '
        Me.nudSourceColumn.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.nudSourceColumn.Location = New System.Drawing.Point(294, 133)
        Me.ToolTip1.SetToolTip(Me.nudSourceColumn, "Source Column (starting with zero)")
        '
        'lblValue
        '
        Me.lblValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblValue.Location = New System.Drawing.Point(10, 145)
        Me.ToolTip1.SetToolTip(Me.lblValue, "The calculated value at the current label based on the above formula")
        '
        'txValue
        '
        Me.txValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.txValue.Location = New System.Drawing.Point(10, 265)
        Me.txValue.Size = New System.Drawing.Size(910, 34)
        Me.ToolTip1.SetToolTip(Me.txValue, "The calculated value at the current label based on the above formula")
        '
        'FormulaControl1
        '
        Me.FormulaControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.FormulaControl1.Size = New System.Drawing.Size(332, 120)
        Me.ToolTip1.SetToolTip(Me.FormulaControl1, "Formula used to calculate a value")
        '
        'lblValueType
        '
        Me.lblValueType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblValueType.Location = New System.Drawing.Point(43, 12)
        '
        'txPrefix
        '
        Me.txPrefix.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.txPrefix.Location = New System.Drawing.Point(47, 20)
        Me.txPrefix.Size = New System.Drawing.Size(118, 18)
        Me.ToolTip1.SetToolTip(Me.txPrefix, "Appended prefix to the above value")
        '
        'lblPrefix
        '
        Me.lblPrefix.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblPrefix.Location = New System.Drawing.Point(9, 26)
        Me.ToolTip1.SetToolTip(Me.lblPrefix, "Appended prefix to the above value")
        '
        'lblSuffix
        '
        Me.lblSuffix.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblSuffix.Location = New System.Drawing.Point(185, 27)
        Me.ToolTip1.SetToolTip(Me.lblSuffix, "Appended suffix to the above value")
        '
        'txSuffix
        '
        Me.txSuffix.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.txSuffix.Location = New System.Drawing.Point(222, 20)
        Me.txSuffix.Size = New System.Drawing.Size(118, 18)
        Me.ToolTip1.SetToolTip(Me.txSuffix, "Appended suffix to the above value")
        '
        'cmboValueType
        '
        Me.cmboValueType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.cmboValueType.Location = New System.Drawing.Point(112, 7)
        Me.cmboValueType.Size = New System.Drawing.Size(258, 20)
        Me.ToolTip1.SetToolTip(Me.cmboValueType, "Standard: Constant Text, Incremented: Changing by a constant value, Formula: Adva" &
        "nced calculation based on label number, External Data: Pulls from an external da" &
        "tasource")
        '
        'cmboTableName
        '
        Me.cmboTableName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.cmboTableName.Location = New System.Drawing.Point(112, 34)
        Me.cmboTableName.Size = New System.Drawing.Size(258, 20)
        Me.ToolTip1.SetToolTip(Me.cmboTableName, "Identifies the linked external datasource")
        '
        'lblTableName
        '
        Me.lblTableName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblTableName.Location = New System.Drawing.Point(36, 39)
        '
        'gbIncrementedValue
        '
        Me.gbIncrementedValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.gbIncrementedValue.Location = New System.Drawing.Point(18, 60)
        Me.gbIncrementedValue.Size = New System.Drawing.Size(352, 199)
        Me.ToolTip1.SetToolTip(Me.gbIncrementedValue, "Incremented Value")
        '
        'nbStepValue
        '
        Me.nbStepValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.nbStepValue.Size = New System.Drawing.Size(245, 21)
        Me.ToolTip1.SetToolTip(Me.nbStepValue, "Represents the amount the value will change on every label")
        '
        'nb_fv_StartValue
        '
        Me.nb_fv_StartValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.nb_fv_StartValue.Size = New System.Drawing.Size(245, 21)
        Me.ToolTip1.SetToolTip(Me.nb_fv_StartValue, "Initial value (value of the first label)")
        '
        'lblStepValue
        '
        Me.lblStepValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblStepValue.Location = New System.Drawing.Point(54, 48)
        Me.ToolTip1.SetToolTip(Me.lblStepValue, "Represents the amount the value will change on every label")
        '
        'lblStartValue
        '
        Me.lblStartValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblStartValue.Location = New System.Drawing.Point(20, 23)
        Me.ToolTip1.SetToolTip(Me.lblStartValue, "Initial value (value of the first label)")
        '
        'gbStandardValue
        '
        Me.gbStandardValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.gbStandardValue.Location = New System.Drawing.Point(18, 60)
        Me.gbStandardValue.Size = New System.Drawing.Size(352, 199)
        Me.ToolTip1.SetToolTip(Me.gbStandardValue, "Constant Value")
        '
        'tx_SV_StandardValue
        '
        Me.tx_SV_StandardValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.tx_SV_StandardValue.Size = New System.Drawing.Size(332, 170)
        Me.ToolTip1.SetToolTip(Me.tx_SV_StandardValue, "Constant Value")
        '
        'gbGlobalAppendValues
        '
        Me.gbGlobalAppendValues.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.gbGlobalAppendValues.Location = New System.Drawing.Point(18, 269)
        Me.gbGlobalAppendValues.Size = New System.Drawing.Size(352, 49)
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tpFont_Color)
        Me.TabControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.ToolTip1.SetToolTip(Me.TabControl1, "Place your cursor over the text for a detailed description of the property")
        Me.TabControl1.Controls.SetChildIndex(Me.tpAnchor, 0)
        Me.TabControl1.Controls.SetChildIndex(Me.tpValue, 0)
        Me.TabControl1.Controls.SetChildIndex(Me.tpPosition, 0)
        Me.TabControl1.Controls.SetChildIndex(Me.tpFont_Color, 0)
        '
        'butOK
        '
        Me.butOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.ToolTip1.SetToolTip(Me.butOK, "Applies and Closes")
        '
        'butCancel
        '
        Me.butCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.ToolTip1.SetToolTip(Me.butCancel, "Cancels configuration changes")
        '
        'butApply
        '
        Me.butApply.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.ToolTip1.SetToolTip(Me.butApply, "Applies configuration changes")
        '
        'tpPosition
        '
        Me.tpPosition.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        '
        'PictureBox1
        '
        Me.PictureBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.PictureBox1.Location = New System.Drawing.Point(288, 205)
        Me.PictureBox1.Size = New System.Drawing.Size(115, 92)
        '
        'tpFont_Color
        '
        Me.tpFont_Color.Controls.Add(Me.cmboFontNames)
        Me.tpFont_Color.Controls.Add(Me.nbFontSize)
        Me.tpFont_Color.Controls.Add(Me.lbl13)
        Me.tpFont_Color.Controls.Add(Me.lbl11)
        Me.tpFont_Color.Controls.Add(Me.cmboIntensity)
        Me.tpFont_Color.Controls.Add(Me.pbExampleMicr)
        Me.tpFont_Color.Controls.Add(Me.nbCharacterSpacing)
        Me.tpFont_Color.Controls.Add(Me.lblCharacterSpacing)
        Me.tpFont_Color.Controls.Add(Me.lblPrintIntensity)
        Me.tpFont_Color.Controls.Add(Me.TrackBarSize)
        Me.tpFont_Color.Controls.Add(Me.gbTextAlignment)
        Me.tpFont_Color.Controls.Add(Me.GroupBox2)
        Me.tpFont_Color.Controls.Add(Me.lblFontName)
        Me.tpFont_Color.Controls.Add(Me.lblFontSize)
        Me.tpFont_Color.Controls.Add(Me.lblExampleText)
        Me.tpFont_Color.Controls.Add(Me.butFontColor)
        Me.tpFont_Color.ForeColor = System.Drawing.Color.Black
        Me.tpFont_Color.Location = New System.Drawing.Point(4, 22)
        Me.tpFont_Color.Name = "tpFont_Color"
        Me.tpFont_Color.Size = New System.Drawing.Size(388, 348)
        Me.tpFont_Color.TabIndex = 2
        Me.tpFont_Color.Text = "MICR Properties"
        Me.ToolTip1.SetToolTip(Me.tpFont_Color, "Place your cursor over the text for a detailed description of the property")
        '
        'cmboFontNames
        '
        Me.cmboFontNames.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmboFontNames.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cmboFontNames.Location = New System.Drawing.Point(18, 26)
        Me.cmboFontNames.Name = "cmboFontNames"
        Me.cmboFontNames.Size = New System.Drawing.Size(175, 152)
        Me.cmboFontNames.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cmboFontNames, "The font name of the text")
        '
        'nbFontSize
        '
        Me.nbFontSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nbFontSize.Enabled = False
        Me.nbFontSize.Location = New System.Drawing.Point(320, 107)
        Me.nbFontSize.Name = "nbFontSize"
        Me.nbFontSize.numberOfDecimalPlaces = 3
        Me.nbFontSize.positiveNumbersOnly = False
        Me.nbFontSize.Size = New System.Drawing.Size(54, 20)
        Me.nbFontSize.TabIndex = 48
        Me.nbFontSize.TabStop = False
        Me.ToolTip1.SetToolTip(Me.nbFontSize, "The number of inches between each character. The default is .06 inches to allow fo" &
        "r the optimal 8 characters per inch threshold.")
        Me.nbFontSize.Visible = False
        '
        'lbl13
        '
        Me.lbl13.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lbl13.AutoSize = True
        Me.lbl13.Location = New System.Drawing.Point(353, 211)
        Me.lbl13.Name = "lbl13"
        Me.lbl13.Size = New System.Drawing.Size(21, 15)
        Me.lbl13.TabIndex = 21
        Me.lbl13.Text = "13"
        Me.ToolTip1.SetToolTip(Me.lbl13, "The size of the text (in points)")
        '
        'lbl11
        '
        Me.lbl11.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lbl11.AutoSize = True
        Me.lbl11.Location = New System.Drawing.Point(30, 211)
        Me.lbl11.Name = "lbl11"
        Me.lbl11.Size = New System.Drawing.Size(21, 15)
        Me.lbl11.TabIndex = 20
        Me.lbl11.Text = "11"
        Me.ToolTip1.SetToolTip(Me.lbl11, "The size of the text (in points)")
        '
        'cmboIntensity
        '
        Me.cmboIntensity.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmboIntensity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboIntensity.Items.AddRange(New Object() {"Maximum", "Nominal", "Minimum"})
        Me.cmboIntensity.Location = New System.Drawing.Point(288, 52)
        Me.cmboIntensity.Name = "cmboIntensity"
        Me.cmboIntensity.Size = New System.Drawing.Size(86, 23)
        Me.cmboIntensity.TabIndex = 47
        Me.cmboIntensity.Visible = False
        '
        'pbExampleMicr
        '
        Me.pbExampleMicr.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.pbExampleMicr.BackColor = System.Drawing.Color.Transparent
        Me.pbExampleMicr.Location = New System.Drawing.Point(18, 213)
        Me.pbExampleMicr.Name = "pbExampleMicr"
        Me.pbExampleMicr.Size = New System.Drawing.Size(355, 26)
        Me.pbExampleMicr.TabIndex = 46
        Me.pbExampleMicr.TabStop = False
        Me.pbExampleMicr.Visible = False
        '
        'nbCharacterSpacing
        '
        Me.nbCharacterSpacing.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nbCharacterSpacing.Location = New System.Drawing.Point(320, 81)
        Me.nbCharacterSpacing.Name = "nbCharacterSpacing"
        Me.nbCharacterSpacing.numberOfDecimalPlaces = 3
        Me.nbCharacterSpacing.positiveNumbersOnly = False
        Me.nbCharacterSpacing.Size = New System.Drawing.Size(54, 20)
        Me.nbCharacterSpacing.TabIndex = 31
        Me.nbCharacterSpacing.TabStop = False
        Me.ToolTip1.SetToolTip(Me.nbCharacterSpacing, "The number of inches between each character. The default is .06 inches to allow fo" &
        "r the optimal 8 characters per inch threshold.")
        Me.nbCharacterSpacing.Visible = False
        '
        'lblCharacterSpacing
        '
        Me.lblCharacterSpacing.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCharacterSpacing.AutoSize = True
        Me.lblCharacterSpacing.Location = New System.Drawing.Point(233, 86)
        Me.lblCharacterSpacing.Name = "lblCharacterSpacing"
        Me.lblCharacterSpacing.Size = New System.Drawing.Size(108, 15)
        Me.lblCharacterSpacing.TabIndex = 33
        Me.lblCharacterSpacing.Text = "Character Spacing"
        Me.ToolTip1.SetToolTip(Me.lblCharacterSpacing, "The number of inches between each character. The default is .06 inches to allow fo" &
        "r the optimal 8 characters per inch threshold.")
        Me.lblCharacterSpacing.Visible = False
        '
        'lblPrintIntensity
        '
        Me.lblPrintIntensity.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPrintIntensity.AutoSize = True
        Me.lblPrintIntensity.Location = New System.Drawing.Point(220, 60)
        Me.lblPrintIntensity.Name = "lblPrintIntensity"
        Me.lblPrintIntensity.Size = New System.Drawing.Size(79, 15)
        Me.lblPrintIntensity.TabIndex = 23
        Me.lblPrintIntensity.Text = "Print Intensity"
        Me.ToolTip1.SetToolTip(Me.lblPrintIntensity, "The intensity or darkness of the characters. There are 3 values that range from da" &
        "rkest to lightest and they are Maximum, Nominal, and Minimum")
        Me.lblPrintIntensity.Visible = False
        '
        'TrackBarSize
        '
        Me.TrackBarSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TrackBarSize.LargeChange = 10
        Me.TrackBarSize.Location = New System.Drawing.Point(19, 178)
        Me.TrackBarSize.Maximum = 1300
        Me.TrackBarSize.Minimum = 1100
        Me.TrackBarSize.Name = "TrackBarSize"
        Me.TrackBarSize.Size = New System.Drawing.Size(355, 45)
        Me.TrackBarSize.TabIndex = 19
        Me.TrackBarSize.TickFrequency = 10
        Me.TrackBarSize.Value = 1200
        '
        'gbTextAlignment
        '
        Me.gbTextAlignment.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbTextAlignment.Controls.Add(Me.lblJustificationRight)
        Me.gbTextAlignment.Controls.Add(Me.lblJustificationCenter)
        Me.gbTextAlignment.Controls.Add(Me.lblJustificationLeft)
        Me.gbTextAlignment.Controls.Add(Me.rbJustificationRight)
        Me.gbTextAlignment.Controls.Add(Me.rbJustificationCenter)
        Me.gbTextAlignment.Controls.Add(Me.rbJustificationLeft)
        Me.gbTextAlignment.Location = New System.Drawing.Point(207, 263)
        Me.gbTextAlignment.Name = "gbTextAlignment"
        Me.gbTextAlignment.Size = New System.Drawing.Size(167, 78)
        Me.gbTextAlignment.TabIndex = 17
        Me.gbTextAlignment.TabStop = False
        Me.gbTextAlignment.Text = "Text Justification"
        Me.ToolTip1.SetToolTip(Me.gbTextAlignment, "Text justification within the component")
        '
        'lblJustificationRight
        '
        Me.lblJustificationRight.AutoSize = True
        Me.lblJustificationRight.Location = New System.Drawing.Point(26, 52)
        Me.lblJustificationRight.Name = "lblJustificationRight"
        Me.lblJustificationRight.Size = New System.Drawing.Size(36, 15)
        Me.lblJustificationRight.TabIndex = 26
        Me.lblJustificationRight.Text = "Right"
        Me.ToolTip1.SetToolTip(Me.lblJustificationRight, "Right justification")
        '
        'lblJustificationCenter
        '
        Me.lblJustificationCenter.AutoSize = True
        Me.lblJustificationCenter.Location = New System.Drawing.Point(26, 35)
        Me.lblJustificationCenter.Name = "lblJustificationCenter"
        Me.lblJustificationCenter.Size = New System.Drawing.Size(43, 15)
        Me.lblJustificationCenter.TabIndex = 25
        Me.lblJustificationCenter.Text = "Center"
        Me.ToolTip1.SetToolTip(Me.lblJustificationCenter, "Center justification")
        '
        'lblJustificationLeft
        '
        Me.lblJustificationLeft.AutoSize = True
        Me.lblJustificationLeft.Location = New System.Drawing.Point(26, 18)
        Me.lblJustificationLeft.Name = "lblJustificationLeft"
        Me.lblJustificationLeft.Size = New System.Drawing.Size(27, 15)
        Me.lblJustificationLeft.TabIndex = 24
        Me.lblJustificationLeft.Text = "Left"
        Me.ToolTip1.SetToolTip(Me.lblJustificationLeft, "Left justification")
        '
        'rbJustificationRight
        '
        Me.rbJustificationRight.Location = New System.Drawing.Point(10, 52)
        Me.rbJustificationRight.Name = "rbJustificationRight"
        Me.rbJustificationRight.Size = New System.Drawing.Size(12, 12)
        Me.rbJustificationRight.TabIndex = 19
        '
        'rbJustificationCenter
        '
        Me.rbJustificationCenter.Location = New System.Drawing.Point(10, 35)
        Me.rbJustificationCenter.Name = "rbJustificationCenter"
        Me.rbJustificationCenter.Size = New System.Drawing.Size(12, 12)
        Me.rbJustificationCenter.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.rbJustificationCenter, "Center justification")
        '
        'rbJustificationLeft
        '
        Me.rbJustificationLeft.Location = New System.Drawing.Point(10, 18)
        Me.rbJustificationLeft.Name = "rbJustificationLeft"
        Me.rbJustificationLeft.Size = New System.Drawing.Size(12, 12)
        Me.rbJustificationLeft.TabIndex = 17
        Me.ToolTip1.SetToolTip(Me.rbJustificationLeft, "Left justification")
        '
        'lblFontName
        '
        Me.lblFontName.AutoSize = True
        Me.lblFontName.Location = New System.Drawing.Point(17, 11)
        Me.lblFontName.Name = "lblFontName"
        Me.lblFontName.Size = New System.Drawing.Size(67, 15)
        Me.lblFontName.TabIndex = 13
        Me.lblFontName.Text = "MICR Type"
        Me.ToolTip1.SetToolTip(Me.lblFontName, "The font name of the text")
        '
        'lblFontSize
        '
        Me.lblFontSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFontSize.AutoSize = True
        Me.lblFontSize.Location = New System.Drawing.Point(263, 112)
        Me.lblFontSize.Name = "lblFontSize"
        Me.lblFontSize.Size = New System.Drawing.Size(65, 15)
        Me.lblFontSize.TabIndex = 10
        Me.lblFontSize.Text = "MICR Size"
        Me.ToolTip1.SetToolTip(Me.lblFontSize, "The size of the text (in points)")
        '
        'butFontColor
        '
        Me.butFontColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butFontColor.Location = New System.Drawing.Point(245, 140)
        Me.butFontColor.Name = "butFontColor"
        Me.butFontColor.Size = New System.Drawing.Size(129, 26)
        Me.butFontColor.TabIndex = 34
        Me.butFontColor.Text = "Text Color"
        Me.ToolTip1.SetToolTip(Me.butFontColor, "Select the text color")
        '
        'lblExampleText
        '
        Me.lblExampleText.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblExampleText.Location = New System.Drawing.Point(19, 220)
        Me.lblExampleText.Name = "lblExampleText"
        Me.lblExampleText.Size = New System.Drawing.Size(355, 26)
        Me.lblExampleText.TabIndex = 2
        Me.lblExampleText.Text = "0123456789ABCD"
        Me.lblExampleText.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.lblResizeHorizontally)
        Me.GroupBox2.Controls.Add(Me.lblShrinkToText)
        Me.GroupBox2.Controls.Add(Me.rbAutoSizeHorizontally)
        Me.GroupBox2.Controls.Add(Me.rbShrinkToText)
        Me.GroupBox2.Location = New System.Drawing.Point(19, 263)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(174, 78)
        Me.GroupBox2.TabIndex = 18
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Component Autosizing"
        '
        'lblResizeHorizontally
        '
        Me.lblResizeHorizontally.AutoSize = True
        Me.lblResizeHorizontally.Location = New System.Drawing.Point(28, 40)
        Me.lblResizeHorizontally.Name = "lblResizeHorizontally"
        Me.lblResizeHorizontally.Size = New System.Drawing.Size(96, 13)
        Me.lblResizeHorizontally.TabIndex = 26
        Me.lblResizeHorizontally.Text = "Resize Horizontally"
        Me.ToolTip1.SetToolTip(Me.lblResizeHorizontally, "The component width will automatically match the width of the longest text line")
        '
        'lblShrinkToText
        '
        Me.lblShrinkToText.AutoSize = True
        Me.lblShrinkToText.Location = New System.Drawing.Point(28, 23)
        Me.lblShrinkToText.Name = "lblShrinkToText"
        Me.lblShrinkToText.Size = New System.Drawing.Size(73, 13)
        Me.lblShrinkToText.TabIndex = 25
        Me.lblShrinkToText.Text = "Shrink to Text"
        Me.ToolTip1.SetToolTip(Me.lblShrinkToText, "The component will automatically resize to the size of the text")
        '
        'rbAutoSizeHorizontally
        '
        Me.rbAutoSizeHorizontally.Location = New System.Drawing.Point(10, 43)
        Me.rbAutoSizeHorizontally.Name = "rbAutoSizeHorizontally"
        Me.rbAutoSizeHorizontally.Size = New System.Drawing.Size(12, 12)
        Me.rbAutoSizeHorizontally.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.rbAutoSizeHorizontally, "The component width will automatically match the width of the longest text line")
        '
        'rbShrinkToText
        '
        Me.rbShrinkToText.Location = New System.Drawing.Point(10, 26)
        Me.rbShrinkToText.Name = "rbShrinkToText"
        Me.rbShrinkToText.Size = New System.Drawing.Size(12, 12)
        Me.rbShrinkToText.TabIndex = 17
        Me.ToolTip1.SetToolTip(Me.rbShrinkToText, "The component will automatically resize to the size of the text")
        '
        'frmDDMicr
        '
        Me.ClientSize = New System.Drawing.Size(420, 450)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDDMicr"
        Me.Text = "MICR Properties"
        Me.ToolTip1.SetToolTip(Me, "Place your cursor over the text for a detailed description of the property")
        Me.tpAnchor.ResumeLayout(False)
        Me.tpAnchor.PerformLayout()
        Me.gbLinkedValue.ResumeLayout(False)
        Me.gbLinkedValue.PerformLayout()
        Me.gbformulaValue.ResumeLayout(False)
        Me.gbformulaValue.PerformLayout()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudStartIndex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLength, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpValue.ResumeLayout(False)
        Me.tpValue.PerformLayout()
        CType(Me.nudSourceColumn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbIncrementedValue.ResumeLayout(False)
        Me.gbIncrementedValue.PerformLayout()
        Me.gbStandardValue.ResumeLayout(False)
        Me.gbStandardValue.PerformLayout()
        Me.gbGlobalAppendValues.ResumeLayout(False)
        Me.gbGlobalAppendValues.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.tpPosition.ResumeLayout(False)
        Me.tpPosition.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpFont_Color.ResumeLayout(False)
        Me.tpFont_Color.PerformLayout()
        CType(Me.pbExampleMicr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBarSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbTextAlignment.ResumeLayout(False)
        Me.gbTextAlignment.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblJustificationRight As System.Windows.Forms.Label
    Friend WithEvents lblJustificationCenter As System.Windows.Forms.Label
    Friend WithEvents lblJustificationLeft As System.Windows.Forms.Label
    Friend WithEvents lblResizeHorizontally As System.Windows.Forms.Label
    Friend WithEvents lblShrinkToText As System.Windows.Forms.Label
    Protected WithEvents nbFontSize As MidaDex.NumberBox
    Private components As System.ComponentModel.IContainer
    Friend WithEvents lblExampleText As System.Windows.Forms.Label
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents butFontColor As System.Windows.Forms.Button
    Friend WithEvents lblFontSize As System.Windows.Forms.Label
    Friend WithEvents cmboFontNames As System.Windows.Forms.ComboBox
    Friend WithEvents lblFontName As System.Windows.Forms.Label
    Friend WithEvents gbTextAlignment As System.Windows.Forms.GroupBox
    Friend WithEvents rbJustificationRight As System.Windows.Forms.RadioButton
    Friend WithEvents rbJustificationCenter As System.Windows.Forms.RadioButton
    Friend WithEvents rbJustificationLeft As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbAutoSizeHorizontally As System.Windows.Forms.RadioButton
    Friend WithEvents rbShrinkToText As System.Windows.Forms.RadioButton
    Protected WithEvents tpFont_Color As System.Windows.Forms.TabPage
    Friend WithEvents TrackBarSize As System.Windows.Forms.TrackBar
    Friend WithEvents lbl11 As System.Windows.Forms.Label
    Friend WithEvents lbl13 As System.Windows.Forms.Label
    Protected WithEvents nbCharacterSpacing As MidaDex.NumberBox
    Friend WithEvents lblCharacterSpacing As System.Windows.Forms.Label
    Friend WithEvents pbExampleMicr As System.Windows.Forms.PictureBox
    Friend WithEvents lblPrintIntensity As System.Windows.Forms.Label
    Friend WithEvents cmboIntensity As System.Windows.Forms.ComboBox

End Class
