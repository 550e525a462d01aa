Imports MidaDex.General
Partial Class frmLabelCreationWizardTemplate
    Inherits frmBaseForm

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
On Error GoTo errorhandler
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
        Exit Sub
errorhandler:
        errorOut("frmLabelCreationWizardTemplate:Dispose", False, True, 0, Nothing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Protected WithEvents butNext As System.Windows.Forms.Button
    Protected WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents pnlTitle As System.Windows.Forms.Panel
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents pbIcon As System.Windows.Forms.PictureBox
    Protected WithEvents pnlForm As System.Windows.Forms.Panel

#Region " Windows Form Designer generated code "

    'This call is required by the Windows Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLabelCreationWizardTemplate))
        Me.pnlForm = New System.Windows.Forms.Panel
        Me.pnlTitle = New System.Windows.Forms.Panel
        Me.pbIcon = New System.Windows.Forms.PictureBox
        Me.lblDescription = New System.Windows.Forms.Label
        Me.lblName = New System.Windows.Forms.Label
        Me.butNext = New System.Windows.Forms.Button
        Me.butCancel = New System.Windows.Forms.Button
        Me.pnlForm.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        CType(Me.pbIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.BackColor = System.Drawing.Color.Gray
        Me.pnlForm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlForm.Controls.Add(Me.pnlTitle)
        Me.pnlForm.Controls.Add(Me.butNext)
        Me.pnlForm.Controls.Add(Me.butCancel)
        Me.pnlForm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlForm.Location = New System.Drawing.Point(0, 0)
        Me.pnlForm.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlForm.Name = "pnlForm"
        Me.pnlForm.Size = New System.Drawing.Size(641, 582)
        Me.pnlForm.TabIndex = 11
        '
        'pnlTitle
        '
        Me.pnlTitle.BackColor = System.Drawing.Color.White
        Me.pnlTitle.Controls.Add(Me.pbIcon)
        Me.pnlTitle.Controls.Add(Me.lblDescription)
        Me.pnlTitle.Controls.Add(Me.lblName)
        Me.pnlTitle.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitle.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlTitle.Name = "pnlTitle"
        Me.pnlTitle.Size = New System.Drawing.Size(666, 93)
        Me.pnlTitle.TabIndex = 11
        '
        'pbIcon
        '
        Me.pbIcon.Image = CType(resources.GetObject("pbIcon.Image"), System.Drawing.Image)
        Me.pbIcon.InitialImage = CType(resources.GetObject("pbIcon.InitialImage"), System.Drawing.Image)
        Me.pbIcon.Location = New System.Drawing.Point(11, 26)
        Me.pbIcon.Name = "pbIcon"
        Me.pbIcon.Size = New System.Drawing.Size(40, 41)
        Me.pbIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbIcon.TabIndex = 11
        Me.pbIcon.TabStop = False
        '
        'lblDescription
        '
        Me.lblDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDescription.BackColor = System.Drawing.Color.White
        Me.lblDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.ForeColor = System.Drawing.Color.Black
        Me.lblDescription.Location = New System.Drawing.Point(71, 50)
        Me.lblDescription.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(568, 20)
        Me.lblDescription.TabIndex = 10
        Me.lblDescription.Text = "Description"
        '
        'lblName
        '
        Me.lblName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblName.BackColor = System.Drawing.Color.White
        Me.lblName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.ForeColor = System.Drawing.Color.Black
        Me.lblName.Location = New System.Drawing.Point(71, 26)
        Me.lblName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(482, 20)
        Me.lblName.TabIndex = 9
        Me.lblName.Text = "Name"
        '
        'butNext
        '
        Me.butNext.BackColor = System.Drawing.Color.White
        Me.butNext.ForeColor = System.Drawing.Color.Black
        Me.butNext.Location = New System.Drawing.Point(408, 551)
        Me.butNext.Margin = New System.Windows.Forms.Padding(4)
        Me.butNext.Name = "butNext"
        Me.butNext.Size = New System.Drawing.Size(99, 31)
        Me.butNext.TabIndex = 9
        Me.butNext.Text = "Next"
        Me.butNext.UseVisualStyleBackColor = False
        '
        'butCancel
        '
        Me.butCancel.BackColor = System.Drawing.Color.White
        Me.butCancel.ForeColor = System.Drawing.Color.Black
        Me.butCancel.Location = New System.Drawing.Point(518, 551)
        Me.butCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(99, 31)
        Me.butCancel.TabIndex = 10
        Me.butCancel.Text = "Cancel"
        Me.butCancel.UseVisualStyleBackColor = False
        '
        'frmLabelCreationWizardTemplate
        '
        Me.ClientSize = New System.Drawing.Size(642, 601)
        Me.Controls.Add(Me.pnlForm)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLabelCreationWizardTemplate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New Label Wizard"
        Me.pnlForm.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        CType(Me.pbIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
