<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDDShape
    Inherits frmDDSubComponent

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo ErrorHandler
        If disposing Then
            If components IsNot Nothing Then components.Dispose()
            If ColorDialog1 IsNot Nothing Then ColorDialog1.Dispose()
        End If
        MyBase.Dispose(disposing)
        Exit Sub
ErrorHandler:
        errorOut("frmDDShape:Dispose", False, True, 0, Nothing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents tpShape As System.Windows.Forms.TabPage
    Friend WithEvents gbShapeType As System.Windows.Forms.GroupBox
    Friend WithEvents rbRectangle As System.Windows.Forms.RadioButton
    Friend WithEvents rbEllipse As System.Windows.Forms.RadioButton
    Friend WithEvents butShapeColor As System.Windows.Forms.Button
    Friend WithEvents lblShapeColorSample As System.Windows.Forms.Label
    Friend WithEvents butBorderColor As System.Windows.Forms.Button
    Friend WithEvents lblBorderColorSample As System.Windows.Forms.Label
    Friend WithEvents lblBorderWidth As System.Windows.Forms.Label
    Friend WithEvents nbBorderWidth As MidaDex.NumberBox
    Friend WithEvents lblBorderWidthUnits As System.Windows.Forms.Label
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tpShape = New System.Windows.Forms.TabPage
        Me.gbShapeType = New System.Windows.Forms.GroupBox
        Me.rbRectangle = New System.Windows.Forms.RadioButton
        Me.rbEllipse = New System.Windows.Forms.RadioButton
        Me.butShapeColor = New System.Windows.Forms.Button
        Me.lblShapeColorSample = New System.Windows.Forms.Label
        Me.butBorderColor = New System.Windows.Forms.Button
        Me.lblBorderColorSample = New System.Windows.Forms.Label
        Me.lblBorderWidth = New System.Windows.Forms.Label
        Me.nbBorderWidth = New MidaDex.NumberBox
        Me.lblBorderWidthUnits = New System.Windows.Forms.Label
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.TabControl1.SuspendLayout()
        Me.tpShape.SuspendLayout()
        Me.gbShapeType.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1: the shape page comes first
        '
        Me.TabControl1.TabPages.Insert(0, Me.tpShape)
        Me.TabControl1.SelectedIndex = 0
        '
        'tpShape
        '
        Me.tpShape.BackColor = System.Drawing.SystemColors.Control
        Me.tpShape.ForeColor = System.Drawing.Color.Black
        Me.tpShape.Controls.Add(Me.gbShapeType)
        Me.tpShape.Controls.Add(Me.butShapeColor)
        Me.tpShape.Controls.Add(Me.lblShapeColorSample)
        Me.tpShape.Controls.Add(Me.butBorderColor)
        Me.tpShape.Controls.Add(Me.lblBorderColorSample)
        Me.tpShape.Controls.Add(Me.lblBorderWidth)
        Me.tpShape.Controls.Add(Me.nbBorderWidth)
        Me.tpShape.Controls.Add(Me.lblBorderWidthUnits)
        Me.tpShape.Location = New System.Drawing.Point(4, 22)
        Me.tpShape.Name = "tpShape"
        Me.tpShape.Size = New System.Drawing.Size(388, 348)
        Me.tpShape.Text = "Shape"
        '
        'gbShapeType
        '
        Me.gbShapeType.Controls.Add(Me.rbRectangle)
        Me.gbShapeType.Controls.Add(Me.rbEllipse)
        Me.gbShapeType.Location = New System.Drawing.Point(20, 16)
        Me.gbShapeType.Name = "gbShapeType"
        Me.gbShapeType.Size = New System.Drawing.Size(226, 50)
        Me.gbShapeType.TabIndex = 0
        Me.gbShapeType.TabStop = False
        Me.gbShapeType.Text = "Shape"
        '
        'rbRectangle
        '
        Me.rbRectangle.AutoSize = True
        Me.rbRectangle.Location = New System.Drawing.Point(12, 20)
        Me.rbRectangle.Name = "rbRectangle"
        Me.rbRectangle.TabIndex = 0
        Me.rbRectangle.Text = "Rectangle"
        '
        'rbEllipse
        '
        Me.rbEllipse.AutoSize = True
        Me.rbEllipse.Location = New System.Drawing.Point(120, 20)
        Me.rbEllipse.Name = "rbEllipse"
        Me.rbEllipse.TabIndex = 1
        Me.rbEllipse.Text = "Ellipse"
        '
        'butShapeColor
        '
        Me.butShapeColor.Location = New System.Drawing.Point(20, 80)
        Me.butShapeColor.Name = "butShapeColor"
        Me.butShapeColor.Size = New System.Drawing.Size(110, 25)
        Me.butShapeColor.TabIndex = 1
        Me.butShapeColor.Text = "Fill Color"
        Me.ToolTip1.SetToolTip(Me.butShapeColor, "Select the color inside the border")
        '
        'lblShapeColorSample
        '
        Me.lblShapeColorSample.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblShapeColorSample.Location = New System.Drawing.Point(136, 82)
        Me.lblShapeColorSample.Name = "lblShapeColorSample"
        Me.lblShapeColorSample.Size = New System.Drawing.Size(40, 21)
        '
        'butBorderColor
        '
        Me.butBorderColor.Location = New System.Drawing.Point(20, 114)
        Me.butBorderColor.Name = "butBorderColor"
        Me.butBorderColor.Size = New System.Drawing.Size(110, 25)
        Me.butBorderColor.TabIndex = 2
        Me.butBorderColor.Text = "Border Color"
        Me.ToolTip1.SetToolTip(Me.butBorderColor, "Select the color of the border")
        '
        'lblBorderColorSample
        '
        Me.lblBorderColorSample.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBorderColorSample.Location = New System.Drawing.Point(136, 116)
        Me.lblBorderColorSample.Name = "lblBorderColorSample"
        Me.lblBorderColorSample.Size = New System.Drawing.Size(40, 21)
        '
        'lblBorderWidth
        '
        Me.lblBorderWidth.AutoSize = True
        Me.lblBorderWidth.Location = New System.Drawing.Point(20, 156)
        Me.lblBorderWidth.Name = "lblBorderWidth"
        Me.lblBorderWidth.Text = "Border Width"
        '
        'nbBorderWidth
        '
        Me.nbBorderWidth.Location = New System.Drawing.Point(110, 152)
        Me.nbBorderWidth.Name = "nbBorderWidth"
        Me.nbBorderWidth.numberOfDecimalPlaces = 3
        Me.nbBorderWidth.positiveNumbersOnly = True
        Me.nbBorderWidth.Size = New System.Drawing.Size(100, 20)
        Me.nbBorderWidth.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.nbBorderWidth, "The width of the border in points")
        '
        'lblBorderWidthUnits
        '
        Me.lblBorderWidthUnits.AutoSize = True
        Me.lblBorderWidthUnits.Location = New System.Drawing.Point(216, 156)
        Me.lblBorderWidthUnits.Name = "lblBorderWidthUnits"
        Me.lblBorderWidthUnits.Text = "points"
        '
        'frmDDShape
        '
        Me.Name = "frmDDShape"
        Me.Text = "Shape Properties"
        Me.TabControl1.ResumeLayout(False)
        Me.tpShape.ResumeLayout(False)
        Me.tpShape.PerformLayout()
        Me.gbShapeType.ResumeLayout(False)
        Me.gbShapeType.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
