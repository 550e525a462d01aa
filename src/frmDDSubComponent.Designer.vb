<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDDSubComponent
    Inherits frmBaseForm

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo ErrorHandler
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
        Exit Sub
ErrorHandler:
        errorOut("frmDDSubComponent:Dispose", False, True, 0, Nothing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tpPosition As System.Windows.Forms.TabPage
    Friend WithEvents tpAnchor As System.Windows.Forms.TabPage
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents butOK As System.Windows.Forms.Button
    Friend WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents butApply As System.Windows.Forms.Button
    Friend WithEvents cmbAngle As System.Windows.Forms.ComboBox
    Friend WithEvents lblAngle As System.Windows.Forms.Label
    Friend WithEvents lblLeft As System.Windows.Forms.Label
    Friend WithEvents lblTop As System.Windows.Forms.Label
    Friend WithEvents lblWidth As System.Windows.Forms.Label
    Friend WithEvents lblHeight As System.Windows.Forms.Label
    Friend WithEvents lblLeftUnits As System.Windows.Forms.Label
    Friend WithEvents lblTopUnits As System.Windows.Forms.Label
    Friend WithEvents lblWidthUnits As System.Windows.Forms.Label
    Friend WithEvents lblHeightUnits As System.Windows.Forms.Label
    Friend WithEvents nbLeft As MidaDex.NumberBox
    Friend WithEvents nbTop As MidaDex.NumberBox
    Friend WithEvents nbWidth As MidaDex.NumberBox
    Friend WithEvents nbHeight As MidaDex.NumberBox
    Friend WithEvents lblAnchor As System.Windows.Forms.Label
    Friend WithEvents butAnchorTopLeft As System.Windows.Forms.Button
    Friend WithEvents butAnchorTopCenter As System.Windows.Forms.Button
    Friend WithEvents butAnchorTopRight As System.Windows.Forms.Button
    Friend WithEvents butAnchorMiddleLeft As System.Windows.Forms.Button
    Friend WithEvents butAnchorMiddleCenter As System.Windows.Forms.Button
    Friend WithEvents butAnchorMiddleRight As System.Windows.Forms.Button
    Friend WithEvents butAnchorBottomLeft As System.Windows.Forms.Button
    Friend WithEvents butAnchorBottomCenter As System.Windows.Forms.Button
    Friend WithEvents butAnchorBottomRight As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tpPosition = New System.Windows.Forms.TabPage
        Me.tpAnchor = New System.Windows.Forms.TabPage
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.butOK = New System.Windows.Forms.Button
        Me.butCancel = New System.Windows.Forms.Button
        Me.butApply = New System.Windows.Forms.Button
        Me.cmbAngle = New System.Windows.Forms.ComboBox
        Me.lblAngle = New System.Windows.Forms.Label
        Me.lblLeft = New System.Windows.Forms.Label
        Me.lblTop = New System.Windows.Forms.Label
        Me.lblWidth = New System.Windows.Forms.Label
        Me.lblHeight = New System.Windows.Forms.Label
        Me.lblLeftUnits = New System.Windows.Forms.Label
        Me.lblTopUnits = New System.Windows.Forms.Label
        Me.lblWidthUnits = New System.Windows.Forms.Label
        Me.lblHeightUnits = New System.Windows.Forms.Label
        Me.nbLeft = New MidaDex.NumberBox
        Me.nbTop = New MidaDex.NumberBox
        Me.nbWidth = New MidaDex.NumberBox
        Me.nbHeight = New MidaDex.NumberBox
        Me.lblAnchor = New System.Windows.Forms.Label
        Me.butAnchorTopLeft = New System.Windows.Forms.Button
        Me.butAnchorTopCenter = New System.Windows.Forms.Button
        Me.butAnchorTopRight = New System.Windows.Forms.Button
        Me.butAnchorMiddleLeft = New System.Windows.Forms.Button
        Me.butAnchorMiddleCenter = New System.Windows.Forms.Button
        Me.butAnchorMiddleRight = New System.Windows.Forms.Button
        Me.butAnchorBottomLeft = New System.Windows.Forms.Button
        Me.butAnchorBottomCenter = New System.Windows.Forms.Button
        Me.butAnchorBottomRight = New System.Windows.Forms.Button
        Me.TabControl1.SuspendLayout()
        Me.tpPosition.SuspendLayout()
        Me.tpAnchor.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.tpPosition)
        Me.TabControl1.Controls.Add(Me.tpAnchor)
        Me.TabControl1.Location = New System.Drawing.Point(8, 8)
        ' Pages moved in from the barcode property forms take their text colour from here.
        Me.TabControl1.ForeColor = System.Drawing.Color.Black
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(396, 374)
        Me.TabControl1.TabIndex = 0
        '
        'tpPosition
        '
        Me.tpPosition.BackColor = System.Drawing.SystemColors.Control
        Me.tpPosition.ForeColor = System.Drawing.Color.Black
        Me.tpPosition.Controls.Add(Me.lblLeft)
        Me.tpPosition.Controls.Add(Me.nbLeft)
        Me.tpPosition.Controls.Add(Me.lblLeftUnits)
        Me.tpPosition.Controls.Add(Me.lblTop)
        Me.tpPosition.Controls.Add(Me.nbTop)
        Me.tpPosition.Controls.Add(Me.lblTopUnits)
        Me.tpPosition.Controls.Add(Me.lblWidth)
        Me.tpPosition.Controls.Add(Me.nbWidth)
        Me.tpPosition.Controls.Add(Me.lblWidthUnits)
        Me.tpPosition.Controls.Add(Me.lblHeight)
        Me.tpPosition.Controls.Add(Me.nbHeight)
        Me.tpPosition.Controls.Add(Me.lblHeightUnits)
        Me.tpPosition.Controls.Add(Me.lblAngle)
        Me.tpPosition.Controls.Add(Me.cmbAngle)
        Me.tpPosition.Controls.Add(Me.PictureBox1)
        Me.tpPosition.Location = New System.Drawing.Point(4, 22)
        Me.tpPosition.Name = "tpPosition"
        Me.tpPosition.Size = New System.Drawing.Size(388, 348)
        Me.tpPosition.TabIndex = 0
        Me.tpPosition.Text = "Position"
        '
        'lblLeft
        '
        Me.lblLeft.AutoSize = True
        Me.lblLeft.Location = New System.Drawing.Point(53, 76)
        Me.lblLeft.Name = "lblLeft"
        Me.lblLeft.Text = "Left"
        '
        'nbLeft
        '
        Me.nbLeft.Location = New System.Drawing.Point(85, 73)
        Me.nbLeft.Name = "nbLeft"
        Me.nbLeft.numberOfDecimalPlaces = 3
        Me.nbLeft.Size = New System.Drawing.Size(80, 20)
        Me.nbLeft.TabIndex = 1
        '
        'lblLeftUnits
        '
        Me.lblLeftUnits.AutoSize = True
        Me.lblLeftUnits.Location = New System.Drawing.Point(168, 76)
        Me.lblLeftUnits.Name = "lblLeftUnits"
        '
        'lblTop
        '
        Me.lblTop.AutoSize = True
        Me.lblTop.Location = New System.Drawing.Point(53, 137)
        Me.lblTop.Name = "lblTop"
        Me.lblTop.Text = "Top"
        '
        'nbTop
        '
        Me.nbTop.Location = New System.Drawing.Point(85, 134)
        Me.nbTop.Name = "nbTop"
        Me.nbTop.numberOfDecimalPlaces = 3
        Me.nbTop.Size = New System.Drawing.Size(80, 20)
        Me.nbTop.TabIndex = 2
        '
        'lblTopUnits
        '
        Me.lblTopUnits.AutoSize = True
        Me.lblTopUnits.Location = New System.Drawing.Point(168, 137)
        Me.lblTopUnits.Name = "lblTopUnits"
        '
        'lblWidth
        '
        Me.lblWidth.AutoSize = True
        Me.lblWidth.Location = New System.Drawing.Point(213, 76)
        Me.lblWidth.Name = "lblWidth"
        Me.lblWidth.Text = "Width"
        '
        'nbWidth
        '
        Me.nbWidth.Location = New System.Drawing.Point(255, 73)
        Me.nbWidth.Name = "nbWidth"
        Me.nbWidth.numberOfDecimalPlaces = 3
        Me.nbWidth.positiveNumbersOnly = True
        Me.nbWidth.Size = New System.Drawing.Size(80, 20)
        Me.nbWidth.TabIndex = 3
        '
        'lblWidthUnits
        '
        Me.lblWidthUnits.AutoSize = True
        Me.lblWidthUnits.Location = New System.Drawing.Point(338, 76)
        Me.lblWidthUnits.Name = "lblWidthUnits"
        '
        'lblHeight
        '
        Me.lblHeight.AutoSize = True
        Me.lblHeight.Location = New System.Drawing.Point(210, 137)
        Me.lblHeight.Name = "lblHeight"
        Me.lblHeight.Text = "Height"
        '
        'nbHeight
        '
        Me.nbHeight.Location = New System.Drawing.Point(255, 134)
        Me.nbHeight.Name = "nbHeight"
        Me.nbHeight.numberOfDecimalPlaces = 3
        Me.nbHeight.positiveNumbersOnly = True
        Me.nbHeight.Size = New System.Drawing.Size(80, 20)
        Me.nbHeight.TabIndex = 4
        '
        'lblHeightUnits
        '
        Me.lblHeightUnits.AutoSize = True
        Me.lblHeightUnits.Location = New System.Drawing.Point(338, 137)
        Me.lblHeightUnits.Name = "lblHeightUnits"
        '
        'lblAngle
        '
        Me.lblAngle.AutoSize = True
        Me.lblAngle.Location = New System.Drawing.Point(44, 217)
        Me.lblAngle.Name = "lblAngle"
        Me.lblAngle.Text = "Angle"
        '
        'cmbAngle
        '
        Me.cmbAngle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAngle.Items.AddRange(New Object() {"0", "90", "180", "270"})
        Me.cmbAngle.Location = New System.Drawing.Point(85, 214)
        Me.cmbAngle.Name = "cmbAngle"
        Me.cmbAngle.Size = New System.Drawing.Size(80, 21)
        Me.cmbAngle.TabIndex = 5
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(246, 196)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(115, 92)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabStop = False
        '
        'tpAnchor
        '
        Me.tpAnchor.BackColor = System.Drawing.SystemColors.Control
        Me.tpAnchor.ForeColor = System.Drawing.Color.Black
        Me.tpAnchor.Controls.Add(Me.GroupBox1)
        Me.tpAnchor.Controls.Add(Me.lblAnchor)
        Me.tpAnchor.Location = New System.Drawing.Point(4, 22)
        Me.tpAnchor.Name = "tpAnchor"
        Me.tpAnchor.Size = New System.Drawing.Size(388, 348)
        Me.tpAnchor.TabIndex = 1
        Me.tpAnchor.Text = "Anchor"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.butAnchorTopLeft)
        Me.GroupBox1.Controls.Add(Me.butAnchorTopCenter)
        Me.GroupBox1.Controls.Add(Me.butAnchorTopRight)
        Me.GroupBox1.Controls.Add(Me.butAnchorMiddleLeft)
        Me.GroupBox1.Controls.Add(Me.butAnchorMiddleCenter)
        Me.GroupBox1.Controls.Add(Me.butAnchorMiddleRight)
        Me.GroupBox1.Controls.Add(Me.butAnchorBottomLeft)
        Me.GroupBox1.Controls.Add(Me.butAnchorBottomCenter)
        Me.GroupBox1.Controls.Add(Me.butAnchorBottomRight)
        Me.GroupBox1.Location = New System.Drawing.Point(124, 90)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(140, 140)
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Anchor"
        '
        'butAnchor*: a 3 x 3 grid, 36 px apart
        '
        Me.butAnchorTopLeft.Location = New System.Drawing.Point(16, 24)
        Me.butAnchorTopLeft.Name = "butAnchorTopLeft"
        Me.butAnchorTopCenter.Location = New System.Drawing.Point(52, 24)
        Me.butAnchorTopCenter.Name = "butAnchorTopCenter"
        Me.butAnchorTopRight.Location = New System.Drawing.Point(88, 24)
        Me.butAnchorTopRight.Name = "butAnchorTopRight"
        Me.butAnchorMiddleLeft.Location = New System.Drawing.Point(16, 60)
        Me.butAnchorMiddleLeft.Name = "butAnchorMiddleLeft"
        Me.butAnchorMiddleCenter.Location = New System.Drawing.Point(52, 60)
        Me.butAnchorMiddleCenter.Name = "butAnchorMiddleCenter"
        Me.butAnchorMiddleRight.Location = New System.Drawing.Point(88, 60)
        Me.butAnchorMiddleRight.Name = "butAnchorMiddleRight"
        Me.butAnchorBottomLeft.Location = New System.Drawing.Point(16, 96)
        Me.butAnchorBottomLeft.Name = "butAnchorBottomLeft"
        Me.butAnchorBottomCenter.Location = New System.Drawing.Point(52, 96)
        Me.butAnchorBottomCenter.Name = "butAnchorBottomCenter"
        Me.butAnchorBottomRight.Location = New System.Drawing.Point(88, 96)
        Me.butAnchorBottomRight.Name = "butAnchorBottomRight"
        For Each b As System.Windows.Forms.Button In New System.Windows.Forms.Button() {Me.butAnchorTopLeft, Me.butAnchorTopCenter, Me.butAnchorTopRight, Me.butAnchorMiddleLeft, Me.butAnchorMiddleCenter, Me.butAnchorMiddleRight, Me.butAnchorBottomLeft, Me.butAnchorBottomCenter, Me.butAnchorBottomRight}
            b.Size = New System.Drawing.Size(32, 32)
            b.BackColor = System.Drawing.SystemColors.Control
            Me.ToolTip1.SetToolTip(b, "This point of the component stays in place when its size changes")
        Next
        '
        'lblAnchor
        '
        Me.lblAnchor.Location = New System.Drawing.Point(20, 20)
        Me.lblAnchor.Name = "lblAnchor"
        Me.lblAnchor.Size = New System.Drawing.Size(348, 60)
        Me.lblAnchor.Text = "Choose the point of the component that stays in place when its size changes (for example when its value changes on another label)."
        '
        'butOK
        '
        Me.butOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOK.ForeColor = System.Drawing.Color.Black
        Me.butOK.BackColor = System.Drawing.SystemColors.Control
        Me.butOK.Location = New System.Drawing.Point(167, 390)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(75, 25)
        Me.butOK.TabIndex = 1
        Me.butOK.Text = "OK"
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.ForeColor = System.Drawing.Color.Black
        Me.butCancel.BackColor = System.Drawing.SystemColors.Control
        Me.butCancel.Location = New System.Drawing.Point(248, 390)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(75, 25)
        Me.butCancel.TabIndex = 2
        Me.butCancel.Text = "Cancel"
        '
        'butApply
        '
        Me.butApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butApply.ForeColor = System.Drawing.Color.Black
        Me.butApply.BackColor = System.Drawing.SystemColors.Control
        Me.butApply.Location = New System.Drawing.Point(329, 390)
        Me.butApply.Name = "butApply"
        Me.butApply.Size = New System.Drawing.Size(75, 25)
        Me.butApply.TabIndex = 3
        Me.butApply.Text = "Apply"
        '
        'frmDDSubComponent
        '
        Me.AcceptButton = Me.butOK
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(412, 423)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butApply)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDDSubComponent"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Component Properties"
        Me.TabControl1.ResumeLayout(False)
        Me.tpPosition.ResumeLayout(False)
        Me.tpPosition.PerformLayout()
        Me.tpAnchor.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
