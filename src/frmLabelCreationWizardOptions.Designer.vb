Partial Class frmLabelCreationWizardOptions
    Inherits MidaDex.frmLabelCreationWizardTemplate

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo errorHandler

        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
        Exit Sub
errorHandler:
        Debugger.errorOut("frmLabelCreationWizardOptions:Dispose", False, True)
    End Sub

    Friend WithEvents gbUnits As System.Windows.Forms.GroupBox
    Friend WithEvents rbUnitsCentimeters As System.Windows.Forms.RadioButton
    Friend WithEvents rbUnitsInches As System.Windows.Forms.RadioButton
    Friend WithEvents gbPrinterSelection As System.Windows.Forms.GroupBox
    Friend WithEvents cmboPrinter As System.Windows.Forms.ComboBox
    Friend WithEvents gbLabelStockType As System.Windows.Forms.GroupBox
    Friend WithEvents rbLabelStockPredefined As System.Windows.Forms.RadioButton
    Friend WithEvents lblLabelStockPredefined As System.Windows.Forms.Label
    Friend WithEvents lblLabelStockCustom As System.Windows.Forms.Label
    Friend WithEvents lblUnitsCentimeters As System.Windows.Forms.Label
    Friend WithEvents lblUnitsInches As System.Windows.Forms.Label
    Friend WithEvents rbLabelStockCustom As System.Windows.Forms.RadioButton
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.gbUnits = New System.Windows.Forms.GroupBox()
        Me.lblUnitsCentimeters = New System.Windows.Forms.Label()
        Me.lblUnitsInches = New System.Windows.Forms.Label()
        Me.rbUnitsCentimeters = New System.Windows.Forms.RadioButton()
        Me.rbUnitsInches = New System.Windows.Forms.RadioButton()
        Me.gbPrinterSelection = New System.Windows.Forms.GroupBox()
        Me.cmboPrinter = New System.Windows.Forms.ComboBox()
        Me.gbLabelStockType = New System.Windows.Forms.GroupBox()
        Me.lblLabelStockPredefined = New System.Windows.Forms.Label()
        Me.lblLabelStockCustom = New System.Windows.Forms.Label()
        Me.rbLabelStockPredefined = New System.Windows.Forms.RadioButton()
        Me.rbLabelStockCustom = New System.Windows.Forms.RadioButton()
        Me.pnlForm.SuspendLayout()
        Me.gbUnits.SuspendLayout()
        Me.gbPrinterSelection.SuspendLayout()
        Me.gbLabelStockType.SuspendLayout()
        Me.SuspendLayout()
        '
        'butNext
        '
        Me.butNext.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.butNext.Location = New System.Drawing.Point(311, 326)
        Me.butNext.Size = New System.Drawing.Size(70, 24)
        '
        'butCancel
        '
        Me.butCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.butCancel.Location = New System.Drawing.Point(391, 326)
        Me.butCancel.Size = New System.Drawing.Size(70, 24)
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.gbLabelStockType)
        Me.pnlForm.Controls.Add(Me.gbPrinterSelection)
        Me.pnlForm.Controls.Add(Me.gbUnits)
        Me.pnlForm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.pnlForm.Size = New System.Drawing.Size(499, 368)
        Me.pnlForm.Controls.SetChildIndex(Me.butNext, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.gbUnits, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.gbPrinterSelection, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.butCancel, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.gbLabelStockType, 0)
        '
        'gbUnits
        '
        Me.gbUnits.Controls.Add(Me.lblUnitsCentimeters)
        Me.gbUnits.Controls.Add(Me.lblUnitsInches)
        Me.gbUnits.Controls.Add(Me.rbUnitsCentimeters)
        Me.gbUnits.Controls.Add(Me.rbUnitsInches)
        Me.gbUnits.ForeColor = System.Drawing.Color.White
        Me.gbUnits.Location = New System.Drawing.Point(29, 267)
        Me.gbUnits.Name = "gbUnits"
        Me.gbUnits.Size = New System.Drawing.Size(432, 43)
        Me.gbUnits.TabIndex = 16
        Me.gbUnits.TabStop = False
        Me.gbUnits.Text = "Preferred Units"
        '
        'lblUnitsCentimeters
        '
        Me.lblUnitsCentimeters.AutoSize = True
        Me.lblUnitsCentimeters.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnitsCentimeters.ForeColor = System.Drawing.Color.White
        Me.lblUnitsCentimeters.Location = New System.Drawing.Point(281, 20)
        Me.lblUnitsCentimeters.Name = "lblUnitsCentimeters"
        Me.lblUnitsCentimeters.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblUnitsCentimeters.Size = New System.Drawing.Size(73, 15)
        Me.lblUnitsCentimeters.TabIndex = 33
        Me.lblUnitsCentimeters.Text = "Centimeters"
        '
        'lblUnitsInches
        '
        Me.lblUnitsInches.AutoSize = True
        Me.lblUnitsInches.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnitsInches.ForeColor = System.Drawing.Color.White
        Me.lblUnitsInches.Location = New System.Drawing.Point(120, 20)
        Me.lblUnitsInches.Name = "lblUnitsInches"
        Me.lblUnitsInches.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblUnitsInches.Size = New System.Drawing.Size(43, 15)
        Me.lblUnitsInches.TabIndex = 32
        Me.lblUnitsInches.Text = "Inches"
        '
        'rbUnitsCentimeters
        '
        Me.rbUnitsCentimeters.Location = New System.Drawing.Point(240, 20)
        Me.rbUnitsCentimeters.Name = "rbUnitsCentimeters"
        Me.rbUnitsCentimeters.Size = New System.Drawing.Size(14, 13)
        Me.rbUnitsCentimeters.TabIndex = 17
        '
        'rbUnitsInches
        '
        Me.rbUnitsInches.Checked = True
        Me.rbUnitsInches.Location = New System.Drawing.Point(77, 20)
        Me.rbUnitsInches.Name = "rbUnitsInches"
        Me.rbUnitsInches.Size = New System.Drawing.Size(14, 13)
        Me.rbUnitsInches.TabIndex = 16
        Me.rbUnitsInches.TabStop = True
        '
        'gbPrinterSelection
        '
        Me.gbPrinterSelection.Controls.Add(Me.cmboPrinter)
        Me.gbPrinterSelection.ForeColor = System.Drawing.Color.White
        Me.gbPrinterSelection.Location = New System.Drawing.Point(29, 103)
        Me.gbPrinterSelection.Name = "gbPrinterSelection"
        Me.gbPrinterSelection.Size = New System.Drawing.Size(432, 61)
        Me.gbPrinterSelection.TabIndex = 20
        Me.gbPrinterSelection.TabStop = False
        Me.gbPrinterSelection.Text = "Printer Selection"
        '
        'cmboPrinter
        '
        Me.cmboPrinter.Location = New System.Drawing.Point(19, 26)
        Me.cmboPrinter.Name = "cmboPrinter"
        Me.cmboPrinter.Size = New System.Drawing.Size(394, 20)
        Me.cmboPrinter.TabIndex = 1
        '
        'gbLabelStockType
        '
        Me.gbLabelStockType.Controls.Add(Me.lblLabelStockPredefined)
        Me.gbLabelStockType.Controls.Add(Me.lblLabelStockCustom)
        Me.gbLabelStockType.Controls.Add(Me.rbLabelStockPredefined)
        Me.gbLabelStockType.Controls.Add(Me.rbLabelStockCustom)
        Me.gbLabelStockType.ForeColor = System.Drawing.Color.White
        Me.gbLabelStockType.Location = New System.Drawing.Point(29, 181)
        Me.gbLabelStockType.Name = "gbLabelStockType"
        Me.gbLabelStockType.Size = New System.Drawing.Size(432, 69)
        Me.gbLabelStockType.TabIndex = 21
        Me.gbLabelStockType.TabStop = False
        Me.gbLabelStockType.Text = "Label Stock Type"
        '
        'lblLabelStockPredefined
        '
        Me.lblLabelStockPredefined.AutoSize = True
        Me.lblLabelStockPredefined.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLabelStockPredefined.ForeColor = System.Drawing.Color.White
        Me.lblLabelStockPredefined.Location = New System.Drawing.Point(134, 46)
        Me.lblLabelStockPredefined.Name = "lblLabelStockPredefined"
        Me.lblLabelStockPredefined.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblLabelStockPredefined.Size = New System.Drawing.Size(160, 15)
        Me.lblLabelStockPredefined.TabIndex = 31
        Me.lblLabelStockPredefined.Text = "Pick Predefined Label Stock"
        '
        'lblLabelStockCustom
        '
        Me.lblLabelStockCustom.AutoSize = True
        Me.lblLabelStockCustom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLabelStockCustom.ForeColor = System.Drawing.Color.White
        Me.lblLabelStockCustom.Location = New System.Drawing.Point(134, 21)
        Me.lblLabelStockCustom.Name = "lblLabelStockCustom"
        Me.lblLabelStockCustom.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblLabelStockCustom.Size = New System.Drawing.Size(155, 15)
        Me.lblLabelStockCustom.TabIndex = 30
        Me.lblLabelStockCustom.Text = "Define Custom Label Stock"
        '
        'rbLabelStockPredefined
        '
        Me.rbLabelStockPredefined.Location = New System.Drawing.Point(106, 46)
        Me.rbLabelStockPredefined.Name = "rbLabelStockPredefined"
        Me.rbLabelStockPredefined.Size = New System.Drawing.Size(14, 13)
        Me.rbLabelStockPredefined.TabIndex = 15
        '
        'rbLabelStockCustom
        '
        Me.rbLabelStockCustom.Checked = True
        Me.rbLabelStockCustom.Location = New System.Drawing.Point(106, 21)
        Me.rbLabelStockCustom.Name = "rbLabelStockCustom"
        Me.rbLabelStockCustom.Size = New System.Drawing.Size(14, 13)
        Me.rbLabelStockCustom.TabIndex = 14
        Me.rbLabelStockCustom.TabStop = True
        '
        'frmLabelCreationWizardOptions
        '
        Me.ClientSize = New System.Drawing.Size(500, 369)
        Me.Name = "frmLabelCreationWizardOptions"
        Me.WizardDescription = "Select Printer, Label Stock Type, and desired units"
        Me.WizardName = "Label Options"
        Me.pnlForm.ResumeLayout(False)
        Me.gbUnits.ResumeLayout(False)
        Me.gbUnits.PerformLayout()
        Me.gbPrinterSelection.ResumeLayout(False)
        Me.gbLabelStockType.ResumeLayout(False)
        Me.gbLabelStockType.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
