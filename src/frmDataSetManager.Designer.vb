<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDataSetManager
    Inherits System.Windows.Forms.Form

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
        Me.lblDataSets = New System.Windows.Forms.Label()
        Me.lbDataSets = New System.Windows.Forms.ListBox()
        Me.butCreate = New System.Windows.Forms.Button()
        Me.butEdit = New System.Windows.Forms.Button()
        Me.butLink = New System.Windows.Forms.Button()
        Me.butRemove = New System.Windows.Forms.Button()
        Me.butOK = New System.Windows.Forms.Button()
        Me.butCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblDataSets
        '
        Me.lblDataSets.Location = New System.Drawing.Point(12, 9)
        Me.lblDataSets.Name = "lblDataSets"
        Me.lblDataSets.Size = New System.Drawing.Size(300, 18)
        Me.lblDataSets.TabIndex = 0
        Me.lblDataSets.Text = "Data sets of this label:"
        '
        'lbDataSets
        '
        Me.lbDataSets.IntegralHeight = False
        Me.lbDataSets.Location = New System.Drawing.Point(12, 30)
        Me.lbDataSets.Name = "lbDataSets"
        Me.lbDataSets.Size = New System.Drawing.Size(300, 170)
        Me.lbDataSets.TabIndex = 1
        '
        'butCreate
        '
        Me.butCreate.Location = New System.Drawing.Point(324, 30)
        Me.butCreate.Name = "butCreate"
        Me.butCreate.Size = New System.Drawing.Size(81, 26)
        Me.butCreate.TabIndex = 2
        Me.butCreate.Text = "Create..."
        '
        'butEdit
        '
        Me.butEdit.Location = New System.Drawing.Point(324, 62)
        Me.butEdit.Name = "butEdit"
        Me.butEdit.Size = New System.Drawing.Size(81, 26)
        Me.butEdit.TabIndex = 3
        Me.butEdit.Text = "Edit..."
        '
        'butLink
        '
        Me.butLink.Location = New System.Drawing.Point(324, 94)
        Me.butLink.Name = "butLink"
        Me.butLink.Size = New System.Drawing.Size(81, 26)
        Me.butLink.TabIndex = 4
        Me.butLink.Text = "Link..."
        '
        'butRemove
        '
        Me.butRemove.Location = New System.Drawing.Point(324, 126)
        Me.butRemove.Name = "butRemove"
        Me.butRemove.Size = New System.Drawing.Size(81, 26)
        Me.butRemove.TabIndex = 5
        Me.butRemove.Text = "Remove"
        '
        'butOK
        '
        Me.butOK.Location = New System.Drawing.Point(237, 212)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(81, 26)
        Me.butOK.TabIndex = 6
        Me.butOK.Text = "OK"
        '
        'butCancel
        '
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.Location = New System.Drawing.Point(324, 212)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(81, 26)
        Me.butCancel.TabIndex = 7
        Me.butCancel.Text = "Cancel"
        '
        'frmDataSetManager
        '
        Me.AcceptButton = Me.butOK
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(417, 250)
        Me.Controls.Add(Me.lblDataSets)
        Me.Controls.Add(Me.lbDataSets)
        Me.Controls.Add(Me.butCreate)
        Me.Controls.Add(Me.butEdit)
        Me.Controls.Add(Me.butLink)
        Me.Controls.Add(Me.butRemove)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.butCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDataSetManager"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Data Set Manager"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblDataSets As System.Windows.Forms.Label
    Friend WithEvents lbDataSets As System.Windows.Forms.ListBox
    Friend WithEvents butCreate As System.Windows.Forms.Button
    Friend WithEvents butEdit As System.Windows.Forms.Button
    Friend WithEvents butLink As System.Windows.Forms.Button
    Friend WithEvents butRemove As System.Windows.Forms.Button
    Friend WithEvents butOK As System.Windows.Forms.Button
    Friend WithEvents butCancel As System.Windows.Forms.Button
End Class
