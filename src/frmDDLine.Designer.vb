<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDDLine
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
        errorOut("frmDDLine:Dispose", False, True, 0, Nothing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents tpLine As System.Windows.Forms.TabPage
    Friend WithEvents butLineColor As System.Windows.Forms.Button
    Friend WithEvents lblLineColorSample As System.Windows.Forms.Label
    Friend WithEvents lblLineThickness As System.Windows.Forms.Label
    Friend WithEvents nbLineThickness As MidaDex.NumberBox
    Friend WithEvents lblLineThicknessUnits As System.Windows.Forms.Label
    Friend WithEvents lblLineAngle As System.Windows.Forms.Label
    Friend WithEvents nbLineAngle As MidaDex.NumberBox
    Friend WithEvents lblLineAngleUnits As System.Windows.Forms.Label
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tpLine = New System.Windows.Forms.TabPage
        Me.butLineColor = New System.Windows.Forms.Button
        Me.lblLineColorSample = New System.Windows.Forms.Label
        Me.lblLineThickness = New System.Windows.Forms.Label
        Me.nbLineThickness = New MidaDex.NumberBox
        Me.lblLineThicknessUnits = New System.Windows.Forms.Label
        Me.lblLineAngle = New System.Windows.Forms.Label
        Me.nbLineAngle = New MidaDex.NumberBox
        Me.lblLineAngleUnits = New System.Windows.Forms.Label
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.TabControl1.SuspendLayout()
        Me.tpLine.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1: the line page comes first
        '
        Me.TabControl1.TabPages.Insert(0, Me.tpLine)
        Me.TabControl1.SelectedIndex = 0
        '
        'tpLine
        '
        Me.tpLine.BackColor = System.Drawing.SystemColors.Control
        Me.tpLine.ForeColor = System.Drawing.Color.Black
        Me.tpLine.Controls.Add(Me.butLineColor)
        Me.tpLine.Controls.Add(Me.lblLineColorSample)
        Me.tpLine.Controls.Add(Me.lblLineThickness)
        Me.tpLine.Controls.Add(Me.nbLineThickness)
        Me.tpLine.Controls.Add(Me.lblLineThicknessUnits)
        Me.tpLine.Controls.Add(Me.lblLineAngle)
        Me.tpLine.Controls.Add(Me.nbLineAngle)
        Me.tpLine.Controls.Add(Me.lblLineAngleUnits)
        Me.tpLine.Location = New System.Drawing.Point(4, 22)
        Me.tpLine.Name = "tpLine"
        Me.tpLine.Size = New System.Drawing.Size(388, 348)
        Me.tpLine.Text = "Line"
        '
        'butLineColor
        '
        Me.butLineColor.Location = New System.Drawing.Point(100, 20)
        Me.butLineColor.Name = "butLineColor"
        Me.butLineColor.Size = New System.Drawing.Size(100, 25)
        Me.butLineColor.TabIndex = 0
        Me.butLineColor.Text = "Line Color"
        Me.ToolTip1.SetToolTip(Me.butLineColor, "Select the line color")
        '
        'lblLineColorSample
        '
        Me.lblLineColorSample.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLineColorSample.Location = New System.Drawing.Point(206, 22)
        Me.lblLineColorSample.Name = "lblLineColorSample"
        Me.lblLineColorSample.Size = New System.Drawing.Size(40, 21)
        '
        'lblLineThickness
        '
        Me.lblLineThickness.AutoSize = True
        Me.lblLineThickness.Location = New System.Drawing.Point(20, 64)
        Me.lblLineThickness.Name = "lblLineThickness"
        Me.lblLineThickness.Text = "Thickness"
        '
        'nbLineThickness
        '
        Me.nbLineThickness.Location = New System.Drawing.Point(100, 60)
        Me.nbLineThickness.Name = "nbLineThickness"
        Me.nbLineThickness.numberOfDecimalPlaces = 3
        Me.nbLineThickness.positiveNumbersOnly = True
        Me.nbLineThickness.Size = New System.Drawing.Size(100, 20)
        Me.nbLineThickness.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.nbLineThickness, "The thickness of the line in points")
        '
        'lblLineThicknessUnits
        '
        Me.lblLineThicknessUnits.AutoSize = True
        Me.lblLineThicknessUnits.Location = New System.Drawing.Point(206, 64)
        Me.lblLineThicknessUnits.Name = "lblLineThicknessUnits"
        Me.lblLineThicknessUnits.Text = "points"
        '
        'lblLineAngle
        '
        Me.lblLineAngle.AutoSize = True
        Me.lblLineAngle.Location = New System.Drawing.Point(20, 94)
        Me.lblLineAngle.Name = "lblLineAngle"
        Me.lblLineAngle.Text = "Angle"
        '
        'nbLineAngle
        '
        Me.nbLineAngle.Location = New System.Drawing.Point(100, 90)
        Me.nbLineAngle.Name = "nbLineAngle"
        Me.nbLineAngle.numberOfDecimalPlaces = 3
        Me.nbLineAngle.Size = New System.Drawing.Size(100, 20)
        Me.nbLineAngle.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.nbLineAngle, "The angle of the line, counter-clockwise from horizontal")
        '
        'lblLineAngleUnits
        '
        Me.lblLineAngleUnits.AutoSize = True
        Me.lblLineAngleUnits.Location = New System.Drawing.Point(206, 94)
        Me.lblLineAngleUnits.Name = "lblLineAngleUnits"
        Me.lblLineAngleUnits.Text = "degrees"
        '
        'frmDDLine
        '
        Me.Name = "frmDDLine"
        Me.Text = "Line Properties"
        Me.TabControl1.ResumeLayout(False)
        Me.tpLine.ResumeLayout(False)
        Me.tpLine.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
