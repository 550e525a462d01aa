Partial Class frmDDCanvas
    Inherits MidaDex.frmRoundedDialog

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo errHandler
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
        Exit Sub
errHandler:
        Call errorOut("frmDDCanvas:Dispose", False, True, 0, Nothing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Friend WithEvents tpLabelFilelds As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents labelFieldLabel1 As System.Windows.Forms.Label
    Friend WithEvents rbSerial1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbConstant1 As System.Windows.Forms.RadioButton
    Friend WithEvents txLabelField1 As System.Windows.Forms.TextBox
    Protected WithEvents nbLabelField1 As MidaDex.NumberBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Protected WithEvents nbLabelField4 As MidaDex.NumberBox
    Friend WithEvents labelFieldLabel4 As System.Windows.Forms.Label
    Friend WithEvents rbSerial4 As System.Windows.Forms.RadioButton
    Friend WithEvents rbConstant4 As System.Windows.Forms.RadioButton
    Friend WithEvents txLabelField4 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Protected WithEvents nbLabelField3 As MidaDex.NumberBox
    Friend WithEvents labelFieldLabel3 As System.Windows.Forms.Label
    Friend WithEvents rbSerial3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbConstant3 As System.Windows.Forms.RadioButton
    Friend WithEvents txLabelField3 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Protected WithEvents nbLabelField2 As MidaDex.NumberBox
    Friend WithEvents labelFieldLabel2 As System.Windows.Forms.Label
    Friend WithEvents rbSerial2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbConstant2 As System.Windows.Forms.RadioButton
    Friend WithEvents txLabelField2 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Protected WithEvents nbLabelField5 As MidaDex.NumberBox
    Friend WithEvents labelFieldLabel5 As System.Windows.Forms.Label
    Friend WithEvents rbSerial5 As System.Windows.Forms.RadioButton
    Friend WithEvents rbConstant5 As System.Windows.Forms.RadioButton
    Friend WithEvents txLabelField5 As System.Windows.Forms.TextBox
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Protected WithEvents nbLabelField10 As MidaDex.NumberBox
    Friend WithEvents labelFieldLabel10 As System.Windows.Forms.Label
    Friend WithEvents rbSerial10 As System.Windows.Forms.RadioButton
    Friend WithEvents rbConstant10 As System.Windows.Forms.RadioButton
    Friend WithEvents txLabelField10 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Protected WithEvents nbLabelField9 As MidaDex.NumberBox
    Friend WithEvents labelFieldLabel9 As System.Windows.Forms.Label
    Friend WithEvents rbSerial9 As System.Windows.Forms.RadioButton
    Friend WithEvents rbConstant9 As System.Windows.Forms.RadioButton
    Friend WithEvents txLabelField9 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Protected WithEvents nbLabelField8 As MidaDex.NumberBox
    Friend WithEvents labelFieldLabel8 As System.Windows.Forms.Label
    Friend WithEvents rbSerial8 As System.Windows.Forms.RadioButton
    Friend WithEvents rbConstant8 As System.Windows.Forms.RadioButton
    Friend WithEvents txLabelField8 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Protected WithEvents nbLabelField7 As MidaDex.NumberBox
    Friend WithEvents labelFieldLabel7 As System.Windows.Forms.Label
    Friend WithEvents rbSerial7 As System.Windows.Forms.RadioButton
    Friend WithEvents rbConstant7 As System.Windows.Forms.RadioButton
    Friend WithEvents txLabelField7 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Protected WithEvents nbLabelField6 As MidaDex.NumberBox
    Friend WithEvents labelFieldLabel6 As System.Windows.Forms.Label
    Friend WithEvents rbSerial6 As System.Windows.Forms.RadioButton
    Friend WithEvents rbConstant6 As System.Windows.Forms.RadioButton
    Friend WithEvents txLabelField6 As System.Windows.Forms.TextBox
    Friend WithEvents llRenameField6 As System.Windows.Forms.LinkLabel
    Friend WithEvents llRenameField5 As System.Windows.Forms.LinkLabel
    Friend WithEvents llRenameField4 As System.Windows.Forms.LinkLabel
    Friend WithEvents llRenameField3 As System.Windows.Forms.LinkLabel
    Friend WithEvents llRenameField2 As System.Windows.Forms.LinkLabel
    Friend WithEvents llRenameField1 As System.Windows.Forms.LinkLabel
    Friend WithEvents llRenameField10 As System.Windows.Forms.LinkLabel
    Friend WithEvents llRenameField9 As System.Windows.Forms.LinkLabel
    Friend WithEvents llRenameField8 As System.Windows.Forms.LinkLabel
    Friend WithEvents llRenameField7 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblHeight As System.Windows.Forms.Label
    Friend WithEvents lblWidth As System.Windows.Forms.Label
    Friend WithEvents lblIncrementingNumber1 As System.Windows.Forms.Label
    Friend WithEvents lblConstantValue1 As System.Windows.Forms.Label
    Friend WithEvents lblConstantValue5 As System.Windows.Forms.Label
    Friend WithEvents lblIncrementingNumber5 As System.Windows.Forms.Label
    Friend WithEvents lblConstantValue4 As System.Windows.Forms.Label
    Friend WithEvents lblIncrementingNumber4 As System.Windows.Forms.Label
    Friend WithEvents lblConstantValue3 As System.Windows.Forms.Label
    Friend WithEvents lblIncrementingNumber3 As System.Windows.Forms.Label
    Friend WithEvents lblIncrementingNumber2 As System.Windows.Forms.Label
    Friend WithEvents lblConstantValue2 As System.Windows.Forms.Label
    Friend WithEvents lblIncrementingNumber10 As System.Windows.Forms.Label
    Friend WithEvents lblConstantValue10 As System.Windows.Forms.Label
    Friend WithEvents lblIncrementingNumber9 As System.Windows.Forms.Label
    Friend WithEvents lblConstantValue9 As System.Windows.Forms.Label
    Friend WithEvents lblIncrementingNumber8 As System.Windows.Forms.Label
    Friend WithEvents lblConstantValue8 As System.Windows.Forms.Label
    Friend WithEvents lblIncrementingNumber7 As System.Windows.Forms.Label
    Friend WithEvents lblConstantValue7 As System.Windows.Forms.Label
    Friend WithEvents lblIncrementingNumber6 As System.Windows.Forms.Label
    Friend WithEvents lblConstantValue6 As System.Windows.Forms.Label
    Protected WithEvents TabControl1 As System.Windows.Forms.TabControl
    Protected WithEvents butOK As System.Windows.Forms.Button
    Protected WithEvents butCancel As System.Windows.Forms.Button
    Protected WithEvents butApply As System.Windows.Forms.Button
    Friend WithEvents DDPosition As System.Windows.Forms.TabPage
    Friend WithEvents txHeight As System.Windows.Forms.TextBox
    Friend WithEvents txWidth As System.Windows.Forms.TextBox
    Friend WithEvents butLabelColor As System.Windows.Forms.Button
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents lblWidthUnits As System.Windows.Forms.Label
    Friend WithEvents lblHeightUnits As System.Windows.Forms.Label
    Friend WithEvents butChangeLabelSize As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDDCanvas))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.DDPosition = New System.Windows.Forms.TabPage
        Me.butChangeLabelSize = New System.Windows.Forms.Button
        Me.lblHeightUnits = New System.Windows.Forms.Label
        Me.lblWidthUnits = New System.Windows.Forms.Label
        Me.butLabelColor = New System.Windows.Forms.Button
        Me.txHeight = New System.Windows.Forms.TextBox
        Me.lblHeight = New System.Windows.Forms.Label
        Me.lblWidth = New System.Windows.Forms.Label
        Me.txWidth = New System.Windows.Forms.TextBox
        Me.tpLabelFilelds = New System.Windows.Forms.TabPage
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.lblConstantValue5 = New System.Windows.Forms.Label
        Me.lblIncrementingNumber5 = New System.Windows.Forms.Label
        Me.nbLabelField5 = New MidaDex.NumberBox
        Me.txLabelField5 = New System.Windows.Forms.TextBox
        Me.llRenameField5 = New System.Windows.Forms.LinkLabel
        Me.labelFieldLabel5 = New System.Windows.Forms.Label
        Me.rbSerial5 = New System.Windows.Forms.RadioButton
        Me.rbConstant5 = New System.Windows.Forms.RadioButton
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.lblConstantValue4 = New System.Windows.Forms.Label
        Me.lblIncrementingNumber4 = New System.Windows.Forms.Label
        Me.nbLabelField4 = New MidaDex.NumberBox
        Me.txLabelField4 = New System.Windows.Forms.TextBox
        Me.llRenameField4 = New System.Windows.Forms.LinkLabel
        Me.labelFieldLabel4 = New System.Windows.Forms.Label
        Me.rbSerial4 = New System.Windows.Forms.RadioButton
        Me.rbConstant4 = New System.Windows.Forms.RadioButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.lblConstantValue3 = New System.Windows.Forms.Label
        Me.lblIncrementingNumber3 = New System.Windows.Forms.Label
        Me.nbLabelField3 = New MidaDex.NumberBox
        Me.txLabelField3 = New System.Windows.Forms.TextBox
        Me.llRenameField3 = New System.Windows.Forms.LinkLabel
        Me.labelFieldLabel3 = New System.Windows.Forms.Label
        Me.rbSerial3 = New System.Windows.Forms.RadioButton
        Me.rbConstant3 = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lblIncrementingNumber2 = New System.Windows.Forms.Label
        Me.lblConstantValue2 = New System.Windows.Forms.Label
        Me.nbLabelField2 = New MidaDex.NumberBox
        Me.txLabelField2 = New System.Windows.Forms.TextBox
        Me.llRenameField2 = New System.Windows.Forms.LinkLabel
        Me.labelFieldLabel2 = New System.Windows.Forms.Label
        Me.rbSerial2 = New System.Windows.Forms.RadioButton
        Me.rbConstant2 = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblConstantValue1 = New System.Windows.Forms.Label
        Me.lblIncrementingNumber1 = New System.Windows.Forms.Label
        Me.nbLabelField1 = New MidaDex.NumberBox
        Me.txLabelField1 = New System.Windows.Forms.TextBox
        Me.llRenameField1 = New System.Windows.Forms.LinkLabel
        Me.labelFieldLabel1 = New System.Windows.Forms.Label
        Me.rbSerial1 = New System.Windows.Forms.RadioButton
        Me.rbConstant1 = New System.Windows.Forms.RadioButton
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.lblIncrementingNumber10 = New System.Windows.Forms.Label
        Me.lblConstantValue10 = New System.Windows.Forms.Label
        Me.llRenameField10 = New System.Windows.Forms.LinkLabel
        Me.nbLabelField10 = New MidaDex.NumberBox
        Me.labelFieldLabel10 = New System.Windows.Forms.Label
        Me.rbSerial10 = New System.Windows.Forms.RadioButton
        Me.rbConstant10 = New System.Windows.Forms.RadioButton
        Me.txLabelField10 = New System.Windows.Forms.TextBox
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.lblIncrementingNumber9 = New System.Windows.Forms.Label
        Me.lblConstantValue9 = New System.Windows.Forms.Label
        Me.llRenameField9 = New System.Windows.Forms.LinkLabel
        Me.nbLabelField9 = New MidaDex.NumberBox
        Me.labelFieldLabel9 = New System.Windows.Forms.Label
        Me.rbSerial9 = New System.Windows.Forms.RadioButton
        Me.rbConstant9 = New System.Windows.Forms.RadioButton
        Me.txLabelField9 = New System.Windows.Forms.TextBox
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.lblIncrementingNumber8 = New System.Windows.Forms.Label
        Me.lblConstantValue8 = New System.Windows.Forms.Label
        Me.llRenameField8 = New System.Windows.Forms.LinkLabel
        Me.nbLabelField8 = New MidaDex.NumberBox
        Me.labelFieldLabel8 = New System.Windows.Forms.Label
        Me.rbSerial8 = New System.Windows.Forms.RadioButton
        Me.rbConstant8 = New System.Windows.Forms.RadioButton
        Me.txLabelField8 = New System.Windows.Forms.TextBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.lblIncrementingNumber7 = New System.Windows.Forms.Label
        Me.lblConstantValue7 = New System.Windows.Forms.Label
        Me.llRenameField7 = New System.Windows.Forms.LinkLabel
        Me.nbLabelField7 = New MidaDex.NumberBox
        Me.labelFieldLabel7 = New System.Windows.Forms.Label
        Me.rbSerial7 = New System.Windows.Forms.RadioButton
        Me.rbConstant7 = New System.Windows.Forms.RadioButton
        Me.txLabelField7 = New System.Windows.Forms.TextBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.lblIncrementingNumber6 = New System.Windows.Forms.Label
        Me.lblConstantValue6 = New System.Windows.Forms.Label
        Me.llRenameField6 = New System.Windows.Forms.LinkLabel
        Me.nbLabelField6 = New MidaDex.NumberBox
        Me.labelFieldLabel6 = New System.Windows.Forms.Label
        Me.rbSerial6 = New System.Windows.Forms.RadioButton
        Me.rbConstant6 = New System.Windows.Forms.RadioButton
        Me.txLabelField6 = New System.Windows.Forms.TextBox
        Me.butOK = New System.Windows.Forms.Button
        Me.butCancel = New System.Windows.Forms.Button
        Me.butApply = New System.Windows.Forms.Button
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.DDPosition.SuspendLayout()
        Me.tpLabelFilelds.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.DDPosition)
        Me.TabControl1.Controls.Add(Me.tpLabelFilelds)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Location = New System.Drawing.Point(8, 38)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(360, 337)
        Me.TabControl1.TabIndex = 1
        '
        'DDPosition
        '
        Me.DDPosition.Controls.Add(Me.butChangeLabelSize)
        Me.DDPosition.Controls.Add(Me.lblHeightUnits)
        Me.DDPosition.Controls.Add(Me.lblWidthUnits)
        Me.DDPosition.Controls.Add(Me.butLabelColor)
        Me.DDPosition.Controls.Add(Me.txHeight)
        Me.DDPosition.Controls.Add(Me.lblHeight)
        Me.DDPosition.Controls.Add(Me.lblWidth)
        Me.DDPosition.Controls.Add(Me.txWidth)
        Me.DDPosition.ForeColor = System.Drawing.Color.Black
        Me.DDPosition.Location = New System.Drawing.Point(4, 24)
        Me.DDPosition.Name = "DDPosition"
        Me.DDPosition.Size = New System.Drawing.Size(352, 309)
        Me.DDPosition.TabIndex = 0
        Me.DDPosition.Text = "Label Properties"
        Me.ToolTip1.SetToolTip(Me.DDPosition, "Place your cursor over the text for a detailed description of the property")
        Me.DDPosition.UseVisualStyleBackColor = True
        '
        'butChangeLabelSize
        '
        Me.butChangeLabelSize.Location = New System.Drawing.Point(239, 119)
        Me.butChangeLabelSize.Name = "butChangeLabelSize"
        Me.butChangeLabelSize.Size = New System.Drawing.Size(76, 53)
        Me.butChangeLabelSize.TabIndex = 7
        Me.butChangeLabelSize.Text = "Change Label Size"
        Me.ToolTip1.SetToolTip(Me.butChangeLabelSize, "Properties of the defined label stock")
        '
        'lblHeightUnits
        '
        Me.lblHeightUnits.AutoSize = True
        Me.lblHeightUnits.Location = New System.Drawing.Point(200, 157)
        Me.lblHeightUnits.Name = "lblHeightUnits"
        Me.lblHeightUnits.Size = New System.Drawing.Size(33, 15)
        Me.lblHeightUnits.TabIndex = 6
        Me.lblHeightUnits.Text = "units"
        Me.ToolTip1.SetToolTip(Me.lblHeightUnits, "The height of a single label")
        '
        'lblWidthUnits
        '
        Me.lblWidthUnits.AutoSize = True
        Me.lblWidthUnits.Location = New System.Drawing.Point(200, 101)
        Me.lblWidthUnits.Name = "lblWidthUnits"
        Me.lblWidthUnits.Size = New System.Drawing.Size(33, 15)
        Me.lblWidthUnits.TabIndex = 5
        Me.lblWidthUnits.Text = "units"
        Me.ToolTip1.SetToolTip(Me.lblWidthUnits, "The width of a single label")
        '
        'butLabelColor
        '
        Me.butLabelColor.AutoSize = True
        Me.butLabelColor.Location = New System.Drawing.Point(96, 207)
        Me.butLabelColor.Name = "butLabelColor"
        Me.butLabelColor.Size = New System.Drawing.Size(96, 25)
        Me.butLabelColor.TabIndex = 4
        Me.butLabelColor.Text = "Label Color"
        Me.ToolTip1.SetToolTip(Me.butLabelColor, "Select the color of the label's background")
        '
        'txHeight
        '
        Me.txHeight.Enabled = False
        Me.txHeight.Location = New System.Drawing.Point(96, 151)
        Me.txHeight.Name = "txHeight"
        Me.txHeight.Size = New System.Drawing.Size(96, 21)
        Me.txHeight.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txHeight, "The height of a single label")
        '
        'lblHeight
        '
        Me.lblHeight.AutoSize = True
        Me.lblHeight.Location = New System.Drawing.Point(16, 157)
        Me.lblHeight.Name = "lblHeight"
        Me.lblHeight.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblHeight.Size = New System.Drawing.Size(43, 15)
        Me.lblHeight.TabIndex = 2
        Me.lblHeight.Text = "Height"
        Me.ToolTip1.SetToolTip(Me.lblHeight, "The height of a single label")
        '
        'lblWidth
        '
        Me.lblWidth.AutoSize = True
        Me.lblWidth.Location = New System.Drawing.Point(16, 101)
        Me.lblWidth.Name = "lblWidth"
        Me.lblWidth.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblWidth.Size = New System.Drawing.Size(38, 15)
        Me.lblWidth.TabIndex = 1
        Me.lblWidth.Text = "Width"
        Me.ToolTip1.SetToolTip(Me.lblWidth, "The width of a single label")
        '
        'txWidth
        '
        Me.txWidth.Enabled = False
        Me.txWidth.Location = New System.Drawing.Point(96, 95)
        Me.txWidth.Name = "txWidth"
        Me.txWidth.Size = New System.Drawing.Size(96, 21)
        Me.txWidth.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txWidth, "The width of a single label")
        '
        'tpLabelFilelds
        '
        Me.tpLabelFilelds.Controls.Add(Me.GroupBox5)
        Me.tpLabelFilelds.Controls.Add(Me.GroupBox4)
        Me.tpLabelFilelds.Controls.Add(Me.GroupBox3)
        Me.tpLabelFilelds.Controls.Add(Me.GroupBox2)
        Me.tpLabelFilelds.Controls.Add(Me.GroupBox1)
        Me.tpLabelFilelds.ForeColor = System.Drawing.Color.Black
        Me.tpLabelFilelds.Location = New System.Drawing.Point(4, 24)
        Me.tpLabelFilelds.Name = "tpLabelFilelds"
        Me.tpLabelFilelds.Padding = New System.Windows.Forms.Padding(3)
        Me.tpLabelFilelds.Size = New System.Drawing.Size(352, 309)
        Me.tpLabelFilelds.TabIndex = 1
        Me.tpLabelFilelds.Text = "Label Fields"
        Me.ToolTip1.SetToolTip(Me.tpLabelFilelds, "Place your cursor over the text for a detailed description of the property")
        Me.tpLabelFilelds.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.nbLabelField5)
        Me.GroupBox5.Controls.Add(Me.txLabelField5)
        Me.GroupBox5.Controls.Add(Me.labelFieldLabel5)
        Me.GroupBox5.Controls.Add(Me.lblConstantValue5)
        Me.GroupBox5.Controls.Add(Me.lblIncrementingNumber5)
        Me.GroupBox5.Controls.Add(Me.llRenameField5)
        Me.GroupBox5.Controls.Add(Me.rbSerial5)
        Me.GroupBox5.Controls.Add(Me.rbConstant5)
        Me.GroupBox5.Location = New System.Drawing.Point(9, 245)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(337, 60)
        Me.GroupBox5.TabIndex = 5
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "LabelField(5) "
        Me.ToolTip1.SetToolTip(Me.GroupBox5, "Globally referencable field using Formulas")
        '
        'lblConstantValue5
        '
        Me.lblConstantValue5.AutoSize = True
        Me.lblConstantValue5.Location = New System.Drawing.Point(19, 14)
        Me.lblConstantValue5.Name = "lblConstantValue5"
        Me.lblConstantValue5.Size = New System.Drawing.Size(89, 15)
        Me.lblConstantValue5.TabIndex = 10
        Me.lblConstantValue5.Text = "Constant Value"
        '
        'lblIncrementingNumber5
        '
        Me.lblIncrementingNumber5.AutoSize = True
        Me.lblIncrementingNumber5.Location = New System.Drawing.Point(122, 14)
        Me.lblIncrementingNumber5.Name = "lblIncrementingNumber5"
        Me.lblIncrementingNumber5.Size = New System.Drawing.Size(127, 15)
        Me.lblIncrementingNumber5.TabIndex = 8
        Me.lblIncrementingNumber5.Text = "Incrementing Number"
        '
        'nbLabelField5
        '
        Me.nbLabelField5.Location = New System.Drawing.Point(87, 33)
        Me.nbLabelField5.Name = "nbLabelField5"
        Me.nbLabelField5.numberOfDecimalPlaces = 0
        Me.nbLabelField5.positiveNumbersOnly = False
        Me.nbLabelField5.Size = New System.Drawing.Size(48, 20)
        Me.nbLabelField5.TabIndex = 4
        Me.nbLabelField5.TabStop = False
        Me.ToolTip1.SetToolTip(Me.nbLabelField5, "Next Serial Number")
        '
        'txLabelField5
        '
        Me.txLabelField5.Location = New System.Drawing.Point(87, 33)
        Me.txLabelField5.Name = "txLabelField5"
        Me.txLabelField5.Size = New System.Drawing.Size(244, 21)
        Me.txLabelField5.TabIndex = 0
        '
        'llRenameField5
        '
        Me.llRenameField5.AutoSize = True
        Me.llRenameField5.Location = New System.Drawing.Point(250, 15)
        Me.llRenameField5.Name = "llRenameField5"
        Me.llRenameField5.Size = New System.Drawing.Size(85, 15)
        Me.llRenameField5.TabIndex = 7
        Me.llRenameField5.TabStop = True
        Me.llRenameField5.Text = "Rename Field"
        '
        'labelFieldLabel5
        '
        Me.labelFieldLabel5.AutoSize = True
        Me.labelFieldLabel5.Location = New System.Drawing.Point(13, 39)
        Me.labelFieldLabel5.Name = "labelFieldLabel5"
        Me.labelFieldLabel5.Size = New System.Drawing.Size(80, 15)
        Me.labelFieldLabel5.TabIndex = 3
        Me.labelFieldLabel5.Text = "Next Number"
        '
        'rbSerial5
        '
        Me.rbSerial5.AutoSize = True
        Me.rbSerial5.Location = New System.Drawing.Point(110, 17)
        Me.rbSerial5.Name = "rbSerial5"
        Me.rbSerial5.Size = New System.Drawing.Size(14, 13)
        Me.rbSerial5.TabIndex = 2
        Me.rbSerial5.TabStop = True
        Me.rbSerial5.UseVisualStyleBackColor = True
        '
        'rbConstant5
        '
        Me.rbConstant5.AutoSize = True
        Me.rbConstant5.Location = New System.Drawing.Point(7, 17)
        Me.rbConstant5.Name = "rbConstant5"
        Me.rbConstant5.Size = New System.Drawing.Size(14, 13)
        Me.rbConstant5.TabIndex = 1
        Me.rbConstant5.TabStop = True
        Me.rbConstant5.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.nbLabelField4)
        Me.GroupBox4.Controls.Add(Me.txLabelField4)
        Me.GroupBox4.Controls.Add(Me.labelFieldLabel4)
        Me.GroupBox4.Controls.Add(Me.lblConstantValue4)
        Me.GroupBox4.Controls.Add(Me.lblIncrementingNumber4)
        Me.GroupBox4.Controls.Add(Me.llRenameField4)
        Me.GroupBox4.Controls.Add(Me.rbSerial4)
        Me.GroupBox4.Controls.Add(Me.rbConstant4)
        Me.GroupBox4.Location = New System.Drawing.Point(9, 184)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(337, 60)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "LabelField(4) "
        Me.ToolTip1.SetToolTip(Me.GroupBox4, "Globally referencable field using Formulas")
        '
        'lblConstantValue4
        '
        Me.lblConstantValue4.AutoSize = True
        Me.lblConstantValue4.Location = New System.Drawing.Point(19, 14)
        Me.lblConstantValue4.Name = "lblConstantValue4"
        Me.lblConstantValue4.Size = New System.Drawing.Size(89, 15)
        Me.lblConstantValue4.TabIndex = 10
        Me.lblConstantValue4.Text = "Constant Value"
        '
        'lblIncrementingNumber4
        '
        Me.lblIncrementingNumber4.AutoSize = True
        Me.lblIncrementingNumber4.Location = New System.Drawing.Point(122, 14)
        Me.lblIncrementingNumber4.Name = "lblIncrementingNumber4"
        Me.lblIncrementingNumber4.Size = New System.Drawing.Size(127, 15)
        Me.lblIncrementingNumber4.TabIndex = 8
        Me.lblIncrementingNumber4.Text = "Incrementing Number"
        '
        'nbLabelField4
        '
        Me.nbLabelField4.Location = New System.Drawing.Point(87, 33)
        Me.nbLabelField4.Name = "nbLabelField4"
        Me.nbLabelField4.numberOfDecimalPlaces = 0
        Me.nbLabelField4.positiveNumbersOnly = False
        Me.nbLabelField4.Size = New System.Drawing.Size(48, 20)
        Me.nbLabelField4.TabIndex = 4
        Me.nbLabelField4.TabStop = False
        Me.ToolTip1.SetToolTip(Me.nbLabelField4, "Next Serial Number")
        '
        'txLabelField4
        '
        Me.txLabelField4.Location = New System.Drawing.Point(87, 33)
        Me.txLabelField4.Name = "txLabelField4"
        Me.txLabelField4.Size = New System.Drawing.Size(244, 21)
        Me.txLabelField4.TabIndex = 0
        '
        'llRenameField4
        '
        Me.llRenameField4.AutoSize = True
        Me.llRenameField4.Location = New System.Drawing.Point(250, 15)
        Me.llRenameField4.Name = "llRenameField4"
        Me.llRenameField4.Size = New System.Drawing.Size(85, 15)
        Me.llRenameField4.TabIndex = 7
        Me.llRenameField4.TabStop = True
        Me.llRenameField4.Text = "Rename Field"
        '
        'labelFieldLabel4
        '
        Me.labelFieldLabel4.AutoSize = True
        Me.labelFieldLabel4.Location = New System.Drawing.Point(13, 39)
        Me.labelFieldLabel4.Name = "labelFieldLabel4"
        Me.labelFieldLabel4.Size = New System.Drawing.Size(80, 15)
        Me.labelFieldLabel4.TabIndex = 3
        Me.labelFieldLabel4.Text = "Next Number"
        '
        'rbSerial4
        '
        Me.rbSerial4.AutoSize = True
        Me.rbSerial4.Location = New System.Drawing.Point(110, 17)
        Me.rbSerial4.Name = "rbSerial4"
        Me.rbSerial4.Size = New System.Drawing.Size(14, 13)
        Me.rbSerial4.TabIndex = 2
        Me.rbSerial4.TabStop = True
        Me.rbSerial4.UseVisualStyleBackColor = True
        '
        'rbConstant4
        '
        Me.rbConstant4.AutoSize = True
        Me.rbConstant4.Location = New System.Drawing.Point(7, 17)
        Me.rbConstant4.Name = "rbConstant4"
        Me.rbConstant4.Size = New System.Drawing.Size(14, 13)
        Me.rbConstant4.TabIndex = 1
        Me.rbConstant4.TabStop = True
        Me.rbConstant4.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.nbLabelField3)
        Me.GroupBox3.Controls.Add(Me.txLabelField3)
        Me.GroupBox3.Controls.Add(Me.labelFieldLabel3)
        Me.GroupBox3.Controls.Add(Me.lblConstantValue3)
        Me.GroupBox3.Controls.Add(Me.lblIncrementingNumber3)
        Me.GroupBox3.Controls.Add(Me.llRenameField3)
        Me.GroupBox3.Controls.Add(Me.rbSerial3)
        Me.GroupBox3.Controls.Add(Me.rbConstant3)
        Me.GroupBox3.Location = New System.Drawing.Point(9, 123)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(337, 60)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "LabelField(3) "
        Me.ToolTip1.SetToolTip(Me.GroupBox3, "Globally referencable field using Formulas")
        '
        'lblConstantValue3
        '
        Me.lblConstantValue3.AutoSize = True
        Me.lblConstantValue3.Location = New System.Drawing.Point(19, 14)
        Me.lblConstantValue3.Name = "lblConstantValue3"
        Me.lblConstantValue3.Size = New System.Drawing.Size(89, 15)
        Me.lblConstantValue3.TabIndex = 10
        Me.lblConstantValue3.Text = "Constant Value"
        '
        'lblIncrementingNumber3
        '
        Me.lblIncrementingNumber3.AutoSize = True
        Me.lblIncrementingNumber3.Location = New System.Drawing.Point(122, 14)
        Me.lblIncrementingNumber3.Name = "lblIncrementingNumber3"
        Me.lblIncrementingNumber3.Size = New System.Drawing.Size(127, 15)
        Me.lblIncrementingNumber3.TabIndex = 8
        Me.lblIncrementingNumber3.Text = "Incrementing Number"
        '
        'nbLabelField3
        '
        Me.nbLabelField3.Location = New System.Drawing.Point(87, 33)
        Me.nbLabelField3.Name = "nbLabelField3"
        Me.nbLabelField3.numberOfDecimalPlaces = 0
        Me.nbLabelField3.positiveNumbersOnly = False
        Me.nbLabelField3.Size = New System.Drawing.Size(48, 20)
        Me.nbLabelField3.TabIndex = 4
        Me.nbLabelField3.TabStop = False
        Me.ToolTip1.SetToolTip(Me.nbLabelField3, "Next Serial Number")
        '
        'txLabelField3
        '
        Me.txLabelField3.Location = New System.Drawing.Point(87, 33)
        Me.txLabelField3.Name = "txLabelField3"
        Me.txLabelField3.Size = New System.Drawing.Size(244, 21)
        Me.txLabelField3.TabIndex = 0
        '
        'llRenameField3
        '
        Me.llRenameField3.AutoSize = True
        Me.llRenameField3.Location = New System.Drawing.Point(250, 15)
        Me.llRenameField3.Name = "llRenameField3"
        Me.llRenameField3.Size = New System.Drawing.Size(85, 15)
        Me.llRenameField3.TabIndex = 7
        Me.llRenameField3.TabStop = True
        Me.llRenameField3.Text = "Rename Field"
        '
        'labelFieldLabel3
        '
        Me.labelFieldLabel3.AutoSize = True
        Me.labelFieldLabel3.Location = New System.Drawing.Point(13, 39)
        Me.labelFieldLabel3.Name = "labelFieldLabel3"
        Me.labelFieldLabel3.Size = New System.Drawing.Size(80, 15)
        Me.labelFieldLabel3.TabIndex = 3
        Me.labelFieldLabel3.Text = "Next Number"
        '
        'rbSerial3
        '
        Me.rbSerial3.AutoSize = True
        Me.rbSerial3.Location = New System.Drawing.Point(110, 17)
        Me.rbSerial3.Name = "rbSerial3"
        Me.rbSerial3.Size = New System.Drawing.Size(14, 13)
        Me.rbSerial3.TabIndex = 2
        Me.rbSerial3.TabStop = True
        Me.rbSerial3.UseVisualStyleBackColor = True
        '
        'rbConstant3
        '
        Me.rbConstant3.AutoSize = True
        Me.rbConstant3.Location = New System.Drawing.Point(7, 17)
        Me.rbConstant3.Name = "rbConstant3"
        Me.rbConstant3.Size = New System.Drawing.Size(14, 13)
        Me.rbConstant3.TabIndex = 1
        Me.rbConstant3.TabStop = True
        Me.rbConstant3.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.nbLabelField2)
        Me.GroupBox2.Controls.Add(Me.txLabelField2)
        Me.GroupBox2.Controls.Add(Me.labelFieldLabel2)
        Me.GroupBox2.Controls.Add(Me.lblIncrementingNumber2)
        Me.GroupBox2.Controls.Add(Me.lblConstantValue2)
        Me.GroupBox2.Controls.Add(Me.llRenameField2)
        Me.GroupBox2.Controls.Add(Me.rbSerial2)
        Me.GroupBox2.Controls.Add(Me.rbConstant2)
        Me.GroupBox2.Location = New System.Drawing.Point(9, 62)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(337, 60)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "LabelField(2) "
        Me.ToolTip1.SetToolTip(Me.GroupBox2, "Globally referencable field using Formulas")
        '
        'lblIncrementingNumber2
        '
        Me.lblIncrementingNumber2.AutoSize = True
        Me.lblIncrementingNumber2.Location = New System.Drawing.Point(122, 14)
        Me.lblIncrementingNumber2.Name = "lblIncrementingNumber2"
        Me.lblIncrementingNumber2.Size = New System.Drawing.Size(127, 15)
        Me.lblIncrementingNumber2.TabIndex = 10
        Me.lblIncrementingNumber2.Text = "Incrementing Number"
        '
        'lblConstantValue2
        '
        Me.lblConstantValue2.AutoSize = True
        Me.lblConstantValue2.Location = New System.Drawing.Point(19, 14)
        Me.lblConstantValue2.Name = "lblConstantValue2"
        Me.lblConstantValue2.Size = New System.Drawing.Size(89, 15)
        Me.lblConstantValue2.TabIndex = 9
        Me.lblConstantValue2.Text = "Constant Value"
        '
        'nbLabelField2
        '
        Me.nbLabelField2.Location = New System.Drawing.Point(87, 32)
        Me.nbLabelField2.Name = "nbLabelField2"
        Me.nbLabelField2.numberOfDecimalPlaces = 0
        Me.nbLabelField2.positiveNumbersOnly = False
        Me.nbLabelField2.Size = New System.Drawing.Size(48, 20)
        Me.nbLabelField2.TabIndex = 4
        Me.nbLabelField2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.nbLabelField2, "Next Serial Number")
        '
        'txLabelField2
        '
        Me.txLabelField2.Location = New System.Drawing.Point(87, 33)
        Me.txLabelField2.Name = "txLabelField2"
        Me.txLabelField2.Size = New System.Drawing.Size(244, 21)
        Me.txLabelField2.TabIndex = 0
        '
        'llRenameField2
        '
        Me.llRenameField2.AutoSize = True
        Me.llRenameField2.Location = New System.Drawing.Point(250, 15)
        Me.llRenameField2.Name = "llRenameField2"
        Me.llRenameField2.Size = New System.Drawing.Size(85, 15)
        Me.llRenameField2.TabIndex = 7
        Me.llRenameField2.TabStop = True
        Me.llRenameField2.Text = "Rename Field"
        '
        'labelFieldLabel2
        '
        Me.labelFieldLabel2.AutoSize = True
        Me.labelFieldLabel2.Location = New System.Drawing.Point(13, 39)
        Me.labelFieldLabel2.Name = "labelFieldLabel2"
        Me.labelFieldLabel2.Size = New System.Drawing.Size(80, 15)
        Me.labelFieldLabel2.TabIndex = 3
        Me.labelFieldLabel2.Text = "Next Number"
        '
        'rbSerial2
        '
        Me.rbSerial2.AutoSize = True
        Me.rbSerial2.Location = New System.Drawing.Point(110, 17)
        Me.rbSerial2.Name = "rbSerial2"
        Me.rbSerial2.Size = New System.Drawing.Size(14, 13)
        Me.rbSerial2.TabIndex = 2
        Me.rbSerial2.TabStop = True
        Me.rbSerial2.UseVisualStyleBackColor = True
        '
        'rbConstant2
        '
        Me.rbConstant2.AutoSize = True
        Me.rbConstant2.Location = New System.Drawing.Point(7, 17)
        Me.rbConstant2.Name = "rbConstant2"
        Me.rbConstant2.Size = New System.Drawing.Size(14, 13)
        Me.rbConstant2.TabIndex = 1
        Me.rbConstant2.TabStop = True
        Me.rbConstant2.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.nbLabelField1)
        Me.GroupBox1.Controls.Add(Me.txLabelField1)
        Me.GroupBox1.Controls.Add(Me.labelFieldLabel1)
        Me.GroupBox1.Controls.Add(Me.lblConstantValue1)
        Me.GroupBox1.Controls.Add(Me.lblIncrementingNumber1)
        Me.GroupBox1.Controls.Add(Me.llRenameField1)
        Me.GroupBox1.Controls.Add(Me.rbSerial1)
        Me.GroupBox1.Controls.Add(Me.rbConstant1)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(337, 60)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "LabelField(1) "
        Me.ToolTip1.SetToolTip(Me.GroupBox1, "Globally referencable field using Formulas")
        '
        'lblConstantValue1
        '
        Me.lblConstantValue1.AutoSize = True
        Me.lblConstantValue1.Location = New System.Drawing.Point(19, 14)
        Me.lblConstantValue1.Name = "lblConstantValue1"
        Me.lblConstantValue1.Size = New System.Drawing.Size(89, 15)
        Me.lblConstantValue1.TabIndex = 8
        Me.lblConstantValue1.Text = "Constant Value"
        '
        'lblIncrementingNumber1
        '
        Me.lblIncrementingNumber1.AutoSize = True
        Me.lblIncrementingNumber1.Location = New System.Drawing.Point(122, 14)
        Me.lblIncrementingNumber1.Name = "lblIncrementingNumber1"
        Me.lblIncrementingNumber1.Size = New System.Drawing.Size(127, 15)
        Me.lblIncrementingNumber1.TabIndex = 7
        Me.lblIncrementingNumber1.Text = "Incrementing Number"
        '
        'nbLabelField1
        '
        Me.nbLabelField1.Location = New System.Drawing.Point(87, 33)
        Me.nbLabelField1.Name = "nbLabelField1"
        Me.nbLabelField1.numberOfDecimalPlaces = 0
        Me.nbLabelField1.positiveNumbersOnly = False
        Me.nbLabelField1.Size = New System.Drawing.Size(48, 20)
        Me.nbLabelField1.TabIndex = 4
        Me.nbLabelField1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.nbLabelField1, "Next Serial Number")
        '
        'txLabelField1
        '
        Me.txLabelField1.Location = New System.Drawing.Point(87, 33)
        Me.txLabelField1.Name = "txLabelField1"
        Me.txLabelField1.Size = New System.Drawing.Size(244, 21)
        Me.txLabelField1.TabIndex = 0
        '
        'llRenameField1
        '
        Me.llRenameField1.AutoSize = True
        Me.llRenameField1.Location = New System.Drawing.Point(250, 15)
        Me.llRenameField1.Name = "llRenameField1"
        Me.llRenameField1.Size = New System.Drawing.Size(85, 15)
        Me.llRenameField1.TabIndex = 6
        Me.llRenameField1.TabStop = True
        Me.llRenameField1.Text = "Rename Field"
        '
        'labelFieldLabel1
        '
        Me.labelFieldLabel1.AutoSize = True
        Me.labelFieldLabel1.Location = New System.Drawing.Point(13, 39)
        Me.labelFieldLabel1.Name = "labelFieldLabel1"
        Me.labelFieldLabel1.Size = New System.Drawing.Size(80, 15)
        Me.labelFieldLabel1.TabIndex = 3
        Me.labelFieldLabel1.Text = "Next Number"
        '
        'rbSerial1
        '
        Me.rbSerial1.AutoSize = True
        Me.rbSerial1.Location = New System.Drawing.Point(110, 17)
        Me.rbSerial1.Name = "rbSerial1"
        Me.rbSerial1.Size = New System.Drawing.Size(14, 13)
        Me.rbSerial1.TabIndex = 2
        Me.rbSerial1.TabStop = True
        Me.rbSerial1.UseVisualStyleBackColor = True
        '
        'rbConstant1
        '
        Me.rbConstant1.AutoSize = True
        Me.rbConstant1.Location = New System.Drawing.Point(7, 17)
        Me.rbConstant1.Name = "rbConstant1"
        Me.rbConstant1.Size = New System.Drawing.Size(14, 13)
        Me.rbConstant1.TabIndex = 1
        Me.rbConstant1.TabStop = True
        Me.rbConstant1.UseVisualStyleBackColor = True
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox10)
        Me.TabPage1.Controls.Add(Me.GroupBox9)
        Me.TabPage1.Controls.Add(Me.GroupBox8)
        Me.TabPage1.Controls.Add(Me.GroupBox7)
        Me.TabPage1.Controls.Add(Me.GroupBox6)
        Me.TabPage1.ForeColor = System.Drawing.Color.Black
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(352, 309)
        Me.TabPage1.TabIndex = 2
        Me.TabPage1.Text = "Label Fields 2"
        Me.ToolTip1.SetToolTip(Me.TabPage1, "Place your cursor over the text for a detailed description of the property")
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.nbLabelField10)
        Me.GroupBox10.Controls.Add(Me.labelFieldLabel10)
        Me.GroupBox10.Controls.Add(Me.txLabelField10)
        Me.GroupBox10.Controls.Add(Me.lblIncrementingNumber10)
        Me.GroupBox10.Controls.Add(Me.lblConstantValue10)
        Me.GroupBox10.Controls.Add(Me.llRenameField10)
        Me.GroupBox10.Controls.Add(Me.rbSerial10)
        Me.GroupBox10.Controls.Add(Me.rbConstant10)
        Me.GroupBox10.Location = New System.Drawing.Point(9, 245)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(337, 60)
        Me.GroupBox10.TabIndex = 5
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "LabelField(10) "
        Me.ToolTip1.SetToolTip(Me.GroupBox10, "Globally referencable field using Formulas")
        '
        'lblIncrementingNumber10
        '
        Me.lblIncrementingNumber10.AutoSize = True
        Me.lblIncrementingNumber10.Location = New System.Drawing.Point(122, 14)
        Me.lblIncrementingNumber10.Name = "lblIncrementingNumber10"
        Me.lblIncrementingNumber10.Size = New System.Drawing.Size(127, 15)
        Me.lblIncrementingNumber10.TabIndex = 11
        Me.lblIncrementingNumber10.Text = "Incrementing Number"
        '
        'lblConstantValue10
        '
        Me.lblConstantValue10.AutoSize = True
        Me.lblConstantValue10.Location = New System.Drawing.Point(19, 14)
        Me.lblConstantValue10.Name = "lblConstantValue10"
        Me.lblConstantValue10.Size = New System.Drawing.Size(89, 15)
        Me.lblConstantValue10.TabIndex = 10
        Me.lblConstantValue10.Text = "Constant Value"
        '
        'llRenameField10
        '
        Me.llRenameField10.AutoSize = True
        Me.llRenameField10.Location = New System.Drawing.Point(250, 15)
        Me.llRenameField10.Name = "llRenameField10"
        Me.llRenameField10.Size = New System.Drawing.Size(85, 15)
        Me.llRenameField10.TabIndex = 6
        Me.llRenameField10.TabStop = True
        Me.llRenameField10.Text = "Rename Field"
        '
        'nbLabelField10
        '
        Me.nbLabelField10.Location = New System.Drawing.Point(87, 33)
        Me.nbLabelField10.Name = "nbLabelField10"
        Me.nbLabelField10.numberOfDecimalPlaces = 0
        Me.nbLabelField10.positiveNumbersOnly = False
        Me.nbLabelField10.Size = New System.Drawing.Size(48, 20)
        Me.nbLabelField10.TabIndex = 4
        Me.nbLabelField10.TabStop = False
        Me.ToolTip1.SetToolTip(Me.nbLabelField10, "Next Serial Number")
        '
        'labelFieldLabel10
        '
        Me.labelFieldLabel10.AutoSize = True
        Me.labelFieldLabel10.Location = New System.Drawing.Point(13, 39)
        Me.labelFieldLabel10.Name = "labelFieldLabel10"
        Me.labelFieldLabel10.Size = New System.Drawing.Size(80, 15)
        Me.labelFieldLabel10.TabIndex = 3
        Me.labelFieldLabel10.Text = "Next Number"
        '
        'rbSerial10
        '
        Me.rbSerial10.AutoSize = True
        Me.rbSerial10.Location = New System.Drawing.Point(110, 17)
        Me.rbSerial10.Name = "rbSerial10"
        Me.rbSerial10.Size = New System.Drawing.Size(14, 13)
        Me.rbSerial10.TabIndex = 2
        Me.rbSerial10.TabStop = True
        Me.rbSerial10.UseVisualStyleBackColor = True
        '
        'rbConstant10
        '
        Me.rbConstant10.AutoSize = True
        Me.rbConstant10.Location = New System.Drawing.Point(7, 17)
        Me.rbConstant10.Name = "rbConstant10"
        Me.rbConstant10.Size = New System.Drawing.Size(14, 13)
        Me.rbConstant10.TabIndex = 1
        Me.rbConstant10.TabStop = True
        Me.rbConstant10.UseVisualStyleBackColor = True
        '
        'txLabelField10
        '
        Me.txLabelField10.Location = New System.Drawing.Point(87, 33)
        Me.txLabelField10.Name = "txLabelField10"
        Me.txLabelField10.Size = New System.Drawing.Size(244, 21)
        Me.txLabelField10.TabIndex = 0
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.nbLabelField9)
        Me.GroupBox9.Controls.Add(Me.labelFieldLabel9)
        Me.GroupBox9.Controls.Add(Me.txLabelField9)
        Me.GroupBox9.Controls.Add(Me.lblIncrementingNumber9)
        Me.GroupBox9.Controls.Add(Me.lblConstantValue9)
        Me.GroupBox9.Controls.Add(Me.llRenameField9)
        Me.GroupBox9.Controls.Add(Me.rbSerial9)
        Me.GroupBox9.Controls.Add(Me.rbConstant9)
        Me.GroupBox9.Location = New System.Drawing.Point(9, 184)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(337, 60)
        Me.GroupBox9.TabIndex = 4
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "LabelField(9) "
        Me.ToolTip1.SetToolTip(Me.GroupBox9, "Globally referencable field using Formulas")
        '
        'lblIncrementingNumber9
        '
        Me.lblIncrementingNumber9.AutoSize = True
        Me.lblIncrementingNumber9.Location = New System.Drawing.Point(122, 14)
        Me.lblIncrementingNumber9.Name = "lblIncrementingNumber9"
        Me.lblIncrementingNumber9.Size = New System.Drawing.Size(127, 15)
        Me.lblIncrementingNumber9.TabIndex = 11
        Me.lblIncrementingNumber9.Text = "Incrementing Number"
        '
        'lblConstantValue9
        '
        Me.lblConstantValue9.AutoSize = True
        Me.lblConstantValue9.Location = New System.Drawing.Point(19, 14)
        Me.lblConstantValue9.Name = "lblConstantValue9"
        Me.lblConstantValue9.Size = New System.Drawing.Size(89, 15)
        Me.lblConstantValue9.TabIndex = 10
        Me.lblConstantValue9.Text = "Constant Value"
        '
        'llRenameField9
        '
        Me.llRenameField9.AutoSize = True
        Me.llRenameField9.Location = New System.Drawing.Point(250, 15)
        Me.llRenameField9.Name = "llRenameField9"
        Me.llRenameField9.Size = New System.Drawing.Size(85, 15)
        Me.llRenameField9.TabIndex = 6
        Me.llRenameField9.TabStop = True
        Me.llRenameField9.Text = "Rename Field"
        '
        'nbLabelField9
        '
        Me.nbLabelField9.Location = New System.Drawing.Point(87, 33)
        Me.nbLabelField9.Name = "nbLabelField9"
        Me.nbLabelField9.numberOfDecimalPlaces = 0
        Me.nbLabelField9.positiveNumbersOnly = False
        Me.nbLabelField9.Size = New System.Drawing.Size(48, 20)
        Me.nbLabelField9.TabIndex = 4
        Me.nbLabelField9.TabStop = False
        Me.ToolTip1.SetToolTip(Me.nbLabelField9, "Next Serial Number")
        '
        'labelFieldLabel9
        '
        Me.labelFieldLabel9.AutoSize = True
        Me.labelFieldLabel9.Location = New System.Drawing.Point(13, 39)
        Me.labelFieldLabel9.Name = "labelFieldLabel9"
        Me.labelFieldLabel9.Size = New System.Drawing.Size(80, 15)
        Me.labelFieldLabel9.TabIndex = 3
        Me.labelFieldLabel9.Text = "Next Number"
        '
        'rbSerial9
        '
        Me.rbSerial9.AutoSize = True
        Me.rbSerial9.Location = New System.Drawing.Point(110, 17)
        Me.rbSerial9.Name = "rbSerial9"
        Me.rbSerial9.Size = New System.Drawing.Size(14, 13)
        Me.rbSerial9.TabIndex = 2
        Me.rbSerial9.TabStop = True
        Me.rbSerial9.UseVisualStyleBackColor = True
        '
        'rbConstant9
        '
        Me.rbConstant9.AutoSize = True
        Me.rbConstant9.Location = New System.Drawing.Point(7, 17)
        Me.rbConstant9.Name = "rbConstant9"
        Me.rbConstant9.Size = New System.Drawing.Size(14, 13)
        Me.rbConstant9.TabIndex = 1
        Me.rbConstant9.TabStop = True
        Me.rbConstant9.UseVisualStyleBackColor = True
        '
        'txLabelField9
        '
        Me.txLabelField9.Location = New System.Drawing.Point(87, 33)
        Me.txLabelField9.Name = "txLabelField9"
        Me.txLabelField9.Size = New System.Drawing.Size(244, 21)
        Me.txLabelField9.TabIndex = 0
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.nbLabelField8)
        Me.GroupBox8.Controls.Add(Me.labelFieldLabel8)
        Me.GroupBox8.Controls.Add(Me.txLabelField8)
        Me.GroupBox8.Controls.Add(Me.lblIncrementingNumber8)
        Me.GroupBox8.Controls.Add(Me.lblConstantValue8)
        Me.GroupBox8.Controls.Add(Me.llRenameField8)
        Me.GroupBox8.Controls.Add(Me.rbSerial8)
        Me.GroupBox8.Controls.Add(Me.rbConstant8)
        Me.GroupBox8.Location = New System.Drawing.Point(9, 123)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(337, 60)
        Me.GroupBox8.TabIndex = 3
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "LabelField(8) "
        Me.ToolTip1.SetToolTip(Me.GroupBox8, "Globally referencable field using Formulas")
        '
        'lblIncrementingNumber8
        '
        Me.lblIncrementingNumber8.AutoSize = True
        Me.lblIncrementingNumber8.Location = New System.Drawing.Point(122, 14)
        Me.lblIncrementingNumber8.Name = "lblIncrementingNumber8"
        Me.lblIncrementingNumber8.Size = New System.Drawing.Size(127, 15)
        Me.lblIncrementingNumber8.TabIndex = 11
        Me.lblIncrementingNumber8.Text = "Incrementing Number"
        '
        'lblConstantValue8
        '
        Me.lblConstantValue8.AutoSize = True
        Me.lblConstantValue8.Location = New System.Drawing.Point(19, 14)
        Me.lblConstantValue8.Name = "lblConstantValue8"
        Me.lblConstantValue8.Size = New System.Drawing.Size(89, 15)
        Me.lblConstantValue8.TabIndex = 10
        Me.lblConstantValue8.Text = "Constant Value"
        '
        'llRenameField8
        '
        Me.llRenameField8.AutoSize = True
        Me.llRenameField8.Location = New System.Drawing.Point(250, 15)
        Me.llRenameField8.Name = "llRenameField8"
        Me.llRenameField8.Size = New System.Drawing.Size(85, 15)
        Me.llRenameField8.TabIndex = 6
        Me.llRenameField8.TabStop = True
        Me.llRenameField8.Text = "Rename Field"
        '
        'nbLabelField8
        '
        Me.nbLabelField8.Location = New System.Drawing.Point(87, 33)
        Me.nbLabelField8.Name = "nbLabelField8"
        Me.nbLabelField8.numberOfDecimalPlaces = 0
        Me.nbLabelField8.positiveNumbersOnly = False
        Me.nbLabelField8.Size = New System.Drawing.Size(48, 20)
        Me.nbLabelField8.TabIndex = 4
        Me.nbLabelField8.TabStop = False
        Me.ToolTip1.SetToolTip(Me.nbLabelField8, "Next Serial Number")
        '
        'labelFieldLabel8
        '
        Me.labelFieldLabel8.AutoSize = True
        Me.labelFieldLabel8.Location = New System.Drawing.Point(13, 39)
        Me.labelFieldLabel8.Name = "labelFieldLabel8"
        Me.labelFieldLabel8.Size = New System.Drawing.Size(80, 15)
        Me.labelFieldLabel8.TabIndex = 3
        Me.labelFieldLabel8.Text = "Next Number"
        '
        'rbSerial8
        '
        Me.rbSerial8.AutoSize = True
        Me.rbSerial8.Location = New System.Drawing.Point(110, 17)
        Me.rbSerial8.Name = "rbSerial8"
        Me.rbSerial8.Size = New System.Drawing.Size(14, 13)
        Me.rbSerial8.TabIndex = 2
        Me.rbSerial8.TabStop = True
        Me.rbSerial8.UseVisualStyleBackColor = True
        '
        'rbConstant8
        '
        Me.rbConstant8.AutoSize = True
        Me.rbConstant8.Location = New System.Drawing.Point(7, 17)
        Me.rbConstant8.Name = "rbConstant8"
        Me.rbConstant8.Size = New System.Drawing.Size(14, 13)
        Me.rbConstant8.TabIndex = 1
        Me.rbConstant8.TabStop = True
        Me.rbConstant8.UseVisualStyleBackColor = True
        '
        'txLabelField8
        '
        Me.txLabelField8.Location = New System.Drawing.Point(87, 33)
        Me.txLabelField8.Name = "txLabelField8"
        Me.txLabelField8.Size = New System.Drawing.Size(244, 21)
        Me.txLabelField8.TabIndex = 0
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.nbLabelField7)
        Me.GroupBox7.Controls.Add(Me.labelFieldLabel7)
        Me.GroupBox7.Controls.Add(Me.txLabelField7)
        Me.GroupBox7.Controls.Add(Me.lblIncrementingNumber7)
        Me.GroupBox7.Controls.Add(Me.lblConstantValue7)
        Me.GroupBox7.Controls.Add(Me.llRenameField7)
        Me.GroupBox7.Controls.Add(Me.rbSerial7)
        Me.GroupBox7.Controls.Add(Me.rbConstant7)
        Me.GroupBox7.Location = New System.Drawing.Point(9, 62)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(337, 60)
        Me.GroupBox7.TabIndex = 2
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "LabelField(7) "
        Me.ToolTip1.SetToolTip(Me.GroupBox7, "Globally referencable field using Formulas")
        '
        'lblIncrementingNumber7
        '
        Me.lblIncrementingNumber7.AutoSize = True
        Me.lblIncrementingNumber7.Location = New System.Drawing.Point(122, 14)
        Me.lblIncrementingNumber7.Name = "lblIncrementingNumber7"
        Me.lblIncrementingNumber7.Size = New System.Drawing.Size(127, 15)
        Me.lblIncrementingNumber7.TabIndex = 11
        Me.lblIncrementingNumber7.Text = "Incrementing Number"
        '
        'lblConstantValue7
        '
        Me.lblConstantValue7.AutoSize = True
        Me.lblConstantValue7.Location = New System.Drawing.Point(19, 14)
        Me.lblConstantValue7.Name = "lblConstantValue7"
        Me.lblConstantValue7.Size = New System.Drawing.Size(89, 15)
        Me.lblConstantValue7.TabIndex = 10
        Me.lblConstantValue7.Text = "Constant Value"
        '
        'llRenameField7
        '
        Me.llRenameField7.AutoSize = True
        Me.llRenameField7.Location = New System.Drawing.Point(250, 15)
        Me.llRenameField7.Name = "llRenameField7"
        Me.llRenameField7.Size = New System.Drawing.Size(85, 15)
        Me.llRenameField7.TabIndex = 6
        Me.llRenameField7.TabStop = True
        Me.llRenameField7.Text = "Rename Field"
        '
        'nbLabelField7
        '
        Me.nbLabelField7.Location = New System.Drawing.Point(87, 33)
        Me.nbLabelField7.Name = "nbLabelField7"
        Me.nbLabelField7.numberOfDecimalPlaces = 0
        Me.nbLabelField7.positiveNumbersOnly = False
        Me.nbLabelField7.Size = New System.Drawing.Size(48, 20)
        Me.nbLabelField7.TabIndex = 4
        Me.nbLabelField7.TabStop = False
        Me.ToolTip1.SetToolTip(Me.nbLabelField7, "Next Serial Number")
        '
        'labelFieldLabel7
        '
        Me.labelFieldLabel7.AutoSize = True
        Me.labelFieldLabel7.Location = New System.Drawing.Point(13, 39)
        Me.labelFieldLabel7.Name = "labelFieldLabel7"
        Me.labelFieldLabel7.Size = New System.Drawing.Size(80, 15)
        Me.labelFieldLabel7.TabIndex = 3
        Me.labelFieldLabel7.Text = "Next Number"
        '
        'rbSerial7
        '
        Me.rbSerial7.AutoSize = True
        Me.rbSerial7.Location = New System.Drawing.Point(110, 17)
        Me.rbSerial7.Name = "rbSerial7"
        Me.rbSerial7.Size = New System.Drawing.Size(14, 13)
        Me.rbSerial7.TabIndex = 2
        Me.rbSerial7.TabStop = True
        Me.rbSerial7.UseVisualStyleBackColor = True
        '
        'rbConstant7
        '
        Me.rbConstant7.AutoSize = True
        Me.rbConstant7.Location = New System.Drawing.Point(7, 17)
        Me.rbConstant7.Name = "rbConstant7"
        Me.rbConstant7.Size = New System.Drawing.Size(14, 13)
        Me.rbConstant7.TabIndex = 1
        Me.rbConstant7.TabStop = True
        Me.rbConstant7.UseVisualStyleBackColor = True
        '
        'txLabelField7
        '
        Me.txLabelField7.Location = New System.Drawing.Point(87, 33)
        Me.txLabelField7.Name = "txLabelField7"
        Me.txLabelField7.Size = New System.Drawing.Size(244, 21)
        Me.txLabelField7.TabIndex = 0
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.nbLabelField6)
        Me.GroupBox6.Controls.Add(Me.labelFieldLabel6)
        Me.GroupBox6.Controls.Add(Me.txLabelField6)
        Me.GroupBox6.Controls.Add(Me.lblIncrementingNumber6)
        Me.GroupBox6.Controls.Add(Me.lblConstantValue6)
        Me.GroupBox6.Controls.Add(Me.llRenameField6)
        Me.GroupBox6.Controls.Add(Me.rbSerial6)
        Me.GroupBox6.Controls.Add(Me.rbConstant6)
        Me.GroupBox6.Location = New System.Drawing.Point(9, 1)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(337, 60)
        Me.GroupBox6.TabIndex = 1
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "LabelField(6) "
        Me.ToolTip1.SetToolTip(Me.GroupBox6, "Globally referencable field using Formulas")
        '
        'lblIncrementingNumber6
        '
        Me.lblIncrementingNumber6.AutoSize = True
        Me.lblIncrementingNumber6.Location = New System.Drawing.Point(122, 14)
        Me.lblIncrementingNumber6.Name = "lblIncrementingNumber6"
        Me.lblIncrementingNumber6.Size = New System.Drawing.Size(127, 15)
        Me.lblIncrementingNumber6.TabIndex = 10
        Me.lblIncrementingNumber6.Text = "Incrementing Number"
        '
        'lblConstantValue6
        '
        Me.lblConstantValue6.AutoSize = True
        Me.lblConstantValue6.Location = New System.Drawing.Point(19, 14)
        Me.lblConstantValue6.Name = "lblConstantValue6"
        Me.lblConstantValue6.Size = New System.Drawing.Size(89, 15)
        Me.lblConstantValue6.TabIndex = 9
        Me.lblConstantValue6.Text = "Constant Value"
        '
        'llRenameField6
        '
        Me.llRenameField6.AutoSize = True
        Me.llRenameField6.Location = New System.Drawing.Point(250, 15)
        Me.llRenameField6.Name = "llRenameField6"
        Me.llRenameField6.Size = New System.Drawing.Size(85, 15)
        Me.llRenameField6.TabIndex = 5
        Me.llRenameField6.TabStop = True
        Me.llRenameField6.Text = "Rename Field"
        '
        'nbLabelField6
        '
        Me.nbLabelField6.Location = New System.Drawing.Point(87, 33)
        Me.nbLabelField6.Name = "nbLabelField6"
        Me.nbLabelField6.numberOfDecimalPlaces = 0
        Me.nbLabelField6.positiveNumbersOnly = False
        Me.nbLabelField6.Size = New System.Drawing.Size(48, 20)
        Me.nbLabelField6.TabIndex = 4
        Me.nbLabelField6.TabStop = False
        Me.ToolTip1.SetToolTip(Me.nbLabelField6, "Next Serial Number")
        '
        'labelFieldLabel6
        '
        Me.labelFieldLabel6.AutoSize = True
        Me.labelFieldLabel6.Location = New System.Drawing.Point(13, 39)
        Me.labelFieldLabel6.Name = "labelFieldLabel6"
        Me.labelFieldLabel6.Size = New System.Drawing.Size(80, 15)
        Me.labelFieldLabel6.TabIndex = 3
        Me.labelFieldLabel6.Text = "Next Number"
        '
        'rbSerial6
        '
        Me.rbSerial6.AutoSize = True
        Me.rbSerial6.Location = New System.Drawing.Point(110, 17)
        Me.rbSerial6.Name = "rbSerial6"
        Me.rbSerial6.Size = New System.Drawing.Size(14, 13)
        Me.rbSerial6.TabIndex = 2
        Me.rbSerial6.TabStop = True
        Me.rbSerial6.UseVisualStyleBackColor = True
        '
        'rbConstant6
        '
        Me.rbConstant6.AutoSize = True
        Me.rbConstant6.Location = New System.Drawing.Point(7, 17)
        Me.rbConstant6.Name = "rbConstant6"
        Me.rbConstant6.Size = New System.Drawing.Size(14, 13)
        Me.rbConstant6.TabIndex = 1
        Me.rbConstant6.TabStop = True
        Me.rbConstant6.UseVisualStyleBackColor = True
        '
        'txLabelField6
        '
        Me.txLabelField6.Location = New System.Drawing.Point(87, 33)
        Me.txLabelField6.Name = "txLabelField6"
        Me.txLabelField6.Size = New System.Drawing.Size(244, 21)
        Me.txLabelField6.TabIndex = 0
        '
        'butOK
        '
        Me.butOK.BackColor = System.Drawing.Color.White
        Me.butOK.ForeColor = System.Drawing.Color.Black
        Me.butOK.Location = New System.Drawing.Point(160, 377)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(64, 24)
        Me.butOK.TabIndex = 2
        Me.butOK.Text = "OK"
        Me.ToolTip1.SetToolTip(Me.butOK, "Applies and Closes ")
        Me.butOK.UseVisualStyleBackColor = False
        '
        'butCancel
        '
        Me.butCancel.BackColor = System.Drawing.Color.White
        Me.butCancel.ForeColor = System.Drawing.Color.Black
        Me.butCancel.Location = New System.Drawing.Point(232, 377)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(64, 24)
        Me.butCancel.TabIndex = 3
        Me.butCancel.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.butCancel, "Cancels configuration changes")
        Me.butCancel.UseVisualStyleBackColor = False
        '
        'butApply
        '
        Me.butApply.BackColor = System.Drawing.Color.White
        Me.butApply.ForeColor = System.Drawing.Color.Black
        Me.butApply.Location = New System.Drawing.Point(304, 377)
        Me.butApply.Name = "butApply"
        Me.butApply.Size = New System.Drawing.Size(64, 24)
        Me.butApply.TabIndex = 4
        Me.butApply.Text = "Apply"
        Me.ToolTip1.SetToolTip(Me.butApply, "Applies configuration changes")
        Me.butApply.UseVisualStyleBackColor = False
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 1500
        '
        'frmDDCanvas
        '
        Me.ClientSize = New System.Drawing.Size(374, 409)
        Me.Controls.Add(Me.butApply)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDDCanvas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Label Properties"
        Me.Controls.SetChildIndex(Me.TabControl1, 0)
        Me.Controls.SetChildIndex(Me.butOK, 0)
        Me.Controls.SetChildIndex(Me.butCancel, 0)
        Me.Controls.SetChildIndex(Me.butApply, 0)
        Me.TabControl1.ResumeLayout(False)
        Me.DDPosition.ResumeLayout(False)
        Me.DDPosition.PerformLayout()
        Me.tpLabelFilelds.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
