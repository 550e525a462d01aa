<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRoundedDialog
  Inherits MidaDex.frmBaseForm

  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    On Error GoTo eh

    'CODEGEN: This method call is required by the Windows Form Designer
    'Do not modify it using the code editor.
    If disposing Then
      If Not (components Is Nothing) Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)

    Exit Sub
eh:
    errorOut("frmRoundedDialog:Dispose", False, True, 0, Nothing)
  End Sub

  Friend WithEvents butCloseDialog As System.Windows.Forms.PictureBox
  Friend WithEvents lblName As System.Windows.Forms.Label
  Friend WithEvents pbIcon As System.Windows.Forms.PictureBox

  ' Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRoundedDialog))
    Me.lblName = New System.Windows.Forms.Label
    Me.butCloseDialog = New System.Windows.Forms.PictureBox
    Me.pbIcon = New System.Windows.Forms.PictureBox
    CType(Me.butCloseDialog, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pbIcon, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'lblName
    '
    Me.lblName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
          Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lblName.BackColor = System.Drawing.Color.White
    Me.lblName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblName.ForeColor = System.Drawing.Color.Black
    Me.lblName.Location = New System.Drawing.Point(27, 3)
    Me.lblName.Name = "lblName"
    Me.lblName.Size = New System.Drawing.Size(646, 20)
    Me.lblName.TabIndex = 12
    Me.lblName.Text = "Name"
    Me.lblName.TextAlign = System.Drawing.ContentAlignment.BottomLeft
    '
    'butCloseDialog
    '
    Me.butCloseDialog.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.butCloseDialog.BackColor = System.Drawing.Color.White
    Me.butCloseDialog.Image = CType(resources.GetObject("butCloseDialog.Image"), System.Drawing.Image)
    Me.butCloseDialog.InitialImage = CType(resources.GetObject("butCloseDialog.Image"), System.Drawing.Image)
    Me.butCloseDialog.Location = New System.Drawing.Point(673, 7)
    Me.butCloseDialog.Name = "butCloseDialog"
    Me.butCloseDialog.Size = New System.Drawing.Size(16, 16)
    Me.butCloseDialog.TabIndex = 12
    Me.butCloseDialog.TabStop = False
    '
    'pbIcon
    '
    Me.pbIcon.BackColor = System.Drawing.Color.White
    Me.pbIcon.Location = New System.Drawing.Point(5, 3)
    Me.pbIcon.Name = "pbIcon"
    Me.pbIcon.Size = New System.Drawing.Size(24, 24)
    Me.pbIcon.TabIndex = 13
    Me.pbIcon.TabStop = False
    '
    'frmRoundedDialog
    '
    Me.ClientSize = New System.Drawing.Size(701, 582)
    Me.Controls.Add(Me.butCloseDialog)
    Me.Controls.Add(Me.pbIcon)
    Me.Controls.Add(Me.lblName)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
    Me.KeyPreview = True
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmRoundedDialog"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "New Label Wizard"
    CType(Me.butCloseDialog, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pbIcon, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
End Class
