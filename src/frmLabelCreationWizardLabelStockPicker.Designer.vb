Partial Class frmLabelCreationWizardLabelStockPicker

    Private Components As System.ComponentModel.IContainer

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo errorHandler
        If disposing Then
            If Not (Components Is Nothing) Then
                Components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
        Exit Sub
errorHandler: errorOut("frmLabelCreationWizardLabelStockPicker:Dispose", False, True, 0, Nothing)
    End Sub

    Friend WithEvents butLabelStockDetails As System.Windows.Forms.Button
    Friend WithEvents lblManufacturer As System.Windows.Forms.Label
    Friend WithEvents gbLabelInfo As System.Windows.Forms.GroupBox
    Friend WithEvents cmboLabelProducts As System.Windows.Forms.ComboBox
    Friend WithEvents lstLabelNames As System.Windows.Forms.ListBox
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents lblHeight As System.Windows.Forms.Label
    Friend WithEvents lblWidth As System.Windows.Forms.Label
    Friend WithEvents lblPageSize As System.Windows.Forms.Label
    Friend WithEvents lblTypeValue As System.Windows.Forms.Label
    Friend WithEvents lblHeightValue As System.Windows.Forms.Label
    Friend WithEvents lblWidthValue As System.Windows.Forms.Label
    Friend WithEvents lblPageSizeValue As System.Windows.Forms.Label
    Friend WithEvents lblLabelDescription As System.Windows.Forms.Label
    Friend WithEvents lblLabelDescriptionValue As System.Windows.Forms.Label
    Friend WithEvents lblLabelNumber As System.Windows.Forms.Label
    Friend WithEvents butNewLabel As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cmboLabelProducts = New System.Windows.Forms.ComboBox()
        Me.lstLabelNames = New System.Windows.Forms.ListBox()
        Me.lblLabelNumber = New System.Windows.Forms.Label()
        Me.butLabelStockDetails = New System.Windows.Forms.Button()
        Me.lblManufacturer = New System.Windows.Forms.Label()
        Me.gbLabelInfo = New System.Windows.Forms.GroupBox()
        Me.lblLabelDescriptionValue = New System.Windows.Forms.Label()
        Me.lblLabelDescription = New System.Windows.Forms.Label()
        Me.lblPageSizeValue = New System.Windows.Forms.Label()
        Me.lblWidthValue = New System.Windows.Forms.Label()
        Me.lblHeightValue = New System.Windows.Forms.Label()
        Me.lblTypeValue = New System.Windows.Forms.Label()
        Me.lblPageSize = New System.Windows.Forms.Label()
        Me.lblWidth = New System.Windows.Forms.Label()
        Me.lblHeight = New System.Windows.Forms.Label()
        Me.lblType = New System.Windows.Forms.Label()
        Me.butNewLabel = New System.Windows.Forms.Button()
        Me.pnlForm.SuspendLayout()
        Me.gbLabelInfo.SuspendLayout()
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
        Me.pnlForm.Controls.Add(Me.cmboLabelProducts)
        Me.pnlForm.Controls.Add(Me.butNewLabel)
        Me.pnlForm.Controls.Add(Me.gbLabelInfo)
        Me.pnlForm.Controls.Add(Me.lblManufacturer)
        Me.pnlForm.Controls.Add(Me.butLabelStockDetails)
        Me.pnlForm.Controls.Add(Me.lstLabelNames)
        Me.pnlForm.Controls.Add(Me.lblLabelNumber)
        Me.pnlForm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.pnlForm.Size = New System.Drawing.Size(499, 368)
        Me.pnlForm.Controls.SetChildIndex(Me.lblLabelNumber, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lstLabelNames, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.butLabelStockDetails, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblManufacturer, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.gbLabelInfo, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.butNewLabel, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.butCancel, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.butNext, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.cmboLabelProducts, 0)
        '
        'cmboLabelProducts
        '
        Me.cmboLabelProducts.BackColor = System.Drawing.Color.White
        Me.cmboLabelProducts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboLabelProducts.Location = New System.Drawing.Point(154, 109)
        Me.cmboLabelProducts.Name = "cmboLabelProducts"
        Me.cmboLabelProducts.Size = New System.Drawing.Size(259, 20)
        Me.cmboLabelProducts.TabIndex = 14
        '
        'lstLabelNames
        '
        Me.lstLabelNames.HorizontalScrollbar = True
        Me.lstLabelNames.ItemHeight = 12
        Me.lstLabelNames.Location = New System.Drawing.Point(29, 172)
        Me.lstLabelNames.Name = "lstLabelNames"
        Me.lstLabelNames.ScrollAlwaysVisible = True
        Me.lstLabelNames.Size = New System.Drawing.Size(201, 124)
        Me.lstLabelNames.TabIndex = 13
        '
        'lblLabelNumber
        '
        Me.lblLabelNumber.AutoSize = True
        Me.lblLabelNumber.ForeColor = System.Drawing.Color.White
        Me.lblLabelNumber.Location = New System.Drawing.Point(29, 154)
        Me.lblLabelNumber.Name = "lblLabelNumber"
        Me.lblLabelNumber.Size = New System.Drawing.Size(62, 12)
        Me.lblLabelNumber.TabIndex = 12
        Me.lblLabelNumber.Text = "Label Number"
        '
        'butLabelStockDetails
        '
        Me.butLabelStockDetails.BackColor = System.Drawing.Color.White
        Me.butLabelStockDetails.ForeColor = System.Drawing.Color.Black
        Me.butLabelStockDetails.Location = New System.Drawing.Point(29, 326)
        Me.butLabelStockDetails.Name = "butLabelStockDetails"
        Me.butLabelStockDetails.Size = New System.Drawing.Size(70, 24)
        Me.butLabelStockDetails.TabIndex = 15
        Me.butLabelStockDetails.Text = "Details"
        Me.butLabelStockDetails.UseVisualStyleBackColor = False
        '
        'lblManufacturer
        '
        Me.lblManufacturer.AutoSize = True
        Me.lblManufacturer.ForeColor = System.Drawing.Color.White
        Me.lblManufacturer.Location = New System.Drawing.Point(29, 117)
        Me.lblManufacturer.Name = "lblManufacturer"
        Me.lblManufacturer.Size = New System.Drawing.Size(66, 12)
        Me.lblManufacturer.TabIndex = 16
        Me.lblManufacturer.Text = "Label Products"
        '
        'gbLabelInfo
        '
        Me.gbLabelInfo.Controls.Add(Me.lblLabelDescriptionValue)
        Me.gbLabelInfo.Controls.Add(Me.lblLabelDescription)
        Me.gbLabelInfo.Controls.Add(Me.lblPageSizeValue)
        Me.gbLabelInfo.Controls.Add(Me.lblWidthValue)
        Me.gbLabelInfo.Controls.Add(Me.lblHeightValue)
        Me.gbLabelInfo.Controls.Add(Me.lblTypeValue)
        Me.gbLabelInfo.Controls.Add(Me.lblPageSize)
        Me.gbLabelInfo.Controls.Add(Me.lblWidth)
        Me.gbLabelInfo.Controls.Add(Me.lblHeight)
        Me.gbLabelInfo.Controls.Add(Me.lblType)
        Me.gbLabelInfo.ForeColor = System.Drawing.Color.White
        Me.gbLabelInfo.Location = New System.Drawing.Point(240, 164)
        Me.gbLabelInfo.Name = "gbLabelInfo"
        Me.gbLabelInfo.Size = New System.Drawing.Size(229, 155)
        Me.gbLabelInfo.TabIndex = 17
        Me.gbLabelInfo.TabStop = False
        Me.gbLabelInfo.Text = "Label Info"
        '
        'lblLabelDescriptionValue
        '
        Me.lblLabelDescriptionValue.ForeColor = System.Drawing.Color.White
        Me.lblLabelDescriptionValue.Location = New System.Drawing.Point(96, 17)
        Me.lblLabelDescriptionValue.Name = "lblLabelDescriptionValue"
        Me.lblLabelDescriptionValue.Size = New System.Drawing.Size(125, 17)
        Me.lblLabelDescriptionValue.TabIndex = 9
        Me.lblLabelDescriptionValue.Text = "Description Value"
        '
        'lblLabelDescription
        '
        Me.lblLabelDescription.ForeColor = System.Drawing.Color.White
        Me.lblLabelDescription.Location = New System.Drawing.Point(4, 17)
        Me.lblLabelDescription.Name = "lblLabelDescription"
        Me.lblLabelDescription.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblLabelDescription.Size = New System.Drawing.Size(86, 17)
        Me.lblLabelDescription.TabIndex = 8
        Me.lblLabelDescription.Text = ":Description"
        '
        'lblPageSizeValue
        '
        Me.lblPageSizeValue.ForeColor = System.Drawing.Color.White
        Me.lblPageSizeValue.Location = New System.Drawing.Point(96, 121)
        Me.lblPageSizeValue.Name = "lblPageSizeValue"
        Me.lblPageSizeValue.Size = New System.Drawing.Size(125, 17)
        Me.lblPageSizeValue.TabIndex = 7
        Me.lblPageSizeValue.Text = "Page Size Value"
        '
        'lblWidthValue
        '
        Me.lblWidthValue.ForeColor = System.Drawing.Color.White
        Me.lblWidthValue.Location = New System.Drawing.Point(96, 95)
        Me.lblWidthValue.Name = "lblWidthValue"
        Me.lblWidthValue.Size = New System.Drawing.Size(125, 17)
        Me.lblWidthValue.TabIndex = 6
        Me.lblWidthValue.Text = "Width Value"
        '
        'lblHeightValue
        '
        Me.lblHeightValue.ForeColor = System.Drawing.Color.White
        Me.lblHeightValue.Location = New System.Drawing.Point(96, 69)
        Me.lblHeightValue.Name = "lblHeightValue"
        Me.lblHeightValue.Size = New System.Drawing.Size(125, 17)
        Me.lblHeightValue.TabIndex = 5
        Me.lblHeightValue.Text = "Height Value"
        '
        'lblTypeValue
        '
        Me.lblTypeValue.ForeColor = System.Drawing.Color.White
        Me.lblTypeValue.Location = New System.Drawing.Point(96, 43)
        Me.lblTypeValue.Name = "lblTypeValue"
        Me.lblTypeValue.Size = New System.Drawing.Size(125, 17)
        Me.lblTypeValue.TabIndex = 4
        Me.lblTypeValue.Text = "Type Value"
        '
        'lblPageSize
        '
        Me.lblPageSize.ForeColor = System.Drawing.Color.White
        Me.lblPageSize.Location = New System.Drawing.Point(18, 121)
        Me.lblPageSize.Name = "lblPageSize"
        Me.lblPageSize.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblPageSize.Size = New System.Drawing.Size(72, 17)
        Me.lblPageSize.TabIndex = 3
        Me.lblPageSize.Text = ":Page Size"
        '
        'lblWidth
        '
        Me.lblWidth.ForeColor = System.Drawing.Color.White
        Me.lblWidth.Location = New System.Drawing.Point(32, 95)
        Me.lblWidth.Name = "lblWidth"
        Me.lblWidth.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblWidth.Size = New System.Drawing.Size(58, 17)
        Me.lblWidth.TabIndex = 2
        Me.lblWidth.Text = ":Width"
        '
        'lblHeight
        '
        Me.lblHeight.ForeColor = System.Drawing.Color.White
        Me.lblHeight.Location = New System.Drawing.Point(32, 69)
        Me.lblHeight.Name = "lblHeight"
        Me.lblHeight.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblHeight.Size = New System.Drawing.Size(58, 17)
        Me.lblHeight.TabIndex = 1
        Me.lblHeight.Text = ":Height"
        '
        'lblType
        '
        Me.lblType.ForeColor = System.Drawing.Color.White
        Me.lblType.Location = New System.Drawing.Point(32, 43)
        Me.lblType.Name = "lblType"
        Me.lblType.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblType.Size = New System.Drawing.Size(58, 17)
        Me.lblType.TabIndex = 0
        Me.lblType.Text = ":Layout"
        '
        'butNewLabel
        '
        Me.butNewLabel.BackColor = System.Drawing.Color.White
        Me.butNewLabel.ForeColor = System.Drawing.Color.Black
        Me.butNewLabel.Location = New System.Drawing.Point(125, 326)
        Me.butNewLabel.Name = "butNewLabel"
        Me.butNewLabel.Size = New System.Drawing.Size(86, 24)
        Me.butNewLabel.TabIndex = 18
        Me.butNewLabel.Text = "New Label"
        Me.butNewLabel.UseVisualStyleBackColor = False
        '
        'frmLabelCreationWizardLabelStockPicker
        '
        Me.ClientSize = New System.Drawing.Size(500, 374)
        Me.Name = "frmLabelCreationWizardLabelStockPicker"
        Me.WizardDescription = "Select the label stock you plan to use"
        Me.WizardName = "Label Stock Selection"
        Me.pnlForm.ResumeLayout(False)
        Me.pnlForm.PerformLayout()
        Me.gbLabelInfo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
