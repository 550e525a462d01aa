<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDDLinkedSubComponent
    Inherits frmDDSubComponent

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo ErrorHandler
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
        Exit Sub
ErrorHandler:
        errorOut("frmDDLinkedSubComponent:Dispose", False, True, 0, Nothing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents tpValue As System.Windows.Forms.TabPage
    Friend WithEvents lblValueType As System.Windows.Forms.Label
    Friend WithEvents cmboValueType As System.Windows.Forms.ComboBox
    Friend WithEvents lblTableName As System.Windows.Forms.Label
    Friend WithEvents cmboTableName As System.Windows.Forms.ComboBox
    Friend WithEvents gbStandardValue As System.Windows.Forms.GroupBox
    Friend WithEvents tx_SV_StandardValue As System.Windows.Forms.TextBox
    Friend WithEvents gbIncrementedValue As System.Windows.Forms.GroupBox
    Friend WithEvents lblStartValue As System.Windows.Forms.Label
    Friend WithEvents nb_fv_StartValue As MidaDex.NumberBox
    Friend WithEvents lblStepValue As System.Windows.Forms.Label
    Friend WithEvents nbStepValue As MidaDex.NumberBox
    Friend WithEvents gbformulaValue As System.Windows.Forms.GroupBox
    Friend WithEvents FormulaControl1 As MidaDex.FormulaControl
    Friend WithEvents lblValue As System.Windows.Forms.Label
    Friend WithEvents txValue As System.Windows.Forms.TextBox
    Friend WithEvents gbLinkedValue As System.Windows.Forms.GroupBox
    Friend WithEvents DataGrid1 As System.Windows.Forms.DataGrid
    Friend WithEvents lblSourceColumn As System.Windows.Forms.Label
    Friend WithEvents nudSourceColumn As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblStartIndex As System.Windows.Forms.Label
    Friend WithEvents nudStartIndex As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblLength As System.Windows.Forms.Label
    Friend WithEvents nudLength As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblFullLinkedCell As System.Windows.Forms.Label
    Friend WithEvents chFullLinkedCell As System.Windows.Forms.CheckBox
    Friend WithEvents lblExample As System.Windows.Forms.Label
    Friend WithEvents txExample As System.Windows.Forms.TextBox
    Friend WithEvents gbGlobalAppendValues As System.Windows.Forms.GroupBox
    Friend WithEvents lblPrefix As System.Windows.Forms.Label
    Friend WithEvents txPrefix As System.Windows.Forms.TextBox
    Friend WithEvents lblSuffix As System.Windows.Forms.Label
    Friend WithEvents txSuffix As System.Windows.Forms.TextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tpValue = New System.Windows.Forms.TabPage
        Me.lblValueType = New System.Windows.Forms.Label
        Me.cmboValueType = New System.Windows.Forms.ComboBox
        Me.lblTableName = New System.Windows.Forms.Label
        Me.cmboTableName = New System.Windows.Forms.ComboBox
        Me.gbStandardValue = New System.Windows.Forms.GroupBox
        Me.tx_SV_StandardValue = New System.Windows.Forms.TextBox
        Me.gbIncrementedValue = New System.Windows.Forms.GroupBox
        Me.lblStartValue = New System.Windows.Forms.Label
        Me.nb_fv_StartValue = New MidaDex.NumberBox
        Me.lblStepValue = New System.Windows.Forms.Label
        Me.nbStepValue = New MidaDex.NumberBox
        Me.gbformulaValue = New System.Windows.Forms.GroupBox
        Me.FormulaControl1 = New MidaDex.FormulaControl
        Me.lblValue = New System.Windows.Forms.Label
        Me.txValue = New System.Windows.Forms.TextBox
        Me.gbLinkedValue = New System.Windows.Forms.GroupBox
        Me.DataGrid1 = New System.Windows.Forms.DataGrid
        Me.lblSourceColumn = New System.Windows.Forms.Label
        Me.nudSourceColumn = New System.Windows.Forms.NumericUpDown
        Me.lblStartIndex = New System.Windows.Forms.Label
        Me.nudStartIndex = New System.Windows.Forms.NumericUpDown
        Me.lblLength = New System.Windows.Forms.Label
        Me.nudLength = New System.Windows.Forms.NumericUpDown
        Me.lblFullLinkedCell = New System.Windows.Forms.Label
        Me.chFullLinkedCell = New System.Windows.Forms.CheckBox
        Me.lblExample = New System.Windows.Forms.Label
        Me.txExample = New System.Windows.Forms.TextBox
        Me.gbGlobalAppendValues = New System.Windows.Forms.GroupBox
        Me.lblPrefix = New System.Windows.Forms.Label
        Me.txPrefix = New System.Windows.Forms.TextBox
        Me.lblSuffix = New System.Windows.Forms.Label
        Me.txSuffix = New System.Windows.Forms.TextBox
        Me.TabControl1.SuspendLayout()
        Me.tpValue.SuspendLayout()
        Me.gbStandardValue.SuspendLayout()
        Me.gbIncrementedValue.SuspendLayout()
        Me.gbformulaValue.SuspendLayout()
        Me.gbLinkedValue.SuspendLayout()
        Me.gbGlobalAppendValues.SuspendLayout()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSourceColumn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudStartIndex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLength, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1: the value page comes first
        '
        Me.TabControl1.TabPages.Insert(0, Me.tpValue)
        Me.TabControl1.SelectedIndex = 0
        '
        'tpValue
        '
        Me.tpValue.BackColor = System.Drawing.SystemColors.Control
        Me.tpValue.ForeColor = System.Drawing.Color.Black
        Me.tpValue.Controls.Add(Me.cmboValueType)
        Me.tpValue.Controls.Add(Me.lblValueType)
        Me.tpValue.Controls.Add(Me.cmboTableName)
        Me.tpValue.Controls.Add(Me.lblTableName)
        Me.tpValue.Controls.Add(Me.gbStandardValue)
        Me.tpValue.Controls.Add(Me.gbIncrementedValue)
        Me.tpValue.Controls.Add(Me.gbformulaValue)
        Me.tpValue.Controls.Add(Me.gbLinkedValue)
        Me.tpValue.Controls.Add(Me.gbGlobalAppendValues)
        Me.tpValue.Location = New System.Drawing.Point(4, 22)
        Me.tpValue.Name = "tpValue"
        Me.tpValue.Size = New System.Drawing.Size(388, 348)
        Me.tpValue.Text = "Value"
        '
        'lblValueType
        '
        Me.lblValueType.AutoSize = True
        Me.lblValueType.Location = New System.Drawing.Point(43, 12)
        Me.lblValueType.Name = "lblValueType"
        Me.lblValueType.Text = "Value Type"
        '
        'cmboValueType
        '
        Me.cmboValueType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboValueType.Items.AddRange(New Object() {"Standard", "Incremented", "Formula", "External Data"})
        Me.cmboValueType.Location = New System.Drawing.Point(112, 7)
        Me.cmboValueType.Name = "cmboValueType"
        Me.cmboValueType.Size = New System.Drawing.Size(258, 21)
        Me.cmboValueType.TabIndex = 0
        '
        'lblTableName
        '
        Me.lblTableName.AutoSize = True
        Me.lblTableName.Location = New System.Drawing.Point(36, 39)
        Me.lblTableName.Name = "lblTableName"
        Me.lblTableName.Text = "Data Source"
        '
        'cmboTableName
        '
        Me.cmboTableName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboTableName.Location = New System.Drawing.Point(112, 34)
        Me.cmboTableName.Name = "cmboTableName"
        Me.cmboTableName.Size = New System.Drawing.Size(258, 21)
        Me.cmboTableName.TabIndex = 1
        '
        'gbStandardValue
        '
        Me.gbStandardValue.Controls.Add(Me.tx_SV_StandardValue)
        Me.gbStandardValue.Location = New System.Drawing.Point(18, 60)
        Me.gbStandardValue.Name = "gbStandardValue"
        Me.gbStandardValue.Size = New System.Drawing.Size(352, 199)
        Me.gbStandardValue.TabIndex = 2
        Me.gbStandardValue.TabStop = False
        Me.gbStandardValue.Text = "Standard Value"
        '
        'tx_SV_StandardValue
        '
        Me.tx_SV_StandardValue.AcceptsReturn = True
        Me.tx_SV_StandardValue.Location = New System.Drawing.Point(10, 20)
        Me.tx_SV_StandardValue.Multiline = True
        Me.tx_SV_StandardValue.Name = "tx_SV_StandardValue"
        Me.tx_SV_StandardValue.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tx_SV_StandardValue.Size = New System.Drawing.Size(332, 170)
        Me.tx_SV_StandardValue.TabIndex = 0
        '
        'gbIncrementedValue
        '
        Me.gbIncrementedValue.Controls.Add(Me.nb_fv_StartValue)
        Me.gbIncrementedValue.Controls.Add(Me.lblStartValue)
        Me.gbIncrementedValue.Controls.Add(Me.nbStepValue)
        Me.gbIncrementedValue.Controls.Add(Me.lblStepValue)
        Me.gbIncrementedValue.Location = New System.Drawing.Point(18, 60)
        Me.gbIncrementedValue.Name = "gbIncrementedValue"
        Me.gbIncrementedValue.Size = New System.Drawing.Size(352, 199)
        Me.gbIncrementedValue.TabIndex = 3
        Me.gbIncrementedValue.TabStop = False
        Me.gbIncrementedValue.Text = "Incremented Value"
        '
        'lblStartValue
        '
        Me.lblStartValue.AutoSize = True
        Me.lblStartValue.Location = New System.Drawing.Point(20, 23)
        Me.lblStartValue.Name = "lblStartValue"
        Me.lblStartValue.Text = "Start Value"
        '
        'nb_fv_StartValue
        '
        Me.nb_fv_StartValue.Location = New System.Drawing.Point(92, 20)
        Me.nb_fv_StartValue.Name = "nb_fv_StartValue"
        Me.nb_fv_StartValue.numberOfDecimalPlaces = 28
        Me.nb_fv_StartValue.Size = New System.Drawing.Size(245, 21)
        Me.nb_fv_StartValue.TabIndex = 0
        '
        'lblStepValue
        '
        Me.lblStepValue.AutoSize = True
        Me.lblStepValue.Location = New System.Drawing.Point(54, 48)
        Me.lblStepValue.Name = "lblStepValue"
        Me.lblStepValue.Text = "Step"
        '
        'nbStepValue
        '
        Me.nbStepValue.Location = New System.Drawing.Point(92, 45)
        Me.nbStepValue.Name = "nbStepValue"
        Me.nbStepValue.numberOfDecimalPlaces = 28
        Me.nbStepValue.Size = New System.Drawing.Size(245, 21)
        Me.nbStepValue.TabIndex = 1
        '
        'gbformulaValue
        '
        Me.gbformulaValue.Controls.Add(Me.FormulaControl1)
        Me.gbformulaValue.Controls.Add(Me.lblValue)
        Me.gbformulaValue.Controls.Add(Me.txValue)
        Me.gbformulaValue.Location = New System.Drawing.Point(18, 60)
        Me.gbformulaValue.Name = "gbformulaValue"
        Me.gbformulaValue.Size = New System.Drawing.Size(352, 199)
        ' Some pages were laid out with this box collapsed; it keeps room for the formula.
        Me.gbformulaValue.MinimumSize = New System.Drawing.Size(0, 186)
        Me.gbformulaValue.TabIndex = 4
        Me.gbformulaValue.TabStop = False
        Me.gbformulaValue.Text = "Formula"
        '
        'FormulaControl1
        '
        Me.FormulaControl1.Location = New System.Drawing.Point(10, 20)
        Me.FormulaControl1.Name = "FormulaControl1"
        Me.FormulaControl1.Size = New System.Drawing.Size(332, 120)
        Me.FormulaControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FormulaControl1.TabIndex = 0
        '
        'lblValue
        '
        Me.lblValue.AutoSize = True
        Me.lblValue.Location = New System.Drawing.Point(10, 145)
        Me.lblValue.Name = "lblValue"
        Me.lblValue.Text = "Value at this label"
        Me.lblValue.Dock = System.Windows.Forms.DockStyle.Bottom
        '
        'txValue
        '
        Me.txValue.Location = New System.Drawing.Point(10, 160)
        Me.txValue.Multiline = True
        Me.txValue.Name = "txValue"
        Me.txValue.ReadOnly = True
        Me.txValue.Size = New System.Drawing.Size(332, 34)
        Me.txValue.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txValue.TabStop = False
        '
        'gbLinkedValue
        '
        Me.gbLinkedValue.Controls.Add(Me.DataGrid1)
        Me.gbLinkedValue.Controls.Add(Me.chFullLinkedCell)
        Me.gbLinkedValue.Controls.Add(Me.lblFullLinkedCell)
        Me.gbLinkedValue.Controls.Add(Me.lblSourceColumn)
        Me.gbLinkedValue.Controls.Add(Me.nudSourceColumn)
        Me.gbLinkedValue.Controls.Add(Me.lblStartIndex)
        Me.gbLinkedValue.Controls.Add(Me.nudStartIndex)
        Me.gbLinkedValue.Controls.Add(Me.lblLength)
        Me.gbLinkedValue.Controls.Add(Me.nudLength)
        Me.gbLinkedValue.Controls.Add(Me.lblExample)
        Me.gbLinkedValue.Controls.Add(Me.txExample)
        Me.gbLinkedValue.Location = New System.Drawing.Point(18, 60)
        Me.gbLinkedValue.Name = "gbLinkedValue"
        Me.gbLinkedValue.Size = New System.Drawing.Size(352, 199)
        Me.gbLinkedValue.TabIndex = 5
        Me.gbLinkedValue.TabStop = False
        Me.gbLinkedValue.Text = "External Data"
        '
        'DataGrid1
        '
        Me.DataGrid1.CaptionVisible = False
        Me.DataGrid1.DataMember = ""
        Me.DataGrid1.Location = New System.Drawing.Point(10, 18)
        Me.DataGrid1.Name = "DataGrid1"
        Me.DataGrid1.ReadOnly = True
        Me.DataGrid1.Size = New System.Drawing.Size(329, 110)
        Me.DataGrid1.TabIndex = 0
        '
        'chFullLinkedCell
        '
        Me.chFullLinkedCell.Location = New System.Drawing.Point(13, 139)
        Me.chFullLinkedCell.Name = "chFullLinkedCell"
        Me.chFullLinkedCell.Size = New System.Drawing.Size(14, 14)
        Me.chFullLinkedCell.TabIndex = 1
        '
        'lblFullLinkedCell
        '
        Me.lblFullLinkedCell.AutoSize = True
        Me.lblFullLinkedCell.Location = New System.Drawing.Point(27, 138)
        Me.lblFullLinkedCell.Name = "lblFullLinkedCell"
        Me.lblFullLinkedCell.Text = "Use the full cell"
        '
        'lblSourceColumn
        '
        Me.lblSourceColumn.AutoSize = True
        Me.lblSourceColumn.Location = New System.Drawing.Point(200, 139)
        Me.lblSourceColumn.Name = "lblSourceColumn"
        Me.lblSourceColumn.Text = "Column"
        '
        'nudSourceColumn
        '
        Me.nudSourceColumn.Location = New System.Drawing.Point(294, 133)
        Me.nudSourceColumn.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudSourceColumn.Name = "nudSourceColumn"
        Me.nudSourceColumn.Size = New System.Drawing.Size(48, 20)
        Me.nudSourceColumn.TabIndex = 2
        '
        'lblStartIndex
        '
        Me.lblStartIndex.AutoSize = True
        Me.lblStartIndex.Location = New System.Drawing.Point(11, 157)
        Me.lblStartIndex.Name = "lblStartIndex"
        Me.lblStartIndex.Text = "Start"
        '
        'nudStartIndex
        '
        Me.nudStartIndex.Location = New System.Drawing.Point(13, 173)
        Me.nudStartIndex.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudStartIndex.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudStartIndex.Name = "nudStartIndex"
        Me.nudStartIndex.Size = New System.Drawing.Size(90, 20)
        Me.nudStartIndex.TabIndex = 3
        Me.nudStartIndex.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblLength
        '
        Me.lblLength.AutoSize = True
        Me.lblLength.Location = New System.Drawing.Point(115, 157)
        Me.lblLength.Name = "lblLength"
        Me.lblLength.Text = "Length"
        '
        'nudLength
        '
        Me.nudLength.Location = New System.Drawing.Point(117, 173)
        Me.nudLength.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudLength.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudLength.Name = "nudLength"
        Me.nudLength.Size = New System.Drawing.Size(78, 20)
        Me.nudLength.TabIndex = 4
        Me.nudLength.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblExample
        '
        Me.lblExample.AutoSize = True
        Me.lblExample.Location = New System.Drawing.Point(200, 157)
        Me.lblExample.Name = "lblExample"
        Me.lblExample.Text = "Example"
        '
        'txExample
        '
        Me.txExample.Location = New System.Drawing.Point(202, 173)
        Me.txExample.Name = "txExample"
        Me.txExample.ReadOnly = True
        Me.txExample.Size = New System.Drawing.Size(140, 20)
        Me.txExample.TabStop = False
        '
        'gbGlobalAppendValues
        '
        Me.gbGlobalAppendValues.Controls.Add(Me.lblPrefix)
        Me.gbGlobalAppendValues.Controls.Add(Me.txPrefix)
        Me.gbGlobalAppendValues.Controls.Add(Me.lblSuffix)
        Me.gbGlobalAppendValues.Controls.Add(Me.txSuffix)
        Me.gbGlobalAppendValues.Location = New System.Drawing.Point(18, 269)
        Me.gbGlobalAppendValues.Name = "gbGlobalAppendValues"
        Me.gbGlobalAppendValues.Size = New System.Drawing.Size(352, 49)
        Me.gbGlobalAppendValues.TabIndex = 6
        Me.gbGlobalAppendValues.TabStop = False
        Me.gbGlobalAppendValues.Text = "Added to every value type"
        '
        'lblPrefix
        '
        Me.lblPrefix.AutoSize = True
        Me.lblPrefix.Location = New System.Drawing.Point(9, 26)
        Me.lblPrefix.Name = "lblPrefix"
        Me.lblPrefix.Text = "Prefix"
        '
        'txPrefix
        '
        Me.txPrefix.Location = New System.Drawing.Point(47, 20)
        Me.txPrefix.Name = "txPrefix"
        Me.txPrefix.Size = New System.Drawing.Size(118, 20)
        Me.txPrefix.TabIndex = 0
        '
        'lblSuffix
        '
        Me.lblSuffix.AutoSize = True
        Me.lblSuffix.Location = New System.Drawing.Point(185, 27)
        Me.lblSuffix.Name = "lblSuffix"
        Me.lblSuffix.Text = "Suffix"
        '
        'txSuffix
        '
        Me.txSuffix.Location = New System.Drawing.Point(222, 20)
        Me.txSuffix.Name = "txSuffix"
        Me.txSuffix.Size = New System.Drawing.Size(118, 20)
        Me.txSuffix.TabIndex = 1
        '
        'frmDDLinkedSubComponent
        '
        Me.Name = "frmDDLinkedSubComponent"
        Me.TabControl1.ResumeLayout(False)
        Me.tpValue.ResumeLayout(False)
        Me.tpValue.PerformLayout()
        Me.gbStandardValue.ResumeLayout(False)
        Me.gbStandardValue.PerformLayout()
        Me.gbIncrementedValue.ResumeLayout(False)
        Me.gbIncrementedValue.PerformLayout()
        Me.gbformulaValue.ResumeLayout(False)
        Me.gbformulaValue.PerformLayout()
        Me.gbLinkedValue.ResumeLayout(False)
        Me.gbLinkedValue.PerformLayout()
        Me.gbGlobalAppendValues.ResumeLayout(False)
        Me.gbGlobalAppendValues.PerformLayout()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSourceColumn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudStartIndex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLength, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
