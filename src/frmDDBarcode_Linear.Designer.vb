Partial Class frmDDBarcode_Linear
    Inherits MidaDex.frmDDLinkedSubComponent

    'Overloads the base dispose method to free resources within the derived class
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo catchError
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            If Not (mBarcodeForm Is Nothing) Then
                mBarcodeForm.Dispose()
            End If
            If (ColorDialog1 IsNot Nothing) Then
                ColorDialog1.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
        components = Nothing
        mBarcodeForm = Nothing
        ColorDialog1 = Nothing
        Exit Sub
catchError:
        Debugger.errorOut("frmDDBarcode_Linear:Dispose", False, True, 0, Nothing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDDBarcode_Linear))
        Me.gbformulaValue.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tpPosition.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbLinkedValue
        '
        Me.gbLinkedValue.Location = New System.Drawing.Point(22, 65)
        Me.gbLinkedValue.Size = New System.Drawing.Size(352, 199)
        Me.ToolTip1.SetToolTip(Me.gbLinkedValue, "Value pulled from an externally linked datasource")
        '
        'gbformulaValue
        '
        Me.gbformulaValue.Location = New System.Drawing.Point(22, 65)
        Me.gbformulaValue.Size = New System.Drawing.Size(352, 199)
        Me.ToolTip1.SetToolTip(Me.gbformulaValue, "Formula used to calculate a value based on the Label Number  (ie L# * 3 + 1 & ""ID" & _
                "Automation"" & L# * 3 + 1)")
        '
        'txValue
        '
        Me.txValue.Location = New System.Drawing.Point(12, 146)
        Me.txValue.Size = New System.Drawing.Size(296, 37)
        Me.ToolTip1.SetToolTip(Me.txValue, "The calculated value at the current label based on the above formula")
        '
        'cmboValueType
        '
        Me.cmboValueType.Size = New System.Drawing.Size(258, 23)
        Me.ToolTip1.SetToolTip(Me.cmboValueType, "Standard: Constant Text, Incremented: Changing by a constant value, Formula: Adva" & _
                "nced calculation based on label number, External Data: Pulls from an external da" & _
                "tasource")
        '
        'cmboTableName
        '
        Me.cmboTableName.Size = New System.Drawing.Size(258, 23)
        Me.ToolTip1.SetToolTip(Me.cmboTableName, "Identifies the linked external datasource")
        '
        'gbIncrementedValue
        '
        Me.gbIncrementedValue.Location = New System.Drawing.Point(22, 65)
        Me.gbIncrementedValue.Size = New System.Drawing.Size(352, 199)
        Me.ToolTip1.SetToolTip(Me.gbIncrementedValue, "Incremented Value")
        '
        'gbStandardValue
        '
        Me.gbStandardValue.Location = New System.Drawing.Point(22, 65)
        Me.gbStandardValue.Size = New System.Drawing.Size(352, 199)
        Me.ToolTip1.SetToolTip(Me.gbStandardValue, "Constant Value")
        '
        'gbGlobalAppendValues
        '
        Me.gbGlobalAppendValues.Location = New System.Drawing.Point(22, 261)
        Me.gbGlobalAppendValues.Size = New System.Drawing.Size(352, 49)
        '
        'TabControl1
        '
        Me.ToolTip1.SetToolTip(Me.TabControl1, "Place your cursor over the text for a detailed description of the property")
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
        Me.cmbAngle.ItemHeight = 15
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
        Me.ToolTip1.SetToolTip(Me.lblAngle, "The angle of the component")
        '
        'lblTop
        '
        Me.ToolTip1.SetToolTip(Me.lblTop, "The top most position of the component")
        '
        'lblLeft
        '
        Me.ToolTip1.SetToolTip(Me.lblLeft, "The left most position of the component")
        '
        'lblHeight
        '
        Me.ToolTip1.SetToolTip(Me.lblHeight, "The height of the component")
        '
        'lblWidth
        '
        Me.ToolTip1.SetToolTip(Me.lblWidth, "The width of the component")
        '
        'nbHeight
        '
        Me.nbHeight.Enabled = False
        Me.ToolTip1.SetToolTip(Me.nbHeight, "The height of the component")
        '
        'nbWidth
        '
        Me.nbWidth.Enabled = False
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
        'frmDDBarcode_Linear
        '
        Me.ClientSize = New System.Drawing.Size(412, 423)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDDBarcode_Linear"
        Me.Text = "Linear Barcode Properties"
        Me.ToolTip1.SetToolTip(Me, "Place your cursor over the text for a detailed description of the property")
        Me.gbformulaValue.ResumeLayout(False)
        Me.gbformulaValue.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.tpPosition.ResumeLayout(False)
        Me.tpPosition.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
