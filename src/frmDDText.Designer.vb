<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDDText
    Inherits frmDDLinkedSubComponent

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo ErrorHandler

        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        If ColorDialog1 IsNot Nothing Then
            ColorDialog1.Dispose()
        End If

        MyBase.Dispose(disposing)

        Exit Sub
ErrorHandler:
        errorOut("frmDDText:Dispose", False, True, 0, Nothing)
    End Sub
    Friend WithEvents lblExampleText As System.Windows.Forms.Label
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents butTextColor As System.Windows.Forms.Button
    Friend WithEvents cmboFontNames As System.Windows.Forms.ComboBox
    Friend WithEvents lblFontName As System.Windows.Forms.Label
    Friend WithEvents gbTextAlignment As System.Windows.Forms.GroupBox
    Friend WithEvents rbJustificationRight As System.Windows.Forms.RadioButton
    Friend WithEvents rbJustificationCenter As System.Windows.Forms.RadioButton
    Friend WithEvents rbJustificationLeft As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbAutoWordWrap As System.Windows.Forms.RadioButton
    Friend WithEvents rbAutoSizeHorizontally As System.Windows.Forms.RadioButton
    Friend WithEvents rbShrinkToText As System.Windows.Forms.RadioButton
    Friend WithEvents lblAutoSizingResizeHorizontally As System.Windows.Forms.Label
    Friend WithEvents lblAutoSizingWordWrap As System.Windows.Forms.Label
    Friend WithEvents lblAutoSizingShinkToText As System.Windows.Forms.Label
    Friend WithEvents lblJustificationLeft As System.Windows.Forms.Label
    Friend WithEvents lblJustificationCenter As System.Windows.Forms.Label
    Friend WithEvents lblJustificationRight As System.Windows.Forms.Label
    Friend WithEvents panelFontAttributes As System.Windows.Forms.Panel
    Friend WithEvents cmboFontSize As System.Windows.Forms.ComboBox
    Friend WithEvents lblStrikeout As System.Windows.Forms.Label
    Friend WithEvents lblUnderline As System.Windows.Forms.Label
    Friend WithEvents lblItalics As System.Windows.Forms.Label
    Friend WithEvents lblBold As System.Windows.Forms.Label
    Friend WithEvents lblFontSize As System.Windows.Forms.Label
    Friend WithEvents ckUnderline As System.Windows.Forms.CheckBox
    Friend WithEvents ckItalics As System.Windows.Forms.CheckBox
    Friend WithEvents ckBold As System.Windows.Forms.CheckBox
    Friend WithEvents ckStrikeout As System.Windows.Forms.CheckBox
    Protected WithEvents tpFont_Color As System.Windows.Forms.TabPage

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDDText))
        Me.tpFont_Color = New System.Windows.Forms.TabPage
        Me.panelFontAttributes = New System.Windows.Forms.Panel
        Me.cmboFontSize = New System.Windows.Forms.ComboBox
        Me.lblStrikeout = New System.Windows.Forms.Label
        Me.lblUnderline = New System.Windows.Forms.Label
        Me.lblItalics = New System.Windows.Forms.Label
        Me.lblBold = New System.Windows.Forms.Label
        Me.lblFontSize = New System.Windows.Forms.Label
        Me.ckUnderline = New System.Windows.Forms.CheckBox
        Me.ckItalics = New System.Windows.Forms.CheckBox
        Me.ckBold = New System.Windows.Forms.CheckBox
        Me.ckStrikeout = New System.Windows.Forms.CheckBox
        Me.cmboFontNames = New System.Windows.Forms.ComboBox
        Me.gbTextAlignment = New System.Windows.Forms.GroupBox
        Me.lblJustificationLeft = New System.Windows.Forms.Label
        Me.lblJustificationCenter = New System.Windows.Forms.Label
        Me.lblJustificationRight = New System.Windows.Forms.Label
        Me.rbJustificationRight = New System.Windows.Forms.RadioButton
        Me.rbJustificationCenter = New System.Windows.Forms.RadioButton
        Me.rbJustificationLeft = New System.Windows.Forms.RadioButton
        Me.lblFontName = New System.Windows.Forms.Label
        Me.lblExampleText = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lblAutoSizingResizeHorizontally = New System.Windows.Forms.Label
        Me.lblAutoSizingWordWrap = New System.Windows.Forms.Label
        Me.lblAutoSizingShinkToText = New System.Windows.Forms.Label
        Me.rbAutoWordWrap = New System.Windows.Forms.RadioButton
        Me.rbAutoSizeHorizontally = New System.Windows.Forms.RadioButton
        Me.rbShrinkToText = New System.Windows.Forms.RadioButton
        Me.butTextColor = New System.Windows.Forms.Button
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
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
        Me.panelFontAttributes.SuspendLayout()
        Me.gbTextAlignment.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblStartIndex
        '
        Me.lblStartIndex.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblStartIndex.Location = New System.Drawing.Point(12, 153)
        Me.ToolTip1.SetToolTip(Me.lblStartIndex, "First character to use from linked cell")
        '
        'lblLength
        '
        Me.lblLength.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblLength.Location = New System.Drawing.Point(116, 153)
        Me.ToolTip1.SetToolTip(Me.lblLength, "Number of characters to use from linked cell")
        '
        'lblFullLinkedCell
        '
        Me.lblFullLinkedCell.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblFullLinkedCell.Location = New System.Drawing.Point(27, 134)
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
        Me.gbLinkedValue.Size = New System.Drawing.Size(352, 195)
        Me.ToolTip1.SetToolTip(Me.gbLinkedValue, "Value pulled from an externally linked datasource")
        '
        'gbformulaValue
        '
        Me.gbformulaValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.gbformulaValue.Location = New System.Drawing.Point(18, 60)
        Me.gbformulaValue.Size = New System.Drawing.Size(352, 0)
        Me.ToolTip1.SetToolTip(Me.gbformulaValue, "Formula used to calculate a value based on the Label Number  (ie L# * 3 + 1 & ""MidaDex"" & L# * 3 + 1)")
        '
        'DataGrid1
        '
        Me.DataGrid1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.DataGrid1.Size = New System.Drawing.Size(329, 106)
        Me.ToolTip1.SetToolTip(Me.DataGrid1, "Click the column to select")
        '
        'txExample
        '
        Me.txExample.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.txExample.Location = New System.Drawing.Point(224, 169)
        Me.txExample.Size = New System.Drawing.Size(118, 18)
        Me.ToolTip1.SetToolTip(Me.txExample, "The value used from the linked cell")
        '
        'nudStartIndex
        '
        Me.nudStartIndex.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.nudStartIndex.Location = New System.Drawing.Point(13, 169)
        Me.ToolTip1.SetToolTip(Me.nudStartIndex, "First character to use from linked cell")
        '
        'nudLength
        '
        Me.nudLength.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.nudLength.Location = New System.Drawing.Point(117, 169)
        Me.ToolTip1.SetToolTip(Me.nudLength, "Number of characters to use from linked cell")
        '
        'lblExample
        '
        Me.lblExample.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblExample.Location = New System.Drawing.Point(223, 153)
        Me.ToolTip1.SetToolTip(Me.lblExample, "The value used from the linked cell")
        '
        'chFullLinkedCell
        '
        Me.chFullLinkedCell.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.chFullLinkedCell.Location = New System.Drawing.Point(13, 135)
        Me.ToolTip1.SetToolTip(Me.chFullLinkedCell, "If checked, the full contents of the cell will be used")
        '
        'lblSourceColumn
        '
        Me.lblSourceColumn.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblSourceColumn.Location = New System.Drawing.Point(223, 135)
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
        Me.nudSourceColumn.Location = New System.Drawing.Point(294, 129)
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
        Me.txValue.Location = New System.Drawing.Point(10, 108)
        Me.txValue.Size = New System.Drawing.Size(332, 34)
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
        Me.lblValueType.Location = New System.Drawing.Point(58, 12)
        '
        'txPrefix
        '
        Me.txPrefix.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.txPrefix.Location = New System.Drawing.Point(40, 20)
        Me.txPrefix.Size = New System.Drawing.Size(125, 18)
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
        Me.txSuffix.Location = New System.Drawing.Point(216, 20)
        Me.txSuffix.Size = New System.Drawing.Size(125, 18)
        Me.ToolTip1.SetToolTip(Me.txSuffix, "Appended suffix to the above value")
        '
        'cmboValueType
        '
        Me.cmboValueType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.cmboValueType.Location = New System.Drawing.Point(112, 7)
        Me.cmboValueType.Size = New System.Drawing.Size(258, 20)
        Me.ToolTip1.SetToolTip(Me.cmboValueType, "Standard: Constant Text, Incremented: Changing by a constant value, Formula: Adva" & _
                "nced calculation based on label number, External Data: Pulls from an external da" & _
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
        Me.lblTableName.Location = New System.Drawing.Point(55, 39)
        '
        'gbIncrementedValue
        '
        Me.gbIncrementedValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.gbIncrementedValue.Location = New System.Drawing.Point(18, 60)
        Me.gbIncrementedValue.Size = New System.Drawing.Size(352, 195)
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
        Me.lblStepValue.Location = New System.Drawing.Point(61, 48)
        Me.ToolTip1.SetToolTip(Me.lblStepValue, "Represents the amount the value will change on every label")
        '
        'lblStartValue
        '
        Me.lblStartValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.lblStartValue.Location = New System.Drawing.Point(34, 23)
        Me.ToolTip1.SetToolTip(Me.lblStartValue, "Initial value (value of the first label)")
        '
        'gbStandardValue
        '
        Me.gbStandardValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.gbStandardValue.Location = New System.Drawing.Point(18, 60)
        Me.gbStandardValue.Size = New System.Drawing.Size(352, 195)
        Me.ToolTip1.SetToolTip(Me.gbStandardValue, "Constant Value")
        '
        'tx_SV_StandardValue
        '
        Me.tx_SV_StandardValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.tx_SV_StandardValue.Size = New System.Drawing.Size(332, 166)
        Me.ToolTip1.SetToolTip(Me.tx_SV_StandardValue, "Constant Value")
        '
        'gbGlobalAppendValues
        '
        Me.gbGlobalAppendValues.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.gbGlobalAppendValues.Location = New System.Drawing.Point(18, 266)
        Me.gbGlobalAppendValues.Size = New System.Drawing.Size(352, 48)
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tpFont_Color)
        Me.ToolTip1.SetToolTip(Me.TabControl1, "Place your cursor over the text for a detailed description of the property")
        Me.TabControl1.Controls.SetChildIndex(Me.tpAnchor, 0)
        Me.TabControl1.Controls.SetChildIndex(Me.tpValue, 0)
        Me.TabControl1.Controls.SetChildIndex(Me.tpFont_Color, 0)
        Me.TabControl1.Controls.SetChildIndex(Me.tpPosition, 0)
        '
        'butOK
        '
        Me.ToolTip1.SetToolTip(Me.butOK, "Applies and Closes")
        '
        'butCancel
        '
        Me.ToolTip1.SetToolTip(Me.butCancel, "Cancels configuration changes")
        '
        'butApply
        '
        Me.ToolTip1.SetToolTip(Me.butApply, "Applies configuration changes")
        '
        'cmbAngle
        '
        Me.ToolTip1.SetToolTip(Me.cmbAngle, "The angle of the component")
        '
        'lblLeftUnits
        '
        Me.ToolTip1.SetToolTip(Me.lblLeftUnits, "The left most position of the component")
        '
        'lblTopUnits
        '
        Me.ToolTip1.SetToolTip(Me.lblTopUnits, "The top most position of the component")
        '
        'nbLeft
        '
        Me.ToolTip1.SetToolTip(Me.nbLeft, "The left most position of the component")
        '
        'nbTop
        '
        Me.ToolTip1.SetToolTip(Me.nbTop, "The top most position of the component")
        '
        'lblAngle
        '
        Me.lblAngle.Location = New System.Drawing.Point(44, 217)
        Me.ToolTip1.SetToolTip(Me.lblAngle, "The angle of the component")
        '
        'lblTop
        '
        Me.lblTop.Location = New System.Drawing.Point(53, 137)
        Me.ToolTip1.SetToolTip(Me.lblTop, "The top most position of the component")
        '
        'lblLeft
        '
        Me.ToolTip1.SetToolTip(Me.lblLeft, "The left most position of the component")
        '
        'lblHeight
        '
        Me.lblHeight.Location = New System.Drawing.Point(210, 137)
        Me.ToolTip1.SetToolTip(Me.lblHeight, "The height of the component")
        '
        'lblWidth
        '
        Me.lblWidth.Location = New System.Drawing.Point(213, 76)
        Me.ToolTip1.SetToolTip(Me.lblWidth, "The width of the component")
        '
        'nbHeight
        '
        Me.ToolTip1.SetToolTip(Me.nbHeight, "The height of the component")
        '
        'nbWidth
        '
        Me.ToolTip1.SetToolTip(Me.nbWidth, "The width of the component")
        '
        'lblHeightUnits
        '
        Me.ToolTip1.SetToolTip(Me.lblHeightUnits, "The height of the component")
        '
        'lblWidthUnits
        '
        Me.ToolTip1.SetToolTip(Me.lblWidthUnits, "The width of the component")
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(246, 196)
        '
        'tpFont_Color
        '
        Me.tpFont_Color.Controls.Add(Me.panelFontAttributes)
        Me.tpFont_Color.Controls.Add(Me.cmboFontNames)
        Me.tpFont_Color.Controls.Add(Me.gbTextAlignment)
        Me.tpFont_Color.Controls.Add(Me.lblFontName)
        Me.tpFont_Color.Controls.Add(Me.lblExampleText)
        Me.tpFont_Color.Controls.Add(Me.GroupBox2)
        Me.tpFont_Color.Controls.Add(Me.butTextColor)
        Me.tpFont_Color.ForeColor = System.Drawing.Color.Black
        Me.tpFont_Color.Location = New System.Drawing.Point(4, 22)
        Me.tpFont_Color.Name = "tpFont_Color"
        Me.tpFont_Color.Size = New System.Drawing.Size(388, 348)
        Me.tpFont_Color.TabIndex = 2
        Me.tpFont_Color.Text = "Font/Color"
        Me.ToolTip1.SetToolTip(Me.tpFont_Color, "Place your cursor over the text for a detailed description of the property")
        '
        'panelFontAttributes
        '
        Me.panelFontAttributes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelFontAttributes.Controls.Add(Me.cmboFontSize)
        Me.panelFontAttributes.Controls.Add(Me.lblStrikeout)
        Me.panelFontAttributes.Controls.Add(Me.lblUnderline)
        Me.panelFontAttributes.Controls.Add(Me.lblItalics)
        Me.panelFontAttributes.Controls.Add(Me.lblBold)
        Me.panelFontAttributes.Controls.Add(Me.lblFontSize)
        Me.panelFontAttributes.Controls.Add(Me.ckUnderline)
        Me.panelFontAttributes.Controls.Add(Me.ckItalics)
        Me.panelFontAttributes.Controls.Add(Me.ckBold)
        Me.panelFontAttributes.Controls.Add(Me.ckStrikeout)
        Me.panelFontAttributes.Location = New System.Drawing.Point(238, 44)
        Me.panelFontAttributes.Name = "panelFontAttributes"
        Me.panelFontAttributes.Size = New System.Drawing.Size(131, 151)
        Me.panelFontAttributes.TabIndex = 23
        '
        'cmboFontSize
        '
        Me.cmboFontSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmboFontSize.Items.AddRange(New Object() {"8", "9", "10", "11", "12", "14", "16", "18", "20", "22", "24", "26", "28", "36", "48", "72"})
        Me.cmboFontSize.Location = New System.Drawing.Point(57, 10)
        Me.cmboFontSize.Name = "cmboFontSize"
        Me.cmboFontSize.Size = New System.Drawing.Size(67, 20)
        Me.cmboFontSize.TabIndex = 27
        Me.cmboFontSize.Text = "12"
        Me.ToolTip1.SetToolTip(Me.cmboFontSize, "The size of the text (in points)")
        '
        'lblStrikeout
        '
        Me.lblStrikeout.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStrikeout.AutoSize = True
        Me.lblStrikeout.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStrikeout.Location = New System.Drawing.Point(25, 116)
        Me.lblStrikeout.Name = "lblStrikeout"
        Me.lblStrikeout.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblStrikeout.Size = New System.Drawing.Size(55, 15)
        Me.lblStrikeout.TabIndex = 32
        Me.lblStrikeout.Text = "Strikeout"
        Me.ToolTip1.SetToolTip(Me.lblStrikeout, "Displays the text with a strike through it")
        '
        'lblUnderline
        '
        Me.lblUnderline.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUnderline.AutoSize = True
        Me.lblUnderline.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnderline.Location = New System.Drawing.Point(25, 96)
        Me.lblUnderline.Name = "lblUnderline"
        Me.lblUnderline.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblUnderline.Size = New System.Drawing.Size(61, 15)
        Me.lblUnderline.TabIndex = 31
        Me.lblUnderline.Text = "Underline"
        Me.ToolTip1.SetToolTip(Me.lblUnderline, "Displays the text with an underline")
        '
        'lblItalics
        '
        Me.lblItalics.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblItalics.AutoSize = True
        Me.lblItalics.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItalics.Location = New System.Drawing.Point(25, 76)
        Me.lblItalics.Name = "lblItalics"
        Me.lblItalics.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblItalics.Size = New System.Drawing.Size(38, 15)
        Me.lblItalics.TabIndex = 30
        Me.lblItalics.Text = "Italics"
        Me.ToolTip1.SetToolTip(Me.lblItalics, "Displays the text as italics")
        '
        'lblBold
        '
        Me.lblBold.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblBold.AutoSize = True
        Me.lblBold.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBold.Location = New System.Drawing.Point(25, 56)
        Me.lblBold.Name = "lblBold"
        Me.lblBold.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblBold.Size = New System.Drawing.Size(32, 15)
        Me.lblBold.TabIndex = 29
        Me.lblBold.Text = "Bold"
        Me.ToolTip1.SetToolTip(Me.lblBold, "Displays the text as bold")
        '
        'lblFontSize
        '
        Me.lblFontSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFontSize.AutoSize = True
        Me.lblFontSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFontSize.Location = New System.Drawing.Point(25, 18)
        Me.lblFontSize.Name = "lblFontSize"
        Me.lblFontSize.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblFontSize.Size = New System.Drawing.Size(31, 15)
        Me.lblFontSize.TabIndex = 28
        Me.lblFontSize.Text = "Size"
        Me.ToolTip1.SetToolTip(Me.lblFontSize, "The size of the text (in points)")
        '
        'ckUnderline
        '
        Me.ckUnderline.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ckUnderline.AutoSize = True
        Me.ckUnderline.Location = New System.Drawing.Point(7, 97)
        Me.ckUnderline.Name = "ckUnderline"
        Me.ckUnderline.Size = New System.Drawing.Size(15, 14)
        Me.ckUnderline.TabIndex = 26
        Me.ToolTip1.SetToolTip(Me.ckUnderline, "Displays the text with an underline")
        '
        'ckItalics
        '
        Me.ckItalics.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ckItalics.AutoSize = True
        Me.ckItalics.Location = New System.Drawing.Point(7, 77)
        Me.ckItalics.Name = "ckItalics"
        Me.ckItalics.Size = New System.Drawing.Size(15, 14)
        Me.ckItalics.TabIndex = 25
        '
        'ckBold
        '
        Me.ckBold.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ckBold.AutoSize = True
        Me.ckBold.Location = New System.Drawing.Point(7, 57)
        Me.ckBold.Name = "ckBold"
        Me.ckBold.Size = New System.Drawing.Size(15, 14)
        Me.ckBold.TabIndex = 24
        '
        'ckStrikeout
        '
        Me.ckStrikeout.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ckStrikeout.AutoSize = True
        Me.ckStrikeout.Location = New System.Drawing.Point(7, 117)
        Me.ckStrikeout.Name = "ckStrikeout"
        Me.ckStrikeout.Size = New System.Drawing.Size(15, 14)
        Me.ckStrikeout.TabIndex = 23
        Me.ToolTip1.SetToolTip(Me.ckStrikeout, "Displays the text with a strike through it")
        '
        'cmboFontNames
        '
        Me.cmboFontNames.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmboFontNames.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cmboFontNames.Location = New System.Drawing.Point(29, 44)
        Me.cmboFontNames.Name = "cmboFontNames"
        Me.cmboFontNames.Size = New System.Drawing.Size(174, 161)
        Me.cmboFontNames.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cmboFontNames, "The font name of the text")
        '
        'gbTextAlignment
        '
        Me.gbTextAlignment.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbTextAlignment.Controls.Add(Me.lblJustificationLeft)
        Me.gbTextAlignment.Controls.Add(Me.lblJustificationCenter)
        Me.gbTextAlignment.Controls.Add(Me.lblJustificationRight)
        Me.gbTextAlignment.Controls.Add(Me.rbJustificationRight)
        Me.gbTextAlignment.Controls.Add(Me.rbJustificationCenter)
        Me.gbTextAlignment.Controls.Add(Me.rbJustificationLeft)
        Me.gbTextAlignment.Location = New System.Drawing.Point(238, 256)
        Me.gbTextAlignment.Name = "gbTextAlignment"
        Me.gbTextAlignment.Size = New System.Drawing.Size(135, 77)
        Me.gbTextAlignment.TabIndex = 17
        Me.gbTextAlignment.TabStop = False
        Me.gbTextAlignment.Text = "Text Justification"
        Me.ToolTip1.SetToolTip(Me.gbTextAlignment, "Text justification within the component")
        '
        'lblJustificationLeft
        '
        Me.lblJustificationLeft.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblJustificationLeft.AutoSize = True
        Me.lblJustificationLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblJustificationLeft.Location = New System.Drawing.Point(25, 15)
        Me.lblJustificationLeft.Name = "lblJustificationLeft"
        Me.lblJustificationLeft.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblJustificationLeft.Size = New System.Drawing.Size(27, 15)
        Me.lblJustificationLeft.TabIndex = 23
        Me.lblJustificationLeft.Text = "Left"
        Me.ToolTip1.SetToolTip(Me.lblJustificationLeft, "Left justification")
        '
        'lblJustificationCenter
        '
        Me.lblJustificationCenter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblJustificationCenter.AutoSize = True
        Me.lblJustificationCenter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblJustificationCenter.Location = New System.Drawing.Point(25, 32)
        Me.lblJustificationCenter.Name = "lblJustificationCenter"
        Me.lblJustificationCenter.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblJustificationCenter.Size = New System.Drawing.Size(43, 15)
        Me.lblJustificationCenter.TabIndex = 23
        Me.lblJustificationCenter.Text = "Center"
        Me.ToolTip1.SetToolTip(Me.lblJustificationCenter, "Center justification")
        '
        'lblJustificationRight
        '
        Me.lblJustificationRight.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblJustificationRight.AutoSize = True
        Me.lblJustificationRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblJustificationRight.Location = New System.Drawing.Point(25, 50)
        Me.lblJustificationRight.Name = "lblJustificationRight"
        Me.lblJustificationRight.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblJustificationRight.Size = New System.Drawing.Size(36, 15)
        Me.lblJustificationRight.TabIndex = 23
        Me.lblJustificationRight.Text = "Right"
        Me.ToolTip1.SetToolTip(Me.lblJustificationRight, "Right justification")
        '
        'rbJustificationRight
        '
        Me.rbJustificationRight.AutoSize = True
        Me.rbJustificationRight.Location = New System.Drawing.Point(10, 52)
        Me.rbJustificationRight.Name = "rbJustificationRight"
        Me.rbJustificationRight.Size = New System.Drawing.Size(14, 13)
        Me.rbJustificationRight.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.rbJustificationRight, "Right justification")
        '
        'rbJustificationCenter
        '
        Me.rbJustificationCenter.AutoSize = True
        Me.rbJustificationCenter.Location = New System.Drawing.Point(10, 34)
        Me.rbJustificationCenter.Name = "rbJustificationCenter"
        Me.rbJustificationCenter.Size = New System.Drawing.Size(14, 13)
        Me.rbJustificationCenter.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.rbJustificationCenter, "Center justification")
        '
        'rbJustificationLeft
        '
        Me.rbJustificationLeft.AutoSize = True
        Me.rbJustificationLeft.Location = New System.Drawing.Point(10, 17)
        Me.rbJustificationLeft.Name = "rbJustificationLeft"
        Me.rbJustificationLeft.Size = New System.Drawing.Size(14, 13)
        Me.rbJustificationLeft.TabIndex = 17
        Me.ToolTip1.SetToolTip(Me.rbJustificationLeft, "Left justification")
        '
        'lblFontName
        '
        Me.lblFontName.AutoSize = True
        Me.lblFontName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFontName.Location = New System.Drawing.Point(29, 25)
        Me.lblFontName.Name = "lblFontName"
        Me.lblFontName.Size = New System.Drawing.Size(68, 15)
        Me.lblFontName.TabIndex = 13
        Me.lblFontName.Text = "Font Name"
        Me.ToolTip1.SetToolTip(Me.lblFontName, "The font name of the text")
        '
        'lblExampleText
        '
        Me.lblExampleText.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblExampleText.AutoSize = True
        Me.lblExampleText.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExampleText.Location = New System.Drawing.Point(36, 233)
        Me.lblExampleText.Name = "lblExampleText"
        Me.lblExampleText.Size = New System.Drawing.Size(90, 16)
        Me.lblExampleText.TabIndex = 2
        Me.lblExampleText.Text = "Example Text"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox2.Controls.Add(Me.lblAutoSizingResizeHorizontally)
        Me.GroupBox2.Controls.Add(Me.lblAutoSizingWordWrap)
        Me.GroupBox2.Controls.Add(Me.lblAutoSizingShinkToText)
        Me.GroupBox2.Controls.Add(Me.rbAutoWordWrap)
        Me.GroupBox2.Controls.Add(Me.rbAutoSizeHorizontally)
        Me.GroupBox2.Controls.Add(Me.rbShrinkToText)
        Me.GroupBox2.Location = New System.Drawing.Point(29, 256)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(174, 77)
        Me.GroupBox2.TabIndex = 18
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Component Autosizing"
        '
        'lblAutoSizingResizeHorizontally
        '
        Me.lblAutoSizingResizeHorizontally.AutoSize = True
        Me.lblAutoSizingResizeHorizontally.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAutoSizingResizeHorizontally.Location = New System.Drawing.Point(56, 32)
        Me.lblAutoSizingResizeHorizontally.Name = "lblAutoSizingResizeHorizontally"
        Me.lblAutoSizingResizeHorizontally.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblAutoSizingResizeHorizontally.Size = New System.Drawing.Size(112, 15)
        Me.lblAutoSizingResizeHorizontally.TabIndex = 24
        Me.lblAutoSizingResizeHorizontally.Text = "Resize Horizontally"
        Me.ToolTip1.SetToolTip(Me.lblAutoSizingResizeHorizontally, "The component width will automatically match the width of the longest text line")
        '
        'lblAutoSizingWordWrap
        '
        Me.lblAutoSizingWordWrap.AutoSize = True
        Me.lblAutoSizingWordWrap.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAutoSizingWordWrap.Location = New System.Drawing.Point(56, 50)
        Me.lblAutoSizingWordWrap.Name = "lblAutoSizingWordWrap"
        Me.lblAutoSizingWordWrap.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblAutoSizingWordWrap.Size = New System.Drawing.Size(68, 15)
        Me.lblAutoSizingWordWrap.TabIndex = 25
        Me.lblAutoSizingWordWrap.Text = "Word Wrap"
        Me.ToolTip1.SetToolTip(Me.lblAutoSizingWordWrap, "The horizontal size will remain constant and the component height will change to a" & _
                "ccomodate the text size and value")
        '
        'lblAutoSizingShinkToText
        '
        Me.lblAutoSizingShinkToText.AutoSize = True
        Me.lblAutoSizingShinkToText.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAutoSizingShinkToText.Location = New System.Drawing.Point(56, 15)
        Me.lblAutoSizingShinkToText.Name = "lblAutoSizingShinkToText"
        Me.lblAutoSizingShinkToText.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblAutoSizingShinkToText.Size = New System.Drawing.Size(81, 15)
        Me.lblAutoSizingShinkToText.TabIndex = 23
        Me.lblAutoSizingShinkToText.Text = "Shrink to Text"
        Me.ToolTip1.SetToolTip(Me.lblAutoSizingShinkToText, "The component will automatically resize to the size of the text")
        '
        'rbAutoWordWrap
        '
        Me.rbAutoWordWrap.AutoSize = True
        Me.rbAutoWordWrap.Location = New System.Drawing.Point(10, 52)
        Me.rbAutoWordWrap.Name = "rbAutoWordWrap"
        Me.rbAutoWordWrap.Size = New System.Drawing.Size(14, 13)
        Me.rbAutoWordWrap.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.rbAutoWordWrap, "The horizontal size will remain constant and the component height will change to a" & _
                "ccomodate the text size and value")
        '
        'rbAutoSizeHorizontally
        '
        Me.rbAutoSizeHorizontally.AutoSize = True
        Me.rbAutoSizeHorizontally.Location = New System.Drawing.Point(10, 34)
        Me.rbAutoSizeHorizontally.Name = "rbAutoSizeHorizontally"
        Me.rbAutoSizeHorizontally.Size = New System.Drawing.Size(14, 13)
        Me.rbAutoSizeHorizontally.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.rbAutoSizeHorizontally, "The component width will automatically match the width of the longest text line")
        '
        'rbShrinkToText
        '
        Me.rbShrinkToText.AutoSize = True
        Me.rbShrinkToText.Location = New System.Drawing.Point(10, 17)
        Me.rbShrinkToText.Name = "rbShrinkToText"
        Me.rbShrinkToText.Size = New System.Drawing.Size(14, 13)
        Me.rbShrinkToText.TabIndex = 17
        Me.ToolTip1.SetToolTip(Me.rbShrinkToText, "The component will automatically resize to the size of the text")
        '
        'butTextColor
        '
        Me.butTextColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butTextColor.Location = New System.Drawing.Point(245, 205)
        Me.butTextColor.Name = "butTextColor"
        Me.butTextColor.Size = New System.Drawing.Size(117, 26)
        Me.butTextColor.TabIndex = 0
        Me.butTextColor.Text = "Text Color"
        Me.ToolTip1.SetToolTip(Me.butTextColor, "Select the text color")
        '
        'frmDDText
        '
        Me.ClientSize = New System.Drawing.Size(420, 450)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDDText"
        Me.Text = "Text Properties"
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
        Me.panelFontAttributes.ResumeLayout(False)
        Me.panelFontAttributes.PerformLayout()
        Me.gbTextAlignment.ResumeLayout(False)
        Me.gbTextAlignment.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub


End Class
