Partial Class frmExternalDataEditor
    Inherits frmBaseForm

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        On Error GoTo errorHandler
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            tmpds.Dispose()
        End If
        MyBase.Dispose(disposing)
        Exit Sub
errorHandler:
        Debugger.errorOut("frmExternalDataEditor:Dispose", False, True, 0, Nothing)
    End Sub
    Friend WithEvents DataGrid1 As NewDataGrid
    Friend WithEvents butAddColumn As System.Windows.Forms.Button
    Friend WithEvents butRemoveColumn As System.Windows.Forms.Button
    Friend WithEvents cmRowRightClickOptions As System.Windows.Forms.ContextMenu
    Friend WithEvents miRow_Delete As System.Windows.Forms.MenuItem
    Friend WithEvents cmColRightClickOptions As System.Windows.Forms.ContextMenu
    Friend WithEvents miCol_Rename As System.Windows.Forms.MenuItem
    Friend WithEvents miCol_Delete As System.Windows.Forms.MenuItem
    Friend WithEvents butOK As System.Windows.Forms.Button
    Friend WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents butExport As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents myHelpProvider1 As MidaDex.myHelpProvider

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExternalDataEditor))
        Me.DataGrid1 = New MidaDex.NewDataGrid()
        Me.butOK = New System.Windows.Forms.Button()
        Me.butCancel = New System.Windows.Forms.Button()
        Me.butAddColumn = New System.Windows.Forms.Button()
        Me.butRemoveColumn = New System.Windows.Forms.Button()
        Me.cmRowRightClickOptions = New System.Windows.Forms.ContextMenu()
        Me.miRow_Delete = New System.Windows.Forms.MenuItem()
        Me.cmColRightClickOptions = New System.Windows.Forms.ContextMenu()
        Me.miCol_Delete = New System.Windows.Forms.MenuItem()
        Me.miCol_Rename = New System.Windows.Forms.MenuItem()
        Me.butExport = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.myHelpProvider1 = New MidaDex.myHelpProvider()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGrid1
        '
        Me.DataGrid1.AllowSorting = False
        Me.DataGrid1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DataGrid1.DataMember = ""
        Me.DataGrid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGrid1.Location = New System.Drawing.Point(8, 8)
        Me.DataGrid1.Name = "DataGrid1"
        Me.DataGrid1.PreferredColumnWidth = 150
        Me.DataGrid1.Size = New System.Drawing.Size(568, 392)
        Me.DataGrid1.TabIndex = 0
        '
        'butOK
        '
        Me.butOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOK.BackColor = System.Drawing.Color.White
        Me.butOK.ForeColor = System.Drawing.Color.Black
        Me.butOK.Location = New System.Drawing.Point(336, 408)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(72, 24)
        Me.butOK.TabIndex = 1
        Me.butOK.Text = "OK"
        Me.ToolTip1.SetToolTip(Me.butOK, "Updates embedded data")
        Me.butOK.UseVisualStyleBackColor = False
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCancel.BackColor = System.Drawing.Color.White
        Me.butCancel.ForeColor = System.Drawing.Color.Black
        Me.butCancel.Location = New System.Drawing.Point(496, 408)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(72, 24)
        Me.butCancel.TabIndex = 2
        Me.butCancel.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.butCancel, "Cancels changes")
        Me.butCancel.UseVisualStyleBackColor = False
        '
        'butAddColumn
        '
        Me.butAddColumn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butAddColumn.BackColor = System.Drawing.Color.White
        Me.butAddColumn.ForeColor = System.Drawing.Color.Black
        Me.butAddColumn.Location = New System.Drawing.Point(16, 408)
        Me.butAddColumn.Name = "butAddColumn"
        Me.butAddColumn.Size = New System.Drawing.Size(96, 24)
        Me.butAddColumn.TabIndex = 3
        Me.butAddColumn.Text = "Add Column"
        Me.butAddColumn.UseVisualStyleBackColor = False
        '
        'butRemoveColumn
        '
        Me.butRemoveColumn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butRemoveColumn.BackColor = System.Drawing.Color.White
        Me.butRemoveColumn.ForeColor = System.Drawing.Color.Black
        Me.butRemoveColumn.Location = New System.Drawing.Point(120, 408)
        Me.butRemoveColumn.Name = "butRemoveColumn"
        Me.butRemoveColumn.Size = New System.Drawing.Size(115, 24)
        Me.butRemoveColumn.TabIndex = 4
        Me.butRemoveColumn.Text = "Remove Column"
        Me.butRemoveColumn.UseVisualStyleBackColor = False
        '
        'cmRowRightClickOptions
        '
        Me.cmRowRightClickOptions.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miRow_Delete})
        '
        'miRow_Delete
        '
        Me.miRow_Delete.Index = 0
        Me.miRow_Delete.Text = "Delete Row"
        '
        'cmColRightClickOptions
        '
        Me.cmColRightClickOptions.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miCol_Delete, Me.miCol_Rename})
        '
        'miCol_Delete
        '
        Me.miCol_Delete.Index = 0
        Me.miCol_Delete.Text = "Delete"
        '
        'miCol_Rename
        '
        Me.miCol_Rename.Index = 1
        Me.miCol_Rename.Text = "Rename"
        '
        'butExport
        '
        Me.butExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butExport.BackColor = System.Drawing.Color.White
        Me.butExport.ForeColor = System.Drawing.Color.Black
        Me.butExport.Location = New System.Drawing.Point(416, 408)
        Me.butExport.Name = "butExport"
        Me.butExport.Size = New System.Drawing.Size(72, 24)
        Me.butExport.TabIndex = 5
        Me.butExport.Text = "Export"
        Me.ToolTip1.SetToolTip(Me.butExport, "Exports embedded data to an external datafile")
        Me.butExport.UseVisualStyleBackColor = False
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 1500
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.FileName = "MidaDexLabel1"
        '
        'myHelpProvider1
        '
        Me.myHelpProvider1.HelpNamespace = "http://help.example/manual/LabelManual.html"
        '
        'frmExternalDataEditor
        '
        Me.ClientSize = New System.Drawing.Size(584, 437)
        Me.Controls.Add(Me.butExport)
        Me.Controls.Add(Me.butRemoveColumn)
        Me.Controls.Add(Me.butAddColumn)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.DataGrid1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmExternalDataEditor"
        Me.myHelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.Text = "Data Editor"
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
