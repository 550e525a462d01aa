<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrinterWarning
    Inherits MidaDex.frmRoundedDialog

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrinterWarning))
        Me.lblDisableWarning = New System.Windows.Forms.Label()
        Me.ckDisableWarning = New System.Windows.Forms.CheckBox()
        Me.butCancel = New System.Windows.Forms.Button()
        Me.butContinue = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblWarningMessage = New System.Windows.Forms.LinkLabel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblDisableWarning
        '
        Me.lblDisableWarning.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDisableWarning.AutoSize = True
        Me.lblDisableWarning.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDisableWarning.ForeColor = System.Drawing.Color.White
        Me.lblDisableWarning.Location = New System.Drawing.Point(37, 100)
        Me.lblDisableWarning.Name = "lblDisableWarning"
        Me.lblDisableWarning.Size = New System.Drawing.Size(321, 15)
        Me.lblDisableWarning.TabIndex = 31
        Me.lblDisableWarning.Text = "Do not warn me about this printer's potential driver issues."
        '
        'ckDisableWarning
        '
        Me.ckDisableWarning.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ckDisableWarning.AutoSize = True
        Me.ckDisableWarning.Location = New System.Drawing.Point(18, 101)
        Me.ckDisableWarning.Name = "ckDisableWarning"
        Me.ckDisableWarning.Size = New System.Drawing.Size(15, 14)
        Me.ckDisableWarning.TabIndex = 30
        '
        'butCancel
        '
        Me.butCancel.BackColor = System.Drawing.Color.White
        Me.butCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butCancel.ForeColor = System.Drawing.Color.Black
        Me.butCancel.Location = New System.Drawing.Point(425, 119)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(81, 25)
        Me.butCancel.TabIndex = 33
        Me.butCancel.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.butCancel, "Cancel the print request")
        Me.butCancel.UseVisualStyleBackColor = False
        '
        'butContinue
        '
        Me.butContinue.BackColor = System.Drawing.Color.White
        Me.butContinue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butContinue.ForeColor = System.Drawing.Color.Black
        Me.butContinue.Location = New System.Drawing.Point(342, 119)
        Me.butContinue.Name = "butContinue"
        Me.butContinue.Size = New System.Drawing.Size(78, 25)
        Me.butContinue.TabIndex = 32
        Me.butContinue.Text = "Continue"
        Me.ToolTip1.SetToolTip(Me.butContinue, "Continue with print request")
        Me.butContinue.UseVisualStyleBackColor = False
        '
        'lblWarningMessage
        '
        Me.lblWarningMessage.ForeColor = System.Drawing.Color.White
        Me.lblWarningMessage.LinkArea = New System.Windows.Forms.LinkArea(296, 307)
        Me.lblWarningMessage.LinkColor = System.Drawing.Color.Silver
        Me.lblWarningMessage.Location = New System.Drawing.Point(73, 29)
        Me.lblWarningMessage.Name = "lblWarningMessage"
        Me.lblWarningMessage.Size = New System.Drawing.Size(431, 62)
        Me.lblWarningMessage.TabIndex = 34
        Me.lblWarningMessage.TabStop = True
        Me.lblWarningMessage.Text = resources.GetString("lblWarningMessage.Text")
        Me.lblWarningMessage.UseCompatibleTextRendering = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(5, 32)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(62, 62)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 35
        Me.PictureBox1.TabStop = False
        '
        'frmPrinterWarning
        '
        Me.ClientSize = New System.Drawing.Size(519, 152)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblDisableWarning)
        Me.Controls.Add(Me.ckDisableWarning)
        Me.Controls.Add(Me.lblWarningMessage)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butContinue)
        Me.Name = "frmPrinterWarning"
        Me.Text = "Potential Print Driver Incompatibility"
        Me.Controls.SetChildIndex(Me.butContinue, 0)
        Me.Controls.SetChildIndex(Me.butCancel, 0)
        Me.Controls.SetChildIndex(Me.lblWarningMessage, 0)
        Me.Controls.SetChildIndex(Me.ckDisableWarning, 0)
        Me.Controls.SetChildIndex(Me.lblDisableWarning, 0)
        Me.Controls.SetChildIndex(Me.PictureBox1, 0)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDisableWarning As System.Windows.Forms.Label
    Friend WithEvents ckDisableWarning As System.Windows.Forms.CheckBox
    Protected WithEvents butCancel As System.Windows.Forms.Button
    Protected WithEvents butContinue As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblWarningMessage As System.Windows.Forms.LinkLabel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
End Class
