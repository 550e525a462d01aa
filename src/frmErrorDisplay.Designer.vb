Partial Class frmErrorDisplay
    Inherits frmBaseForm

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblSource As System.Windows.Forms.Label
    Friend WithEvents lblDesc As System.Windows.Forms.Label
    Friend WithEvents butDetails As System.Windows.Forms.Button
    Friend WithEvents butHide As System.Windows.Forms.Button
    Friend WithEvents lblSourceMethod As System.Windows.Forms.Label
    Friend WithEvents lblNumber As System.Windows.Forms.Label
    Friend WithEvents butOK As System.Windows.Forms.Button
    Friend WithEvents butOK2 As System.Windows.Forms.Button
    Friend WithEvents lblSourceValue As System.Windows.Forms.Label
    Friend WithEvents lblNumberValue As System.Windows.Forms.Label
    Friend WithEvents lblSourceMethodValue As System.Windows.Forms.Label
    Friend WithEvents txDetails As System.Windows.Forms.TextBox
    Friend WithEvents txDescr As System.Windows.Forms.TextBox
    Friend WithEvents butSend2 As System.Windows.Forms.Button
    Friend WithEvents butSend As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmErrorDisplay))
        Me.lblSourceMethod = New System.Windows.Forms.Label
        Me.lblSource = New System.Windows.Forms.Label
        Me.lblDesc = New System.Windows.Forms.Label
        Me.butDetails = New System.Windows.Forms.Button
        Me.butHide = New System.Windows.Forms.Button
        Me.lblSourceValue = New System.Windows.Forms.Label
        Me.lblNumber = New System.Windows.Forms.Label
        Me.lblNumberValue = New System.Windows.Forms.Label
        Me.lblSourceMethodValue = New System.Windows.Forms.Label
        Me.butOK = New System.Windows.Forms.Button
        Me.butOK2 = New System.Windows.Forms.Button
        Me.txDetails = New System.Windows.Forms.TextBox
        Me.txDescr = New System.Windows.Forms.TextBox
        Me.butSend2 = New System.Windows.Forms.Button
        Me.butSend = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblSourceMethod
        '
        Me.lblSourceMethod.ForeColor = System.Drawing.Color.White
        Me.lblSourceMethod.Location = New System.Drawing.Point(8, 8)
        Me.lblSourceMethod.Name = "lblSourceMethod"
        Me.lblSourceMethod.Size = New System.Drawing.Size(56, 16)
        Me.lblSourceMethod.TabIndex = 0
        Me.lblSourceMethod.Text = "Method:"
        '
        'lblSource
        '
        Me.lblSource.ForeColor = System.Drawing.Color.White
        Me.lblSource.Location = New System.Drawing.Point(8, 24)
        Me.lblSource.Name = "lblSource"
        Me.lblSource.Size = New System.Drawing.Size(56, 16)
        Me.lblSource.TabIndex = 1
        Me.lblSource.Text = "Source:"
        '
        'lblDesc
        '
        Me.lblDesc.AutoSize = True
        Me.lblDesc.ForeColor = System.Drawing.Color.White
        Me.lblDesc.Location = New System.Drawing.Point(8, 64)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(72, 15)
        Me.lblDesc.TabIndex = 2
        Me.lblDesc.Text = "Description:"
        '
        'butDetails
        '
        Me.butDetails.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butDetails.BackColor = System.Drawing.Color.White
        Me.butDetails.ForeColor = System.Drawing.Color.Black
        Me.butDetails.Location = New System.Drawing.Point(160, 120)
        Me.butDetails.Name = "butDetails"
        Me.butDetails.Size = New System.Drawing.Size(72, 24)
        Me.butDetails.TabIndex = 3
        Me.butDetails.Text = "Details >>"
        Me.butDetails.UseVisualStyleBackColor = False
        '
        'butHide
        '
        Me.butHide.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butHide.BackColor = System.Drawing.Color.White
        Me.butHide.ForeColor = System.Drawing.Color.Black
        Me.butHide.Location = New System.Drawing.Point(160, 272)
        Me.butHide.Name = "butHide"
        Me.butHide.Size = New System.Drawing.Size(72, 24)
        Me.butHide.TabIndex = 4
        Me.butHide.Text = "<< Hide"
        Me.butHide.UseVisualStyleBackColor = False
        '
        'lblSourceValue
        '
        Me.lblSourceValue.ForeColor = System.Drawing.Color.White
        Me.lblSourceValue.Location = New System.Drawing.Point(80, 24)
        Me.lblSourceValue.Name = "lblSourceValue"
        Me.lblSourceValue.Size = New System.Drawing.Size(336, 16)
        Me.lblSourceValue.TabIndex = 7
        Me.lblSourceValue.Text = "Source:"
        '
        'lblNumber
        '
        Me.lblNumber.ForeColor = System.Drawing.Color.White
        Me.lblNumber.Location = New System.Drawing.Point(8, 40)
        Me.lblNumber.Name = "lblNumber"
        Me.lblNumber.Size = New System.Drawing.Size(56, 16)
        Me.lblNumber.TabIndex = 8
        Me.lblNumber.Text = "Number:"
        '
        'lblNumberValue
        '
        Me.lblNumberValue.ForeColor = System.Drawing.Color.White
        Me.lblNumberValue.Location = New System.Drawing.Point(80, 40)
        Me.lblNumberValue.Name = "lblNumberValue"
        Me.lblNumberValue.Size = New System.Drawing.Size(336, 16)
        Me.lblNumberValue.TabIndex = 9
        Me.lblNumberValue.Text = "Number:"
        '
        'lblSourceMethodValue
        '
        Me.lblSourceMethodValue.ForeColor = System.Drawing.Color.White
        Me.lblSourceMethodValue.Location = New System.Drawing.Point(80, 8)
        Me.lblSourceMethodValue.Name = "lblSourceMethodValue"
        Me.lblSourceMethodValue.Size = New System.Drawing.Size(336, 16)
        Me.lblSourceMethodValue.TabIndex = 10
        Me.lblSourceMethodValue.Text = "Method:"
        '
        'butOK
        '
        Me.butOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOK.BackColor = System.Drawing.Color.White
        Me.butOK.ForeColor = System.Drawing.Color.Black
        Me.butOK.Location = New System.Drawing.Point(352, 120)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(72, 24)
        Me.butOK.TabIndex = 11
        Me.butOK.Text = "Ok"
        Me.butOK.UseVisualStyleBackColor = False
        '
        'butOK2
        '
        Me.butOK2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOK2.BackColor = System.Drawing.Color.White
        Me.butOK2.ForeColor = System.Drawing.Color.Black
        Me.butOK2.Location = New System.Drawing.Point(352, 272)
        Me.butOK2.Name = "butOK2"
        Me.butOK2.Size = New System.Drawing.Size(72, 24)
        Me.butOK2.TabIndex = 12
        Me.butOK2.Text = "Ok"
        Me.butOK2.UseVisualStyleBackColor = False
        '
        'txDetails
        '
        Me.txDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txDetails.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txDetails.Location = New System.Drawing.Point(8, 160)
        Me.txDetails.Multiline = True
        Me.txDetails.Name = "txDetails"
        Me.txDetails.ReadOnly = True
        Me.txDetails.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txDetails.Size = New System.Drawing.Size(416, 104)
        Me.txDetails.TabIndex = 13
        Me.txDetails.WordWrap = False
        '
        'txDescr
        '
        Me.txDescr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txDescr.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txDescr.Location = New System.Drawing.Point(86, 64)
        Me.txDescr.Multiline = True
        Me.txDescr.Name = "txDescr"
        Me.txDescr.ReadOnly = True
        Me.txDescr.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txDescr.Size = New System.Drawing.Size(341, 48)
        Me.txDescr.TabIndex = 14
        '
        'butSend2
        '
        Me.butSend2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butSend2.BackColor = System.Drawing.Color.White
        Me.butSend2.ForeColor = System.Drawing.Color.Black
        Me.butSend2.Location = New System.Drawing.Point(240, 272)
        Me.butSend2.Name = "butSend2"
        Me.butSend2.Size = New System.Drawing.Size(104, 24)
        Me.butSend2.TabIndex = 16
        Me.butSend2.Text = "Send Error Report"
        Me.butSend2.UseVisualStyleBackColor = False
        '
        'butSend
        '
        Me.butSend.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butSend.BackColor = System.Drawing.Color.White
        Me.butSend.ForeColor = System.Drawing.Color.Black
        Me.butSend.Location = New System.Drawing.Point(240, 120)
        Me.butSend.Name = "butSend"
        Me.butSend.Size = New System.Drawing.Size(104, 24)
        Me.butSend.TabIndex = 15
        Me.butSend.Text = "Send Error Report"
        Me.butSend.UseVisualStyleBackColor = False
        '
        'frmErrorDisplay
        '
        Me.ClientSize = New System.Drawing.Size(432, 301)
        Me.Controls.Add(Me.butSend2)
        Me.Controls.Add(Me.butSend)
        Me.Controls.Add(Me.txDescr)
        Me.Controls.Add(Me.txDetails)
        Me.Controls.Add(Me.butOK2)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.lblSourceMethodValue)
        Me.Controls.Add(Me.lblNumberValue)
        Me.Controls.Add(Me.lblNumber)
        Me.Controls.Add(Me.lblSourceValue)
        Me.Controls.Add(Me.butHide)
        Me.Controls.Add(Me.butDetails)
        Me.Controls.Add(Me.lblDesc)
        Me.Controls.Add(Me.lblSource)
        Me.Controls.Add(Me.lblSourceMethod)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmErrorDisplay"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmErrorDisplay"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
