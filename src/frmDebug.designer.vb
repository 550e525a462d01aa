Option Strict Off
Option Explicit On
Partial Class frmDebug
#Region "Windows Form Designer generated code "
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo errRoutine
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
        Exit Sub
errRoutine:
        errorOut("frmDebug:Dispose", False, True, 0, Nothing)
    End Sub

    Private components As System.ComponentModel.IContainer

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		components = New System.ComponentModel.Container()
		Me.txUndoRedo = New System.Windows.Forms.TextBox
		Me.butListUndo = New System.Windows.Forms.Button
		Me.butListRedo = New System.Windows.Forms.Button
		Me.PictureBox1 = New System.Windows.Forms.PictureBox
		Me.Timer1 = New System.Windows.Forms.Timer(components)
		Me.showOrder = New System.Windows.Forms.Button
		Me.butShowSelected = New System.Windows.Forms.Button
		Me.paintSelected = New System.Windows.Forms.Button
		Me.butGC = New System.Windows.Forms.Button
		Me.butGetForms = New System.Windows.Forms.Button
		Me.gbPrinterSelection = New System.Windows.Forms.GroupBox
		Me.cmboPrinter = New System.Windows.Forms.ComboBox
		Me.gbPrinterSelection.SuspendLayout()
		Me.SuspendLayout()
		'
		'txUndoRedo
		'
		Me.txUndoRedo.Location = New System.Drawing.Point(8, 16)
		Me.txUndoRedo.Multiline = True
		Me.txUndoRedo.Name = "txUndoRedo"
		Me.txUndoRedo.Size = New System.Drawing.Size(144, 176)
		Me.txUndoRedo.TabIndex = 0
		Me.txUndoRedo.Text = ""
		'
		'butListUndo
		'
		Me.butListUndo.Location = New System.Drawing.Point(8, 216)
		Me.butListUndo.Name = "butListUndo"
		Me.butListUndo.Size = New System.Drawing.Size(80, 24)
		Me.butListUndo.TabIndex = 1
		Me.butListUndo.Text = "Undo List"
		'
		'butListRedo
		'
		Me.butListRedo.Location = New System.Drawing.Point(104, 216)
		Me.butListRedo.Name = "butListRedo"
		Me.butListRedo.Size = New System.Drawing.Size(80, 24)
		Me.butListRedo.TabIndex = 2
		Me.butListRedo.Text = "Redo List"
		'
		'PictureBox1
		'
		Me.PictureBox1.Location = New System.Drawing.Point(8, 256)
		Me.PictureBox1.Name = "PictureBox1"
		Me.PictureBox1.Size = New System.Drawing.Size(712, 232)
		Me.PictureBox1.TabIndex = 3
		Me.PictureBox1.TabStop = False
		'
		'Timer1
		'
		'
		'showOrder
		'
		Me.showOrder.Location = New System.Drawing.Point(232, 216)
		Me.showOrder.Name = "showOrder"
		Me.showOrder.Size = New System.Drawing.Size(80, 24)
		Me.showOrder.TabIndex = 4
		Me.showOrder.Text = "showOrder"
		'
		'butShowSelected
		'
		Me.butShowSelected.Location = New System.Drawing.Point(360, 208)
		Me.butShowSelected.Name = "butShowSelected"
		Me.butShowSelected.Size = New System.Drawing.Size(80, 32)
		Me.butShowSelected.TabIndex = 5
		Me.butShowSelected.Text = "showSelected"
		'
		'paintSelected
		'
		Me.paintSelected.Location = New System.Drawing.Point(472, 208)
		Me.paintSelected.Name = "paintSelected"
		Me.paintSelected.Size = New System.Drawing.Size(80, 32)
		Me.paintSelected.TabIndex = 6
		Me.paintSelected.Text = "paintSelected"
		'
		'butGC
		'
		Me.butGC.Location = New System.Drawing.Point(584, 208)
		Me.butGC.Name = "butGC"
		Me.butGC.Size = New System.Drawing.Size(80, 32)
		Me.butGC.TabIndex = 7
		Me.butGC.Text = "GC"
		'
		'butGetForms
		'
		Me.butGetForms.Location = New System.Drawing.Point(584, 168)
		Me.butGetForms.Name = "butGetForms"
		Me.butGetForms.Size = New System.Drawing.Size(80, 24)
		Me.butGetForms.TabIndex = 8
		Me.butGetForms.Text = "Get Forms"
		Me.butGetForms.Visible = False
		'
		'gbPrinterSelection
		'
		Me.gbPrinterSelection.Controls.Add(Me.cmboPrinter)
		Me.gbPrinterSelection.Location = New System.Drawing.Point(224, 144)
		Me.gbPrinterSelection.Name = "gbPrinterSelection"
		Me.gbPrinterSelection.Size = New System.Drawing.Size(360, 56)
		Me.gbPrinterSelection.TabIndex = 21
		Me.gbPrinterSelection.TabStop = False
		Me.gbPrinterSelection.Text = "Printer Selection"
		Me.gbPrinterSelection.Visible = False
		'
		'cmboPrinter
		'
		Me.cmboPrinter.Location = New System.Drawing.Point(16, 24)
		Me.cmboPrinter.Name = "cmboPrinter"
		Me.cmboPrinter.Size = New System.Drawing.Size(328, 21)
		Me.cmboPrinter.TabIndex = 1
		'
		'frmDebug
		'
		Me.ClientSize = New System.Drawing.Size(808, 525)
		Me.Controls.Add(Me.gbPrinterSelection)
		Me.Controls.Add(Me.butGetForms)
		Me.Controls.Add(Me.butGC)
		Me.Controls.Add(Me.paintSelected)
		Me.Controls.Add(Me.butShowSelected)
		Me.Controls.Add(Me.showOrder)
		Me.Controls.Add(Me.PictureBox1)
		Me.Controls.Add(Me.butListRedo)
		Me.Controls.Add(Me.butListUndo)
		Me.Controls.Add(Me.txUndoRedo)
		Me.Name = "frmDebug"
		Me.Text = "frmDebug"
		Me.gbPrinterSelection.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
    Friend WithEvents txUndoRedo As System.Windows.Forms.TextBox
    Friend WithEvents butListUndo As System.Windows.Forms.Button
    Friend WithEvents butListRedo As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents showOrder As System.Windows.Forms.Button
    Friend WithEvents butShowSelected As System.Windows.Forms.Button
    Friend WithEvents paintSelected As System.Windows.Forms.Button
    Friend WithEvents butGC As System.Windows.Forms.Button
    Friend WithEvents butGetForms As System.Windows.Forms.Button
    Friend WithEvents gbPrinterSelection As System.Windows.Forms.GroupBox
    Friend WithEvents cmboPrinter As System.Windows.Forms.ComboBox
#End Region
End Class
