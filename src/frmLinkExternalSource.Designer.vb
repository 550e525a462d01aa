<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLinkExternalSource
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
        Me.lblDataType = New System.Windows.Forms.Label()
        Me.cmbDataType = New System.Windows.Forms.ComboBox()
        Me.lblServer = New System.Windows.Forms.Label()
        Me.txServer = New System.Windows.Forms.TextBox()
        Me.lblFileSpec = New System.Windows.Forms.Label()
        Me.cmbFileSpec = New System.Windows.Forms.ComboBox()
        Me.butBrowse = New System.Windows.Forms.Button()
        Me.lblTable = New System.Windows.Forms.Label()
        Me.cmbTable = New System.Windows.Forms.ComboBox()
        Me.chHasHeader = New System.Windows.Forms.CheckBox()
        Me.chEmbed = New System.Windows.Forms.CheckBox()
        Me.butOK = New System.Windows.Forms.Button()
        Me.butCancel = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SuspendLayout()
        '
        'lblDataType
        '
        Me.lblDataType.Location = New System.Drawing.Point(12, 15)
        Me.lblDataType.Name = "lblDataType"
        Me.lblDataType.Size = New System.Drawing.Size(92, 18)
        Me.lblDataType.TabIndex = 0
        Me.lblDataType.Text = "Source type:"
        '
        'cmbDataType
        '
        Me.cmbDataType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDataType.Location = New System.Drawing.Point(110, 12)
        Me.cmbDataType.Name = "cmbDataType"
        Me.cmbDataType.Size = New System.Drawing.Size(330, 21)
        Me.cmbDataType.TabIndex = 1
        '
        'lblServer
        '
        Me.lblServer.Location = New System.Drawing.Point(12, 47)
        Me.lblServer.Name = "lblServer"
        Me.lblServer.Size = New System.Drawing.Size(92, 18)
        Me.lblServer.TabIndex = 2
        Me.lblServer.Text = "Server:"
        '
        'txServer
        '
        Me.txServer.Location = New System.Drawing.Point(110, 44)
        Me.txServer.Name = "txServer"
        Me.txServer.Size = New System.Drawing.Size(330, 20)
        Me.txServer.TabIndex = 3
        '
        'lblFileSpec
        '
        Me.lblFileSpec.Location = New System.Drawing.Point(12, 79)
        Me.lblFileSpec.Name = "lblFileSpec"
        Me.lblFileSpec.Size = New System.Drawing.Size(92, 18)
        Me.lblFileSpec.TabIndex = 4
        Me.lblFileSpec.Text = "File:"
        '
        'cmbFileSpec
        '
        Me.cmbFileSpec.Location = New System.Drawing.Point(110, 76)
        Me.cmbFileSpec.Name = "cmbFileSpec"
        Me.cmbFileSpec.Size = New System.Drawing.Size(250, 21)
        Me.cmbFileSpec.TabIndex = 5
        '
        'butBrowse
        '
        Me.butBrowse.Location = New System.Drawing.Point(366, 75)
        Me.butBrowse.Name = "butBrowse"
        Me.butBrowse.Size = New System.Drawing.Size(74, 23)
        Me.butBrowse.TabIndex = 6
        Me.butBrowse.Text = "Browse..."
        '
        'lblTable
        '
        Me.lblTable.Location = New System.Drawing.Point(12, 111)
        Me.lblTable.Name = "lblTable"
        Me.lblTable.Size = New System.Drawing.Size(92, 18)
        Me.lblTable.TabIndex = 7
        Me.lblTable.Text = "Table or sheet:"
        '
        'cmbTable
        '
        Me.cmbTable.Location = New System.Drawing.Point(110, 108)
        Me.cmbTable.Name = "cmbTable"
        Me.cmbTable.Size = New System.Drawing.Size(330, 21)
        Me.cmbTable.TabIndex = 8
        '
        'chHasHeader
        '
        Me.chHasHeader.Location = New System.Drawing.Point(110, 140)
        Me.chHasHeader.Name = "chHasHeader"
        Me.chHasHeader.Size = New System.Drawing.Size(330, 20)
        Me.chHasHeader.TabIndex = 9
        Me.chHasHeader.Text = "The first row holds the column names"
        '
        'chEmbed
        '
        Me.chEmbed.Location = New System.Drawing.Point(110, 166)
        Me.chEmbed.Name = "chEmbed"
        Me.chEmbed.Size = New System.Drawing.Size(330, 20)
        Me.chEmbed.TabIndex = 10
        Me.chEmbed.Text = "Embed a copy of the data in the label"
        '
        'butOK
        '
        Me.butOK.Location = New System.Drawing.Point(284, 205)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(75, 26)
        Me.butOK.TabIndex = 11
        Me.butOK.Text = "OK"
        '
        'butCancel
        '
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.Location = New System.Drawing.Point(365, 205)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(75, 26)
        Me.butCancel.TabIndex = 12
        Me.butCancel.Text = "Cancel"
        '
        'frmLinkExternalSource
        '
        Me.AcceptButton = Me.butOK
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(454, 243)
        Me.Controls.Add(Me.lblDataType)
        Me.Controls.Add(Me.cmbDataType)
        Me.Controls.Add(Me.lblServer)
        Me.Controls.Add(Me.txServer)
        Me.Controls.Add(Me.lblFileSpec)
        Me.Controls.Add(Me.cmbFileSpec)
        Me.Controls.Add(Me.butBrowse)
        Me.Controls.Add(Me.lblTable)
        Me.Controls.Add(Me.cmbTable)
        Me.Controls.Add(Me.chHasHeader)
        Me.Controls.Add(Me.chEmbed)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.butCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLinkExternalSource"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Link External Data Source"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDataType As System.Windows.Forms.Label
    Friend WithEvents cmbDataType As System.Windows.Forms.ComboBox
    Friend WithEvents lblServer As System.Windows.Forms.Label
    Friend WithEvents txServer As System.Windows.Forms.TextBox
    Friend WithEvents lblFileSpec As System.Windows.Forms.Label
    Friend WithEvents cmbFileSpec As System.Windows.Forms.ComboBox
    Friend WithEvents butBrowse As System.Windows.Forms.Button
    Friend WithEvents lblTable As System.Windows.Forms.Label
    Friend WithEvents cmbTable As System.Windows.Forms.ComboBox
    Friend WithEvents chHasHeader As System.Windows.Forms.CheckBox
    Friend WithEvents chEmbed As System.Windows.Forms.CheckBox
    Friend WithEvents butOK As System.Windows.Forms.Button
    Friend WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class
